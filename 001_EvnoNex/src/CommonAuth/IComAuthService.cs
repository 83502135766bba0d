/*
 * Declares the dual COM interface through which COM clients log in, log out, refresh tokens,
 * supply settings, and read permissions and the audience. Each member has a fixed DispId that
 * late-bound IDispatch callers use to invoke it.
 */
using System.Runtime.InteropServices;

namespace EvnoNex.CommonAuth
{
    [Guid("59EDEFDA-A9CE-4C91-A33D-3A7EE4F65A5F")]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [ComVisible(true)]
    public interface IComAuthService
    {
        [DispId(1)]
        IComAuthCredentials LoginAsync();
        [DispId(2)]
        bool LogoutAsync();
        [DispId(3)]
        string GetEnvironmentKey(string environment);
        [DispId(4)]
        void SetSettings([MarshalAs(UnmanagedType.Interface)] IComAuthSettings settings);
        [DispId(5)]
        void Dispose();
        [DispId(6)]
        bool Test { get; set; }
        [DispId(7)]
        string PermissionsJson { get; set; }
        [DispId(8)]
        string GetPermissionsFromDisk();
        [DispId(9)]
        IComAuthCredentials RefreshTokenAsync();
        [DispId(10)]
        string GetAudience();
    }
}
