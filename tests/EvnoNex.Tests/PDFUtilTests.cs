/*
 * Runs PDFUtil's raster, page extraction, page count and link jobs on the three-page sample PDF.
 * Each test gets a new temp folder with the sample written into it and a PDFUtil initialised with
 * a key, and Dispose deletes the folder. Failures come back in the response as CCResult.Error with
 * a message instead of being thrown. Link geometry is checked both in pixels and as fractions of
 * the page size.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Text;
using Xunit;

namespace EvnoNex.Tests
{
    /// <summary>The PDF jobs of PDFUtil as a COM caller runs them, on the PDF that SamplePdf writes.</summary>
    public class PDFUtilTests : IDisposable
    {
        /// <summary>
        /// A GUID for each test instance keeps separate tests from sharing files.
        /// </summary>
        readonly string dir = Path.Combine(Path.GetTempPath(), "evnonex-" + Guid.NewGuid().ToString("N"));
        readonly string pdf;
        readonly PDFUtil util = new PDFUtil();

        public PDFUtilTests()
        {
            Directory.CreateDirectory(dir);
            pdf = Path.Combine(dir, "sample.pdf");
            SamplePdf.Write(pdf);
            util.Initialize("caller-key");
        }

        public void Dispose() => Directory.Delete(dir, true);

        /// <summary>
        /// Builds a request on the sample, placing output names in the temp folder. By default it
        /// asks for page 1 at 72 dpi and quality 80.
        /// </summary>
        PDFUtilRequest Request(int page = 1, string output = null, string type = null, int dpi = 72, int quality = 80, int tag = 0)
            => new PDFUtilRequest { pdfFileName = pdf, outputFileName = output == null ? null : Path.Combine(dir, output), fileType = type, pageNumber = page, dpi = dpi, quality = quality, tag = tag };

        [Fact]
        public void PDFToRaster_RendersTheTurnedPageAtTheDpi()
        {
            // Page 2 is Letter size, 612 x 792 pt = 8.5 x 11 in, which is 850 x 1100 px at 100
            // dpi, so the turned image is 1100 x 850.
            PDFUtilResponse r = util.PDFToRaster(Request(page: 2, output: "p2.jpg", type: "JPEG", dpi: 100));

            Assert.Equal(CCResult.OK, r.result);
            using (var image = Image.FromFile(Path.Combine(dir, "p2.jpg")))
                Assert.Equal(new Size(1100, 850), image.Size);
        }

        [Fact]
        public void PDFToRaster_AnswersErrorsWithTheirMessage()
        {
            // Page 4 is past the third and last page, and quality 5 is below the allowed 10.
            Assert.Equal("Invalid page", util.PDFToRaster(Request(page: 4, output: "p4.png", type: "PNG")).message);
            Assert.Equal("Quality must be between 10 and 100.", util.PDFToRaster(Request(output: "p1.png", type: "PNG", quality: 5)).message);
            PDFUtilResponse missing = util.PDFToRaster(new PDFUtilRequest { pdfFileName = Path.Combine(dir, "none.pdf"), quality = 80 });
            Assert.Equal(CCResult.Error, missing.result);
            Assert.Equal("PDF file not found.", missing.message);
        }

        [Fact]
        public void ExtractPageAsPDF_WritesOneLinearizedPage()
        {
            PDFUtilResponse r = util.ExtractPageAsPDF(Request(page: 2, output: "page2.pdf"));

            Assert.Equal(CCResult.OK, r.result);
            string output = Path.Combine(dir, "page2.pdf");
            // A linearized file names /Linearized in its first object, so the first 1024 bytes are
            // enough to find it.
            Assert.Contains("/Linearized", Encoding.ASCII.GetString(File.ReadAllBytes(output).Take(1024).ToArray()));
            using (var doc = new pdftron.PDF.PDFDoc(output))
            {
                Assert.Equal(1, doc.GetPageCount());
                // The extracted page keeps page 2's 90° rotation, and the one-page result is
                // reported as not multi-page.
                Assert.Equal(pdftron.PDF.Page.Rotate.e_90, doc.GetPage(1).GetRotation());
            }
            Assert.Equal("false", util.IsMultiPagePDF(new PDFUtilRequest { pdfFileName = output }).message);
        }

        [Fact]
        public void ExtractPageAsPDF_RefusesAPageBeyondTheEnd()
        {
            PDFUtilResponse r = util.ExtractPageAsPDF(Request(page: 4, output: "page4.pdf"));

            Assert.Equal(CCResult.Error, r.result);
            Assert.Equal("Page number 4 is out of range. The document has 3 page(s).", r.message);
        }

        [Fact]
        public void IsMultiPagePDF_AnswersTrueForThreePages()
        {
            PDFUtilResponse r = util.IsMultiPagePDF(Request());

            Assert.Equal(CCResult.OK, r.result);
            Assert.Equal("true", r.message);
        }

        [Fact]
        public void GetPDFAutoLinks_ReportsGoToLinkWithFitRRegionAndTargetLabel()
        {
            PDFLinkResults r = util.GetPDFAutoLinks(Request());

            Assert.Equal(CCResult.OK, r.result);
            // The 10 pt link is under 30 px at 72 dpi and is skipped; the hidden one on page 3 is kept.
            Assert.Equal(new[] { "1>3", "1>2", "2>1", "3>1" }, r.linksResults.Select(l => l.pageNumber + ">" + l.targetPageNumber));
            LinkResult goTo = r.linksResults[0];
            // The first link is the GoTo to page 3, so its label is that page's "A-5" and it names
            // no other file.
            Assert.Equal("A-5", goTo.targetPageName);
            Assert.Null(goTo.targetPDFFile);
            // At 72 dpi one point is one pixel, and y runs downward from the top. The link rect
            // 100,600,300,700 on a 792 pt page therefore gets top 792 - 700 = 92 and bottom 792 -
            // 600 = 192.
            AssertRect(goTo.linkRect, 100, 92, 300, 192);
            // The same rect expressed as fractions of the 612 x 792 page.
            AssertRect(goTo.linkPercents, 100 / 612.0, 92 / 792.0, 300 / 612.0, 192 / 792.0);
            // The FitR target 50,50,250,150 on page 3 flips the same way, to top 642 and bottom
            // 742, and is then divided by the page size.
            AssertRect(goTo.targetRectNorm, 50 / 612.0, 642 / 792.0, 250 / 612.0, 742 / 792.0);
        }

        [Fact]
        public void GetPDFAutoLinks_ReadsRemoteFileAndPageOfGoToR()
        {
            LinkResult goToR = util.GetPDFAutoLinks(Request()).linksResults[1];

            Assert.Equal("other.pdf", goToR.targetPDFFile);
            // The /D array holds page index 1, which is reported as page 2.
            Assert.Equal(2, goToR.targetPageNumber);
            // The label comes from this document's labels for that page number.
            Assert.Equal("ii", goToR.targetPageName);
            // A /Fit destination gives no region, so all four edges are 0.
            AssertRect(goToR.targetRectNorm, 0, 0, 0, 0);
        }

        [Fact]
        public void GetPDFAutoLinks_MeasuresLinksOnATurnedPageInItsVisualSpace()
        {
            // Page 2 is turned 90°: its raster is 792 x 612 and the link in the unturned top-left corner
            // shows at the top right; its named destination is the top-left quarter of page 1.
            LinkResult named = util.GetPDFAutoLinks(Request()).linksResults[2];

            // The link 0,692,100,792 sits in the unturned page's top-left corner, and after
            // turning it covers x 692 to 792 of the 792 px width and y 0 to 100.
            AssertRect(named.linkRect, 692, 0, 792, 100);
            // The destination FitR 0,392,306,792 on page 1 gives left 0, top (792 - 792) / 792 =
            // 0, right 306 / 612 = 0.5 and bottom (792 - 392) / 792 = 400 / 792.
            AssertRect(named.targetRectNorm, 0, 0, 0.5, 400 / 792.0);
        }

        [Fact]
        public void GetPDFAutoLinks_InspectOnlyStopsAtTheFirstLinkAndErrorsCarryTheMessage()
        {
            // Tag 1 asks for inspection only, so a single link comes back.
            Assert.Single(util.GetPDFAutoLinks(Request(tag: 1)).linksResults);

            PDFLinkResults missing = util.GetPDFAutoLinks(new PDFUtilRequest { pdfFileName = Path.Combine(dir, "none.pdf"), dpi = 72 });
            Assert.Equal(CCResult.Error, missing.result);
            // The error message names the missing file.
            Assert.Contains("none.pdf", missing.message);
        }

        /// <summary>
        /// Compares each edge to three decimal places, so fractions such as 92 / 792 need not match
        /// exactly.
        /// </summary>
        static void AssertRect(VisualRect r, double left, double top, double right, double bottom)
        {
            Assert.Equal(left, r.Left, 3);
            Assert.Equal(top, r.Top, 3);
            Assert.Equal(right, r.Right, 3);
            Assert.Equal(bottom, r.Bottom, 3);
        }
    }
}
