/*
 * Connects the host application to a web-based session page shown in an embedded CEF browser, and
 * relays operations between that page and the integration connector held in _iec.
 * InitMySessionBrowser or ConnectBrowser sets up the browser, the script dispatch event and a
 * polling timer. Messages from the page arrive in sendString; it either runs an action directly
 * (reserve, unreserve, dialogs, settings) or records an OperationMode and CurrentFilePath for the
 * host to act on. Outgoing scripts are built by the connector and raised through DispatchScript,
 * whose handler ExecuteScript runs them in the page. setProjectDoc must be called before content
 * is sent, because the send and reload paths read the file lists it fills.
 */
using _3DExperience;
using CefHelper;
using CommonCore;
using CommonCoreAppWindow;
using Microsoft.Win32;
using Newtonsoft.Json;
using SolidWorks.Interop.swcefcomwrapper;
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net.NetworkInformation;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using SolidWorks.Interop.swconst;

namespace MySessionController3Dx
{
    /// <summary>
    /// Class MySessionControllerEvent  
    /// </summary>
    [Guid("FE646211-645A-400D-BF79-57D3784FF537")]
    [ComVisible(true)]
    public class MySessionControllerEvent : ISessionControllerEvent
    {
        private readonly object _lockObject = new object();
    
        /// <summary>
        /// ConnectBrowser reloads the connect page only while this is true and then sets it back to
        /// true, so setting it to false skips exactly one reload.
        /// </summary>
        public bool isReloadingConnectPageAllowed = true;

        #region web browser related definitions

        /// <summary>
        /// Created by InitMySessionBrowser or, if still null, by ConnectBrowser; every browser call
        /// below assumes it is set.
        /// </summary>
        BoundObject _webBrowser = null;
        /// <summary>
        /// Name of the object the page exposes; outgoing scripts are sent as calls to its
        /// receivedString function.
        /// </summary>
        private const string _BOUND_OBJECT_NAME_ = "dscef";

        #endregion

        #region Integration related definitions

        /// <summary>
        /// Connector that builds page scripts, answers file queries and performs reserve, checkout
        /// and logout; stays null until ConnectBrowser receives an object of this interface.
        /// </summary>
        private _3DExperience.IInspectionPowerByConnector _iec;


        #endregion

        /// <summary>
        /// Count of host commands since content was last sent: CommandDone adds one, CommandUndone
        /// subtracts one, and ResetModifications or SendContentToMySession puts it back to zero.
        /// </summary>
        private int _modificationsSinceSaveToServer;

        /// <summary>
        /// Compared case-insensitively with a lock holder's LockedBy to decide whether the current
        /// user holds a lock.
        /// </summary>
        private string _currUser;

        /// <summary>
        /// Replaced on each pageReady message with a helper wrapping the browser's cookies, then
        /// handed to the connector.
        /// </summary>
        private CookieHelper _CookieHelper;
       
        #region ISessionController Members
        /// <summary>
        /// True while the counter is above zero, meaning host commands have run since content was
        /// last sent to the page.
        /// </summary>
        public bool IsModified
        {
            get
            {
                return (_modificationsSinceSaveToServer > 0);
            }
        }


        private string _OperationMode;
        /// <summary>
        /// Set by sendString to a keyword such as "Save", "Reserve", "UnReserve", "Reload",
        /// "ReplaceByRevision", "Maturity", "Connect" or "PageReady"; the host reads it and clears
        /// it with resetOperationMode.
        /// </summary>
        public string OperationMode
        {
            get { return _OperationMode; }
            set { _OperationMode = value; }
        }

        private string _CurrentFilePath;
        /// <summary>
        /// Path of the selected object that the recorded OperationMode applies to.
        /// </summary>
        public string CurrentFilePath
        {
            get { return _CurrentFilePath; }
            set { _CurrentFilePath = value; }
        }

        private string _PhyIdForReplaceByRevision;
        /// <summary>
        /// Value chosen in the revision dialog, stored only when the replaceByRevision operation
        /// gets a non-empty choice.
        /// </summary>
        public string PhyIdForReplaceByRevision
        {
            get { return _PhyIdForReplaceByRevision; }
            set { _PhyIdForReplaceByRevision = value; }
        }

        /// <summary>
        /// _spaceURL is the platform address given to the browser and to the revision and
        /// properties dialogs; _passportURL is stored by ConnectBrowser.
        /// </summary>
        public string _spaceURL, _passportURL;

        /// <summary>
        /// Repeats every PollTime seconds once started; it is created stopped and only started by
        /// the first pageReady for a document already on the server.
        /// </summary>
        System.Timers.Timer _timer;

        /// <summary>
        /// Clears both the pending operation and its path so the host does not act on the same
        /// request twice.
        /// </summary>
        public void resetOperationMode()
        {
            _OperationMode = "";
            _CurrentFilePath = "";
        }
       
        /// <summary>
        /// Returns true when the extension, lowercased, contains any of the listed document or data
        /// extensions; for these sendString leaves reserve and unreserve to the host and looks up
        /// file info in the exported-file list.
        /// </summary>
        public bool isNonCADFile(string extension)
        {
            bool nonCAD = false;
            string extn = extension.ToLower();
            // The test is a substring match, so ".XLSX" lowercases to ".xlsx" and passes via
            // ".xls" alone, while ".sldprt" matches nothing and returns false.
            if (extn.Contains(".pdf") || extn.Contains(".tif") || extn.Contains(".tiff") || extn.Contains(".dxf") || extn.Contains(".dwg") || extn.Contains(".xml") || extn.Contains(".3dxml") || extn.Contains(".txt") || extn.Contains(".xls") || extn.Contains(".xlsx") || extn.Contains(".csv"))
            { nonCAD = true; }

            return nonCAD;
        }

