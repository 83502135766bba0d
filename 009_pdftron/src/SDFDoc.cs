using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;

namespace pdftron
{
namespace SDF
{
using pdftron.Filters;

/// <summary>
/// SDFDoc represents a single PDF document. Most of user level classes need
/// to access a SDFDoc object indirectly through pdftron.PDF.PDFDoc.
/// </summary>
public partial class SDFDoc : System.IDisposable
{
	/// <summary>
	/// Flags that can be used in the SDF document save functions.
	/// </summary>
	[Flags]
	public enum SaveOptions 
	{ 
		/// <summary>
		/// save the incremental updates.
		/// </summary>
		e_incremental = 1,

		/// <summary>
		/// remove unused objects before save.
		/// </summary>
		e_remove_unused = 2,
		/// <summary>
		/// Any string in PDF objects that have been
		/// modified with raw write operations (such as Obj::WriteString()) 
		/// will be hex-encoded.
		/// </summary>
		e_hex_strings = 4,
		/// <summary>
		/// Don't write xref table and trailer in incremental saving.
		/// </summary>
		e_omit_xref = 8,
		/// <summary>
		/// Create a hinted version of the modified document for fast web viewing.
		/// </summary>
		e_linearized = 16,
		/// <summary>
		/// Create a 1.4 file with compatibility data for older (pre-1.0.5) versions of PDFNet.
		/// </summary>
		e_compatibility = 32,
	};

	/// <summary>
	/// Native document pointer; Close checks it for null before disposing.
	/// </summary>
	internal unsafe nortezo.SDF.SDFDoc* mp_doc;
	/// <summary>
	/// Holds a managed reference so its owner stays alive as long as this document wrapper does.
	/// </summary>
	internal object mp_keep_alive;

	//conversions
	/// <summary>
	/// Convert a PDFDoc to an SDFDoc
	/// </summary>
	/// <param name="pdfdoc">the PDFDoc to convert</param>
	/// <returns>
	/// The result SDFDoc
	/// </returns>
	public static implicit operator SDFDoc(pdftron.PDF.PDFDoc pdfdoc)
	{ return new SDFDoc(pdfdoc); }

	/// <summary>
	/// Closes the document and releases any resources.
	/// </summary>
	public unsafe void Close() {
		// Keeps both objects reachable until this point so the GC cannot collect them while native
		// work is still running.
		GC.KeepAlive(mp_keep_alive);
		GC.KeepAlive(this);
		// A null pointer means nothing remains to release, so Close does nothing then.
		if (mp_doc != null)
			Dispose();
	}

	//helper functions for creating streams
	/// <summary>
	/// Helper automatically set all the flags (pdftron.SDF.DFUtils.e_flate, etc) to true and use default encoding parameter.
	/// </summary>
	/// <param name="data">
	/// Filter Reader holds stream data. The reader will be repositioned to the data start by this function (user don't have to set the cur_pos parameter)
	/// </param>
	/// <returns>
	/// the source file content will be copied to a new stream, the stream may be compressed (using default method, etc similar to use SDFDoc::CreateIndirectStream(buf, NULL))
	/// </returns>
	public Obj CreateIndirectStream(pdftron.Filters.FilterReader data) { return CreateIndirectStream(data, null); }

	/// <summary>
	/// Helper function to store data into a stream. 
	/// </summary>
	/// <param name="buf">
	/// user data
	/// </param>
	/// <returns>
	/// Create a new indirect stream automatically apply flat encoding method.
	/// </returns>
	public Obj CreateIndirectStream(byte[] buf) { return CreateIndirectStream(buf, null); }


	/// <summary>
	/// Both Dispose branches end in Destroy; this method only routes the managed-dispose path.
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
		// Suppressing finalization afterwards keeps a finalizer from destroying the native
		// document twice.
		Dispose(true);
		GC.SuppressFinalize(this);
	}

	/// <summary>
	/// Not read in this part of the class.
	/// </summary>
	private bool disposed = false;
}
}
}
