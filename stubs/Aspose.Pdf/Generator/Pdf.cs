// Stand-in for Aspose.Pdf.Generator.Pdf: BindXML runs the XSLT with System.Xml.Xsl, and Save lays the resulting generator
// XML out into a PDF with PDFsharp/MigraDoc 6.2.4 (fonts: SystemFontResolver). Only the members 012 calls, and only these
// elements (any namespace; sizes in points): Pdf > Section (PageWidth, PageHeight, Margin) > Text (FontSize,
// IsTrueTypeFontBold, IsTrueTypeFontItalic, Alignment Left|Center|Right|Justify, MarginTop) > Segment (the same font
// attributes), Table (ColumnWidths "w1 w2 ...") > Row > Cell > Text, and Image (File, FixWidth, FixHeight).
namespace Aspose.Pdf.Generator
{
	// Inside the namespace, so that MigraDoc's Document, Table, Image and Font come before those of Aspose.Pdf.
	using System;
	using System.Globalization;
	using System.IO;
	using System.Linq;
	using System.Xml;
	using System.Xml.Xsl;
	using MigraDoc.DocumentObjectModel;
	using MigraDoc.DocumentObjectModel.Tables;
	using MigraDoc.Rendering;

	public class Pdf
	{
		XmlDocument _xml;

		/// <summary>
		/// Binds the generator XML: the XML transformed by the XSLT, or the XML itself when no XSLT is given.
		/// </summary>
		public void BindXML(Stream xmlStream, Stream xslStream)
		{
			var xml = new XmlDocument { XmlResolver = null };
			if (xslStream == null)
			{
				xml.Load(xmlStream);
			}
			else
			{
				var transform = new XslCompiledTransform();
				using (var xslReader = XmlReader.Create(xslStream))
					transform.Load(xslReader);
				var output = new MemoryStream();
				using (var xmlReader = XmlReader.Create(xmlStream))
					transform.Transform(xmlReader, null, output);
				output.Position = 0;
				xml.Load(output);
			}
			if (xml.DocumentElement == null || xml.DocumentElement.LocalName != "Pdf")
				throw new XmlException("The generator XML must have a Pdf root element.");
			_xml = xml;
		}

		/// <summary>
		/// Lays out the bound XML and saves it as a PDF file.
		/// </summary>
		public void Save(string path)
		{
			if (_xml == null)
				throw new InvalidOperationException("No XML is bound.");
			SystemFontResolver.Register();

			var doc = new Document();
			doc.Styles["Normal"].Font.Name = "DejaVu Sans";
			foreach (XmlElement sectionXml in Children(_xml.DocumentElement, "Section"))
			{
				var section = doc.AddSection();
				var setup = section.PageSetup;
				setup.PageWidth = Unit.FromPoint(Number(sectionXml, "PageWidth", 595));
				setup.PageHeight = Unit.FromPoint(Number(sectionXml, "PageHeight", 842));
				setup.LeftMargin = setup.RightMargin = setup.TopMargin = setup.BottomMargin = Unit.FromPoint(Number(sectionXml, "Margin", 72));
				foreach (XmlElement item in sectionXml.ChildNodes.OfType<XmlElement>())
				{
					if (item.LocalName == "Text")
						AddText(section.AddParagraph(), item);
					else if (item.LocalName == "Table")
						AddTable(section.AddTable(), item);
					else if (item.LocalName == "Image")
						AddImage(section.AddParagraph(), item);
				}
			}

			var renderer = new PdfDocumentRenderer { Document = doc };
			renderer.RenderDocument();
			renderer.PdfDocument.Save(path);
		}

		static void AddText(Paragraph paragraph, XmlElement text)
		{
			SetFont(paragraph.Format.Font, text);
			paragraph.Format.SpaceBefore = Unit.FromPoint(Number(text, "MarginTop", 0));
			string alignment = text.GetAttribute("Alignment");
			if (alignment.Length > 0)
				paragraph.Format.Alignment = (ParagraphAlignment)Enum.Parse(typeof(ParagraphAlignment), alignment, true);
			var segments = Children(text, "Segment").ToList();
			if (segments.Count == 0)
				paragraph.AddText(text.InnerText);
			foreach (var segment in segments)
				SetFont(paragraph.AddFormattedText(segment.InnerText).Font, segment);
		}

		static void AddTable(Table table, XmlElement tableXml)
		{
			table.Borders.Width = 0.5;
			foreach (string width in tableXml.GetAttribute("ColumnWidths").Split(new[] { ' ' }, StringSplitOptions.RemoveEmptyEntries))
				table.AddColumn(Unit.FromPoint(double.Parse(width, CultureInfo.InvariantCulture)));
			foreach (XmlElement rowXml in Children(tableXml, "Row"))
			{
				var row = table.AddRow();
				int column = 0;
				foreach (XmlElement cellXml in Children(rowXml, "Cell"))
				{
					if (column >= table.Columns.Count)
						throw new XmlException("A row has more cells than the table has columns.");
					var cell = row.Cells[column++];
					foreach (XmlElement text in Children(cellXml, "Text"))
						AddText(cell.AddParagraph(), text);
				}
			}
		}

		static void AddImage(Paragraph paragraph, XmlElement imageXml)
		{
			var image = paragraph.AddImage(imageXml.GetAttribute("File"));
			if (imageXml.HasAttribute("FixWidth"))
				image.Width = Unit.FromPoint(Number(imageXml, "FixWidth", 0));
			if (imageXml.HasAttribute("FixHeight"))
				image.Height = Unit.FromPoint(Number(imageXml, "FixHeight", 0));
		}

		static void SetFont(Font font, XmlElement element)
		{
			if (element.HasAttribute("FontSize"))
				font.Size = Number(element, "FontSize", 10);
			if (element.HasAttribute("IsTrueTypeFontBold"))
				font.Bold = XmlConvert.ToBoolean(element.GetAttribute("IsTrueTypeFontBold"));
			if (element.HasAttribute("IsTrueTypeFontItalic"))
				font.Italic = XmlConvert.ToBoolean(element.GetAttribute("IsTrueTypeFontItalic"));
		}

		static double Number(XmlElement element, string name, double defaultValue)
		{
			string value = element.GetAttribute(name);
			return value.Length == 0 ? defaultValue : double.Parse(value, CultureInfo.InvariantCulture);
		}

		static System.Collections.Generic.IEnumerable<XmlElement> Children(XmlElement parent, string localName)
		{
			return parent.ChildNodes.OfType<XmlElement>().Where(e => e.LocalName == localName);
		}
	}
}
