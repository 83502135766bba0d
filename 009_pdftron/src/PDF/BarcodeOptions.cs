using pdftron.Common;
using pdftron.SDF;
using System.Linq;
using System.Security.Cryptography.X509Certificates;

namespace pdftron.PDF
{
	/// <summary>
	/// Configurations for running barcode extraction.
	/// </summary>
	public class BarcodeOptions : OptionsBase
	{
		public BarcodeOptions()
		{
		}
		/// <summary>
		/// Specifies what orientations to be searched for barcode.
		/// Multiple orientations could be enabled by bitwise OR operator.
		/// </summary>
		/// <remarks>Choose the most possible barcode orientation can improve the rate of accuracy, if the barcode orientation is fixed in your process.</remarks>
		public enum BarcodeOrientation
		{
			/// <summary>
			/// Search horizontal barcode orientation only.
			/// </summary>
			e_horizontal = 1,
			/// <summary>
			/// Search vertical barcode orientation only.
			/// </summary>
			e_vertical = 2,
			/// <summary>
			/// Search diagonal barcode orientation only.
			/// </summary>
			e_diagonal = 4,
		};

		/// <summary>
		/// With no stored value, all bits are set to int.MaxValue, so every orientation flag (1 | 2
		/// | 4 and any higher bit) counts as enabled.
		/// </summary>
		public BarcodeOrientation GetBarcodeOrientations()
		{
			var obj = mDict.FindObj("BarcodeOrientations");
			if (obj != null && !obj.IsNull())
				return (BarcodeOrientation)obj.GetNumber();
			// This fallback is not a named enum member. Code that compares the result with ==
			// against a single member will not match, so test bits with & instead.
			return (BarcodeOrientation)((int.MaxValue));

		}

		/// <summary>
		/// Specifies what orientations to be searched for barcode.
		/// Multiple orientations could be enabled by bitwise OR operator.
		/// </summary>
		/// <remarks>Pass multiple barcode orientations by using bitwise OR operator.
		/// For example: BarcodeOptions.BarcodeOrientation.e_horizontal | BarcodeOptions.BarcodeOrientation.e_vertical.
		/// </remarks>
		public BarcodeOptions SetBarcodeOrientations(BarcodeOrientation value)
		{
			// Combined flags are stored as their integer OR. For example, e_horizontal |
			// e_vertical is stored as 3.
			mDict.PutNumber("BarcodeOrientations", (int)value);
			return this;
		}

		/// <summary>
		/// The source barcode profile will determine the scanning mode of barcode detection and extraction.
		/// </summary>
		/// <remarks>Choose the most possible barcode scanning mode can improve the rate of accuracy, if the barcode source environment is fixed in your process.</remarks>
		public enum BarcodeProfile
		{
			/// <summary>
			/// This profile prefers to use barcode horizontal orientation and result with the highest level of confidence. Required barcode width to height (ratio) is at least 6.
			/// </summary>
			e_high_quality_source_profile = 1,
			/// <summary>
			/// This profile prefers the highest level of speed of barcode detection and extraction. Required barcode width to height (ratio) is at least 6.
			/// </summary>
			e_low_quality_source_profile = 2,
			/// <summary>
			/// This profile prefers small barcodes extraction. Required barcode width to height (ratio) is at least 3.
			/// </summary>
			e_small_barcodes_profile = 3,
			/// <summary>
			/// This profile prefers to extract barcodes from pictures containing natural objects. Required barcode width to height (ratio) is at least 3.
			/// </summary>
			e_natural_picture_profile = 4,
		};

		public BarcodeProfile GetBarcodeProfile()
		{
			var obj = mDict.FindObj("BarcodeProfile");
			if (obj != null && !obj.IsNull())
				return (BarcodeProfile)obj.GetNumber();
			// When unset, the profile defaults to e_high_quality_source_profile (1).
			return (BarcodeProfile.e_high_quality_source_profile);

		}
		/// <summary>
		/// Source profile affects the BarcodeOrientation.
		/// </summary>
		/// <remarks>The default value is BarcodeProfile.e_high_quality_source_profile.</remarks>
		public BarcodeOptions SetBarcodeProfile(BarcodeProfile value)
		{
			mDict.PutNumber("BarcodeProfile", (int)value);
			return this;
		}

