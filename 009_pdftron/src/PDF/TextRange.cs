using System;

namespace pdftron.PDF
{
    /// <summary>
    /// This class represents a sequence of Unicode characters. On the implementation side, all
    /// end-of-line characters are represented as a single CRLF character. In addition to
    /// that, this class can describe the document area (bounding quadrilaterals)
    /// that are reported around independent pieces of text.
    /// </summary>
    public partial class TextRange : IDisposable
    {
        #region pdftron_members

        /// <summary>
        /// Raw native pointer to the range, released through Destroy.
        /// </summary>
        unsafe internal nortezo.PDF.TextRange* mp_imp;
        /// <summary>
        /// Keeps the context this range depends on reachable while the range exists.
        /// </summary>
        internal object mp_ctx_keep_alive;

        #endregion

        #region IDisposable + Dispose

        /// <summary>
        /// TextRange's only release step. Both explicit disposal and finalization come through
        /// here.
        /// </summary>
        private void Destroy()
        {
            ReleaseNative();
        }

        /// <summary>
        /// Releases all resources used by this TextRange.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            // Unlike TextSearch and Highlights, both branches here call Destroy, so the two paths
            // behave identically.
            if (disposing)
            {
                // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                // this section is executed when dispose is explicitly called in code
                // any managed object that has a reference to this object will be cleaned up
                Destroy();
            }
            else
            {
                // if we are being finalized, then only clean up unmanaged resources
                // this section is only executed whenever the finalizer is called
                // (the finalizer is typically called by the garbage collector)
                // cleaning up unmanaged resources only is done because managed objects may
                // no longer be valid at this point (ex. in the case of circular references)

                Destroy();
            }
        }

        /// <summary>
        /// Releases all resources used by this TextRange.
        /// </summary>
        public void Dispose()
        {
            // Explicit disposal goes through the virtual method.
            Dispose(true);
            // This is skipped if the release throws, which leaves finalization as the fallback.
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
