// Stand-in for the wrapper's cookie manager: the browser's cookie jar, kept in memory.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using Newtonsoft.Json;

namespace SolidWorks.Interop.swcefcomwrapper
{
    public class SWCEFComCookieManager
    {
        readonly List<Cookie> _cookies = new List<Cookie>();

        /// <summary>Stores the cookie for the URL; one without a domain takes the URL's host, and a path that does not
        /// begin with '/' becomes '/', as a browser keeps it. A cookie of the same name, domain and path is replaced.</summary>
        public void SetUrlCookies(string url, Cookie cookie)
        {
            if (cookie == null)
                return;
            if (string.IsNullOrEmpty(cookie.Domain))
                cookie.Domain = new Uri(url).Host;
            if (!cookie.Path.StartsWith("/"))
                cookie.Path = "/";
            lock (_cookies)
            {
                _cookies.RemoveAll(c => c.Name == cookie.Name && c.Domain == cookie.Domain && c.Path == cookie.Path);
                _cookies.Add(cookie);
            }
        }

        /// <summary>Every cookie as JSON text with name, value, path and domain.</summary>
        public object GetAllCookiesSync()
        {
            lock (_cookies)
                return _cookies.Select(c => JsonConvert.SerializeObject(new { name = c.Name, value = c.Value, path = c.Path, domain = c.Domain })).ToArray();
        }
    }
}
