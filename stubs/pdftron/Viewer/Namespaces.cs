// Stand-in for the PDF engine's Tools and Convert namespaces, which 006_TrainableOCR imports: the
// viewer's tools are modes of PDFViewCtrl here, so the namespaces hold only this marker each.
namespace pdftron.PDF.Tools
{
    internal static class NamespaceMarker { }
}

namespace pdftron.PDF.Convert
{
    internal static class NamespaceMarker { }
}
