using pdftron.Common;
using pdftron.SDF;
using System.Security.Cryptography.X509Certificates;

namespace pdftron.PDF
{
	/// <summary>
	/// Configurations for running Intelligent Character recognition for handwriting recognition
	/// </summary>
	public class HandwritingICROptions : OptionsBase
	{
		/// <summary>
		/// Specify the zones to exclude some text on the given page for the output.
		/// </summary>
		public HandwritingICROptions AddIgnoreZonesForPage(RectCollection regions, int pageNum)
		{
			// The page number is 1-based and stored as index pageNum - 1. It goes under the key
			// "ExclusionZones", the same key used by DataExtractionOptions.
			this.insertRectCollection("ExclusionZones", regions, pageNum - 1);
			return this;
		}

		/// <summary>
		/// Specify the some areas of the given page are of interest.
		/// </summary>
		public HandwritingICROptions AddInclusionZonesForPage(RectCollection regions, int pageNum)
		{
			// Inclusion zones use the same shift, so pageNum 3 is stored at index 2.
			this.insertRectCollection("InclusionZones", regions, pageNum - 1);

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
		/// Page range for intelligent character recognition of handwriting
		/// </summary>
		public HandwritingICROptions SetPages(string value)
		{
			mDict.PutText("Pages", value);
			return this;
		}
	}
}
