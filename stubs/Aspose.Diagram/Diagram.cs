// Plain stand-in for Aspose.Diagram: nothing served renders Visio diagrams, so this reads the diagram's bytes and saves
// one blank PDF page in their place, which lets the caller's stamping and signing run. Only the members CyviRel.DocUtils calls.
using System;
using System.IO;

namespace Aspose.Diagram
{
	public enum SaveFileFormat { PDF }

	public class Diagram
	{
		readonly byte[] _content;

		public Diagram(Stream stream)
		{
			var copy = new MemoryStream();
			stream.CopyTo(copy);
			if (copy.Length == 0)
				throw new ArgumentException("The diagram stream is empty.");
			_content = copy.ToArray();
		}

		/// <summary>Writes one blank A4 page: the diagram itself is not rendered.</summary>
		public void Save(Stream stream, SaveFileFormat format)
		{
			using (var pdf = new PdfSharp.Pdf.PdfDocument())
			{
				var page = pdf.AddPage();
				page.Size = PdfSharp.PageSize.A4;
				pdf.Save(stream, false);
			}
		}
	}
}
