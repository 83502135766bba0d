/*
 * Declares the platform web-service operations that COM clients can call. These cover finding a
 * parent ID, uploading output files, querying file status, downloading non-CAD files, attaching to
 * an inspection project, reserving, and resolving a 3DDrive path. The connector parameters are
 * marshaled as IDispatch, so callers pass a late-bound COM object.
 */
using System.Runtime.InteropServices;

namespace WebService3DX
{
    [ComVisible(true)]
    public interface IPlatformWSCalls
    {
        string GetParentPhysicalId( string fileName, 
                                     string FilePath,
                                     [MarshalAs(UnmanagedType.IDispatch)]object iEConnector);
    
        /// <summary>
        /// Takes the source and target physical IDs, revision details, space URL, collaborative
        /// space and tenant, and returns a string result.
        /// </summary>
        string UploadOutputFilesToPlatformAsync( string sourceFilePhID, string filePathToUpload, 
                                string filePhysID, bool isNewRevision, string revision, string revisionComment, 
                                string spaceURL, string currSelectedCollabSpace, string tenant, bool blExport);

        /// <summary>
        /// Returns the status record defined by WebServiceFileInfo, covering lock, revision, access
        /// and server-existence details.
        /// </summary>
        WebServiceFileInfo GetWebDocumentFileInfo(string fileName,
                                                  string directory,
                                                  string PhysId, 
                                                  string spaceURL,
                                                  string currSelectedCollabSpace);

        string DownloadNonCadFilesFromPlatformAsync(string fileName,
                                                string physId,
                                                string cacheDir, 
                                                string spaceURL, 
                                                [MarshalAs(UnmanagedType.IDispatch)] object iEConnector);

        void attachToInspectionProject(
                                    string sourceFilePhID, string PhysId, 
                                    string filePathToUpload, 
                                    string spaceURL,
                                    string tenant, string currSelectedCollabSpace, bool blExport);

        /// <summary>
        /// The reserve flag picks between reserving and releasing the document.
        /// </summary>
        void setReserve( string PhysId, string spaceURL,
                       [MarshalAs(UnmanagedType.IDispatch)] object iEConnector,
                       bool reserve); 

        string Get3DDrivePathFromId(string physId, string tenant);
    }
}
