// Stand-in for the PDF engine's entry points (PDFNet) and its exception type: the engine is not to be
// had here; the key is kept as given, nothing checks or grants a licence.
using System;

namespace pdftron
{
    public static class PDFNet
    {
        public enum CMSType { e_lcms, e_icm, e_no_cms }

        internal static string LicenseKey;
        internal static CMSType ColorManagement = CMSType.e_lcms;

        public static void Initialize(string license_key) { LicenseKey = license_key; }

        public static void Initialize() { Initialize(null); }

        public static void Terminate() { LicenseKey = null; }

        public static void SetColorManagement(CMSType t) { ColorManagement = t; }
    }
}

namespace pdftron.Common
{
    public class PDFNetException : Exception
    {
        public PDFNetException(string message) : base(message) { }

        public PDFNetException(string message, Exception inner) : base(message, inner) { }
    }
}
