namespace pdftron.PDF.Annots
{
    /// <summary>
    ///Text annotation ("sticky note").
    /// </summary>
    public partial class Text : Markup
    {
        #region Icon

        ///<summary>
        /// Specifies the standard icon names for a text annotation
        ///</summary>
        public enum Icon
        {
            /// <summary>
            /// Comment icon.
            /// </summary>
            e_Comment = 0,

            /// <summary>
            /// Key icon.
            /// </summary>
            e_Key = 1,

            /// <summary>
            /// Help icon.
            /// </summary>
            e_Help = 2,

            /// <summary>
            /// New paragraph icon.
            /// </summary>
            e_NewParagraph = 3,

            /// <summary>
            /// Paragraph icon(s).
            /// </summary>
            e_Paragraph = 4,

            /// <summary>
            /// Insert icon.
            /// </summary>
            e_Insert = 5,

            /// <summary>
            /// Note icon (default).
            /// </summary>
            e_Note = 6,

            /// <summary>
            /// Unknown icon.
            /// </summary>
            e_Unknown = 7
        } ;
        #endregion

        /// <summary>
        /// The sticky-note release step, shared by explicit disposal and finalization.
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
            // Both branches call Destroy. The flag only tells Markup's Dispose whether it runs
            // from Dispose() or from the finalizer.
            if (disposing)
            {
                // The finally block guarantees Markup's cleanup runs even if the native release
                // here throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Markup's Dispose runs after this class's release and calls ReleaseNative at
                    // its own level.
                    base.Dispose(true);
                }
            }
            else
            {
                // This is the finalizer path. Only native state is released, since managed
                // references may already be collected.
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
