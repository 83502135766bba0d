namespace CyviRel.MetadataRendition
{
    /// <summary>
    /// Interface for connecting to the Metadata Rendition service.
    /// </summary>
    public interface IPdfGenerator
    {
        /// <summary>
        /// Transforms an Xml file to a PDF file using the prescribed XSLT.
        /// </summary>
        /// <param name="xmlFilePath">Input Xml file.</param>
        /// <param name="xsltFilePath">Input XSL file.</param>
        /// <param name="pdfFilePath">Output PDF file.</param>
        /// <returns>Whether the generation was successful.</returns>
        bool XmlToPdf(string xmlFilePath, string xsltFilePath, string pdfFilePath);

        /// <summary>
        /// Ping service to check whether it's available.
        /// </summary>
        /// <returns>Current seconds in the server time.</returns>
        int Ping();
    }
}
