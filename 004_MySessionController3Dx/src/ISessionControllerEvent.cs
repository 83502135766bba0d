/*
 * COM-visible dual interface that MySessionControllerEvent implements, so a COM host can bind its
 * members either by name through IDispatch or through the vtable in declaration order.
 */
using System;
using System.Runtime.InteropServices;

namespace MySessionController3Dx
{
    /// <summary>
    /// The host's contract with the session plug-in: the members MySessionControllerEvent implements.
    /// </summary>
    [ComVisible(true)]
    [InterfaceType(ComInterfaceType.InterfaceIsDual)]
    public interface ISessionControllerEvent
    {
        bool IsModified { get; }
        string OperationMode { get; set; }
        string CurrentFilePath { get; set; }
        string PhyIdForReplaceByRevision { get; set; }

        void resetOperationMode();
        bool isNonCADFile(string extension);
        void setProjectDoc(string ProjectFileName, string[] DependantFileNames, string[] DependendentFilesInfo, string[] ExportedFileNames, string[] ExportedFilesInfo);
        void InitMySessionBrowser(string address, string transientTicketURL);
        /// <summary>
        /// The connector is marshaled as an IDispatch pointer, so a COM caller passes an automation
        /// object and managed code receives it as a plain object.
        /// </summary>
        void ConnectBrowser(string address, string tenant, string userName, string passportUrl, [MarshalAs(UnmanagedType.IDispatch)] object iEConnector);
        void LoadBrowser(string url);
        void LoadConnectPage();
        IntPtr GetBrowserCntrlHandle();
        void resizeBrowser(double width, double height);
        void setStatusCefBrowserCntrl(bool status);
        bool IsCefBrowserCntrlEnabled();
        /// <summary>
        /// Has the EventHandler&lt;RelayedMessageEventArgs&gt; signature, so it can be attached to
        /// DispatchScript directly; e carries the message for the page.
        /// </summary>
        void ExecuteScript(object sender, RelayedMessageEventArgs e);

        event EventHandler<RelayedMessageEventArgs> DispatchScript;
        event EventHandler DocumentModified;

        void SendContentToMySession(string filePath, string sourcePHID, bool isModifiedLocally);
        void UpdateMySession(string filePath, string[] dependentFilePaths, string[] exportedFilePaths, bool updateFromServer, bool updateChildren);
        void FlushSessionObjects(bool clearDictionary = true);
        void ResetModifications();
        /// <summary>
        /// Shaped as an EventHandler so a host's command events can be wired to it without an
        /// adapter.
        /// </summary>
        void CommandDone(object sender, EventArgs e);
        void CommandUndone(object sender, EventArgs e);
        void ProcessReserve(string path);
        void ProcessUnreserve(string path, bool handleConditions);
        void LogoutCmd();
        void sendString(string arg, string arg2 = null);
    }
}
