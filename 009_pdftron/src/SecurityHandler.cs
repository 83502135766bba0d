using System;
using System.Runtime.InteropServices;
using System.Runtime.CompilerServices;
using System.Runtime.ExceptionServices;

namespace pdftron
{
namespace SDF
{
/// <summary>
/// SecurityHandler class controls how a document is encrypted and decrypted; 
/// it also controls document's permission as well.
/// Currently there are three different types of security handlers:
/// StdSecurityHandler -- the default implementation for RSA's RC4 encryption, 
/// it can be used to fulfill Acrobat's Standard handler's need. 
/// 
/// PubKeySecurityHandler -- this security handler is based on public key technology;
/// user uses private key to decrypt the document, by default user does not own any
/// permission, the administrator of the system will setup the specific permission and
/// encrypt the "recipients" list via public keys. when user open the document the pdfnet's
/// PubKeySecurityHandler will try to match with the keys, if succeed, the 
/// permission will be retrieved and document can be accessed within the granted 
/// permission.
/// 
/// If user's need don't fit into one of above approaches, user can provide their own
/// implementation by subclassing SecurityHandler or any of PDFNet's provided
/// security handler.
/// </summary>
public abstract partial class SecurityHandler : System.IDisposable
{
	/// <summary> 
	/// Handler Permission
	/// </summary>
	public enum Permission
	{
		/// <summary>
		/// Set a security handler to have all permissions.
		/// </summary>
		e_owner = 1,
		/// <summary>
		/// Permission to open a document.
		/// </summary>
		e_doc_open,
		/// <summary>
		/// Permission to modify this document.
		/// </summary>
		e_doc_modify,
		/// <summary>
		/// Permission to print at normal resolution.
		/// </summary>
		e_print,
		/// <summary>
		/// Permission to print at a high level resolution
		/// </summary>
		e_print_high,
		/// <summary>
		/// Permission to extract content from a document
		/// </summary>
		e_extract_content,
		/// <summary>
		/// Permission to Add or modify text annotations, interactive form fields. 
		/// </summary>
		e_mod_annot,
		/// <summary>
		/// Permission to fill interactive form fields, including signatures. 
		/// </summary>
		e_fill_forms,
		/// <summary>
		/// Permission to extract content from a document, this permission implies the permission for accessing support, 
		/// such as reading an alternate text description. 
		/// </summary>
		e_access_support,
		/// <summary>
		/// Permission to assemble the document: insert, rotate, or delete pages and create bookmarks or thumbnail images.
		/// </summary>
		e_assemble_doc
	};

	/// <summary>
	/// Pointer to the native handler object; it stays null until something sets it, since the
	/// constructor clears it.
	/// </summary>
	internal unsafe nortezo.SDF.SecurityHandler* mp_imp;
	/// <summary>
	/// When false, the native side owns the handler and deletes it once it is no longer referenced;
	/// GetSecurityHandler always clears it.
	/// </summary>
	internal bool m_owner;
	/// <summary>
	/// Holds a managed reference so its owner is not collected while this wrapper still uses native
	/// memory tied to it.
	/// </summary>
	internal object mp_keep_alive;

	/// <summary>
	/// This function is used by Pdfnet's framework to initialize
	/// the security handler. End-user shouldn't call it directly.
	/// (but must be implemented by any customized implementation of SecurityHandler)
	/// </summary>
	/// <param name="doc">document that the SecurityHandler is associated with.</param>
	/// <param name="encrypt_dict">The document's encyption dictionary (it contains
	/// security information about the document).
	/// </param>
	/// <param name="custom_data">
	/// this parameter is used by TrustStoreSecurityHandler to get certificates.
	/// If you need to use other security handlers provided by 3rd parties, please
	/// see the documentations from the 3rd party.
	/// </param>
	public abstract void Initialize(SDF.SDFDoc doc, SDF.Obj encrypt_dict, int custom_data);

	/// <summary>
	/// Check if this security handler can be used to fulfill the needs of 
	/// a permission. 
	/// </summary>
	/// <param name="p">the permission</param>
	/// <returns>return true if this security handler can be authorized with 
	/// permission p.</returns>
	public abstract bool Authorize(Permission p);

	/// <summary>
	/// Authorize with some specific permission. This function is used
	/// by some SecurityHandler, such as PubKeySecurityHandler.
	/// </summary>
	/// <param name="req_opr">required operr</param>
	/// <returns>true if the required operation will success. If the operation
	/// cannot be success, you can call GetAuthorizationData() to retrieve the
	/// policies that must be enforced.</returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public abstract bool GetAuthorizationData(Permission req_opr);


	/// <summary>
	/// Fill the encrypt dictionary of a document.
	/// </summary>
	/// <param name="doc">document</param>
	/// <returns>the encrypt dictionary created by the SecurityHandler</returns>
	public abstract SDF.Obj FillEncryptDict(SDF.SDFDoc doc);

