// Stand-in for IXControls.PInvoke of the maker's shared library. Windows' user32 is not here, so these calls act on
// this process's own WinForms windows (a window handle is a Control's Handle).
using System;
using System.Drawing;
using System.Reflection;
using System.Runtime.InteropServices;
using System.Windows.Forms;

namespace IXControls
{
    /// <summary>
    /// Calls that take a handle reach only this process's Controls, through Control.FromHandle, and
    /// give false or zero for any other handle, where user32 acts on any window. rcNormalPosition
    /// here is a Rectangle of position and size, not user32's RECT of edges.
    /// </summary>
    public static class PInvoke
    {
        [StructLayout(LayoutKind.Sequential)]
        public struct WINDOWPLACEMENT
        {
            public int length;
            public uint flags;
            public uint showCmd;
            public Point ptMinPosition;
            public Point ptMaxPosition;
            public Rectangle rcNormalPosition;
        }

        public static class User32
        {
            private const uint SWP_NOSIZE = 1;
            private const uint SWP_NOMOVE = 2;

            /// <summary>The open form whose caption is windowName (any caption when null). WinForms has no window
            /// classes, so className is not compared.</summary>
            public static IntPtr FindWindow(string className, string windowName)
            {
                foreach (Form form in Application.OpenForms)
                {
                    if (windowName == null || form.Text == windowName)
                        return form.Handle;
                }
                return IntPtr.Zero;
            }

            /// <summary>Hands the message to the window's own message procedure.</summary>
            public static IntPtr SendMessage(IntPtr hWnd, uint Msg, IntPtr wParam, IntPtr lParam)
            {
                Control control = Control.FromHandle(hWnd);
                if (control == null)
                    return IntPtr.Zero;
                object[] args = { Message.Create(hWnd, (int)Msg, wParam, lParam) };
                typeof(Control).GetMethod("WndProc", BindingFlags.Instance | BindingFlags.NonPublic).Invoke(control, args);
                return ((Message)args[0]).Result;
            }

            public static bool SetForegroundWindow(IntPtr hWnd)
            {
                Form form = Control.FromHandle(hWnd) as Form;
                if (form == null)
                    return false;
                form.Activate();
                return true;
            }

            public static bool GetWindowPlacement(IntPtr hWnd, ref WINDOWPLACEMENT lpwndpl)
            {
                Form form = Control.FromHandle(hWnd) as Form;
                if (form == null)
                    return false;
                // flags, ptMinPosition and ptMaxPosition are left as the caller passed them,
                // whereas user32 fills them too.
                lpwndpl.showCmd = form.WindowState == FormWindowState.Minimized ? 2u : form.WindowState == FormWindowState.Maximized ? 3u : 1u;
                lpwndpl.rcNormalPosition = form.WindowState == FormWindowState.Normal ? form.Bounds : form.RestoreBounds;
                return true;
            }

            public static bool SetWindowPlacement(IntPtr hWnd, ref WINDOWPLACEMENT lpwndpl)
            {
                Form form = Control.FromHandle(hWnd) as Form;
                if (form == null)
                    return false;
                // showCmd values other than 2, 3 and 6 show the form normally, so SW_HIDE (0) does
                // not hide it here, unlike user32.
                form.WindowState = lpwndpl.showCmd == 2 || lpwndpl.showCmd == 6 ? FormWindowState.Minimized
                    : lpwndpl.showCmd == 3 ? FormWindowState.Maximized : FormWindowState.Normal;
                if (form.WindowState == FormWindowState.Normal && !lpwndpl.rcNormalPosition.IsEmpty)
                    form.Bounds = lpwndpl.rcNormalPosition;
                return true;
            }

            public static bool MoveWindow(IntPtr hWnd, int X, int Y, int nWidth, int nHeight, bool bRepaint)
            {
                Control control = Control.FromHandle(hWnd);
                if (control == null)
                    return false;
                control.Bounds = new Rectangle(X, Y, nWidth, nHeight);
                if (bRepaint)
                    control.Refresh();
                return true;
            }

            /// <summary>hWndInsertAfter -1 makes the form topmost, -2 ends that; SWP_NOMOVE and SWP_NOSIZE keep the
            /// position and size.</summary>
            public static bool SetWindowPos(IntPtr hWnd, IntPtr hWndInsertAfter, int X, int Y, int cx, int cy, uint uFlags)
            {
                Control control = Control.FromHandle(hWnd);
                if (control == null)
                    return false;
                Form form = control as Form;
                // HWND_TOP (0), HWND_BOTTOM (1) and every flag other than SWP_NOMOVE and
                // SWP_NOSIZE are ignored here, unlike user32.
                if (form != null && hWndInsertAfter == new IntPtr(-1))
                    form.TopMost = true;
                else if (form != null && hWndInsertAfter == new IntPtr(-2))
                    form.TopMost = false;
                if ((uFlags & SWP_NOMOVE) == 0)
                    control.Location = new Point(X, Y);
                if ((uFlags & SWP_NOSIZE) == 0)
                    control.Size = new Size(cx, cy);
                return true;
            }

            /// <summary>The X display's root window (the desktop), or zero where there is no display.</summary>
            public static IntPtr GetDesktopWindow()
            {
                try
                {
                    if (display == IntPtr.Zero)
                        display = XOpenDisplay(IntPtr.Zero);
                    return display == IntPtr.Zero ? IntPtr.Zero : XDefaultRootWindow(display);
                }
                catch (DllNotFoundException)
                {
                    return IntPtr.Zero;
                }
                catch (EntryPointNotFoundException)
                {
                    return IntPtr.Zero;
                }
            }

            private static IntPtr display;

            [DllImport("libX11.so.6")]
            private static extern IntPtr XOpenDisplay(IntPtr name);

            [DllImport("libX11.so.6")]
            private static extern IntPtr XDefaultRootWindow(IntPtr display);
        }
    }
}
