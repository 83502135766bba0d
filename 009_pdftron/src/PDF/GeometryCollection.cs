/*
 * Wraps a native reference-counted collection. Disposal by either path releases its reference once
 * through ReleaseNative and then clears the pointer, so later Dispose calls find null and do
 * nothing.
 */
using System;

namespace pdftron.PDF
{
    /// <summary>
    /// A GeometryCollection represents a collection of related paths, for example decomposed paths derived from stroking, dilating or tracing an existing PathData object.
    /// </summary>
    public sealed class GeometryCollection :
        global::System.IDisposable
    {
        internal unsafe nortezo.PDF.iGeometryCollection* mImpl;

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
            nortezo.PDF.iGeometryCollection* locImpl = this.mImpl;
            // Null means the reference is already released; checking it keeps repeated disposal
            // from releasing twice.
            if (locImpl != null)
            {
                UtilityFunctions.ReleaseRef((nortezo.RefCountedObject*)locImpl);
                this.mImpl = null;
            }

            // Holds the wrapper reachable until ReleaseRef has returned.
            global::System.GC.KeepAlive(this);
        }

        /// <summary>
        /// The wrapper takes the pointer as given and releases one reference on it when disposed.
        /// </summary>
        internal unsafe GeometryCollection(nortezo.PDF.iGeometryCollection* impl_ptr)
        {
            this.mImpl = impl_ptr;
        }
    }
}
