/*
 * Maps a platform physical ID to a file on local disk through the 3DDrive COM service, and checks
 * whether that service's client can be created. The lookup first initializes COM on the calling
 * thread. It then creates the drive server out of process and reads a registry URL from the
 * current user's hive. Next it initializes the service with the environment's app URL and tenant,
 * fetches the document by ID, and joins the drive root with the document's relative path. The two
 * static registry methods read and write a per-user flag that suppresses the install dialog.
 */
using SWX3DDriveService;
using System;
using System.IO;
using Microsoft.Win32;
using System.Windows.Forms;

namespace SWX3DDriveService
{
    public class SWX3DDriveShellService
    {
        /// <summary>
        /// Supplies ServerAppUrl and Tenant for the Init parameters; if it is null, the lookup
        /// throws a NullReferenceException once it builds those parameters.
        /// </summary>
        SWX3DDriveEnvironment mEnv = null;
        public SWX3DDriveShellService(SWX3DDriveEnvironment env)
        {
            mEnv = env;
        }

        public static bool Check3DDriveSyncClientInstalled()
        {
            bool bInstallSuccess = false;
            // Any exception while constructing DSDrive is taken to mean the client is absent, so
            // the method returns false rather than throwing.
            try
            {
                DSDrive ds = new DSDrive();
                bInstallSuccess = (ds != null);
            }
            catch (Exception ex)
            {
                string s = ex.ToString();
                bInstallSuccess = false;
            }

            return bInstallSuccess;
        }

        public static bool getDoNotShow3DDriveInstallDialog()
        {
            bool bDoNotShowDialog = false;
            string subKey = @"SOFTWARE\SolidWorks\3DEXPERIENCEPlatformAddin";
            using (RegistryKey key = Registry.CurrentUser.OpenSubKey(subKey))
            {
                if (key != null)
                {
                    object objValue = key.GetValue("Ignore3DDriveInstall");
                    if (objValue != null)
                    {
                        // The setter stores the bool with SetValue, which writes it as the string
                        // "True", so this string comparison matches what the setter wrote.
                        bDoNotShowDialog = ((string)objValue == "True");
                    }
                }
            }
            return bDoNotShowDialog;
        }

        public static void setDoNotShow3DDriveInstallDialog()
        {
            string subKey = @"SOFTWARE\SolidWorks\3DEXPERIENCEPlatformAddin";
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(subKey))
            {
                if (key != null)
                {
                    // A bool is neither an int nor a string, so the registry stores its ToString()
                    // text "True" as a string value.
                    key.SetValue("Ignore3DDriveInstall", true);
                }
            }
        }

        public string GetPathFromID(string sId)
        {
            // COM initialization is tracked per thread, so a repeat call on the same thread does
            // nothing.
            ComExt.DSCoInitialize();

            string sDriveClsId = "{2BF4316E-DF54-4051-8DE3-F0CF4DE4A38C}";
            try
            {
                // Starts the drive COM server out of process before the DSDrive object is
                // constructed; a failure here is rethrown to the caller.
                object o = ComExt.CreateInstance(Guid.Parse(sDriveClsId), true);
            }
            catch(Exception ex) { throw ex; }

            DSDrive ds = new DSDrive();
            if (ds != null)
            {
                IDSDrive driveService = (IDSDrive)ds;
                if (driveService != null)
                {
                   // OpenSubKey returns null when the key is missing, and the GetValue calls below
                   // are then skipped.
                   Microsoft.Win32.RegistryKey cilRegKey = Registry.CurrentUser.OpenSubKey(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE");
                    string sRegUrl = "";

                        object o = cilRegKey != null ? cilRegKey.GetValue("RegistryUrl") : null;
                        if (o != null)
                            sRegUrl = o.ToString();

                        // Falls back to the second value name only when the first is missing or
                        // empty.
                        if (string.IsNullOrEmpty(sRegUrl) && cilRegKey != null)
                        {
                            o = cilRegKey.GetValue("3DRegistryURL");
                            if (o != null)
                                sRegUrl = o.ToString();
                        }

                    string sParams = "";
                        // With ServerAppUrl "A", Tenant "T1" and no registry URL, this gives
                        // "-MyAppsURL=A -tenant=T1 -3DRegistryURL=".
                        sParams = "-MyAppsURL=" + mEnv.ServerAppUrl + " -tenant=" + mEnv.Tenant + " -3DRegistryURL=" + sRegUrl;

                    // The service must be initialized before it can resolve a physical ID.
                    driveService.Init(sParams);

                    object ob = null;
                    driveService.GetDocumentFromPhysicalId(sId, out ob);
                    // Casting a null result yields null, so when no document is found the method
                    // skips to return an empty string.
                    IDSDriveDocument dd = (IDSDriveDocument)ob;
                    if (dd != null)
                    {
                        string s = string.Empty;
                        string ss = string.Empty;
                        driveService.GetRootPath(out s);
                        try
                        {
                          // A failure here shows two message boxes and then rethrows, so callers
                          // on a thread without a UI still get the dialogs.
                          dd.GetRelativePath(out ss);
                    }
                        catch (Exception ex)
                        {
                          string sMessage = "FolderUnavailable";
                          MessageBox.Show("3DDrive folder location is not available on disk");
                          MessageBox.Show(sMessage);
                          throw ex;
                        }
                        string sDisk = s;

                        // A root of "D:\Drive" and a relative path of "P\a.sldprt" give
                        // "D:\Drive\P\a.sldprt"; if the relative path is null, the root alone is
                        // returned.
                        if (ss != null)
                            sDisk = System.IO.Path.Combine(s, ss);

                        return sDisk;
                    }
                }
            }

            return "";
        }
    }


}
