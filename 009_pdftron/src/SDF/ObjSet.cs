/*
 * Wraps a native object set in mp_imp; explicit disposal goes through Destroy and the
 * non-disposing path calls qur directly, so both end in qur.
 */
namespace pdftron.SDF;

public partial class ObjSet : global::System.IDisposable
{
	internal unsafe global::nortezo.SDF.ObjSet* mp_imp;

	private void Destroy()
	{
		qur();
	}

	[global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
	{
		if (disposing)
		{
			Destroy();
			return;
		}
		qur();
	}

	public void Dispose()
	{
		this.Dispose(true);
		global::System.GC.SuppressFinalize(this);
	}
}
