/*
 * Wraps a native timestamping test-result pointer in a disposable managed object. The internal
 * constructor takes ownership of the pointer, and Dispose passes it to Module1.cst as a
 * RefCountedObject, then clears it.
 */
using global::System;
using global::System.Runtime.CompilerServices;
using global::System.Runtime.InteropServices;

using global::pdftron.Common;
using global::pdftron.SDF;
using global::pdftron.FDF;
using global::pdftron.Crypto;
using global::pdftron.Filters;

namespace pdftron { namespace PDF
{

	/// <summary>
	/// A utility class to test if settings related to timestamping are correctly configured.
	/// </summary>
	public sealed class TimestampingTestResult : System.IDisposable
	{
		#region Constructor

		private unsafe void Destroy()
		{
			global::nortezo.PDF.iTimestampingTestResult* t = mImpl;
			if (t != null)
			{
				Module1.cst((global::nortezo.RefCountedObject*)t);
				// Clearing mImpl after the release turns any later Destroy or Dispose call into a
				// no-op, so the pointer is handed over at most once.
				mImpl = null;
			}
		}

		internal unsafe TimestampingTestResult(global::nortezo.PDF.iTimestampingTestResult* impl_ptr)
		{
			mImpl = impl_ptr;
		}

		#endregion Constructor
		#region Dispose

		protected void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			// With disposing false nothing is released, so only an explicit Dispose gives the
			// pointer back.
			if (disposing)
			{
				Destroy();
			}
		}

		public void Dispose()
		{
			Dispose(true);
			global::System.GC.SuppressFinalize(this);
		}

		#endregion Dispose

		#region Unmanaged Implementation

		internal unsafe global::nortezo.PDF.iTimestampingTestResult* mImpl;

		#endregion
	}
}
} // end namespace pdftron

namespace nortezo { namespace PDF {

	/// <summary>
	/// The layout is fixed at 16 bytes, and here the struct is handled only through pointers.
	/// </summary>
	[StructLayout(LayoutKind.Sequential, Size=16), NativeCppClass]
	internal struct iTimestampingTestResult
	{
		private long _Dummy;
	}
}
}
