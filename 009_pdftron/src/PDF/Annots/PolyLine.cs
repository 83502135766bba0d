namespace pdftron.PDF.Annots
{
    /// <summary>
    /// PolyLine annotation contains an array of vertices (15. page 26) that are connected by
    /// straight lines(25. page 36).
    /// </summary>
    public partial class PolyLine : Line
    {
        #region IntentType

        /// <summary>
        /// Specifies IT keys for Line Annot
        /// </summary>
        // intent type. PolyLine / Polygon or Line annotations may have an Intent
        // which specifies how the annotation should be treated when for example
        // the user clicks on it or a context menu is activated.
        public enum IntentType
        {
            /// <summary>
            /// PolygonCloud
            /// </summary>
            e_PolygonCloud = 0,	/* Polygon annotation only. */

            /// <summary>
            /// PolyLineDimension
            /// </summary>
            e_PolyLineDimension = 1,	// Polyline annotation only.

            /// <summary>
            ///  PolygonDimension
            /// </summary>
            e_PolygonDimension = 2,	// Polygon annotation only.

            /// <summary>
            /// Unknown type.
            /// </summary>
            e_Unknown = 3
        }

        #endregion

        /// <summary>
        /// Each level of the annotation hierarchy has its own private Destroy. Disposing a PolyLine
        /// therefore reaches ReleaseNative here and again in Line's Dispose through the base call.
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
            // Both branches release through Destroy. The branch only chooses the flag handed to
            // Line's Dispose.
            if (disposing)
            {
                // The try/finally keeps Line's cleanup running even if this level's release
                // throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Line's Dispose runs after PolyLine's release and performs its own.
                    // ReleaseNative must tolerate being called more than once in one disposal.
                    base.Dispose(true);
                }
            }
            else
            {
                // This is the finalizer path. Managed references may already be collected, so only
                // the native release happens here.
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
