namespace pdftron.PDF.Annots
{
    /// <summary>
    /// Polygon annotation with the ability to add Cloudy effect.
    /// </summary>
    public partial class Polygon : PolyLine
    {
        /// <summary>
        /// Polygon derives from PolyLine, which derives from Line. A single disposal calls a
        /// Destroy at each of these levels in turn.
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
            // The release is the same in both branches, and only the flag passed up the chain
            // differs.
            if (disposing)
            {
                // The finally block makes sure PolyLine's Dispose runs even if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // This hands off to PolyLine's Dispose, which calls ReleaseNative again before
                    // reaching Line.
                    base.Dispose(true);
                }
            }
            else
            {
                // This is the finalizer path. Only the native release happens here.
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
