/*
 * Wraps four native PDF objects in disposable managed classes, each holding a raw pointer in
 * mp_imp. Every class follows one pattern: Dispose() runs Dispose(true), which reaches Destroy
 * through MarshaledDispose, while Dispose(false) calls Destroy directly, and the runtime is then
 * told not to finalize the object.
 */
using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;

namespace pdftron
{
namespace PDF
{
public partial class ActionParameter : System.IDisposable
{
	internal unsafe nortezo.PDF.ActionParameter* mp_imp;
	/// <summary>
	/// Holding this reference keeps the referenced object reachable for as long as this wrapper is
	/// reachable.
	/// </summary>
	internal object mp_keep_alive;

	private void MarshaledDispose() { Destroy(); }

	[HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([MarshalAs(UnmanagedType.I1)] bool A_0)
	{
		// Either branch ends in exactly one Destroy call, so the flag does not change the outcome
		// here.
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
		// Called after disposal so the runtime skips finalizing this object.
		GC.SuppressFinalize(this);
	}
}

public partial class KeyStrokeEventData : System.IDisposable
{
	/// <summary>
	/// Unlike ActionParameter, this class keeps no keep-alive reference.
	/// </summary>
	internal unsafe nortezo.PDF.Action.KeyStrokeEventData* mp_imp;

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

public partial class KeyStrokeActionResult : System.IDisposable
{
	internal unsafe nortezo.PDF.Action.KeyStrokeActionResult* mp_imp;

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

public partial class ViewChangeCollection : System.IDisposable
{
	internal unsafe nortezo.PDF.ViewChangeCollection* mp_imp;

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
