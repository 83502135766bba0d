/*
 * Settable store of the sign-in options that CommonAuthService reads to build its token-service
 * config and to size and place the sign-in window; claims are kept in a separate private map.
 */
using System.Collections.Generic;

namespace CommonAuth.Auth
{
    public class AuthSettings : IAuthSettings
    {
        private readonly Dictionary<string, string> m_Claims = new Dictionary<string, string>();

        public string ApiKey { get; set; }
        public string GcipProjectId { get; set; }
        public string GcipJwksUrl { get; set; }
        public string Audience { get; set; }
        public string AuthorizationHostUrl { get; set; }
        public string ClientId { get; set; }
        public string CredIdentifierName { get; set; }
        public string CredentialPrefix { get; set; }
        public string Environment { get; set; }
        public string LogoutUrl { get; set; }
        public string Scope { get; set; }
        public string WindowHeaderText { get; set; }
        /// <summary>
        /// Nullable, but CommonAuthService picks the alternate return URL only when this is exactly
        /// true, so null and false behave alike.
        /// </summary>
        public bool? ShowQBLogin { get; set; }
        public bool WindowCentered { get; set; }
        public bool DisableCredentials { get; set; }
        public double WindowHeight { get; set; }
        public double WindowLeft { get; set; }
        public double WindowTop { get; set; }
        public double WindowWidth { get; set; }

        public void AddClaim(string claimName, string claimValue)
        {
            // The indexer overwrites, so adding a name twice keeps the last value.
            m_Claims[claimName] = claimValue;
        }

        public void DeleteClaim(string claimName)
        {
            // Remove on an absent name returns false and changes nothing.
            m_Claims.Remove(claimName);
        }
    }
}
