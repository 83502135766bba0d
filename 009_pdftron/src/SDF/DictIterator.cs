/*
 * Wraps a native dictionary iterator held in mp_imp, with mp_keep_alive holding a managed
 * reference alongside it. HasNext forwards to HasCurrent, the equality operators settle null
 * operands by reference before deferring to Equals, and both dispose paths end in qup.
 */
namespace pdftron.SDF;

public partial class DictIterator: global::System.IDisposable
{
	internal unsafe global::pdftron.SDF.WrapDictIterator* mp_imp;

	internal object mp_keep_alive;

	[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
	public bool HasNext()
	{
		// Returns exactly HasCurrent(); nothing advances the iterator here.
		return HasCurrent();
	}

	[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
	public static bool operator ==(DictIterator lhs, DictIterator rhs)
	{
		// Two nulls are equal and exactly one null is unequal, so Equals is only reached with both
		// lhs and rhs non-null.
		if (object.ReferenceEquals(lhs, null) && object.ReferenceEquals(rhs, null))
		{
			return true;
		}
		if (object.ReferenceEquals(lhs, null) && !object.ReferenceEquals(rhs, null))
		{
			return false;
		}
		if (!object.ReferenceEquals(lhs, null) && object.ReferenceEquals(rhs, null))
		{
			return false;
		}
		return lhs.Equals(rhs);
	}

	[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
	public static bool operator !=(DictIterator lhs, DictIterator rhs)
	{
		if (object.ReferenceEquals(lhs, null) && object.ReferenceEquals(rhs, null))
		{
			return false;
		}
		if (object.ReferenceEquals(lhs, null) && !object.ReferenceEquals(rhs, null))
		{
			return true;
		}
		if (!object.ReferenceEquals(lhs, null) && object.ReferenceEquals(rhs, null))
		{
			return true;
		}
		// Negates Equals, so != stays the exact opposite of == for every pair of operands.
		return !lhs.Equals(rhs) ? true : false;
	}

	private void Destroy()
	{
		qup();
	}

	[global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
	{
		if (disposing)
		{
			Destroy();
			return;
		}
		qup();
	}

	public void Dispose()
	{
		this.Dispose(true);
		global::System.GC.SuppressFinalize(this);
	}
}
