/*
 * Owns the embedded sign-in browser. The constructor deletes the local CefSharp cache folder and
 * creates the control that will host the browser. InitBrowserFromBoundObject creates the browser
 * once, inside that control's window, and points it at a login page. Right after that,
 * SetCasCookiesForCEF builds CASTGC cookies from values stored under one per-user registry key,
 * using the Get/Read helpers for cookie names, values and domains. Page messages relayed by
 * MyCefHelper reach GetData, which passes them to the parent controller; _Parent is set before
 * GetData is subscribed. Load and LoadConnectPage do nothing until the browser exists.
 */
using System;
using System.Runtime.InteropServices;
using System.IO;
using System.Net;
using System.Threading;
using SolidWorks.Interop.swcefcomwrapper;
using Microsoft.Win32;
using CefHelper;

namespace MySessionController3Dx
{
    [System.Runtime.InteropServices.ComVisible(true)]
    public class BoundObject : IDisposable
    {
        /// <summary>
        /// Backs ConnectPage; LoadConnectPage sends the browser to whatever address is stored here.
        /// </summary>
        string _conncetPage;
        /// <summary>
        /// Name passed to InitBrowser with the handler; the revision and properties forms pass the
        /// same text.
        /// </summary>
        const string _BOUND_OBJECT_NAME_ = "dscef";
        const int CEF_REMOTE_DEBUGGING_PORT = 1234;
        /// <summary>
        /// Set on every InitBrowserFromBoundObject call and used by GetData, so it stays null until
        /// that call.
        /// </summary>
        MySessionControllerEvent _Parent;
        /// <summary>
        /// Its window handle becomes the browser's parent window in InitBrowserFromBoundObject.
        /// </summary>
        CefBrowserCntrl _cefBrowserCntrl;
        /// <summary>
        /// Created by InitBrowserFromBoundObject; it stays null until then, which Load and
        /// LoadConnectPage check.
        /// </summary>
        SWCEFComBrowser _dscefBoundObjbrowser;

        public BoundObject(string address)
        {
            // at startup, delete CEF cache
            const string configFileFolderName = "CefSharp";
            const string cacheFolderName = "Cache";

            // Builds %LocalAppData%\CefSharp\Cache and deletes it recursively when present, so
            // cached data from an earlier run is not kept.
            var localFolder = Environment.GetFolderPath(System.Environment.SpecialFolder.LocalApplicationData);
            var cachePath = Path.Combine(localFolder, configFileFolderName, cacheFolderName);
            if (Directory.Exists(cachePath))
            {
                Directory.Delete(cachePath, true);
            }

            _ = Thread.CurrentThread.CurrentUICulture.TwoLetterISOLanguageName;

            // There is an environment variable that can overriden the port
            int port = CEF_REMOTE_DEBUGGING_PORT;

            try
            {
                // TryParse leaves port at 0 when the variable is unset or not a number. For
                // example, unset gives TryParse(null) = false and port 0, which the next check
                // turns back into 1234. An explicit 0 is treated the same way.
                int.TryParse(Environment.GetEnvironmentVariable("SWV_CEF_DEBUGPORT"), out port);
                if(port == 0)
                {
                    port = CEF_REMOTE_DEBUGGING_PORT;
                }
            }
            catch(Exception)
            {
            }

            // Only created here; the window handle is made later by GetBrowserCntrlHandle.
            _cefBrowserCntrl = new CefBrowserCntrl();
        }

        /// <summary>
        /// Subscribed to the helper's RelayMessage; the text e goes unchanged to the parent's
        /// sendString.
        /// </summary>
        public void GetData(Object sender, string e)
        {
            _Parent.sendString(e);
        }

        public void InitBrowserFromBoundObject(string url, MySessionControllerEvent parent)
        {
            _Parent = parent;
            // Only a call made while no browser exists creates one; later calls just replace
            // _Parent.
            if (_dscefBoundObjbrowser == null)
            {
                var cefHelper = MyCefHelper.GetInstance();

                // Without a helper app instance nothing is created and the browser field stays
                // null.
                if (cefHelper.GetDSCEFAppInstance() != null)
                {
                    cefHelper.InitializeCefSettings();

                    if (url.Contains("/login/cas/transient"))
                    {
                        parent.isReloadingConnectPageAllowed = false;
                    }
                    else
                    {
                        url = $"{url}/webapps/PowerByLogin/PowerByLogin.html";
                    }

                    var browserHandler = new cefReqHandlerApp.BrowserHandler(parent);
                    // GetData is attached before InitBrowser, so messages from the new page have a
                    // receiver.
                    cefHelper.RelayMessage += GetData;
                    // The host control's handle is passed as a 64-bit number;
                    // GetBrowserCntrlHandle creates that handle here if needed.
                    _dscefBoundObjbrowser = cefHelper.InitBrowser(url, _BOUND_OBJECT_NAME_, browserHandler, GetBrowserCntrlHandle().ToInt64());
                    // Cookies are set only after the browser has been created.
                    SetCasCookiesForCEF();
                }
            }
        }

