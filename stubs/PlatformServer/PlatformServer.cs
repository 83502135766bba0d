// Stand-in for the platform's document web services: a small HTTP server on 127.0.0.1 that keeps documents (title,
// revision, state, reservation, files, parents) in memory. A session cookie names the user; calls that change data
// carry the session's CSRF token; files go up and down through one-time tickets of its file store (/fcs/). It speaks
// plain HTTP/1.1 over a socket, one request a connection, and takes a PUT without a body as an empty one.
using System;
using System.Collections.Generic;
using System.Collections.Specialized;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;
using System.Web;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;

namespace PlatformServer
{
    /// <summary>
    /// Keeps all data in memory inside this object and routes one request at a time under a single
    /// lock. Unlike a full HTTP/1.1 server, it closes each connection after one answer and sends
    /// every failure as a JSON body with the reason phrase Error. Sessions exist only through
    /// AddSession, with no sign-in endpoint, and each check-in ticket, receipt and download ticket
    /// works once.
    /// </summary>
    public class PlatformServer : IDisposable
    {
        public const string SessionCookie = "JSESSIONID";
        public const string CsrfName = "ENO_CSRF_TOKEN";
        private const string Documents = "/resources/v1/modeler/documents/";
        private const string TicketParamName = "__fcs__jobTicket";

        private class Session { public string User, Csrf; }
        private class StoredFile { public string Id, Title, Comments; public byte[] Bytes; public int Version; }
        private class Document
        {
            public string Id, Title, Revision, State, Comments, ReservedBy = "";
            public bool Latest = true;
            public List<StoredFile> Files = new List<StoredFile>();
            public List<string> Parents = new List<string>();
        }
        private class HttpError : Exception
        {
            public readonly int Status;
            public HttpError(int status, string message) : base(message) { Status = status; }
        }

        private class Request
        {
            public string Method, Path, ContentType;
            public NameValueCollection Query, Headers = new NameValueCollection(StringComparer.OrdinalIgnoreCase);
            public Dictionary<string, string> Cookies = new Dictionary<string, string>();
            public byte[] Body;
        }

        private readonly TcpListener m_Listener;
        private readonly object m_Lock = new object();
        private readonly Dictionary<string, Session> m_Sessions = new Dictionary<string, Session>();
        private readonly Dictionary<string, Document> m_Documents = new Dictionary<string, Document>();
        private readonly HashSet<string> m_CheckinTickets = new HashSet<string>();
        private readonly Dictionary<string, StoredFile> m_Receipts = new Dictionary<string, StoredFile>();
        private readonly Dictionary<string, StoredFile> m_DownloadTickets = new Dictionary<string, StoredFile>();

        public string BaseUrl { get; }

        public PlatformServer(int port)
        {
            BaseUrl = $"http://127.0.0.1:{port}/";
            m_Listener = new TcpListener(IPAddress.Loopback, port);
        }

        /// <summary>A signed-in user: requests carrying the cookie JSESSIONID=sessionId act as that user.</summary>
        public void AddSession(string sessionId, string user)
        {
            lock (m_Lock)
                m_Sessions[sessionId] = new Session { User = user, Csrf = NewId() };
        }

        /// <summary>The document's parents, each as "parent id|relation name|direction".</summary>
        public string[] ParentsOf(string id)
        {
            lock (m_Lock)
                return Find(id).Parents.ToArray();
        }

        public void Start()
        {
            m_Listener.Start();
            new Thread(() =>
            {
                while (true)
                {
                    TcpClient client;
                    try { client = m_Listener.AcceptTcpClient(); }
                    catch (Exception) { return; }
                    ThreadPool.QueueUserWorkItem(_ => Handle(client));
                }
            }) { IsBackground = true }.Start();
        }

        public void Dispose()
        {
            m_Listener.Stop();
        }

        private void Handle(TcpClient client)
        {
            using (client)
            using (NetworkStream stream = client.GetStream())
            {
                object answer;
                int status = 200;
                try
                {
                    Request request = Read(stream);
                    lock (m_Lock)
                        answer = Route(request);
                }
                catch (Exception e)
                {
                    status = e is HttpError ? ((HttpError)e).Status : 500;
                    answer = new JObject { ["success"] = false, ["statusCode"] = status, ["error"] = e.Message };
                }
                string contentType = answer is byte[] ? "application/octet-stream" : answer is string ? "text/plain" : "application/json";
                byte[] bytes = answer as byte[] ?? Encoding.UTF8.GetBytes(answer as string ?? ((JToken)answer).ToString(Formatting.None));
                byte[] head = Encoding.ASCII.GetBytes($"HTTP/1.1 {status} {(status == 200 ? "OK" : "Error")}\r\nContent-Type: {contentType}\r\n" +
                    $"Content-Length: {bytes.Length}\r\nConnection: close\r\n\r\n");
                stream.Write(head, 0, head.Length);
                stream.Write(bytes, 0, bytes.Length);
            }
        }

