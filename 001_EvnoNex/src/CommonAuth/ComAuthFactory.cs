/*
 * Gives COM clients entry points to create auth services and settings objects, plus synchronous
 * login and logout that run CommonAuthService's asynchronous calls to completion on the calling
 * thread.
 */
using System;
using System.Runtime.InteropServices;
using System.Threading.Tasks;
using CommonAuth;

namespace EvnoNex.CommonAuth
{
    [Guid("BCEA16E6-79C7-4296-A439-42E77B2220C5")]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("EvnoNex.ComAuthFactory")]
    [ComVisible(true)]
    public class ComAuthFactory
    {
        [ComVisible(true)]
        public IComAuthService CreateAuthService()
        {
            return new ComAuthService();
        }

        [ComVisible(true)]
        public IComAuthService CreateAuthServiceWithSettings(IComAuthSettings settings)
        {
            return new ComAuthService(settings);
        }

        [ComVisible(true)]
        public IComAuthSettings CreateAuthSettings()
        {
            return new ComAuthSettings();
        }

        [ComVisible(true)]
        public IComAuthCredentials LoginStatic(IComAuthSettings settings)
        {
            // Only the concrete ComAuthSettings exposes GetInternalSettings, so any other
            // IComAuthSettings implementation is rejected with ArgumentException before any login
            // starts.
            if (!(settings is ComAuthSettings comSettings))
            {
                throw new ArgumentException("Settings must be of type ComAuthSettings", nameof(settings));
            }
            
            Task<global::CommonAuth.Auth.IAuthCredentials> task = CommonAuthService.LoginAsync(comSettings.GetInternalSettings());
            // Wait blocks the COM caller until login finishes, and a failure surfaces as an
            // AggregateException that wraps the original exception.
            task.Wait();
            return new ComAuthCredentials(task.Result);
        }

        [ComVisible(true)]
        public bool LogoutStatic(IComAuthSettings settings)
        {
            if (!(settings is ComAuthSettings comSettings))
            {
                throw new ArgumentException("Settings must be of type ComAuthSettings", nameof(settings));
            }
            
            // Blocks the same way as LoginStatic and returns LogoutAsync's bool unchanged.
            Task<bool> task = CommonAuthService.LogoutAsync(comSettings.GetInternalSettings());
            task.Wait();
            return task.Result;
        }
    }
}
