using System;
using System.Linq;
using pdftron.SDF;
using System.Runtime.InteropServices;

namespace pdftron.PDF.Struct
{
	/// <summary>
	/// ContentItem represents <c>Marked Content Reference</c> (MCR), <c>Marked Content Indentifier</c> (MCID),
	/// or <c>Object Reference</c> (OBJR). ContentItems are leaf nodes in the Structural Tree.
	/// <para>For more details on structural elements, marked content references, marked content
	/// identifiers, and object references, please refer to ISO 32000-1:2008, section 14.7.4.</para>
	/// </summary>
	public partial class ContentItem : IDisposable
	{
		/// <summary>
		/// Native handle of the content item; it is only valid while the object kept in
		/// mp_keep_alive stays reachable.
		/// </summary>
		internal unsafe nortezo.PDF.Struct.ContentItem* mp_imp;
		//page.mp_ctx.mp_impl or doc.mp_impl object are temporarily stored in this object, so we need to prevent gc
		internal object mp_keep_alive;

		public enum Type
		{
			/// <summary>
			/// Indicates a MCR - Marked Content Reference. This represents a non-negative integer
			/// that references a graphical object in a page's content stream.
			/// </summary>
			e_MCR = 0,
			/// <summary>
			/// Indicates a MCID - Marked Content Indentifier. This represents a non-negative integer
			/// that references a graphical object in a page's content stream. All graphical objects 
			/// representing the same structural element, e.g. a paragraph, should have the same MCID per page. 
			/// Note that a MCID is page-specific wherease element tags are shared across the entire document. 
			/// Any content item of type MCID can be removed from the structural tree without affecting the 
			/// underlying PDF content.
			/// </summary>
			e_MCID,
			/// <summary>
			/// Indicates a OBJR - Object Reference. This stores the <c>Obj</c> of any annotation
			/// or form field associated with a given structural element. Any content item of type OBJR
			/// is "invisible". Removing any of these items from the structural tree will lead to
			/// annotations being dissasociated from structural elements, which are relevant
			/// for accessibility. Therefore, it is not recommended to remove any OBJR content items
			/// unless you are confident that doing so will not adversely affect accessibility.
			/// </summary>
			e_OBJR,
			/// <summary>
			/// A content item that is, by default, considered to be <c>Unknown</c> until it is embedded
			/// into the structural tree. During insertion, the Type is resolved to one of the three types
			/// above, if possible, else an exception is thrown. Explicitly setting the type to <c>e_Unknown</c>
			/// will also cause an exception to be thrown during insertion time.
			/// </summary>
			e_Unknown
		};
		
		/// <summary>
		/// The finalizer takes the non-disposing path, so only native resources are released there
		/// and no other managed objects are touched.
		/// </summary>
		~ ContentItem()
		{
			Dispose(false);
		}

		/// <summary>
		/// Explicit disposal and finalization both end in ReleaseUnmanagedResources, so that method
		/// has to tolerate being reached from either path.
		/// </summary>
		private void Destroy()
		{
			ReleaseUnmanagedResources();
		}

		#region IDispose Pattern Implementation
				
		/// <include file="PDF.Struct.ContentItem.include.xml" path="//Method[@name='Dispose']/*" />
		
		[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			// With disposing true the call comes from Dispose(); with false it comes from the
			// finalizer, where other managed objects may already have been collected.
			if (disposing)
			{
				//release managed here..    
				Destroy();
			}
			else
			{
				//release unmanaged here... 
				ReleaseUnmanagedResources();
			}
		}

		/// <include file="PDF.Struct.ContentItem.include.xml" path="//Method[@name='Dispose_2']/*" />
		
		public void Dispose()
		{
			Dispose(true);
			// Once disposed explicitly, the finalizer must not run, otherwise the native item
			// could be released twice.
			GC.SuppressFinalize(this);       
		}


		#endregion
	}
}
