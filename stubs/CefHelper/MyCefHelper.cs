// Stand-in for the CAD program's browser helper: one shared instance that makes the (stand-in) browsers, relays
// what their pages send, and keeps the one cookie jar that the browsers and the web-service calls share.
using System;
using System.Linq;
using Newtonsoft.Json.Linq;
using SolidWorks.Interop.swcefcomwrapper;

namespace CefHelper
{
    public class MyCefHelper
    {
        static readonly MyCefHelper s_Instance = new MyCefHelper();
        readonly SWCEFComCookieManager m_CookieManager = new SWCEFComCookieManager();

        public static MyCefHelper GetInstance()
        {
            return s_Instance;
        }

        /// <summary>What a page sends to its bound object, from any browser made here.</summary>
        public event EventHandler<string> RelayMessage;

        /// <summary>The browser application; the stand-in helper is its own.</summary>
        public object GetDSCEFAppInstance()
        {
            return this;
        }

        /// <summary>Nothing to set: the stand-in browser has no settings.</summary>
        public void InitializeCefSettings()
        {
        }

        public SWCEFComBrowser InitBrowser(string url, string boundObjectName, ISWCEFComBrowserHandler handler, long parentHandle)
        {
            var browser = new SWCEFComBrowser(url, boundObjectName, handler, parentHandle);
            browser.BoundObjectMessage += (sender, message) => RelayMessage?.Invoke(sender, message);
            return browser;
        }

        public SWCEFComCookieManager GetCookiesMgr()
        {
            return m_CookieManager;
        }

        /// <summary>
        /// The jar's cookies that a request to the URL carries (domain and path match), each as JSON text
        /// with name, value, path and domain.
        /// </summary>
        public string[] GetSyncCookies(string url)
        {
            var uri = new Uri(url);
            return ((string[])m_CookieManager.GetAllCookiesSync()).Where(json =>
            {
                var cookie = JObject.Parse(json);
                string domain = ((string)cookie["domain"] ?? "").TrimStart('.');
                string path = string.IsNullOrEmpty((string)cookie["path"]) ? "/" : (string)cookie["path"];
                return (uri.Host.Equals(domain, StringComparison.OrdinalIgnoreCase)
                        || uri.Host.EndsWith("." + domain, StringComparison.OrdinalIgnoreCase))
                    && uri.AbsolutePath.StartsWith(path, StringComparison.Ordinal);
            }).ToArray();
        }
    }
}
