/*
 * Exposes a single CommonAuth AuthSettings instance to COM as read-write properties plus calls to
 * add and delete claims. Setters store values as given, while getters replace null with a default:
 * an empty string for text, false for ShowQBLogin and "dev" for Environment. The window values and
 * DisableCredentials pass straight through. ComAuthFactory.LoginStatic and LogoutStatic reach the
 * wrapped object through GetInternalSettings, so whatever has been set by then is what login or
 * logout receives.
 */
using System.Runtime.InteropServices;
using CommonAuth.Auth;

namespace EvnoNex.CommonAuth
{
    [Guid("A9C9FEF6-33EE-49E4-92A0-40A040BB8064")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("EvnoNex.ComAuthSettings")]
    [ComVisible(true)]
    public class ComAuthSettings : IComAuthSettings
    {
        public string ApiKey
        {
            get => _authSettings.ApiKey ?? string.Empty;
            set => _authSettings.ApiKey = value;
        }

        public string GcipProjectId
        {
            get => _authSettings.GcipProjectId ?? string.Empty;
            set => _authSettings.GcipProjectId = value;
        }

        public string GcipJwksUrl
        {
            get => _authSettings.GcipJwksUrl ?? string.Empty;
            set => _authSettings.GcipJwksUrl = value;
        }

        public bool ShowQBLogin
        {
            // The wrapped ShowQBLogin is nullable: an unset value reads as false, and this setter
            // always stores a non-null value.
            get => _authSettings.ShowQBLogin ?? false;
            set => _authSettings.ShowQBLogin = value;
        }
        public string Audience
        {
            get => _authSettings.Audience ?? string.Empty;
            set => _authSettings.Audience = value;
        }

        public string AuthorizationHostUrl
        {
            get => _authSettings.AuthorizationHostUrl ?? string.Empty;
            set => _authSettings.AuthorizationHostUrl = value;
        }

        public string ClientId
        {
            get => _authSettings.ClientId ?? string.Empty;
            set => _authSettings.ClientId = value;
        }

        public string CredIdentifierName
        {
            get => _authSettings.CredIdentifierName ?? string.Empty;
            set => _authSettings.CredIdentifierName = value;
        }

        public string CredentialPrefix
        {
            get => _authSettings.CredentialPrefix ?? string.Empty;
            set => _authSettings.CredentialPrefix = value;
        }

        public string Environment
        {
            // Reads "dev" when the stored value is null; for example, after Environment = null the
            // getter still reports "dev" while the wrapped object holds null.
            get => _authSettings.Environment ?? "dev";
            set => _authSettings.Environment = value;
        }

        public string LogoutUrl
        {
            get => _authSettings.LogoutUrl ?? string.Empty;
            set => _authSettings.LogoutUrl = value;
        }

        public string Scope
        {
            get => _authSettings.Scope ?? string.Empty;
            set => _authSettings.Scope = value;
        }

        public bool WindowCentered
        {
            get => _authSettings.WindowCentered;
            set => _authSettings.WindowCentered = value;
        }

        public string WindowHeaderText
        {
            get => _authSettings.WindowHeaderText ?? string.Empty;
            set => _authSettings.WindowHeaderText = value;
        }

        public double WindowHeight
        {
            get => _authSettings.WindowHeight;
            set => _authSettings.WindowHeight = value;
        }

        public double WindowLeft
        {
            get => _authSettings.WindowLeft;
            set => _authSettings.WindowLeft = value;
        }

        public double WindowTop
        {
            get => _authSettings.WindowTop;
            set => _authSettings.WindowTop = value;
        }

        public double WindowWidth
        {
            get => _authSettings.WindowWidth;
            set => _authSettings.WindowWidth = value;
        }

        public bool DisableCredentials
        {
            get => _authSettings.DisableCredentials;
            set => _authSettings.DisableCredentials = value;
        }

        /// <summary>
        /// Although declared after the properties, this field is initialized when the object is
        /// constructed, so every property works as soon as the object exists, and Environment
        /// starts as "dev".
        /// </summary>
        private readonly global::CommonAuth.Auth.AuthSettings _authSettings = new global::CommonAuth.Auth.AuthSettings
        {
            Environment = "dev"
        };

        /// <summary>
        /// Claims are kept in the wrapped settings rather than in this class, so they go with that
        /// object into login.
        /// </summary>
        public void AddClaim(string claimName, string claimValue)
        {
            _authSettings.AddClaim(claimName, claimValue);
        }

        public void DeleteClaim(string claimName)
        {
            _authSettings.DeleteClaim(claimName);
        }

        /// <summary>
        /// Returns the live wrapped object rather than a copy, so later property sets on this
        /// wrapper change what the holder sees; marking it internal keeps it out of the COM
        /// surface.
        /// </summary>
        internal IAuthSettings GetInternalSettings()
        {
            return _authSettings;
        }
    }
}
