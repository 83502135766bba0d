/*
 * Declares the COM-visible contracts for a connector: one service interface with login, session
 * and settings calls, file reservation, two-step checkout, checkin, a path cache keyed by a phID,
 * and methods that return script strings, plus two property-only interfaces that carry login and
 * per-file results. Checkout passes the FileCheckoutInfo produced by CheckoutExpand into
 * CheckoutDownload.
 */
using System.Runtime.InteropServices;
using System.Web.Script.Serialization;


namespace _3DExperience
{
    /// <summary>
    /// A dual interface serves both late-bound IDispatch callers and early-bound vtable callers, so
    /// reordering, inserting or removing members shifts vtable slots and breaks already compiled
    /// clients.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]  //Instead of using ClassInterfaceAttribute.
    public interface IInspectionPowerByConnector
    {
        LoginResponseInfo Init(int port, string logTargetDir, string serverURL, string platformID);
        bool Reserve(string fileName, string dirName);
        bool UnReserve(string fileName, string dirName);
        /// <summary>
        /// Only expands the item into a FileCheckoutInfo; the returned object is the input
        /// CheckoutDownload expects.
        /// </summary>
        FileCheckoutInfo CheckoutExpand(string phIDToDownload, string fileCheckoutDir);
        FileCheckoutInfo CheckoutDownload(FileCheckoutInfo expandCheckoutInfo);

        bool IsConnected();
        bool Logout();
        bool ChangeSettings(string securityContextName, string locale);

        PlatformFileInfo GetFileInfo(string fileName, string directory, bool isParentFile, bool updateFromServer);
        FileLockInfo GetParentFileLockedBy(string fileName, string directory, bool updateFromServer);

        string MessageFromCEF(string message);

        string GetInitMySessionScript();
        string GetFlushSessionObjectsScript(bool clearDictionary);
        /// <summary>
        /// Besides the script it returns, it reports a flag through the out parameter, which COM
        /// callers pass by reference.
        /// </summary>
        string GetSendContentToMySessionScript(string filePath, string sourcePHID, PlatformFileInfo[] SWDependentFiles, PlatformFileInfo[] SWExportedFiles, bool isModifiedLocally, out bool blowModifications);
        /// <summary>
        /// The scripts arrive through the out array, while the bool is a separate result from the
        /// call.
        /// </summary>
        bool GetUpdateMySessionScript(string filePath, string[] dependentFilePaths, string[] exportedFilePaths, bool updateFromServer, bool updateChildren, out string[] scripts);

        string SelectedObjectPath();
        string SetSelection(string arg);
        void UpdateSessionStatus(int isModified);

        string BaseCacheDirectory { get; set; }
        string BaseMyInspectionWorkDirectory { get; set; }
        string SelectedCollabSpace { get; set; }
        /// <summary>
        /// Read-only, unlike the two base directory properties above it, which callers can set.
        /// </summary>
        string InspectionFilesCacheDirectory { get; }

        FileCheckoutInfo GetFilePathFromPlatForm(string jsonFilePath);

        bool BeginCheckin(string fileName, string dirName, string[] dependentPhIDs, bool newRevision, string revisionComment, bool unReserveFileAfterSave, string bookmarkId);
        void InitCache();
        void AddFileToCache(string path, string phID);
        string GetFilePathFromCache(string phID);

        ICookieHelper CookieVisitor { get; set; }

        FileCheckoutInfo GetFilePathFromPlatFormUsingPhysId(string PhysId, string folderNameIn);

        FileBookmarkInfo GetParentFileBookmarkInfo(string fileName, string directory, bool updateFromServer);
    }

    /// <summary>
    /// With no InterfaceType attribute, this interop interface takes the default dual layout, so
    /// its member order is binding too.
    /// </summary>
    [ComVisible(true)]
    public interface LoginResponseInfo
    {
        string SpaceURL { get; set; }
        string URLWithTransientTicket { get; set; }
        string SelectedCollabSpace { get; set; }
        string UserName { get; set; }
        string Tenant { get; set; }
        string DashboardURL { get; set; }
        string DashboardURL3D { get; set; }
    }



    /// <summary>
    /// Plain state flags and strings for one file, filled in by GetFileInfo.
    /// </summary>
    [ComVisible(true)]
    public interface PlatformFileInfo
    {
        bool HasCheckinAccess { get; set; }
        bool IsLocked { get; set; }
        bool IsModifiedLocally { get; set; }
        string Revision {get; set;}
        bool ExistsOnServer { get; set; }
        bool IsObsoleteFromServer { get; set; }
        string Oid { get; set; }
        bool RevisionAccess {get;set;}
        string State { get; set; }
        string FilePath { get; set; }
        string Owner { get; set; }
        string LockedBy { get; set; }
        string BookmarkID { get; set; }
        string BookmarkLabel { get; set; }
        string BookmarkTooltip { get; set; }
    }
}
