/*
 * Wraps an IAuthCredentials object for COM clients and forwards each property to it, turning null
 * strings and missing claims into empty strings so the string properties and GetClaim never return
 * null.
 */
using System;
using System.Runtime.InteropServices;
using CommonAuth.Auth;

namespace EvnoNex.CommonAuth
{
    [Guid("076CC3C9-DE54-4ADF-96D5-C28347CB51B8")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("EvnoNex.ComAuthCredentials")]
    [ComVisible(true)]
    public class ComAuthCredentials : IComAuthCredentials
    {
        private readonly IAuthCredentials _authCredentials;

        /// <summary>
        /// COM activation uses this parameterless constructor, which starts from a fresh
        /// AuthCredentials.
        /// </summary>
        public ComAuthCredentials()
        {
            _authCredentials = new AuthCredentials();
        }

        public ComAuthCredentials(IAuthCredentials authCredentials)
        {
            _authCredentials = authCredentials ?? throw new ArgumentNullException(nameof(authCredentials));
        }

        public string AccessToken => _authCredentials.AccessToken ?? string.Empty;

        public DateTime AccessTokenExpiration => _authCredentials.AccessTokenExpiration;

        public bool IsLoggedIn => _authCredentials.IsLoggedIn;

        public string RefreshToken => _authCredentials.RefreshToken ?? string.Empty;

        public bool UsedStoredCredentials => _authCredentials.UsedStoredCredentials;

        public bool UserCanceled => _authCredentials.UserCanceled;

        public object GetClaim(string claimName)
        {
            // Returns the stored value, or an empty string when Claims is null, the name is
            // absent, or the stored value is null; for example, GetClaim("x") with no "x" key
            // gives "".
            if (_authCredentials.Claims?.TryGetValue(claimName, out object value) == true)
            {
                return value ?? string.Empty;
            }
            return string.Empty;
        }
    }
}
