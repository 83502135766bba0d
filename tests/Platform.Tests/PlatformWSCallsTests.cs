/*
 * Runs the platform web-service calls against a local server that PlatformFixture starts once for
 * the test class on a free loopback port, with a session for alice whose cookie goes both into the
 * browser's cookie store and into the CookieHelper handed to the connector. Tests write small
 * files into a per-fixture work folder, upload them to create documents, register them with
 * HostConnector as the host would when opening them, then query, reserve, revise, attach or
 * download them. The fixture is shared, and each test writes under its own file names.
 */
using System;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Http;
using System.Net.Sockets;
using System.Threading.Tasks;
using _3DExperience;
using CefHelper;
using Microsoft.Win32;
using MySessionController3Dx;
using SolidWorks.Interop.swcefcomwrapper;
using WebService3DX;
using Xunit;
using Server = PlatformServer.PlatformServer;

namespace Platform.Tests
{
    /// <summary>
    /// The stand-in platform on a free port, signed in as alice through the browser's cookie jar; SignedIn holds the
    /// session cookie as the session plug-in hands the jar's cookies over.
    /// </summary>
    public class PlatformFixture : IDisposable
    {
        public readonly Server Server;
        public readonly CookieHelper SignedIn = new CookieHelper { _CookieVisitor = new CookieVisitor() };
        public readonly string SpaceUrl;
        public readonly string Work = Path.Combine(Path.GetTempPath(), "platform-tests-" + Guid.NewGuid().ToString("N"));

        public PlatformFixture()
        {
            // Port 0 makes the operating system choose a free port; stopping the probe releases it
            // for the server.
            var probe = new TcpListener(IPAddress.Loopback, 0);
            probe.Start();
            int port = ((IPEndPoint)probe.LocalEndpoint).Port;
            probe.Stop();
            Server = new Server(port);
            // A random session id registered for alice; the same value becomes the session cookie
            // below.
            string session = Guid.NewGuid().ToString("N");
            Server.AddSession(session, "alice");
            Server.Start();
            // Trimming the trailing slash lets tests append paths that start with a slash.
            SpaceUrl = Server.BaseUrl.TrimEnd('/');
            MyCefHelper.GetInstance().GetCookiesMgr().SetUrlCookies(Server.BaseUrl, new Cookie(Server.SessionCookie, session, "/", "127.0.0.1"));
            // The same cookie goes into SignedIn's visitor, in the form the session plug-in hands
            // cookies to the connector.
            SignedIn._CookieVisitor.Visit(Server.SessionCookie, session, "/", "127.0.0.1");
            Directory.CreateDirectory(Work);
        }

        public void Dispose()
        {
            Server.Dispose();
            // Recursive delete removes every file and folder the tests created.
            Directory.Delete(Work, true);
        }
    }

    public class PlatformWSCallsTests : IClassFixture<PlatformFixture>
    {
        const string CollabSpace = "VPLMProjectLeader.Company Name.Common Space", Tenant = "OI000186152";
        readonly PlatformFixture m_Platform;
        /// <summary>
        /// xUnit makes a new instance of this class per test, so the connector and its Files start
        /// empty each time while the fixture is shared.
        /// </summary>
        readonly HostConnector m_Connector = new HostConnector();
        readonly PlatformWSCalls m_Calls = new PlatformWSCalls();

        public PlatformWSCallsTests(PlatformFixture platform)
        {
            m_Platform = platform;
            m_Connector.CookieVisitor = platform.SignedIn;
        }

        string Write(string name, string text)
        {
            string path = Path.Combine(m_Platform.Work, name);
            File.WriteAllText(path, text);
            return path;
        }

        /// <summary>
        /// An empty physId creates a new document; a given physId is revised when newRevision is
        /// true and updated when false. sourceId relates the upload to that source document.
        /// Returns the document's id, or an empty string on failure.
        /// </summary>
        string Upload(string path, string physId = "", bool newRevision = false, string sourceId = "")
        {
            return m_Calls.UploadOutputFilesToPlatformAsync(sourceId, path, physId, newRevision, "", "", m_Platform.SpaceUrl, CollabSpace, Tenant, false);
        }

