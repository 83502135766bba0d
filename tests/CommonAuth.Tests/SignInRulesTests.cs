/*
 * Checks the sign-in rules below the COM layer against the shared fixture server. The tests cover
 * when a token needs refreshing, the error texts of a failed refresh and login, JWT validation
 * against the server's JWKS, the return-URL origin checks in LoginForm, and how claims are read
 * from a permissions record. Tests that change TokenLifetimeSeconds set it back to 3600 in a
 * finally block, since every test in the collection uses the same server.
 */
using CommonAuth.ZENVAVIK;
using EvnoNex.CommonAuth;
using Microsoft.IdentityModel.Tokens;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using Xunit;

namespace CommonAuth.Tests
{
    [Collection("SignIn")]
    public class SignInRulesTests
    {
        /// <summary>
        /// The collection's single server, handed in by xUnit through the constructor.
        /// </summary>
        private readonly SignInServer.SignInServer m_Server;

        public SignInRulesTests(SignInFixture fixture)
        {
            m_Server = fixture.Server;
        }

        [Fact]
        public async Task TokensNeedRefreshWithinFiveMinutesOfExpiry()
        {
            var auth = new ZENVAVIKAuth(SignInFixture.Config());
            // An auth object that has no token yet counts as needing a refresh.
            Assert.True(auth.NeedsRefreshToken());

            Assert.True(await auth.LoginDirect(SignInFixture.Email, SignInFixture.Password, null), auth.Error);
            Assert.False(auth.NeedsRefreshToken());

            // A 290-second lifetime falls inside the five-minute (300-second) window, so the
            // freshly refreshed token already needs refreshing; the default 3600-second token does
            // not.
            m_Server.TokenLifetimeSeconds = 290;
            try
            {
                Assert.True(await auth.RefreshAccessToken(auth.RefreshToken), auth.Error);
                Assert.True(auth.NeedsRefreshToken());
            }
            finally
            {
                m_Server.TokenLifetimeSeconds = 3600;
            }

            // An unknown refresh token and a wrong password each fail, and each leaves the
            // server's bad-request text in Error.
            Assert.False(await auth.RefreshAccessToken("unknown"));
            Assert.Equal("Refresh Token Failed. Bad request", auth.Error);
            Assert.False(await auth.LoginDirect(SignInFixture.Email, "wrong", null));
            Assert.Equal("Login Failed. Bad request", auth.Error);
        }

        [Fact]
        public void ValidatorRefusesForgedForeignAndExpiredTokens()
        {
            string jwks = m_Server.BaseUrl + "jwks";
            string token = m_Server.IssueToken("user-1");
            Assert.Equal("user-1", GcipJwtValidator.ValidateAndDecode(token, m_Server.Issuer, "evnonex-local", jwks).Claims.First(c => c.Type == "user_id").Value);

            string[] parts = token.Split('.');
            // Swaps the user id inside the payload but keeps the original signature, so only the
            // signature check can catch the change.
            string forged = parts[0] + "." + Base64UrlEncoder.Encode(Base64UrlEncoder.Decode(parts[1]).Replace("user-1", "user-2")) + "." + parts[2];
            Assert.ThrowsAny<SecurityTokenException>(() => GcipJwtValidator.ValidateAndDecode(forged, m_Server.Issuer, "evnonex-local", jwks));
            // A genuine token checked against a different issuer and audience must also fail.
            Assert.ThrowsAny<SecurityTokenException>(() => GcipJwtValidator.ValidateAndDecode(token, "https://securetoken.google.com/other", "other", jwks));
            Assert.ThrowsAny<SecurityTokenException>(() => GcipJwtValidator.ValidateAndDecode("not a token", m_Server.Issuer, "evnonex-local", jwks));

            // A negative lifetime makes the server issue a token that expired ten minutes before
            // it was issued.
            m_Server.TokenLifetimeSeconds = -600;
            try
            {
                string expired = m_Server.IssueToken("user-1");
                Assert.ThrowsAny<SecurityTokenException>(() => GcipJwtValidator.ValidateAndDecode(expired, m_Server.Issuer, "evnonex-local", jwks));
            }
            finally
            {
                m_Server.TokenLifetimeSeconds = 3600;
            }
        }

        [Fact]
        public void ReturnUrlMustBeAnAllowedOrigin()
        {
            LoginForm.ValidateReturnUrl("https://app.raldanix.com/home");
            // A host that merely begins with the allowed host name is refused, and so is a
            // relative path. An empty string counts as missing and gives ArgumentNullException.
            Assert.Throws<ArgumentException>(() => LoginForm.ValidateReturnUrl("https://app.raldanix.com.attacker.example"));
            Assert.Throws<ArgumentException>(() => LoginForm.ValidateReturnUrl("/relative"));
            Assert.Throws<ArgumentNullException>(() => LoginForm.ValidateReturnUrl(""));

            // Origin matching ignores case in the scheme and host and ignores path and query. Text
            // that is not a URL gives false rather than an exception.
            Assert.True(LoginForm.IsReturnUrlOriginMatch("HTTPS://App.RaldaNix.com/done?x=1", "https://app.raldanix.com"));
            Assert.False(LoginForm.IsReturnUrlOriginMatch("https://app.raldanix.com.attacker.example/", "https://app.raldanix.com"));
            Assert.False(LoginForm.IsReturnUrlOriginMatch("not a url", "https://app.raldanix.com"));
        }

        [Fact]
        public void ClaimsComeFromThePermissionsRecord()
        {
            IDictionary<string, object> claims = CommonAuthService.ReadClaims(new UserClaims { Email = "a@example.com", Password = "x", Permissions = new List<string> { "docs.read" } });
            // The record's Password field must never become a claim.
            Assert.False(claims.ContainsKey("Password"));

            var credentials = new ComAuthCredentials(new Auth.AuthCredentials { Claims = claims });
            Assert.Equal("a@example.com", credentials.GetClaim("Email"));
            Assert.Equal(new List<string> { "docs.read" }, credentials.GetClaim("Permissions"));
            // An unknown claim, an absent claim and credentials with no claims at all each read as
            // an empty string, not null.
            Assert.Equal(string.Empty, credentials.GetClaim("Org"));
            Assert.Equal(string.Empty, credentials.GetClaim("Missing"));
            Assert.Equal(string.Empty, new ComAuthCredentials().GetClaim("Email"));
        }
    }
}
