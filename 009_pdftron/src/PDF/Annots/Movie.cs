namespace pdftron.PDF.Annots
{
    public partial class Movie : Annot
    {
        /// <summary>
        /// Constructs a new instance of Movie from the specified Annot.
        /// </summary>
        /// <param name="ann">The base annotation.</param>
        public Movie(Annot ann)
            : base(ann)
        {
        }

        /// <summary>
        /// Creates a new instance of Movie from the specified dictionary
        /// </summary>
        /// <param name="d">The dictionary.</param>
        public Movie(pdftron.SDF.Obj d)
            : base(d)
        {
        }

        /// <summary>
        /// Destroy is shared by both dispose paths so Movie releases its native side identically
        /// either way.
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
            // Only the flag forwarded to base.Dispose differs between the branches. The native
            // release is the same.
            if (disposing)
            {
                // The finally block guarantees base.Dispose(true) runs even when Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Base cleanup runs after Movie's own release. Keep new cleanup above this
                    // call.
                    base.Dispose(true);
                }
            }
            else
            {
                // This is the finalizer path. Only native state is released here, and other
                // managed objects are left alone.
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