        /// <summary>
        /// Poll interval in seconds; 10 seconds becomes a 10000 ms timer interval.
        /// </summary>
        private const float PollTime = 10f;
        /// <summary>
        /// Full path of the host's current document; an empty or null value means there is no
        /// document and changes how pageReady and polling behave.
        /// </summary>
        private string _projectDocumentFilename;

        /// <summary>
        /// Stores the current document, its dependent and exported file names, and rebuilds the two
        /// lists of file records that later send and lookup calls read.
        /// </summary>
        public void setProjectDoc(string ProjectFileName,
                                    string[] DependantFileNames,
                                    string[] DependendentFilesInfo,
                                    string[] ExportedFileNames,
                                    string[] ExportedFilesInfo)
        {
            _projectDocumentFilename = ProjectFileName;
            _swDependentFiles = DependantFileNames;
            // The lists are reused and cleared instead of replaced, so each call fully overwrites
            // the previous records.
            if (_swDependentFilesInfo == null)
            {
                _swDependentFilesInfo = new List<PlatformFileInfo>();
            }
            else
            {
                _swDependentFilesInfo.Clear();
            }

            if (_swExportedFilesInfo == null)
            {
                _swExportedFilesInfo = new List<PlatformFileInfo>();
            }
            else
            {
                _swExportedFilesInfo.Clear();
            }

            // A null info array leaves the dependent list empty rather than failing.
            if (DependendentFilesInfo != null)
            {
                // Each record takes 9 consecutive strings: path, id, state, revision, owner,
                // modified-locally flag, exists-on-server flag, locked flag and lock holder. An
                // array of 18 strings gives two records, read from index 0 and from index 9; a
                // length that is not a multiple of 9 would index past the end.
                for (int i = 0; i < DependendentFilesInfo.Length; i += 9)
                {
                    PlatformFileInfo pFileInfo = new PlatformFileInfoClass();
                    pFileInfo.FilePath = DependendentFilesInfo[i];
                    pFileInfo.Oid = DependendentFilesInfo[i + 1];
                    pFileInfo.State = DependendentFilesInfo[i + 2];
                    pFileInfo.Revision = DependendentFilesInfo[i + 3];
                    pFileInfo.Owner = DependendentFilesInfo[i + 4];
                    // A flag is true only for the exact lowercase text "true"; "True" or "1" give
                    // false.
                    bool isLocalChanged = DependendentFilesInfo[i + 5].Equals("true") ? true : false;
                    pFileInfo.IsModifiedLocally = isLocalChanged;
                    pFileInfo.ExistsOnServer = DependendentFilesInfo[i + 6].Equals("true") ? true : false;
                    pFileInfo.IsLocked = DependendentFilesInfo[i + 7].Equals("true") ? true : false;
                    pFileInfo.LockedBy = DependendentFilesInfo[i + 8];
                    _swDependentFilesInfo.Add(pFileInfo);
                }
            }

            // Same 9-string layout as the dependent records, stored in the exported list that
            // sendString searches for non-CAD files.
            if (ExportedFilesInfo != null)
            {
                for (int i = 0; i < ExportedFilesInfo.Length; i += 9)
                {
                    PlatformFileInfo pFileInfo = new PlatformFileInfoClass();
                    pFileInfo.FilePath = ExportedFilesInfo[i];
                    pFileInfo.Oid = ExportedFilesInfo[i + 1];
                    pFileInfo.State = ExportedFilesInfo[i + 2];
                    pFileInfo.Revision = ExportedFilesInfo[i + 3];
                    pFileInfo.Owner = ExportedFilesInfo[i + 4];
                    bool isLocalChanged = ExportedFilesInfo[i + 5].Equals("true") ? true : false;
                    pFileInfo.IsModifiedLocally = isLocalChanged;
                    pFileInfo.ExistsOnServer = ExportedFilesInfo[i + 6].Equals("true") ? true : false;
                    pFileInfo.IsLocked = ExportedFilesInfo[i + 7].Equals("true") ? true : false;
                    pFileInfo.LockedBy = ExportedFilesInfo[i + 8];
                    _swExportedFilesInfo.Add(pFileInfo);
                }
            }
            
            _swExportedFiles = ExportedFileNames;
        }
        
        /// <summary>
        /// Last modified-locally flag passed to SendContentToMySession, reused when reserve and
        /// unreserve refresh the page.
        /// </summary>
        private bool _isModifiedLocally;
        private List<PlatformFileInfo> _swDependentFilesInfo;
        private List<PlatformFileInfo> _swExportedFilesInfo;
        /// <summary>
        /// Kept as given and passed to UpdateMySession by polling and settings changes;
        /// replaceByRevision clears its entries.
        /// </summary>
        private string[] _swDependentFiles;
        private string[] _swExportedFiles;
        /// <summary>
        /// Tenant passed to the revision and properties dialogs.
        /// </summary>
        public string _tenant;

