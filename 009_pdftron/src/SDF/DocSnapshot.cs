/*
 * Wraps one reference to a native reference-counted snapshot object. Both disposal paths end in
 * ReleaseNative, which drops the reference once and clears the pointer.
 */
using System;

namespace pdftron.SDF
{
    public sealed class DocSnapshot :
        global::System.IDisposable
    {
        internal unsafe nortezo.SDF.iDocSnapshot* mImpl;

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
            nortezo.SDF.iDocSnapshot* locImpl = this.mImpl;
            // After the first release the pointer is null, so repeated Dispose calls skip
            // ReleaseRef.
            if (locImpl != null)
            {
                UtilityFunctions.ReleaseRef((nortezo.RefCountedObject*)locImpl);
                this.mImpl = null;
            }

            // Keeps the wrapper reachable until the native release is done.
            global::System.GC.KeepAlive(this);
        }

        /// <summary>
        /// The pointer is stored as given; disposal later releases one reference on it.
        /// </summary>
        internal unsafe DocSnapshot(nortezo.SDF.iDocSnapshot* impl_ptr)
        {
            this.mImpl = impl_ptr;
        }
    }
}
