/*
 * Declares thin managed wrappers that each hold a raw pointer to a native object from the nortezo
 * namespace, along with the enums that describe signature verification options and results, crypto
 * identifiers, text shaping, layout formatting and data extraction. Where a constructor is shown,
 * it is internal and only stores the native pointer, plus a keep-alive object for some types. Most
 * disposable wrappers release through ReleaseImpl. ReleaseImpl hands the pointer to Module1.oft
 * only while it is non-null and then clears it, so repeated Dispose calls do nothing more. The
 * Layout content classes instead call per-class release methods, and each derived level runs its
 * own step before chaining to its base class Dispose.
 */
using System;
using System.Collections.Generic;
using System.Runtime.InteropServices;

namespace pdftron
{
	namespace PDF {
		/// <summary>
		/// Wraps a native nortezo.PDF.iVerificationOptions pointer. Its three nested enums supply
		/// the int values for trust flags, the verification moment and the security level.
		/// </summary>
		public sealed class VerificationOptions : IDisposable
		{
			/// <summary>
			/// Holds the keep_alive object passed to the constructor, so that object stays
			/// reachable for as long as this wrapper is reachable.
			/// </summary>
			internal object mp_keep_alive;
			/// <summary>
			/// The native object this wrapper refers to. ReleaseImpl sets it to null, and a null
			/// value is how later calls tell that release already happened.
			/// </summary>
			internal unsafe nortezo.PDF.iVerificationOptions* mImpl;

			/// <summary>
			/// Each member is a distinct bit, so trust settings combine with | and are tested with
			/// &amp;. For example, e_default_trust is 1 | 32 | 64 = 97 and e_complete_trust is 1 |
			/// 2 | 4 | 16 | 32 | 64 = 119.
			/// </summary>
			public enum CertificateTrustFlag: int {
				e_signing_trust	 = 1,		// Trust certificates for signing.
				e_certification_trust = 2,	//Trust certificates for certifying.
				e_dynamic_content = 4,		//Trust certificates for dynamic content.
				e_javascript = 16,			//Trust certificates for executing embedded JavaScript.
				e_identity = 32,				//Trust certificates for identity information.
				e_trust_anchor = 64,			//Trust certificates as anchors.
				// For convenience:
				e_default_trust = e_signing_trust | e_identity | e_trust_anchor,
				e_complete_trust = e_signing_trust | e_certification_trust | e_dynamic_content | e_javascript | e_identity | e_trust_anchor
			}

			/// <summary>
			/// The values 0 to 2 are alternatives, not bits. Unlike CertificateTrustFlag, OR-ing
			/// two of them yields no meaningful combination.
			/// </summary>
			public enum TimeMode: int {
				e_signing = 0,	//Perform verification as of signing.
				e_timestamp = 1, //Perform verification as of timestamping.
				e_current = 2,	//Perform verification as of the current time.
			}

			/// <summary>
			/// The two levels are numbered explicitly, so e_compatibility_and_archiving is the zero
			/// value a default int converts to.
			/// </summary>
			public enum SignatureVerificationSecurityLevel: int {
				e_compatibility_and_archiving = 0, //Balance strict security constraints with interoperability and reliability.
				e_maximum = 1, //Maximum security constraints.
			}

			/// <summary>
			/// Makes no native call; the pointer is stored as given, and ReleaseImpl later passes
			/// that same pointer to Module1.oft.
			/// </summary>
			internal unsafe VerificationOptions(nortezo.PDF.iVerificationOptions* impl_ptr, object keep_alive)
			{
				mImpl = impl_ptr;
				mp_keep_alive = keep_alive;
			}

