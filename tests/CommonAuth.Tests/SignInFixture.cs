using CommonAuth.Auth;
using CommonAuth.ZENVAVIK;
using System;
using System.IO;
using System.Threading.Tasks;
using Xunit;

namespace CommonAuth.Tests
{
    /// <summary>
    /// The sign-in stand-in on the port that app.config names, with one user; shared by the tests.
    /// </summary>
    public class SignInFixture : IDisposable
    {
        public const string Email = "user@example.com";
        public const string Password = "secret";

        public SignInServer.SignInServer Server { get; } = new SignInServer.SignInServer(18611, "evnonex-local", "local-api-key");

        public SignInFixture()
        {
            Server.AddUser("user-1", Email, Password, "docs.read", "docs.write");
            Server.Start();
        }

        internal static AuthSettings Settings(string jwksUrl = "http://127.0.0.1:18611/jwks") => new AuthSettings
        {
            Environment = "dev",
            ApiKey = "local-api-key",
            GcipProjectId = "evnonex-local",
            GcipJwksUrl = jwksUrl
        };

        internal static ZENVAVIKConfig Config() => CommonAuthService.CreateConfig(Settings(), Path.GetTempPath());

        /// <summary>
        /// Signs in with the user's password and gives the tokens, as the sign-in page leaves them
        /// in its cookie for LoginForm.
        /// </summary>
        internal static async Task<ZENVAVIKAuth> SignInAsync()
        {
            var auth = new ZENVAVIKAuth(Config());
            Assert.True(await auth.LoginDirect(Email, Password, null), auth.Error);
            return auth;
        }

        public void Dispose() => Server.Dispose();
    }

    [CollectionDefinition("SignIn")]
    public class SignInCollection : ICollectionFixture<SignInFixture> { }
}
