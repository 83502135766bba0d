/*
 * Wraps a native reference-counted object for one disallowed change, keeps a managed object alive
 * beside it, and defines the kinds of change it can report. Dispose, by either path, reaches
 * ReleaseNative, which drops the native reference once and nulls the pointer, so repeated disposal
 * releases nothing more.
 */
using System;

namespace pdftron.PDF
{
    /// <summary>
    /// An object that describes a change that is one of the listed types to Conforming Writer profile.
    /// </summary>
    public sealed class DisallowedChange :
        global::System.IDisposable
    {
        /// <summary>
        /// Holds the object passed to the constructor, so the garbage collector keeps it alive at
        /// least as long as this wrapper.
        /// </summary>
        internal object mp_keep_alive;
        internal unsafe nortezo.PDF.iDisallowedChange* mImpl;

        [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
        {
            if (disposing)
            {
                this.Destroy();
            }
            else
            {
                this.ReleaseNative();
            }
        }

        /// <inheritdoc />
        public void Dispose()
        {
            this.Dispose(true);
            global::System.GC.SuppressFinalize(this);
        }

        private void Destroy() => this.ReleaseNative();

        private unsafe void ReleaseNative()
        {
            nortezo.PDF.iDisallowedChange* locImpl = this.mImpl;
            // Skipped once the pointer is null, so a second Dispose does not release the reference
            // again.
            if (locImpl != null)
            {
                UtilityFunctions.ReleaseRef((nortezo.RefCountedObject*)locImpl);
                this.mImpl = null;
            }

            global::System.GC.KeepAlive(this);
        }

        /// <summary>
        /// Stores the pointer and the keep-alive object as given; disposal later releases one
        /// reference on the pointer.
        /// </summary>
        internal unsafe DisallowedChange(nortezo.PDF.iDisallowedChange* impl_ptr, object keep_alive)
        {
            this.mImpl = impl_ptr;
            this.mp_keep_alive = keep_alive;
        }
        
        /// <summary>
        /// Specifies the kind of change specified by a DisallowedChange in the PDFDoc.GetWritingReport report.
        /// </summary>
        public enum Type
        {
            e_form_filled = 0,
            e_digital_signature_signed = 1,
            e_page_template_instantiated = 2,
            e_annotation_created_or_updated_or_deleted = 3,
            e_other = 4,
            e_unknown = 5,
        }
    }
}
