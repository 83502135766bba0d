namespace pdftron.PDF
{
	/// <summary>
	/// This module allows for Find and Replace on the PDF document
	/// </summary>
	public sealed partial class FindReplace
	{
		/// <summary>
		/// Search for text and replace it with a replacement string
		/// </summary>
		/// <param name="input">PDFDoc whose character content is to be erased that contains the from text</param>
		/// <param name="from">String to be replaced</param>
		/// <param name="to">String to replace from text</param>
		public static void FindReplaceText (PDFDoc input, string from, string to) {
			FindReplaceText(input, from, to, null);
		}
	}
}
