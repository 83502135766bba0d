/*
 * Carries one authentication outcome: status and error codes, a message, parsed user claims, the
 * tokens with their expiry, and log text.
 */
using Newtonsoft.Json;
using System;

namespace CommonAuth.ZENVAVIK
{
    internal class ZENVAVIKResults
    {
        public StatusCode StatusCode { get; set; }
        public ErrorCode ErrorCode { get; set; }
        public string Message { get; set; }
        public UserClaims Claims { get; set; }
        public string AccessToken { get; set; }
        public string RefreshToken { get; set; }
        public DateTime AccessTokenExpiration { get; set; }
        public string LogText { get; set; }
    }
}