        /// <summary>Request line, headers (a 100 Continue where the client waits for one) and a body of
        /// Content-Length bytes, none without it.</summary>
        private static Request Read(NetworkStream stream)
        {
            var request = new Request();
            string[] line = ReadLine(stream).Split(' ');
            request.Method = line[0];
            // Only an origin-form target such as /path?query is read as intended here; an
            // absolute-form target, which HTTP/1.1 servers accept, is not read as its path.
            var target = new Uri("http://127.0.0.1" + line[1]);
            request.Path = target.AbsolutePath;
            request.Query = HttpUtility.ParseQueryString(target.Query);
            for (string header = ReadLine(stream); header != ""; header = ReadLine(stream))
            {
                int colon = header.IndexOf(':');
                request.Headers.Add(header.Substring(0, colon).Trim(), header.Substring(colon + 1).Trim());
            }
            request.ContentType = request.Headers["Content-Type"];
            foreach (string pair in (request.Headers["Cookie"] ?? "").Split(';', ','))
            {
                string[] nameValue = pair.Trim().Split(new[] { '=' }, 2);
                if (nameValue.Length == 2 && !nameValue[0].StartsWith("$"))
                    request.Cookies[nameValue[0]] = nameValue[1].Trim('"');
            }
            if ("100-continue".Equals(request.Headers["Expect"], StringComparison.OrdinalIgnoreCase))
                stream.Write(Encoding.ASCII.GetBytes("HTTP/1.1 100 Continue\r\n\r\n"), 0, 25);
            // A chunked body carries no Content-Length, so it is read here as empty, whereas
            // HTTP/1.1 servers decode Transfer-Encoding: chunked.
            request.Body = new byte[int.Parse(request.Headers["Content-Length"] ?? "0")];
            for (int read = 0; read < request.Body.Length;)
            {
                int n = stream.Read(request.Body, read, request.Body.Length - read);
                if (n == 0)
                    throw new HttpError(400, "body cut short");
                read += n;
            }
            return request;
        }

        private static string ReadLine(NetworkStream stream)
        {
            var line = new StringBuilder();
            for (int b = stream.ReadByte(); b != '\n'; b = stream.ReadByte())
            {
                if (b < 0)
                    throw new HttpError(400, "request cut short");
                if (b != '\r')
                    line.Append((char)b);
            }
            return line.ToString();
        }

        private object Route(Request request)
        {
            string path = request.Path, method = request.Method;
            byte[] body = request.Body;
            if (path == "/fcs/checkin" && method == "POST")
                return Checkin(request.ContentType, body);
            if (path == "/fcs/download" && method == "GET")
                return Download(request.Query["ticket"]);

            string cookie;
            Session session;
            if (!request.Cookies.TryGetValue(SessionCookie, out cookie) || !m_Sessions.TryGetValue(cookie, out session))
                throw new HttpError(401, "not signed in");
            JObject json = body.Length == 0 ? null : JObject.Parse(Encoding.UTF8.GetString(body));

            if (path == Documents + "files/CheckinTicket" && method == "PUT")
                return CheckinTicket(session);
            if (path == "/resources/lifecycle/revise/major" && method == "POST")
                return Revise(json);
            if (path == Documents && method == "POST")
                return CreateOrRelate(session, json, request.Query["parentRelName"], request.Query["parentDirection"]);
            if (path == Documents && method == "PUT")
                return UpdateFiles(session, json);
            if (path.StartsWith(Documents))
            {
                string[] parts = path.Substring(Documents.Length).Split(new[] { '/' }, StringSplitOptions.RemoveEmptyEntries);
                Document document = Find(parts[0]);
                if (parts.Length == 1 && method == "GET")
                    return Answer(session, DocumentJson(document));
                if (parts.Length == 2 && method == "PUT" && (parts[1] == "reserve" || parts[1] == "unreserve"))
                {
                    CheckCsrf(session, request.Headers[CsrfName]);
                    CheckNotReservedByOther(session, document);
                    document.ReservedBy = parts[1] == "reserve" ? session.User : "";
                    return Answer(session, DocumentJson(document));
                }
                if (parts.Length == 4 && method == "PUT" && parts[1] == "files" && parts[3] == "DownloadTicket")
                {
                    CheckCsrf(session, request.Headers[CsrfName]);
                    StoredFile file = document.Files.FirstOrDefault(f => f.Id == parts[2]) ?? throw new HttpError(404, "no file " + parts[2]);
                    string ticket = NewId();
                    m_DownloadTickets[ticket] = file;
                    return Answer(session, new JObject { ["dataelements"] = new JObject { ["ticketURL"] = BaseUrl + "fcs/download?ticket=" + ticket, ["fileName"] = file.Title } });
                }
            }
            throw new HttpError(404, method + " " + path);
        }

