/*
 * Declares a COM-visible dual interface with string, bool and double properties and two claim
 * methods. COM clients can reach these members through early-bound vtable calls or late-bound
 * IDispatch calls by DispId.
 */
using System;
using System.Net.Http;

namespace EvnoNex.CommonAuth
{
    /// <summary>
    /// The fixed Guid is the interface IID that compiled COM clients bind to, so changing it breaks
    /// them.
    /// </summary>
    [System.Runtime.InteropServices.Guid("47189405-5A05-4771-9BE5-64110F0748E8")]
    [System.Runtime.InteropServices.InterfaceType(System.Runtime.InteropServices.ComInterfaceType.InterfaceIsDual)]
    [System.Runtime.InteropServices.ComVisible(true)]        
    public interface IComAuthSettings
    {

        /// <summary>
        /// Late-bound callers invoke members by these DispIds, so each must stay unique and
        /// unchanged.
        /// </summary>
        [System.Runtime.InteropServices.DispId(1)]
        string Audience { get; set; }

        [System.Runtime.InteropServices.DispId(2)]
        string AuthorizationHostUrl { get; set; }

        [System.Runtime.InteropServices.DispId(3)]
        string ClientId { get; set; }

        [System.Runtime.InteropServices.DispId(4)]
        string CredIdentifierName { get; set; }
                
        [System.Runtime.InteropServices.DispId(5)]
        string CredentialPrefix { get; set; }

        [System.Runtime.InteropServices.DispId(6)]
        string LogoutUrl { get; set; }

        [System.Runtime.InteropServices.DispId(7)]
        string Scope { get; set; }

        [System.Runtime.InteropServices.DispId(8)]
        bool WindowCentered { get; set; }

        [System.Runtime.InteropServices.DispId(9)]
        string WindowHeaderText { get; set; }

        /// <summary>
        /// The four window values are doubles, which COM passes as 8-byte floating point.
        /// </summary>
        [System.Runtime.InteropServices.DispId(10)]
        double WindowHeight { get; set; }

        [System.Runtime.InteropServices.DispId(11)]
        double WindowLeft { get; set; }

        [System.Runtime.InteropServices.DispId(12)]
        double WindowTop { get; set; }

        [System.Runtime.InteropServices.DispId(13)]
        double WindowWidth { get; set; }

        [System.Runtime.InteropServices.DispId(14)]
        bool DisableCredentials { get; set; }

        [System.Runtime.InteropServices.DispId(15)]
        void AddClaim(string claimName, string claimValue);

        [System.Runtime.InteropServices.DispId(16)]
        void DeleteClaim(string claimName);

        /// <summary>
        /// For a dual interface, declaration order sets the vtable slots, so new members are
        /// appended at the end with the next DispId.
        /// </summary>
        [System.Runtime.InteropServices.DispId(17)]
        string ApiKey { get; set; }

        [System.Runtime.InteropServices.DispId(18)]
        string GcipProjectId { get; set; }

        [System.Runtime.InteropServices.DispId(19)]
        string GcipJwksUrl { get; set; }
    }
}
