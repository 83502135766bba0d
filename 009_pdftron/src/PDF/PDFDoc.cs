using System;
using System.Runtime.InteropServices;
using System.Runtime.ExceptionServices;
using pdftron.Common;
using pdftron.SDF;
using pdftron.Filters;

namespace pdftron.PDF
{
	public partial class DigitalSignatureFieldIterator : IDisposable
	{
		/// <summary>
		/// ReferenceEquals is used because l == null inside this operator would call the operator
		/// itself and recurse. Both null are equal, exactly one null is unequal, and otherwise
		/// Equals decides.
		/// </summary>
		public static bool operator ==(DigitalSignatureFieldIterator l, DigitalSignatureFieldIterator r)
		{
			if (ReferenceEquals(l, null) && ReferenceEquals(r, null)) return true;
			if (ReferenceEquals(l, null) && !ReferenceEquals(r, null)) return false;
			if (!ReferenceEquals(l, null) && ReferenceEquals(r, null)) return false;
			return l.Equals(r);
		}
		/// <summary>
		/// Must stay the exact negation of ==: each null case returns the opposite result, and the
		/// last line negates Equals.
		/// </summary>
		public static bool operator !=(DigitalSignatureFieldIterator l, DigitalSignatureFieldIterator r)
		{
			if (ReferenceEquals(l, null) && ReferenceEquals(r, null)) return false;
			if (ReferenceEquals(l, null) && !ReferenceEquals(r, null)) return true;
			if (!ReferenceEquals(l, null) && ReferenceEquals(r, null)) return true;
			return (l.Equals(r) == false);
		}

		internal unsafe WrapDigitalSignatureFieldIterator* mp_imp;
		internal object mp_keep_alive;

		private void Dispose0()
		{
			Dispose1();
		}

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose(bool disposing)
		{
			// disposing is true only on an explicit Dispose call. Both branches end in Dispose1,
			// so the release logic lives in one place whichever path runs.
			if (disposing)
			{
				Dispose0();
			}
			else
			{
				Dispose1();
			}
		}
		public void Dispose()
		{
			this.Dispose(true);
			// Takes the object off the finalization queue after the release, so finalization does
			// not repeat it.
			GC.SuppressFinalize(this);
		}
	}

    public partial class PDFDocInfo : IDisposable
    {
        internal unsafe nortezo.PDF.PDFDocInfo* mp_imp;
        internal object mp_keep_alive;

