// Stand-in for the browser wrapper's handler contract: the notifications a browser handler receives.
namespace SolidWorks.Interop.swcefcomwrapper
{
    public interface ISWCEFComBrowserHandler
    {
        void AddressChangeNotify(string NewAddress);
        void BeforeBrowseNotify(string RequestURL, bool UserGesture, bool IsRedirect, ref bool cancelNavigation);
        void BeforeDownloadNotify(ref string DownloadPathName, ref bool CanBeDownloaded, ref bool ShowSaveAsDialog);
        bool BeforePopupNotify(string URL, ref bool Popup);
        void BrowserCreatedNotify();
        void DownloadCompletedNotify(string DownloadPathName);
        void LoadEndNotify(int httpStatus);
        void LoadingStateChangeNotify(bool IsLoading, bool CanGoBack, bool CanGoForward);
        void LoadStartNotify(int TransitionType);
        void ResourceRedirectNotify(string OldURLStr, ref string NewURLStr, int StatusCode);
        void ResourceResponseNotify(ref string URLStr, ref bool ModifyRequest, int ResourceType);
        void BeforeResourceLoadNotify(ref string URLStr, ref string requestTypeName);
        void GetAuthCredentialsNotify(ref string origin_url, ref bool isProxy, ref string host, int port, ref string realm, ref string scheme, ref bool shouldContinue, ref string username, ref string password);
        void ResourceLoadCompleteNotify(string RequestURL, string jsonStr);
        void EscapeKeyNotify();
        void SetOwnerWndHandle(long BHandle);
    }

    public interface SWCEFComBrowserHandler : ISWCEFComBrowserHandler
    {
    }
}
