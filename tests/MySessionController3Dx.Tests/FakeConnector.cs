/*
 * Implements the host connector interface for the session tests, keeping files in a path-keyed
 * dictionary and recording each reserve, unreserve, logout and settings call in Calls so tests can
 * check their order. Setting Active to false makes the message, connection, file-info and
 * selection members answer as if disconnected, which is how Host.Dispose silences a finished
 * test's session. The script builders return small JSON texts embedding the file name and its lock
 * holder, so tests can read back what the session sent to the page. Members outside this set throw
 * NotImplementedException.
 */
using System;
using System.Collections.Generic;
using System.IO;
using _3DExperience;

namespace MySessionController3Dx.Tests
{
    /// <summary>
    /// The host's connector as the plug-in sees it: page messages come back as the command, files are known by path,
    /// scripts are plain JSON text, and every call that changes something is recorded.
    /// </summary>
    public class FakeConnector : IInspectionPowerByConnector
    {
        /// <summary>
        /// Only MessageFromCEF, IsConnected, GetFileInfo and SelectedObjectPath read this flag; the
        /// lock, logout, settings and script members keep working when it is false.
        /// </summary>
        public bool Active = true;
        public string Selected;
        /// <summary>
        /// Keys are full paths compared case-insensitively; Find rebuilds the same key by joining
        /// directory and file name.
        /// </summary>
        public readonly Dictionary<string, PlatformFileInfoClass> Files = new Dictionary<string, PlatformFileInfoClass>(StringComparer.OrdinalIgnoreCase);
        /// <summary>
        /// Each entry is the call name, a space and its argument, for example "Reserve part.ixprj";
        /// tests compare the whole list.
        /// </summary>
        public readonly List<string> Calls = new List<string>();

        /// <summary>
        /// New files start in state IN_WORK at revision A; a non-null lockedBy marks them locked by
        /// that user, null leaves them unlocked. Adding the same path again replaces the earlier
        /// entry.
        /// </summary>
        public PlatformFileInfoClass AddFile(string path, string oid, bool onServer = true, string lockedBy = null)
        {
            var info = new PlatformFileInfoClass { FilePath = path, Oid = oid, ExistsOnServer = onServer, State = "IN_WORK", Revision = "A", IsLocked = lockedBy != null, LockedBy = lockedBy };
            Files[path] = info;
            return info;
        }

        PlatformFileInfoClass Find(string fileName, string directory)
        {
            // A null directory or name becomes an empty string before Path.Combine; an unknown
            // path leaves info null, which is returned as is.
            Files.TryGetValue(Path.Combine(directory ?? "", fileName ?? ""), out var info);
            return info;
        }

