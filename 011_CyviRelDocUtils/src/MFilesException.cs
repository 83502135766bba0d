using System;
using System.Runtime.InteropServices;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// A vault (COM) error met by a document; the vault's error is the inner exception.
	/// </summary>
	public class MFilesException : Exception
	{
		public MFilesException(string message, COMException innerException)
			: base(message, innerException)
		{
		}
	}
}
