/*
 * Wraps one reference to a native reference-counted object. Explicit and disposing-false disposal
 * both call ReleaseNative, which releases the reference once and sets the pointer to null. After
 * that the wrapper holds nothing native, and further Dispose calls do nothing.
 */
using System;

namespace pdftron.SDF
{
    /// <summary>
    /// An advanced SDFDoc helper class which permits taking and restoring checkpoints of document state
    /// </summary>
    public sealed class UndoManager :
        global::System.IDisposable
    {
        internal unsafe nortezo.SDF.iUndoManager* mImpl;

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
            nortezo.SDF.iUndoManager* locImpl = this.mImpl;
            // The null check makes the release happen at most once per wrapper.
            if (locImpl != null)
            {
                UtilityFunctions.ReleaseRef((nortezo.RefCountedObject*)locImpl);
                this.mImpl = null;
            }

            // Keeps this object alive until after ReleaseRef returns.
            global::System.GC.KeepAlive(this);
        }

        /// <summary>
        /// Stores the pointer as given; disposal releases one reference on it.
        /// </summary>
        internal unsafe UndoManager(nortezo.SDF.iUndoManager* impl_ptr)
        {
            this.mImpl = impl_ptr;
        }
    }
}
