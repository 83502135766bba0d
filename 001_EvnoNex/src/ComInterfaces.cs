/*
 * Declares the COM-visible contract for PDF operations. IPDFUtil takes a PDFUtilRequest struct and
 * returns either a PDFUtilResponse or, for link detection, a PDFLinkResults that carries an array
 * of LinkResult records. Result structs report success through CCResult plus a message string, and
 * every string crossing the boundary is marshaled as a BSTR. Each exposed struct and enum carries
 * a fixed Guid so type-library consumers see stable identities.
 */
using System;
using System.Runtime.InteropServices;
using pdftron.PDF;

namespace EvnoNex
{
    /// <summary>
    /// Dual interface, so clients can bind through the vtable or late through IDispatch; Initialize
    /// receives its registration code as a BSTR.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    [Guid("6996e557-2e85-342b-a876-97c2926a6d07")]
    public interface IPDFUtil
    {
        void Initialize([MarshalAs(UnmanagedType.BStr)] string regCode);

        PDFUtilResponse PDFToRaster(PDFUtilRequest request);
        PDFUtilResponse ExtractPageAsPDF(PDFUtilRequest request);
        PDFUtilResponse IsMultiPagePDF(PDFUtilRequest request);
        PDFLinkResults GetPDFAutoLinks(PDFUtilRequest request);
    }

    [ComVisible(true)]
    [Guid("75954339-9986-356B-A64B-442F8F794CA1")]
    public enum CCResult
    {
        /// <summary>
        /// The values are explicit so COM callers can compare against fixed integers: 0 for OK and
        /// 1 for Error.
        /// </summary>
        OK = 0,
        Error = 1
    }



    [Guid("a46a0539-5d11-351e-b558-5553dcad4d1f")]
    [ComVisible(true)]
    public struct PDFUtilRequest
    {
        [MarshalAs(UnmanagedType.BStr)]
        public string pdfFileName;

        [MarshalAs(UnmanagedType.BStr)]
        public string outputFileName;

        [MarshalAs(UnmanagedType.BStr)]
        public string fileType;

        public int pageNumber;
        public int dpi;
        public int quality;
        public int tag;
    }

    [Guid("650be841-8160-3189-acf0-76e9bb1bc1ae")]
    [ComVisible(true)]
    public struct PDFUtilResponse
    {
        public CCResult result;
        [MarshalAs(UnmanagedType.BStr)]
        public string message;
    }

    [Guid("d4e01d2a-2443-3722-822c-97b1094ace1e")]
    [ComVisible(true)]
    public struct CAutoNameResults
    {
        public CCResult result;
        public int compressedRequestSize;
        [MarshalAs(UnmanagedType.BStr)]
        public string strError;

        [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_UI1)]
        public byte[] compressedRequest;
    }

    // =====================================================
    // PDF Link Detection
    // =====================================================

    [Guid("d2b0c6a9-2c7e-4e3f-9b8a-0c1d2e3f4a5b")]
    [ComVisible(true)]
    public struct PDFLinkResults
    {
        public CCResult result;
        [MarshalAs(UnmanagedType.BStr)]
        public string message;

        /// <summary>
        /// Marshaled as a SAFEARRAY of VT_RECORD whose element type is LinkResult, which is why
        /// LinkResult, and the VisualRect it embeds, are COM-visible with their own Guid.
        /// </summary>
        [MarshalAs(UnmanagedType.SafeArray, SafeArraySubType = VarEnum.VT_RECORD, SafeArrayUserDefinedSubType = typeof(LinkResult))]
        public LinkResult[] linksResults;
        
        [MarshalAs(UnmanagedType.BStr)]
        public string logText;
    }


    /// <summary>
    /// Unlike the structs around it, this one carries no Guid or ComVisible attribute, and its
    /// region field is a pdftron Rect rather than a VisualRect.
    /// </summary>
    public struct ExternalLink
    {
        public string fileName;
        public int pageNumber;
        public Rect region;
    }


    [Guid("7ad7a6f7-4a5d-4d3e-9a7f-5e7c7f1b8d11")]
    [ComVisible(true)]
    public struct VisualRect
    {
        public double Left;
        public double Top;
        public double Right;
        public double Bottom;
    }

    [Guid("f3b1a8fa-7d1c-4b0e-9f7e-1a3b2c4d5e6f")]
    [ComVisible(true)]
    public struct LinkResult
    {
        public int pageNumber;
        public int targetPageNumber;
        [MarshalAs(UnmanagedType.BStr)]
        public string targetPDFFile;
        [MarshalAs(UnmanagedType.BStr)]
        public string targetPageName;
        public VisualRect targetRectNorm;
        public VisualRect linkRect;
        public VisualRect linkPercents;
    }
}