        /// <summary>
        /// Full browser setup: clears any pending operation, creates the bound browser, subscribes
        /// the script handler, prepares the timer without starting it, then loads the login page.
        /// </summary>
        public void InitMySessionBrowser(string address, string transientTicketURL)
        {
            _OperationMode = "";
            _CurrentFilePath = "";

            _spaceURL = address;
            _webBrowser = new BoundObject(address);

            // A URL containing the transient-login path is used to start the browser so the
            // session opens with that ticket; otherwise the plain address is used.
            if (transientTicketURL.Contains("/login/cas/transient"))
                _webBrowser.InitBrowserFromBoundObject(transientTicketURL, this);
            else
                _webBrowser.InitBrowserFromBoundObject(address, this);

            // Routes every DispatchScript raise in this class into the page through ExecuteScript.
            DispatchScript += new EventHandler<RelayedMessageEventArgs>(ExecuteScript);

            // The timer is created stopped; the pageReady message starts it.
            _timer = new System.Timers.Timer(TimeSpan.FromSeconds(PollTime).TotalMilliseconds);
            _timer.AutoReset = true;
            _timer.Elapsed += PollIEFData;

            // Loads the address with the login page path appended.
            LoadBrowser(address);
        }
        /// <summary>
        /// Takes the connector, prepares its work directory, stores tenant, user and passport
        /// address, and loads the connect page unless suppressed by isReloadingConnectPageAllowed.
        /// </summary>
        public void ConnectBrowser(string address, string tenant, string userName, string passportUrl, [MarshalAs(UnmanagedType.IDispatch)] object iEConnector)
        {
            // An argument not of the connector interface leaves any earlier connector in place.
            if (iEConnector is _3DExperience.IInspectionPowerByConnector)
            {
                _iec = iEConnector as _3DExperience.IInspectionPowerByConnector;
            }
            // Creates the connector's base work directory so later file operations have somewhere
            // to write.
            if ((_iec != null))
            {
                if (!Directory.Exists(_iec.BaseMyInspectionWorkDirectory))
                    Directory.CreateDirectory(_iec.BaseMyInspectionWorkDirectory);
            }
            

            // Creates the browser, handler and timer only if InitMySessionBrowser has not already
            // done so, so the handler is not subscribed twice by this path.
            if (_webBrowser == null)
            {
                _webBrowser = new BoundObject(address);

                DispatchScript += new EventHandler<RelayedMessageEventArgs>(ExecuteScript);

                _timer = new System.Timers.Timer(TimeSpan.FromSeconds(PollTime).TotalMilliseconds);
                _timer.AutoReset = true;
                _timer.Elapsed += PollIEFData;
            }

            _tenant = tenant;
            _webBrowser.ConnectPage = address;

            _currUser = userName;
            _passportURL = passportUrl;

            // A caller can set the flag to false just before this call to keep the current page;
            // the flag is restored to true right after.
            if (isReloadingConnectPageAllowed)
            {
                LoadConnectPage();
            }
            isReloadingConnectPageAllowed = true;
        }

        /// <summary>
        /// Timer callback that refreshes the page for the current document; System.Timers.Timer
        /// raises it on a thread-pool thread, not the UI thread.
        /// </summary>
        private void PollIEFData(object sender, System.Timers.ElapsedEventArgs e)
        {
            // Nothing to refresh without a document or while the connector is disconnected.
            if (string.IsNullOrEmpty(_projectDocumentFilename) || _iec.IsConnected() == false)
                return;

            string fileName = Path.GetFileName(_projectDocumentFilename);
            string dir = Path.GetDirectoryName(_projectDocumentFilename);
            PlatformFileInfo info = _iec.GetFileInfo(fileName, dir, true, true);

            // A file the connector knows but that is neither on the server nor obsolete there is
            // local only, so no server refresh is done; a null info still goes on to the update.
            if (info != null && !info.ExistsOnServer && !info.IsObsoleteFromServer)
                return;

            // Refreshes from local data (updateFromServer false) and includes child files
            // (updateChildren true).
            UpdateMySession(_projectDocumentFilename, _swDependentFiles, _swExportedFiles, false, true);
        }

        /// <summary>
        /// Remembers the base address as _spaceURL, then loads the login page under it.
        /// </summary>
        public void LoadBrowser(string url)
        {
            _spaceURL = url;
            url += "/webapps/PowerByLogin/PowerByLogin.html";
            _webBrowser.Load(url);
        }

        public void LoadConnectPage()
        {
            _webBrowser.LoadConnectPage();
        }

        public IntPtr GetBrowserCntrlHandle()
        {
            return _webBrowser.GetBrowserCntrlHandle();
        }
        /// <summary>
        /// Skips the resize when the underlying CEF browser is not yet available.
        /// </summary>
        public void resizeBrowser(double width, double height)
        {
            if (_webBrowser.GetSWCEFComBrowser() != null)
            {
                _webBrowser.GetSWCEFComBrowser().ResizeBrowser(width, height);
            }
        }
        public void setStatusCefBrowserCntrl(bool status)
        {
            _webBrowser.setStatusCefBrowserCntrl(status);
        }
        public bool IsCefBrowserCntrlEnabled()
        {           
            return _webBrowser.IsCefBrowserCntrlEnabled();
        }
        /// <summary>
        /// Runs a relayed message in the page by passing it, unquoted, as the argument of
        /// receivedString on the bound object.
        /// </summary>
        public void ExecuteScript(object sender, RelayedMessageEventArgs e)
        {
            string script = string.Format("{0}.receivedString({1})",
                _BOUND_OBJECT_NAME_, e.message);

            // The message is inserted as is, so it must be a valid script expression: a message
            // {"a":1} gives dscef.receivedString({"a":1}).
            var script2 = "dscef.receivedString" + "(" + e.message + ")";

            _webBrowser.GetSWCEFComBrowser().ExecuteJS(script2);
        }
        #endregion
        /// <summary>
        /// Raised with each script meant for the page; the setup methods subscribe ExecuteScript to
        /// it.
        /// </summary>
        public event EventHandler<RelayedMessageEventArgs> DispatchScript;
        
        /// <summary>
        /// Raised when the modification count goes from 0 to 1 or from 1 to 0, so listeners hear
        /// only changes in IsModified.
        /// </summary>
        public event EventHandler DocumentModified;
       
