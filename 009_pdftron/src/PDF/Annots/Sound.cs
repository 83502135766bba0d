namespace pdftron.PDF.Annots
{
    // The sound annotation type
    public partial class Sound : Markup
    {
        #region Icon

        /// <summary>
        /// Speaker or mic icon
        /// </summary>
        public enum Icon
        {
            /// <summary>
            /// Explicit value. Code that stores or compares these integers depends on it staying 0.
            /// </summary>
            e_Speaker = 0,

            /// <summary>
            /// Explicit value 1. Do not renumber.
            /// </summary>
            e_Mic = 1,

            /// <summary>
            /// Fixed at 2, after the two named icons. A new icon must take a new number rather than
            /// shift this one.
            /// </summary>
            e_Unknown = 2
        } ;

        #endregion

        /// <summary>
        /// Sound's release step, reached from both dispose paths.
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
            // The branches differ only in the flag passed on to Markup's Dispose.
            if (disposing)
            {
                // The try/finally ensures Markup's cleanup is not skipped if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // The base release runs after this one, so ReleaseNative is called again
                    // further up the chain.
                    base.Dispose(true);
                }
            }
            else
            {
                // This is the finalizer path. Only native resources are released.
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
