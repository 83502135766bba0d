using System.Runtime.InteropServices;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// The certificate (a PKCS#12 file) and texts with which a document is signed on save.
	/// </summary>
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.AutoDual)]
	public class DigitalSignature
	{
		/// <summary>
		/// Path of the certificate file; empty means the document is not signed.
		/// </summary>
		public string Certificate { get; set; }

		public string Password { get; set; }

		public string Reason { get; set; }

		public string Location { get; set; }
	}
}
