using System;

namespace pdftron.PDF.PDFUA
{
	/// <summary>
	/// This class is used to convert a PDF document into PDFUA PDF document. If the input PDF document comes 
	/// from MS Word or PowerPoint, the auto-tagging routine converts the document to tagged PDF document with
	/// the corresponding PDF tags.
	/// </summary>
	public sealed partial class PDFUAConformance : IDisposable
	{
		unsafe internal nortezo.PDF.PDFUA.iPDFUAConformance* mImpl;

		/// <summary>
        /// A method to convert document to PDF UA document. If the input pdf comes from MS Word or PowerPoint,
        /// it will auto-tag the document before tagging
		/// </summary>
		/// <param name="src_file">A path to the input document</param>
        /// <param name="dest_file">A path to the output document</param>
		public void AutoConvert(string src_file, string dest_file)
		{
			// An options object built with its defaults, so this overload behaves like the full
			// one with no settings changed.
			PDFUAOptions opt = new PDFUAOptions();
			AutoConvert(src_file, dest_file, opt);
		}

		/// <summary>
        /// PDFUA Conformance Indentifier
		/// </summary>
		public enum Level
		{
			e_UA_Level1
		};

		/// <summary>
		/// Teardown for explicit Dispose; it only forwards to Cleanup, the same release the
		/// finalizer path uses.
		/// </summary>
		private void Destroy()
		{
			Cleanup();
		}

		/// <summary>
		/// Takes the native pointer as given; the instance is responsible for it from here on and
		/// releases it through Cleanup.
		/// </summary>
		unsafe internal PDFUAConformance(nortezo.PDF.PDFUA.iPDFUAConformance* impl_ptr)
		{
			mImpl = impl_ptr;
		}

		/// <summary>
		/// Runs only when Dispose was never called, since Dispose suppresses finalization.
		/// </summary>
		~PDFUAConformance()
		{
			Dispose (false);
		}

        /// <summary>
        /// Disposes all the resources
        /// </summary>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected void Dispose ([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] Boolean disposing)
		{
			// Both branches end in Cleanup; the flag only chooses whether it is reached through
			// Destroy.
			if(disposing) {
				Destroy();
				return;
			}
			Cleanup();
		}
        /// <summary>
        /// Disposes all the resources
        /// </summary>
		public void Dispose()
		{
			Dispose (true);
			GC.SuppressFinalize (this);
		}
	};
}