        /// <summary>
        /// Resets the page's view of the current document: records the local-modified flag, zeroes
        /// the change count, clears the page's session objects, then sends a fresh content script
        /// if there is a path or a source id.
        /// </summary>
        public void SendContentToMySession(string filePath, string sourcePHID, bool isModifiedLocally)
        {
            // Stored so later reserve and unreserve refreshes resend with the same flag.
            _isModifiedLocally = isModifiedLocally;
            // Resetting before the flush and send means the page is treated as matching the
            // document, unless dependent files raise the count again below.
            ResetModifications();
            FlushSessionObjects();

            bool hasDependentFiles = false;

            // Needs setProjectDoc to have run, since both file lists are converted to arrays here.
            if (!string.IsNullOrEmpty(filePath) || !string.IsNullOrEmpty(sourcePHID))
            {
                if (DispatchScript != null)
                    DispatchScript(this, new RelayedMessageEventArgs(_iec.GetSendContentToMySessionScript(filePath, sourcePHID, _swDependentFilesInfo.ToArray(), _swExportedFilesInfo.ToArray(), isModifiedLocally, out hasDependentFiles)));
            }

            // The connector reports dependent files only when a script was built; otherwise
            // hasDependentFiles stays false.
            if (hasDependentFiles)
            {
                // A large count makes IsModified report true and does not fire DocumentModified;
                // CommandUndone would need that many calls to bring it back to zero, so it in
                // practice stays set until the next reset.
                _modificationsSinceSaveToServer = 1073741823;
            }
        }
        /// <summary>
        /// Asks the connector for update scripts and sends each one to the page in the order
        /// returned.
        /// </summary>
        public void UpdateMySession(string filePath, string[] dependentFilePaths, string[] exportedFilePaths, bool updateFromServer, bool updateChildren)
        {
            string[] rt;
            // When the connector returns true, session objects are cleared first while keeping the
            // dictionary, so the following scripts rebuild the page content.
            if (_iec.GetUpdateMySessionScript(filePath, dependentFilePaths, exportedFilePaths, updateFromServer, updateChildren, out rt))
            {
                FlushSessionObjects(false);
            }
            // The output array is read even when the call returns false, so the connector is
            // expected to always supply it.
            foreach (string result in rt)
            {
                if (DispatchScript != null)
                    DispatchScript(this, new RelayedMessageEventArgs(result));
            }
        }

        /// <summary>
        /// Sends the connector's script that clears the page's session objects; clearDictionary is
        /// passed through and defaults to true.
        /// </summary>
        public void FlushSessionObjects(bool clearDictionary = true)
        {
            // Silently does nothing with no connector or while disconnected.
            if ((_iec == null) || (_iec.IsConnected() == false))
                return;

            if (DispatchScript != null)
                DispatchScript(this, new RelayedMessageEventArgs(_iec.GetFlushSessionObjectsScript(clearDictionary)));
        }
        /// <summary>
        /// Marks the page as matching the document; no DocumentModified event is raised here.
        /// </summary>
        public void ResetModifications()
        {
            _modificationsSinceSaveToServer = 0;
        }
        /// <summary>
        /// Host hook after a command runs: counts it and notifies listeners on the first change
        /// since the last reset.
        /// </summary>
        public void CommandDone(object sender, EventArgs e)
        {
            ++_modificationsSinceSaveToServer;
            // Both parts hold together only when the count has just gone from 0 to 1; from 1 to 2
            // nothing is raised.
            if ((_modificationsSinceSaveToServer == 1)
                && ((_modificationsSinceSaveToServer - 1) == 0))
            {
                if (DocumentModified != null)
                    DocumentModified(this, EventArgs.Empty);
            }
        }
        /// <summary>
        /// Host hook after an undo: lowers the count and notifies listeners when it returns to 0
        /// from 1.
        /// </summary>
        public void CommandUndone(object sender, EventArgs e)
        {
            --_modificationsSinceSaveToServer;
            if ((_modificationsSinceSaveToServer == 0)
                && ((_modificationsSinceSaveToServer + 1) == 1))
            {
                if (DocumentModified != null)
                    DocumentModified(this, EventArgs.Empty);
            }
        }

        /// <summary>
        /// Returns true when the caller should stop: the file name is empty, or the connector knows
        /// the file but it is neither on the server nor obsolete there.
        /// </summary>
        private bool CheckForFileNotExistsAndShowDB(string fileName, string dir)
        {
            if (!string.IsNullOrEmpty(fileName))
            {
                // Treats the lookup as cached when the directory path contains the project
                // document path, compared in upper case; this requires _projectDocumentFilename to
                // be set.
                bool isCached = dir.ToUpper().Contains(_projectDocumentFilename.ToUpper());

                PlatformFileInfo fileInfo = _iec.GetFileInfo(fileName, dir, isCached, true);
                // A null info means the connector does not know the file, so this returns false
                // and the caller goes on.
                if ((fileInfo != null) &&
                    !fileInfo.IsObsoleteFromServer &&
                    !fileInfo.ExistsOnServer)
                {
                    return true;
                }
            }
            else
            {
                return true; // dependent file not loaded, so nothing to check
            }

            return false;
        }
        private bool IsMaturityStateReadOnly(string state)
        {
            // True for obsolete and released states, for which reservation is refused.
            return (state.ToLower().Equals("obsolete") || state.ToLower().Equals("released"));
        }
        /// <summary>
        /// Reserves the file at path on the server, after a chain of checks that each end the call
        /// quietly, then refreshes the page so it shows the new state.
        /// </summary>
        public void ProcessReserve(string path)
        {
            string fileName = ((!string.IsNullOrEmpty(path)) ? Path.GetFileName(path) : string.Empty);
            string dir = ((!string.IsNullOrEmpty(path)) ? Path.GetDirectoryName(path) : string.Empty);

            // A path with no extension, such as a folder, is ignored.
            if (string.IsNullOrEmpty(Path.GetExtension(path).ToLowerInvariant()))
            {
                return;
            }

            bool isFile = false;

            // Stops for files with no name or that exist only locally.
            if (CheckForFileNotExistsAndShowDB(fileName, dir))
            {
                isFile = true;
            }
            if (isFile) return;

            PlatformFileInfo fileInfo = _iec.GetFileInfo(fileName, dir, true, false);
            // Stops when no info is found or the maturity state is obsolete or released; an empty
            // state is allowed through.
            if (fileInfo == null || (!string.IsNullOrEmpty(fileInfo.State) && IsMaturityStateReadOnly(fileInfo.State)))
            {
                return;
            }

            if (fileInfo.IsObsoleteFromServer)
            {
                return;
            }
            // A file that is already locked is never reserved again, whoever holds the lock.
            if (fileInfo.IsLocked)
            {
                var osm = _iec.GetParentFileLockedBy(fileName, dir, false);
                if (osm != null)
                {
                    var retVal = osm.LockedBy.Equals(_currUser, StringComparison.OrdinalIgnoreCase);
                }
                return;
            }
            // The page is refreshed with the file's id as source whether or not the reservation
            // succeeds; only the failure path guards against an exception from the refresh.
            if (!_iec.Reserve(fileName, dir))
            {
                try
                {
                    SendContentToMySession(_projectDocumentFilename, fileInfo.Oid, _isModifiedLocally);
                }
                catch (Exception ex)
                {
                }
            }
            else
            {
                // to set the mouseover text on the resrved file
                SendContentToMySession(_projectDocumentFilename, fileInfo.Oid, _isModifiedLocally);
            }
        }

