// Stand-in for Aspose.Pdf's Document, over PDFsharp 6.2.4 (pages, actions, encryption, saving) and PdfPig 0.1.16 (reading text): the members 011 calls.
using System;
using System.Collections.Generic;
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
        /// <summary>
        /// Owner passwords this process encrypted with, so that the documents it wrote can be opened
        /// again for changes (PDFsharp asks the owner password for that).
        /// </summary>
        static readonly List<string> OwnerPasswords = new List<string>();

        internal PdfSharp.Pdf.PdfDocument Pdf;
        PigDocument _pig;
        GoToAction _openAction;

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
        /// Stand-in: PDFsharp cannot linearize, so this only compresses the content streams.
        /// </summary>
        public void Optimize()
        {
            Pdf.Options.NoCompression = false;
            Pdf.Options.CompressContentStreams = true;
        }

        public void Encrypt(string userPassword, string ownerPassword, DocumentPrivilege privileges, CryptoAlgorithm cryptoAlgorithm, bool usePdf20)
        {
            SetEncryption(Pdf, userPassword, ownerPassword, privileges.AllowAssembly, privileges.AllowCopy,
                privileges.AllowPrint || privileges.AllowDegradedPrinting, privileges.AllowPrint, privileges.AllowFillIn,
                privileges.AllowModifyAnnotations, privileges.AllowModifyContents);
            lock (OwnerPasswords)
                if (!OwnerPasswords.Contains(ownerPassword))
                    OwnerPasswords.Add(ownerPassword);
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
        /// Writes the document; it is then read back in, so that it stays usable after saving.
        /// </summary>
        public void Save(Stream stream)
        {
            var bytes = ToBytes();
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
        /// An encrypted file is opened with an owner password that this process encrypted with; it
        /// is encrypted again on save (AES-256, empty user password), with the rights it had.
        /// </summary>
        static PdfSharp.Pdf.PdfDocument OpenPdf(byte[] bytes)
        {
            int tried = 0;
            string password = null;
            var pdf = PdfReader.Open(new MemoryStream(bytes), PdfDocumentOpenMode.Modify, args =>
            {
                lock (OwnerPasswords)
                {
                    if (tried < OwnerPasswords.Count)
                        password = args.Password = OwnerPasswords[tried++];
                    else
                        args.Abort = true;
                }
            });
            if (password != null)
            {
                var s = pdf.SecuritySettings;
                SetEncryption(pdf, "", password, s.PermitAssembleDocument, s.PermitExtractContent, s.PermitPrint,
                    s.PermitFullQualityPrint, s.PermitFormsFill, s.PermitAnnotations, s.PermitModifyDocument);
            }
            return pdf;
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