        public SWCEFComBrowser GetSWCEFComBrowser()
        {
            return _dscefBoundObjbrowser;
        }

        public void setStatusCefBrowserCntrl(bool status)
        {
            _cefBrowserCntrl.Enabled = status;
        }

        public bool IsCefBrowserCntrlEnabled()
        {
            return _cefBrowserCntrl.Enabled;
        }

        public string ConnectPage
        {
            get
            {
                return _conncetPage;
            }
            set
            {
                _conncetPage = value;
            }
        }

        /// <summary>
        /// Returns the existing handle. If there is none, it forces creation with CreateControl,
        /// and falls back to IntPtr.Zero when creation still leaves no handle.
        /// </summary>
        public IntPtr GetBrowserCntrlHandle()
        {
            IntPtr ptr = new IntPtr();
            if (_cefBrowserCntrl.IsHandleCreated)
            {
                return _cefBrowserCntrl.Handle;
            }

            _cefBrowserCntrl.CreateControl();
            if (_cefBrowserCntrl.IsHandleCreated)
            {
                return _cefBrowserCntrl.Handle;
            }

            return ptr;
        }

       /// <summary>
       /// Reads a value under HKEY_CURRENT_USER as text. It returns null when the key or value is
       /// missing or when any exception is thrown while reading.
       /// </summary>
       private string GetRegistryValue(string registrMainyKey, string registrykey)
        {
            string value = null;
            try
            {
                using (RegistryKey registryKey = Registry.CurrentUser.OpenSubKey(registrMainyKey))
                {
                    if (registryKey != null)
                    {
                        object objRegistryKey = registryKey.GetValue(registrykey);
                        if (objRegistryKey != null)
                        {
                            value = objRegistryKey.ToString();
                        }
                    }
                }
            }
            catch (Exception)
            {
            }
            return value;
        }

