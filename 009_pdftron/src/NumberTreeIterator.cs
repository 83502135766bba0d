using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;

namespace pdftron
{
namespace SDF
{
/// <summary>
/// A number tree associates integer keys and corresponding objects in a PDF document. 
/// 
/// NumberTreeIterator is a utility for editing number trees.
/// </summary>

public partial class NumberTreeIterator : System.IDisposable
{
	/// <summary>
	/// Native iterator wrapper pointer; Destroy releases it.
	/// </summary>
	internal unsafe WrapNumberTreeIterator* mp_imp;
	/// <summary>
	/// Keeps the tree owner alive while the iterator is used.
	/// </summary>
	internal object mp_keep_alive;

	/// <summary>Implements the equality ('==') operator.</summary>
	/// <param name="lhs">The left hand side object.</param>
	/// <param name="rhs">The right hand side object.</param>
	/// <returns>
	/// true if 'lhs' and 'rhs' represent the same number tree iterator;
	/// false otherwise.
	/// </returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public static bool operator == (NumberTreeIterator lhs, NumberTreeIterator rhs)
	{
		// Null checks use ReferenceEquals; a plain == here would call this operator again without
		// end.
		if (object.ReferenceEquals (lhs, null) && object.ReferenceEquals (rhs, null))
			return true;
		else if (object.ReferenceEquals (lhs, null) && !object.ReferenceEquals (rhs, null))
			return false;
		else if (!object.ReferenceEquals (lhs, null) && object.ReferenceEquals (rhs, null))
			return false;
		// Both sides are non-null here; equality is whatever Equals defines.
		return lhs.Equals(rhs);
	}

	/// <summary>Implements the not equals ('!=') operator.</summary>
	/// <param name="lhs">The left hand side object.</param>
	/// <param name="rhs">The right hand side object.</param>
	/// <returns>
	/// true if 'lhs' and 'rhs' do not represent the same number tree iterator;
	/// false otherwise.
	/// </returns>
	[return: MarshalAs(UnmanagedType.U1)]
	public static bool operator != (NumberTreeIterator lhs, NumberTreeIterator rhs)
	{
		// Mirrors ==: two nulls are equal, and exactly one null is unequal.
		if (object.ReferenceEquals (lhs, null) && object.ReferenceEquals (rhs, null))
			return false;
		else if (object.ReferenceEquals (lhs, null) && !object.ReferenceEquals (rhs, null))
			return true;
		else if (!object.ReferenceEquals (lhs, null) && object.ReferenceEquals (rhs, null))
			return true;
		return !(lhs.Equals(rhs));
	}

	/// <summary>
	/// Called only from the disposing branch; both branches release through Destroy.
	/// </summary>
	private void MarshaledDispose() { Destroy(); }

	/// <summary>
	/// Lets this method catch corrupted-state exceptions raised while native memory is being
	/// released.
	/// </summary>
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
		// Suppressing finalization afterwards keeps the iterator from being released twice.
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}
}
}
