namespace pdftron.PDF
{
	/// <summary>
	/// This module has utility functions that can be used to recognize handwriten text on a PDF file, and write it as plain text on the PDF page
	/// </summary>
	public sealed partial class HandwritingICRModule
	{
		/// <summary>
		/// Retrieves a string containing the result of the ICR analysis from the document. It's a JSON format of ICR result.
		/// </summary>
		/// <param name="src">Target PDF document to run the ICR analysis on</param>
		/// <returns>A string containing the result of the ICR analysis.</returns>
		public static string GetICRJsonFromPDF(PDFDoc src) {
			// A null options argument makes the full overload fall back to its own defaults.
			return GetICRJsonFromPDF(src, null);
		}

		/// <summary>
		/// Processes an existing PDF document by recognizing handwriting and creating corresponding annotations on the page containing the recognized text.
		/// If no instructions are provided in the options parameter, the default behaviour will be generating a highlight annotation on each recognized word.
		/// </summary>
		/// <param name="dst">Target PDF document to be process</param>
		public static void ProcessPDF (PDFDoc dst) {
			// With null options no instructions are given, so the default highlight-per-word
			// behaviour described above applies.
			ProcessPDF(dst, null);
		}
	}
}
