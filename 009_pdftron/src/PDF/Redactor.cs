using System;
using System.Drawing;
using System.Collections;
using pdftron.Common;

namespace pdftron.PDF
{
	/// <summary>
	/// This class is used to remove content from the area in the interior of the provided Rect.
	/// At the specified location a black filled rectangle will be drawn (unless disabled) along with
	/// (optionally) a string of text, centered within the black filled rectangle.
	/// </summary>
	public partial class Redactor
	{
		/// <summary>
		/// Redact the provided document using the specified bounding boxes, and associated appearance.
		/// </summary>
		/// <param name="doc">the document to redact</param>
		/// <param name="red_arr">an array of redaction specifications</param>
		/// <param name="app">single redaction style to use for the entire operation</param>
		public static void Redact(PDFDoc doc, ArrayList red_arr, Redactor.Appearance app)
		{
			// Both trailing options default to true.
			Redact(doc, red_arr, app, true, true);
		}

		/// <summary>
		/// Redact the provided document using the specified bounding boxes, and associated appearance.
		/// </summary>
		/// <param name="doc">the document to redact</param>
		/// <param name="red_arr">an array of redaction specifications</param>
		/// <param name="app">single redaction style to use for the entire operation</param>
		/// <param name="ext_neg_mode">enables or disables extended negative redaction mode</param>
		public static void Redact(PDFDoc doc, ArrayList red_arr, Redactor.Appearance app, bool ext_neg_mode)
		{
			// Only the final option is fixed to true here; ext_neg_mode is passed through
			// unchanged.
			Redact(doc, red_arr, app, ext_neg_mode, true);
		}

        public Redactor()
            : base()
        {
        }

        /// <summary>
        /// A class used to specify an individual redaction
        /// </summary>
        public class Redaction
        {
            /// <summary>
            /// Values are kept exactly as passed; the page number and box are not checked against
            /// the document.
            /// </summary>
            internal Int32 _page_num;
            internal Rect _bbox;
            internal String _text;
            /// <summary>
            /// Decides whether the content that overlaps the box is removed or kept.
            /// </summary>
            internal bool _negative;

            /// <summary>
            /// Constructor used to set the information for an individual redaction
            /// </summary>
            /// <param name="page_num">The page number of the redaction</param>
            /// <param name="bbox">The bounding box of the redaction</param>
            /// <param name="negative">Specifies whether the intersection of content w/ redaction region will be removed or kept</param>
            /// <param name="text">The text to draw inside the black filled rectangle of the redaction</param>
            public Redaction(Int32 page_num, Rect bbox, bool negative, String text)
            {
                this._page_num = page_num;
                this._bbox = bbox;
                this._text = text;
                this._negative = negative;
            }
        }

        /// <summary>
        /// A class used to specify the appearance of all redactions for a single redaction job
        /// </summary>
        public class Appearance
        {
            /// <summary>
            /// One Appearance applies to every Redaction in a single Redact call.
            /// </summary>
            bool _enable_redaction_overlay;

            System.Drawing.Color _pos_redaction_color;
            System.Drawing.Color _neg_redaction_color;
            bool _enable_border;
            bool _use_overlay_text;
            System.Drawing.Font _text_font;
            double _min_font_size;
            double _max_font_size;
            System.Drawing.Color _font_color;
            Int32 _horiz_text_alignment;
            Int32 _vert_text_alignment;
            bool _text_wrapping_enabled;

            bool _show_redacted_content_regions;
            System.Drawing.Color _redacted_content_color;

            /// <summary>
            /// The default constructor used to set defaults for all appearance options
            /// </summary>
            public Appearance()
            {
                this._enable_redaction_overlay = true;

                // Both overlay colours default to white, and the text colour set below defaults to
                // black.
                this._pos_redaction_color = Color.White;
                this._neg_redaction_color = Color.White;
                this._enable_border = true;
                this._use_overlay_text = true;
                // No font is chosen by default.
                this._text_font = null;
                // The overlay text size is bounded to the range 2 to 24 by default.
                this._min_font_size = 2;
                this._max_font_size = 24;
                this._font_color = Color.Black;
                // Per the property comments below, -1 means left and 1 means bottom.
                this._horiz_text_alignment = -1;
                this._vert_text_alignment = 1;
                this._text_wrapping_enabled = false;

                this._show_redacted_content_regions = false;
                // Opaque grey with 77 on each channel, about 30% of full intensity (77/255 ≈
                // 0.30); alpha is 255.
                this._redacted_content_color = System.Drawing.Color.FromArgb((int)(77.0), (int)(77.0), (int)(77.0));
            }

