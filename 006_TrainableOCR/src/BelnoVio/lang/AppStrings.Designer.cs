namespace BelnoVio.lang {
    internal partial class AppStrings {
        
        /// <summary>
        ///   Looks up a localized string similar to Fit.
        /// </summary>
        internal static string txtZoomFit {
            get {
                return ResourceManager.GetString("txtZoomFit", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Height.
        /// </summary>
        internal static string txtZoomHeight {
            get {
                return ResourceManager.GetString("txtZoomHeight", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to You can customize Zoom In step with zoom percentage.
        /// </summary>
        internal static string txtZoomHint {
            get {
                return ResourceManager.GetString("txtZoomHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Zoom In.
        /// </summary>
        internal static string txtZoomIn {
            get {
                return ResourceManager.GetString("txtZoomIn", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Zoom In to Page.
        /// </summary>
        internal static string txtZoomInHint {
            get {
                return ResourceManager.GetString("txtZoomInHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Zoom Out.
        /// </summary>
        internal static string txtZoomInOut {
            get {
                return ResourceManager.GetString("txtZoomInOut", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Zoom Out.
        /// </summary>
        internal static string txtZoomOut {
            get {
                return ResourceManager.GetString("txtZoomOut", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Zoom Out from Page.
        /// </summary>
        internal static string txtZoomOutHint {
            get {
                return ResourceManager.GetString("txtZoomOutHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Sele&amp;ction.
        /// </summary>
        internal static string txtZoomSelection {
            get {
                return ResourceManager.GetString("txtZoomSelection", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Area.
        /// </summary>
        internal static string txtZoomToArea {
            get {
                return ResourceManager.GetString("txtZoomToArea", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Zoom Level to Area.
        /// </summary>
        internal static string txtZoomToAreaHint {
            get {
                return ResourceManager.GetString("txtZoomToAreaHint", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Zoom Level to Grid Cell.
        /// </summary>
        internal static string txtZoomToGridCellTTip {
            get {
                return ResourceManager.GetString("txtZoomToGridCellTTip", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to Wit&amp;dth.
        /// </summary>
        internal static string txtZoomWidth {
            get {
                return ResourceManager.GetString("txtZoomWidth", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to If You Wish unlock Balloon Tips feature,Please Contact us.
        /// </summary>
        internal static string unlockBalloons {
            get {
                return ResourceManager.GetString("unlockBalloons", resourceCulture);
            }
        }
        
        /// <summary>
        ///   Looks up a localized string similar to You have Missing Inspection Lists in your Drawing,Do you Wish create them??.
        /// </summary>
        internal static string wannaAddMissingInspLists {
            get {
                return ResourceManager.GetString("wannaAddMissingInspLists", resourceCulture);
            }
        }
    }
}
