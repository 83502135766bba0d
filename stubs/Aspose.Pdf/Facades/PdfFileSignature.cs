// Stand-in for Aspose.Pdf's PdfFileSignature, signing with PDFsharp 6.2.4's signature handler: the members 011 calls.
using System;
using System.IO;
using Aspose.Pdf.Forms;
using PdfSharp.Drawing;
using PdfSharp.Pdf.Signatures;

namespace Aspose.Pdf.Facades
{
    public class PdfFileSignature : IDisposable
    {
        Document _doc;

        public void BindPdf(Stream stream)
        {
            _doc = new Document(stream);
        }

        /// <summary>
        /// Adds the signature field on the page (1-based); the rectangle is its appearance, empty for none.
        /// </summary>
        public void Sign(int page, bool visible, System.Drawing.Rectangle rect, Signature signature)
        {
            var options = new DigitalSignatureOptions
            {
                Reason = signature.Reason,
                Location = signature.Location,
                PageIndex = page - 1,
                Rectangle = visible ? new XRect(rect.X, rect.Y, rect.Width, rect.Height) : new XRect()
            };
            DigitalSignatureHandler.ForDocument(_doc.Pdf, signature.Signer, options);
        }

        /// <summary>
        /// Writes the signed document; the signature is computed while it is written.
        /// </summary>
        public void Save(Stream output)
        {
            _doc.Pdf.Save(output, false);
        }

        public void Dispose()
        {
            _doc = null;
        }
    }
}
