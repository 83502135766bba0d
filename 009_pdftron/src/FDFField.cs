using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;

namespace pdftron
{
namespace FDF
{
/// <summary>
/// Represents a single FDF fully qualified field.
/// User should use the functions from this class to manipulation FDF field names
/// and vaules.
/// </summary>
public partial class FDFField : System.IDisposable
{
	/// <summary>
	/// Native field pointer that Destroy releases.
	/// </summary>
	internal unsafe nortezo.FDF.FDFField* mp_imp;
	/// <summary>
	/// Records whether this wrapper owns the native field; the code shown does not read it.
	/// </summary>
	internal bool m_owner;
	/// <summary>
	/// Keeps the owning FDF document alive while the field is in use.
	/// </summary>
	internal object mp_keep_alive;

	/// <summary>
	/// Only routes the disposing path to Destroy.
	/// </summary>
	private void MarshaledDispose() { Destroy(); }

	/// <summary>
	/// Lets this method catch corrupted-state exceptions raised while native memory is being
	/// released.
	/// </summary>
	[HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([MarshalAs(UnmanagedType.I1)] bool A_0)
	{
		// Both branches end in Destroy, so explicit disposal and finalization free the field the
		// same way.
		if (A_0)
		{
			MarshaledDispose();
		}
		else
		{
			Destroy();
		}
	}

	/// <summary>
	/// Implement the IDisposable so that unmanaged code resource return 
	/// back to the PDFNet framwork can be controlled by user.
	/// 
	/// Under managed code such as C#, the finalize() will automatically
	/// called, but PDFNet unmanaged object can't be released.
	/// </summary>
	public void Dispose()
	{
		// Suppresses finalization after native release so the field is not freed twice.
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}

/// <summary>
/// FDFFieldIterator is used get the fully qualified field names in a FDF document.
/// </summary>
public partial class FDFFieldIterator : System.IDisposable
{
	/// <summary>
	/// Public, unlike the other wrappers' fields, so outside code can read or replace the native
	/// iterator.
	/// </summary>
	public unsafe Wrap* mp_imp;
	/// <summary>
	/// Keeps the document that owns the iterator alive while it is used.
	/// </summary>
	public object   mp_keep_alive;

	///<summary>Implements the equality ('==') operator.</summary>
	/// <param name="l">The left hand side object.</param>
	/// <param name="r">The right hand side object.</param>
	/// <returns>true if 'l' and 'r' represent the same iterator; false otherwise.</returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public static bool operator == (FDFFieldIterator l, FDFFieldIterator r)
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

	///<summary>Implements the not equals ('!=') operator.</summary>
	/// <param name="l">The left hand side object.</param>
	/// <param name="r">The right hand side object.</param>
	/// <returns>true if 'l' and 'r' do not represent the same iterator; false otherwise.</returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public static bool operator != (FDFFieldIterator l, FDFFieldIterator r)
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

	/// <summary>
	/// Only routes the disposing path to Destroy.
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

	/// <summary>
	/// Implement the IDisposable so that unmanaged code resource return 
	/// back to the PDFNet framwork can be controlled by user.
	/// 
	/// Under managed code such as C#, the finalize() will automatically
	/// called, but PDFNet unmanaged object can't be released.
	/// </summary>
	public void Dispose()
	{
		// Suppresses finalization so the iterator is not destroyed twice.
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}
}
}