			/// <summary>
			/// Destroy is the Dispose(true) path. It ends in ReleaseImpl, exactly like the
			/// Dispose(false) path.
			/// </summary>
			private void Destroy()
			{
				ReleaseImpl();
			}
			/// <summary>
			/// Copies mImpl to a local and calls Module1.oft only when it is non-null, then clears
			/// the field, so a second call finds null and skips the native call. If Module1.oft
			/// throws, the field keeps its value.
			/// </summary>
			private unsafe void ReleaseImpl()
			{
				nortezo.PDF.iVerificationOptions* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				// Keeps the wrapper reachable until after the native call and the field reset, so
				// the runtime cannot treat it as unreachable while ReleaseImpl is still running.
				GC.KeepAlive(this);
			}

			/// <summary>
			/// On .NET Framework this attribute allows corrupted-state exceptions to reach
			/// exception handlers within this method.
			/// </summary>
			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// Both branches end in ReleaseImpl, so passing true or false releases the native
				// object in the same way.
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			/// <summary>
			/// Public disposal entry point. It releases the native object and then calls
			/// GC.SuppressFinalize, which tells the runtime not to run a finalizer for this
			/// instance.
			/// </summary>
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		/// <summary>
		/// Wraps a nortezo.PDF.iTrustVerificationResult pointer. Like VerificationOptions, it keeps
		/// an extra object reachable through mp_keep_alive.
		/// </summary>
		public sealed class TrustVerificationResult : IDisposable
		{
			internal object mp_keep_alive;
			internal unsafe nortezo.PDF.iTrustVerificationResult* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			/// <summary>
			/// Follows the same release rule as the other wrappers: Module1.oft is called at most
			/// once per stored pointer, and the field is cleared afterwards.
			/// </summary>
			private unsafe void ReleaseImpl()
			{
				nortezo.PDF.iTrustVerificationResult* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
			/// <summary>
			/// The constructor is internal, so instances are built only by code in this assembly
			/// that already holds the native pointer and the object to keep alive.
			/// </summary>
			internal unsafe TrustVerificationResult(nortezo.PDF.iTrustVerificationResult* impl_ptr, object keep_alive)
			{
				mImpl = impl_ptr;
				mp_keep_alive = keep_alive;
			}
		}

		/// <summary>
		/// Wraps a nortezo.PDF.iVerificationResult pointer. Its four nested enums give explicit
		/// numbers for the digest, modification-permission, document and trust status.
		/// </summary>
		public sealed class VerificationResult : IDisposable
		{
			internal object mp_keep_alive;
			internal unsafe nortezo.PDF.iVerificationResult* mImpl;

			/// <summary>
			/// Every value is explicit, so reordering members keeps their numbers. Changing a
			/// number changes the meaning of any int already holding it.
			/// </summary>
			public enum DigestStatus: int {
				e_digest_invalid = 0,
				e_digest_verified = 1,
				e_digest_verification_disabled = 2,
				e_weak_digest_algorithm_but_digest_verifiable = 3,
				e_no_digest_status = 4,
				e_unsupported_encoding = 5,
				e_unsupported_digest_algorithm = 6
			}

			public enum ModificationPermissionsStatus: int {
				e_invalidated_by_disallowed_changes = 0,
				e_has_allowed_changes = 1,
				e_unmodified = 2,
				e_permissions_verification_disabled = 3,
				e_no_permissions_status = 4,
				e_unsupported_permissions_features = 5
			}

			/// <summary>
			/// e_no_error is 0, so a zero int or a default DocumentStatus reads as the no-error
			/// state.
			/// </summary>
			public enum DocumentStatus: int {
				e_no_error = 0,
				e_corrupt_file = 1,
				e_unsigned = 2,
				e_bad_byteranges = 3,
				e_corrupt_cryptographic_contents = 4
			}

			/// <summary>
			/// Here 0 is e_trust_verified, while in DigestStatus 0 is e_digest_invalid, so zero has
			/// a different meaning in each status enum.
			/// </summary>
			public enum TrustStatus: int {
				e_trust_verified = 0,
				e_untrusted = 1,
				e_trust_verification_disabled = 2,
				e_no_trust_status = 3,
				e_unsupported_trust_features = 4,
			}

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				// Same pattern as the other wrappers: a null check, one Module1.oft call on the
				// pointer cast to nortezo.RefCountedObject*, then a reset to null.
				nortezo.PDF.iVerificationResult* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}

