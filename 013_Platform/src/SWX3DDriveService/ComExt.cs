using System;
using System.Runtime.InteropServices;

namespace SWX3DDriveService
{
    public static class ComExt
    {
        private const uint CLSCTX_LOCAL_SERVER = 0x4;
        private const uint CLSCTX_INPROC_SERVER = 0x1;

        private static readonly Guid IID_IUnknown = new Guid("00000000-0000-0000-C000-000000000046");

        /// <summary>
        /// PreserveSig false makes a failing HRESULT throw instead of returning a code.
        /// </summary>
        [DllImport("ole32.dll", PreserveSig = false)]
        private static extern void CoCreateInstance(
          [MarshalAs(UnmanagedType.LPStruct)]
          Guid rclsid,
          [MarshalAs(UnmanagedType.IUnknown)]
          object pUnkOuter,
          uint dwClsContext,
          [MarshalAs(UnmanagedType.LPStruct)]
          Guid riid,
          [MarshalAs(UnmanagedType.Interface)]
          out object rReturnedComObject);

        /// <summary>
        /// Creates a COM object by class id, out of process when localServer is true, else in
        /// process; asks for IUnknown so any object can come back.
        /// </summary>
        public static object CreateInstance(Guid clsid, bool localServer)
        {
          object o;
          CoCreateInstance(
            clsid,
            null,
            localServer ? CLSCTX_LOCAL_SERVER: CLSCTX_INPROC_SERVER,
            IID_IUnknown,
            out o);
          return o;
        }


      #region  PInvoke calls
      // Windows API function to initialize OLE
      [DllImport("ole32.dll")]
      private static extern int CoInitialize(IntPtr pvReserved);

      // Windows API function to uninitialize OLE
      [DllImport("ole32.dll")]
      private static extern void CoUninitialize();

      // Track intialization status
      [ThreadStatic]
      private static bool _Inited = false;

      // Utility method to ensure OLE is initialized
      public static int DSCoInitialize()
      {
          int res = 0;
          // The flag is thread static, so initialization is tracked per thread, as COM
          // initialization is per thread.
          if (!_Inited)     // Make sure we only initialize once to avoid overhead
          {
              res = CoInitialize(IntPtr.Zero);      // Initialize OLE
              // Only a zero result sets the flag; a result of 1, meaning already initialized on
              // this thread, leaves it unset, so a later call tries again.
              if (res == 0) _Inited = true;    // Set the init bool to true to we don't initialize again
          }
          return res;
      }

      // Utility method to unitialize OLE if it has been init
      public static bool DSCoUninitialize()
      {
          // Always returns false whatever happens.
          bool res = false;
          // The flag is never cleared here, so each later call uninitializes again.
          if (_Inited)   // Only initialized once so skip if not
          {
              CoUninitialize();       // Uninitialize OLE
          }
          return res;
      }
      #endregion
    }
}
