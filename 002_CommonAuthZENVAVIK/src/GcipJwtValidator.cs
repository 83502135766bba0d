using System;
using System.IdentityModel.Tokens.Jwt;
using System.Net.Http;
using Microsoft.IdentityModel.Tokens;

namespace CommonAuth.ZENVAVIK
{
    /// <summary>
    /// Checks an ID token against the project's published signing keys before its claims are used.
    /// </summary>
    internal static class GcipJwtValidator
    {
        /// <summary>
        /// Downloads the key set from jwksUrl and checks the token's signature, issuer, audience
        /// (the project id) and lifetime. A bad token throws SecurityTokenException, a failed
        /// download HttpRequestException.
        /// </summary>
        public static JwtSecurityToken ValidateAndDecode(string token, string issuer, string projectId, string jwksUrl)
        {
            string keySetJson;
            using (var httpClient = new HttpClient())
            {
                keySetJson = httpClient.GetStringAsync(jwksUrl).GetAwaiter().GetResult();
            }

            var parameters = new TokenValidationParameters
            {
                ValidIssuer = issuer,
                ValidAudience = projectId,
                IssuerSigningKeys = new JsonWebKeySet(keySetJson).GetSigningKeys(),
                ValidateLifetime = true,
                RequireSignedTokens = true
            };

            try
            {
                new JwtSecurityTokenHandler().ValidateToken(token, parameters, out SecurityToken validated);
                return (JwtSecurityToken)validated;
            }
            catch (ArgumentException ex)
            {
                // A token that is not a JWT at all is reported like any other bad token.
                throw new SecurityTokenException(ex.Message, ex);
            }
        }
    }
}
