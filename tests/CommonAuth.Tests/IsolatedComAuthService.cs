using EvnoNex.CommonAuth;
using System;
using System.Reflection;
using System.Windows.Forms;

namespace CommonAuth.Tests
{
    /// <summary>
    /// Runs one ComAuthService call on its STA thread in a fresh application domain: Mono's
    /// WinForms posts every WindowsFormsSynchronizationContext to the thread that made the first
    /// one, so a second STA thread in the same domain would never run its work.
    /// </summary>
    public class IsolatedComAuthService : MarshalByRefObject
    {
        private readonly ComAuthService m_Auth = new ComAuthService();

        public static IsolatedComAuthService Create()
        {
            var setup = new AppDomainSetup
            {
                ApplicationBase = AppDomain.CurrentDomain.BaseDirectory,
                ConfigurationFile = AppDomain.CurrentDomain.SetupInformation.ConfigurationFile
            };
            AppDomain domain = AppDomain.CreateDomain("ComAuthService" + Guid.NewGuid(), null, setup);
            return (IsolatedComAuthService)domain.CreateInstanceAndUnwrap(typeof(IsolatedComAuthService).Assembly.FullName, typeof(IsolatedComAuthService).FullName);
        }

        /// <summary>
        /// Hands the tokens of a sign-in to the service, where LoginForm hands over those of the
        /// browser page (which does not run here), then refreshes them.
        /// </summary>
        public string[] RefreshTokens(string accessToken, string refreshToken)
        {
            var service = (CommonAuthService)typeof(ComAuthService).GetField("_authService", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(m_Auth);
            service.UseTokens(accessToken, refreshToken);
            IComAuthCredentials credentials = m_Auth.RefreshTokenAsync();
            return new[] { credentials.IsLoggedIn.ToString(), credentials.AccessToken, credentials.AccessTokenExpiration.ToString("o"),
                (string)credentials.GetClaim("Email"), m_Auth.PermissionsJson, m_Auth.GetPermissionsFromDisk(), m_Auth.GetAudience() };
        }

        /// <summary>
        /// The sign-in window cannot load its page here; it is closed as a user would close it.
        /// </summary>
        public object[] LoginOrLogout(bool logout)
        {
            Application.ThreadException += (s, e) => { };
            using (new System.Threading.Timer(_ => CloseOpenForms(), null, 500, 500))
            {
                if (logout)
                    return new object[] { m_Auth.LogoutAsync() };
                IComAuthCredentials credentials = m_Auth.LoginAsync();
                return new object[] { credentials.UserCanceled, credentials.IsLoggedIn };
            }
        }

        private static void CloseOpenForms()
        {
            try
            {
                foreach (Form form in Application.OpenForms)
                    if (form.IsHandleCreated)
                        form.BeginInvoke(new Action(form.Close));
            }
            catch (InvalidOperationException)
            {
                // The list changed while it was read; the next tick tries again.
            }
        }
    }
}