	/// <summary>
	/// open a save dialog for user to edit the encryption settings.
	/// This function will display UI (interactive mode).
	/// </summary>
	/// <param name="doc">document who wants to save new encryption settings.</param>
	/// <returns>
	/// return true if user did change some encryption settings, but it
	/// doesn't mean a successful save operation. This may be changed in
	/// the future.
	/// </returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public abstract bool EditSecurityData(SDF.SDFDoc doc);

	/// <summary>
	/// make an copy of a security handler
	/// </summary>
	/// <returns>cloned security handler</returns>
	public abstract SDF.SecurityHandler Clone();


	/// <summary>
	/// test if a permission is granted by this security handler.
	/// </summary>
	/// <param name="p">the permission</param>
	/// <returns>true if permission p is granted by this SecurityHandler, otherwise return false</returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public abstract bool GetPermission(Permission p);


	/// <summary>
	/// this function is automatically called by Pdfnet when failed to get 
	/// authorization.
	/// </summary>
	public abstract void AuthorizeFailed();

	/// <summary>
	/// Get the key length of this handler
	/// </summary>
	/// <returns>
	/// returns the key length
	/// </returns>
	public abstract int GetKeyLength();

	/// <summary>
	/// Get the encryption algorithm this handler used.
	/// </summary>
	/// <returns>
	/// returns an encryption algorithm ID.
	/// </returns>
		public abstract int GetEncryptionAlgorithmID();

	/// <summary>
	/// Get the Security Handler's name.
	/// </summary>
	/// <returns>
	/// returns the security handler's name
	/// </returns>
	public abstract string GetHandlerDocName();

	/// <summary>
	/// Check if a handler have been modified.
	/// </summary>
	/// <returns>
	/// returns true if the security handler is modified. otherwise returns false
	/// </returns>
	[return: MarshalAs(UnmanagedType.I1)]
	public abstract bool IsModified();

	/// <summary>
	/// Set modified flag.
	/// </summary>
	public abstract void SetModified([MarshalAs(UnmanagedType.I1)] bool is_modified);

	//--------------------------------
	/// <summary>
	/// Set modified flag to true: the Security Handler is modified.
	/// </summary>
	public abstract void SetModified();
	
	//////////////////////////////////////////////////////////////////////////
	// Consturctor
	//////////////////////////////////////////////////////////////////////////

	internal unsafe SecurityHandler() {mp_imp = null; m_owner = false; mp_keep_alive = null;}

	/// <summary>
	/// Reached only from Dispose(false), and it calls Dispose() again, which goes to Dispose(true)
	/// and Destroy.
	/// </summary>
	private void MarshaledDispose() { Dispose(); }

	/// <summary>
	/// Lets this method catch corrupted-state exceptions raised while native memory is being
	/// released.
	/// </summary>
	[HandleProcessCorruptedStateExceptions]
	protected virtual void Dispose([MarshalAs(UnmanagedType.I1)] bool A_0)
	{
		// Both branches end in Destroy: true calls it directly, false goes through
		// MarshaledDispose and Dispose().
		if (A_0)
		{
			Destroy();
		}
		else
		{
			MarshaledDispose();
		}
	}

	/// <summary>
	/// Dispose the object
	/// </summary>
	public void Dispose()
	{
		// Releases native state first, then suppresses finalization so a finalizer does not
		// release it a second time.
		Dispose(true);
		GC.SuppressFinalize(this);
	}
}

/// <summary>
/// The built-in security handler of pdfnet, the type is "Standard".
/// This security handler can be used to fulfill the '.pdfdro' file's
/// need. (note that .pdfdro is implemented in this way since Acrobat
/// doesn't understand it).
///
/// The handler use RSA's rc4 algorithm.
///
/// This security handler actually can provide more powerful encryption
/// than Acrobat's standard encryption which only support 128 bit rc4
/// encryption algorithm. Pdfnet's implementation accepts different key
/// length between 40 to 128 and different encryption algorithm: 40bit RC4
/// and 128bit RC4, AESV2(128-bit). 128-bit support is considered as
/// a Acrobat-plug-in that is doesn't understand the encryption standard, so
/// please crate pdf file with such encryptions carefully and test in
/// plug-ins other than acrobat and pdfnet.
///
/// However note that, it doesn't support per-user policies, different users use different
/// handlers (which have different passwords).
/// </summary>
public partial class StdSecurityHandler : SecurityHandler
{
	/// <summary>
	/// algorithm used in the document's encryption
	/// </summary>
	public enum AlgorithmType 
	{
		/// <summary>
		/// 40 bit, rc4.
		/// </summary>
		e_RC4_40 = 1,
		/// <summary>
		/// 128 bit, rc4.
		/// </summary>
		e_RC4_128,
		/// <summary>
		/// 128-bit AES  (not supported now)
		/// </summary>
		e_AES,
		/// <summary>
		/// 256-bit AES  (not supported now)
		/// </summary>
		e_AES_256
	};

