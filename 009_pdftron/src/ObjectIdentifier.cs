/*
 * Wraps native certificate-related objects (object identifiers, X.509 extensions and certificates,
 * X.501 names and attribute values) in managed classes that each hold one pointer to a
 * reference-counted native object. Internal constructors receive that pointer and store it
 * unchanged. Dispose passes it to a native reference-count decrement and then clears it, so a
 * disposed wrapper holds null. All five classes follow this same pattern. X509Certificate also
 * adds a fingerprint shortcut that fixes the digest to SHA-256.
 */
using System;
using System.Runtime.InteropServices;
using System.Security;

namespace pdftron
{
	namespace PDF
	{
		/// <summary>
		/// Object identifier
		/// </summary>
		public sealed class ObjectIdentifier : IDisposable
		{	
			/// <summary>
			/// Predefined CMS Object Identifiers
			/// </summary>
			public enum Predefined
			{
				///<summary>PKCS#9 Common Name</summary>
				e_common_name,
				///<summary>PKCS#9 Surname</summary>
				e_surname,
				///<summary>PKCS#9 Country Name</summary>
				e_country_name,
				///<summary>PKCS#9 Locality Name</summary>
				e_locality_name,
				///<summary>PKCS#9 State or Province Name</summary>
				e_state_or_province_name,
				///<summary>PKCS#9 Street Address</summary>
				e_street_address,
				///<summary>PKCS#9 Organization Name</summary>
				e_organization_name,
				///<summary>PKCS#9 Organizational Unit Name</summary>
				e_organizational_unit_name
			};

			/// <summary>
			/// Native object this wrapper holds one reference to; null once disposed.
			/// </summary>
			internal unsafe nortezo.PDF.iObjectIdentifier* mImpl;
			/// <summary>
			/// The pointer is stored without adding a reference, so the wrapper takes over the
			/// reference the caller already holds and releases it on Dispose.
			/// </summary>
			internal unsafe ObjectIdentifier(nortezo.PDF.iObjectIdentifier* impl_ptr)
			{
				mImpl = impl_ptr;
			}
			private unsafe void FreeUnmanaged()
			{
				// Reads the field once, so the decrement and the null check use the same pointer.
				nortezo.PDF.iObjectIdentifier* to_dispose = mImpl;
				if (to_dispose != null)
				{
					NativeMethods.pdftronPDFNET_decrementObjRefCount((nortezo.RefCountedObject*)to_dispose);
					// Clearing the field makes a second Dispose skip the decrement instead of
					// releasing the same reference twice.
					mImpl = null;
				}
			}
			
			/// <summary>
			/// With disposing false nothing is released, so the native reference is dropped only
			/// through the public Dispose.
			/// </summary>
			protected void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
			{			
				if (disposing)
					this.FreeUnmanaged();
			}

			public void Dispose()
			{
				Dispose(true);
				// Dispose has already released the native reference, so the garbage collector is
				// told not to run finalization for this object.
				GC.SuppressFinalize(this);
			}
		}

		/// <summary>
		/// X509Extension
		/// </summary>
		public sealed class X509Extension : IDisposable
		{
			/// <summary>
			/// Same ownership rule as ObjectIdentifier: one native reference, released once, then
			/// null.
			/// </summary>
			internal unsafe nortezo.PDF.iX509Extension* mImpl;

			private unsafe void FreeUnmanaged()
			{
				nortezo.PDF.iX509Extension* to_dispose = mImpl;
				if (to_dispose != null)
				{
					NativeMethods.pdftronPDFNET_decrementObjRefCount((nortezo.RefCountedObject*)to_dispose);
					mImpl = null;
				}
			}

			internal unsafe X509Extension(nortezo.PDF.iX509Extension* impl_ptr)
			{
				mImpl = impl_ptr;
			}
			
			protected void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
			{			
				if (disposing)
					this.FreeUnmanaged();
			}

			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		};
		
		/// <summary>
		/// X501AttributeTypeAndValue
		/// </summary>
		public sealed class X501AttributeTypeAndValue : IDisposable
		{			
			internal unsafe nortezo.PDF.iX501AttributeTypeAndValue* mImpl;

			private unsafe void FreeUnmanaged()
			{
				nortezo.PDF.iX501AttributeTypeAndValue* to_dispose = mImpl;
				if (to_dispose != null)
				{
					NativeMethods.pdftronPDFNET_decrementObjRefCount((nortezo.RefCountedObject*)to_dispose);
					mImpl = null;
				}
			}

			internal unsafe X501AttributeTypeAndValue(nortezo.PDF.iX501AttributeTypeAndValue* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			protected void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
			{			
				if (disposing)
					this.FreeUnmanaged();
			}

			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		};

		/// <summary>
		/// X501DistinguishedName
		/// </summary>
		public sealed class X501DistinguishedName : IDisposable
		{
			/// <summary>
			/// Nulled by FreeUnmanaged, so later calls on a disposed name see a null pointer.
			/// </summary>
			internal unsafe nortezo.PDF.iX501DistinguishedName* mImpl;
			private unsafe void FreeUnmanaged()
			{
				nortezo.PDF.iX501DistinguishedName* to_dispose = mImpl;
				if (to_dispose != null)
				{
					NativeMethods.pdftronPDFNET_decrementObjRefCount((nortezo.RefCountedObject*)to_dispose);
					mImpl = null;
				}
			}
			internal unsafe X501DistinguishedName(nortezo.PDF.iX501DistinguishedName* impl_ptr)
			{
				mImpl = impl_ptr;
			}
			protected void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
			{			
				if (disposing)
					this.FreeUnmanaged();
			}

			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		};

		/// <summary>
		/// X509Certificate
		/// </summary>
		public sealed partial class X509Certificate : IDisposable
		{
			internal unsafe nortezo.PDF.iX509Certificate* mImpl;

			/// <summary>
			/// Returns a human-readable fingerprint data for the certificate based on sha-256
			/// </summary>
			/// <returns>String of fingerprint</returns>
			public string GetFingerprint()
			{
				// Delegates to the overload that takes a digest type, fixing that type to SHA-256.
				return this.GetFingerprint(DigestAlgorithm.Type.e_sha256);
			}

			private unsafe void FreeUnmanaged()
			{
				nortezo.PDF.iX509Certificate* to_dispose = mImpl;
				if (to_dispose != null)
				{
					// Releases the certificate's reference; other holders of the same native
					// object keep their own references.
					NativeMethods.pdftronPDFNET_decrementObjRefCount((nortezo.RefCountedObject*)to_dispose);
					mImpl = null;
				}
			}

			internal unsafe X509Certificate(nortezo.PDF.iX509Certificate* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			protected void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
			{			
				if (disposing)
					this.FreeUnmanaged();
			}

			/// <summary>
			/// Safe to call repeatedly, because FreeUnmanaged does nothing once mImpl is null.
			/// </summary>
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		};
	}
}