			/// <summary>
			/// Stores both arguments as given. The keep_alive object stays referenced by
			/// mp_keep_alive until the wrapper itself becomes unreachable.
			/// </summary>
			internal unsafe VerificationResult(nortezo.PDF.iVerificationResult* impl_ptr, object keep_alive)
			{
				mImpl = impl_ptr;
				mp_keep_alive = keep_alive;
			}
		}

		/// <summary>
		/// Wraps a nortezo.PDF.iShapedText pointer. Unlike the verification wrappers, its
		/// constructor takes no keep-alive object.
		/// </summary>
		public sealed class ShapedText : IDisposable
		{
			internal unsafe nortezo.PDF.iShapedText* mImpl;

			/// <summary>
			/// Explicit values 0 to 2, with e_full_shaping as the zero value.
			/// </summary>
			public enum ShapingStatus: int {
				e_full_shaping = 0,
				e_partial_shaping = 1,
				e_no_shaping = 2
			}

			/// <summary>
			/// e_no_failure is 0, so a default FailureReason is the no-failure case.
			/// </summary>
			public enum FailureReason: int {
				e_no_failure = 0,
				e_unsupported_font_type = 1,
				e_not_index_encoded = 2,
				e_font_data_not_found = 3
			}

			private void Destroy()
			{
				ReleaseImpl();
			}
			/// <summary>
			/// The cast to nortezo.RefCountedObject* is what lets this and every other wrapper
			/// share the same Module1.oft call.
			/// </summary>
			private unsafe void ReleaseImpl()
			{
				nortezo.PDF.iShapedText* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe ShapedText(nortezo.PDF.iShapedText* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}
	}

	namespace Crypto {
		/// <summary>
		/// Wraps a nortezo.Crypto.iObjectIdentifier pointer. Its Predefined enum uses implicit
		/// values counting from e_common_name = 0 to e_MGF1 = 15, so e_SHA256 is 9, and inserting a
		/// member shifts every later value.
		/// </summary>
		public sealed class ObjectIdentifier : IDisposable
		{
			/// <summary>
			/// List of names for common ObjectIdentifiers.
			/// </summary>
			public enum Predefined: int {
				/// <summary>
				/// Common Name.
				/// </summary>
				e_common_name,
				/// <summary>
				/// Surname.
				/// </summary>
				e_surname,
				/// <summary>
				/// Country Name.
				/// </summary>
				e_country_name,
				/// <summary>
				/// Locality Name.
				/// </summary>
				e_locality_name,
				/// <summary>
				/// State or Province Name.
				/// </summary>
				e_state_or_province_name,
				/// <summary>
				/// Street address.
				/// </summary>
				e_street_address,
				/// <summary>
				/// Organization Name.
				/// </summary>
				e_organization_name,
				/// <summary>
				/// Organizational Unit Name.
				/// </summary>
				e_organizational_unit_name,
				/// <summary>
				/// SHA-1 hashing algorithm.
				/// </summary>
				e_SHA1,
				/// <summary>
				/// SHA-256 hashing algorithm.
				/// </summary>
				e_SHA256,
				/// <summary>
				/// SHA-384 hashing algorithm.
				/// </summary>
				e_SHA384,
				/// <summary>
				/// SHA-512 hashing algorithm.
				/// </summary>
				e_SHA512,
				/// <summary>
				/// RIPEMD160 hashing algorithm.
				/// </summary>
				e_RIPEMD160,
				/// <summary>
				/// RSA encryption algorithm with PKCS1 v1.5 padding.
				/// </summary>
				e_RSA_encryption_PKCS1,
				/// <summary>
				/// RSA encryption algorithm with PSS padding.
				/// </summary>
				e_RSASSA_PSS,
				/// <summary>
				/// MGF1 mask generation function.
				/// </summary>
				e_MGF1,
			};

