/*
 * Wraps a native rectangle: each constructor allocates 40 bytes and constructs the native value in
 * place, either default or from an existing native rect. Contains and the x1 property work through
 * mp_imp, and disposal goes through Destroy.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;

namespace pdftron {
namespace PDF {
	/// <summary>
	/// Represents a rectangle as an array [x1, y1, x2, y2]
	/// </summary>
	public partial class Rect : IDisposable
	{
		internal unsafe nortezo.PDF.Rect* mp_imp;

		internal unsafe Rect(nortezo.PDF.Rect* rect)
		{
			// A throwing constructor leaves _stack_unwind false, so the finally block frees the 40
			// bytes; a null allocation leaves mp_imp null.
			mp_imp = null;
			{ nortezo.PDF.Rect* ptr = (nortezo.PDF.Rect*)nortezoHelpers.native_new(40UL); bool _stack_unwind = false; try { mp_imp = (ptr != null) ? nortezoHelpers.construct_nortezoPDF_Rect(ptr, rect) : null; _stack_unwind = true; } finally { if (!_stack_unwind) nortezoHelpers.native_delete((void*)ptr, 40UL); } }
			GC.KeepAlive (this);
		}

		public unsafe Rect()
		{
			mp_imp = null;
			{ nortezo.PDF.Rect* ptr = (nortezo.PDF.Rect*)nortezoHelpers.native_new(40UL); bool _stack_unwind = false; try { mp_imp = (ptr != null) ? nortezoHelpers.construct_nortezoPDF_Rect(ptr) : null; _stack_unwind = true; } finally { if (!_stack_unwind) nortezoHelpers.native_delete((void*)ptr, 40UL); } }
			GC.KeepAlive (this);
		}

		[return: MarshalAs(UnmanagedType.I1)]
		public unsafe bool Contains(double x, double y)
		{
			// The native test receives mp_imp cast to CommonRect*, and the KeepAlive calls keep
			// this wrapper reachable until the result has been read.
			bool funcValue = nortezoHelpers.nortezoRect_Contains((nortezo.CommonRect*)mp_imp, x, y); GC.KeepAlive (this);
			GC.KeepAlive (this);
			return funcValue;
		}

		/// <summary>
		/// Assignments change the native rect in place.
		/// </summary>
		public unsafe double x1 { get { return mp_imp->x1; } set { mp_imp->x1 = value; } }


		private void MarshaledDispose() { Destroy(); }

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.I1)] bool A_0)
		{
			if (A_0)
			{
				MarshaledDispose();
			}
			else
			{
				Destroy();
			}
		}

		public void Dispose()
		{
			Dispose(true);
			GC.SuppressFinalize(this);
		}
	}
}
}
