/*
 * Declares the COM interface by which a 3DDrive document object reports its path relative to the
 * drive root, returned as a BSTR.
 */
using System;
using System.Security.Principal;
using System.Windows.Forms;
using System.Runtime.InteropServices;

using Microsoft.Win32;

namespace SWX3DDriveService
{
    [ComImport, Guid("F72430FF-7384-4BA6-B5F9-C8C34026F1CC"),
       InterfaceType(ComInterfaceType.InterfaceIsIUnknown)]
    public interface IDSDriveDocument
    {
      int GetRelativePath([MarshalAs(UnmanagedType.BStr)] out String oDocPath);
    }
}
