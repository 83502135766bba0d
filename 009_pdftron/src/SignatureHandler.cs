using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;

namespace pdftron
{
namespace SDF
{

/// <summary>
/// Sequential layout keeps the single pointer-sized field at a fixed offset for marshaling.
/// </summary>
[StructLayout(LayoutKind.Sequential)]
public struct SignatureHandlerId
{
	/// <summary>
	/// Wraps a native handler ID; any value is accepted, including zero.
	/// </summary>
	public SignatureHandlerId(System.UIntPtr value)
	{
		this.m_value = value;
	}

	public static bool operator != (SignatureHandlerId value1, SignatureHandlerId value2) {
		// Compares the raw ID values, so two wrappers around the same ID are equal.
		return value1.m_value != value2.m_value;
	}

	public static bool operator == (SignatureHandlerId value1, SignatureHandlerId value2) {
		return value1.m_value == value2.m_value;
	}

	public static explicit operator System.UIntPtr (SignatureHandlerId value) {
		return value.m_value;
	}

	public static explicit operator ulong (SignatureHandlerId value) {
		// Widening to ulong never loses bits.
		return value.m_value.ToUInt64 ();
	}

	public static explicit operator uint (SignatureHandlerId value) {
		// On 64-bit platforms, ToUInt32 throws OverflowException for values above uint.MaxValue.
		return value.m_value.ToUInt32 ();
	}

	public static implicit operator SignatureHandlerId (ulong value) {
		SignatureHandlerId retVal;
		// On 32-bit platforms, the UIntPtr constructor throws OverflowException for values above
		// uint.MaxValue.
		System.UIntPtr valueInternal = new System.UIntPtr (value);
		retVal.m_value = unchecked((System.UIntPtr)valueInternal);
		return retVal;
	}

	public static implicit operator SignatureHandlerId (uint value) {
		SignatureHandlerId retVal;
		// A uint always fits in UIntPtr, so this conversion cannot fail.
		System.UIntPtr valueInternal = new System.UIntPtr (value);
		retVal.m_value = unchecked((System.UIntPtr)valueInternal);
		return retVal;
	}

	public static implicit operator SignatureHandlerId (System.UIntPtr value) {
		SignatureHandlerId retVal;
		System.UIntPtr valueInternal = value;
		retVal.m_value = valueInternal;
		return retVal;
	}

	/// <summary>
	/// Has no override keyword, so it hides object.ToString instead of replacing it; calls through
	/// an object reference show the type name.
	/// </summary>
	public string ToString () {
		return this.m_value.ToString ();
	}

	internal UInt64 GetValue()
	{
		unsafe
		{
			// Reads the ID as a pointer and widens it; for example, ID 5 gives 5UL.
			return 	(UInt64)m_value.ToPointer();
		}
	}

	/// <summary>
	/// The default struct value holds a zero ID.
	/// </summary>
	private System.UIntPtr m_value;
}


/// <summary>
/// Subclasses supply the name, the running hash input, reset and signature bytes.
/// </summary>
public abstract class SignatureHandler
{
    public SignatureHandler ()
    {
    }

	/// <summary>
	/// Each implementation supplies the name this handler is known by.
	/// </summary>
	public abstract
	string GetName ();
    // add some data to the signature handler hash computation. The handler should append the data to an internal
    // byte buffer and also compute a running byte count of how much data the function received in total so far

    /// <exception cref="pdftron.PDFNetException">
    /// Thrown when PDFNet has raised an exception. <seealso cref="pdftron.Common.PDFNetException"/>
    /// </exception>
	public abstract
	void AppendData (byte[] data);

    // called to initialize a new hash computation operation
    // return true if reinitialization was successful
	public abstract
	bool Reset ();

	/// <summary>
	/// Returns the finished signature over all data appended since the last Reset.
	/// </summary>
	public abstract
	byte[] CreateSignature ();
}

}
}
