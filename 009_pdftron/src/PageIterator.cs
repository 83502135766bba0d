using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;

namespace pdftron
{
namespace PDF
{
public partial class PageIterator : System.IDisposable
{
	/// <summary>
	/// Native page iterator that Destroy releases.
	/// </summary>
	internal unsafe WrapPageIterator* mp_imp;
	/// <summary>
	/// Keeps the document alive while iterating.
	/// </summary>
	internal object mp_keep_alive;

	/// <summary>Implements the equality ('==') operator.</summary>
	/// <param name="l">The left hand side object.</param>
	/// <param name="r">The right hand side object.</param>
	/// <returns>
	/// 	true if  'l' and 'r' represent the same page iterator; false otherwise.
	/// </returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public static bool operator == (PageIterator l, PageIterator r)
	{ 
		// Uses ReferenceEquals so the null checks do not call this operator again.
		if (object.ReferenceEquals (l, null) && object.ReferenceEquals (r, null))
			return true;
		else if (object.ReferenceEquals (l, null) && !object.ReferenceEquals (r, null))
			return false;
		else if (!object.ReferenceEquals (l, null) && object.ReferenceEquals (r, null))
			return false;
		// Reached only when both sides are non-null.
		return l.Equals(r); 
	}

	/// <summary>Implements the not equals ('!=') operator.</summary>
	/// <param name="l">The left hand side object.</param>
	/// <param name="r">The right hand side object.</param>
	/// <returns>
	/// 	true if 'l' and 'r' do not represent the same page iterator;
	/// 	false otherwise.
	/// </returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public static bool operator != (PageIterator l, PageIterator r)
	{ 
		// Gives the opposite result of == for every combination of nulls.
		if (object.ReferenceEquals (l, null) && object.ReferenceEquals (r, null))
			return false;
		else if (object.ReferenceEquals (l, null) && !object.ReferenceEquals (r, null))
			return true;
		else if (!object.ReferenceEquals (l, null) && object.ReferenceEquals (r, null))
			return true;
		return !(l.Equals(r)); 
	}

	private void MarshaledDispose() { Destroy(); }

	[HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([MarshalAs(UnmanagedType.I1)] bool A_0)
	{
		// Both branches release through Destroy.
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
		// Suppresses finalization so the iterator is not destroyed twice.
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}
}
}
