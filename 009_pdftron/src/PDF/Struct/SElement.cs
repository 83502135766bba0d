using System;
using System.Linq;
using pdftron.SDF;
using System.Runtime.InteropServices;

namespace pdftron.PDF.Struct
{
	/// <summary>
	/// A structural element that represents the root of the structural tree.
	/// Not all PDF documents have a structural tree, and it's okay for the structural tree
	/// to be empty - in which case the underlying dictionary will be empty. 
	/// This class can not be directly inserted or erased from a structural tree - rather, 
	/// all child element, that are not of <c>type</c> Grouping, can be inserted directly
	/// in the root element and the <c>Obj</c> of this element can be used to erase all
	/// child elements of the structural tree (cf. Erase).
	/// </summary>
	public partial class STree : IDisposable
	{
		/// <summary>
		/// Native handle of the structure tree root; it depends on the document object held in
		/// mp_keep_alive.
		/// </summary>
		internal unsafe nortezo.PDF.Struct.STree* mp_imp;
		//page.mp_ctx.mp_impl or doc.mp_impl object are temporarily stored in this object, so we need to prevent gc
		internal object mp_keep_alive;
		
		/// <summary>
		/// The finalizer releases native resources only, through the non-disposing branch.
		/// </summary>
		~ STree()
		{
			Dispose(false);
		}

		/// <summary>
		/// Both the disposing and the finalizing paths end in ReleaseUnmanagedResources.
		/// </summary>
		private void Destroy()
		{
			ReleaseUnmanagedResources();
		}

		#region IDispose Pattern Implementation
				
		/// <include file="PDF.Struct.STree.include.xml" path="//Method[@name='Dispose']/*" />
		
		[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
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

		/// <include file="PDF.Struct.STree.include.xml" path="//Method[@name='Dispose_2']/*" />
		
		public void Dispose()
		{
			// Suppressing finalization prevents the native tree from being released again when the
			// object is collected.
			Dispose(true);
			GC.SuppressFinalize(this);       
		}


		#endregion
	};

	public partial class SElement : IDisposable
	{
        		
		/// <summary>
		/// Native handle of the structure element; the owner held in mp_keep_alive has to outlive
		/// it.
		/// </summary>
		internal unsafe nortezo.PDF.Struct.SElement* mp_imp;
		//page.mp_ctx.mp_impl or doc.mp_impl object are temporarily stored in this object, so we need to prevent gc
		internal object mp_keep_alive;
		
		/// <summary>
		/// The finalizer releases native resources only, through the non-disposing branch.
		/// </summary>
		~ SElement()
		{
			Dispose(false);
		}		

		private void Destroy()
		{
			ReleaseUnmanagedResources();
		}

		#region IDispose Pattern Implementation
				
		/// <include file="PDF.Struct.SElement.include.xml" path="//Method[@name='Dispose']/*" />
		
		[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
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

		/// <include file="PDF.Struct.SElement.include.xml" path="//Method[@name='Dispose_2']/*" />
		
		public void Dispose()
		{
			Dispose(true);
			// Suppressing finalization prevents the native element from being released a second
			// time.
			GC.SuppressFinalize(this);       
		}


		#endregion
	}
}
