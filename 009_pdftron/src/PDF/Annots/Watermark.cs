namespace pdftron.PDF.Annots
{
    /// <summary>
    /// Watermark annotations... It is a fixed print object which does not scroll or print with the page.
    /// </summary>
    public partial class Watermark : Annot
    {
        /// <summary>
        /// Constructs a new instance of Watermark from the specified Annot.
        /// </summary>
        /// <param name="ann">The base annotation.</param>
        public Watermark(Annot ann)
            : base(ann)
        {
        }

        /// <summary>
        /// Creates a new instance of Watermark from the specified dictionary
        /// </summary>
        /// <param name="d">The dictionary.</param>
        public Watermark(pdftron.SDF.Obj d)
            : base(d)
        {
        }

        /// <summary>
        /// Watermark's release step. Both the explicit path and the finalizer path of Dispose call
        /// it.
        /// </summary>
        private void Destroy()
        {
            ReleaseNative();
        }

        /// <summary>
        /// Releases all resources used by this Watermark.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            // The branches release identically and differ only in the flag passed to Annot's
            // Dispose.
            if (disposing)
            {
                // The try/finally keeps Annot's cleanup running even if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Annot's Dispose runs after this release and performs its own.
                    base.Dispose(true);
                }
            }
            else
            {
                // This is the finalizer path. Only the native release happens, because managed
                // objects may already be collected.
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
