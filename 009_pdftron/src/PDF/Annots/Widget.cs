using System;

namespace pdftron.PDF.Annots
{
    /// <summary>
    /// Widget annotations are used by interactive forms(12.7 Interactive Forms) to represent the
    /// appearance of fields and to manage user interactions.
    /// </summary>
    public partial class Widget : Annot
    {
        #region Widget_modified

        #region HighlightingMode

        /// <summary>
        /// The different types of highlights that can be applied to a Widget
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
            e_push = 3,

            /// <summary>
            /// Toggle between two configurations.
            /// </summary>
            e_toggle = 4
        }

        #endregion HighlightingMode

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
        /// The types of scaling that can be applied to an icon in an Widget annotation.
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
        }
        #endregion

        #endregion Widget_modified
        /// <summary>
        /// Constructs a new instance of Widget from the specified Annot.
        /// </summary>
        /// <param name="ann">The base annotation.</param>
        public Widget(Annot ann)
            : base(ann)
        {
        }

        /// <summary>
        /// Creates a new instance of Widget from the specified dictionary
        /// </summary>
        /// <param name="d">The dictionary.</param>
        public Widget(pdftron.SDF.Obj d)
            : base(d)
        {
        }

        /// <summary>
        /// Widget's own release step. Every widget subclass below calls its own Destroy first and
        /// then comes back through Widget's Dispose, so this runs for them too.
        /// </summary>
        private void Destroy()
        {
            // ReleaseNative is reached here for each subclass as well, after the subclass's own
            // call. It must tolerate repeat calls within one disposal.
            ReleaseNative();
        }

        /// <summary>
        /// Releases all resources used by this Widget.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected override void Dispose(bool disposing)
        {
            // Both branches release through Destroy. Only the flag passed to Annot's Dispose
            // differs.
            if (disposing)
            {
                // The finally block makes Annot's cleanup run even if Widget's release throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Annot's cleanup runs last in the chain, after every derived level has done
                    // its release.
                    base.Dispose(true);
                }
            }
            else
            {
                // This is the finalizer path. Managed objects may already be collected, so only
                // native state is released.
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

    /// <summary>
    ///A widget that displays signed signature
    /// </summary>
    public partial class SignatureWidget : Widget
    {
        /// <summary>
        /// SignatureWidget's release step. Widget's Dispose is reached afterwards through the base
        /// call.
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
            // The branches differ only in the flag forwarded to Widget's Dispose.
            if (disposing)
            {
                // The finally block guarantees Widget's cleanup runs even if this release throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // This goes on to Widget's Dispose and then Annot's, each calling
                    // ReleaseNative at its own level.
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

    /// <summary>
    /// A widget that represents a check box which toggles between on and off.
    /// </summary>
    public partial class CheckBoxWidget : Widget
    {
        /// <summary>
        /// CheckBoxWidget's release step, used by both paths of Dispose.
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
            // Both branches release the same way. Only the flag passed to Widget's Dispose
            // differs.
            if (disposing)
            {
                // The try/finally keeps Widget's cleanup running if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Widget's Dispose follows and repeats the native release at its level.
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

    /// <summary>
    /// A widget that performs an action in response to user selection.
    /// </summary>
    public partial class PushButtonWidget : Widget
    {
        /// <summary>
        /// PushButtonWidget's release step, used by both paths of Dispose.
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
            // Both branches release the same way. Only the flag passed to Widget's Dispose
            // differs.
            if (disposing)
            {
                // The try/finally keeps Widget's cleanup running if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Widget's Dispose follows and repeats the native release at its level.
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

    /// <summary>
    /// A widget that accepts text input from the keyboard
    /// </summary>
    public partial class TextWidget : Widget
    {
        /// <summary>
        /// TextWidget's release step, used by both paths of Dispose.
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
            // Both branches release the same way. Only the flag passed to Widget's Dispose
            // differs.
            if (disposing)
            {
                // The try/finally keeps Widget's cleanup running if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Widget's Dispose follows and repeats the native release at its level.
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

    /// <summary>
    /// A widget that is with a drop-down list with scrolling
    /// </summary>
    public partial class ComboBoxWidget : Widget
    {
        /// <summary>
        /// ComboBoxWidget's release step, used by both paths of Dispose.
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
            // Both branches release the same way. Only the flag passed to Widget's Dispose
            // differs.
            if (disposing)
            {
                // The try/finally keeps Widget's cleanup running if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Widget's Dispose follows and repeats the native release at its level.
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

    /// <summary>
    /// A widget that contains a list of text items, one or more of which may be selected
    /// </summary>
    public partial class ListBoxWidget : Widget
    {
        /// <summary>
        /// ListBoxWidget's release step, used by both paths of Dispose.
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
            // Both branches release the same way. Only the flag passed to Widget's Dispose
            // differs.
            if (disposing)
            {
                // The try/finally keeps Widget's cleanup running if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Widget's Dispose follows and repeats the native release at its level.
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

    /// <summary>
    /// A widget that is a collection of related boolean fields of which only one may be on at any given
    /// time, like the buttons on a car radio.
    /// </summary>
    public partial class RadioButtonWidget : Widget
    {
        /// <summary>
        /// RadioButtonWidget's release step, used by both paths of Dispose.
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
            // Both branches release the same way. Only the flag passed to Widget's Dispose
            // differs.
            if (disposing)
            {
                // The try/finally keeps Widget's cleanup running if Destroy throws.
                try
                {
                    // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                    // this section is executed when dispose is explicitly called in code
                    // any managed object that has a reference to this object will be cleaned up

                    Destroy();
                }
                finally
                {
                    // Widget's Dispose follows and repeats the native release at its level.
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

    /// <summary>
    ///  RadioButtonGroup is a wrapper for RadioButtonWidget objects.
    /// </summary>
    public partial class RadioButtonGroup : IDisposable
    {
        #region pdftron_members

        /// <summary>
        /// This is a raw native pointer, not a handle. It stays valid only while the object it
        /// points into is kept alive.
        /// </summary>
        unsafe internal nortezo.PDF.Annots.RadioButtonGroup* mp_imp;
        /// <summary>
        /// Held so that whatever this group depends on stays reachable for as long as the group
        /// does.
        /// </summary>
        internal object mp_keep_alive;

        #endregion

        /// <summary>
        /// RadioButtonGroup is not an Annot. This is the only release step in its disposal, with no
        /// base chain behind it.
        /// </summary>
        private void Destroy()
        {
            ReleaseNative();
        }

        /// <summary>
        /// Releases all resources used by this object.
        /// </summary>
        /// <param name="disposing">If true, it is safe to release other objects.</param>
        [System.Runtime.ExceptionServices.HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            // Both branches do the same release. With no base class Dispose to call, no
            // try/finally is needed.
            if (disposing)
            {
                // if we are being deliberately disposed, then clean up both managed and unmanaged resources
                // this section is executed when dispose is explicitly called in code
                // any managed object that has a reference to this object will be cleaned up
                Destroy();
            }
            else
            {
                // if we are being finalized, then only clean up unmanaged resources
                // this section is only executed whenever the finalizer is called
                // (the finalizer is typically called by the garbage collector)
                // cleaning up unmanaged resources only is done because managed objects may
                // no longer be valid at this point (ex. in the case of circular references)

                Destroy();
            }
        }

        /// <summary>
        /// Releases all resources used by this object.
        /// </summary>
        public void Dispose()
        {
            // Explicit disposal goes through the same virtual method a derived class would
            // override.
            Dispose(true);
            // This is reached only if Dispose(true) returns normally. If the release throws,
            // finalization stays scheduled and gets another chance.
            GC.SuppressFinalize(this);
        }
        
    }
}
