using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;
using pdftron.SDF;

namespace pdftron
{
namespace FDF
{
/// <summary>
/// The root class of FDF documents. It represents a FDF data file. 
/// </summary>
/// <remarks>
/// Most of developer level classes need to access an FDFDoc object indirectly through FDFDoc.
///
/// FDF documents provide a simple container which has a header and a catalog, it could contain
/// many interactive form fields.
///
/// In FDF toolkit it provides several ways to extract the dictionary from different FDF
/// data formats.
///
/// FDFField is the most important class in the FDF toolkit.
/// </remarks>
public partial class FDFDoc : System.IDisposable
{
	/// <summary>
	/// Native FDF document pointer that Destroy releases.
	/// </summary>
	internal unsafe nortezo.FDF.FDFDoc* mp_doc;
	/// <summary>
	/// Keeps related managed objects reachable while the native document lives.
	/// </summary>
	internal object mp_keep_alive;
	/// <summary>
	/// Not read in this part of the class.
	/// </summary>
	private bool disposed = false;

	/// <summary>
	/// Closes the document and releases any resources.
	/// </summary>

	public void Close() { Dispose(); }

	/// <summary>
	/// Saves the document to a XFDF string.
	/// </summary>
	public string SaveAsXFDF()
	{
		// The typed local makes the call choose the options overload rather than the string
		// overload.
		XFDFExportOptions opts = null;
		return SaveAsXFDF(opts);
	}

	/// <summary>
	/// Saves the document to the file specified using default
	/// layout option (single_stream) and no external file to store
	/// images related to annotations.
	/// </summary>
	public void SaveAsXFDF(string file_name)
	{
		// A null second argument means default options.
		SaveAsXFDF(file_name, null);
	}

	/// <summary>
	/// Merge the annotations from the command file and the FDF document.
	/// </summary>
	public void MergeAnnots(string command_file)
	{
		// Passes an empty string as the second argument.
		MergeAnnots (command_file, "");
	}

	/// <summary>
	/// Only routes the disposing path to Destroy.
	/// </summary>
	private void MarshaledDispose() { Destroy(); }

	[HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([MarshalAs(UnmanagedType.I1)] bool A_0)
	{
		if (A_0)
		{
			// Both paths release the native document through Destroy.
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
		Dispose(true);
		// Suppresses finalization so the document is not destroyed twice.
		GC.SuppressFinalize(this);
	}
}
}
}
