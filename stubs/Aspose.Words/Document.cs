// Stand-in for Aspose.Words: a document loaded from MHTML (read with MimeKit, its HTML reduced to paragraphs of text)
// and saved as PDF with PDFsharp/MigraDoc 6.2.4 in the fonts of the Aspose.Pdf stand-in's resolver; only the members CyviRel.DocUtils calls.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Text.RegularExpressions;
using MigraDoc.Rendering;

namespace Aspose.Words
{
	public enum LoadFormat { Auto, Mhtml }

	public enum SaveFormat { Unknown, Pdf }

	public static class ConvertUtil
	{
		/// <summary>Pixels at the given resolution (dots per inch) in points (1/72 inch); a resolution of 0 (Mono's
		/// System.Drawing gives it for a BMP or a JPEG that stores none) counts as 96.</summary>
		public static double PixelToPoint(double pixels, double resolution)
		{
			return pixels * 72 / (resolution == 0 ? 96 : resolution);
		}
	}

	public class Document
	{
		readonly List<string> _paragraphs = new List<string>();

		public Document(Stream stream, Loading.LoadOptions loadOptions)
		{
			if (loadOptions == null || loadOptions.LoadFormat != LoadFormat.Mhtml)
				throw new NotSupportedException("This stand-in loads MHTML only.");
			var page = MimeKit.MimeMessage.Load(stream);
			if (page.HtmlBody != null)
				_paragraphs.AddRange(HtmlToParagraphs(page.HtmlBody));
			else
				_paragraphs.AddRange((page.TextBody ?? "").Replace("\r\n", "\n").Split('\n'));
		}

		static IEnumerable<string> HtmlToParagraphs(string html)
		{
			string text = Regex.Replace(html, @"<(head|style|script)\b.*?</\1\s*>", "", RegexOptions.Singleline | RegexOptions.IgnoreCase);
			text = Regex.Replace(text, @"\s+", " ");
			text = Regex.Replace(text, @"</?(p|div|br|tr|li|h[1-6]|table|hr)\b[^>]*>", "\n", RegexOptions.IgnoreCase);
			text = Regex.Replace(text, @"</t[dh]\s*>", " ", RegexOptions.IgnoreCase);
			text = Regex.Replace(text, @"<[^>]*>", "");
			return WebUtility.HtmlDecode(text).Split('\n').Select(l => l.Trim()).Where(l => l.Length > 0);
		}

		public void Save(Stream stream, Saving.SaveOptions saveOptions)
		{
			if (saveOptions.SaveFormat != SaveFormat.Pdf)
				throw new NotSupportedException("This stand-in saves PDF only.");
			Aspose.Pdf.SystemFontResolver.Register();

			var doc = new MigraDoc.DocumentObjectModel.Document();
			doc.Styles["Normal"].Font.Name = "DejaVu Sans";
			doc.Styles["Normal"].Font.Size = 10;
			var section = doc.AddSection();
			foreach (string paragraph in _paragraphs)
				section.AddParagraph(paragraph).Format.SpaceAfter = 4;

			var renderer = new PdfDocumentRenderer { Document = doc };
			renderer.RenderDocument();
			renderer.PdfDocument.Save(stream, false);
		}
	}
}

namespace Aspose.Words.Loading
{
	public class LoadOptions
	{
		public LoadFormat LoadFormat { get; set; }
	}
}

namespace Aspose.Words.Saving
{
	public abstract class SaveOptions
	{
		public SaveFormat SaveFormat { get; set; }
	}

	public class PdfSaveOptions : SaveOptions { }
}
