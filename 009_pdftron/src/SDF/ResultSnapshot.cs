/*
 * Holds a single reference to a native reference-counted result snapshot. Dispose, explicit or
 * not, reaches ReleaseNative, which releases that reference and nulls the pointer.
 */
using System;

namespace pdftron.SDF
{
    public sealed class ResultSnapshot :
        global::System.IDisposable
    {
        internal unsafe nortezo.SDF.iResultSnapshot* mImpl;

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
            nortezo.SDF.iResultSnapshot* locImpl = this.mImpl;
            // A null pointer means the reference is gone, so calling Dispose twice releases only
            // once.
            if (locImpl != null)
            {
                UtilityFunctions.ReleaseRef((nortezo.RefCountedObject*)locImpl);
                this.mImpl = null;
            }

            // Prevents the wrapper from becoming unreachable before the release completes.
            global::System.GC.KeepAlive(this);
        }

        /// <summary>
        /// Takes the pointer as given; this wrapper releases one reference on it when disposed.
        /// </summary>
        internal unsafe ResultSnapshot(nortezo.SDF.iResultSnapshot* impl_ptr)
        {
            this.mImpl = impl_ptr;
        }
    }
}
