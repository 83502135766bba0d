using System;
using System.Drawing;
using System.Drawing.Printing;
using System.Security;
using System.Security.Permissions;
namespace pdftron 
{
	namespace PDF
	{
        /// <summary>
        /// The PdfDeviceContext class is an engine for rendering PDF content onto the device context surface.
        ///
        /// PdfDeviceContext can be used to draw arbitrary PDF pages onto a system device context.
        /// </summary>
        public partial class PdfDeviceContext : IDisposable
        {

			internal unsafe nortezo.PDF.NativePdfDeviceContext* NativeImplementation;
			/// <summary>
			/// Allocates 96 bytes of native memory and constructs the engine in place; if
			/// construction throws, that block is freed before rethrowing so nothing leaks, and the
			/// pointer field stays null.
			/// </summary>
			public unsafe PdfDeviceContext() { NativeImplementation = null; nortezo.PDF.NativePdfDeviceContext* p = (nortezo.PDF.NativePdfDeviceContext*)Module1.@new(96); nortezo.PDF.NativePdfDeviceContext* r0; try { r0 = (p != null) ? Module1.pyd(p) : null; } catch { Module1.delete(p, 96uL); throw; } NativeImplementation = r0; System.GC.KeepAlive(this); }
#region IDisposable Members

	private void Destroy()
	{
	    rck();
	}

    /// <summary>
    /// Passes true for the third argument; the three-argument overload decides what it means.
    /// </summary>
    public System.Drawing.Graphics Begin(pdftron.PDF.Page in_page, pdftron.PDF.Rect in_bbox)
    {
        return Begin(in_page, in_bbox, true);
    }

    public System.IntPtr BeginHDC(pdftron.PDF.Page in_page, pdftron.PDF.Rect in_bbox)
    {
        return BeginHDC(in_page, in_bbox, true);
    }    
    
    /// <summary>
    /// Both branches release the same native resources, so disposing explicitly and finalizing
    /// follow the same path.
    /// </summary>
    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose (bool A_0)
    {
        if (A_0) {
            this.Destroy();
        } else {
            rck();
        }
    }

    /// <summary>
    /// Releases all resources used by this PdfDeviceContext.
    /// </summary>.
    public void Dispose()
    {
        Dispose(true);
        // Once released, the finalizer is skipped so the native release does not run a second
        // time.
        GC.SuppressFinalize(this);
    }
#endregion
        }

        /// <summary>
        /// The PdfDeviceContextEx class is an engine for rendering PDF content onto the device context surface.
        ///
        /// PdfDeviceContextEx can be used to draw arbitrary PDF pages onto a system device context.
        /// </summary>
        public partial class PdfDeviceContextEx : IDisposable
        {
		    internal unsafe nortezo.PDF.NativePdfDeviceContextEx* NativeImplementation;
		    /// <summary>
		    /// Holds the device context handle and the Graphics surface that this instance keeps
		    /// for drawing.
		    /// </summary>
		    internal System.IntPtr DeviceContextHandle; internal System.Drawing.Graphics m_graphics;
#region IDisposable Members

	private void Destroy()
	{
	    rcm();
	}
    
    [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
    protected virtual void Dispose (bool A_0)
    {
        if (A_0) {
            this.Destroy();
        } else {
            rcm();
        }
    }

    /// <summary>
    /// Releases all resources used by this PdfDeviceContextEx.
    /// </summary>.
    public void Dispose()
    {
        Dispose(true);
        GC.SuppressFinalize(this);
    }
#endregion
        }

	} // end of PDF namespace
} // end of pdftron namespace
