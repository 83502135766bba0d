using System.Runtime.InteropServices;
using Aspose.Pdf.Annotations;

namespace CyviRel.DocUtils
{
	/// <summary>
	/// A form-field widget with the page it stands on.
	/// </summary>
	[ComVisible(true)]
	[ClassInterface(ClassInterfaceType.None)]
	public class PdfAnnotation : IPdfAnnotation
	{
		internal PdfAnnotation(int page, WidgetAnnotation widget)
		{
			Page = page;
			Name = widget.FullName;
		}

		public int Page { get; private set; }

		public string Name { get; private set; }
	}
}