            /// <summary>
            /// Set whether or not the redactions overlay should be drawn
            /// </summary>
            public bool RedactionOverlay
            {
                get { return _enable_redaction_overlay; }
                // Like the other setters, this stores the value without any check.
                set { _enable_redaction_overlay = value; }
            }

            /// <summary>
            /// Set the color used for positive redaction regions
            /// </summary>
            public System.Drawing.Color PositiveOverlayColor
            {
                get { return _pos_redaction_color; }
                set { _pos_redaction_color = value; }
            }

            /// <summary>
            /// Set the color used for negative redaction regions
            /// </summary>
            public System.Drawing.Color NegativeOverlayColor
            {
                get { return _neg_redaction_color; }
                set { _neg_redaction_color = value; }
            }

            /// <summary>
            /// Sets whether or not to draw the border of the overlay
            /// </summary>
            public bool Border
            {
                get { return _enable_border; }
                set { _enable_border = value; }
            }

            /// <summary>
            /// Sets whether or not to draw overlay text
            /// </summary>
            public bool UseOverlayText
            {
                get { return _use_overlay_text; }
                set { _use_overlay_text = value; }
            }

            /// <summary>
            /// Sets the font used when drawing overlay text
            /// </summary>
            public System.Drawing.Font TextFont
            {
                get { return _text_font; }
                // Null is accepted and stored.
                set { _text_font = value; }
            }

            /// <summary>
            /// Sets the smallest allowed font size for drawing overlay text
            /// </summary>
            public double MinFontSize
            {
                get { return _min_font_size; }
                // Keeping this no larger than MaxFontSize is left to the caller.
                set { _min_font_size = value; }
            }

            /// <summary>
            /// Sets the largest allowed font size for drawing overlay text
            /// </summary>
            public double MaxFontSize
            {
                get { return _max_font_size; }
                // Not compared with MinFontSize when set.
                set { _max_font_size = value; }
            }

            /// <summary>
            /// Sets the color of the overlay text
            /// </summary>
            public System.Drawing.Color TextColor
            {
                get { return _font_color; }
                set { _font_color = value; }
            }

            /// <summary>
            /// Sets how the text should be aligned within the overlay. Align index can be one of
            /// -1: left alignment
            /// 0: center alignment
            /// 1: right alignment
            /// </summary>
            public Int32 HorizTextAlignment
            {
                get { return _horiz_text_alignment; }
                // Only -1, 0 and 1 are described; other values are stored as given.
                set { _horiz_text_alignment = value; }
            }

            /// <summary>
            /// Sets how the text should be aligned within the overlay. Align index can be one of
            /// -1: top alignment
            /// 0: center alignment
            /// 1: bottom alignment
            /// </summary>
            public Int32 VertTextAlignment
            {
                get { return _vert_text_alignment; }
                // Only -1, 0 and 1 are described; other values are stored as given.
                set { _vert_text_alignment = value; }
            }

            /// <summary>
            /// Sets whether or not the text wrapping should be enabled for overlay text.
            /// </summary>
            public bool EnableTextWrapping
            {
                get { return _text_wrapping_enabled; }
                set { _text_wrapping_enabled = value; }
            }

            /// <summary>
            /// Sets whether or not the positive content regions that were removed should be drawn
            /// </summary>
            public bool ShowRedactedContentRegions
            {
                get { return _show_redacted_content_regions; }
                // Only affects positive regions, which are drawn in RedactedContentColor.
                set { _show_redacted_content_regions = value; }
            }

            /// <summary>
            /// Sets the color of the positive content region bounding boxes
            /// </summary>
            public System.Drawing.Color RedactedContentColor
            {
                get { return _redacted_content_color; }
                set { _redacted_content_color = value; }
            }
        }
	}
}