        /// <summary>The host opens a file of the platform: the connector knows its id, and the calls learn of the connector.</summary>
        string Open(string path, string physId)
        {
            // Registers the file as on the server under physId, then asks for its id by name and
            // folder through the connector; tests expect the answer to equal physId.
            m_Connector.Files[path] = new PlatformFileInfoClass { FilePath = path, Oid = physId, ExistsOnServer = true };
            return m_Calls.GetParentPhysicalId(Path.GetFileName(path), Path.GetDirectoryName(path), m_Connector);
        }

        WebServiceFileInfo Info(string physId)
        {
            // Queries one document's revision, state, lock holder and revise access by id.
            return m_Calls.GetWebDocumentFileInfo("doc", m_Platform.Work, physId, m_Platform.SpaceUrl, CollabSpace);
        }

        string Download(string physId)
        {
            // The work folder with a trailing slash is the cache root; the file at the returned
            // path is read back.
            return File.ReadAllText(m_Calls.DownloadNonCadFilesFromPlatformAsync("", physId, m_Platform.Work + "/", m_Platform.SpaceUrl, m_Connector));
        }

        [Fact]
        public void GetWebDocumentFileInfo_answers_revision_state_reservation_and_revise_access()
        {
            string path = Write("part.ixprj", "project");
            string id = Upload(path);
            Assert.Equal(id, Open(path, id));

            WebServiceFileInfo info = Info(id);

            // A fresh upload is revision A.1 in state IN_WORK, not reserved, with an empty holder,
            // and may be revised.
            Assert.Equal(new object[] { id, "A.1", "IN_WORK", false, "", true },
                new object[] { info.Oid, info.Revision, info.State, info.IsLocked, info.LockedBy, info.RevisionAccess });
        }

        [Fact]
        public void SetReserve_reserves_and_releases_the_document_on_the_server()
        {
            string path = Write("reserve.ixprj", "project");
            string id = Upload(path);
            Open(path, id);

            // Reserving records the signed-in user alice as holder; releasing clears the lock.
            m_Calls.setReserve(id, m_Platform.SpaceUrl, m_Connector, true);
            WebServiceFileInfo reserved = Info(id);
            m_Calls.setReserve(id, m_Platform.SpaceUrl, m_Connector, false);
            WebServiceFileInfo released = Info(id);

            Assert.True(reserved.IsLocked);
            Assert.Equal("alice", reserved.LockedBy);
            Assert.False(released.IsLocked);
        }

        [Fact]
        public void The_cookies_the_session_plugin_hands_over_at_pageReady_carry_document_info_and_reserve()
        {
            string id = Upload(Write("handed.ixprj", "project"));
            // Writes the sign-in values the session reads, the same ones Host.SetRegistry writes.
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE"))
            {
                key.SetValue("PassportURL", "https://r1-eu1-iam.example.com");
                key.SetValue("Cas", "CASTGC=TGC-42-abc");
                key.SetValue("TenantId", "R1");
                key.SetValue("Tenant", "R1");
                key.SetValue("Cluster", "");
                key.SetValue("SubCluster", "");
            }
            // A separate connector whose CookieVisitor starts null, so the reservation below works
            // only if pageReady handed it the browser's cookies.
            var host = new HostConnector { BaseMyInspectionWorkDirectory = m_Platform.Work };
            var session = new MySessionControllerEvent();
            session.InitMySessionBrowser(m_Platform.SpaceUrl, "");
            session.ConnectBrowser(m_Platform.SpaceUrl + "/connect", Tenant, "alice", "https://r1-eu1-iam.example.com", host);
            // The newest browser is the session's; pageReady makes the session fill
            // host.CookieVisitor.
            SWCEFComBrowser.Browsers.Last().SendString("pageReady");

            m_Calls.setReserve(id, m_Platform.SpaceUrl, host, true);

            Assert.Equal("alice", Info(id).LockedBy);
        }