        private JObject CheckinTicket(Session session)
        {
            string ticket = NewId();
            m_CheckinTickets.Add(ticket);
            return Answer(session, new JObject { ["dataelements"] = new JObject { ["ticketURL"] = BaseUrl + "fcs/checkin", ["ticketparamname"] = TicketParamName, ["ticket"] = ticket } });
        }

        /// <summary>The file store takes a multipart form with a check-in ticket and a file, and answers a receipt.</summary>
        private string Checkin(string contentType, byte[] body)
        {
            var parts = ParseMultipart(contentType, body);
            var ticket = parts.FirstOrDefault(p => p.Item1 == TicketParamName);
            if (ticket == null || !m_CheckinTickets.Remove(Encoding.UTF8.GetString(ticket.Item3)))
                throw new HttpError(403, "no valid check-in ticket");
            var file = parts.FirstOrDefault(p => p.Item2 != null) ?? throw new HttpError(400, "no file");
            string receipt = NewId();
            m_Receipts[receipt] = new StoredFile { Title = file.Item2, Bytes = file.Item3 };
            return receipt;
        }

        private byte[] Download(string ticket)
        {
            StoredFile file;
            if (ticket == null || !m_DownloadTickets.TryGetValue(ticket, out file))
                throw new HttpError(404, "no download ticket");
            m_DownloadTickets.Remove(ticket);
            return file.Bytes;
        }

        /// <summary>Creates the documents in data, or, for an item with updateAction CREATE and an id, relates it to
        /// the parents in its related data.</summary>
        private JObject CreateOrRelate(Session session, JObject json, string relName, string direction)
        {
            CheckCsrf(session, (string)json["csrf"]?["value"]);
            var answers = new JArray();
            foreach (JToken item in json["data"])
            {
                Document document;
                if ((string)item["updateAction"] == "CREATE" && item["id"] != null)
                {
                    document = Find((string)item["id"]);
                    foreach (JToken parent in item["relateddata"]["parent"])
                        document.Parents.Add(Find((string)parent["id"]).Id + "|" + relName + "|" + direction);
                }
                else
                {
                    JToken elements = item["dataelements"];
                    document = new Document
                    {
                        Id = NewId(), Title = (string)elements["title"], Revision = (string)elements["revision"] ?? "A.1",
                        State = "IN_WORK", Comments = (string)elements["comments"]
                    };
                    foreach (JToken file in item["relateddata"]?["files"] ?? new JArray())
                        document.Files.Add(Receive(file["dataelements"]));
                    if (!string.IsNullOrEmpty((string)elements["parentId"]))
                        document.Parents.Add(Find((string)elements["parentId"]).Id + "|" + elements["parentRelName"] + "|" + elements["parentDirection"]);
                    m_Documents[document.Id] = document;
                }
                JObject answer = DocumentJson(document);
                answer["tempId"] = item["tempId"];
                answers.Add(answer);
            }
            return Answer(session, answers);
        }

        /// <summary>A new major revision of each document: next letter, same title and files; the old one is no
        /// longer the latest.</summary>
        private JObject Revise(JObject json)
        {
            var results = new JArray();
            foreach (JToken item in json["data"])
            {
                Document old = Find((string)item["physicalid"]);
                if (!old.Latest)
                    throw new HttpError(400, old.Id + " is not the latest revision");
                var revised = new Document
                {
                    Id = NewId(), Title = old.Title, State = "IN_WORK", Comments = old.Comments, Parents = old.Parents.ToList(),
                    Revision = (char)(old.Revision[0] + 1) + old.Revision.Substring(1),
                    Files = old.Files.Select(f => new StoredFile { Id = NewId(), Title = f.Title, Comments = f.Comments, Bytes = f.Bytes, Version = 1 }).ToList()
                };
                old.Latest = false;
                m_Documents[revised.Id] = revised;
                results.Add(new JObject { ["physicalid"] = revised.Id });
            }
            return new JObject { ["success"] = true, ["statusCode"] = 200, ["results"] = results };
        }

        /// <summary>Files with updateAction REVISE get a new version from the receipt's bytes (the file of the same
        /// title, else the first; a document without files gets one).</summary>
        private JObject UpdateFiles(Session session, JObject json)
        {
            CheckCsrf(session, (string)json["csrf"]?["value"]);
            var answers = new JArray();
            foreach (JToken item in json["data"])
            {
                Document document = Find((string)item["id"]);
                CheckNotReservedByOther(session, document);
                foreach (JToken file in item["relateddata"]?["files"] ?? new JArray())
                {
                    if ((string)file["updateAction"] != "REVISE")
                        continue;
                    StoredFile received = Receive(file["dataelements"]);
                    StoredFile stored = document.Files.FirstOrDefault(f => f.Title == received.Title) ?? document.Files.FirstOrDefault();
                    if (stored == null)
                        document.Files.Add(received);
                    else
                    {
                        stored.Title = received.Title;
                        stored.Bytes = received.Bytes;
                        stored.Comments = received.Comments;
                        stored.Version++;
                    }
                }
                answers.Add(DocumentJson(document));
            }
            return Answer(session, answers);
        }