        private void Dispose0()
        {
            Dispose1();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    public partial class PageLabel : IDisposable
    {

        public enum Style
        {
            /// <summary>
            /// Implicit numbering: e_decimal is 0 and the default, and e_none is 5.
            /// </summary>
            e_decimal,
            e_roman_uppercase,
            e_roman_lowercase,
            e_alphabetic_uppercase,
            e_alphabetic_lowercase,
            e_none
        };

        internal unsafe nortezo.PDF.PageLabel* mp_imp;
        internal object mp_keep_alive;

        private void Dispose0()
        {
            Dispose1();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

	/**
	 * A high-level class that defines viewing preferences for the PDF document.
	*/
	public partial class PDFDocViewPrefs : IDisposable
    {

        internal unsafe nortezo.PDF.PDFDocViewPrefs* mp_imp;
        internal object mp_keep_alive;

        private void Dispose0()
        {
            Dispose1();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }

        /**
         * Refined user preferences on the way PDF documents are viewed.
         */
        public enum PageLayout
        {

            /// <summary>
            /// Implicit numbering from 0: e_Default is the default value and e_TwoPageRight is 6.
            /// </summary>
            e_Default, /**< use the default layout */
            e_SinglePage,///**< Display one page at a time*/
            e_OneColumn, ///**< Display the pages in one column*/
            e_TwoColumnLeft, ///**< Display the pages in two colums, with odd numberd pages on the left */
            e_TwoColumnRight, ///**< Display the pages in two colums, with odd numbered pages on the right */
            e_TwoPageLeft, ///**< Display the pages two at a time, with odd page numbered on the left */
            e_TwoPageRight///**< Display the pages two at a time, with odd page numberd on the right */
        };

        /**
         * Different modes for using PDF document in a viewer application.
         */
        public enum PageMode
        {

            /// <summary>
            /// Implicit numbering from 0: e_UseNone is the default value and e_UseAttachments is 5.
            /// </summary>
            e_UseNone, ///**< Neither document outline nor thumbnail images are visible*/
            e_UseThumbs, ///**< Thumbnail images are visible*/
            e_UseBookmarks,///**< Document outline is visible*/
            e_FullScreen,///**< Full-screen mode, with no menu bar, window controls, or any other window visible*/
            e_UseOC,///**< Optional content group panel is visible*/
            e_UseAttachments///**< Attachments panel is visible*/
        };

        /**
         * User preferences for various viewing features of a viewer application. */
        public enum ViewerPref
        {

            /// <summary>
            /// Implicit numbering from 0; e_DisplayDocTitle is 5.
            /// </summary>
            e_HideToolbar, ///**< Hide the viewer application’s tool bars when the document is active */
            e_HideMenubar, ///**< Hide the application’s menu bar when the document is active */
            e_HideWindowUI,///**< Hide user interface elements in the document’s window such as 
								//scroll bars and navigation controls, leaving only the document’s contents displayed*/
            e_FitWindow,///**< Resize the document’s window to fit the size of the first displayed page */
            e_CenterWindow,///**< Position the document’s window in the center of the screen */
            e_DisplayDocTitle///**< Display the document’s title in the top bar when it is enabled */
        };
    }

    /**
    * A class used to customize various options for signing form field.
    */
    public sealed class CMSSignatureOptions : IDisposable
    {
        /// <summary>
        /// The wrapper takes over one reference to the native options: none is added here, and
        /// Dispose1 releases one.
        /// </summary>
        internal unsafe CMSSignatureOptions(nortezo.PDF.CMSSignatureOptions* impl_ptr)
        {
            mImpl = impl_ptr;
        }

        internal unsafe nortezo.PDF.CMSSignatureOptions* mImpl;

        private void Dispose0()
        {
            Dispose1();
        }

        private unsafe void Dispose1()
        {
            var tmp = mImpl;
            // Can run more than once. The pointer is read into a local, released only when
            // non-null, then cleared, so a second call finds null and releases nothing.
            if (tmp != null)
            {
                Module1.ReleaseRefCounted((nortezo.RefCountedObject*)tmp);
                mImpl = null;
            }
            // Keeps this wrapper reachable until the release has returned, so finalization cannot
            // start on it while the native call is still using mImpl.
            GC.KeepAlive(this);
        }

        [HandleProcessCorruptedStateExceptions]
        protected void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    /**
    * A class representing digital signature. */
    public sealed partial class DigitalSignatureField : IDisposable
    {

        #region Enum
        /**
        * A digital signature reference allows to specify permissions used by the items referenced by that signature */
        public enum DocumentPermissions
        {
            /// <summary>
            /// Numbering starts at 1, so default(DocumentPermissions) is 0 and matches no member;
            /// e_unrestricted is 4.
            /// </summary>
            e_no_changes_allowed = 1,       //!< No changes to the document are permitted.
            e_formfilling_signing_allowed,  //!< Permitted changes are filling in forms and signing.
            e_annotating_formfilling_signing_allowed,//!< Permitted changes are annotating, filling in forms and signing.
            e_unrestricted  //!< The document is not restricted.
        }

        public enum FieldPermissions
        {
            /// <summary>
            /// Zero is e_lock_all, so an unset FieldPermissions means every field is locked.
            /// </summary>
            e_lock_all = 0,
            e_include = 1, //!< these fields should be locked
            e_exclude = 2   //!< all fields except .. should be locked
        }


        public enum SubFilterType
        {
            //! PKCS#1 RSA Signature - Adobe.PPKLite - adbe.x509.rsa_sha1
            e_adbe_x509_rsa_sha1 = 0,
            //! PKCS#7 Detached Signature - Adobe.PPKLite - adbe.pkcs7.detached
            e_adbe_pkcs7_detached,
            //! PKCS#7 SHA1 Signature - Entrust.PPKEF - adbe.pkcs7.sha1
            e_adbe_pkcs7_sha1,
            //! ETSI.CAdES.detached signature - (PAdES - PDF Advanced Electronic Signature Standard)
            e_ETSI_CAdES_detached,
            //! ETSI.RFC3161 document time-stamp signature - (PAdES - PDF Advanced Electronic Signature Standard)
            e_ETSI_RFC3161,
            //! unknown
            e_unknown,
            //! absent
            e_absent
        }

        #endregion

        internal object mp_keep_alive;

        internal unsafe nortezo.PDF.DigitalSignatureField* mp_imp;

        private void Dispose0()
        {
            Dispose1();
        }
        [HandleProcessCorruptedStateExceptions]
        protected void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    #region Function
    /// <summary>
    /// A Function object encapsulates the values of all function parameters,
    /// including the sampled table for sampled functions.
    /// The functions API can be used to classify an existing function SDF Obj,
    /// organize access to its parameters, or create a function from scratch.
    /// </summary>
    public class Function : IDisposable
    {
        internal unsafe nortezo.SDF.Obj* mp_obj;
        /// <summary>
        /// Copied from the source SDF.Obj and handed to every Obj that GetSDFObj creates, so the
        /// raw pointer always travels with the same keep-alive reference.
        /// </summary>
        internal object mp_keep_alive;

        /// <summary>
        /// Function types
        /// </summary>
        public enum Type
        {
            /// <summary>
            /// Values are explicit and 1 has no member, so a cast from 1 gives an unnamed value.
            /// Don't renumber these.
            /// </summary>
            e_sampled = 0,
            e_exponential = 2,
            e_stitching = 3,
            e_postscript = 4
        };

        #region Constructors / Create Functions
		
        /// <summary>
        /// Wraps any Obj without checking what kind it is. A null argument throws
        /// NullReferenceException when mp_imp is read.
        /// </summary>
        public static unsafe Function Create(SDF.Obj function)
		{
			return new Function(function.mp_imp, function.mp_keep_alive);
		}
        #endregion Constructors

        /// <summary>
        /// Get the underlying SDF object (a SDF dictionary or stream).
        /// </summary>
        /// <returns>The underlying SDF object</returns>
        public unsafe SDF.Obj GetSDFObj()
        {
            // Returns null once disposed or when built over a null pointer. Each call makes a new
            // Obj sharing mp_obj and mp_keep_alive, so two calls give two distinct wrappers.
            pdftron.SDF.Obj ret = null;
            var thisObj = mp_obj;
            if (thisObj != null)
                ret = new pdftron.SDF.Obj(thisObj, this.mp_keep_alive);
            return ret;
        }

        /// <summary>
        /// Disposal only drops the pointer and the keep-alive reference. The SDF object itself is
        /// not released here, and any Obj already returned by GetSDFObj keeps its own pointer and
        /// keep-alive reference.
        /// </summary>
        private unsafe void Dispose0()
        {
            mp_obj = null;
            mp_keep_alive = null;
        }

        /// <summary>
        /// Stores the pointer as given. No reference is taken or released, which matches Dispose0
        /// and Dispose1 only clearing the fields.
        /// </summary>
        internal unsafe Function(nortezo.SDF.Obj* fun, object keep_alive)
        {
            mp_obj = fun;
            mp_keep_alive = keep_alive;
        }

        private unsafe void Dispose1()
        {
            mp_obj = null;
            mp_keep_alive = null;
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
    #endregion Function
   
    #region ColorSpace
    public partial class ColorPt : IDisposable
    {
        internal unsafe nortezo.PDF.ColorPt* mp_cpt;

        private void Dispose0()
        {
            Dispose1();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// PDF::ColorSpace class defines how colors are represented in PDF (device- and
    /// device independent color spaces) as well as its subincluded data structures.
    /// </summary>
    public class ColorSpace : IDisposable
    {
        /// <summary>
        /// Different color space types in PDF.
        /// </summary>
        public enum Type
        {
            /// <summary>
            /// e_null is 11, and the default value 0 is e_device_gray, not e_null.
            /// </summary>
            e_device_gray = 0,
            e_device_rgb,
            e_device_cmyk,
            e_cal_gray,
            e_cal_rgb,
            e_lab,
            e_icc,
            e_indexed,
            e_pattern,
            e_separation,
            e_device_n,
            e_null
        };

        internal unsafe nortezo.SDF.Obj* mp_obj;
        internal object mp_keep_alive;

        internal unsafe ColorSpace(nortezo.SDF.Obj* cs_obj, object keep_alive)
        {
            mp_obj = cs_obj;
            mp_keep_alive = keep_alive;
        }

        /// <summary>
        /// Shares the native pointer and keep-alive reference of cs_dict rather than making a new
        /// object. A null cs_dict throws NullReferenceException.
        /// </summary>
        public unsafe ColorSpace(SDF.Obj cs_dict)
        {
            mp_obj = cs_dict.mp_imp;
            mp_keep_alive = cs_dict.mp_keep_alive;
        }

        /// <summary>
        ///  Get the underlying SDF object.
        /// </summary>
        public unsafe SDF.Obj GetSDFObj()
		{
			// Same as Function.GetSDFObj: null after disposal, otherwise a new Obj over the same
			// pointer.
			pdftron.SDF.Obj ret = null;
			var thisObj = mp_obj;
			if (thisObj != null)
				ret = new pdftron.SDF.Obj(thisObj, this.mp_keep_alive);
			return ret;
		}
        
        private unsafe void Dispose0()
        {
            mp_obj = null;
            mp_keep_alive = null;
        }
        private unsafe void Dispose1()
        {
            mp_obj = null;
            mp_keep_alive = null;
        }
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
    #endregion ColorSpace

    #region Shading

    /// <summary>
    /// A class defining Shadings in PDF. 
    /// </summary>
    public class Shading : IDisposable
    {
        public enum Type
        {
            /// <summary>
            /// Each value is one less than the shading type number in its comment: axial is Type 2
            /// with value 1, tensor is Type 7 with value 6, and e_null is 7.
            /// </summary>
            e_function_shading = 0, //!< function-based shading (Type 1)
            e_axial_shading, //!< axial shading (Type 2)
            e_radial_shading,//!< radial shading (Type 3)
            e_free_gouraud_shading, //!< free-form triangle mesh of Gouraud-shaded triangles (Type 4)
            e_lattice_gouraud_shading,//!< lattice-form triangle mesh of Gouraud-shaded triangles (Type 5)
            e_coons_shading,//!< Coons patch mesh (Type 6)
            e_tensor_shading,//!< Tensor patch mesh (Type 7)
            e_null//!< Underlying SDF/Cos object is null
        };


        internal unsafe nortezo.SDF.Obj* mp_obj;
        internal object mp_keep_alive;

        internal unsafe Shading(nortezo.SDF.Obj* sh, object keep_alive)
        {
            mp_obj = sh;
            mp_keep_alive = keep_alive;
        }
        /// <summary>
        /// Shares the native pointer and keep-alive reference of shading_dict. A null argument
        /// throws NullReferenceException.
        /// </summary>
        public unsafe Shading(SDF.Obj shading_dict)
		{
			mp_obj = shading_dict.mp_imp;
			mp_keep_alive = shading_dict.mp_keep_alive;
		}

        /// <summary>
        /// Same as the public constructor; the dictionary is not checked for being a shading.
        /// </summary>
        public static Shading Create(SDF.Obj shading_dict)
		{
			return new Shading(shading_dict);
		}

        /// <summary>
		///  Get the underlying SDF object.
		/// </summary>
		public unsafe SDF.Obj GetSDFObj()
		{
			// Same as Function.GetSDFObj: null after disposal, otherwise a new Obj over the same
			// pointer.
			pdftron.SDF.Obj ret = null;
			var thisObj = mp_obj;
			if (thisObj != null)
				ret = new pdftron.SDF.Obj(thisObj, this.mp_keep_alive);
			return ret;
		}
        private unsafe void Dispose0()
        {
            mp_obj = null;
            mp_keep_alive = null;
        }

        private unsafe void Dispose1()
        {
            mp_obj = null;
            mp_keep_alive = null;
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
    #endregion

    #region Font

    /// <summary>
    /// FontCharCodeIterator is used to iterate over available character codes and glyph widths
    /// in the font.
    /// </summary>
    public partial class FontCharCodeIterator : IDisposable
    {
        internal unsafe WrapFontCharCodeIterator* mp_imp;
        internal object mp_keep_alive;

        private void Dispose0()
        {
            Dispose1();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// A high-level class that represents the Font object. 
    /// </summary>
    public class Font : IDisposable
    {
        /// <summary>
        /// PDF font types.
        /// </summary>
        public enum Type
        {
            /// <summary>
            /// Values are explicit, 0 to 6; default(Type) is e_Type1.
            /// </summary>
            e_Type1 = 0,
            e_TrueType = 1,
            e_MMType1 = 2,
            e_Type3 = 3,
            e_Type0 = 4,
            e_CIDType0 = 5,
            e_CIDType2 = 6
        }

        public enum Encoding
        {
            /// <summary>
            /// default(Encoding) is e_IdentityH.
            /// </summary>
            e_IdentityH = 0,
            e_Indices = 1
        }

        /// <summary>
        /// Standard Type 1 Fonts (Base 14 Fonts).
        /// </summary>
        public enum StandardType1Font
        {
            /// <summary>
            /// The fourteen base fonts take 0 to 13 in this order, and e_null is 14.
            /// default(StandardType1Font) is e_times_roman, not e_null.
            /// </summary>
            e_times_roman = 0,
            e_times_bold,
            e_times_italic,
            e_times_bold_italic,
            e_helvetica,
            e_helvetica_bold,
            e_helvetica_oblique,
            e_helvetica_bold_oblique,
            e_courier,
            e_courier_bold,
            e_courier_oblique,
            e_courier_bold_oblique,
            e_symbol,
            e_zapf_dingbats,
            e_null
        }

        internal unsafe nortezo.SDF.Obj* mp_obj;
        internal object mp_keep_alive;

        /// <summary>
        /// Same as the public constructor; font_dict is not checked for being a font.
        /// </summary>
        public static unsafe Font Create(SDF.Obj font_dict)
		{
			return new Font(font_dict.mp_imp, font_dict.mp_keep_alive);
		}

        internal unsafe Font(nortezo.SDF.Obj* fnt, object keep_alive)
        {
            mp_obj = fnt;
            mp_keep_alive = keep_alive;
        }

        public unsafe Font(SDF.Obj fnt_dict)
        {
            mp_obj = fnt_dict.mp_imp;
            mp_keep_alive = fnt_dict.mp_keep_alive;
        }

        private unsafe void Dispose0()
        {
            mp_obj = null;
            mp_keep_alive = null;
        }
        private unsafe void Dispose1()
        {
            mp_obj = null;
            mp_keep_alive = null;
        }
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
    #endregion

    #region PatternColor
    /// <summary>
    /// PatternColor class.
    /// </summary>
    /// <remarks>Currently there are two types of PatternColor objects: 
    /// TilingPattern and ShadingPattern.</remarks>
    public partial class PatternColor : IDisposable
    {
        /// <summary>
        /// Type of a pattern object.
        /// </summary>
        public enum Type
        {
            /// <summary>
            /// e_null is 3, and the default value 0 is e_uncolored_tiling_pattern.
            /// </summary>
            e_uncolored_tiling_pattern = 0,
            e_colored_tiling_pattern,
            e_shading,
            e_null
        }

        /// <summary>
        /// An enumeration type representing the options of adjusting 
        /// tile spacing in a pattern.
        /// </summary>
        public enum TilingType
        {
			/// <summary>
			/// Zero is the default, so an unset TilingType means constant spacing.
			/// </summary>
			e_constant_spacing = 0,

            ///<summary> Pattern cells are not distorted, but the spacing between pattern cells may vary by 
			///	up to 1 device pixel, interleaving between fast tiling by constant spacing and slower 
			///	tiling by no distortion.
			///</summary>
			e_no_distortion = 1,

            ///<summary> Pattern cells are tiled with as uniform spacing as possible, faster tiling by 
			///	constant spacing is enabled, and antialiasing may not be applied.  
			///</summary>
			e_constant_spacing_fast_fill = 2
        }

        internal unsafe nortezo.PDF.PatternColor* mp_imp;
        internal object mp_keep_alive;

        private unsafe void Dispose0()
        {
            Dispose1();
        }
        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }
        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }
    #endregion PatternColor

    #region PDFText
    /// <summary>
    /// Contains unicode byte sequence and the related char placement information
    /// </summary>
    public partial class CharData : IDisposable
    {
        /// <summary>
        /// Character code.
        /// </summary>
        public unsafe int char_code
        {
            get
            {
                // Treats the first four bytes of the native CharData as the character code; the
                // getter and setter both depend on that layout.
                int ret = *(int*)mp_imp;
                // Holds the wrapper reachable until the read is done, so finalization cannot
                // release mp_imp during the access.
                GC.KeepAlive(this);
                return ret;
            }
            set
            {
                *(int*)mp_imp = value;
                // Same reason as in the getter: the write must finish before the wrapper may be
                // finalized.
                GC.KeepAlive(this);
            }
        }

        internal unsafe nortezo.PDF.CharData* mp_imp;
        
        private void Dispose0()
        {
            Dispose1();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
    }

    /// <summary>
    /// Contains unicode bytes and related character placement info in the page's CS.
    /// It iterates over the runs of characters. Each run has single 
    /// set of position adjustments(the same font, the same size)
    /// and must contain at least one character.
    /// </summary>
    public partial class CharIterator : IDisposable
    {
        #region operators
        /// <summary>
        /// Same null rules as the == of DigitalSignatureFieldIterator; ReferenceEquals avoids
        /// recursing into this operator.
        /// </summary>
        public static bool operator ==(CharIterator l, CharIterator r)
		{
			if (ReferenceEquals(l, null) && ReferenceEquals(r, null)) return true;
			if (ReferenceEquals(l, null) && !ReferenceEquals(r, null)) return false;
			if (!ReferenceEquals(l, null) && ReferenceEquals(r, null)) return false;
			return l.Equals(r);
		}
		public static bool operator !=(CharIterator l, CharIterator r)
		{
			if (ReferenceEquals(l, null) && ReferenceEquals(r, null)) return false;
			if (ReferenceEquals(l, null) && !ReferenceEquals(r, null)) return true;
			if (!ReferenceEquals(l, null) && ReferenceEquals(r, null)) return true;
			return (l.Equals(r) == false);
		}
		#endregion
		internal unsafe WrapCharIterator* mp_imp;

        private void Dispose0()
        {
            Dispose1();
        }

        [HandleProcessCorruptedStateExceptions]
        protected virtual void Dispose(bool disposing)
        {
            if (disposing)
            {
                Dispose0();
            }
            else
            {
                Dispose1();
            }
        }

        public void Dispose()
        {
            this.Dispose(true);
            GC.SuppressFinalize(this);
        }
	}
	#endregion PDFText

	#region ElementGStateIterator
	/// <summary>
	/// Element GState Changes Iterator. 
	/// This iterator exposes all the GState Changes per Element.
	/// </summary>	
	public partial class GSChangesIterator : IDisposable
	{
		#region operators
        /// <summary>
        /// Same null rules as the == of DigitalSignatureFieldIterator; ReferenceEquals avoids
        /// recursing into this operator.
        /// </summary>
        public static bool operator ==(GSChangesIterator l, GSChangesIterator r)
		{
			if (ReferenceEquals(l, null) && ReferenceEquals(r, null)) return true;
			if (ReferenceEquals(l, null) && !ReferenceEquals(r, null)) return false;
			if (!ReferenceEquals(l, null) && ReferenceEquals(r, null)) return false;
			return l.Equals(r);
		}
		public static bool operator !=(GSChangesIterator l, GSChangesIterator r)
		{
			if (ReferenceEquals(l, null) && ReferenceEquals(r, null)) return false;
			if (ReferenceEquals(l, null) && !ReferenceEquals(r, null)) return true;
			if (!ReferenceEquals(l, null) && ReferenceEquals(r, null)) return true;
			return (l.Equals(r) == false);
		}
		#endregion

		internal unsafe WrapGSChangesIterator* mp_imp;

		private void Dispose0()
		{
			Dispose1();
		}

		[HandleProcessCorruptedStateExceptions]
		protected virtual void Dispose(bool disposing)
		{
			if (disposing)
			{
				Dispose0();
			}
			else
			{
				Dispose1();
			}
		}
		public void Dispose()
		{
			this.Dispose(true);
			GC.SuppressFinalize(this);
		}
	}
	#endregion
}
