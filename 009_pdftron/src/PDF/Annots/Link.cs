namespace pdftron.PDF.Annots
{
    /// <summary>
    /// Link annotations represent either a hypertext link(25. page 41) to a destination elsewhere in
    /// the document (27. page 99) or an action (27. page 120) to be performed(PDF32000_2008 12.5.6.5 Link Annotations).
    /// </summary>
    public partial class Link : Annot
    {
        #region Link_modified

        #region HighlightingMode

        /// <summary>
        /// The different types of highlights that can be applied to a Link
        /// </summary>
        public enum HighlightingMode
        {
            /// <summary>
            /// No highlighting.
            /// </summary>
            e_none = 0,

            /// <summary>
            /// Invert the contents of The annotation rectangle.
            /// </summary>
            e_invert = 1,

            /// <summary>
            /// Invert the annotation's border.
            /// </summary>
            e_outline = 2,

            /// <summary>
            /// Displays the annotation as if it were being pushed below the surface of the page.
            /// </summary>
            e_push = 3
        }

        #endregion HighlightingMode

        #endregion Link_modified

        /// <summary>
        /// Constructs a new instance of LinkAnnot from the specified Annot.
        /// </summary>
        /// <param name="ann">The base annotation.</param>
        public Link(Annot ann)
            : base(ann)
        {
        }

        /// <summary>
        /// Creates a new instance of LinkAnnot from the specified dictionary
        /// </summary>
        /// <param name="d">The dictionary.</param>
        public Link(pdftron.SDF.Obj d)
            : base(d)
        {
        }

        /// <summary>
        /// Destroy is the one place Link releases its native side, so explicit disposal and
        /// finalization release it the same way.
        /// </summary>
        private void Destroy()
        {
            ReleaseNative();
        }

        /// <summary>
        /// Releases all resources used by this Link.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            // Both branches do the same release. They differ only in the flag passed to
            // base.Dispose.
            if (disposing)
            {
                // The try/finally makes base.Dispose(true) run even if Destroy throws, so a
                // failure in Link's own release never skips the base class cleanup.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Base cleanup runs last, after Link's own release. Any new Link cleanup
                    // belongs before this call.
                    base.Dispose(true);
                }
            }
            else
            {
                // Managed members must not be touched on this path, because the finalizer may run
                // after objects they refer to are already collected.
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
