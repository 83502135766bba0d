// Stand-in for Aspose.Pdf's DocumentPrivilege: the rights a PDF is encrypted with.
namespace Aspose.Pdf.Facades
{
    public class DocumentPrivilege
    {
        DocumentPrivilege(bool allow)
        {
            AllowAssembly = AllowCopy = AllowDegradedPrinting = AllowFillIn = allow;
            AllowModifyAnnotations = AllowModifyContents = AllowPrint = AllowScreenReaders = allow;
        }

        /// <summary>
        /// No rights; set the ones to grant.
        /// </summary>
        public static DocumentPrivilege ForbidAll
        {
            get { return new DocumentPrivilege(false); }
        }

        public bool AllowAssembly { get; set; }
        public bool AllowCopy { get; set; }
        public bool AllowDegradedPrinting { get; set; }
        public bool AllowFillIn { get; set; }
        public bool AllowModifyAnnotations { get; set; }
        public bool AllowModifyContents { get; set; }
        public bool AllowPrint { get; set; }
        public bool AllowScreenReaders { get; set; }
    }
}
