/*
 * Receives callbacks from the sign-in browser that BoundObject creates, and is given the parent
 * controller. Downloads are allowed and go through a Save As dialog, and BeforePopupNotify answers
 * true. Two callbacks act on the parent. BeforeResourceLoadNotify watches top-level navigations
 * for logout or login pages on the passport host, then logs out and reloads the space URL.
 * GetAuthCredentialsNotify fills in proxy credentials from WebServiceProxyHelper and prompts when
 * the stored ones are empty. The other callbacks leave their arguments as they are.
 */
using CefHelper;
using SolidWorks.Interop.swcefcomwrapper;
using System;

namespace MySessionController3Dx
{
    namespace cefReqHandlerApp
    {
        class BrowserHandler : SWCEFComBrowserHandler, ISWCEFComBrowserHandler
        {
            /// <summary>
            /// Supplies the passport URL, tenant and space URL, plus LogoutCmd and LoadBrowser.
            /// </summary>
            private readonly MySessionControllerEvent _parent;
            /// <summary>
            /// True until the first proxy challenge has been answered; after that, each challenge
            /// first resets the helper for the space URL.
            /// </summary>
            private bool _firstTime = true;

            public BrowserHandler(MySessionControllerEvent parentIn)
            {
                _parent = parentIn;
            }

            public void AddressChangeNotify(string NewAddress)
            {
            }

            public void BeforeBrowseNotify(string RequestURL, bool UserGesture, bool IsRedirect, ref bool cancelNavigation)
            {
            }

            public void BeforeDownloadNotify(ref string DownloadPathName, ref bool CanBeDownloaded, ref bool ShowSaveAsDialog)
            {
                // Every download is accepted and the user is asked where to save it; the proposed
                // path is left as given.
                CanBeDownloaded = true;
                ShowSaveAsDialog = true;
            }

            public bool BeforePopupNotify(string URL, ref bool Popup)
            {
                return true;
            }

            public void BrowserCreatedNotify()
            {
            }

            public void DownloadCompletedNotify(string DownloadPathName)
            {
            }

            public void LoadEndNotify(int httpStatus)
            {
            }

            public void LoadingStateChangeNotify(bool IsLoading, bool CanGoBack, bool CanGoForward)
            {
            }

            public void LoadStartNotify(int TransitionType)
            {
            }

            public void ResourceRedirectNotify(string OldURLStr, ref string NewURLStr, int StatusCode)
            {
            }

            public void ResourceResponseNotify(ref string URLStr, ref bool ModifyRequest, int ResourceType)
            {
            }

            /// <summary>
            /// Important to detect logout: you have this block that fires when url is logout
            /// </summary>
            /// <param name="URLStr"></param>
            /// <param name="requestTypeName"></param>
            public void BeforeResourceLoadNotify(ref string URLStr, ref string requestTypeName)
            {

                // Only top-level page loads are checked, so images, scripts and subframe requests
                // never trigger a logout.
                if (requestTypeName == "MainFrame")
                {
                    System.Diagnostics.Trace.WriteLine("IResourceRequestHandler.OnBeforeResourceLoad to " + URLStr);
                     
                       Uri uriURLStr = new Uri(URLStr);

                        if (_parent != null)
                        {
                            // Three path endings count: "/logout", "/cas/logout" and
                            // "/iam/cas/login".
                            if (uriURLStr.AbsolutePath.EndsWith("/logout") || uriURLStr.AbsolutePath.EndsWith("/cas/logout") || uriURLStr.AbsolutePath.EndsWith("/iam/cas/login"))
                            {
                                var hostStr = uriURLStr.Host.ToLower();
                                var passportURL = _parent._passportURL;
                                if (!string.IsNullOrEmpty(passportURL))
                                {
                                    Uri passPortUri  = new Uri(passportURL);
                                    var hostPassport = passPortUri.Host.ToLower();

                                    bool logout = false;
                                    // Both hosts get "<tenant>-" prefixed when missing. For tenant
                                    // "T1", request host "iam.example.com" becomes
                                    // "t1-iam.example.com" and matches passport host
                                    // "t1-iam.example.com".
                                    var optionalTenant = _parent._tenant.ToLower() + "-";
                                    if (!hostStr.StartsWith(optionalTenant))
                                    {
                                        hostStr = optionalTenant + hostStr;
                                    }
                                    if (!hostPassport.StartsWith(optionalTenant))
                                    {
                                        hostPassport = optionalTenant + hostPassport;
                                    }

                                    if (hostPassport.Equals(hostStr) && passPortUri.Port == uriURLStr.Port)
                                    {
                                        logout = true;
                                    }

                                    if (logout)
                                    {
                                        System.Diagnostics.Trace.WriteLine("> Redirect to login. Reason:" + URLStr);
                                        // LogoutCmd runs before the browser is reloaded with the
                                        // space URL.
                                        _parent.LogoutCmd();
                                        var url = _parent._spaceURL + "/webapps/PowerByLogin/PowerByLogin.html";
                                        _parent.LoadBrowser(_parent._spaceURL);
                                    }
                                }

                            }

                        }
                }
            
            }

            public void GetAuthCredentialsNotify(ref string origin_url, ref bool isProxy, ref string host, int port, ref string realm, ref string scheme, ref bool shouldContinue, ref string username, ref string password)
            {
                // Challenges from servers other than a proxy return with username and password
                // left as passed in.
                if(!isProxy)
                {
                    return;
                }

                // Every proxy challenge after the first calls Reset for the space URL before
                // reading the credentials again.
                if (!_firstTime)
                {
                    WebServiceProxyHelper.Reset(_parent._spaceURL);
                }

                // Records that a proxy is in use, in a static field shared by all callers of
                // WebServiceProxyHelper.
                WebServiceProxyHelper.s_HasProxy = true;

                username = WebServiceProxyHelper.GetProxyUsername(_parent._spaceURL);
                password = WebServiceProxyHelper.GetProxyPassword(_parent._spaceURL);

                // prompt if either the username/password is empty
                if (String.IsNullOrEmpty(username) || String.IsNullOrEmpty(password))
                {
                    // Prompts when either stored value is empty and replaces both with what the
                    // prompt returns.
                    WebServiceProxyHelper.PromptForWindowsCredentials(_parent._spaceURL, out username, out password);
                }
                _firstTime = false;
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
