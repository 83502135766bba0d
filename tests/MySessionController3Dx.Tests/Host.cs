using System;
using System.Linq;
using System.Windows.Forms;
using Microsoft.Win32;
using SolidWorks.Interop.swcefcomwrapper;

namespace MySessionController3Dx.Tests
{
    /// <summary>
    /// Does the host program's part: the sign-in values in the registry, the connector, and the calls that open the
    /// session. The page's messages go through the stand-in browser.
    /// </summary>
    public sealed class Host : IDisposable
    {
        public const string Space = "https://space.example.com", Passport = "https://r1-eu1-iam.example.com", Connect = Space + "/connect";
        public readonly MySessionControllerEvent Session = new MySessionControllerEvent();
        public readonly FakeConnector Connector = new FakeConnector();
        public SWCEFComBrowser Browser;

        public static void SetRegistry(string cluster = null, string subCluster = null)
        {
            using (var key = Registry.CurrentUser.CreateSubKey(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE"))
            {
                key.SetValue("PassportURL", Passport);
                key.SetValue("Cas", "CASTGC=TGC-42-abc");
                key.SetValue("TenantId", "R1");
                key.SetValue("Tenant", "R1");
                key.SetValue("Cluster", cluster ?? "");
                key.SetValue("SubCluster", subCluster ?? "");
            }
        }

        public Host Open(string transientTicketURL = "")
        {
            SetRegistry();
            Session.InitMySessionBrowser(Space, transientTicketURL);
            Browser = SWCEFComBrowser.Browsers.Last();
            Session.ConnectBrowser(Connect, "R1", "me", Passport, Connector);
            return this;
        }

        public void Page(string message) => Browser.SendString(message);

        /// <summary>Runs the page's part in the next browser that opens (a dialog's), once the dialog's loop runs.</summary>
        public static void WhenBrowserOpens(Action<SWCEFComBrowser> page)
        {
            int before = SWCEFComBrowser.Browsers.Count;
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                if (SWCEFComBrowser.Browsers.Count == before)
                    return;
                timer.Stop();
                page(SWCEFComBrowser.Browsers.Last());
            };
            timer.Start();
        }

        /// <summary>Answers the next modal window (a message box) by closing it.</summary>
        public static void CloseNextDialog()
        {
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                var dialog = Application.OpenForms.Cast<Form>().FirstOrDefault(f => f.Modal);
                if (dialog == null)
                    return;
                timer.Stop();
                dialog.Close();
            };
            timer.Start();
        }

        // Later tests' page messages reach every session made in this process; an old session's connector ignores them.
        public void Dispose() => Connector.Active = false;
    }
}
