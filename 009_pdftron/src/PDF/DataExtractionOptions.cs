using pdftron.Common;
using pdftron.SDF;
using System.Linq;
using System.Security.Cryptography.X509Certificates;

namespace pdftron.PDF
{
	/// <summary>
	/// Option keys for data extraction are stored in mDict, following the same absent-or-null
	/// fallback pattern as the other options classes.
	/// </summary>
	public class DataExtractionOptions : OptionsBase
	{
		public DataExtractionOptions()
		{
		}

		public bool GetDeepLearningAssist()
		{
			var obj = this.mDict.FindObj("DeepLearningAssist");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			return false;
		}

		/// <summary>
		/// Allows the application to request the use of deep learning AI to assist the data extraction.
		/// </summary>
		/// <remarks>
		/// The default value is false.
		/// This functionality is subject to licensing restrictions.
		///</remarks>
		public DataExtractionOptions SetDeepLearningAssist(bool value)
		{
			this.mDict.PutBool("DeepLearningAssist", value);
			return this;
		}

		public bool GetDetectEmptyFields()
		{
			var obj = this.mDict.FindObj("DetectEmptyFields");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			// Defaults to true when unset.
			return true;
		}

		/// <summary>
		/// Complement the PDF Image-based fields detection by generating a list of the empty fields recognized in the input file.
		/// </summary>
		/// <remarks>
		/// The default value is true.
		/// </remarks>
		public DataExtractionOptions SetDetectEmptyFields(bool value)
		{
			this.mDict.PutBool("DetectEmptyFields", value);
			return this;
		}

		/// <summary>
		/// Specify some areas of the given page to exclude the input from any validation process.
		/// </summary>
		/// <remarks>
		/// Reverse: <see cref="AddInclusionZonesForPage(RectCollection, int)"/>
		/// </remarks>
		public DataExtractionOptions AddExclusionZonesForPage(RectCollection regions, int pageNum)
		{
			// Callers pass 1-based page numbers, and the stored index is 0-based. For example,
			// pageNum 1 is stored at index 0.
			this.insertRectCollection("ExclusionZones", regions, pageNum - 1);
			return this;
		}

		/// <summary>
		/// Specify the some areas of the given page are the only text to be processed for validation.
		/// </summary>
		/// <remarks>
		/// Reverse: <see cref="AddExclusionZonesForPage(RectCollection, int)"/>
		/// </remarks>
		public DataExtractionOptions AddInclusionZonesForPage(RectCollection regions, int pageNum)
		{
			// This method uses the same 1-based to 0-based shift as the exclusion zones, but
			// stores under "InclusionZones".
			this.insertRectCollection("InclusionZones", regions, pageNum - 1);
			return this;
		}

		public string GetFormExtractionEngine()
		{
			var obj = this.mDict.FindObj("FormExtractionEngine");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			// When unset, the engine name defaults to "Form".
			return "Form";
		}

		/// <summary>
		/// Sets the Form Extraction engine.
		/// </summary>
		/// <remarks>
		/// The default is "Form". Use this method to specify a different form extraction engine.
		/// </remarks>
		public DataExtractionOptions SetFormExtractionEngine(string value)
		{
			this.mDict.PutText("FormExtractionEngine", value);
			return this;
		}

		public string GetLanguage()
		{
			var obj = this.mDict.FindObj("Language");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// Set the language used for data extraction.
		/// </summary>
		public DataExtractionOptions SetLanguage(string value)
		{
			this.mDict.PutText("Language", value);
			return this;
		}

		public double GetMinimumConfidenceThreshold()
		{
			var obj = this.mDict.FindObj("MinimumConfidenceThreshold");
			if (obj != null && !obj.IsNull())
				return obj.GetNumber();

			// Defaults to 0.25 when unset. The setter does not enforce the 0 to 1 range.
			return 0.25;
		}

		/// <summary>
		/// Removes all the non-accurate results while processing the input.
		/// </summary>
		/// <remarks>
		/// It is a float number between 0 and 1 to identify the minimum accepted confidence threshold of the result.
		/// The default value is 0.25.
		/// </remarks>

		public DataExtractionOptions SetMinimumConfidenceThreshold(double value)
		{
			this.mDict.PutNumber("MinimumConfidenceThreshold", value);
			return this;
		}

		public string GetOverlappingFormFieldBehavior()
		{
			var obj = this.mDict.FindObj("OverlappingFormFieldBehavior");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			// When unset, the behavior defaults to the string "KeepNew".
			return "KeepNew";
		}

		/// <summary>
		/// Defines the behavior of the data extraction method in the case of overlapping form fields.
		/// </summary>
		/// <remarks>
		/// The default is "KeepNew".
		/// </remarks>
		public DataExtractionOptions SetOverlappingFormFieldBehavior(string value)
		{
			this.mDict.PutText("OverlappingFormFieldBehavior", value);
			return this;
		}

		public string GetPDFPassword()
		{
			var obj = this.mDict.FindObj("PDFPassword");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// Specifies the document opening password.
		/// </summary>
		/// <remarks>
		/// The document open password is an optional string which is used when converting encrypted PDFs.
		/// </remarks>
		public DataExtractionOptions SetPDFPassword(string value)
		{
			this.mDict.PutText("PDFPassword", value);
			return this;
		}

		/// <summary>
		/// The page range is kept as unparsed text, such as "1-5, 8-10". Parsing happens elsewhere,
		/// and an empty string is returned when unset.
		/// </summary>
		public string GetPages()
		{
			var obj = this.mDict.FindObj("Pages");
			if (obj != null && !obj.IsNull())
				return obj.GetAsPDFText();

			return "";
		}

		/// <summary>
		/// Sets the Pages for data extraction
		/// </summary>
		/// <remarks>
		/// 'Pages' is a string of parsable pages numbers. For examples::
		/// "1-5, 8-10, 16-last",
		/// "1,2,5-8,199-last"
		///</remarks>
		public DataExtractionOptions SetPages(string value)
		{
			this.mDict.PutText("Pages", value);
			return this;
		}

		public bool GetTextRecoveryNSE()
		{
			var obj = this.mDict.FindObj("TextRecoveryNSE");
			if (obj != null && !obj.IsNull())
				return obj.GetBool();

			// Defaults to true when unset.
			return true;
		}

		/// <summary>
		/// Enable OCR mechanism for boosting text recovery by performing a local OCR search across well-defined regions.
		/// </summary>
		/// <remarks>
		/// The default value is true.
		///</remarks>
		public DataExtractionOptions SetTextRecoveryNSE(bool value)
		{
			this.mDict.PutBool("TextRecoveryNSE", value);
			return this;
		}
	}
}
