/*
 * Holds one reference to a native reference-counted object and gives it back when disposed. Both
 * the explicit path and the disposing-false path end in ReleaseNative, which releases the
 * reference once and clears the pointer, so later Dispose calls do nothing.
 */
using System;
using pdftron.Common;
using pdftron.SDF;

namespace pdftron.PDF
{
    public sealed class CubicCurveBuilder :
        global::System.IDisposable
    {
        internal unsafe nortezo.PDF.iCubicCurveBuilder* mImpl;

        private void Destroy()
        {
            this.ReleaseNative();
        }

        private unsafe void ReleaseNative()
        {
            nortezo.PDF.iCubicCurveBuilder* impl = this.mImpl;
            // A null pointer means the reference was already released or never set, so nothing is
            // released twice.
            if (impl != null)
            {
                UtilityFunctions.ReleaseRef((nortezo.RefCountedObject*)impl);
                this.mImpl = null;
            }

            // Keeps this wrapper reachable until the release above has finished.
            global::System.GC.KeepAlive(this);
        }

        internal unsafe CubicCurveBuilder(nortezo.PDF.iCubicCurveBuilder* impl_ptr)
        {
            this.mImpl = impl_ptr;
        }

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
    }
}
