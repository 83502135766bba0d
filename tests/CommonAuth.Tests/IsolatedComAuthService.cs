using EvnoNex.CommonAuth;
using System;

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
        /// Signs in through the sign-in window, whose browser is the stand-in, and gives the
        /// credentials and what is stored.
        /// </summary>
        public string[] Login()
        {
            IComAuthCredentials credentials = m_Auth.LoginAsync();
            return new[] { credentials.UserCanceled.ToString(), credentials.IsLoggedIn.ToString(), credentials.RefreshToken, credentials.AccessTokenExpiration.ToString("o"),
                (string)credentials.GetClaim("Email"), m_Auth.PermissionsJson, m_Auth.GetPermissionsFromDisk(), m_Auth.GetAudience() };
        }

        public bool Logout() => m_Auth.LogoutAsync();
    }
}
