// Stand-in for Aspose.Pdf's Document, over PDFsharp 6.2.4 (pages, actions, encryption, saving), PdfPig 0.1.16 (reading text) and Debian's qpdf (decrypting, linearizing): the members 011 calls.
using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using Aspose.Pdf.Annotations;
using Aspose.Pdf.Facades;
using PdfSharp.Pdf;
using PdfSharp.Pdf.IO;
using PigDocument = UglyToad.PdfPig.PdfDocument;

namespace Aspose.Pdf
{
    public enum CryptoAlgorithm
    {
        AESx256
    }

    public partial class Document : IDisposable
    {
        internal PdfSharp.Pdf.PdfDocument Pdf;
        PigDocument _pig;
        GoToAction _openAction;
        bool _linearize;

        public Document()
        {
            SystemFontResolver.Register();
            Pdf = new PdfSharp.Pdf.PdfDocument();
            Pages = new PageCollection(this);
        }

        public Document(string path) : this(File.ReadAllBytes(path))
        {
        }

        /// <summary>
        /// Reads the stream from its start and leaves it open.
        /// </summary>
        public Document(Stream stream) : this(ReadAll(stream))
        {
        }

        Document(byte[] bytes)
        {
            SystemFontResolver.Register();
            Pdf = OpenPdf(bytes);
            Pages = new PageCollection(this);
        }

        public PageCollection Pages { get; private set; }

        /// <summary>
        /// Version such as "1.4".
        /// </summary>
        public string Version
        {
            get { return (Pdf.Version / 10) + "." + (Pdf.Version % 10); }
        }

        public bool IsXrefGapsAllowed { get; set; }

        public GoToAction OpenAction
        {
            get { return _openAction; }
            set
            {
                _openAction = value;
                Pdf.Internals.Catalog.Elements["/OpenAction"] = value.ToDestination(Pdf);
            }
        }

        /// <summary>
        /// A PDF/A file names its part in the XMP metadata of the catalog.
        /// </summary>
        public bool IsPdfaCompliant
        {
            get
            {
                var metadata = Pdf.Internals.Catalog.Elements.GetDictionary("/Metadata");
                return metadata != null && metadata.Stream != null &&
                       System.Text.Encoding.UTF8.GetString(metadata.Stream.UnfilteredValue).Contains("pdfaid:part");
            }
        }

        public void RemovePdfaCompliance()
        {
            Pdf.Internals.Catalog.Elements.Remove("/Metadata");
            Pdf.Internals.Catalog.Elements.Remove("/OutputIntents");
        }

        /// <summary>
        /// Compresses the content streams; Save then writes the file linearized (through qpdf).
        /// </summary>
        public void Optimize()
        {
            Pdf.Options.NoCompression = false;
            Pdf.Options.CompressContentStreams = true;
            _linearize = true;
        }

        /// <summary>
        /// AES-256; AllowScreenReaders is not written: PDFsharp sets that right (bit 10 of /P) in
        /// every file it encrypts, as PDF 2.0 requires for AES-256.
        /// </summary>
        public void Encrypt(string userPassword, string ownerPassword, DocumentPrivilege privileges, CryptoAlgorithm cryptoAlgorithm, bool usePdf20)
        {
            SetEncryption(Pdf, userPassword, ownerPassword, privileges.AllowAssembly, privileges.AllowCopy,
                privileges.AllowPrint || privileges.AllowDegradedPrinting, privileges.AllowPrint, privileges.AllowFillIn,
                privileges.AllowModifyAnnotations, privileges.AllowModifyContents);
        }

        static void SetEncryption(PdfSharp.Pdf.PdfDocument pdf, string userPassword, string ownerPassword, bool assemble, bool copy,
            bool print, bool fullQualityPrint, bool fillIn, bool annotations, bool modify)
        {
            var settings = pdf.SecuritySettings;
            pdf.SecurityHandler.SetEncryptionToV5();
            settings.UserPassword = userPassword;
            settings.OwnerPassword = ownerPassword;
            settings.PermitAssembleDocument = assemble;
            settings.PermitExtractContent = copy;
            settings.PermitPrint = print;
            settings.PermitFullQualityPrint = fullQualityPrint;
            settings.PermitFormsFill = fillIn;
            settings.PermitAnnotations = annotations;
            settings.PermitModifyDocument = modify;
        }

