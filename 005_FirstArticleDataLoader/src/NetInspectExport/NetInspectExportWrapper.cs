/*
 * Declares a COM-visible contract for sending an FAI report, given as XML, to the NetInspect API
 * along with credentials, company, files to upload, base URLs and app keys, and for reading or
 * resetting a report number and opening report links. Callers choose publish, append or replace,
 * and the last two also name the target report by faiNumber.
 */
namespace NetInspectExport
{
    /// <summary>
    /// The fixed Guid keeps the interface identity stable for COM clients, so changing it breaks
    /// clients built against the old one.
    /// </summary>
    [System.Runtime.InteropServices.ComVisible(true)]
    [System.Runtime.InteropServices.Guid("3542A573-661E-48C0-ADF7-9519FE5106E8")]
    public interface NetInspectExportWrapper
    {
        
        // Publish results via NetInspect API...
        string PublishFaiReport(
            string netInspectXml,
            string username,
            string password,
            string company,
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)] ref string[] filesToUpload,
            string netInspectApiBaseUrl,
            string netInspectWebBaseUrl,
            string appId,
            string apiSecretKey,
            string tokenValue = "");

        /// <summary>
        /// Same argument order as PublishFaiReport except that faiNumber is inserted before appId,
        /// so positional COM callers must pass it there.
        /// </summary>
        string AppendFaiReport(
            string netInspectXml,
            string username,
            string password,
            string company,
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)] ref string[] filesToUpload,
            string netInspectApiBaseUrl,
            string netInspectWebBaseUrl,
            string faiNumber,
            string appId,
            string apiSecretKey,
            string tokenValue = "");

        string ReplaceFaiReport(
            string netInspectXml,
            string username,
            string password,
            string company,
            [System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.SafeArray, SafeArraySubType=System.Runtime.InteropServices.VarEnum.VT_BSTR)] ref string[] filesToUpload,
            string netInspectApiBaseUrl,
            string netInspectWebBaseUrl,
            string faiNumber,
            string appId,
            string apiSecretKey,
            string tokenValue = "");

        
        string GetFAIReportNumber();
        void ResetControllerFaiNumber();

        // Opens specific FAI report link...
        void OpenFAIReportLink(string fainumber);
        
        /// <summary>
        /// Takes no report number, unlike OpenFAIReportLink.
        /// </summary>
        void OpenFAIReportLink2();
    }
}