		/// <summary>
		/// Specifies what barcode types to be searched in the searching process.
		/// </summary>
		/// <remarks>Multiple barcode types could be enabled by bitwise OR operator.
		/// </remarks>
		public enum BarcodeTypeGroup
		{
			/// <summary>
			/// No barcode types to be searched.
			/// </summary>
			e_none = 0,
			/// <summary>
			/// Search Linear barcodes.
			/// </summary>
			e_linear = 1,
			/// <summary>
			/// Search POST-NET or PLANET barcodes
			/// </summary>
			e_post_net_planet = 1 << 1,
			/// <summary>
			/// Search Four State barcodes.
			/// </summary>
			e_four_state = 1 << 2,
			/// <summary>
			/// Search GS1 DataBar Stacked barcodes
			/// </summary>
			e_gs1_databar_stacked = 1 << 3,
			/// <summary>
			/// Search QR barcodes
			/// </summary>
			e_qr = 1 << 4,
			/// <summary>
			/// Search Data Matrix barcodes
			/// </summary>
			e_data_matrix = 1 << 5,
			/// <summary>
			///  Search Aztec barcodes
			/// </summary>
			e_aztec = 1 << 6,
			/// <summary>
			///  Search Maxi barcodes.
			/// </summary>
			e_maxi = 1 << 7,
			/// <summary>
			/// Search MicroQR barcodes
			/// </summary>
			e_micro_qr = 1 << 8,
			/// <summary>
			/// Search PDF417 barcodes
			/// </summary>
			e_pdf417 = 1 << 9,
			/// <summary>
			///  Search MicroPDF417 barcodes
			/// </summary>
			e_micro_pdf417 = 1 << 10,
			/// <summary>
			///  Search PatchCode barcodes
			/// </summary>
			e_patch_code = 1 << 11,
			/// <summary>
			///  Search Pharma barcodes
			/// </summary>
			e_pharma_code = 1 << 12,
		};

		/// <summary>
		/// As with orientations, an unset value returns int.MaxValue, so every type bit from
		/// e_linear through e_pharma_code (1 &lt;&lt; 12) is reported as enabled.
		/// </summary>
		public BarcodeTypeGroup GetBarcodeSearchTypes()
		{
			var obj = mDict.FindObj("BarcodeSearchTypes");
			if (obj != null && !obj.IsNull())
				return (BarcodeTypeGroup)obj.GetNumber();
			// Because e_none is 0, an unset value and an explicit e_none give opposite results:
			// all types versus no types.
			return (BarcodeTypeGroup)((int.MaxValue));

		}
		/// <summary>
		/// Specifies what barcode types to be searched for.
		/// Multiple barcode types could be enabled by bitwise OR operator.
		/// </summary>
		/// <remarks>Pass multiple barcode types by using bitwise OR operator.
		/// For example: BarcodeOptions.BarcodeTypeGroup.e_linear | BarcodeOptions.BarcodeTypeGroup.e_qr.
		/// </remarks>
		public BarcodeOptions SetBarcodeSearchTypes(BarcodeTypeGroup value)
		{
			// The flags are stored as an int. For example, e_linear | e_qr is stored as 1 | 16 =
			// 17.
			mDict.PutNumber("BarcodeSearchTypes", (int)value);
			return this;
		}

		/// <summary>
		/// Specifies the output format of barcode extraction from image like doc
		/// </summary>
		public enum OutputFormat
		{
			/// <summary>
			/// Auto. Utf-8 is used if data is convertable, hex otherwise.
			/// </summary>
			e_auto = 0,
			/// <summary>
			/// Binary data is represented as Hex format always.
			/// </summary>
			e_binary = 1,
		};

		public OutputFormat GetDataOutputFormat()
		{
			var obj = mDict.FindObj("DataOutputFormat");
			if (obj != null && !obj.IsNull())
				return (OutputFormat)obj.GetNumber();
			// When unset, the format defaults to e_auto (0).
			return (OutputFormat.e_auto);
		}
		/// <summary>
		/// Specifies the output format of barcode extraction from image like doc
		/// </summary>
		/// <remarks>Automatic inspection of the data format is suitable in most cases.
		/// </remarks>
		public BarcodeOptions SetDataOutputFormat(OutputFormat value)
		{
			mDict.PutNumber("DataOutputFormat", (int)value);
			return this;
		}

		public string GetPages()
		{
			var obj = mDict.FindObj("Pages");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// Page range for barcode extraction
		/// </summary>
		public BarcodeOptions SetPages(string value)
		{
			mDict.PutText("Pages", value);
			return this;
		}
	} // end of class BarcodeOptions
} // end of Namespace pdftron.PDF
