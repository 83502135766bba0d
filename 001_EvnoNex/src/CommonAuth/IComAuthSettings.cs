/*
 * Declares the dual COM interface for the settings object that callers pass to
 * IComAuthService.SetSettings. It covers endpoints, client identifiers, credential naming, login
 * window placement and claims. Its members can be reached both through the vtable and by DispId.
 */
using System.Runtime.InteropServices;

namespace EvnoNex.CommonAuth

{
    /// <summary>
    /// This GUID is the interface identity that COM clients bind to, so changing it breaks clients
    /// built against the current value.
    /// </summary>
    [Guid("47189405-5A05-4771-9BE5-64110F0748E8")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComVisible(true)]
    public interface IComAuthSettings
    {
        [DispId(1)]
        string Audience { get; set; }
        [DispId(2)]
        string AuthorizationHostUrl { get; set; }
        [DispId(3)]
        string ClientId { get; set; }
        [DispId(4)]
        string CredIdentifierName { get; set; }
        [DispId(5)]
        string CredentialPrefix { get; set; }
        [DispId(6)]
        string LogoutUrl { get; set; }
        [DispId(7)]
        string Scope { get; set; }
        [DispId(8)]
        bool WindowCentered { get; set; }
        [DispId(9)]
        string WindowHeaderText { get; set; }
        [DispId(10)]
        double WindowHeight { get; set; }
        [DispId(11)]
        double WindowLeft { get; set; }
        [DispId(12)]
        double WindowTop { get; set; }
        [DispId(13)]
        double WindowWidth { get; set; }
        [DispId(14)]
        bool DisableCredentials { get; set; }
        /// <summary>
        /// Claims are managed by name through AddClaim and DeleteClaim rather than exposed as a
        /// property.
        /// </summary>
        [DispId(15)]
        void AddClaim(string claimName, string claimValue);
        [DispId(16)]
        void DeleteClaim(string claimName);
        [DispId(17)]
        string ApiKey { get; set; }
        [DispId(18)]
        string GcipProjectId { get; set; }
        [DispId(19)]
        string GcipJwksUrl { get; set; }
        [DispId(20)]
        bool ShowQBLogin { get; set; }
    }
}
