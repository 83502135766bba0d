// The project's resource class that the first commit lacks: the six images the main form shows
// (blank placeholders in Resources.resx).
namespace BelnoVio.Properties {
    using System;
    
    
    [global::System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "4.0.0.0")]
    [global::System.Diagnostics.DebuggerNonUserCodeAttribute()]
    [global::System.Runtime.CompilerServices.CompilerGeneratedAttribute()]
    internal class Resources {
        
        private static global::System.Resources.ResourceManager resourceMan;
        
        private static global::System.Globalization.CultureInfo resourceCulture;
        
        internal Resources() {
        }
        
        internal static global::System.Resources.ResourceManager ResourceManager {
            get {
                if (object.ReferenceEquals(resourceMan, null)) {
                    resourceMan = new global::System.Resources.ResourceManager("BelnoVio.Properties.Resources", typeof(Resources).Assembly);
                }
                return resourceMan;
            }
        }
        
        internal static global::System.Globalization.CultureInfo Culture {
            get {
                return resourceCulture;
            }
            set {
                resourceCulture = value;
            }
        }
        
        internal static System.Drawing.Bitmap SW_Inspection_32x {
            get {
                return ((System.Drawing.Bitmap)(ResourceManager.GetObject("SW_Inspection_32x", resourceCulture)));
            }
        }
        
        internal static System.Drawing.Bitmap Symbol_Insert {
            get {
                return ((System.Drawing.Bitmap)(ResourceManager.GetObject("Symbol_Insert", resourceCulture)));
            }
        }
        
        internal static System.Drawing.Bitmap mm_First {
            get {
                return ((System.Drawing.Bitmap)(ResourceManager.GetObject("mm_First", resourceCulture)));
            }
        }
        
        internal static System.Drawing.Bitmap mm_Last {
            get {
                return ((System.Drawing.Bitmap)(ResourceManager.GetObject("mm_Last", resourceCulture)));
            }
        }
        
        internal static System.Drawing.Bitmap mm_Play {
            get {
                return ((System.Drawing.Bitmap)(ResourceManager.GetObject("mm_Play", resourceCulture)));
            }
        }
        
        internal static System.Drawing.Bitmap mm_Previous {
            get {
                return ((System.Drawing.Bitmap)(ResourceManager.GetObject("mm_Previous", resourceCulture)));
            }
        }
    }
}
