namespace pdftron.Office
{
	/// <summary>
	/// The DOCX compare module compares DOCX files and renders the result as PDF.
	/// </summary>
	public sealed partial class DOCXCompare
	{
		/// <summary>
		/// Comparing the original DOCX document with the revised DOCX document and writing the
		/// comparison to a PDF file
		/// </summary>
		/// <param name="original_docx_path">String containing the fle path to the original DOCX file</param>
		/// <param name="revised_docx_path">A string containing the file path to the revised DOCX file</param>
		/// <param name="output_path">A string containing the file path of the combined compared PDF</param>
		public static DOCXCompareResult Compare (string original_docx_path, string revised_docx_path, string output_path)
		{
			// Forwards with null options, so the comparison runs with the full overload's
			// defaults.
			return Compare (original_docx_path, revised_docx_path, output_path, null);
		}

		/// <summary>
		/// Comparing the original DOCX file with the revised DOCX file and writing the comparison
		/// to the output PDF stream.
		/// </summary>
		/// <param name="original_docx_stream">Original DOCX file stream</param>
		/// <param name="revised_docx_stream">The revised DOCX file stream to compare against the original DOCX file</param>
		/// <param name="output_stream">The stream of the output PDF file with the comparison</param>
		public static DOCXCompareResult CompareWithFilter (pdftron.Filters.Filter original_docx_stream, pdftron.Filters.Filter revised_docx_stream, pdftron.Filters.Filter output_stream)
		{
			// Same as Compare but over filters; null options leaves the defaults of the full
			// overload in force.
			return CompareWithFilter (original_docx_stream, revised_docx_stream, output_stream, null);
		}
	}
}
