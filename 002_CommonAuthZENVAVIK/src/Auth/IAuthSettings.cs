/*
 * The settings contract CommonAuthService reads: ApiKey and the Gcip values feed the token
 * service, and the Window values shape the sign-in window.
 */
namespace CommonAuth.Auth
{
    /// <summary>
    /// What a caller sets before a sign-in: the service keys, the host names and the sign-in window.
    /// </summary>
    public interface IAuthSettings
    {
        string ApiKey { get; set; }
        string GcipProjectId { get; set; }
        string GcipJwksUrl { get; set; }
        string Audience { get; set; }
        string AuthorizationHostUrl { get; set; }
        string ClientId { get; set; }
        string CredIdentifierName { get; set; }
        string CredentialPrefix { get; set; }
        /// <summary>
        /// "prod" selects the plain permissions host, and any other value, such as "dev", becomes
        /// auth-dev in the host name; the PermissionsApiUrl app setting overrides both.
        /// </summary>
        string Environment { get; set; }
        string LogoutUrl { get; set; }
        string Scope { get; set; }
        string WindowHeaderText { get; set; }
        bool? ShowQBLogin { get; set; }
        bool WindowCentered { get; set; }
        bool DisableCredentials { get; set; }
        /// <summary>
        /// Applied only when both width and height exceed zero, and then truncated to whole pixels.
        /// </summary>
        double WindowHeight { get; set; }
        double WindowLeft { get; set; }
        double WindowTop { get; set; }
        double WindowWidth { get; set; }
        void AddClaim(string claimName, string claimValue);
        void DeleteClaim(string claimName);
    }
}
