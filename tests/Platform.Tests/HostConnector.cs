/*
 * Implements the connector interface for the platform tests with just what they touch: file info
 * looked up by full path, the cookie holder, the work directory, the echoed page message, the
 * connection state and a flush script. A file never registered is answered with a new info marked
 * as not on the server instead of null. Every other member, including both accessors of the cache
 * and collab space properties, throws NotImplementedException, so any call the tests do not expect
 * fails at once.
 */
using System;
using System.Collections.Generic;
using System.IO;
using _3DExperience;

namespace Platform.Tests
{
    /// <summary>
    /// The connector as the inspection host hands it in: it knows the files the host has open (by full path) and
    /// holds the browser's cookies. The members the platform calls and the session plug-in's pageReady do not use throw.
    /// </summary>
    public class HostConnector : IInspectionPowerByConnector
    {
        /// <summary>
        /// Keyed by full path with the default comparer, so case must match exactly; a key may map
        /// to null, and GetFileInfo then returns that null.
        /// </summary>
        public readonly Dictionary<string, PlatformFileInfo> Files = new Dictionary<string, PlatformFileInfo>();

        /// <summary>The browser's cookies, as the session plug-in hands them over (its CookieHelper).</summary>
        public ICookieHelper CookieVisitor { get; set; }
        /// <summary>
        /// Null until set; the download tests set it to a folder under the work directory.
        /// </summary>
        public string BaseMyInspectionWorkDirectory { get; set; }

        /// <summary>A file the host does not know is not on the server.</summary>
        public PlatformFileInfo GetFileInfo(string fileName, string directory, bool isParentFile, bool updateFromServer)
        {
            PlatformFileInfo info;
            // Joins directory and name into the key Open stored, such as the work folder plus
            // part.ixprj; TryGetValue is true for a key mapped to null, so that null is returned
            // and no new info is made.
            return Files.TryGetValue(Path.Combine(directory, fileName), out info) ? info
                : new PlatformFileInfoClass { FilePath = Path.Combine(directory, fileName), ExistsOnServer = false };
        }

        /// <summary>The host passes the page's message on as its command.</summary>
        public string MessageFromCEF(string message) => message;
        /// <summary>
        /// Always reports a connection.
        /// </summary>
        public bool IsConnected() => true;
        /// <summary>
        /// An empty JSON object is the flush script.
        /// </summary>
        public string GetFlushSessionObjectsScript(bool clearDictionary) => "{}";

        /// <summary>
        /// Everything from here on throws, so a call reaching any of these members fails the test.
        /// </summary>
        public LoginResponseInfo Init(int port, string logTargetDir, string serverURL, string platformID) => throw new NotImplementedException();
        public bool Reserve(string fileName, string dirName) => throw new NotImplementedException();
        public bool UnReserve(string fileName, string dirName) => throw new NotImplementedException();
        public FileCheckoutInfo CheckoutExpand(string phIDToDownload, string fileCheckoutDir) => throw new NotImplementedException();
        public FileCheckoutInfo CheckoutDownload(FileCheckoutInfo expandCheckoutInfo) => throw new NotImplementedException();
        public bool Logout() => throw new NotImplementedException();
        public bool ChangeSettings(string securityContextName, string locale) => throw new NotImplementedException();
        public FileLockInfo GetParentFileLockedBy(string fileName, string directory, bool updateFromServer) => throw new NotImplementedException();
        public string GetInitMySessionScript() => throw new NotImplementedException();
        public string GetSendContentToMySessionScript(string filePath, string sourcePHID, PlatformFileInfo[] SWDependentFiles, PlatformFileInfo[] SWExportedFiles, bool isModifiedLocally, out bool blowModifications) => throw new NotImplementedException();
        public bool GetUpdateMySessionScript(string filePath, string[] dependentFilePaths, string[] exportedFilePaths, bool updateFromServer, bool updateChildren, out string[] scripts) => throw new NotImplementedException();
        public string SelectedObjectPath() => throw new NotImplementedException();
        public string SetSelection(string arg) => throw new NotImplementedException();
        public void UpdateSessionStatus(int isModified) => throw new NotImplementedException();
        /// <summary>
        /// Both accessors throw, so even reading or assigning these properties fails.
        /// </summary>
        public string BaseCacheDirectory { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public string SelectedCollabSpace { get => throw new NotImplementedException(); set => throw new NotImplementedException(); }
        public string InspectionFilesCacheDirectory => throw new NotImplementedException();
        public FileCheckoutInfo GetFilePathFromPlatForm(string jsonFilePath) => throw new NotImplementedException();
        public bool BeginCheckin(string fileName, string dirName, string[] dependentPhIDs, bool newRevision, string revisionComment, bool unReserveFileAfterSave, string bookmarkId) => throw new NotImplementedException();
        public void InitCache() => throw new NotImplementedException();
        public void AddFileToCache(string path, string phID) => throw new NotImplementedException();
        public string GetFilePathFromCache(string phID) => throw new NotImplementedException();
        public FileCheckoutInfo GetFilePathFromPlatFormUsingPhysId(string PhysId, string folderNameIn) => throw new NotImplementedException();
        public FileBookmarkInfo GetParentFileBookmarkInfo(string fileName, string directory, bool updateFromServer) => throw new NotImplementedException();
    }
}
