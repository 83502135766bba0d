// Stand-in for Aspose.Pdf's format conversion: a plain version change. No served package converts to PDF/A or PDF/X, so those targets only get their base version and the file is not made compliant.
using System.IO;

namespace Aspose.Pdf
{
    public enum PdfFormat
    {
        v_1_4,
        v_1_5,
        v_1_6,
        v_1_7,
        PDF_A_1A,
        PDF_A_1B,
        PDF_A_2A,
        PDF_A_2B,
        PDF_A_2U,
        PDF_A_3A,
        PDF_A_3B,
        PDF_A_3U,
        PDF_X_1A,
        PDF_X_3
    }

    public enum ConvertErrorAction
    {
        Delete
    }

    public partial class Document
    {
        /// <summary>
        /// Sets the version of the format (PDF/A-1 and PDF/X: 1.4, PDF/A-2 and 3: 1.7); the log
        /// stream stays empty.
        /// </summary>
        public bool Convert(Stream outputLogStream, PdfFormat format, ConvertErrorAction action)
        {
            switch (format)
            {
                case PdfFormat.v_1_5: Pdf.Version = 15; break;
                case PdfFormat.v_1_6: Pdf.Version = 16; break;
                case PdfFormat.v_1_4:
                case PdfFormat.PDF_A_1A:
                case PdfFormat.PDF_A_1B:
                case PdfFormat.PDF_X_1A:
                case PdfFormat.PDF_X_3: Pdf.Version = 14; break;
                default: Pdf.Version = 17; break;
            }
            return true;
        }
    }
}
