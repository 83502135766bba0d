using System;

namespace pdftron.PDF
{
    /// <summary>
    /// A helper class used to store a list search results. The search results are added
    /// to the list as text character ranges. The highlights also know how to draw themselves
    /// on a page using the UpdateAnnots() function.
    /// </summary>
    public partial class Highlights : IDisposable
    {
        #region pdftron_members
        /// <summary>
        /// Raw native pointer, released in Dispose.
        /// </summary>
        unsafe internal nortezo.PDF.Highlights* mp_imp;
        /// <summary>
        /// Keeps the context these highlights depend on reachable.
        /// </summary>
        internal object mp_ctx_keep_alive;
        #endregion

        #region IDisposable + Dispose

        /// <summary>
        /// Releases all resources used by this Highlights.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            // Explicit disposal runs Destroy, while finalization calls ReleaseNative directly, so
            // the two paths can differ in what they do.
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

                ReleaseNative();
            }
        }

        /// <summary>
        /// Releases all resources used by this Highlights.
        /// </summary>
        public void Dispose()
        {
            // This goes through the Destroy path.
            Dispose(true);
            // This is skipped if the release throws, so the finalizer still releases later.
            GC.SuppressFinalize(this);
        }

        #endregion
    }
}
