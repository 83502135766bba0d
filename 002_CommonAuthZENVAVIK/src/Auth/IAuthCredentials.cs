using System;
using System.Collections.Generic;

namespace CommonAuth.Auth
{
    /// <summary>
    /// The outcome of a sign-in or refresh: the tokens, their expiry and the user's claims.
    /// </summary>
    public interface IAuthCredentials
    {
        string AccessToken { get; }
        DateTime AccessTokenExpiration { get; }
        bool IsLoggedIn { get; }
        string RefreshToken { get; }
        bool UsedStoredCredentials { get; }
        bool UserCanceled { get; }
        IDictionary<string, object> Claims { get; }
    }
}
