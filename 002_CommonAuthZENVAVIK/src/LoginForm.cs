/*
 * Hosts a WebView2 browser that signs a user in by loading the login page and harvesting the
 * access and refresh tokens from an auth cookie, or signs them out by clearing all cookies. The
 * constructor rejects any returnUrl whose origin is not on the allowlist before building the form.
 * Load then initializes the browser, hooks the navigation events and points the browser at the
 * login page. Tokens are picked up either when a navigation finishes on the return origin or by a
 * two-second cookie poll, and either path closes the form with DialogResult OK. Progress and
 * errors build up in LogText for the caller to read.
 */
using Microsoft.Web.WebView2.Core;
using Microsoft.Web.WebView2.WinForms;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace CommonAuth.ZENVAVIK
{
    internal partial class LoginForm : Form
    {
        //-- Set in Constructor
        private bool m_LogOut;
        private string m_LoginUrl;
        private string m_ReturnUrl;
        private string m_LogText;
        private string m_UserDataFolder;

        //-- Control elements
        private Timer m_GetTokenTimer;

        /// <summary>
        /// Set by GetAccessTokensFromCookie; it can hold a value even when that call returns false,
        /// because the two tokens are assigned before both are checked.
        /// </summary>
        public string AccessToken { get; private set; }
        public string RefreshToken { get; private set; }
        public string LogText => m_LogText;

        // Only the production RaldaNix hosts may be passed as returnUrl.
        private static readonly HashSet<string> ReturnUrlAllowlist =
            new HashSet<string>(StringComparer.OrdinalIgnoreCase)
            {
                "https://help.raldanix.com",
                "https://app.raldanix.com",
                "https://takeoff.raldanix.com",
                "https://quickbid.raldanix.com"
            };

        internal static void ValidateReturnUrl(string returnUrl)
        {
            if (string.IsNullOrEmpty(returnUrl))
                throw new ArgumentNullException(nameof(returnUrl), "returnUrl must not be null or empty.");

            Uri uri;
            try
            {
                uri = new Uri(returnUrl);
            }
            catch (UriFormatException e)
            {
                throw new ArgumentException($"returnUrl '{returnUrl}' is not a valid URI.", nameof(returnUrl), e);
            }

            string origin = uri.GetLeftPart(UriPartial.Authority);
            if (!ReturnUrlAllowlist.Contains(origin))
                throw new ArgumentException(
                    $"returnUrl '{returnUrl}' is not an allowed RaldaNix origin. " +
                    $"Allowed origins: {string.Join(", ", ReturnUrlAllowlist)}",
                    nameof(returnUrl));
        }

        public LoginForm(string loginUrl, string returnUrl, bool logOut, string userDataFolder = null)
        {
            // Runs before any field is stored or control created, so a bad returnUrl throws and no
            // form is built.
            ValidateReturnUrl(returnUrl);

            m_LoginUrl = loginUrl;
            m_ReturnUrl = returnUrl;
            m_LogOut = logOut;
            m_UserDataFolder = userDataFolder;
            // In log-out mode the form stays invisible for its whole life, since it only loads a
            // page, clears cookies and closes.
            if (m_LogOut)
                this.Opacity = 0;

            InitializeComponent();

            // If the icon resource is missing, the stream is null and the form keeps its default
            // icon.
            using (Stream stream = Assembly.GetExecutingAssembly().GetManifestResourceStream("CommonAuth.logo-bg-removed.ico"))
            {
                if (stream != null)
                {
                    Icon = new Icon(stream);
                }
            }
        }

        internal static bool IsReturnUrlOriginMatch(string navigatedUrl, string returnUrl)
        {
            if (string.IsNullOrEmpty(navigatedUrl) || string.IsNullOrEmpty(returnUrl))
                return false;

            try
            {
                Uri navigated = new Uri(navigatedUrl);
                Uri returnUri = new Uri(returnUrl);

                string navigatedOrigin = navigated.GetLeftPart(UriPartial.Authority);
                string returnOrigin = returnUri.GetLeftPart(UriPartial.Authority);

                return string.Equals(navigatedOrigin, returnOrigin, StringComparison.OrdinalIgnoreCase);
            }
            catch (UriFormatException)
            {
                return false;
            }
        }

        /// <summary>
        /// Async void, so exceptions from the awaited cookie read are not seen by any caller.
        /// </summary>
        private async void WebView2_NavigationCompleted(object sender, CoreWebView2NavigationCompletedEventArgs e)
        {
            if (m_LogOut)
            {
                m_LogText += "Login: Logging out\r\n";
                // Logging out closes after the first completed navigation, whatever page it landed
                // on.
                webView2.CoreWebView2.CookieManager.DeleteAllCookies();
                DialogResult = System.Windows.Forms.DialogResult.OK;
                Close();
            }
            else
            {
                // Compare navigated origin against returnUrl origin.
                // Uri.GetLeftPart produces a canonical form (lowercase scheme+host+port)
                // and rejects lookalikes like https://example.com.attacker.com.
                if (IsReturnUrlOriginMatch(webView2.Source.AbsoluteUri, m_ReturnUrl))
                {
                    m_LogText += $"Login: Navigation completed {webView2.Source.AbsoluteUri}\r\n";
                    // The poll timer calls the same cookie read, so whichever path finds the
                    // tokens first closes the form.
                    if (await GetAccessTokensFromCookie())
                    {
                        //-- Got then close, this will return control to the calling process with what we got
                        DialogResult = System.Windows.Forms.DialogResult.OK;
                        Close();
                    }
                    else
                    {
                        m_LogText += $"Login: Auth cookie not found.\r\n";
                    }
                }
                else
                {
                    m_LogText += $"Login: Navigation complete {webView2.Source.AbsoluteUri}\r\n";
                }
            }
        }

        /// <summary>
        /// Returns true only when both tokens are non-empty. It returns false before the browser
        /// core exists, when no cookie matches, or when a token is missing.
        /// </summary>
        private async Task<bool> GetAccessTokensFromCookie()
        {
            if (webView2.CoreWebView2 != null)
            {
                //-- Get all cookies
                IReadOnlyList<CoreWebView2Cookie> cookies = await webView2.CoreWebView2.CookieManager.GetCookiesAsync(null);

                //-- Find ours
                CoreWebView2Cookie authCookie = cookies.FirstOrDefault((cookie) => cookie.Name.StartsWith("DALDEVELAuth"));
                // Only the first cookie whose name starts with the prefix is read; any later ones
                // are ignored.
                if (authCookie != null)
                {
                    //-- Pull out the tokens
                    string value = Uri.UnescapeDataString(authCookie.Value);
                    AccessToken = ExtractToken("accessToken", value);
                    RefreshToken = ExtractToken("refreshToken", value);

                    if (!string.IsNullOrEmpty(AccessToken) && !string.IsNullOrEmpty(RefreshToken))
                    {
                        m_LogText += "Login: Got tokens.\r\n";
                        return true;
                    }
                    else
                    {
                        m_LogText += "Login: Access or refresh token not found.\r\n";
                    }
                }
            }

            return false;
        }

        /// <summary>
        /// Expects the unescaped cookie value to be a JSON object. A missing key gives null, and a
        /// parse failure is logged and also gives null.
        /// </summary>
        private string ExtractToken(string key, string cookieValue)
        {
            //-- Use JSON to find our token in the cookie
            string returnValue = null;
            try
            {
                returnValue = JObject.Parse(cookieValue)[key]?.ToString() ?? null;
            }
            catch(Exception e)
            {
                m_LogText += $"Login: Error extracting token {e.Message}\r\n";
            }

            return returnValue;
        }

        private async void LoginForm_Load(object sender, EventArgs e)
        {
            if (!string.IsNullOrEmpty(m_UserDataFolder))
            {
                // Uses a dedicated environment when a user data folder is given, so cookies are
                // kept in that folder rather than the default profile.
                var webEnvironment = await CoreWebView2Environment.CreateAsync(null, m_UserDataFolder, null);
                await webView2.EnsureCoreWebView2Async(webEnvironment);
            }
            else
            {
                await webView2.EnsureCoreWebView2Async();
            }

            // These handlers are attached only after the await, because CoreWebView2 is null until
            // EnsureCoreWebView2Async completes.
            webView2.NavigationCompleted += WebView2_NavigationCompleted;

            webView2.CoreWebView2.NavigationStarting += delegate (object s, CoreWebView2NavigationStartingEventArgs ex)
            {
                // Hides the form as soon as a redirect heads to the return origin, so that page is
                // not shown while the tokens are read.
                if (IsReturnUrlOriginMatch(ex.Uri, m_ReturnUrl))
                    Opacity = 0;
            };
            
            string url = $"{m_LoginUrl}?returnUrl={m_ReturnUrl}";
            m_LogText += $"Login: LoginForm Loaded {url}\r\n";
            webView2.Source = new Uri(url);

            //-- When logging out, DALDEVEL doesn't navigate after redirect so we can't trigger
            //   off NavigationCompleted. Instead periodically query the cookie storage
            if (m_LogOut == false)
            {
                StartPeriodicCookieCheck();
            }
        }

        private void StartPeriodicCookieCheck()
        {
            // A WinForms timer ticks on the UI thread, so the tick handler can set DialogResult
            // and call Close directly.
            m_GetTokenTimer = new Timer();
            m_GetTokenTimer.Interval = 2000;
            m_GetTokenTimer.Tick += CheckForLoginCookieAsync;
            m_GetTokenTimer.Enabled = true;
        }

        private async void CheckForLoginCookieAsync(Object sender, EventArgs e)
        {
            if (await GetAccessTokensFromCookie() == true)
            {
                m_LogText += "Login: Got tokens in timer event\r\n";
                m_GetTokenTimer?.Stop();

                DialogResult = System.Windows.Forms.DialogResult.OK;
                Close();
            }
        }

        private void LoginForm_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Stops the timer so that no tick tries to read cookies or close again after the form
            // closes, whether it closed by success or by the user.
            m_GetTokenTimer?.Stop();
        }
    }
}
