using System;
using System.Security;
using System.Runtime.InteropServices;
using pdftron.Common;

namespace pdftron.PDF
{
	
	public partial class PDFRasterizer : IDisposable
	{
		public enum Type
		{
			e_BuiltIn   = 0, 
			e_GDIPlus   = 1
		};

		public enum ColorPostProcessMode
		{
				
			e_postprocess_none    = 0, 
			e_postprocess_invert  = 1
		};

		public enum OverprintPreviewMode
		{
			e_op_off = 0,
			e_op_on,
			e_op_pdfx_on
		};

				
		public unsafe PDFRasterizer(PDFRasterizer.Type type)
		{
			mp_imp = null;
			mp_ctx_keep_alive = null;
			mp_cancel = false;

			Init(type);
		}

		public unsafe PDFRasterizer()
		{
			mp_imp = null;
			mp_ctx_keep_alive = null;
			mp_cancel = false;
			
			Init(PDFRasterizer.Type.e_BuiltIn);
		}

		/// <summary>
		/// Rasterizes the given page into a newly allocated byte buffer.
		/// </summary>
		/// <param name="page"> source page to be rasterized </param>
		/// <param name="width"> width of the rasterized bitmap</param>
		/// <param name="demult"> if true, alpha multiplication is removed </param>
		/// <param name="device_mtx"> The device transform that can be use to flip the image,
		///                       rotate it, or apply other transformations before the image
		///                       is published to its final output. </param>
		public Byte[] Rasterize (
			Page page,
			int width, 
			int height, 
			int stride, 
			int num_comps, 
			[MarshalAs(UnmanagedType.U1)] bool demult, 
			Matrix2D device_mtx)
		{
			// The buffer is sized from the larger of stride and width*num_comps, times height;
			// for example 100x50 with 4 components and a stride of 400 gives 20000 bytes.
			Byte[] output = new Byte[Math.Max(stride, width*num_comps)*height];
			Rasterize(page, output, width, height, stride, num_comps, demult, device_mtx, null);
			return output;
		}
		public Byte[] Rasterize (
			Page page,
			int width, 
			int height, 
			int stride, 
			int num_comps, 
			[MarshalAs(UnmanagedType.U1)] bool demult, 
			Matrix2D device_mtx,
			Rect clip)
		{
			// Same sizing rule as the overload without a clip: a padded stride is accounted for
			// when sizing the buffer.
			Byte[] output = new Byte[Math.Max(stride, width*num_comps)*height];
			Rasterize(page, output, width, height, stride, num_comps, demult, device_mtx, clip);
			return output;
		}
		public void Rasterize (
			Page page, 
			Byte[] out_image_buffer, 
			int width, 
			int height, 
			int stride, 
			int num_comps, 
			[MarshalAs(UnmanagedType.U1)] bool demult, 
			Matrix2D device_mtx)
		{
			// A null clip is passed, so callers who need clipping must use the overload that takes
			// a Rect.
			Rasterize(page, out_image_buffer, width, height, stride, num_comps, demult, device_mtx, null);
		}

		#region IDispose Pattern Implementation
				
		[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			// Only the disposing branch goes through Destroy; the finalizer path calls
			// ReleaseUnmanagedResources directly.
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

		public void Dispose()
		{
			Dispose(true);
			// Suppressing finalization after explicit disposal keeps the native object from being
			// released a second time by the finalizer.
			GC.SuppressFinalize(this);       
		}

		#endregion
					
		/// <summary>
		/// Native rasterizer handle; it stays null until Init assigns it in the constructor.
		/// </summary>
		internal unsafe nortezo.PDF.PDFRasterizer* mp_imp;
		//page.mp_ctx.mp_impl; objects are temporarily stored in this object, so we need to prevent gc
		internal object mp_ctx_keep_alive; 
		/// <summary>
		/// Volatile so that a cancel flag set from another thread is seen by a rasterization that
		/// is already running.
		/// </summary>
		internal volatile bool mp_cancel;
	};
}
