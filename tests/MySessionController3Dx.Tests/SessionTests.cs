/*
 * Drives the session controller through page messages and checks its effects: the URLs the browser
 * loads, the scripts it runs, the cookies it sets, the connector calls it makes, and the operation
 * mode and file path the host reads back. Each test builds a fresh Host. Most also register a
 * project with the connector and select it, and Dispose deactivates that connector so later tests'
 * messages are ignored by it. Operations that open a dialog or message box have their answers
 * scheduled before the message is sent, because the message does not return until that modal
 * window closes.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using CefHelper;
using Newtonsoft.Json.Linq;
using SolidWorks.Interop.swcefcomwrapper;
using Xunit;

namespace MySessionController3Dx.Tests
{
    public class SessionTests : IDisposable
    {
        /// <summary>
        /// The login page every new browser is sent to; a logout also lands here.
        /// </summary>
        const string Login = Host.Space + "/webapps/PowerByLogin/PowerByLogin.html";
        readonly Host _host = new Host();
        /// <summary>
        /// The tests never create this file; it exists only as a key in the connector's Files.
        /// </summary>
        readonly string _project = Path.Combine(Path.GetTempPath(), "MySession", "part.ixprj");

        public void Dispose() => _host.Dispose();

        /// <summary>
        /// Opens the session, registers the project under id PRJ1, makes it the selected object and
        /// hands it to the session as the project document with empty file lists and null for the
        /// other arguments.
        /// </summary>
        Host OpenWithProject()
        {
            _host.Open();
            _host.Connector.AddFile(_project, "PRJ1");
            _host.Connector.Selected = _project;
            _host.Session.setProjectDoc(_project, new string[0], null, new string[0], null);
            return _host;
        }

        /// <summary>
        /// Reads the browser's cookie store; when a name occurs more than once the last entry wins.
        /// Answers null when the store gives no string array, and Last throws when the name is
        /// absent.
        /// </summary>
        static JObject Cookie(string name) => MyCefHelper.GetInstance().GetCookiesMgr().GetAllCookiesSync() is string[] all
            ? all.Select(JObject.Parse).Last(c => (string)c["name"] == name) : null;

        [Fact]
        public void InitAndConnect_SendTheBrowserToTheLoginAndConnectPages_WithTheCasCookies()
        {
            _host.Open();

            Assert.Equal(new[] { Login, Login, Host.Connect }, _host.Browser.Urls);
            // From the Cas value CASTGC=TGC-42-abc the session sets cookie CASTGC with value
            // TGC-42-abc on the space's parent domain, plus a CASTGC_r1 copy for tenant R1.
            Assert.Equal("TGC-42-abc", (string)Cookie("CASTGC")["value"]);
            Assert.Equal("example.com", (string)Cookie("CASTGC")["domain"]);
            Assert.Equal("TGC-42-abc", (string)Cookie("CASTGC_r1")["value"]);
        }

        [Fact]
        public void TransientTicket_IsTheFirstPage_AndSkipsOneConnectPageLoad()
        {
            var ticket = Host.Passport + "/login/cas/transient?ticket=T1";
            _host.Open(ticket);
            // Only two loads: the ticket page comes first, and the connect step inside Open adds
            // no connect page.
            Assert.Equal(new[] { ticket, Login }, _host.Browser.Urls);

            // Connecting a second time does load the connect page.
            _host.Session.ConnectBrowser(Host.Connect, "R1", "me", Host.Passport, _host.Connector);
            Assert.Equal(Host.Connect, _host.Browser.URL);
        }

        [Fact]
        public void PageReady_SendsTheContent_AndHandsTheBrowserCookiesToTheConnector()
        {
            OpenWithProject().Page("pageReady");

            // pageReady sets mode PageReady and sends the project's content script wrapped in
            // dscef.receivedString.
            Assert.Equal("PageReady", _host.Session.OperationMode);
            Assert.Contains("dscef.receivedString({\"content\":\"part.ixprj\",\"lockedBy\":\"\"})", _host.Browser.Scripts);
            // The connector's CookieVisitor is filled from the browser's store; the tenant
            // cookie's domain here is the passport host, not the space's domain.
            Assert.Contains(_host.Connector.CookieVisitor.getAllCookies().Values, c => c.Name == "CASTGC_r1" && c.Value == "TGC-42-abc" && c.Domain == "r1-eu1-iam.example.com");
        }

        [Fact]
        public void PageReady_OfAProjectNotOnTheServer_SendsItsLocalContent()
        {
            // The content script is the same whether or not the project exists on the server.
            OpenWithProject().Connector.Files[_project].ExistsOnServer = false;
            _host.Page("pageReady");

            Assert.Contains("dscef.receivedString({\"content\":\"part.ixprj\",\"lockedBy\":\"\"})", _host.Browser.Scripts);
        }

        /// <summary>
        /// Each case gives a page message, the file selected when it arrives and the expected mode;
        /// an empty mode means no operation was started.
        /// </summary>
        [Theory]
        [InlineData("save", "part.ixprj", "Save")]
        [InlineData("reload", "part.ixprj", "Reload")]
        [InlineData("reload", "new.ixprj", "")]
        [InlineData("maturity", "part.ixprj", "Maturity")]
        [InlineData("reserve", "report.pdf", "Reserve")]
        [InlineData("unreserve", "report.pdf", "UnReserve")]
        [InlineData("reserve", "part.sldprt", "")]
        [InlineData("reserve", "other.ixprj", "")]
        [InlineData("unreserve", "other.ixprj", "")]
        [InlineData("{\"operation\":\"connect\",\"operationVersion\":\"1.0\"}", "part.ixprj", "Connect")]
        public void PageMessage_SetsTheOperationModeTheHostPolls(string message, string selected, string mode)
        {
            // The selection is a sibling of the project, so only the file name varies between
            // cases.
            OpenWithProject().Connector.Selected = Path.Combine(Path.GetDirectoryName(_project), selected);

            _host.Page(message);

            Assert.Equal(mode, _host.Session.OperationMode);
            // CurrentFilePath takes the selection only for Save, Reload, Reserve and UnReserve;
            // for the other modes it stays empty.
            Assert.Equal(mode == "" || mode == "Maturity" || mode == "Connect" ? "" : _host.Connector.Selected, _host.Session.CurrentFilePath);
        }

        [Fact]
        public void Save_OfAFileLockedByAnotherUser_IsRefused()
        {
            // A lock by another user makes the session refuse the save with a message box.
            OpenWithProject().Connector.Files[_project].LockedBy = "other";
            _host.Connector.Files[_project].IsLocked = true;

            // Scheduled before the message because the box is modal and Page does not return until
            // it closes.
            Host.CloseNextDialog();
            _host.Page("save");

            Assert.Equal("", _host.Session.OperationMode);
        }

        [Fact]
        public void ReserveAndUnreserve_OfTheProject_GoThroughTheConnector_AndResendTheContent()
        {
            // Reserve goes through the connector, which records me as holder, and the content is
            // sent again carrying that holder.
            OpenWithProject().Page("reserve");
            Assert.Contains("dscef.receivedString({\"content\":\"part.ixprj\",\"lockedBy\":\"me\"})", _host.Browser.Scripts);

            _host.Page("unreserve");
            // Each lock call reaches the connector exactly once and in order.
            Assert.Equal(new[] { "Reserve part.ixprj", "UnReserve part.ixprj" }, _host.Connector.Calls);
            // After unreserve the last script carries an empty lockedBy again.
            Assert.Equal("dscef.receivedString({\"content\":\"part.ixprj\",\"lockedBy\":\"\"})", _host.Browser.Scripts.Last());
        }

        [Fact]
        public void SecurityContext_ChangesTheSettings_AndUpdatesTheSession()
        {
            // A message starting with ctx:: goes to ChangeSettings whole, prefix included, and an
            // update script for the project follows.
            OpenWithProject().Page("ctx::VPLMProjectLeader.Company Name.Common Space");

            Assert.Equal("ChangeSettings ctx::VPLMProjectLeader.Company Name.Common Space", _host.Connector.Calls.Single());
            Assert.Equal("dscef.receivedString({\"update\":\"part.ixprj\"})", _host.Browser.Scripts.Last());
        }

        [Fact]
        public void Select_AnswersThePageWithTheSelectedFile()
        {
            OpenWithProject().Page("{\"operation\":\"select\",\"operationVersion\":\"1.0\",\"content\":{}}");

            // The answer names the selected file and marks it ACTIVE; only its start is checked.
            Assert.StartsWith("dscef.receivedString({\"FileName\":\"part.ixprj\",\"type\":\"ACTIVE\"", _host.Browser.Scripts.Last());
        }

        [Fact]
        public void ReplaceByRevision_OpensTheRevisionList_AndKeepsTheChosenRevision()
        {
            OpenWithProject();
            SWCEFComBrowser list = null;
            // The revision list opens while the page message is being handled, so its page's part
            // is queued first: it reports loaded, chooses PRJ1-B with OK and closes the panel.
            Host.WhenBrowserOpens(page =>
            {
                list = page;
                page.SendString("notifText=pageLoaded");
                page.SendString("onCtxMenuClick={\"action\":\"OK\",\"objectIds\":[\"PRJ1-B\"]}");
                page.SendString("ClosePanel=ClosePanel");
            });

            _host.Page("{\"operation\":\"replaceByRevision\",\"operationVersion\":\"1.0\"}");

            // The list page carries the tenant, and its only script seeds it with the space and
            // the project's id PRJ1.
            Assert.Contains("ENOBaseLifeCycleWintop.html?enoviatenant=R1", list.URL);
            Assert.Equal("InitMap('https://space.example.com');addItem('PRJ1', 'component part A');", list.Scripts.Single());
            Assert.Equal(("ReplaceByRevision", "PRJ1-B"), (_host.Session.OperationMode, _host.Session.PhyIdForReplaceByRevision));
        }

        [Fact]
        public void ReplaceByRevision_ClosedWithoutAChoice_ChangesNothing()
        {
            OpenWithProject();
            Host.WhenBrowserOpens(page =>
            {
                // Cancel with no ids, then closing the panel, must leave mode empty and no
                // revision id kept.
                page.SendString("onCtxMenuClick={\"action\":\"Cancel\",\"objectIds\":[]}");
                page.SendString("ClosePanel=ClosePanel");
            });

            _host.Page("{\"operation\":\"replaceByRevision\",\"operationVersion\":\"1.0\"}");

            Assert.Equal(("", null), (_host.Session.OperationMode, _host.Session.PhyIdForReplaceByRevision));
        }

        [Fact]
        public void ShowProperties_OpensThePropertiesPage_UntilThePageClosesIt_EachTimeInASession()
        {
            OpenWithProject();
            var closed = new List<SWCEFComBrowser>();
            // Two rounds show the properties dialog can be opened again in the same session.
            for (int i = 0; i < 2; i++)
            {
                // A page message that throws ends the dialog's loop through the plug-in's catch: such a page is not counted.
                Host.WhenBrowserOpens(page =>
                {
                    page.SendString("{\"operation\":\"onClose\",\"operationVersion\":\"1.0\"}");
                    closed.Add(page);
                });

                _host.Page("{\"operation\":\"showProperties\",\"operationVersion\":\"1.0\"}");
            }

            // Two entries mean both rounds' pages closed the dialog without an exception.
            Assert.Equal(2, closed.Count);
            Assert.All(closed, page => Assert.Equal(Host.Space + "/webapps/EditPropWintop/EditPropWintop.html?addinmode=catiav5&readonly=false&tenant=R1", page.URL));
        }

        [Fact]
        public void LogoutMessage_LogsOut_AndShowsTheConnectPage()
        {
            _host.Open();

            // A page message that is a logout URL on the passport host logs out once and brings
            // back the connect page.
            _host.Page("https://r1-eu1-iam.example.com/logout?redirectUrl=x");

            Assert.Equal("Logout", _host.Connector.Calls.Single());
            Assert.Equal(Host.Connect, _host.Browser.URL);
        }

        [Fact]
        public void Modifications_AreCounted_AndReportedOnTheirFirstAndLastChange()
        {
            // Sets a mode and file first so resetOperationMode has something to clear at the end.
            _host.Open().Session.OperationMode = "Save";
            _host.Session.CurrentFilePath = _project;
            int reports = 0;
            _host.Session.DocumentModified += (s, e) => reports++;

            // Traced count: done, done takes the count 0 to 1 (reported) and 1 to 2; undo, undo
            // goes 2 to 1 and 1 to 0 (reported); done goes 0 to 1 (reported). Three reports, so
            // ResetModifications clears the flag without reporting.
            _host.Session.CommandDone(null, EventArgs.Empty);
            _host.Session.CommandDone(null, EventArgs.Empty);
            Assert.True(_host.Session.IsModified);
            _host.Session.CommandUndone(null, EventArgs.Empty);
            _host.Session.CommandUndone(null, EventArgs.Empty);
            Assert.False(_host.Session.IsModified);
            _host.Session.CommandDone(null, EventArgs.Empty);
            _host.Session.ResetModifications();
            _host.Session.resetOperationMode();

            Assert.Equal(3, reports);
            Assert.False(_host.Session.IsModified);
            Assert.Equal(("", ""), (_host.Session.OperationMode, _host.Session.CurrentFilePath));
        }

        /// <summary>
        /// Two URLs count as logout requests and send the browser back to the login page; a
        /// different host, or the passport host with a port added, leaves the browser on the URL as
        /// set.
        /// </summary>
        [Theory]
        [InlineData("https://eu1-iam.example.com/cas/logout", true)]
        [InlineData("https://r1-eu1-iam.example.com/iam/cas/login", true)]
        [InlineData("https://other.example.com/logout", false)]
        [InlineData("https://r1-eu1-iam.example.com:8443/logout", false)]
        public void BrowserHandler_LogsOutOnAMainFrameLogoutRequestToThePassportHost(string url, bool logout)
        {
            _host.Open().Browser.URL = url;

            Assert.Equal(logout, _host.Connector.Calls.Contains("Logout"));
            Assert.Equal(logout ? Login : url, _host.Browser.URL);
        }

        [Fact]
        public void ClusterCookie_IsUsed_WhenClusterAndSubClusterAreSet()
        {
            // With cluster eu1 and sub-cluster a, both are appended to the cookie name, giving
            // CASTGC_eu1_a with path / and the space's parent domain.
            Host.SetRegistry("eu1", "a");

            // Called on a new BoundObject without opening a session, so only the registry values
            // drive it.
            new BoundObject(Host.Space).SetCasCookiesForCEF();

            var cluster = Cookie("CASTGC_eu1_a");
            Assert.Equal(("TGC-42-abc", "/", "example.com"), ((string)cluster["value"], (string)cluster["path"], (string)cluster["domain"]));
        }
    }
}
