using System;
using System.Security;
using System.Runtime.InteropServices;
using pdftron.Common;
using pdftron.SDF;
using System.Diagnostics.CodeAnalysis;

namespace pdftron.PDF.OCG
{
	/// <summary>
	/// OCG.Context is a class for specifying optional context for rendering PDF documents that contain
	/// optional content (e.g. layers). 
	/// </summary>
	public partial class Context : IDisposable
	{
		/// <summary>
		/// Used with OCG.Context to specify how to render page optional content (e.g. layers)
		/// </summary>
		public enum OCDrawMode
		{
			/// <include file="Context_enums.include.xml" path="//Member[@name='e_VisibleOC']/*" />
			
			e_VisibleOC = 0,
			/// <include file="Context_enums.include.xml" path="//Member[@name='e_AllOC']/*" />
			
			e_AllOC,
			/// <include file="Context_enums.include.xml" path="//Member[@name='e_NoOC']/*" />
			
			e_NoOC
		};

		/// <summary>
		/// Wraps an existing native context without taking ownership (m_owner is false), so the
		/// wrapper must not free what it did not create.
		/// </summary>
		internal unsafe Context(nortezo.PDF.OCG.Context* ctx, object keep_alive)
		{
			mp_imp = ctx;
			// Holds the object that owns the native context, so the collector cannot free that
			// owner while this wrapper still points into it.
			mp_keep_alive = keep_alive;
			m_owner = false;
		}

		private void Destroy()
		{
			ReleaseUnmanagedResources();
		}

		#region IDispose Pattern Implementation
				
		/// <include file="OCG.Context.include.xml" path="//Method[@name='Dispose']/*" />
		[System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose([MarshalAs(UnmanagedType.U1)] bool disposing)
		{
			// Both branches end in releasing native resources; m_owner records whether this
			// wrapper owns the native context.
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

		/// <include file="OCG.Context.include.xml" path="//Method[@name='Dispose_2']/*" />
		
		public void Dispose()
		{
			Dispose(true);
			// Suppressing finalization after explicit disposal prevents a second release from the
			// finalizer.
			GC.SuppressFinalize(this);       
		}


		#endregion

		internal unsafe nortezo.PDF.OCG.Context* mp_imp;
		//page.mp_ctx.mp_impl or config.mp_impl object are temporarily stored in this object, so we need to prevent gc
		internal object mp_keep_alive;
		/// <summary>
		/// False when the native context is borrowed from another object, as in the internal
		/// constructor.
		/// </summary>
		internal bool m_owner;
	};
}
