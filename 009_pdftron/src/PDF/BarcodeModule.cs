namespace pdftron.PDF
{
	/// <summary>
	/// The BarcodesModule provides an interface to extract barcodes from PDF.
	/// </summary>
	public sealed partial class BarcodeModule
	{		
		/// <summary>
		/// Extract barcodes from a PDF document and save the output to an external folder.
		/// </summary>
		/// <param name="src">Target PDF document</param>
        /// <param name="output_file_path">A path to a folder where the output files will be stored</param>
		public static void ExtractBarcodes(PDFDoc src, string output_file_path) {
			ExtractBarcodes(src, output_file_path, null);
		}

		/// <summary>
		/// Extract a list of barcodes from the document and save the output as a JSON string
		/// </summary>
        /// <param name="src">Target PDF document</param>
        /// <returns>A JSON string formatted output containing the result of the barcode extraction.</returns>
		public static string ExtractBarcodesAsString(PDFDoc src) {
			return ExtractBarcodesAsString(src, null);
		}
	}
}
