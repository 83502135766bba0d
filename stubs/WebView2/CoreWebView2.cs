// Stand-in for the WebView2 core: the environment (its user data folder), the browser core that fetches
// pages over HTTP, and the cookie manager over a cookie store kept in the user data folder. A setting
// "WebView2Host:<host name>" in the host's config sends that host's requests to another address, as a
// hosts file would.
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Net.Http;
using System.Threading.Tasks;

namespace Microsoft.Web.WebView2.Core
{
    public class CoreWebView2EnvironmentOptions
    {
    }

    public class CoreWebView2Environment
    {
        public string UserDataFolder { get; private set; }

        /// <summary>
        /// browserExecutableFolder and options are ignored here, unlike WebView2, which locates its
        /// runtime from browserExecutableFolder. A null userDataFolder stays null, so cookies are
        /// kept only in memory, whereas WebView2 then uses a default folder beside the executable.
        /// </summary>
        public static Task<CoreWebView2Environment> CreateAsync(string browserExecutableFolder = null, string userDataFolder = null, CoreWebView2EnvironmentOptions options = null)
        {
            if (!string.IsNullOrEmpty(userDataFolder))
                Directory.CreateDirectory(userDataFolder);
            return Task.FromResult(new CoreWebView2Environment { UserDataFolder = userDataFolder });
        }
    }

    /// <summary>
    /// Unlike WebView2's arguments, these have no Cancel or IsRedirected, so a handler cannot stop
    /// a navigation.
    /// </summary>
    public class CoreWebView2NavigationStartingEventArgs : EventArgs
    {
        public CoreWebView2NavigationStartingEventArgs(string uri) { Uri = uri; }
        public string Uri { get; }
    }

    public class CoreWebView2NavigationCompletedEventArgs : EventArgs
    {
        public CoreWebView2NavigationCompletedEventArgs(bool isSuccess) { IsSuccess = isSuccess; }
        public bool IsSuccess { get; }
    }

    public class CoreWebView2Cookie
    {
        public string Name { get; set; }
        public string Value { get; set; }
        public string Domain { get; set; }
        public string Path { get; set; }
        /// <summary>
        /// WebView2 gives Expires as a double of seconds since 1970, with -1 for a session cookie;
        /// here it is a UTC DateTime, and DateTime.MaxValue marks a cookie that never expires.
        /// </summary>
        public DateTime Expires { get; set; } = DateTime.MaxValue;
    }

    public class CoreWebView2
    {
        private static readonly HttpClient s_Client = new HttpClient(new HttpClientHandler { AllowAutoRedirect = false, UseCookies = false });

        internal CoreWebView2(string userDataFolder)
        {
            CookieManager = new CoreWebView2CookieManager(userDataFolder == null ? null : Path.Combine(userDataFolder, "Cookies.txt"));
        }

        public CoreWebView2CookieManager CookieManager { get; }

        public event EventHandler<CoreWebView2NavigationStartingEventArgs> NavigationStarting;

        internal void OnNavigationStarting(string uri) => NavigationStarting?.Invoke(this, new CoreWebView2NavigationStartingEventArgs(uri));

        /// <summary>
        /// One GET without following redirects: sends the cookies for the address and keeps those the
        /// answer sets.
        /// </summary>
        internal async Task<HttpResponseMessage> FetchAsync(Uri uri)
        {
            string mapped = ConfigurationManager.AppSettings["WebView2Host:" + uri.Host];
            var request = new HttpRequestMessage(HttpMethod.Get, mapped == null ? uri : new Uri(new Uri(mapped), uri.PathAndQuery));
            string cookies = string.Join("; ", CookieManager.GetCookies(uri).Select(c => c.Name + "=" + c.Value));
            if (cookies.Length > 0)
                request.Headers.Add("Cookie", cookies);
            HttpResponseMessage answer = await s_Client.SendAsync(request).ConfigureAwait(false);
            if (answer.Headers.TryGetValues("Set-Cookie", out IEnumerable<string> setCookies))
                foreach (string setCookie in setCookies)
                    CookieManager.SetCookie(uri, setCookie);
            return answer;
        }
    }

    public class CoreWebView2CookieManager
    {
        private readonly string m_File;
        private readonly List<CoreWebView2Cookie> m_Cookies = new List<CoreWebView2Cookie>();

        internal CoreWebView2CookieManager(string file)
        {
            m_File = file;
            if (File.Exists(file))
                foreach (string[] f in File.ReadAllLines(file).Select(line => line.Split('\t')))
                    m_Cookies.Add(new CoreWebView2Cookie { Domain = f[0], Path = f[1], Expires = new DateTime(long.Parse(f[2]), DateTimeKind.Utc), Name = f[3], Value = f[4] });
        }

        /// <summary>
        /// The cookies for the address, or all of them for null.
        /// </summary>
        public Task<List<CoreWebView2Cookie>> GetCookiesAsync(string uri)
        {
            return Task.FromResult(uri == null ? GetCookies(null) : GetCookies(new Uri(uri)));
        }

        public void DeleteAllCookies()
        {
            lock (m_Cookies)
            {
                m_Cookies.Clear();
                Save();
            }
        }

        internal List<CoreWebView2Cookie> GetCookies(Uri uri)
        {
            lock (m_Cookies)
                return m_Cookies.Where(c => c.Expires > DateTime.UtcNow && (uri == null ||
                    (uri.Host.Equals(c.Domain, StringComparison.OrdinalIgnoreCase) || uri.Host.EndsWith("." + c.Domain, StringComparison.OrdinalIgnoreCase))
                    && uri.AbsolutePath.StartsWith(c.Path))).ToList();
        }

        /// <summary>
        /// Keeps a cookie that an answer from the address sets; one that has expired deletes its namesake.
        /// </summary>
        internal void SetCookie(Uri uri, string header)
        {
            string[] parts = header.Split(';');
            int eq = parts[0].IndexOf('=');
            var cookie = new CoreWebView2Cookie { Name = parts[0].Substring(0, eq).Trim(), Value = parts[0].Substring(eq + 1).Trim(), Domain = uri.Host, Path = "/" };
            foreach (string[] attribute in parts.Skip(1).Select(p => p.Split(new[] { '=' }, 2)))
            {
                string name = attribute[0].Trim().ToLowerInvariant(), value = attribute.Length > 1 ? attribute[1].Trim() : "";
                if (name == "path")
                    cookie.Path = value;
                else if (name == "domain")
                    cookie.Domain = value.TrimStart('.');
                else if (name == "expires")
                    cookie.Expires = DateTime.Parse(value, CultureInfo.InvariantCulture, DateTimeStyles.AdjustToUniversal);
                else if (name == "max-age")
                    cookie.Expires = DateTime.UtcNow.AddSeconds(int.Parse(value));
            }
            lock (m_Cookies)
            {
                m_Cookies.RemoveAll(c => c.Name == cookie.Name && c.Domain == cookie.Domain && c.Path == cookie.Path);
                if (cookie.Expires > DateTime.UtcNow)
                    m_Cookies.Add(cookie);
                Save();
            }
        }

        private void Save()
        {
            if (m_File != null)
                File.WriteAllLines(m_File, m_Cookies.Select(c => string.Join("\t", c.Domain, c.Path, c.Expires.Ticks, c.Name, c.Value)));
        }
    }
}
