using pdftron.Common;
using pdftron.SDF;
using System;

namespace pdftron.PDF
{
	/// <summary>
	/// Convert image file types to PDF with AdvancedImagingModule functionality.
	/// </summary>
	public class AdvancedImagingConvertOptions : OptionsBase
	{
		public AdvancedImagingConvertOptions()
		{
		}

		/// <summary>
		/// Get current default resolution for untagged images.
		/// </summary>
		/// <remarks>
		/// The default resolution is represented in DPI (dots per inch).
		/// If not specified by the user, value 72.0 will be used as Default-dpi.
		/// </remarks>
		public double GetDefaultDPI()
		{
			// This check omits the IsNull() test used elsewhere, so only an absent key falls back
			// to 72. A stored null object is read through GetNumber instead.
			var obj = mDict.FindObj("Default-dpi");
			if (obj != null)
				return obj.GetNumber();

			// 72 DPI means one image pixel maps to one PDF point.
			return 72;
		}
		/// <summary>
		/// Set default resolution for untagged images.
		/// </summary>
		/// <remarks>
		/// The default resolution is represented in DPI (dots per inch).
		/// If not specified by the user, value 72.0 will be used as Default-dpi.
		/// </remarks>
		public AdvancedImagingConvertOptions SetDefaultDPI(double value)
		{
			// The key is "Default-dpi", hyphenated. The getter must read exactly this spelling.
			mDict.PutNumber("Default-dpi", value);
			return this;
		}
	} // end of class AdvancedImagingConvertOptions
} // end of Namespace