	/// <summary>
	/// This function is not supported in SDK mode.
	/// Use PDFDoc::GetAuthorizationData instead.
	/// </summary>
	[return: MarshalAs(UnmanagedType.I1)]
	public override bool GetAuthorizationData(Permission req_opr)
	{
		// Always false here, so callers must get authorization data some other way.
		return false;
	}

	/// <summary>
	/// This function is not useful in the SDK mode.
	/// </summary>
	public override void AuthorizeFailed(){}

	/// <summary>
	/// as in SDK mode, this function is not useful. use FillEncyptDict instead
	/// </summary>
	[return: MarshalAs(UnmanagedType.I1)]
	public override bool EditSecurityData(SDF.SDFDoc doc)
	{
		// Always false, meaning no encryption settings were changed; no dialog is shown.
		return false;
	}

	/// <summary>
	/// make an copy of a security handler
	/// </summary>
	/// <returns>cloned security handler</returns>
	public override SDF.SecurityHandler Clone()
	{
		// A separate copy: changes made through the clone leave the original as it is.
		return (SDF.SecurityHandler)MemberwiseClone();
	}

}


/// <summary>
/// SecurityDescriptor
/// There is no need for developer to have their own implementation.
/// </summary>
public class SecurityDescriptor
{
	/// <summary>
	/// Display name of the handler type, taken as given by the caller.
	/// </summary>
	internal string  m_gui_name;
	/// <summary>
	/// Delegate that builds a handler from a name, key length and algorithm ID.
	/// </summary>
	internal CreateDelegate m_factory_method;

	/// <summary>
	/// Copy constructor: copies both fields, so both descriptors share the same factory delegate.
	/// </summary>
	public SecurityDescriptor(SecurityDescriptor d)
	{
		m_gui_name      = d.m_gui_name;
		m_factory_method= d.m_factory_method;
	}

	/// <summary>
	/// Neither argument is checked; a null factory is stored as is.
	/// </summary>
	public SecurityDescriptor(string gui_name, CreateDelegate factory_method)
	{
		m_gui_name        = gui_name;
		m_factory_method  = factory_method;
	}
}

/// <summary>
/// The SecurityManager manages all types of security handlers. 
/// The built-in security handler will be registered automatically;
/// for user's own implementation, they need to call RegisterSecurityHandler
/// before call any function (such as Initialize()) that loads all security handlers.
/// </summary>
public class SecurityManager
{

	/// <summary>
	/// Native security manager this wrapper refers to; the wrapper does not free it.
	/// </summary>
	internal unsafe nortezo.SDF.SecurityManager* mp_imp;
	/// <summary>
	/// Static, so every SecurityManager instance shares one handler table keyed by handler name.
	/// </summary>
	private static System.Collections.Hashtable m_handlers = new System.Collections.Hashtable();

	/// <summary>
	/// FactoryMethod utility method to get a valid instance of the security handler
	/// </summary>
	/// <param name="handler_name">PdfDoc's SecurityHandler name;</param>
	/// <param name="key_len">the encryption key length, the legal range is 40 to 128</param>
	/// <param name="enc_code">the encryption algorithm ID, you can use the
	/// StdSecurityHandler::AlgorithemType::e_RC4_40 or
	/// StdSecurityHandler::AlgorithemTyp::e_RC4_128</param>
	/// <returns>
	/// return 
	/// </returns>
	internal SecurityHandler GetSecurityHandler(string handler_name, int key_len, int enc_code)
	{
		// Hashtable indexing returns null for an unknown name instead of throwing.
		object sd = m_handlers[handler_name];

		// The stored value is used as a CreateDelegate; if it is some other type, the "as" cast
		// gives null and the call throws NullReferenceException.
		if (sd != null) {
			// set the m_owner flag to false, the object will be deleted automatically by the 
			// core pdfnet when there is no reference
			SecurityHandler h =  (sd as CreateDelegate)(handler_name, key_len, enc_code);
			// Clearing ownership leaves the native core to delete the handler, so this wrapper
			// must not free it.
			h.m_owner=false;
			return h;
		}
		// An unregistered handler name gives null, not an exception.
		return null;
	}


	/// <summary>
	/// Only keeps the pointer; it takes no ownership and does not copy.
	/// </summary>
	internal unsafe SecurityManager(nortezo.SDF.SecurityManager* ptr) { mp_imp = ptr; }
}

/// <summary>
/// A Singleton object that represents a SecurityManager
/// </summary>
public class SecurityManagerSingleton
{
	/// <summary>
	/// Returns the singleton instance of SecurityManager.
	/// </summary>
	/// <returns>
	/// a SecurityManager that represents the
	/// instrinsic pdfnet security manager.
	/// </returns>
	public static unsafe SecurityManager Instance()
	{
	  // Each call builds a new wrapper around the same native singleton, so compare the instances
	  // by their pointers, not by reference.
	  return new SecurityManager(nortezoHelpers.sm_instance());
	}
}
}
}
