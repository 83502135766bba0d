/*
 * Allocates and constructs a native quad point for a managed wrapper, and tears it down through
 * Destroy.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;

namespace pdftron
{
namespace PDF
{
public partial class QuadPoint : System.IDisposable
{
   	internal unsafe nortezo.PDF.QuadPoint* mp_imp;

	public unsafe QuadPoint()
	{ 
		// If construction throws, _stack_unwind stays false and the finally block frees the 64
		// bytes; if allocation returns null, mp_imp stays null.
		mp_imp = null; 
		{ nortezo.PDF.QuadPoint* ptr = (nortezo.PDF.QuadPoint*)nortezoHelpers.native_new(64UL); bool _stack_unwind = false; try { mp_imp = (ptr != null) ? nortezoHelpers.construct_nortezoPDF_QuadPoint(ptr) : null; _stack_unwind = true; } finally { if (!_stack_unwind) nortezoHelpers.native_delete((void*)ptr, 64UL); } }
		// Keeps this reachable until the constructor finishes.
		GC.KeepAlive (this);
	}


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
