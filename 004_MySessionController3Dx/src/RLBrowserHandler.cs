/*
 * Callback handler that RevisionList passes to InitBrowser for its revision picker browser. Only
 * two callbacks act: downloads are allowed with a Save As dialog, and BeforePopupNotify answers
 * true. Every other callback leaves its arguments as they are. So, unlike BrowserHandler, it
 * neither watches for logout nor supplies proxy credentials.
 */
using SolidWorks.Interop.swcefcomwrapper;

namespace MySessionController3Dx
{
    namespace rlBrowserHandler
    {
        class RLBrowserHandler : SolidWorks.Interop.swcefcomwrapper.SWCEFComBrowserHandler, SolidWorks.Interop.swcefcomwrapper.ISWCEFComBrowserHandler
        {
            /// <summary>
            /// The form that created this handler, stored by the constructor.
            /// </summary>
            RevisionList revisionList;
            public RLBrowserHandler(RevisionList revisionListIn)
            {
                revisionList = revisionListIn;
            }

            public void AddressChangeNotify(string NewAddress)
            {
            }

            public bool BeforePopupNotify(string URL, ref bool Popup)
            {
                return true;
            }

            public void LoadEndNotify(int httpStatus)
            {
            }

            public void LoadStartNotify(int TransitionType)
            {
            }

            public void LoadingStateChangeNotify(bool IsLoading, bool CanGoBack, bool CanGoForward)
            {
            }

            public void BrowserCreatedNotify()
            {
            }

            /// <summary>
            /// Both flags are set to true for every download; the path is left as given.
            /// </summary>
            public void BeforeDownloadNotify(ref string DownloadPathName, ref bool CanBeDownloaded, ref bool ShowSaveAsDialog)
            {
                CanBeDownloaded = true;
                ShowSaveAsDialog = true;
            }

            public void DownloadCompletedNotify(string DownloadPathName)
            {
            }

            public void BeforeBrowseNotify(string RequestURL, bool UserGesture, bool IsRedirect, ref bool cancelNavigation)
            {
            }

            public void ResourceRedirectNotify(string OldURLStr, ref string NewURLStr, int StatusCode)
            {
            }

            public void ResourceResponseNotify(ref string URLStr, ref bool ModifyRequest, int ResourceType)
            {
            }

            /// <summary>
            /// Empty: no navigation here leads to a logout or a reload.
            /// </summary>
            public void BeforeResourceLoadNotify(ref string URLStr, ref string requestTypeName)
            {
            }

            /// <summary>
            /// Username and password stay as passed in, so no proxy credentials come from this
            /// handler.
            /// </summary>
            public void GetAuthCredentialsNotify(ref string origin_url, ref bool isProxy, ref string host, int port, ref string realm, ref string scheme, ref bool shouldContinue, ref string username, ref string password)
            {
            }

            public void ResourceLoadCompleteNotify(string RequestURL, string jsonStr)
            {
            }

            public void EscapeKeyNotify()
            {
            }

            public void SetOwnerWndHandle(long BHandle)
            {
            }
        }
    }
}
