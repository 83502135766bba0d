namespace pdftron.PDF.Annots
{
    // Screen. Defined in 12 - Interactive Features.
    public partial class Screen : Annot
    {
        #region IconCaptionRelation
        
        /// <summary>
        /// Specifies how to position the caption relative to the icon.
        /// </summary>
        public enum IconCaptionRelation
        {
            /// <summary>
            /// Display caption only
            /// </summary>
            e_NoIcon = 0,

            /// <summary>
            /// Display icon only
            /// </summary>
            e_NoCaption = 1,

            /// <summary>
            /// Caption below the icon.
            /// </summary>
            e_CBelowI = 2,

            /// <summary>
            /// Caption above the icon.
            /// </summary>
            e_CAboveI = 3,

            /// <summary>
            /// Caption to the right of the icon.
            /// </summary>
            e_CRightILeft = 4,

            /// <summary>
            /// Caption to the left of the icon.
            /// </summary>
            e_CLeftIRight = 5,

            /// <summary>
            /// caption overlaid directly on the icon.
            /// </summary>
            e_COverlayI = 6
        };

        #endregion

        #region ScaleCondition

        /// <summary>
        /// The circumstances under which the icon is to be scaled inside the annotation rectangle.
        /// </summary>
        public enum ScaleCondition
        {
            /// <summary>
            ///  Always scale.
            /// </summary>
            e_Always = 0,

            /// <summary>
            /// Scale only when the icon is bigger than the annotation rectangle
            /// </summary>
            e_WhenBigger = 1,

            /// <summary>
            /// Scale only when the icon is smaller than the annotation rectangle.
            /// </summary>
            e_WhenSmaller = 2,

            /// <summary>
            /// Never scale.
            /// </summary>
            e_Never = 3
        };

        #endregion

        #region ScaleType

        /// <summary>
        /// The types of scaling that can be applied to an icon in an Screen annotation.
        /// </summary>
        public enum ScaleType
        {
            /// <summary>
            /// Scale icon to fit the annotation bound, disregarding proportions.
            /// </summary>
            e_Anamorphic = 0,

            /// <summary>
            /// Do not disregard proportions.
            /// </summary>
            e_Proportional = 1
        };

        #endregion
        
        /// <summary>
        /// Constructs a new instance of Screen from the specified Annot.
        /// </summary>
        /// <param name="ann">The base annotation.</param>
        public Screen(Annot ann)
            : base(ann)
        {
        }

        /// <summary>
        /// Creates a new instance of Screen from the specified dictionary
        /// </summary>
        /// <param name="d">The dictionary.</param>
        public Screen(pdftron.SDF.Obj d)
            : base(d)
        {
        }

        /// <summary>
        /// Screen's private release step. Both the explicit and finalizer paths of Dispose come
        /// through here.
        /// </summary>
        private void Destroy()
        {
            // This is the only work Destroy does. Anything Screen must free beyond the native side
            // would need to be added to Dispose, not here.
            ReleaseNative();
        }

        /// <summary>
        /// Releases all resources used by this Annot.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            // Both branches release the native side the same way. Only the flag forwarded to
            // Annot's Dispose differs.
            if (disposing)
            {
                // The finally block keeps Annot's cleanup running even when Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Annot's Dispose runs after this class's release and reaches its own native
                    // release.
                    base.Dispose(true);
                }
            }
            else
            {
                // On the finalizer thread, managed references held by this object may already be
                // collected, so only the native release is done.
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
