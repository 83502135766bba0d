using CommonAuth.Auth;
using CommonAuth.ZENVAVIK;
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Configuration;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Security.Authentication;
using System.Threading.Tasks;
using System.Windows.Forms;

namespace CommonAuth
{
    /// <summary>
    /// Signs the user in through the browser page (LoginForm), keeps the tokens fresh through the
    /// token service (ZENVAVIKAuth) and hands back the result as credentials.
    /// </summary>
    public class CommonAuthService : IDisposable
    {
        private readonly IAuthSettings m_Settings;
        private readonly ZENVAVIKConfig m_Config;
        private ZENVAVIKAuth m_Auth;

        /// <summary>
        /// The browser profile of the sign-in window; it is created with the service.
        /// </summary>
        public string WebView2UserDataFolder { get; }

        public CommonAuthService(IAuthSettings settings)
        {
            m_Settings = settings ?? throw new ArgumentNullException(nameof(settings));
            WebView2UserDataFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.LocalApplicationData), "CommonAuth", "WebView2");
            Directory.CreateDirectory(WebView2UserDataFolder);
            m_Config = CreateConfig(settings, WebView2UserDataFolder);
            m_Auth = new ZENVAVIKAuth(m_Config);
        }

        /// <summary>
        /// The token and permissions endpoints default to the live services; app settings of the
        /// same names point them elsewhere.
        /// </summary>
        internal static ZENVAVIKConfig CreateConfig(IAuthSettings settings, string userDataFolder)
        {
            var appSettings = ConfigurationManager.AppSettings;
            string env = settings.Environment;
            string apiUrl = appSettings["PermissionsApiUrl"]
                ?? (env == "prod" ? "https://auth.io.vendor.example/v1/ccs/" : $"https://auth-{env}.io.vendor.example/v1/ccs/");
            return new ZENVAVIKConfig
            {
                Key = settings.ApiKey,
                GcipProjectId = settings.GcipProjectId,
                GcipJwksUrl = settings.GcipJwksUrl,
                LoginURL = appSettings["GcipLoginUrl"] ?? "https://identitytoolkit.googleapis.com/v1/accounts:signInWithPassword",
                RefreshURL = appSettings["GcipRefreshUrl"] ?? "https://securetoken.googleapis.com/v1/token",
                PermissionsURL = apiUrl + "users",
                ReturnURL = settings.ShowQBLogin == true ? "https://quickbid.raldanix.com" : "https://app.raldanix.com",
                UserDataFolder = userDataFolder
            };
        }

        public static async Task<IAuthCredentials> LoginAsync(IAuthSettings settings)
        {
            using (var service = new CommonAuthService(settings))
                return await service.LoginAsync().ConfigureAwait(false);
        }

        public static async Task<bool> LogoutAsync(IAuthSettings settings)
        {
            using (var service = new CommonAuthService(settings))
                return await service.LogoutAsync();
        }

        /// <summary>
        /// Shows the sign-in page; the tokens it leaves in its cookie are refreshed once, which
        /// gives their expiry and the user's claims. Closing the window gives UserCanceled. The window's
        /// log goes to the trace listeners.
        /// </summary>
        public async Task<IAuthCredentials> LoginAsync()
        {
            bool signedIn;
            using (LoginForm form = CreateLoginForm($"https://{m_Settings.AuthorizationHostUrl}/login", false))
            {
                signedIn = form.ShowDialog() == DialogResult.OK;
                Trace.Write(form.LogText);
                if (signedIn)
                    UseTokens(form.AccessToken, form.RefreshToken);
            }
            // The refresh runs on the thread pool and does not come back to this thread, which a
            // caller may block while it waits for the task (ComAuthFactory.LoginStatic does).
            ZENVAVIKResults results = signedIn ? await Task.Run(RefreshAsync).ConfigureAwait(false) : new ZENVAVIKResults { StatusCode = StatusCode.Canceled };
            return ToCredentials(results);
        }

        public Task<bool> LogoutAsync()
        {
            using (LoginForm form = CreateLoginForm(m_Settings.LogoutUrl, true))
            {
                bool loggedOut = form.ShowDialog() == DialogResult.OK;
                if (loggedOut)
                    m_Auth = new ZENVAVIKAuth(m_Config);
                return Task.FromResult(loggedOut);
            }
        }

        public async Task<IAuthCredentials> RefreshTokenAsync()
        {
            return ToCredentials(await RefreshAsync());
        }

        /// <summary>
        /// Takes the tokens that the sign-in page handed over; they carry no expiry yet.
        /// </summary>
        internal void UseTokens(string accessToken, string refreshToken)
        {
            m_Auth = new ZENVAVIKAuth(m_Config) { AccessToken = accessToken, RefreshToken = refreshToken };
        }

        private async Task<ZENVAVIKResults> RefreshAsync()
        {
            if (string.IsNullOrEmpty(m_Auth.RefreshToken))
                return new ZENVAVIKResults { StatusCode = StatusCode.Failed, ErrorCode = ErrorCode.NotLoggedIn, Message = "Not logged in." };

            if (m_Auth.NeedsRefreshToken() && !await m_Auth.RefreshAccessToken(m_Auth.RefreshToken))
                return new ZENVAVIKResults { StatusCode = StatusCode.Failed, ErrorCode = ErrorCode.RefreshFailed, Message = m_Auth.Error };

            return new ZENVAVIKResults
            {
                StatusCode = StatusCode.Success,
                ErrorCode = ErrorCode.None,
                AccessToken = m_Auth.AccessToken,
                RefreshToken = m_Auth.RefreshToken,
                AccessTokenExpiration = m_Auth.AccessTokenExpiration,
                Claims = JsonConvert.DeserializeObject<UserClaims>(m_Auth.ClaimsData)
            };
        }

        private static IAuthCredentials ToCredentials(ZENVAVIKResults results)
        {
            switch (results.StatusCode)
            {
                case StatusCode.Success:
                    return new AuthCredentials
                    {
                        AccessToken = results.AccessToken,
                        RefreshToken = results.RefreshToken,
                        AccessTokenExpiration = results.AccessTokenExpiration,
                        IsLoggedIn = true,
                        Claims = ReadClaims(results.Claims)
                    };
                case StatusCode.Canceled:
                    return new AuthCredentials { UserCanceled = true };
                default:
                    throw new AuthenticationException(results.Message);
            }
        }

        /// <summary>
        /// Every field of the permissions record but the password becomes a claim.
        /// </summary>
        internal static IDictionary<string, object> ReadClaims(UserClaims claims)
        {
            if (claims == null)
                return new Dictionary<string, object>();
            return typeof(UserClaims).GetProperties()
                .Where(p => p.Name != nameof(UserClaims.Password))
                .ToDictionary(p => p.Name, p => p.GetValue(claims));
        }

        private LoginForm CreateLoginForm(string url, bool logOut)
        {
            var form = new LoginForm(url, m_Config.ReturnURL, logOut, m_Config.UserDataFolder);
            if (!string.IsNullOrEmpty(m_Settings.WindowHeaderText))
                form.Text = m_Settings.WindowHeaderText;
            if (m_Settings.WindowWidth > 0 && m_Settings.WindowHeight > 0)
                form.Size = new Size((int)m_Settings.WindowWidth, (int)m_Settings.WindowHeight);
            if (!m_Settings.WindowCentered)
            {
                form.StartPosition = FormStartPosition.Manual;
                form.Location = new Point((int)m_Settings.WindowLeft, (int)m_Settings.WindowTop);
            }
            return form;
        }

        public void Dispose()
        {
            m_Auth = new ZENVAVIKAuth(m_Config);
        }
    }
}
