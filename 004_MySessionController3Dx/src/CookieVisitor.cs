using System.Collections.Generic;
using System.Net;

namespace MySessionController3Dx
{
    /// <summary>
    /// Collects the browser's cookies one by one, each with its domain and path.
    /// </summary>
    public class CookieVisitor
    {
        internal readonly Dictionary<string, Cookie> Cookies = new Dictionary<string, Cookie>();

        public void Visit(string name, string value, string path, string domain)
        {
            Cookies[domain + path + ";" + name] = new Cookie(name, value, path, domain);
        }
    }
}