        /// <summary>
        /// Echoing the message lets the session treat the page's text as the command; when
        /// inactive, the empty answer gives it nothing to act on.
        /// </summary>
        public string MessageFromCEF(string message) => Active ? message : "";
        public bool IsConnected() => Active;
        public bool Logout() { Calls.Add("Logout"); return true; }
        public bool ChangeSettings(string securityContextName, string locale) { Calls.Add("ChangeSettings " + securityContextName); return true; }
        public PlatformFileInfo GetFileInfo(string fileName, string directory, bool isParentFile, bool updateFromServer) => Active ? Find(fileName, directory) : null;
        public FileLockInfo GetParentFileLockedBy(string fileName, string directory, bool updateFromServer)
        {
            var info = Find(fileName, directory);
            // A known file answers with both name fields set to the same user id; an unknown one
            // answers null.
            return info == null ? null : new FileLockInfo { LockedBy = info.LockedBy, LockedByFullName = info.LockedBy };
        }
        public bool Reserve(string fileName, string dirName) => SetLock(fileName, dirName, "Reserve", "me");
        public bool UnReserve(string fileName, string dirName) => SetLock(fileName, dirName, "UnReserve", null);
        /// <summary>
        /// Records the call, then locks for a non-null user or unlocks for null. The file must
        /// already be in Files, because Find's result is used without a null check.
        /// </summary>
        bool SetLock(string fileName, string dirName, string call, string user)
        {
            Calls.Add(call + " " + fileName);
            var info = Find(fileName, dirName);
            info.IsLocked = user != null;
            info.LockedBy = user;
            return true;
        }
        public string GetInitMySessionScript() => "{\"init\":true}";
        /// <summary>
        /// The flag is written as a JSON boolean, for example {"flush":false}.
        /// </summary>
        public string GetFlushSessionObjectsScript(bool clearDictionary) => "{\"flush\":" + (clearDictionary ? "true" : "false") + "}";
        public string GetSendContentToMySessionScript(string filePath, string sourcePHID, PlatformFileInfo[] SWDependentFiles, PlatformFileInfo[] SWExportedFiles, bool isModifiedLocally, out bool blowModifications)
        {
            blowModifications = false;
            // The path is split back into name and directory so the lookup key matches the one
            // AddFile stored.
            var info = Find(Path.GetFileName(filePath), Path.GetDirectoryName(filePath));
            // An unknown or unlocked file gives an empty lockedBy, since null concatenates as
            // nothing; part.ixprj reserved by me gives {"content":"part.ixprj","lockedBy":"me"}.
            return "{\"content\":\"" + Path.GetFileName(filePath) + "\",\"lockedBy\":\"" + info?.LockedBy + "\"}";
        }
        public bool GetUpdateMySessionScript(string filePath, string[] dependentFilePaths, string[] exportedFilePaths, bool updateFromServer, bool updateChildren, out string[] scripts)
        {
            // Always answers success with one script naming the file; the other arguments are
            // ignored.
            scripts = new[] { "{\"update\":\"" + Path.GetFileName(filePath) + "\"}" };
            return true;
        }
        public string SelectedObjectPath() => Active ? Selected : null;
        /// <summary>
        /// Returns the current selection unchanged; the argument is not used.
        /// </summary>
        public string SetSelection(string arg) => Selected;
        public ICookieHelper CookieVisitor { get; set; }
        /// <summary>
        /// Defaults to a folder under the temp path, so a session has a work directory without
        /// setup.
        /// </summary>
        public string BaseMyInspectionWorkDirectory { get; set; } = Path.Combine(Path.GetTempPath(), "MySessionWork");
        public string BaseCacheDirectory { get; set; }
        public string SelectedCollabSpace { get; set; }
        /// <summary>
        /// Reads through to BaseCacheDirectory, which stays null until a test sets it.
        /// </summary>
        public string InspectionFilesCacheDirectory => BaseCacheDirectory;

        public LoginResponseInfo Init(int port, string logTargetDir, string serverURL, string platformID) => throw new NotImplementedException();
        public FileCheckoutInfo CheckoutExpand(string phIDToDownload, string fileCheckoutDir) => throw new NotImplementedException();
        public FileCheckoutInfo CheckoutDownload(FileCheckoutInfo expandCheckoutInfo) => throw new NotImplementedException();
        public void UpdateSessionStatus(int isModified) => throw new NotImplementedException();
        public FileCheckoutInfo GetFilePathFromPlatForm(string jsonFilePath) => throw new NotImplementedException();
        public bool BeginCheckin(string fileName, string dirName, string[] dependentPhIDs, bool newRevision, string revisionComment, bool unReserveFileAfterSave, string bookmarkId) => throw new NotImplementedException();
        public void InitCache() => throw new NotImplementedException();
        public void AddFileToCache(string path, string phID) => throw new NotImplementedException();
        public string GetFilePathFromCache(string phID) => throw new NotImplementedException();
        public FileCheckoutInfo GetFilePathFromPlatFormUsingPhysId(string PhysId, string folderNameIn) => throw new NotImplementedException();
        public FileBookmarkInfo GetParentFileBookmarkInfo(string fileName, string directory, bool updateFromServer) => throw new NotImplementedException();
    }
}
