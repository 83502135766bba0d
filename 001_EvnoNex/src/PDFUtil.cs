/*
 * Exposes PDFNet operations to COM clients through IPDFUtil. It can render one page to an image
 * file, copy one page into a new PDF, report whether a document has more than one page, and
 * collect link annotations through PdfLinkInspectorClass. Initialize passes a registration code to
 * PDFNet.Initialize and is called before the other methods, since each of them opens PDFDoc
 * objects. Each request method takes a PDFUtilRequest, returns a response whose result starts as
 * Error, and catches exceptions into its message instead of throwing. PdfLinkInspectorClass calls
 * PDFNet.Terminate in its finally block before GetPDFAutoLinks returns.
 */
using pdftron;
using pdftron.PDF;
using pdftron.SDF;
using System;
using System.IO;
using System.Net.Http;
using System.Runtime.InteropServices;
using System.Security.Policy;

namespace EvnoNex
{
    /// <summary>
    /// The fixed Guid keeps the COM class identity stable across registrations, and
    /// ClassInterfaceType.None exposes members only through IPDFUtil.
    /// </summary>
    [Guid("ED1C0D7D-D523-39f5-885A-B4CDB613DBB4")]
    [ClassInterface(ClassInterfaceType.None)]
    [ComVisible(true)]
    public class PDFUtil: IPDFUtil
    {
        /// <summary>
        /// COM activation creates the object through this public parameterless constructor.
        /// </summary>
        public PDFUtil() { }
        public void Initialize(string regCode)
        {
            PDFNet.Initialize(regCode);
        }

        public PDFUtilResponse PDFToRaster(PDFUtilRequest request)
        {
            // Starting at Error means every early return and every caught exception reports
            // failure; only the file check after the export can set OK.
            PDFUtilResponse pdfResponse = new PDFUtilResponse
            {
                result = CCResult.Error
            };

            try
            {
                if (!File.Exists(request.pdfFileName))
                {
                    pdfResponse.message = "PDF file not found.";
                    return pdfResponse;
                }

                // Accepts 10 through 100 inclusive, so 9 or 101 is rejected while 10 and 100 pass;
                // the value becomes the encoder's Quality entry.
                if (request.quality < 10 || request.quality > 100)
                {
                    pdfResponse.message = "Quality must be between 10 and 100.";
                    return pdfResponse;
                }

                // Create the output file
                File.Create(request.outputFileName).Dispose();

                using (pdftron.PDF.PDFDraw draw = new pdftron.PDF.PDFDraw())
                {
                    pdftron.SDF.ObjSet objSet = new pdftron.SDF.ObjSet();
                    using (pdftron.PDF.PDFDoc doc = new pdftron.PDF.PDFDoc(request.pdfFileName))
                    {
                    doc.InitSecurityHandler();
                    draw.SetDPI(request.dpi);
                    // Export takes its encoder settings as an SDF dictionary created from objSet;
                    // here it carries only the Quality number.
                    pdftron.SDF.Obj encoderOptions = objSet.CreateDict();
                    encoderOptions.PutNumber("Quality", request.quality);
                    pdftron.PDF.Page page = doc.GetPage(request.pageNumber);
                    draw.Export(page, request.outputFileName, request.fileType, encoderOptions);

                    pdfResponse.result = File.Exists(request.outputFileName) 
                        ? CCResult.OK : CCResult.Error;

                    if (pdfResponse.result == CCResult.Error)
                    {
                        pdfResponse.message = "Output file not created.";
                    }
                    }
                }
            }
            catch (Exception ex)
            {
                pdfResponse.message = ex.Message;
            }

            return pdfResponse;
        }

        public PDFUtilResponse ExtractPageAsPDF(PDFUtilRequest request)
        {
            PDFUtilResponse pdfResponse = new PDFUtilResponse
            {
                result = CCResult.Error
            };

            try
            {
                if (!File.Exists(request.pdfFileName))
                {
                    pdfResponse.message = "Input PDF file not found.";
                    return pdfResponse;
                }

                // The lower bound is checked before the file is opened, but the upper bound needs
                // the page count and is checked after loading. For example, with 3 pages a
                // pageNumber of 4 returns "Page number 4 is out of range. The document has 3
                // page(s)."
                if (request.pageNumber < 1)
                {
                    pdfResponse.message = "Page number must be greater than or equal to 1.";
                    return pdfResponse;
                }

                using (pdftron.PDF.PDFDoc source = new pdftron.PDF.PDFDoc(request.pdfFileName))
                {
                    source.InitSecurityHandler();

                    int totalPages = source.GetPageCount();
                    if (request.pageNumber > totalPages)
                    {
                        pdfResponse.message = $"Page number {request.pageNumber} is out of range. The document has {totalPages} page(s).";
                        return pdfResponse;
                    }

                    // PDFTron uses 1-based page numbering.
                    using (pdftron.PDF.PDFDoc output = new pdftron.PDF.PDFDoc())
                    {
                        pdftron.PDF.Page page = source.GetPage(request.pageNumber);
                        // On the new, empty document GetPageCount() is 0, so the iterator points
                        // at position 1 and PageInsert adds the copied page as the document's only
                        // page.
                        pdftron.PDF.PageIterator pageIterator = output.GetPageIterator(output.GetPageCount() + 1);
                        output.PageInsert(pageIterator, page);
                        output.Save(request.outputFileName, pdftron.SDF.SDFDoc.SaveOptions.e_linearized);
                    }

                    pdfResponse.result = File.Exists(request.outputFileName)
                        ? CCResult.OK : CCResult.Error;

                    if (pdfResponse.result == CCResult.Error)
                    {
                        pdfResponse.message = "Failed to create the output PDF file.";
                    }
                }
            }
            catch (Exception ex)
            {
                pdfResponse.message = ex.Message;
            }

            return pdfResponse;
        }

        public PDFUtilResponse IsMultiPagePDF(PDFUtilRequest request)

        {
            PDFUtilResponse pdfResponse = new PDFUtilResponse
            {
                result = CCResult.Error
            };

            try
            {
                if (!File.Exists(request.pdfFileName))
                {
                    pdfResponse.message = "PDF file not found.";
                    return pdfResponse;
                }

                using (pdftron.PDF.PDFDoc doc = new pdftron.PDF.PDFDoc(request.pdfFileName))
                {
                    doc.InitSecurityHandler();

                    int pageCount = doc.GetPageCount();
                    // A readable document is OK whatever its page count, and the answer travels as
                    // the text "true" or "false" in message: 1 page gives "false", 2 give "true".
                    // On failure message holds the error text instead, so callers read result
                    // first.
                    pdfResponse.result = CCResult.OK;
                    pdfResponse.message = pageCount > 1 ? "true" : "false";
                }
            }
            catch (Exception ex)
            {
                pdfResponse.message = ex.Message;
            }

            return pdfResponse;
        }

        public PDFLinkResults GetPDFAutoLinks(PDFUtilRequest request)

        {
            PdfLinkInspectorClass pdfInspector = new PdfLinkInspectorClass();
            // dpi is reused as the raster DPI that sizes pages for link rectangles. A tag of 1
            // selects inspect-only mode, in which the inspector returns after the first link with
            // a resolved target page; any other tag scans every page.
            return pdfInspector.GetPDFAnnotationLinks(request.pdfFileName, (long)request.dpi, (request.tag == 1 ? true : false));
        }
    }
}