			private void Destroy()
			{
				ReleaseImpl();
			}
			/// <summary>
			/// Releases through Module1.oft when mImpl is non-null and then clears it. The field is
			/// declared at the end of the class, but it is still the value set by the constructor.
			/// </summary>
			private unsafe void ReleaseImpl()
			{
				nortezo.Crypto.iObjectIdentifier* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}
			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}

			/// <summary>
			/// Stores the native pointer unchanged; no keep-alive object is taken for this type.
			/// </summary>
			internal unsafe ObjectIdentifier(nortezo.Crypto.iObjectIdentifier* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			internal unsafe nortezo.Crypto.iObjectIdentifier* mImpl;
		}

		/// <summary>
		/// Unlike most wrappers here, this class is not sealed and its Dispose(bool) is virtual, so
		/// a derived class can override it to add cleanup before or after the base release.
		/// </summary>
		public class AlgorithmParams : IDisposable
		{
			internal unsafe nortezo.Crypto.iAlgorithmParams* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.Crypto.iAlgorithmParams* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe AlgorithmParams(nortezo.Crypto.iAlgorithmParams* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}

			/// <summary>
			/// Lets derived classes in this assembly construct an instance without a native object.
			/// With mImpl null, ReleaseImpl skips Module1.oft and only calls GC.KeepAlive.
			/// </summary>
			private protected unsafe AlgorithmParams() { mImpl = null; }
		}

		/// <summary>
		/// Wraps a nortezo.Crypto.iAlgorithmIdentifier pointer. The field is declared last, but
		/// disposal follows the same path as the other crypto wrappers.
		/// </summary>
		public sealed class AlgorithmIdentifier : IDisposable
		{
			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.Crypto.iAlgorithmIdentifier* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe AlgorithmIdentifier(nortezo.Crypto.iAlgorithmIdentifier* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}