        [Fact]
        public void UploadOutputFiles_creates_a_document_holding_the_file()
        {
            string path = Write("report.csv", "a,b\n1,2\n");
            string id = Upload(path);
            Open(path, id);

            // Ids are 32 uppercase hexadecimal digits.
            Assert.Matches("^[0-9A-F]{32}$", id);
            Assert.Equal("a,b\n1,2\n", Download(id));
            // The download path is the cache root, the id as a folder and the document's stored
            // file name; the first argument does not replace that name.
            Assert.Equal(m_Platform.Work + "/" + id + "/report.csv", m_Calls.DownloadNonCadFilesFromPlatformAsync("x", id, m_Platform.Work + "/", m_Platform.SpaceUrl, m_Connector));
            // A name with a non-ASCII letter keeps its spelling through upload and download.
            string named = Upload(Write("Prüfbericht.csv", "x"));
            Assert.Equal(m_Platform.Work + "/" + named + "/Prüfbericht.csv", m_Calls.DownloadNonCadFilesFromPlatformAsync("x", named, m_Platform.Work + "/", m_Platform.SpaceUrl, m_Connector));
        }

        [Fact]
        public void UploadOutputFiles_with_an_id_revises_or_updates_the_document()
        {
            string path = Write("plan.txt", "v1");
            string first = Upload(path);
            Open(path, first);

            File.WriteAllText(path, "v2");
            // Revising gives a new id at revision B.1 and takes revise access from the first,
            // which keeps v1; updating without a new revision keeps the id and replaces the
            // content with v3.
            string revised = Upload(path, first, newRevision: true);
            File.WriteAllText(path, "v3");
            string updated = Upload(path, revised, newRevision: false);

            Assert.NotEqual(first, revised);
            Assert.Equal(revised, updated);
            Assert.Equal("B.1", Info(revised).Revision);
            Assert.False(Info(first).RevisionAccess);
            Assert.Equal("v1", Download(first));
            Assert.Equal("v3", Download(revised));
            // A file that does not exist gives an empty id instead of an exception.
            Assert.Equal("", Upload(Path.Combine(m_Platform.Work, "gone.txt"), revised));
        }

        [Fact]
        public void UploadOutputFiles_without_a_checkin_ticket_gives_an_empty_id()
        {
            // No checkin ticket can be had from the retired space, so both a new upload and an
            // update of an existing id answer empty.
            string path = Write("late.txt", "v1"), retired = m_Platform.SpaceUrl + "/retired";

            Assert.Equal("", m_Calls.UploadOutputFilesToPlatformAsync("", path, "", false, "", "", retired, CollabSpace, Tenant, false));
            // Upload(path) runs against the live space first, so the update has a real id to
            // target.
            Assert.Equal("", m_Calls.UploadOutputFilesToPlatformAsync("", path, Upload(path), false, "", "", retired, CollabSpace, Tenant, false));
        }

        [Fact]
        public void AttachToInspectionProject_relates_the_output_to_the_project()
        {
            string project = Upload(Write("job.ixprj", "project"));
            string output = Upload(Write("out.pdf", "%PDF"));
            Open(Path.Combine(m_Platform.Work, "out.pdf"), output);

            // The relation is stored as project id, kind Reference Document and direction to; an
            // upload made with sourceId gets the same relation.
            m_Calls.attachToInspectionProject(project, output, "out.pdf", m_Platform.SpaceUrl, Tenant, CollabSpace, false);
            string exported = Upload(Write("export.xml", "<x/>"), sourceId: project);

            Assert.Equal(new[] { project + "|Reference Document|to" }, m_Platform.Server.ParentsOf(output));
            Assert.Equal(new[] { project + "|Reference Document|to" }, m_Platform.Server.ParentsOf(exported));
        }

