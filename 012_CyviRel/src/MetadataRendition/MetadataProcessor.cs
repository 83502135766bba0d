using System;
using System.Xml;
using System.Xml.XPath;
using System.Xml.Xsl;
using System.IO;
using System.Runtime.InteropServices;
using System.Security.Principal;
using System.Reflection;

namespace CyviRel.MetadataRendition
{
    /// <summary>
    /// Implements a service that run as a remote object
    /// and which creates PDF's from the metadata.
    /// </summary>
    [Serializable]
    public class MetadataProcessor : MarshalByRefObject, IPdfGenerator
    {
        /// <summary>
        /// Whether the license file has been loaded.
        /// </summary>
        private bool licenseLoaded;

        [DllImportAttribute("advapi32.dll", EntryPoint = "ImpersonateAnonymousToken", ExactSpelling = true, CharSet = CharSet.Auto, SetLastError = true)]
        private static extern bool ImpersonateAnonymousToken(IntPtr handle);

        [DllImportAttribute("advapi32.dll", EntryPoint = "RevertToSelf", ExactSpelling = true, CharSet = CharSet.Auto)]
        private static extern bool RevertToSelf();

        [DllImportAttribute("kernel32.dll", EntryPoint = "GetCurrentThread", ExactSpelling = true, CharSet = CharSet.Auto)]
        private static extern IntPtr GetCurrentThread();

        [DllImportAttribute("kernel32.dll", EntryPoint = "GetLastError")]
        private static extern uint GetLastError();

        /// <summary>
        /// Lock for license loading.
        /// </summary>
        private readonly object licenseLock = new object();

        /// <summary>
        /// <see cref="MetadataProcessor"/> constructor.
        /// </summary>
        public MetadataProcessor()
        {

        }

        /// <summary>
        /// Loads the license file.
        /// </summary>
        private void LoadLicense()
        {
            lock (this.licenseLock)
            {
                if (!this.licenseLoaded)
                {
                    Assembly assembly = System.Reflection.Assembly.GetExecutingAssembly();
                    assembly.GetManifestResourceNames();
                    string resourceName = (typeof(MetadataProcessor).Namespace ?? string.Empty) + ".Aspose.Total.lic";
                    new Aspose.Pdf.License().SetLicense(assembly.GetManifestResourceStream(resourceName));
                    this.licenseLoaded = true;
                }
            }
        }

        /// <summary>
        /// Resolves version mismatches of Aspose.Pdf due to a manifest mismatch.
        /// (See https://docs.microsoft.com/en-us/dotnet/api/system.resolveeventhandler)
        /// </summary>
        /// <param name="sender">Sender.</param>
        /// <param name="args">Arguments.</param>
        /// <returns><see cref="Assembly"/>.</returns>
        private Assembly CurrentDomainAssemblyResolve(object sender, ResolveEventArgs args)
        {
            string[] nameParts = args.Name.Split(new char[] { ',' });
            if (string.Compare(nameParts[0], "Aspose.Pdf", true) == 0)
            {
                return Assembly.LoadFrom(Path.GetDirectoryName(Assembly.GetExecutingAssembly().Location) + "\\Compatibility\\" + nameParts[0].Trim() + ".dll");
            }
            return Assembly.Load(args.Name);
        }

        /// <summary>
        /// Used by the client to ping the server.
        /// </summary>
        /// <returns>The current seconds based on the server time.</returns>
        public int Ping()
        {
            return DateTime.Now.Second;
        }

        /// <summary>
        /// Transforms an Xml file to a PDF file.
        /// </summary>
        /// <param name="xmlFilePath">Input Xml file.</param>
        /// <param name="xsltFilePath">Input XSLT file.</param>
        /// <param name="pdfFilePath">Output PDF file.</param>
        /// <returns>Whether the generation succeeded.</returns>
        public bool XmlToPdf(string xmlFilePath, string xsltFilePath, string pdfFilePath)
        {
            //create the document
            this.LoadLicense();
            XmlDocument xmlDocument = new XmlDocument();
            XmlDocument xsltDocument = new XmlDocument();
            xmlDocument.XmlResolver = null;
            xsltDocument.XmlResolver = null;
            xmlDocument.Load(xmlFilePath);
            xsltDocument.Load(xsltFilePath);

            XmlNamespaceManager namespaceManager = new XmlNamespaceManager(xsltDocument.NameTable);
            namespaceManager.AddNamespace("msxsl", "urn:schemas-microsoft-com:xslt");
            if (xsltDocument.SelectSingleNode("//msxsl:script", namespaceManager) == null)
            {
                //Create a PDF rendition of the data
                Aspose.Pdf.Generator.Pdf pdfGenerator = new Aspose.Pdf.Generator.Pdf();
                MemoryStream xmlStream = new MemoryStream();
                MemoryStream xsltStream = new MemoryStream();
                xmlDocument.Save(xmlStream);
                xsltDocument.Save(xsltStream);
                xmlStream.Seek(0, SeekOrigin.Begin);
                xsltStream.Seek(0, SeekOrigin.Begin);
                pdfGenerator.BindXML(xmlStream, xsltStream);
                pdfGenerator.Save(pdfFilePath);
                return true;
            }
            try
            {
                XPathNavigator xsltNavigator = xsltDocument.CreateNavigator();
                XPathNavigator xmlNavigator = xmlDocument.CreateNavigator();
                MemoryStream output = new MemoryStream();
                XslCompiledTransform transform = new XslCompiledTransform();
                XsltSettings settings = new XsltSettings(true, true);
                transform.Load(xsltNavigator, settings, null);

                // Apply AnonymousToken impersonation to the current thread before the transformation
                if (false == ImpersonateAnonymousToken(GetCurrentThread()))
                {
                    uint nError = GetLastError();

                    // ImpersonateAnonymousToken failed
                    throw new Exception(string.Format("Resources.TextResources.PDFXsltImpersonationFailed: {0}", nError));
                }

                transform.Transform(xmlNavigator, null, output);
                output.Seek(0, SeekOrigin.Begin);
                RevertToSelf();

                Aspose.Pdf.Generator.Pdf pdfGenerator = new Aspose.Pdf.Generator.Pdf();
                pdfGenerator.BindXML(output, null);
                pdfGenerator.Save(pdfFilePath);
                return true;
            }
            finally
            {
                // In case something fails, RevertToSelf current thread impersonation if active
                if (WindowsIdentity.GetCurrent().IsAnonymous)
                {
                    RevertToSelf();
                }
            }
        }
    }
}
