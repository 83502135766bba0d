/*
 * Exposes a native point's x coordinate to managed code and ends the object's life through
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
public partial class Point : System.IDisposable
{
	internal unsafe nortezo.PDF.Point* mp_imp;

	/// <summary>
	/// Reads and writes go straight to the native point through mp_imp, so every change lands in
	/// native memory.
	/// </summary>
	public unsafe double x { get { return mp_imp->x; } set { mp_imp->x = value; } }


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
