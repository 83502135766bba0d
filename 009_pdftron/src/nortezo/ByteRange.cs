using System;
using System.Runtime.CompilerServices;
using System.Runtime.InteropServices;
using System.Windows;

namespace nortezo
{
	// a surrogated ByteRange is used only for interop and does not require C++ "new"

	[NativeCppClass]
	[StructLayout(LayoutKind.Sequential, Size = 32)]
	internal struct ByteRange
	{
		/// <summary>
		/// Size = 32 fixes the struct at 32 bytes; this 8-byte field only keeps it non-empty.
		/// </summary>
		private System.Int64 reserved; // just a placeholder to generate the explicit sizeof
	}

}