        public void Decrypt()
        {
            Pdf.SecurityHandler.SetEncryptionToNoneAndResetPasswords();
        }

        public void Save(string path)
        {
            using (var file = File.Create(path))
                Save(file);
        }

        /// <summary>
        /// Writes the document, linearized after Optimize; it is then read back in, so that it
        /// stays usable after saving.
        /// </summary>
        public void Save(Stream stream)
        {
            var bytes = _linearize ? Qpdf("--linearize", ToBytes()) : ToBytes();
            stream.Write(bytes, 0, bytes.Length);
        }

        public void Dispose()
        {
            Pdf = null;
            _pig = null;
        }

        /// <summary>
        /// The saved bytes; the PDFsharp document is reopened from them.
        /// </summary>
        internal byte[] ToBytes()
        {
            foreach (var page in Pages.ToList())
                page.RenderParagraphs();

            byte[] bytes;
            using (var ms = new MemoryStream())
            {
                Pdf.Save(ms, false);
                bytes = ms.ToArray();
            }
            Pdf = OpenPdf(bytes);
            _pig = null;
            return bytes;
        }

        /// <summary>
        /// The document as PdfPig reads it, for text; made again after a change.
        /// </summary>
        internal PigDocument Pig
        {
            get
            {
                if (_pig == null)
                    _pig = PigDocument.Open(ToBytes());
                return _pig;
            }
        }

        internal void Changed()
        {
            _pig = null;
        }

        /// <summary>
        /// An encrypted file whose user password is empty opens without its owner password: it is
        /// read as qpdf decrypts it, and encrypted again on save (AES-256, empty user password, a new
        /// owner password) with the rights it had. A file that needs a password to open is refused.
        /// </summary>
        static PdfSharp.Pdf.PdfDocument OpenPdf(byte[] bytes)
        {
            var pdf = PdfReader.Open(new MemoryStream(bytes), PdfDocumentOpenMode.Modify, args => args.Abort = true);
            if (pdf != null)
                return pdf;
            var locked = PdfReader.Open(new MemoryStream(bytes), PdfDocumentOpenMode.Import, args => args.Abort = true);
            if (locked == null)
                throw new InvalidOperationException("The PDF is protected by a user password; it cannot be opened without it.");
            pdf = PdfReader.Open(new MemoryStream(Qpdf("--decrypt", bytes)), PdfDocumentOpenMode.Modify);
            var s = locked.SecuritySettings;
            SetEncryption(pdf, "", Guid.NewGuid().ToString("N"), s.PermitAssembleDocument, s.PermitExtractContent, s.PermitPrint,
                s.PermitFullQualityPrint, s.PermitFormsFill, s.PermitAnnotations, s.PermitModifyDocument);
            return pdf;
        }

        /// <summary>
        /// Runs Debian's qpdf with the option on the bytes and gives the file it writes.
        /// </summary>
        static byte[] Qpdf(string option, byte[] bytes)
        {
            string source = Path.GetTempFileName(), target = source + ".pdf";
            try
            {
                File.WriteAllBytes(source, bytes);
                var info = new ProcessStartInfo("qpdf", option + " \"" + source + "\" \"" + target + "\"")
                {
                    UseShellExecute = false,
                    RedirectStandardError = true,
                    CreateNoWindow = true
                };
                using (var p = Process.Start(info))
                {
                    string err = p.StandardError.ReadToEnd();
                    p.WaitForExit();
                    // qpdf exits 3 when it succeeded with warnings.
                    if (p.ExitCode != 0 && p.ExitCode != 3)
                        throw new InvalidOperationException("qpdf failed: " + err);
                }
                return File.ReadAllBytes(target);
            }
            finally
            {
                File.Delete(source);
                File.Delete(target);
            }
        }

        static byte[] ReadAll(Stream stream)
        {
            if (stream.CanSeek)
                stream.Seek(0, SeekOrigin.Begin);
            using (var ms = new MemoryStream())
            {
                stream.CopyTo(ms);
                return ms.ToArray();
            }
        }
    }
}
