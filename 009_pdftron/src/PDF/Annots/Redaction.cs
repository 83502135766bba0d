namespace pdftron.PDF.Annots
{
    /// <summary>
    /// Redaction annotation.
    /// </summary>
    public partial class Redaction : Markup
    {
        #region QuadForm

        /// <summary>
        /// Redaction text quadding.
        /// </summary>
        public enum QuadForm
        {
            /// <summary>
            /// Left justified.
            /// </summary>
            e_LeftJustified = 0,

            /// <summary>
            /// Text is centered.
            /// </summary>
            e_Centered = 1,

            /// <summary>
            /// Right justified.
            /// </summary>
            e_RightJustified = 2,

            /// <summary>
            /// No quadding.
            /// </summary>
            e_None = 3
        };
        #endregion

        /// <summary>
        /// Redaction's own release step. Markup and the classes above it perform theirs through the
        /// base call.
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
            // Both branches call Destroy. The boolean only decides what base.Dispose is told.
            if (disposing)
            {
                // The try/finally guarantees Markup's cleanup runs even if releasing Redaction's
                // native side throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // The base release follows this class's own. ReleaseNative is therefore
                    // reached more than once per disposal.
                    base.Dispose(true);
                }
            }
            else
            {
                // This is the finalizer path. Only native resources are released, since managed
                // objects may already be gone.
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
