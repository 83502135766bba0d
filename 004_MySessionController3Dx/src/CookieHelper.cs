using System.Collections.Generic;
using System.Net;
using _3DExperience;

namespace MySessionController3Dx
{
    /// <summary>
    /// Hands the visited browser cookies to the connector, keyed by domain, path and name.
    /// </summary>
    public class CookieHelper : ICookieHelper
    {
        public CookieVisitor _CookieVisitor;

        public Dictionary<string, Cookie> getAllCookies()
        {
            return new Dictionary<string, Cookie>(_CookieVisitor.Cookies);
        }
    }
}