        [Fact]
        public void DownloadNonCadFiles_puts_a_MyInspectionWork_file_under_the_connectors_work_folder()
        {
            string id = Upload(Write("sheet.xlsx", "cells"));
            // A folder path containing MyInspectionWork is rebased under this directory: from
            // C:/Users/a/MyInspectionWork/Job1 only Job1 is kept, giving work/Job1/sheet.xlsx.
            m_Connector.BaseMyInspectionWorkDirectory = m_Platform.Work + "/work/";

            string path = m_Calls.DownloadNonCadFilesFromPlatformAsync("", id, "C:/Users/a/MyInspectionWork/Job1", m_Platform.SpaceUrl, m_Connector);

            Assert.Equal(m_Platform.Work + "/work/Job1/sheet.xlsx", path);
            Assert.Equal("cells", File.ReadAllText(path));
        }

        [Fact]
        public void Get3DDrivePathFromId_finds_the_documents_file_in_the_drive_folder()
        {
            // A unique tenant gives a drive folder no earlier run has filled.
            string tenant = "T" + Guid.NewGuid().ToString("N");
            string folder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Personal), "3DDrive", tenant);
            Directory.CreateDirectory(Path.Combine(folder, "ABC"));
            File.WriteAllText(Path.Combine(folder, "ABC", "drawing.pdf"), "%PDF");
            using (RegistryKey key = Registry.CurrentUser.CreateSubKey(@"Software\Tellenix Systemes\SolidWorks Inspection PDM\Servers\3DEXPERIENCE"))
                key.SetValue("RegistryUrl", m_Platform.SpaceUrl);
            try
            {
                // The id names a subfolder of the tenant's drive folder and its file is returned
                // with a forward slash inside; an id with no folder answers empty.
                Assert.Equal(Path.Combine(folder, "ABC/drawing.pdf"), m_Calls.Get3DDrivePathFromId("ABC", tenant));
                Assert.Equal("", m_Calls.Get3DDrivePathFromId("DEF", tenant));
            }
            finally
            {
                Directory.Delete(folder, true);
            }
        }

        [Fact]
        public void A_document_or_file_unknown_to_the_platform_gives_empty_answers_without_a_crash()
        {
            string cache = m_Platform.Work + "/";

            // An unknown id still gets its path, cache root plus id plus the given name, but no
            // file is written there.
            string path = m_Calls.DownloadNonCadFilesFromPlatformAsync("missing.pdf", "0000", cache, m_Platform.SpaceUrl, m_Connector);

            Assert.Equal(cache + "0000/missing.pdf", path);
            Assert.False(File.Exists(path));
            Assert.Equal("", m_Calls.GetParentPhysicalId("unknown.ixprj", m_Platform.Work, m_Connector));
            // A key mapped to null is answered like an unknown file, with an empty id.
            m_Connector.Files[Path.Combine(m_Platform.Work, "lost.ixprj")] = null;
            Assert.Equal("", m_Calls.GetParentPhysicalId("lost.ixprj", m_Platform.Work, m_Connector));
        }

        [Fact]
        public async Task SendRequest_carries_the_jar_cookies_of_the_url_and_sends_nothing_without_them()
        {
            string ticket = "/resources/v1/modeler/documents/files/CheckinTicket?tenant=" + Tenant;

            string signedIn = await m_Calls.SendRequest(m_Platform.SpaceUrl + ticket, HttpMethod.Put, "application/json", null);
            string noCookies = await m_Calls.SendRequest(m_Platform.SpaceUrl.Replace("127.0.0.1", "localhost") + ticket, HttpMethod.Put, "application/json", null);

            // A signed-in PUT to the ticket resource answers JSON containing a ticketparamname
            // field.
            Assert.Contains("\"ticketparamname\"", signedIn);
            Assert.Null(noCookies);
        }
    }
}