        /// <summary>
        /// Unreserves the file and refreshes the page with its id only if the connector reports
        /// success.
        /// </summary>
        private void ProcessUnreserveOnLongJob(string fileName, string directory, string physicalID)
        {
            if (!_iec.UnReserve(fileName, directory))
            {
                return;
            }
            // Reload the reserved part to set the mouseover text for reserved file
            SendContentToMySession(_projectDocumentFilename, physicalID, _isModifiedLocally);
        }
        /// <summary>
        /// Releases the reservation on the file at path; with handleConditions true only a locked
        /// file held by the current user or an unnamed holder is released, otherwise the release is
        /// attempted directly.
        /// </summary>
        public void ProcessUnreserve(string path, bool handleConditions)
        {

            // handleConditions is false for SaveAsClose
            if (handleConditions)
            {
                // Same early exits as ProcessReserve: no extension, no name, local-only file, no
                // info or obsolete on the server.
                string fileName = ((!string.IsNullOrEmpty(path)) ? Path.GetFileName(path) : string.Empty);
                string dir = ((!string.IsNullOrEmpty(path)) ? Path.GetDirectoryName(path) : String.Empty);

                if (string.IsNullOrEmpty(Path.GetExtension(path).ToLowerInvariant()))
                {
                    return;
                }

                bool isFile = false;
                if (CheckForFileNotExistsAndShowDB(fileName, dir))
                {
                    isFile = true;
                }
                if (isFile) return;

                PlatformFileInfo fileInfo = _iec.GetFileInfo(fileName, dir, true, false);
                if (fileInfo == null || fileInfo.IsObsoleteFromServer)
                {
                    return;
                }
                // An unlocked file falls through and nothing is done.
                if (fileInfo.IsLocked)
                {
                    var fileLockInfo = _iec.GetParentFileLockedBy(fileName, dir, false);
                    // Releases when the holder is unknown, empty or matches the current user
                    // case-insensitively; a lock held by someone else is left alone.
                    if ((fileLockInfo == null) ||
                        (string.IsNullOrEmpty(fileLockInfo.LockedBy)) ||
                        (fileLockInfo.LockedBy.Equals(_currUser, StringComparison.OrdinalIgnoreCase)))
                    {
                        ProcessUnreserveOnLongJob(fileName, dir, fileInfo.Oid);
                        return;
                    }
                    return;
                }
            }
            else
            {
                // Without conditions the connector is asked to release at once, and on success the
                // page is refreshed with no source id.
                string fileName = Path.GetFileName(path);
                string dir = Path.GetDirectoryName(path);
                if (_iec.UnReserve(fileName, dir))
                {
                    // Reload the updated file to set the mouseover text for reserved file
                    SendContentToMySession(_projectDocumentFilename, "", _isModifiedLocally);
                }
            }
        }

        /// <summary>
        /// Shows a modal revision list for the object and returns the selected revision value, or
        /// an empty string when the dialog is not closed with OK.
        /// </summary>
        string ShowRevisionBrowser(string phID, string name, string revision)
        {
            string errno = string.Empty;

            RevisionList RevisionFormObj = new RevisionList(
                                            _spaceURL,
                                            phID,
                                            name,
                                            revision,
                                            _tenant);
            // The dialog is disposed after reading its result, on both outcomes.
            if (RevisionFormObj.ShowDialog() == DialogResult.OK)
            {
                errno = RevisionFormObj.selectedRevision;
            }
            RevisionFormObj.Dispose();
            return errno;
        }

