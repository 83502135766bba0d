/*
 * Declares the dual COM interface for reading login results, with fixed DispIds 1 to 7 so
 * late-bound clients call members by stable ids; the DateTime expiration crosses COM as a DATE
 * value.
 */
using System;
using System.Runtime.InteropServices;

namespace EvnoNex.CommonAuth
{
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("6BECFAB8-7C1A-4400-9690-6BF8833DA30A")]
    public interface IComAuthCredentials
    {
        [DispId(1)]
        string AccessToken { get; }
        
        [DispId(2)]
        DateTime AccessTokenExpiration { get; }
        
        [DispId(3)]
        bool IsLoggedIn { get; }
        
        [DispId(4)]
        string RefreshToken { get; }
        
        [DispId(5)]
        bool UsedStoredCredentials { get; }
        
        [DispId(6)]
        bool UserCanceled { get; }
        
        [DispId(7)]
        object GetClaim(string claimName);
    }
}
