// Stand-in for Aspose.Pdf's annotations and the open action, over PDFsharp 6.2.4: the members 011 calls.
using PdfSharp.Pdf;
using PdfAnnotation = PdfSharp.Pdf.Annotations.PdfAnnotation;

namespace Aspose.Pdf.Annotations
{
    public class Annotation
    {
        internal static Annotation From(PdfAnnotation annotation)
        {
            if (annotation.Elements.GetName("/Subtype") == "/Widget")
                return new WidgetAnnotation(annotation);
            return new Annotation();
        }
    }

    /// <summary>
    /// A widget of a form field.
    /// </summary>
    public class WidgetAnnotation : Annotation
    {
        internal WidgetAnnotation(PdfAnnotation annotation)
        {
            // The full name joins the names of the field and its parents with dots.
            PdfDictionary field = annotation;
            while (field != null)
            {
                var name = field.Elements.GetString("/T");
                if (!string.IsNullOrEmpty(name))
                    FullName = string.IsNullOrEmpty(FullName) ? name : name + "." + FullName;
                field = field.Elements.GetDictionary("/Parent");
            }
        }

        public string FullName { get; private set; }
    }

    public enum ExplicitDestinationType
    {
        FitH,
        XYZ
    }

    /// <summary>
    /// Goes to a page, shown as the destination type says: FitH takes the top, XYZ the left, top and zoom.
    /// </summary>
    public class GoToAction
    {
        readonly Page _page;
        readonly ExplicitDestinationType _type;
        readonly double[] _values;

        public GoToAction(Page page, ExplicitDestinationType type, double[] values)
        {
            _page = page;
            _type = type;
            _values = values;
        }

        internal PdfArray ToDestination(PdfDocument pdf)
        {
            var destination = new PdfArray(pdf);
            destination.Elements.Add(_page.PdfPage);
            destination.Elements.Add(new PdfName("/" + _type));
            var count = _type == ExplicitDestinationType.XYZ ? 3 : 1;
            for (int i = 0; i < count; i++)
                destination.Elements.Add(new PdfReal(_values[i]));
            return destination;
        }
    }
}
