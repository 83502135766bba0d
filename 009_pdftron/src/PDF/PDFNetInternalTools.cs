namespace pdftron.PDF
{
    /// <summary>
    /// A collection of tools primarily to be used by internal test scripts.
    /// </summary>
    public sealed class PDFNetInternalTools
    {
    }
}