        /// <summary>
        /// Checks out an object by id from the server: picks a target folder, expands the checkout,
        /// refuses when any file is obsolete or local work would be overwritten, downloads, then
        /// refreshes the page.
        /// </summary>
        private void ProcessCheckout(string phIDToDownload, string path, bool reloadInSameProject)
        {
            DownloadCheckoutInfo dlInfo = new DownloadCheckoutInfo();
            // The folder comes first from the connector cache for this id, then from the given
            // path; with neither, a new folder named by a GUID is made under the cache directory.
            string folderPath = _iec.GetFilePathFromCache(phIDToDownload);
            if (String.IsNullOrEmpty(folderPath) && !string.IsNullOrEmpty(path))
                folderPath = path;

            // When a folder path is known, its parent directory is used, since the cached value
            // and path are file paths.
            string directoryPath = !string.IsNullOrEmpty(folderPath) ? Path.GetDirectoryName(folderPath) : Path.Combine(_iec.InspectionFilesCacheDirectory, System.Guid.NewGuid().ToString());
            string dependentFilesDir = Path.Combine(_iec.InspectionFilesCacheDirectory, "DependentFiles");
            if (!Directory.Exists(dependentFilesDir))
            {
                Directory.CreateDirectory(dependentFilesDir);
            }
            FileCheckoutInfo fileCheckoutInfo = _iec.CheckoutExpand(phIDToDownload, directoryPath);
            bool bHasLocalChanges = false, bHasDependentObsoletion = false;

            // Checks the dependent files and the main downloaded file together; empty entries are
            // skipped.
            var refFiles = new List<string>(fileCheckoutInfo.DependentFilePaths);
            refFiles.Add(fileCheckoutInfo.FileDownloadedUrl);

            foreach (var filePath in refFiles)
            {
                if (!string.IsNullOrEmpty(filePath))
                {
                    string fileName = Path.GetFileName(filePath);
                    string directory = Path.GetDirectoryName(filePath);

                    // A file counts as cached when its directory lies under the connector cache
                    // directory, compared in upper case.
                    bool isCached = directory.ToUpper().Contains(_iec.InspectionFilesCacheDirectory.ToUpper());
                    PlatformFileInfo tmpInfo = _iec.GetFileInfo(fileName, directory, isCached, true);
                    bHasLocalChanges |= tmpInfo.IsModifiedLocally;
                    bHasDependentObsoletion |= tmpInfo.IsObsoleteFromServer;
                }
            }

            // Any obsolete file among them cancels the whole checkout.
            if (bHasDependentObsoletion)
            {
                return;
            }

            // Local changes or unsent host commands stop the download only when there is a main
            // file to download, so it is not overwritten.
            if (bHasLocalChanges || IsModified)
            {
                if (!string.IsNullOrEmpty(fileCheckoutInfo.FileDownloadedUrl))
                {
                    return;
                }
            }

            // With a main object id the target folder is created before downloading; without one,
            // a download happens only if there are dependent files.
            if (!string.IsNullOrEmpty(fileCheckoutInfo.FilePhID))
            {
                if (!Directory.Exists(directoryPath))
                {
                    Directory.CreateDirectory(directoryPath);
                }

                _iec.CheckoutDownload(fileCheckoutInfo);
            }
            else if (fileCheckoutInfo.DependentFilePaths.Any())
            {
                _iec.CheckoutDownload(fileCheckoutInfo);
            }
            // Refreshes the page with the checked-out id as source, marking content as not
            // modified locally.
            SendContentToMySession(_projectDocumentFilename, phIDToDownload, false);
        }

        /// <summary>
        /// Shows the connect page and logs the connector out; if either step throws, the connect
        /// page is loaded again.
        /// </summary>
        public void LogoutCmd()
        {            
            try
            {
                LoadConnectPage();   
                _iec.Logout();
            }
            catch (Exception e)
            {
                LoadConnectPage();
            }
        }

