using CommonAuth.ZENVAVIK;
using EvnoNex.CommonAuth;
using System;
using System.Security.Authentication;
using System.Threading.Tasks;
using Xunit;

namespace CommonAuth.Tests
{
    [Collection("SignIn")]
    public class ComAuthServiceTests
    {
        [Fact]
        public void TestModeAnswersTestCredentials()
        {
            IComAuthService auth = new ComAuthService { Test = true };
            Assert.Equal("dummy", auth.LoginAsync().AccessToken);
            Assert.Equal("dummy", auth.RefreshTokenAsync().AccessToken);
        }

        [Fact]
        public async Task RefreshGetsNewTokensClaimsAndPermissions()
        {
            ZENVAVIKAuth signedIn = await SignInFixture.SignInAsync();

            string[] r = IsolatedComAuthService.Create().RefreshTokens(signedIn.AccessToken, signedIn.RefreshToken);

            Assert.Equal("True", r[0]);
            Assert.NotEqual(signedIn.AccessToken, r[1]);
            Assert.True(DateTime.Parse(r[2]) > DateTime.Now.AddMinutes(55));
            Assert.Equal(SignInFixture.Email, r[3]);
            Assert.Contains("docs.write", r[4]);
            Assert.Equal(r[4], r[5]);
            Assert.Equal("evnonex-local", r[6]);
        }

        [Fact]
        public async Task RefreshRefusesTokenSignedWithAnotherKey()
        {
            using (var other = new SignInServer.SignInServer(18612, "evnonex-local", "local-api-key"))
            using (var service = new CommonAuthService(SignInFixture.Settings(other.BaseUrl + "jwks")))
            {
                other.Start();
                ZENVAVIKAuth signedIn = await SignInFixture.SignInAsync();
                service.UseTokens(signedIn.AccessToken, signedIn.RefreshToken);

                var ex = await Assert.ThrowsAsync<AuthenticationException>(() => service.RefreshTokenAsync());
                Assert.StartsWith("Token validation failed", ex.Message);
            }
        }

        [Fact]
        public void LoginAndLogoutWithoutTheBrowserPageEndCanceled()
        {
            Assert.Equal(new object[] { true, false }, IsolatedComAuthService.Create().LoginOrLogout(false));
            Assert.Equal(new object[] { false }, IsolatedComAuthService.Create().LoginOrLogout(true));
        }

        [Fact]
        public void FactoryCreatesAndConfiguresServices()
        {
            IComAuthSettings settings = ComAuthFactory.CreateAuthSettings();
            IComAuthService auth = ComAuthFactory.CreateAuthServiceWithSettings(settings);

            // The service fills the caller's settings from the app settings.
            Assert.Equal("evnonex-desktop-dev", settings.ClientId);
            Assert.Equal("https://login-dev.vendor.example/v2/logout", settings.LogoutUrl);
            Assert.Equal("evnonex-local", settings.GcipProjectId);

            auth.SetSettings(settings);
            Assert.Throws<ArgumentException>(() => ComAuthFactory.LoginStatic(null));
            auth.Dispose();
            Assert.Throws<ObjectDisposedException>(() => auth.LoginAsync());
        }
    }
}