        private StoredFile Receive(JToken elements)
        {
            StoredFile upload;
            string receipt = (string)elements["receipt"] ?? "";
            if (!m_Receipts.TryGetValue(receipt, out upload))
                throw new HttpError(400, "unknown receipt " + receipt);
            m_Receipts.Remove(receipt);
            return new StoredFile { Id = NewId(), Title = (string)elements["title"] ?? upload.Title, Comments = (string)elements["comments"], Bytes = upload.Bytes, Version = 1 };
        }

        private Document Find(string id)
        {
            Document document;
            if (id == null || !m_Documents.TryGetValue(id, out document))
                throw new HttpError(404, "no document " + id);
            return document;
        }

        private static void CheckCsrf(Session session, string token)
        {
            if (token != session.Csrf)
                throw new HttpError(403, "CSRF token missing or wrong");
        }

        private static void CheckNotReservedByOther(Session session, Document document)
        {
            if (document.ReservedBy != "" && document.ReservedBy != session.User)
                throw new HttpError(409, "reserved by " + document.ReservedBy);
        }

        private static JObject Answer(Session session, JToken data)
        {
            return new JObject
            {
                ["success"] = true, ["statusCode"] = 200,
                ["csrf"] = new JObject { ["name"] = CsrfName, ["value"] = session.Csrf },
                ["data"] = data is JArray ? data : new JArray(data)
            };
        }

        private static JObject DocumentJson(Document document)
        {
            return new JObject
            {
                ["id"] = document.Id, ["type"] = "Document",
                ["dataelements"] = new JObject
                {
                    ["title"] = document.Title, ["revision"] = document.Revision, ["state"] = document.State,
                    ["reservedby"] = document.ReservedBy, ["comments"] = document.Comments,
                    ["hasReviseAccess"] = document.Latest ? "TRUE" : "FALSE", ["isLatestRevision"] = document.Latest ? "TRUE" : "FALSE"
                },
                ["relateddata"] = new JObject
                {
                    ["files"] = new JArray(document.Files.Select(f => new JObject
                    {
                        ["id"] = f.Id, ["dataelements"] = new JObject { ["title"] = f.Title, ["comments"] = f.Comments, ["versionNumber"] = f.Version }
                    }))
                }
            };
        }

        private static string NewId()
        {
            return Guid.NewGuid().ToString("N").ToUpperInvariant();
        }

        /// <summary>The parts of a multipart form body as (name, file name or null, content).</summary>
        private static List<Tuple<string, string, byte[]>> ParseMultipart(string contentType, byte[] body)
        {
            string boundary = Regex.Match(contentType ?? "", "boundary=\"?([^\";]+)").Groups[1].Value;
            byte[] delimiter = Encoding.ASCII.GetBytes("\r\n--" + boundary), headerEnd = Encoding.ASCII.GetBytes("\r\n\r\n");
            var parts = new List<Tuple<string, string, byte[]>>();
            // The first delimiter has no CRLF before it.
            int start = IndexOf(body, Encoding.ASCII.GetBytes("--" + boundary), 0);
            while (start >= 0)
            {
                start += delimiter.Length - (parts.Count == 0 ? 2 : 0);
                if (start + 1 >= body.Length || (body[start] == '-' && body[start + 1] == '-'))
                    break;
                int headersEnd = IndexOf(body, headerEnd, start);
                int next = IndexOf(body, delimiter, headersEnd);
                if (headersEnd < 0 || next < 0)
                    throw new HttpError(400, "bad multipart body");
                string headers = Encoding.UTF8.GetString(body, start, headersEnd - start);
                string name = Regex.Match(headers, " name=\"([^\"]*)\"").Groups[1].Value;
                Match fileName = Regex.Match(headers, "filename=\"([^\"]*)\"");
                int contentStart = headersEnd + headerEnd.Length;
                parts.Add(Tuple.Create(name, fileName.Success ? fileName.Groups[1].Value : null, body.Skip(contentStart).Take(next - contentStart).ToArray()));
                start = next;
            }
            return parts;
        }

        private static int IndexOf(byte[] data, byte[] pattern, int from)
        {
            for (int i = Math.Max(from, 0); i <= data.Length - pattern.Length; i++)
            {
                int j = 0;
                while (j < pattern.Length && data[i + j] == pattern[j])
                    j++;
                if (j == pattern.Length)
                    return i;
            }
            return -1;
        }
    }
}
