/*
 * Empty WinForms control whose window handle BoundObject gives the browser as its parent.
 */
using System.Windows.Forms;
using SolidWorks.Interop.swcefcomwrapper;
using Microsoft.Win32;

namespace MySessionController3Dx
{ 
    public class CefBrowserCntrl : UserControl
    {
    }
}
