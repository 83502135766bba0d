// Stand-in for the rest of the engine's native half that 009's classes call: per-class release
// helpers (nothing is allocated for these classes here, so they only drop their pointers) and the
// overloads behind the engine's conversion, extraction and signing features, which the engine alone
// can do: they raise PDFNetException.
using System;
using System.Collections;
using pdftron.Common;
using pdftron.Filters;
using pdftron.SDF;

internal static class Unavailable
{
    internal static Exception Feature(string name)
        => new PDFNetException(name + " is not available: the PDF engine's native half is a stand-in here");
}

namespace pdftron.Filters
{
    public partial class Filter { void que() { } }
    public partial class MappedFile { void quh() { } }
}

namespace pdftron.SDF
{
    public partial class SecurityHandler { void Destroy() { } }
    public partial class NumberTreeIterator { void Destroy() { } }
    public partial class DictIterator
    {
        /// <summary>
        /// The engine's iterator reports true while it stands on an entry; here it is always false,
        /// so a walk over any dictionary's entries stops at once, as if the dictionary were empty.
        /// </summary>
        bool HasCurrent() => false;
        void qup() { }
    }
}

namespace pdftron.FDF
{
    public class XFDFExportOptions : PDF.OptionsBase { }
    public partial class FDFDoc
    {
        void Destroy() { }
        /// <summary>
        /// The engine returns the form data and annotations as an XFDF string; here it throws
        /// instead.
        /// </summary>
        public string SaveAsXFDF(XFDFExportOptions opts) => throw Unavailable.Feature("XFDF export");
        public void SaveAsXFDF(string file_name, XFDFExportOptions opts) => throw Unavailable.Feature("XFDF export");
        public void MergeAnnots(string command_file, string permitted_user) => throw Unavailable.Feature("XFDF merge");
    }
    public partial class FDFField { void Destroy() { } }
    public partial class FDFFieldIterator { void Destroy() { } }
}

namespace pdftron.Crypto
{
    public sealed partial class X509Certificate
    {
        public string GetFingerprint(DigestAlgorithm.Type in_digest_algorithm_type) => throw Unavailable.Feature("Certificate fingerprints");
    }
}

namespace pdftron.Office
{
    public class DOCXCompareOptions : PDF.OptionsBase { }
    public sealed partial class DOCXCompare
    {
        public static DOCXCompareResult Compare(string original_docx_path, string revised_docx_path, string output_path, DOCXCompareOptions options)
            => throw Unavailable.Feature("DOCX compare");
        public static DOCXCompareResult CompareWithFilter(Filter original_docx_stream, Filter revised_docx_stream, Filter output_stream, DOCXCompareOptions options)
            => throw Unavailable.Feature("DOCX compare");
    }
}

namespace pdftron.Layout
{
    public sealed partial class TextStyledElement { void rfu() { } }
    public partial class ContentElement { void rfw() { } }
    public partial class TextRun { void rfy() { } }
    public partial class ContentNodeIterator { void rga() { } }
    public partial class ContentNode { void rgd() { } }
    public partial class Paragraph { void rgf() { } }
    public partial class TableCell { void rgh() { } }
    public partial class TableRow { void rgj() { } }
    public partial class Table { void rgl() { } }
    public partial class FlowDocument
    {
        public Paragraph AddParagraph(string text) => throw Unavailable.Feature("Flow documents");
    }
}

namespace pdftron.PDF
{
    public partial class Annot { protected Annot() { } }
    public partial class Markup { protected Markup() { } }
    public partial class TextMarkup { protected TextMarkup() { } }

