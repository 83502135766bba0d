using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;

namespace pdftron
{
namespace SDF
{
/// <summary>
/// A name tree associates names and corresponding objects in a PDF document.
/// 
/// For more information on how to create and edit name trees and number trees see pdftron.SDF.NameTreeIterator and pdftron.SDF.NumberTreeIterator
/// </summary>
public partial class NameTree : System.IDisposable
{
	/// <summary>
	/// Native name tree pointer that Destroy releases.
	/// </summary>
	internal unsafe nortezo.SDF.NameTree* mp_imp;
	/// <summary>
	/// Keeps the owning document alive while the tree is in use.
	/// </summary>
	internal object mp_keep_alive;

	private void MarshaledDispose() { Destroy(); }

	/// <summary>
	/// Both branches call Destroy, so disposing and finalizing release the tree the same way.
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
		// Suppressing finalization afterwards stops a second release.
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}
}
}
