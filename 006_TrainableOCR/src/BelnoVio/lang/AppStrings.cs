// The part of the generated resource class that the first commit lacks: its resource manager and the
// properties the program reads (texts in AppStrings.resx).
namespace BelnoVio.lang {
    using System;
    
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal partial class AppStrings {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        [global::System.Diagnostics.CodeAnalysis.SuppressMessageAttribute("Microsoft.Performance", "CA1811:AvoidUncalledPrivateCode")]
        internal AppStrings() {
        }
        
        /// <summary>
        ///   Returns the cached ResourceManager instance used by this class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    global::System.Resources.ResourceManager temp = new global::System.Resources.ResourceManager("BelnoVio.lang.AppStrings", typeof(AppStrings).Assembly);
                    resourceMan = temp;
                }
                return resourceMan;
            }
        }
        
        /// <summary>
        ///   Overrides the current thread's CurrentUICulture property for all
        ///   resource lookups using this strongly typed resource class.
        /// </summary>
        [global::System.ComponentModel.EditorBrowsableAttribute(global::System.ComponentModel.EditorBrowsableState.Advanced)]
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Drawing files (*.pdf;*.tif;*.tiff;*.png;*.jpg;*.jpeg;*.bmp)|*.pdf;*.tif;*.tiff;*.png;*.jpg;*.jpeg;*.bmp|All files (*.*)|*.*.
        /// </summary>
        internal static string filterDrawingFile {
            get {
                return ResourceManager.GetString("filterDrawingFile", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Saved boxes were found for the drawing {0}. Do you want to load them?.
        /// </summary>
        internal static string fmtLoadDataForDrawingConfirm {
            get {
                return ResourceManager.GetString("fmtLoadDataForDrawingConfirm", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do you want to remove the selected boxes?.
        /// </summary>
        internal static string msgAskToRemoveCharacteristics {
            get {
                return ResourceManager.GetString("msgAskToRemoveCharacteristics", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Do you want to remove the current drawing and its boxes?.
        /// </summary>
        internal static string msgRemoveDrawingConfirm {
            get {
                return ResourceManager.GetString("msgRemoveDrawingConfirm", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Trainable OCR.
        /// </summary>
        internal static string trainableOCRApplicationName {
            get {
                return ResourceManager.GetString("trainableOCRApplicationName", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Add Drawing.
        /// </summary>
        internal static string txtAddDrawing {
            get {
                return ResourceManager.GetString("txtAddDrawing", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Auto Extract.
        /// </summary>
        internal static string txtAutoExtract {
            get {
                return ResourceManager.GetString("txtAutoExtract", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Bottom:.
        /// </summary>
        internal static string txtBottom {
            get {
                return ResourceManager.GetString("txtBottom", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Box Characteristics.
        /// </summary>
        internal static string txtBoxCharacteristics {
            get {
                return ResourceManager.GetString("txtBoxCharacteristics", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Drawing.
        /// </summary>
        internal static string txtDrawing {
            get {
                return ResourceManager.GetString("txtDrawing", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Extract.
        /// </summary>
        internal static string txtExtract {
            get {
                return ResourceManager.GetString("txtExtract", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Extraction.
        /// </summary>
        internal static string txtExtraction {
            get {
                return ResourceManager.GetString("txtExtraction", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to First.
        /// </summary>
        internal static string txtFirst {
            get {
                return ResourceManager.GetString("txtFirst", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to First Box.
        /// </summary>
        internal static string txtFirstBoxHint {
            get {
                return ResourceManager.GetString("txtFirstBoxHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to First Page.
        /// </summary>
        internal static string txtFirstPageHint {
            get {
                return ResourceManager.GetString("txtFirstPageHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Fit Height.
        /// </summary>
        internal static string txtFitHeight {
            get {
                return ResourceManager.GetString("txtFitHeight", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Fit Page.
        /// </summary>
        internal static string txtFitPage {
            get {
                return ResourceManager.GetString("txtFitPage", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Fit Page.
        /// </summary>
        internal static string txtFitPageHint {
            get {
                return ResourceManager.GetString("txtFitPageHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Fit Width.
        /// </summary>
        internal static string txtFitWidth {
            get {
                return ResourceManager.GetString("txtFitWidth", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to General.
        /// </summary>
        internal static string txtGeneral {
            get {
                return ResourceManager.GetString("txtGeneral", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Help.
        /// </summary>
        internal static string txtHelp {
            get {
                return ResourceManager.GetString("txtHelp", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Home.
        /// </summary>
        internal static string txtHome {
            get {
                return ResourceManager.GetString("txtHome", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Last.
        /// </summary>
        internal static string txtLast {
            get {
                return ResourceManager.GetString("txtLast", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Last Box.
        /// </summary>
        internal static string txtLastBoxHint {
            get {
                return ResourceManager.GetString("txtLastBoxHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Last Page.
        /// </summary>
        internal static string txtLastPageHint {
            get {
                return ResourceManager.GetString("txtLastPageHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Left:.
        /// </summary>
        internal static string txtLeft {
            get {
                return ResourceManager.GetString("txtLeft", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Navigate Back.
        /// </summary>
        internal static string txtNavigateBack {
            get {
                return ResourceManager.GetString("txtNavigateBack", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Navigate Forward.
        /// </summary>
        internal static string txtNavigateForward {
            get {
                return ResourceManager.GetString("txtNavigateForward", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Next.
        /// </summary>
        internal static string txtNext {
            get {
                return ResourceManager.GetString("txtNext", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Next Box.
        /// </summary>
        internal static string txtNextBoxHint {
            get {
                return ResourceManager.GetString("txtNextBoxHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Next Page.
        /// </summary>
        internal static string txtNextPageHint {
            get {
                return ResourceManager.GetString("txtNextPageHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Pan.
        /// </summary>
        internal static string txtPan {
            get {
                return ResourceManager.GetString("txtPan", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Previous Page.
        /// </summary>
        internal static string txtPrevPageHint {
            get {
                return ResourceManager.GetString("txtPrevPageHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Previous.
        /// </summary>
        internal static string txtPrevious {
            get {
                return ResourceManager.GetString("txtPrevious", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Previous Box.
        /// </summary>
        internal static string txtPreviousBoxHint {
            get {
                return ResourceManager.GetString("txtPreviousBoxHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Remove Drawing.
        /// </summary>
        internal static string txtRemoveDrawing {
            get {
                return ResourceManager.GetString("txtRemoveDrawing", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Right:.
        /// </summary>
        internal static string txtRight {
            get {
                return ResourceManager.GetString("txtRight", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Rotate Clockwise.
        /// </summary>
        internal static string txtRotateClockwise {
            get {
                return ResourceManager.GetString("txtRotateClockwise", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Rotate Counter Clockwise.
        /// </summary>
        internal static string txtRotateCounterClockwise {
            get {
                return ResourceManager.GetString("txtRotateCounterClockwise", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Save.
        /// </summary>
        internal static string txtSave {
            get {
                return ResourceManager.GetString("txtSave", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Top:.
        /// </summary>
        internal static string txtTop {
            get {
                return ResourceManager.GetString("txtTop", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Trained data files (*.traineddata)|*.traineddata.
        /// </summary>
        internal static string txtTraineddataDictionaryFilter {
            get {
                return ResourceManager.GetString("txtTraineddataDictionaryFilter", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Value.
        /// </summary>
        internal static string txtValue {
            get {
                return ResourceManager.GetString("txtValue", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to View.
        /// </summary>
        internal static string txtView {
            get {
                return ResourceManager.GetString("txtView", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Zoom.
        /// </summary>
        internal static string txtZoom {
            get {
                return ResourceManager.GetString("txtZoom", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Zoom 100%.
        /// </summary>
        internal static string txtZoom100 {
            get {
                return ResourceManager.GetString("txtZoom100", resourceCulture);
            }
        }
    }
}
