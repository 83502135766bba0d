/*
 * Wraps a native SDF object pointer in mp_imp together with mp_keep_alive, a managed reference
 * passed in at construction. Equality goes through IsEqual once null operands are settled. Neither
 * dispose path calls native code: both just clear the pointer and the keep-alive reference.
 */
namespace pdftron.SDF;

public partial class Obj : global::System.IDisposable
{
	internal unsafe global::nortezo.SDF.Obj* mp_imp;

	internal object mp_keep_alive;

	[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
	public static bool operator ==(Obj lhs, Obj rhs)
	{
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
		// KeepAlive on both operands keeps the wrappers and their keep-alive references reachable
		// until IsEqual is done with the native pointers.
		bool equal = lhs.IsEqual(rhs);
		global::System.GC.KeepAlive(lhs);
		global::System.GC.KeepAlive(rhs);
		return equal;
	}

	[return: global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)]
	public static bool operator !=(Obj lhs, Obj rhs)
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
		var notEqual = !lhs.IsEqual(rhs);
		global::System.GC.KeepAlive(lhs);
		global::System.GC.KeepAlive(rhs);
		return notEqual;
	}

	public void SetStreamData(byte[] buf)
	{
		// Forwards to the two-argument overload with null as the second argument.
		SetStreamData(buf, null);
	}

	private unsafe void Destroy()
	{
		mp_imp = null;
		mp_keep_alive = null;
	}

	/// <summary>
	/// The native pointer is stored as given; keep_alive stays referenced so the object it names
	/// remains reachable for as long as this wrapper is.
	/// </summary>
	internal unsafe Obj(global::nortezo.SDF.Obj* obj, object keep_alive)
	{
		mp_imp = null;
		mp_imp = obj;
		mp_keep_alive = keep_alive;
	}

	private unsafe void OnFinalize()
	{
		mp_imp = null;
		mp_keep_alive = null;
	}

	[global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
	{
		// Both branches clear the same two fields, so either path leaves mp_imp null.
		if (disposing)
		{
			Destroy();
			return;
		}
		OnFinalize();
	}

	public void Dispose()
	{
		this.Dispose(true);
		global::System.GC.SuppressFinalize(this);
	}

	public enum ObjType: int
	{
		e_null = 0,

		e_bool = 1,

		e_number = 2,

		e_name = 3,

		e_string = 4,

		e_dict = 5,

		e_array = 6,

		e_stream = 7
	}
}
