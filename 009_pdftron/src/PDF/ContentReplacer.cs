/*
 * Wraps a native ContentReplacer pointer and sends disposal to one of two teardown calls,
 * depending on whether disposal is explicit.
 */
using System;

namespace pdftron.PDF
{
    /// <summary>
    /// Enables removal and or replacement of page content, images with text or contours
    /// </summary>
    unsafe public partial class ContentReplacer :  IDisposable
    {

        internal unsafe nortezo.PDF.ContentReplacer* mp_imp;

        [global::System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose([global::System.Runtime.InteropServices.MarshalAs(global::System.Runtime.InteropServices.UnmanagedType.U1)] bool disposing)
        {
            // Explicit disposal calls m_end_job; only the disposing-false path calls m_dtor.
            if (disposing)
            {
                this.m_end_job();
            }
            else
            {
                this.m_dtor();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            // Keeps any finalizer from running once the object has been disposed explicitly.
            global::System.GC.SuppressFinalize(this);
        }
    }
}