        /// <summary>
        /// This reader and the five below use the same subkey and differ only in the value name.
        /// </summary>
        public string ReadPassportUrlFromRegistry()
        {
            return GetRegistryValue(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE", @"PassportURL") ;
        }
        public string ReadCasFromRegistry()
        {
            return GetRegistryValue(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE", @"Cas") ;
        }

        public string ReadTenantIdFromRegistry()
        {
            return GetRegistryValue(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE", @"TenantId");
        }

        public string GetCPLMTenant()
        {
            return GetRegistryValue(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE", @"Tenant");
        }

        public string GetCluster()
        {
            return GetRegistryValue(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE", @"Cluster");
        }
        public string GetSubCluster()
        {
            return GetRegistryValue(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE", @"SubCluster");
        }

        public bool IsMultiTenantPassport(string iPassportUrl, string iTenant = "")
        {
            var tenant = GetCPLMTenant();
            if (iTenant.Length > 0)
            {
                tenant = iTenant;
            }
            var index = iPassportUrl.IndexOf(tenant.ToLower());
            return (index >= 0);
        }

        public string GetDomain(string iUrl)
        {
            var ret = "";
            var uri = new Uri(iUrl);
            var host = uri.Host;
            var startTgc = host.IndexOf(".") + 1;
            if (startTgc > 0)
            {
                ret = host.Substring(startTgc);
            }
            return ret;
        }

        /// <summary>
        /// True only when both the Cluster and SubCluster registry values are non-empty; each value
        /// is read from the registry twice.
        /// </summary>
        bool hasCastgcCluster()
        {
            if (!string.IsNullOrEmpty(GetCluster()) && !string.IsNullOrEmpty(GetSubCluster()) && (GetCluster().Length > 0) && (GetSubCluster().Length > 0))
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Adds "_" and the lower-cased tenant only when asked and a tenant exists, e.g. (true,
        /// "T1") gives "CASTGC_t1", while (false, …) gives "CASTGC".
        /// </summary>
        public string GetCASTGCKey(bool iWithTenant, string iTenant =  "")
        {
            var key = "CASTGC";
            var tenant = GetCPLMTenant();
            if (iTenant.Length > 0)
            {
                tenant = iTenant;
            }
            if (iWithTenant && (tenant.Length > 0))
            {
                key += ("_" + tenant.ToLower());
            }
            
            return key;
        }

        /// <summary>
        /// E.g. cluster "c1" and subcluster "s2" give "CASTGC_c1_s2"; the values are not checked,
        /// so SetCasCookiesForCEF calls this only after hasCastgcCluster.
        /// </summary>
        public string GetCASTGCClusterKey()
        {
            var key = "CASTGC";
            key += ("_" + GetCluster() + "_" + GetSubCluster());

            return key;
        }

        /// <summary>
        /// Takes the Cas registry value and removes every "CASTGC=" in it, e.g. "CASTGC=abc" gives
        /// "abc".
        /// </summary>
        public string RemoveCasCookieKey(string iCasCookie)
        {
            return ReadCasFromRegistry().Replace(GetCASTGCKey(false) + "=", "") ;
        }

        /// <summary>
        /// Builds two cookies from registry values: a single-tenant CASTGC cookie for the passport
        /// host's parent domain, and a tenant-specific one for the full passport URL. Both are
        /// handed to the helper's cookie manager.
        /// </summary>
        public void SetCasCookiesForCEF()
        {
            var cookieMgr = MyCefHelper.GetInstance().GetCookiesMgr();
            var passportUrl = ReadPassportUrlFromRegistry();
            var cas = ReadCasFromRegistry();
            var tenantId = ReadTenantIdFromRegistry();

            var cookieCas = cas;
            // E.g. TenantId "T1" gives the cookie name "CASTGC_t1".
            var multiTenantCasKey = "CASTGC_" + tenantId.ToLower();

            // Both arrays split the same Cas text. Index 1 is the piece after the first '=', e.g.
            // "CASTGC=abc" gives "abc", so the plain branch expects the value in name=value form.
            string[] keyValCasTGC = cas.Split('=');
            string[] tCasCookie = cookieCas.Split('=');
            Cookie cookieCasTGC = null;
            Cookie cookieCasTGCMultiTenant = null;

            var passportUrl3DX = passportUrl;
            if (passportUrl.Contains(@":443"))
            {
                passportUrl3DX = passportUrl.Replace(@":443", "");
            }

            passportUrl3DX = passportUrl3DX.Replace("https://", "");
            string[] parts = passportUrl3DX.Split(new char[] { '.' }, 2);

            var bMultiTenantPassport = IsMultiTenantPassport(passportUrl);
            var CASTGCHeader = "CASTGC";
            var cplmTenant = GetCPLMTenant();
            var domain = GetDomain(passportUrl);

            // Cluster case: the first cookie is named by the cluster key and its value is the Cas
            // value without "CASTGC=". The second is named CASTGC or CASTGC_<tenant>, depending on
            // IsMultiTenantPassport, and is created without a path or domain.
            if (hasCastgcCluster())
            {
                cookieCasTGC = new Cookie(GetCASTGCClusterKey(), RemoveCasCookieKey(CASTGCHeader), "/", domain);
                cookieCasTGCMultiTenant = new Cookie(GetCASTGCKey(bMultiTenantPassport, cplmTenant), RemoveCasCookieKey(CASTGCHeader));
            }
            else if (cas != "")
            {
                // Plain case: the names are CASTGC and CASTGC_<tenantId>, and the second cookie is
                // scoped to the passport host without its scheme.
                cookieCasTGC = new Cookie(CASTGCHeader, keyValCasTGC[1], "/", domain);
                cookieCasTGCMultiTenant = new Cookie(multiTenantCasKey, tCasCookie[1], "/", passportUrl3DX);
            }

            passportUrl += "/";
            parts[1] = $"https://{parts[1]}";
            cookieMgr.SetUrlCookies(parts[1], cookieCasTGC);
            cookieMgr.SetUrlCookies(passportUrl, cookieCasTGCMultiTenant);
        }

        /// <summary>
        /// Sends the browser to ConnectPage, which may still be null if it was never assigned.
        /// </summary>
        public void LoadConnectPage()
        {
            if(_dscefBoundObjbrowser != null)
                _dscefBoundObjbrowser.URL = ConnectPage;
        }

        public void Load(string url)
        {
            if (_dscefBoundObjbrowser != null)
                _dscefBoundObjbrowser.URL = url;
        }

        public void Dispose()
        {
        }
    }
}
