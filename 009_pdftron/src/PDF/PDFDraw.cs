using System;
using System.Security;
using System.Drawing.Imaging;
using System.Runtime.InteropServices;
using pdftron.Common;
using pdftron.SDF;
using pdftron.PDF.OCG;

namespace pdftron.PDF
{	
	/// <summary>
	/// Headers are collected in a dictionary object that this instance creates and holds for its
	/// whole lifetime.
	/// </summary>
	public class HTTPRequestOptions
	{
        internal Obj m_obj;

        private ObjSet m_objset;

        public HTTPRequestOptions()
		{
            // The object set owns the dictionary, so it is kept in a field for as long as m_obj is
            // in use.
            m_objset = new ObjSet();
            m_obj = m_objset.CreateDict();
		}

        public void AddHeader(string header, string val)
		{
            // PutText stores each header under its name, so adding the same header twice keeps
            // only the last value.
            m_obj.PutText(header, val);
		}
    }

	/// <summary>
	/// PDFDraw can be used to draw PDF pages to wxBitmap, Gdiplus::Bitmap, or any arbitrary buffer type.
	/// </summary>
	public partial class PDFDraw : IDisposable
	{
		#region IDispose Pattern Implementation
				
		/// <include file="PDFDraw.include.xml" path="//Method[@name='Dispose']/*" />
		
		[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			// Only the disposing branch goes through Destroy; the finalizer path releases native
			// resources directly.
			if (disposing)
			{
				//release managed here..    
				Destroy();
			}
			else
			{
				//release unmanaged here... 
				ReleaseUnmanagedResources();
			}
		}

		/// <include file="PDFDraw.include.xml" path="//Method[@name='Dispose_2']/*" />
		
		public void Dispose()
		{
			Dispose(true);
			// Suppressing finalization after explicit disposal keeps the native object from being
			// released twice.
			GC.SuppressFinalize(this);       
		}


		#endregion

		#region Export extension

		/// <include file="PDFDraw.include.xml" path="//Method[@name='Export_5']/*" />
		
		public void Export(Page page, string filename)
		{
			// With no format given the page is exported as PNG, whatever the file extension is.
			Export(page, filename, "PNG", null);
		}

		/// <include file="PDFDraw.include.xml" path="//Method[@name='Export_6']/*" />
		
		public void Export(Page page, string filename, string format)
		{
			Export(page, filename, format, null);
		}

		#endregion

		internal unsafe nortezo.PDF.PDFDraw* mp_imp;
		//page.mp_ctx.mp_impl; objects are temporarily stored in this object, so we need to prevent gc
		internal object mp_ctx_keep_alive; 
		/// <summary>
		/// Starts false, so pages are drawn opaque unless this flag is changed.
		/// </summary>
		internal bool m_page_transparent = false;

	}
}
