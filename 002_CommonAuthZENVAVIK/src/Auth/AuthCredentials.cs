/*
 * Settable holder behind the read-only credentials interface; CommonAuthService fills the tokens,
 * expiry, claims and IsLoggedIn on success, or only UserCanceled on cancel.
 */
using System;
using System.Collections.Generic;

namespace CommonAuth.Auth
{
    public class AuthCredentials : IAuthCredentials
    {
        public string AccessToken { get; set; }
        public DateTime AccessTokenExpiration { get; set; }
        public bool IsLoggedIn { get; set; }
        public string RefreshToken { get; set; }
        public bool UsedStoredCredentials { get; set; }
        public bool UserCanceled { get; set; }
        public IDictionary<string, object> Claims { get; set; }
    }
}
