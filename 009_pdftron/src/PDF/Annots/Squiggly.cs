namespace pdftron.PDF.Annots
{
    /// <summary>
    ///Squiggly-line annotation.
    /// </summary>
    public partial class Squiggly : TextMarkup
    {
        /// <summary>
        /// Squiggly's release step, used by both paths of Dispose.
        /// </summary>
        private void Destroy()
        {
            ReleaseNative();
        }

        /// <summary>
        /// Releases all resources used by this Annot.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            // Both branches release through Destroy. Only the flag passed to TextMarkup's Dispose
            // differs.
            if (disposing)
            {
                // The finally block makes TextMarkup's cleanup run even if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Base cleanup follows this release and calls ReleaseNative again.
                    base.Dispose(true);
                }
            }
            else
            {
                // This is the finalizer path, where managed objects must not be touched.
                try
                {
                    // if we are being finalized, then only clean up unmanaged resources
                    // this section is only executed whenever the finalizer is called
                    // (the finalizer is typically called by the garbage collector)
                    // cleaning up unmanaged resources only is done because managed objects may
                    // no longer be valid at this point (ex. in the case of circular references)

                    Destroy();
                }
                finally
                {
                    // call the base class's Dispose(bool) method
                    // passing in false to indicate we are being finalized
                    base.Dispose(false);
                }
            }
        }
    }
}