    public partial class Field { void Destroy() { } }
    public partial class FieldIterator { void Destroy() { } }
    public partial class ActionParameter { void Destroy() { } }
    public partial class KeyStrokeEventData { void Destroy() { } }
    public partial class KeyStrokeActionResult { void Destroy() { } }
    public partial class ViewChangeCollection { void Destroy() { } }
    public sealed partial class X509Certificate
    {
        /// <summary>
        /// The engine returns the certificate's digest under the chosen algorithm; this stub throws
        /// for every algorithm.
        /// </summary>
        public string GetFingerprint(DigestAlgorithm.Type in_digest_algorithm_type) => throw Unavailable.Feature("Certificate fingerprints");
    }
    public sealed partial class TimestampingConfiguration { void rfo() { } }
    public partial class DigitalSignatureFieldIterator { void Dispose1() { } }
    public partial class PDFDocInfo { void Dispose1() { } }
    public partial class PDFDocViewPrefs { void Dispose1() { } }
    public sealed partial class DigitalSignatureField { void Dispose1() { } }
    public partial class ColorPt { void Dispose1() { } }
    public partial class FontCharCodeIterator { void Dispose1() { } }
    public partial class PatternColor { void Dispose1() { } }
    public partial class CharData { void Dispose1() { } }
    public partial class CharIterator { void Dispose1() { } }
    public partial class GSChangesIterator { void Dispose1() { } }
    public partial class ContentReplacer { void m_end_job() { } void m_dtor() { } }
    public partial class Flattener { void m_end_job() { } void m_dtor() { } }
    public partial class Print { void m_end_job() { } void m_dtor() { } }
    public partial class HTML2PDF
    {
        void m_end_job() { }
        void m_dtor() { }
        public partial class Proxy { void m_end_job() { } void m_dtor() { } }
        public partial class WebPageSettings { void m_end_job() { } void m_dtor() { } }
        public partial class TOCSettings { void m_end_job() { } void m_dtor() { } }
    }
    public partial class Highlights { void Destroy() { } void ReleaseNative() { } }
    public partial class TextSearch { void Destroy() { } void ReleaseNative() { } }
    public partial class TextRange { void ReleaseNative() { } }
    public partial class TextExtractor
    {
        void Destroy() { }
        void ReleaseNative() { }
        /// <summary>
        /// The engine extracts the page's words here, within the clip when one is given; this stub
        /// throws, so no TextExtractor ever holds text to return.
        /// </summary>
        public void Begin(Page page, Rect clip_ptr, ProcessingFlags flags) => throw Unavailable.Feature("Text extraction");
        public string GetAsText([System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool dehyphen) => throw Unavailable.Feature("Text extraction");
        public string GetAsXML(XMLOutputFlags xml_output_flags) => throw Unavailable.Feature("Text extraction");
        public partial class Style { void ReleaseNative() { } }
        public partial class Word { void ReleaseNative() { } }
        public partial class Line { void ReleaseNative() { } }
    }
    public partial class PDFRasterizer
    {
        void Init(Type type) { }
        void Destroy() { }
        void ReleaseUnmanagedResources() { }
        /// <summary>
        /// The engine draws the page into out_image_buffer at the given size, stride and transform;
        /// here it throws before the buffer is touched.
        /// </summary>
        public void Rasterize(Page page, byte[] out_image_buffer, int width, int height, int stride, int num_comps,
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.U1)] bool demult, Common.Matrix2D device_mtx, Rect clip)
            => throw Unavailable.Feature("Raw rasterizing (use PDFDraw)");
    }
    public partial class PdfDeviceContext
    {
        unsafe void rck() { Module1.delete(NativeImplementation, 96uL); NativeImplementation = null; }
        public System.Drawing.Graphics Begin(Page in_page, Rect in_bbox, bool in_clear) => throw Unavailable.Feature("Device-context drawing");
        public IntPtr BeginHDC(Page in_page, Rect in_bbox, bool in_clear) => throw Unavailable.Feature("Device-context drawing");
    }
    public partial class PdfDeviceContextEx { void rcm() { } }
    public partial class Point { unsafe void Destroy() { nortezoHelpers.native_delete(mp_imp, 16UL); mp_imp = null; } }
    public partial class QuadPoint { unsafe void Destroy() { nortezoHelpers.native_delete(mp_imp, 64UL); mp_imp = null; } }
    public sealed partial class BarcodeModule
    {
        public static void ExtractBarcodes(PDFDoc src, string output_file_path, BarcodeOptions options) => throw Unavailable.Feature("Barcode extraction");
        public static string ExtractBarcodesAsString(PDFDoc src, BarcodeOptions options) => throw Unavailable.Feature("Barcode extraction");
    }
    public sealed partial class FindReplace
    {
        public static void FindReplaceText(PDFDoc input, string from, string to, OptionsBase options) => throw Unavailable.Feature("Find and replace");
    }
    public sealed partial class HandwritingICRModule
    {
        public static string GetICRJsonFromPDF(PDFDoc src, HandwritingICROptions options) => throw Unavailable.Feature("Handwriting recognition");
        public static void ProcessPDF(PDFDoc dst, HandwritingICROptions options) => throw Unavailable.Feature("Handwriting recognition");
    }
    public partial class Redactor
    {
        /// <summary>
        /// The engine removes the content under the listed regions; here it throws, so the document
        /// is left as it was.
        /// </summary>
        public static void Redact(PDFDoc doc, ArrayList red_arr, Appearance app, bool ext_neg_mode, bool page_coord_sys) => throw Unavailable.Feature("Redaction");
    }
    public sealed partial class TransPDF
    {
        public static void ExtractXLIFFWithFilter(PDFDoc input_output_pdf, Filter output_stream_for_xliff, TransPDFOptions options) => throw Unavailable.Feature("XLIFF translation");
        public static void ApplyXLIFFWithFilter(PDFDoc input, Filter incoming_xliff, TransPDFOptions options) => throw Unavailable.Feature("XLIFF translation");
        public static void ExtractXLIFF(PDFDoc input_output_pdf, string output_xliff, TransPDFOptions options) => throw Unavailable.Feature("XLIFF translation");
        public static void ApplyXLIFF(PDFDoc input, string incoming_xliff, TransPDFOptions options) => throw Unavailable.Feature("XLIFF translation");
    }
}

namespace pdftron.PDF.Annots
{
    public partial class Line { protected Line() { } }
    public partial class Widget { protected Widget() { } }
    public partial class RadioButtonGroup { void ReleaseNative() { } }
}

namespace pdftron.PDF.OCG
{
    public partial class Context { void ReleaseUnmanagedResources() { } }
}

namespace pdftron.PDF.Struct
{
    public partial class ContentItem { void ReleaseUnmanagedResources() { } }
    public partial class STree { void ReleaseUnmanagedResources() { } }
    public partial class SElement { void ReleaseUnmanagedResources() { } }
}

namespace pdftron.PDF.PDFUA
{
    public class PDFUAOptions : OptionsBase { }
    public sealed partial class PDFUAConformance
    {
        void Cleanup() { }
        /// <summary>
        /// The engine writes a converted copy of src_file to dest_file; here it throws and no file
        /// is written.
        /// </summary>
        public void AutoConvert(string src_file, string dest_file, PDFUAOptions options) => throw Unavailable.Feature("PDF/UA conversion");
    }
}
