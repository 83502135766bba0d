namespace pdftron.PDF
{
	/// <summary>
	/// This module has utility functions that can be used to extract text, create text, or replace text off of PDF documents.
	/// It's especially focused on covering various use cases involving localizing elements of PDF documents.
	/// It uses an external file format defined by the OASIS consortium called XLIFF (XML Localization Interchange File Format)
	/// The XLIFF file contains the source text to be localized, the translated text, and has also a support to generate the tag-ID
	/// of the PDF elements so, no other information is needed to update the PDF document later for the localization peroperly.
	/// 
	/// The typical localization (or translation) workflow using this module is as below:
	/// 
	/// [Translation InPut] - apply_XLIFF(input_xliff_filter) > [Translate or Work] - extract_XLIFF(output_xliff_filter) > [Translation Output]
	/// </summary>
	public sealed partial class TransPDF
	{
		/// <summary>
		/// Extracting all the translatable elements as XLIFF from a PDF document and put it on user provided PDFNet filter for further processing
		/// </summary>
		/// <param name="input_output_pdf">[In/Out] A PDFDoc where the translating text will be extracted</param>
		/// <param name="output_stream_for_xliff">[Out] The output stream where the extracted XLIFF will be placed</param>
		public static void ExtractXLIFFWithFilter (PDFDoc input_output_pdf, pdftron.Filters.Filter output_stream_for_xliff) {
			ExtractXLIFFWithFilter(input_output_pdf, output_stream_for_xliff, null);
		}

		/// <summary>
		/// Applying translated XLIFF on a PDFDoc
		/// </summary>
		/// <param name="input">[In/Out] A PDFDoc where the translated text is placed into from XLIFF filter</param>
		/// <param name="incoming_xliff">[In] The translated XLIFF filter</param>
		public static void ApplyXLIFFWithFilter (PDFDoc input, pdftron.Filters.Filter incoming_xliff) {
			ApplyXLIFFWithFilter(input, incoming_xliff, null);
		}

		/// <summary>
		/// Extracting all the translatable elements as XLIFF from a PDF document as file
		/// </summary>
		/// <param name="input_output_pdf">[In/Out] A PDFDoc where the translating text will be extracted</param>
		/// <param name="output_xliff">[Out] The output path for the XIFF file</param>
		public static void ExtractXLIFF (PDFDoc input_output_pdf, string output_xliff) {
			ExtractXLIFF(input_output_pdf, output_xliff, null);
		}

		/// <summary>
		/// Applying translated XLIFF on a PDFDoc as file
		/// </summary>
		/// <param name="input">[In/Out] A PDFDoc where the translated text is placed into from XLIFF file</param>
		/// <param name="incoming_xliff">[In] The translated XLIFF file</param>
		public static void ApplyXLIFF (PDFDoc input, string incoming_xliff) {
			ApplyXLIFF(input, incoming_xliff, null);
		}
	}
}