			internal unsafe nortezo.Crypto.iAlgorithmIdentifier* mImpl;
		}
		/// <summary>
		/// Wraps a nortezo.Crypto.iX509Extension pointer. Dispose releases it through ReleaseImpl.
		/// </summary>
		public sealed class X509Extension : IDisposable
		{
			internal unsafe nortezo.Crypto.iX509Extension* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.Crypto.iX509Extension* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe X509Extension(nortezo.Crypto.iX509Extension* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		/// <summary>
		/// Wraps a nortezo.Crypto.iX501AttributeTypeAndValue pointer and releases it once through
		/// Module1.oft.
		/// </summary>
		public sealed class X501AttributeTypeAndValue : IDisposable
		{
			internal unsafe nortezo.Crypto.iX501AttributeTypeAndValue* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.Crypto.iX501AttributeTypeAndValue* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe X501AttributeTypeAndValue(nortezo.Crypto.iX501AttributeTypeAndValue* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

	}

	namespace Common {
		/// <summary>
		/// Wraps a nortezo.iByteRange pointer. The class sits in the Common namespace, but its
		/// native type is declared directly under nortezo.
		/// </summary>
		public sealed class ByteRange : IDisposable
		{
			internal unsafe nortezo.iByteRange* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.iByteRange* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe ByteRange(nortezo.iByteRange* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}
	}

	namespace Crypto {
		/// <summary>
		/// Wraps a nortezo.Crypto.iX501DistinguishedName pointer, with the usual idempotent
		/// release.
		/// </summary>
		public sealed class X501DistinguishedName : IDisposable
		{
			internal unsafe nortezo.Crypto.iX501DistinguishedName* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.Crypto.iX501DistinguishedName* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe X501DistinguishedName(nortezo.Crypto.iX501DistinguishedName* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		public sealed partial class X509Certificate : IDisposable
		{
			internal unsafe nortezo.Crypto.iX509Certificate* mImpl;

			/// <summary>
			/// Delegates to the overload that takes a digest type and passes
			/// DigestAlgorithm.Type.e_sha256, so the no-argument call equals asking for the
			/// e_sha256 variant.
			/// </summary>
			public string GetFingerprint() {
				return GetFingerprint(DigestAlgorithm.Type.e_sha256);
			}

			internal unsafe X509Certificate(nortezo.Crypto.iX509Certificate* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			private void Destroy()
			{
				ReleaseImpl();
			}
			/// <summary>
			/// A second Dispose call finds mImpl already null and makes no further native call.
			/// </summary>
			private unsafe void ReleaseImpl()
			{
				nortezo.Crypto.iX509Certificate* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}
	}

	namespace PDF {
		/// <summary>
		/// Wraps a nortezo.PDF.iEmbeddedTimestampVerificationResult pointer, released through
		/// ReleaseImpl.
		/// </summary>
		public sealed class EmbeddedTimestampVerificationResult : IDisposable
		{
			internal unsafe nortezo.PDF.iEmbeddedTimestampVerificationResult* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.PDF.iEmbeddedTimestampVerificationResult* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe EmbeddedTimestampVerificationResult(nortezo.PDF.iEmbeddedTimestampVerificationResult* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		/// <summary>
		/// Wraps a nortezo.PDF.iTimestampingResult pointer and follows the same disposal sequence
		/// as the verification wrappers.
		/// </summary>
		public sealed class TimestampingResult : IDisposable
		{
			internal unsafe nortezo.PDF.iTimestampingResult* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.PDF.iTimestampingResult* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe TimestampingResult(nortezo.PDF.iTimestampingResult* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}
	}

	namespace Office {
		/// <summary>
		/// Wraps a nortezo.Office.iDOCXCompareResult pointer. Release goes through the shared
		/// Module1.oft call.
		/// </summary>
		public sealed class DOCXCompareResult : IDisposable
		{
			internal unsafe nortezo.Office.iDOCXCompareResult* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.Office.iDOCXCompareResult* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe DOCXCompareResult(nortezo.Office.iDOCXCompareResult* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}
	}

	namespace PDF
	{
		public sealed partial class TimestampingConfiguration : IDisposable
		{
			/// <summary>
			/// The pointer type is nortezo.PDF.TimestampingConfiguration itself, not an i-prefixed
			/// type like the other wrappers use.
			/// </summary>
			internal unsafe nortezo.PDF.TimestampingConfiguration* mImpl;

			/// <summary>
			/// This class releases through rfo instead of a ReleaseImpl method.
			/// </summary>
			private void Destroy()
			{
				rfo();
			}

			internal unsafe TimestampingConfiguration(nortezo.PDF.TimestampingConfiguration* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// Both branches reach rfo: true goes through Destroy, and false calls it directly.
				if (disposing)
				{
					Destroy();
				}
				else
				{
					rfo();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		/// <summary>
		/// Wraps a nortezo.PDF.iReflow pointer, using the same null-checked release as the other
		/// wrappers.
		/// </summary>
		public sealed class Reflow : IDisposable
		{
			internal unsafe nortezo.PDF.iReflow* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.PDF.iReflow* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe Reflow(nortezo.PDF.iReflow* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		/// <summary>
		/// Has no members besides the implicit public constructor, and being sealed it cannot be
		/// extended.
		/// </summary>
		public sealed class AdvancedImagingModule
		{
		}

		public sealed class PDF2WordModule
		{
		}

		public sealed class PDF2HtmlReflowParagraphsModule
		{
		}

		public sealed class StructuredOutputModule
		{
		}

		/// <summary>
		/// Wraps a nortezo.PDF.iDocumentConversion pointer, despite the class name. Its release
		/// path matches the other wrappers.
		/// </summary>
		public sealed class TemplateDocument : IDisposable
		{
			internal unsafe nortezo.PDF.iDocumentConversion* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.PDF.iDocumentConversion* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			internal unsafe TemplateDocument(nortezo.PDF.iDocumentConversion* impl_ptr)
			{
				mImpl = impl_ptr;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		public sealed class DataExtractionModule {
			/// <summary>
			/// Implicit values run from e_tabular = 0 to e_doc_classification = 5, so inserting a
			/// member renumbers every member after it.
			/// </summary>
			public enum DataExtractionEngine {
				///<summary> Identify and classify tables </summary>
				e_tabular,
				///<summary> Identify form fields </summary>
				e_form,
				///<summary> Identify document structure </summary>
				e_doc_structure,
				///<summary> Identify paired form key / value data </summary>
				e_form_key_value,
				///<summary> Identify generic key / value data </summary>
				e_generic_key_value,
				///<summary> Document classification </summary>
				e_doc_classification
			}
		}
	}

	namespace Layout {
		public sealed partial class TextStyledElement : IDisposable {
			/// <summary>
			/// This pointer is separate from the one in ContentElement, because TextStyledElement
			/// does not derive from that class.
			/// </summary>
			internal unsafe nortezo.Layout.iContentElement* mImpl;
			internal object mReference;

			private void Destroy()
			{
				// Both disposal paths end in rfu.
				rfu();
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					rfu();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		public partial class ContentElement : IDisposable {
			/// <summary>
			/// Base of the Layout content hierarchy. Its Dispose(bool) is virtual so that TextRun,
			/// ContentNode and their subclasses can run their own release first.
			/// </summary>
			internal unsafe nortezo.Layout.iContentElement* mImpl;
			internal object mReference;

			private void Destroy()
			{
				// rfw is this level's release step. Derived classes reach it only through
				// base.Dispose.
				rfw();
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					rfw();
				}
			}
		
			/// <summary>
			/// Because Dispose(bool) is virtual, calling this on a derived instance such as a
			/// Paragraph starts at the most derived override.
			/// </summary>
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		public partial class TextRun : ContentElement {
			/// <summary>
			/// Each derived class declares its own mImpl and mReference. These hide the base fields
			/// of the same names, so each class's methods see only their own copy.
			/// </summary>
			internal unsafe nortezo.Layout.iContentElement* mImpl;
			internal object mReference;

			private void Destroy()
			{
				rfy();
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected override void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// Runs rfy inside try and the base call inside finally, so ContentElement still
				// runs rfw even if rfy throws. The order is rfy, then rfw.
				if (disposing)
				{
					try
					{
						Destroy();
					}
					finally
					{
						base.Dispose(true);
					}
				}
				else
				{
					try
					{
						rfy();
					}
					finally
					{
						base.Dispose(false);
					}
				}
			}
		}

		public partial class ContentNodeIterator:
			IDisposable
		{
			/// <summary>
			/// Holds a WrapNodeIterator pointer named mp_imp rather than mImpl, and is not part of
			/// the ContentElement hierarchy.
			/// </summary>
			internal unsafe WrapNodeIterator* mp_imp;
			internal object mReference;

			private void Destroy()
			{
				rga();
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// Both branches end in rga: true goes through Destroy, false calls it directly.
				if (disposing)
				{
					Destroy();
				}
				else
				{
					rga();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		public partial class ContentNode : ContentElement {
			internal unsafe nortezo.Layout.iContentElement* mImpl;
			internal object mReference;

			private void Destroy()
			{
				rgd();
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected override void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// Disposing a ContentNode runs rgd and then rfw. The finally keeps the base step
				// running if rgd throws.
				if (disposing)
				{
					try
					{
						Destroy();
					}
					finally
					{
						base.Dispose(true);
					}
				}
				else
				{
					try
					{
						rgd();
					}
					finally
					{
						base.Dispose(false);
					}
				}
			}
		}
		public partial class Paragraph : ContentNode
		{
			internal unsafe nortezo.Layout.iContentElement* mImpl;
			internal object mReference;

			private void Destroy()
			{
				rgf();
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected override void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// Disposing a Paragraph runs three levels in order: rgf here, then ContentNode's
				// rgd, then ContentElement's rfw. Each base step sits in a finally, so it still
				// runs if the level above throws.
				if (disposing)
				{
					try
					{
						Destroy();
					}
					finally
					{
						base.Dispose(true);
					}
				}
				else
				{
					try
					{
						rgf();
					}
					finally
					{
						base.Dispose(false);
					}
				}
			}

			/// <summary>
			/// e_invalid is the zero value, so a default TextJustification is e_invalid rather than
			/// e_left.
			/// </summary>
			public enum TextJustification
			{
				e_invalid, e_left, e_right, e_center
			}
		}

		public partial class TableCell : ContentNode
		{
			internal unsafe nortezo.Layout.iContentElement* mImpl;
			internal object mReference;

			private void Destroy()
			{
				rgh();
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected override void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// For a TableCell the order is rgh, then rgd, then rfw, with each base call in a
				// finally.
				if (disposing)
				{
					try
					{
						Destroy();
					}
					finally
					{
						base.Dispose(true);
					}
				}
				else
				{
					try
					{
						rgh();
					}
					finally
					{
						base.Dispose(false);
					}
				}
			}

			/// <summary>
			/// As in Paragraph.TextJustification, e_invalid is 0, followed by e_left = 1, e_middle
			/// = 2 and e_right = 3.
			/// </summary>
			public enum CellAlignmentHorizontal
			{
				e_invalid, e_left, e_middle, e_right
			}

			/// <summary>
			/// e_invalid = 0, e_top = 1, e_center = 2, e_bottom = 3. A default value is again
			/// e_invalid.
			/// </summary>
			public enum CellAlignmentVertical
			{
				e_invalid, e_top, e_center, e_bottom
			}
		}

		public partial class TableRow : ContentNode
		{
			internal unsafe nortezo.Layout.iContentElement* mImpl;
			internal object mReference;

			private void Destroy()
			{
				rgj();
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected override void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// For a TableRow the order is rgj, then rgd, then rfw.
				if (disposing)
				{
					try
					{
						Destroy();
					}
					finally
					{
						base.Dispose(true);
					}
				}
				else
				{
					try
					{
						rgj();
					}
					finally
					{
						base.Dispose(false);
					}
				}
			}
		}

		public partial class Table : ContentNode
		{
			internal unsafe nortezo.Layout.iContentElement* mImpl;
			internal object mReference;

			private void Destroy()
			{
				rgl();
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected override void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// For a Table the order is rgl, then rgd, then rfw. An exception in one step still
				// lets the base steps run.
				if (disposing)
				{
					try
					{
						Destroy();
					}
					finally
					{
						base.Dispose(true);
					}
				}
				else
				{
					try
					{
						rgl();
					}
					finally
					{
						base.Dispose(false);
					}
				}
			}
		}

		public partial class FlowDocument:
			IDisposable
		{
			/// <summary>
			/// Holds a nortezo.Layout.RefCountedFlowDocBundle pointer. Unlike the content classes,
			/// it releases through Module1.oft like the top-level wrappers.
			/// </summary>
			internal unsafe nortezo.Layout.RefCountedFlowDocBundle* mImpl;

			private void Destroy()
			{
				ReleaseImpl();
			}

			/// <summary>
			/// Forwards to the AddParagraph overload with a null argument.
			/// </summary>
			public Paragraph AddParagraph()
			{
				return AddParagraph(null);
			}
			private unsafe void ReleaseImpl()
			{
				nortezo.Layout.RefCountedFlowDocBundle* this_impl = mImpl;
				if (this_impl != null)
				{
					Module1.oft((nortezo.RefCountedObject*)this_impl);
					mImpl = null;
				}
				GC.KeepAlive(this);
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected virtual void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				if (disposing)
				{
					Destroy();
				}
				else
				{
					ReleaseImpl();
				}
			}
		
			public void Dispose()
			{
				Dispose(true);
				GC.SuppressFinalize(this);
			}
		}

		public class List : ContentNode
		{
			/// <summary>
			/// Holds a RefCountedListBundle pointer. This field and mReference hide the fields of
			/// the same names in ContentNode and ContentElement.
			/// </summary>
			internal unsafe nortezo.Layout.RefCountedListBundle* mImpl;
			internal object mReference;

			/// <summary>
			/// Values are implicit, from e_none = 0 to e_decimal_zero = 11. Each summary shows a
			/// sample label in that style.
			/// </summary>
			public enum NumberFormat {
				///<summary>No label.</summary>
				e_none,
				///<summary>"1."</summary>
				e_decimal,
				///<summary>For example: "iii."</summary>
				e_lower_roman,
				///<summary>For example: "III."</summary>
				e_upper_roman,
				///<summary>For example: "d."</summary>
				e_lower_letter,
				///<summary>For example: "D."</summary>
				e_upper_letter,
				///<summary>For example: "7th"</summary>
				e_ordinal,
				///<summary>For example: "Seventh."</summary>
				e_ordinal_text,
				/// <summary>
				/// Has no summary. Counted implicitly from e_none, its value is 8, and
				/// e_chinese_counting_thousand is 9.
				/// </summary>
				e_chinese_counting,
				e_chinese_counting_thousand,
				///<summary>For example: "Seven."</summary>
				e_cardinal_text,
				///<summary>For example: "07"</summary>
				e_decimal_zero
			}

			/// <summary>
			/// Only clears this level's two fields. The remaining disposal work is the base chain's
			/// rgd and then rfw.
			/// </summary>
			private unsafe void ReleaseManaged()
			{
				mImpl = null; mReference = null;
			}
			/// <summary>
			/// Does the same as ReleaseManaged, so the disposing flag does not change what this
			/// level does.
			/// </summary>
			private unsafe void ReleaseUnmanaged()
			{
				mImpl = null; mReference = null;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected override void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// Clears the fields first, then base.Dispose in the finally runs rgd followed by
				// rfw.
				if (disposing)
				{
					try
					{
						ReleaseManaged();
					}
					finally
					{
						base.Dispose(true);
					}
				}
				else
				{
					try
					{
						ReleaseUnmanaged();
					}
					finally
					{
						base.Dispose(false);
					}
				}
			}
		}

		public class ListItem : ContentNode
		{
			internal unsafe nortezo.Layout.RefCountedListItemBundle* mImpl;
			internal object mReference;

			/// <summary>
			/// Like List, it makes no release call of its own and only drops its references before
			/// the base chain runs.
			/// </summary>
			private unsafe void ReleaseManaged()
			{
				mImpl = null; mReference = null;
			}
			private unsafe void ReleaseUnmanaged()
			{
				mImpl = null; mReference = null;
			}

			[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions()]
			protected override void Dispose([System.Runtime.InteropServices.MarshalAs(UnmanagedType.U1)] bool disposing)
			{
				// Disposing a ListItem clears its fields, then runs ContentNode's rgd and
				// ContentElement's rfw.
				if (disposing)
				{
					try
					{
						ReleaseManaged();
					}
					finally
					{
						base.Dispose(true);
					}
				}
				else
				{
					try
					{
						ReleaseUnmanaged();
					}
					finally
					{
						base.Dispose(false);
					}
				}
			}
		}
	}

	namespace PDF
	{
		/// <summary>
		/// Has no members besides the implicit public constructor.
		/// </summary>
		public sealed class PrintToPdfModule
		{
		}
	}
}
