/*
 * Exercises the COM-facing auth service from several sides: test mode answers at once with fixed
 * credentials, a real login runs in its own application domain against the collection's shared
 * sign-in server, refresh is checked against keys from a second server, and the factory is driven
 * late-bound as a COM client drives it. Every test class in the "SignIn" collection shares one
 * running server, and xUnit does not run that collection's tests in parallel.
 */
using CommonAuth.ZENVAVIK;
using EvnoNex.CommonAuth;
using System;
using System.Reflection;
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
            // LoginAsync and RefreshTokenAsync return credentials directly, not tasks, so
            // AccessToken is read without awaiting.
            IComAuthService auth = new ComAuthService { Test = true };
            Assert.Equal("dummy", auth.LoginAsync().AccessToken);
            Assert.Equal("dummy", auth.RefreshTokenAsync().AccessToken);
        }

        [Fact]
        public async Task LoginThroughTheSignInWindowGetsClaimsAndPermissionsAndLogoutRevokesTheTokens()
        {
            // Login and Logout each get a fresh application domain. The array holds, in order:
            // UserCanceled, IsLoggedIn, the refresh token, the round-trip expiry, the Email claim,
            // the permissions JSON, the permissions read from disk and the audience.
            string[] r = IsolatedComAuthService.Create().Login();

            Assert.Equal(new[] { "False", "True" }, new[] { r[0], r[1] });
            // A token lasting about an hour puts its expiry more than 55 minutes ahead.
            Assert.True(DateTime.Parse(r[3]) > DateTime.Now.AddMinutes(55));
            Assert.Equal(SignInFixture.Email, r[4]);
            Assert.Contains("docs.write", r[5]);
            // The permissions held in memory must match those written to disk.
            Assert.Equal(r[5], r[6]);
            Assert.Equal("evnonex-local", r[7]);

            Assert.True(IsolatedComAuthService.Create().Logout());
            // Logout in the second domain must have revoked the refresh token from the first
            // login, so a direct refresh with it now fails.
            Assert.False(await new ZENVAVIKAuth(SignInFixture.Config()).RefreshAccessToken(r[2]));
        }

        [Fact]
        public async Task RefreshRefusesTokenSignedWithAnotherKey()
        {
            // The tokens come from the fixture's server on port 18611, but the service validates
            // against this second server's JWKS, so the signature cannot match.
            using (var other = new SignInServer.SignInServer(18612, "evnonex-local", "local-api-key"))
            using (var service = new CommonAuthService(SignInFixture.Settings(other.BaseUrl + "jwks")))
            {
                other.Start();
                ZENVAVIKAuth signedIn = await SignInFixture.SignInAsync();
                service.UseTokens(signedIn.AccessToken, signedIn.RefreshToken);

                // A failed validation is thrown as AuthenticationException, not returned as false.
                var ex = await Assert.ThrowsAsync<AuthenticationException>(() => service.RefreshTokenAsync());
                Assert.StartsWith("Token validation failed", ex.Message);
            }
        }

        [Fact]
        public void LoginStaticAndLogoutStaticDoNotHang()
        {
            var factory = new ComAuthFactory();
            IComAuthSettings settings = factory.CreateAuthSettings();
            factory.CreateAuthServiceWithSettings(settings);

            // Both calls run on a pool thread and the test waits only 30 seconds, so a deadlock
            // fails the test instead of stalling the run.
            Task<bool[]> run = Task.Run(() => new[] { factory.LoginStatic(settings).IsLoggedIn, factory.LogoutStatic(settings) });
            Assert.True(run.Wait(TimeSpan.FromSeconds(30)));
            Assert.Equal(new[] { true, true }, run.Result);
        }

        [Fact]
        public void FactoryCreatesAndConfiguresServices()
        {
            // As a COM client does: it creates the factory by its class and calls it late-bound.
            object factory = Activator.CreateInstance(typeof(ComAuthFactory));
            var settings = (IComAuthSettings)typeof(ComAuthFactory).InvokeMember("CreateAuthSettings", BindingFlags.InvokeMethod, null, factory, null);
            // The service built from these settings writes the app-settings values back into the
            // same settings object, as the asserts below check.
            var auth = (IComAuthService)typeof(ComAuthFactory).InvokeMember("CreateAuthServiceWithSettings", BindingFlags.InvokeMethod, null, factory, new object[] { settings });

            // The service fills the caller's settings from the app settings.
            Assert.Equal("evnonex-desktop-dev", settings.ClientId);
            Assert.Equal("https://login-dev.vendor.example/v2/logout", settings.LogoutUrl);
            Assert.Equal("evnonex-local", settings.GcipProjectId);

            auth.SetSettings(settings);
            // A null settings argument is refused with ArgumentException.
            Assert.Throws<ArgumentException>(() => ((ComAuthFactory)factory).LoginStatic(null));
            auth.Dispose();
            // Once disposed, the service refuses LoginAsync with ObjectDisposedException.
            Assert.Throws<ObjectDisposedException>(() => auth.LoginAsync());
        }
    }
}