        /// <summary>
        /// Entry point for strings sent by the page. The raw text and the connector's translated
        /// keyword are tested in a fixed order and the first matching branch wins, so the order of
        /// branches matters.
        /// </summary>
        public void sendString(string arg, string arg2 = null)
        {
            // A logout redirect logs out but does not return, so the string still goes through the
            // checks below.
            if (arg.Contains("logout?redirectUrl"))
            { 
                LogoutCmd();
            }

            // The exact connect request is answered here before the connector sees it.
            if (arg.Equals("{\"operation\":\"connect\",\"operationVersion\":\"1.0\"}"))
            {
                OperationMode = "Connect";
                return;
            }

            // The connector turns the raw message into a keyword such as "pageReady", "save" or a
            // "ctx::" settings string; the later branches that test arg look at the raw JSON
            // instead.
            string s = _iec.MessageFromCEF(arg);

            if (s.Equals("openNonViz"))
            {
            }
            else if (s.Equals("mySessionPending"))
            {
                // Runs the connector's init script in the page directly, without going through
                // DispatchScript.
                RelayedMessageEventArgs eventArgs = new RelayedMessageEventArgs(_iec.GetInitMySessionScript());
                ExecuteScript(this, eventArgs);
            }
            else if (s.Equals("pageReady"))
            {
                // On page ready, a document on the server gets the full send and starts polling; a
                // local-only document gets its content script sent without resetting or flushing.
                if (!string.IsNullOrEmpty(_projectDocumentFilename))
                {
                    string fileName = Path.GetFileName(_projectDocumentFilename);
                    string dir = Path.GetDirectoryName(_projectDocumentFilename);
                    PlatformFileInfo fileInfo = _iec.GetFileInfo(fileName, dir, true, true);
                    if (fileInfo != null && fileInfo.ExistsOnServer)
                    {
                        // The timer check makes only the first pageReady send and start polling;
                        // later ones for the same running timer do nothing here.
                        if (!_timer.Enabled)
                        {
                            SendContentToMySession(_projectDocumentFilename, "", false);
                            _timer.Start();
                        }
                    }
                    else
                    {
                        bool bHasDependentFiles;
                        string ret = _iec.GetSendContentToMySessionScript(_projectDocumentFilename, string.Empty,
                            _swDependentFilesInfo.ToArray(),
                            _swExportedFilesInfo.ToArray(),
                            false, out bHasDependentFiles);
                        if (DispatchScript != null)
                            DispatchScript(this, new RelayedMessageEventArgs(ret));
                    }
                }
                else
                {
                    // With no document this only zeroes the change count and flushes the page,
                    // since both arguments are empty and no content script is built.
                    SendContentToMySession(string.Empty, string.Empty, false);
                }

                
                // Copies every browser cookie into a visitor so the connector can use the page's
                // logged-in session for its own requests.
                SWCEFComCookieManager gcobj = MyCefHelper.GetInstance().GetCookiesMgr();
                string[] gcList = (string[])gcobj.GetAllCookiesSync();

                CookieVisitor visitor = new CookieVisitor();

                foreach (string c in gcList)
                {

                    // Each cookie arrives as a JSON string and is read for its name, value, path
                    // and domain.
                    CookieJson.Rootobject cookie = JsonConvert.DeserializeObject<CookieJson.Rootobject>(c);
                    visitor.Visit(cookie.name, cookie.value, cookie.path, cookie.domain);
                }

                _CookieHelper = new CookieHelper();
                _CookieHelper._CookieVisitor = visitor;
                _iec.CookieVisitor = _CookieHelper;

                OperationMode = "PageReady";
                return;
            }
            else if (s.Equals("save"))
            {
                string myPath = _iec.SelectedObjectPath();
                string SelectedObject_FileName = !String.IsNullOrEmpty(myPath) ? Path.GetFileName(myPath) : String.Empty;
                string SelectedObject_DirectoryPath = !String.IsNullOrEmpty(myPath) ? Path.GetDirectoryName(myPath) : String.Empty;
                string SelectedObject_Extension = !String.IsNullOrEmpty(myPath) ? Path.GetExtension(myPath) : String.Empty;
                // True for the project file type, whose checks are done here rather than by the
                // host.
                bool bGetDA = SelectedObject_Extension.ToUpper().Contains("IXPRJ");
                bool isFileOpenedForEdit = true;
                PlatformFileInfo info = _iec.GetFileInfo(SelectedObject_FileName, SelectedObject_DirectoryPath, true, false);
                // A save is refused with a message only when the file is locked by someone other
                // than the current user; unlocked, unknown or self-locked files go on to the host
                // as a Save.
                if (info != null && info.IsLocked)
                {
                    var fileLockInfo = _iec.GetParentFileLockedBy(SelectedObject_FileName, SelectedObject_DirectoryPath, false);
                    if ((fileLockInfo != null) &&
                        (!string.IsNullOrEmpty(fileLockInfo.LockedBy)) &&
                        (!fileLockInfo.LockedBy.Equals(_currUser, StringComparison.OrdinalIgnoreCase)))
                    {
                        string strMsg = string.Format("File is locked by another user : {0}", fileLockInfo.LockedByFullName);
                        MessageBoxButtons button = MessageBoxButtons.OK;
                        MessageBox.Show(strMsg, "Save failed", button);
                        isFileOpenedForEdit = false;
                        return;
                    }
                    isFileOpenedForEdit = true;
                }

                if (isFileOpenedForEdit == true)
                {
                    OperationMode = "Save";
                    CurrentFilePath = myPath;
                }
            }
            else if (s.Equals("reserve"))
            {
                string myPath = _iec.SelectedObjectPath();
                string SelectedObject_Extension = !String.IsNullOrEmpty(myPath) ? Path.GetExtension(myPath) : String.Empty;
                bool bGetDA = SelectedObject_Extension.ToUpper().Contains("IXPRJ");
                bool isNonCAD = this.isNonCADFile(SelectedObject_Extension);
                // Project files are reserved here; non-CAD files are left to the host through
                // OperationMode; any other extension does nothing.
                if (bGetDA)
                {
                    ProcessReserve(_iec.SelectedObjectPath());
                    return;
                }
                else if (isNonCAD == true)
                {
                    OperationMode = "Reserve";
                    CurrentFilePath = myPath;
                }
            }
            else if (s.Equals("unreserve"))
            {
                string myPath = _iec.SelectedObjectPath();
                string SelectedObject_Extension = !String.IsNullOrEmpty(myPath) ? Path.GetExtension(myPath) : String.Empty;
                bool bGetDA = SelectedObject_Extension.ToUpper().Contains("IXPRJ");
                bool isNonCAD = this.isNonCADFile(SelectedObject_Extension);
                // Same split as reserve: project files are released here with all checks, non-CAD
                // files are left to the host.
                if (bGetDA)
                {
                    ProcessUnreserve(_iec.SelectedObjectPath(), true);
                    return;
                }
                else if (isNonCAD == true)
                {
                    OperationMode = "UnReserve";
                    CurrentFilePath = myPath;
                }
            }
            else if (s.Equals("reload"))
            {
                string myPath = _iec.SelectedObjectPath();
                string SelectedObject_FileName = !String.IsNullOrEmpty(myPath) ? Path.GetFileName(myPath) : String.Empty;
                string SelectedObject_DirectoryPath = !String.IsNullOrEmpty(myPath) ? Path.GetDirectoryName(myPath) : String.Empty;
                string SelectedObject_Extension = !String.IsNullOrEmpty(myPath) ? Path.GetExtension(myPath) : String.Empty;
                bool bGetDA = SelectedObject_Extension.ToUpper().Contains("IXPRJ");
                PlatformFileInfo fileInfo = null;
                bool isNonCAD = this.isNonCADFile(SelectedObject_Extension);
                // Non-CAD files are found in the exported list by full path, ignoring case; other
                // files are looked up through the connector, with the cached flag set only for
                // project files.
                if (isNonCAD == true)
                {
                    for (int i = 0; i < _swExportedFilesInfo.Count; i++)
                    {
                        PlatformFileInfo currExportedPlatformFile = _swExportedFilesInfo[i] as PlatformFileInfo;
                        if (currExportedPlatformFile.FilePath.Equals(myPath, StringComparison.OrdinalIgnoreCase))
                        {
                            fileInfo = currExportedPlatformFile;
                            break;
                        }
                    }
                }
                else
                {
                    fileInfo = _iec.GetFileInfo(SelectedObject_FileName, SelectedObject_DirectoryPath, bGetDA, false);
                }

                // Without file info or an id nothing can be reloaded, so no operation is recorded.
                if (fileInfo == null || string.IsNullOrEmpty(fileInfo.Oid))
                {
                    return;
                }
                OperationMode = "Reload";
                CurrentFilePath = myPath;               
            }
            else if (s.StartsWith("ctx::"))
            {
                // Settings strings are given to the connector, and the page is refreshed only when
                // it reports that something changed.
                if (_iec.ChangeSettings(s, string.Empty))
                {
                    UpdateMySession(_projectDocumentFilename, _swDependentFiles, _swExportedFiles, false, true);
                }
            }
            else if (arg.Contains("\"operation\":\"replaceByRevision\",\"operationVersion\":\"1.0\""))
            {
                    try
                    {
                        // Finds the selected file's info the same way as reload, then lets the
                        // user pick a revision.
                        string myPath = _iec.SelectedObjectPath();
                        string SelectedObject_FileName = !String.IsNullOrEmpty(myPath) ? Path.GetFileName(myPath) : String.Empty;
                        string SelectedObject_DirectoryPath = !String.IsNullOrEmpty(myPath) ? Path.GetDirectoryName(myPath) : String.Empty;
                        string SelectedObject_Extension = !String.IsNullOrEmpty(myPath) ? Path.GetExtension(myPath) : String.Empty;
                        bool bGetDA = SelectedObject_Extension.ToUpper().Contains("IXPRJ");
                        PlatformFileInfo fileInfo = null;
                        bool isNonCAD = this.isNonCADFile(SelectedObject_Extension);
                        if (isNonCAD == true)
                        {
                            for (int i = 0; i < _swExportedFilesInfo.Count; i++)
                            {
                                PlatformFileInfo currExportedPlatformFile = _swExportedFilesInfo[i] as PlatformFileInfo;
                                if (currExportedPlatformFile.FilePath.Equals(myPath, StringComparison.OrdinalIgnoreCase))
                                {
                                    fileInfo = currExportedPlatformFile;
                                    break;
                                }
                            }
                        }
                        else
                        {
                            fileInfo = _iec.GetFileInfo(SelectedObject_FileName, SelectedObject_DirectoryPath, bGetDA, false);
                        }

                        if (fileInfo == null || string.IsNullOrEmpty(fileInfo.Oid))
                        {
                            return;
                        }

                        // to remove file name extension
                        string fileName = Path.GetFileNameWithoutExtension(SelectedObject_FileName);

                        // The dialog result is used as the id to replace with; an empty result
                        // means the user cancelled and nothing is recorded.
                        string origPhId = ShowRevisionBrowser(fileInfo.Oid, fileName, fileInfo.Revision);

                        if (!string.IsNullOrEmpty(origPhId))
                        {
                            // Sets every entry of the dependent file array to null while keeping
                            // its length; the array must not be null here.
                            Array.Clear(_swDependentFiles,0,_swDependentFiles.Length);
                            PhyIdForReplaceByRevision = origPhId;
                            OperationMode = "ReplaceByRevision";
                            CurrentFilePath = myPath;
                        }


                    }
                    catch (Exception ex)
                    {
                    }
            }
            else if (arg.Contains("{\"From\":\"Lifecycle\",\"Refresh\":{\"created\":[{\"physicalid"))
            {
            }
            else if (s.Equals("maturity"))
            {
                // Records the request only; the host performs the maturity change.
                OperationMode = "Maturity";
            }

            else if (arg.Contains("\"operation\":\"replaceContent\",\"operationVersion\":\"1.0\""))
            {
            }
            else if (arg.Contains("\"operation\":\"showProperties\",\"operationVersion\":\"1.0\""))
            {
                try
                {
                    // Finds the selected file's info the same way as reload and opens a modal
                    // properties dialog for its id.
                    string myPath = _iec.SelectedObjectPath();
                    string SelectedObject_FileName = !String.IsNullOrEmpty(myPath) ? Path.GetFileName(myPath) : String.Empty;
                    string SelectedObject_DirectoryPath = !String.IsNullOrEmpty(myPath) ? Path.GetDirectoryName(myPath) : String.Empty;
                    string SelectedObject_Extension = !String.IsNullOrEmpty(myPath) ? Path.GetExtension(myPath) : String.Empty;
                    bool bGetDA = SelectedObject_Extension.ToUpper().Contains("IXPRJ");
                    PlatformFileInfo fileInfo = null;
                    bool isNonCAD = this.isNonCADFile(SelectedObject_Extension);
                    if (isNonCAD == true)
                    {
                        for (int i = 0; i < _swExportedFilesInfo.Count; i++)
                        {
                            PlatformFileInfo currExportedPlatformFile = _swExportedFilesInfo[i] as PlatformFileInfo;
                            if (currExportedPlatformFile.FilePath.Equals(myPath, StringComparison.OrdinalIgnoreCase))
                            {
                                fileInfo = currExportedPlatformFile;
                                break;
                            }
                        }
                    }
                    else
                    {
                        fileInfo = _iec.GetFileInfo(SelectedObject_FileName, SelectedObject_DirectoryPath, bGetDA, false);
                    }

                    if (fileInfo == null || string.IsNullOrEmpty(fileInfo.Oid))
                    {
                        return;
                    }
                    ShowPropertiesForm showPropObj = new ShowPropertiesForm(_spaceURL, fileInfo.Oid, _tenant);
                    showPropObj.ShowDialog();
                }
                catch (Exception ex)
                {
                }
            }
            else if (arg.Contains("{\"operation\":\"options\",\"operationVersion\":\"1.0\",\"content\":{}}"))
            {
            }
            else if (arg.Contains("\"operation\":\"select\",\"operationVersion\":\"1.0\""))
            {
                // Passes the raw selection message to the connector, which updates the selected
                // object that SelectedObjectPath returns next.
                string name = Path.GetFileName(_iec.SetSelection(arg));

                dynamic jobj;
                string str;
                string FilePath = _iec.SelectedObjectPath();
                // With a selected file, a JSON object with its file name, type "ACTIVE" and fixed
                // id values is sent back to the page; with none, nothing is sent.
                if (!string.IsNullOrEmpty(FilePath))
                {
                    str = Path.GetFileName(FilePath);
                    jobj = new
                    {
                        FileName = str,
                        type = "ACTIVE",
                        physicalid = "2E201C0C0000427359D46FDF0008",
                        parentid = "2E201C0C0000427359D46FDF0008",
                    };
                    str = JsonConvert.SerializeObject((object)jobj);
                    // Sent through ExecuteScript directly, so the JSON object becomes the argument
                    // of receivedString.
                    this.ExecuteScript(this, new RelayedMessageEventArgs(str));
                }
            }
        }
    }
}
