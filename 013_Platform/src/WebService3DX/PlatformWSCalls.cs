/*
 * Carries out document operations on the platform's REST document service for a COM caller:
 * reading metadata, reserving, uploading a file to create or revise a document, linking documents
 * and downloading a file. Requests go one of two ways. SendRequest uses HttpClient with cookies
 * from the browser helper; the other methods build HttpWebRequest calls with cookies from the
 * connector held in _iec, which only the methods taking a connector argument set. Uploads run in a
 * fixed order: check-in ticket and CSRF token, a multipart post of the file that returns a
 * receipt, then a JSON body carrying that receipt. Downloads fetch the document, then a download
 * ticket, then the file.
 */
using System;
using System.IO;
using System.Xml;
using System.Net;
using System.Net.Http;
using System.Text;
using System.Diagnostics;
using System.Runtime.InteropServices;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Platform.GetFileInfoJSONData;
using CookieJson;
using CefHelper;
using Platform.WSCalls.CheckinLinkWithRefLinkResponse;
using System.Net.Cache;
using System.Windows.Forms;
using System.Net.NetworkInformation;
using System.Runtime.Serialization.Json;
using Platform.NewRevisionData;
using Platform.CheckinWithRefLink;
using Platform.CheckinTicketJSONData;
using Platform.UpdateFileData;
using Platform.UpdateRelationData;
using Platform.FileExportData;
using Platform.CSRFJSONData;
using Platform.DownloadTicketJSONData;
using Newtonsoft.Json;
using SWX3DDriveAddin;

namespace WebService3DX
{
    /// <summary>
    /// COM-exposed class with a fixed GUID. The connector, the cached proxy credentials and the
    /// maturity-map flag carry over between calls on the same instance.
    /// </summary>
    [ComVisible(true)]
    [Guid("456743E7-CA49-4C02-84BE-E5CAD575D849")]
    public class PlatformWSCalls : IPlatformWSCalls
    {
		/// <summary>
		/// Proxy credentials are fetched once from WebServiceProxyHelper and reused for every later
		/// request on this instance; see GetProxyUsername.
		/// </summary>
		private string mProxyUserName;
		private string mProxyPassword;
		/// <summary>
		/// Connector passed in by COM callers. Its CookieVisitor supplies the session cookies for
		/// the HttpWebRequest calls, and its base directory is used for the work cache. It stays
		/// null until a method that takes the connector gets an argument of this type, and each
		/// such call replaces it.
		/// </summary>
		private _3DExperience.IInspectionPowerByConnector _iec;
		/// <summary>
		/// Serializes the connector lookups in GetParentPhysicalId; no other method takes this
		/// lock.
		/// </summary>
		private readonly object _lockObject = new object();
        /// <summary>
        /// This flag is per instance while the map it guards is static, so each new instance
        /// reloads the file once and replaces the shared map.
        /// </summary>
        private bool getNlsMaturityState;
        private static Dictionary<string, string> nlsMaturityStateMap;
        /// <summary>
        /// Builds a map from internal maturity-state names to display names by reading every
        /// element node of the XML response cached in the temp folder. A missing file gives an
        /// empty map. For &lt;element name="IN_WORK" nlsname="In Work"/&gt; the map gets IN_WORK
        /// -&gt; In Work.
        /// </summary>
        public Dictionary<string, string> getMaturityState()
        {
            XmlDocument xmlDocForMaturity = new XmlDocument();
            Dictionary<string, string> result = new Dictionary<string, string>();
            string path = Path.Combine(XmlTemporaryPath, "getnlsforadmintypesResponse.xml");
            if (System.IO.File.Exists(path))
            {
                string responseMaturity = System.IO.File.ReadAllText(path);
                xmlDocForMaturity.LoadXml(responseMaturity);
                XmlNodeList nodeListForMaturity = xmlDocForMaturity.GetElementsByTagName("element");
                string elementKey = "";
                string elementValue = "";
                // elementKey and elementValue are declared outside the loop, so an element that
                // lacks one of the two attributes keeps the previous element's value. A repeated
                // name makes Dictionary.Add throw an ArgumentException.
                foreach (var item in nodeListForMaturity)
                {
                    foreach (XmlAttribute att in ((XmlNode)item).Attributes)
                    {
                        if (att.Name == "name")
                        {
                            elementKey = att.Value;
                        }

                        if (att.Name == "nlsname")
                        {
                            elementValue = att.Value;
                        }
                    }
                    result.Add(elementKey, elementValue);
                }
            }
            return result;
        }

        /// <summary>
        /// Posts postParameters as one multipart/form-data body. A fresh boundary is made on each
        /// call, GetMultipartFormData builds the body in memory, and SendRequest sends it.
        /// SendRequest's result (body text, empty string or null) is returned unchanged.
        /// </summary>
        public async Task<string> MultipartFormDataPost(string postUrl, string userAgent, Dictionary<string, object> postParameters)
        {
            // {0:N} writes the GUID as 32 hex digits with no hyphens, so the boundary is ten
            // dashes followed by those digits, a string unlikely to occur inside the data.
            string formDataBoundary = String.Format("----------{0:N}", Guid.NewGuid());
            string contentType = "multipart/form-data; boundary=" + formDataBoundary;

            byte[] formData = GetMultipartFormData(postParameters, formDataBoundary);
            return await SendRequest(postUrl, HttpMethod.Post, contentType, formData);
        }

        /// <summary>
        /// Temp-folder subdirectory where getMaturityState looks for the maturity-name XML. As a
        /// static readonly field it is initialized before any instance method runs, even though it
        /// is declared after getMaturityState.
        /// </summary>
        private static readonly string XmlTemporaryPath = Path.Combine(
                                new string[] { Path.GetTempPath(),
                                    Path.Combine("SOLIDWORKS","PlatformInspectionAddin")
                                });
    
        private static readonly Encoding encoding = Encoding.UTF8;
        /// <summary>
        /// Writes each parameter as a form part: a boundary line, a Content-Disposition header and
        /// a blank line, then the value. Non-file values pass through string.Format, so their
        /// ToString text is sent; FileParameter bytes are copied raw. A missing file name falls
        /// back to the parameter key, and a missing content type falls back to
        /// application/octet-stream.
        /// </summary>
        private static byte[] GetMultipartFormData(Dictionary<string, object> postParameters, string boundary)
        {
            Stream formDataStream = new System.IO.MemoryStream();
            // A CRLF is written before every part except the first, which closes the previous
            // part's value; the footer starts with a CRLF to close the last one. For a text part
            // t=v and a file part the layout is: --B, headers, v, CRLF, --B, headers, bytes, CRLF,
            // --B--, CRLF.
            bool needsCLRF = false;

            foreach (var param in postParameters)
            {
                if (needsCLRF)
                    formDataStream.Write(encoding.GetBytes("\r\n"), 0, encoding.GetByteCount("\r\n"));

                needsCLRF = true;

                if (param.Value is FileParameter)
                {
                    FileParameter fileToUpload = (FileParameter)param.Value;

                    // Add just the first part of this param, since we will write the file data directly to the Stream
                    string header = string.Format("--{0}\r\nContent-Disposition: form-data; name=\"{1}\"; filename=\"{2}\"\r\nContent-Type: {3}\r\n\r\n",
                        boundary,
                        param.Key,
                        fileToUpload.FileName ?? param.Key,
                        fileToUpload.ContentType ?? "application/octet-stream");

                    formDataStream.Write(encoding.GetBytes(header), 0, encoding.GetByteCount(header));

                    // Write the file data directly to the Stream, rather than serializing it to a string.
                    formDataStream.Write(fileToUpload.File, 0, fileToUpload.File.Length);
                }
                else
                {
                    string postData = string.Format("--{0}\r\nContent-Disposition: form-data; name=\"{1}\"\r\n\r\n{2}",
                        boundary,
                        param.Key,
                        param.Value);
                    formDataStream.Write(encoding.GetBytes(postData), 0, encoding.GetByteCount(postData));
                }
            }

            // Add the end of the request.  Start with a newline
            string footer = "\r\n--" + boundary + "--\r\n";
            formDataStream.Write(encoding.GetBytes(footer), 0, encoding.GetByteCount(footer));

            // Dump the Stream into a byte[]
            formDataStream.Position = 0;
            byte[] formData = new byte[formDataStream.Length];
            formDataStream.Read(formData, 0, formData.Length);
            formDataStream.Close();

            return formData;
        }

        /// <summary>
        /// Sends one request with HttpClient, authenticated by the browser cookies for url. Returns
        /// null when the browser helper has no cookies for url, an empty string on a non-success
        /// status or an HttpRequestException, and the response body otherwise; other exceptions
        /// reach the caller. A null byteData sends no content, and contentType and securityContext
        /// are then ignored.
        /// </summary>
        public async Task<string> SendRequest(string url, HttpMethod requestMethod, string contentType, byte[] byteData, string securityContext = "")
        {
            string response = string.Empty;
            try
            {
                // Sets TLS 1.2 on the process-wide ServicePointManager, so the setting also
                // applies to HttpWebRequest calls made afterwards.
                System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
                string[] jsonHttpCookies = MyCefHelper.GetInstance().GetSyncCookies(url);
                // With no cookies there is no session to send, so no request is made and null is
                // returned. Callers that deserialize the result must allow for null.
                if (!jsonHttpCookies.Any())
                    return null;

                var handler = new HttpClientHandler();
                handler.CookieContainer = new System.Net.CookieContainer();

                foreach (string json in jsonHttpCookies)
                {
                    // Each entry is a JSON cookie object. Only its name, value and domain are
                    // copied into the container, so any path, expiry or secure flag is not carried
                    // over.
                    var myCefCookie = JsonConvert.DeserializeObject<global::CookieJson.Rootobject>(json);
                    var cookie = new System.Net.Cookie(myCefCookie.name, myCefCookie.value) { Domain = myCefCookie.domain };
                    handler.CookieContainer.Add(cookie);
                    handler.PreAuthenticate = true;
                }

                using (var client = new HttpClient(handler))
                {
                    var requestJSON = new HttpRequestMessage() { Method = requestMethod, RequestUri = new Uri(url) };

                    if (byteData != null)
                    {
                        var content = new ByteArrayContent(byteData);
                        content.Headers.Add("Content-Type", contentType);

                        // The security context travels as a content header, so it is sent only on
                        // requests that have a body.
                        if (!string.IsNullOrEmpty(securityContext))
                             content.Headers.Add("SecurityContext", securityContext);

                        requestJSON.Content = content;
                    }
                    // Proxy credentials are set only when the helper reports a proxy and the
                    // handler exposes one; they come from the per-instance cache.
                    if (WebServiceProxyHelper.s_HasProxy && handler.Proxy != null)
                    {
                        handler.Proxy.Credentials = new System.Net.NetworkCredential(GetProxyUsername(url), GetProxyPassword(url));
                    }

                    var responseJSON = await client.SendAsync(requestJSON);

                    // A failing status leaves response as the empty string instead of throwing.
                    if (responseJSON.IsSuccessStatusCode)
                    {
                        response = responseJSON.Content.ReadAsStringAsync().Result;
                    }
                }
            }
            catch (HttpRequestException ex)
            {
                Trace.WriteLine("Exception with SendRequest:" + ex.Message);
            }

            return response;
        }
		/// <summary>
		/// Returns the cached proxy user name and asks WebServiceProxyHelper for spaceUrl only
		/// while the cache is null or empty. The first non-empty answer is kept for the instance,
		/// so later calls with a different URL get the same name.
		/// </summary>
		public string GetProxyUsername(string spaceUrl)
		{
			if (string.IsNullOrEmpty(mProxyUserName))
			{
				mProxyUserName = WebServiceProxyHelper.GetProxyUsername(spaceUrl);
			}

			return mProxyUserName;
		}

		/// <summary>
		/// Same lazy caching as GetProxyUsername, applied to the password.
		/// </summary>
		public string GetProxyPassword(string spaceUrl)
		{
			if (string.IsNullOrEmpty(mProxyPassword))
			{
				mProxyPassword = WebServiceProxyHelper.GetProxyPassword(spaceUrl);
			}

			return mProxyPassword;
		}

		
		/// <summary>
		/// Looks up a file through the connector and returns its object id. Returns an empty string
		/// when the connector does not know the file or reports that it is not on the server. An
		/// argument that is not of the connector type leaves the previously stored _iec in use.
		/// </summary>
		public string GetParentPhysicalId(string fileName, string FilePath, [MarshalAs( UnmanagedType.IDispatch )] object iEConnector)
		{
			if (iEConnector is _3DExperience.IInspectionPowerByConnector)
			{
				_iec = (_3DExperience.IInspectionPowerByConnector)iEConnector;
			}
			string rtnPhysicalId = "";
			// The lock is released on both return paths below; it stops concurrent callers from
			// querying the connector at the same time.
			Monitor.Enter(_lockObject);
			// Only the name part of fileName is passed, and the directory comes from FilePath; for
			// fileName C:\a\b.txt the name is b.txt.
			string name = Path.GetFileName(fileName);
			string filePath = FilePath;
			_3DExperience.PlatformFileInfo platformfileinfo = _iec.GetFileInfo(name, filePath, true, true);
			// A file unknown to the connector, or known but not on the server, yields an empty id.
			if(platformfileinfo == null || platformfileinfo.ExistsOnServer == false)
			{
				Monitor.Exit(_lockObject);
				return rtnPhysicalId;
			}

			rtnPhysicalId = platformfileinfo.Oid;
			Monitor.Exit(_lockObject);

			return rtnPhysicalId;
		}
        
        /// <summary>
        /// Returns a WebServiceFileInfo for a document. The defaults set first (on server,
        /// unlocked, check-in and revision access, empty owner, state and revision) are returned as
        /// they are when PhysId is empty or no connector is stored yet. Otherwise the document is
        /// fetched, and its first data entry overrides the lock owner, id, revision, revision
        /// access and state. HasCheckinAccess stays true and Owner stays empty in both cases.
        /// </summary>
        public WebServiceFileInfo GetWebDocumentFileInfo(string fileName, string directory, string PhysId, string spaceURL, string currSelectedCollabSpace)
		{
			WebServiceFileInfo webFileInfo = new WebServiceFileInfoClass();
			webFileInfo.ExistsOnServer = true;
			webFileInfo.FilePath = directory + "/" + fileName;
			webFileInfo.HasCheckinAccess = true;
			webFileInfo.LockedBy = "";
			if(string.IsNullOrEmpty(webFileInfo.LockedBy))
			{
				webFileInfo.IsLocked = false;
			}
			else
			{
				webFileInfo.IsLocked = true;
			}
			webFileInfo.Oid = PhysId;
			webFileInfo.IsModifiedLocally = false;
			webFileInfo.Owner = "";
			webFileInfo.RevisionAccess = true;
			webFileInfo.State = "";
			webFileInfo.Revision = "";
			if(!string.IsNullOrEmpty(PhysId))
			{
				FileInfoJSONData fileInfoJSONData = null;
				// Without a connector there are no cookies to authenticate the request, so the
				// defaults are returned.
				if(_iec == null)
				{
					return webFileInfo;
				}
				
				string webResponse = "";

				string uri = (spaceURL + ("/resources/v1/modeler/documents/" + PhysId));
				System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
				HttpWebRequest request = (HttpWebRequest)System.Net.WebRequest.Create(uri);
				request.Method = "GET";
				request.Accept = "application/json";
				request.UserAgent = "SLW";
				request.KeepAlive = true;
				// BypassCache forces a fresh read, so a lock or state change made since the last
				// read is seen.
				request.CachePolicy = new RequestCachePolicy(RequestCacheLevel.BypassCache);
				CookieContainer requestCookieContainer = new CookieContainer();
				foreach (KeyValuePair<string, System.Net.Cookie> item in _iec.CookieVisitor.getAllCookies())
				{
					requestCookieContainer.Add(item.Value);
				}
				request.CookieContainer = requestCookieContainer;
				if (WebServiceProxyHelper.s_HasProxy && request.Proxy !=null)
				{
					request.Proxy.Credentials = new NetworkCredential(GetProxyUsername(spaceURL), GetProxyPassword(spaceURL));
				}
				// GetResponse throws a WebException on an error status or a network failure. It is
				// not caught here and reaches the caller.
				Stream webStream = (request.GetResponse()).GetResponseStream();
				
				Encoding responseEncoding = Encoding.GetEncoding("utf-8");
				webResponse = new StreamReader(webStream, responseEncoding).ReadToEnd();
				webStream.Close();
				
				// The body text is re-encoded as UTF-8 bytes because DataContractJsonSerializer
				// reads from a stream.
				fileInfoJSONData = (FileInfoJSONData)new DataContractJsonSerializer(typeof(FileInfoJSONData)).
							  ReadObject(new MemoryStream(Encoding.UTF8.GetBytes(webResponse)));
				if(fileInfoJSONData != null)
				{
					// The maturity-name map is loaded once per instance, on the first document
					// response that parses.
					if (!getNlsMaturityState)
                    {
                        nlsMaturityStateMap = getMaturityState();
                        getNlsMaturityState = true;
                    }

					webFileInfo.ExistsOnServer = true;
					webFileInfo.FilePath = directory + "/" + fileName;
                    // Only the first data entry of the response is read, here and in the fields
                    // below.
                    string revieseaccess = fileInfoJSONData.data[0].dataelements.hasReviseAccess;
                    webFileInfo.HasCheckinAccess = true;
					webFileInfo.LockedBy = fileInfoJSONData.data[0].dataelements.reservedby;
					if(string.IsNullOrEmpty(webFileInfo.LockedBy))
					{
						webFileInfo.IsLocked = false;
					}
					else
					{
						webFileInfo.IsLocked = true;
					}

					webFileInfo.Oid = fileInfoJSONData.data[0].id;
					webFileInfo.IsModifiedLocally = false;
					webFileInfo.Owner = "";
					webFileInfo.Revision = fileInfoJSONData.data[0].dataelements.revision;
                    // The check is case-insensitive: "true" or "TRUE" gives true, and "false"
                    // gives false.
                    webFileInfo.RevisionAccess = revieseaccess.ToUpper().Contains("TRUE");
                    string state = fileInfoJSONData.data[0].dataelements.state;
                    string value;
                    // The raw state name is replaced by its display name when the map has one.
                    // Otherwise the raw name is kept, as happens for every state when the XML file
                    // was missing and the map is empty.
                    if (nlsMaturityStateMap.TryGetValue(state, out value))
                    {
                        webFileInfo.State = value;
                    }
                    else
                    {
                        webFileInfo.State = fileInfoJSONData.data[0].dataelements.state;
                    }
                }
			}
			return webFileInfo;
		}
		

		/// <summary>
		/// Reserves or releases a document with two requests that share one cookie container. A GET
		/// of the document obtains the CSRF token, then a PUT to its reserve or unreserve endpoint
		/// carries that token. Sharing the container also passes any cookies set by the first
		/// response on to the second. Responses are only traced, and HTTP errors surface as
		/// WebExceptions from GetResponse.
		/// </summary>
		public void setReserve(string PhysId, string spaceURL, [MarshalAs( UnmanagedType.IDispatch )] object iEConnector, bool reserve)
		{
			if (iEConnector is _3DExperience.IInspectionPowerByConnector)
			{
				_iec = (_3DExperience.IInspectionPowerByConnector)iEConnector;
			}
			string webResponse = "";
			string ENO_CSRF_TOKEN = "";
			CookieContainer requestCookieContainer = new CookieContainer();
			foreach (KeyValuePair<string, System.Net.Cookie> item in _iec.CookieVisitor.getAllCookies())
			{
				requestCookieContainer.Add(item.Value);
			}
			
			var uri = (spaceURL 
				+ ("/resources/v1/modeler/documents/" + PhysId));
			System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
			HttpWebRequest request = (HttpWebRequest)System.Net.WebRequest.Create(uri);
			request.Method = "GET";
			request.Accept = "application/json";
			request.UserAgent = "SLW";
			request.KeepAlive = true; //send reuse connection headers
			request.CookieContainer = requestCookieContainer;
			if (WebServiceProxyHelper.s_HasProxy && request.Proxy !=null)
			{
				request.Proxy.Credentials = new NetworkCredential(GetProxyUsername(spaceURL), GetProxyPassword(spaceURL));
			}
			Stream webStream = (request.GetResponse()).GetResponseStream();
			        
			Encoding responseEncoding = Encoding.GetEncoding("utf-8");
			webResponse = new StreamReader(webStream, responseEncoding).ReadToEnd();
			webStream.Close();
			Trace.WriteLine("\nResponse stream received:\n" + webResponse);
			Trace.WriteLine("");
	
			JsCSRF csrftoken =  (JsCSRF)new DataContractJsonSerializer(typeof(JsCSRF)).
						  ReadObject(new MemoryStream(Encoding.UTF8.GetBytes(webResponse)));
			// Only a token named ENO_CSRF_TOKEN is used; any other name leaves the header value
			// empty.
			if(csrftoken.csrf.name.Equals("ENO_CSRF_TOKEN"))
			{
				ENO_CSRF_TOKEN = csrftoken.csrf.value;
			}
			
			System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
			// reserve picks the endpoint: true gives .../reserve/ and false gives .../unreserve/.
			if(reserve)
			{
				uri = (spaceURL 
				+ ("/resources/v1/modeler/documents/" + PhysId + "/reserve/"));
			}
			else
			{
				uri = (spaceURL 
				+ ("/resources/v1/modeler/documents/" + PhysId + "/unreserve/"));
			}
			HttpWebRequest request1 = (HttpWebRequest)System.Net.WebRequest.Create(uri);
			request1.Method = "PUT";
			request1.Accept = "application/json";
			request1.UserAgent = "SLW";
			request1.KeepAlive = true; //send reuse connection headers
			request1.Headers["ENO_CSRF_TOKEN"] = ENO_CSRF_TOKEN;
			request1.CookieContainer = requestCookieContainer;
			if (WebServiceProxyHelper.s_HasProxy && request1.Proxy !=null)
			{
				request1.Proxy.Credentials = new NetworkCredential(GetProxyUsername(spaceURL), GetProxyPassword(spaceURL));
			}
			Stream webStream1 = (request1.GetResponse()).GetResponseStream();
			
			webResponse = new StreamReader(webStream1, responseEncoding).ReadToEnd();
			webStream1.Close();
			Trace.WriteLine("\nResponse stream received:\n" + webResponse);
			Trace.WriteLine("");
		}
		
		/// <summary>
		/// Links document PhysId to sourceFilePhID with a Reference Document relation, and does
		/// nothing when PhysId is empty. A check-in ticket is requested only for the CSRF token it
		/// returns, which the POST body must carry. blExport sets the direction: true gives
		/// parentDirection=from and false gives to.
		/// </summary>
		public void attachToInspectionProject(string sourceFilePhID, string PhysId, string filePathToUpload, string spaceURL,string tenant, string currSelectedCollabSpace, bool blExport)
		{
			if(!string.IsNullOrEmpty(PhysId))
			{
				// Adds the ctx:: prefix when it is missing, so "Space1" becomes "ctx::Space1" and
				// "ctx::Space1" stays as it is.
				string securityContext = currSelectedCollabSpace.StartsWith("ctx::") ? currSelectedCollabSpace : ("ctx::" + currSelectedCollabSpace);
				var url = spaceURL;
				var uri0 = "/resources/v1/modeler/documents/files/CheckinTicket?" + string.Format("tenant={0}&e6w-lang=en&e6w-timezone=-330&xrequestedwith=xmlhttprequest", tenant);
				url += uri0;
				// Task.Run moves the awaited call onto the thread pool, so its continuations do
				// not need the caller's synchronization context while this thread waits.
				Task<string> task = Task.Run(async () => await SendRequest(url, HttpMethod.Put, "application/json", null));
				task.Wait();
				string response = task.Result;
				var checkinTicketBody =
						JsonConvert.DeserializeObject<Platform.CheckinTicketJSONData.Rootobject>(response);
				// A response that parses to null, or a ticket that reports failure, ends the call
				// after a trace, and nothing is linked.
				if (checkinTicketBody == null || !checkinTicketBody.success)
				{
					Trace.WriteLine("WS call error - problem with PUT call");
					return;
				}
				
				var checkinTicketdataElement = checkinTicketBody.data[0].dataelements;

				// The update body names PhysId as the document with action CREATE and
				// sourceFilePhID as its single parent, and carries the ticket's CSRF name and
				// value.
				UpdateRelData updateRelData = new UpdateRelData();
				updateRelData.data = new List<UpdateRelData.Data>();
				updateRelData.data.Add(new UpdateRelData.Data());
				updateRelData.data[0].id = PhysId;
				updateRelData.data[0].updateAction = "CREATE";
				updateRelData.csrf = new UpdateRelData.Csrf();
				updateRelData.csrf.name = checkinTicketBody.csrf.name;
				updateRelData.csrf.value = checkinTicketBody.csrf.value;
				updateRelData.data[0].relateddata = new UpdateRelData.RelatedData();
				updateRelData.data[0].relateddata.parent = new UpdateRelData.Parents[1];
				updateRelData.data[0].relateddata.parent[0] = new UpdateRelData.Parents();
				updateRelData.data[0].relateddata.parent[0].id = sourceFilePhID;
				string updateRelJsonString = JsonConvert.SerializeObject(updateRelData);
				string wsurl = spaceURL + "/resources/v1/modeler/documents/" + PhysId;
				wsurl += "&SecurityContext=" + securityContext;
				string fromOrTo;
				if(blExport)
				{
					fromOrTo = "from";
				}else
				{
					fromOrTo = "to";
				}
				wsurl = spaceURL;
				uri0 = string.Format("/resources/v1/modeler/documents/?parentRelName=Reference Document&parentDirection={0}&tenant={1}&e6w-lang=en&e6w-timezone=-330&xrequestedwith=xmlhttprequest", fromOrTo, tenant);
				wsurl += uri0;
				byte[] data = Encoding.ASCII.GetBytes(updateRelJsonString);
				var httpMeth = HttpMethod.Post;
				// Here the security context goes as a content header, which SendRequest adds only
				// because this request has a body.
				Task<string>  task2 = Task.Run( async () => await SendRequest(wsurl, httpMeth, "application/json", data, securityContext));
				task2.Wait();
				string response2s = task2.Result;
			}
		}
		
		/// <summary>
		/// Uploads a local file as a new file version of an existing document and returns the
		/// document's id, which is the new revision's id when isNewRevision is true. The steps run
		/// in order because each needs the one before: optional major revise, check-in ticket,
		/// multipart upload for a receipt, GET of the document, then a PUT that attaches the
		/// receipt. An empty string is returned only when the file is missing or the ticket fails.
		/// The GET reads cookies from _iec, so a connector must already be stored.
		/// </summary>
		public string UpdateFilesToPlatformAsync(string sourceFilePhID, string filePathToUpload, string filePhysID, bool isNewRevision,
        string revision, string revisionComment, string spaceURL, string currSelectedCollabSpace, string tenant, bool blExport)
        {
			string newOid = "";
			
			string securityContext = currSelectedCollabSpace.StartsWith("ctx::") ? currSelectedCollabSpace : ("ctx::" + currSelectedCollabSpace);
			
			// A missing local file returns the empty string before any request is sent.
			if(!System.IO.File.Exists(filePathToUpload))
            {
                Trace.WriteLine("File does not exist");
                return newOid;
            }
			var url = spaceURL;
			var uri0 = "";
			// A major revise of filePhysID yields the new revision's physicalid, which replaces
			// filePhysID for the upload and for the return value.
			if (isNewRevision)
			{
				string newRevisionTicket = string.Format("/resources/lifecycle/revise/major?tenant={0}", tenant);
                newRevisionTicket += "&xrequestedwith=xmlhttprequest";
                newRevisionTicket = url + newRevisionTicket;
                //***** Create the New Revision in DB and return new PID ****//
                JsNewRevisionData newRevisionData = new JsNewRevisionData();
                newRevisionData.data = new List<JsNewRevisionData.Data>();
                newRevisionData.data.Add(new JsNewRevisionData.Data());
                newRevisionData.data[0].physicalid = filePhysID;
                string jsonString = JsonConvert.SerializeObject(newRevisionData);
                byte[] data = Encoding.ASCII.GetBytes(jsonString);
                var taskNewRev = Task.Run(async () => await SendRequest(newRevisionTicket, HttpMethod.Post, "application/json", data, securityContext));
                taskNewRev.Wait();

                string response = taskNewRev.Result;
				// The revise response is read as JSON, and the physicalid of its first result is
				// taken.
				var newRevobject = 
				(JsNewRevisionResponseData)new DataContractJsonSerializer(typeof(JsNewRevisionResponseData)).ReadObject(
				new MemoryStream(Encoding.UTF8.GetBytes(response)));
				filePhysID = newRevobject.results[0].physicalid;

			}
			
			
			uri0 = "/resources/v1/modeler/documents/files/CheckinTicket?";
			string tenantQuery = string.Format("tenant={0}&e6w-lang=en&e6w-timezone=-330&xrequestedwith=xmlhttprequest", tenant);
			uri0 += tenantQuery;
			url += uri0;
			// The ticket request has no body. Its response gives the upload URL, the ticket value
			// and parameter name, and the CSRF token used in the final PUT.
			Task<string> task = Task.Run(async () => await SendRequest(url, HttpMethod.Put, "application/json", null));
			task.Wait();
			string response1 = task.Result;
			var checkinTicketBody =
					JsonConvert.DeserializeObject<Platform.CheckinTicketJSONData.Rootobject>(response1);
			if (checkinTicketBody == null || !checkinTicketBody.success)
			{
				Trace.WriteLine("WS call error - problem with PUT call");
				return newOid;
			}
			
			var checkinTicketdataElement = checkinTicketBody.data[0].dataelements;
			
			using (var fs = new System.IO.FileStream(filePathToUpload, System.IO.FileMode.Open, System.IO.FileAccess.Read))
			{
				byte[] binaryData = new Byte[fs.Length];
				fs.Read(binaryData, 0, binaryData.Length);
				fs.Close();
				var postParameters = new Dictionary<string, object>();
				var fileName = Path.GetFileName(filePathToUpload);
				var extension = Path.GetExtension(fileName);
				postParameters.Add(checkinTicketdataElement.ticketparamname, checkinTicketdataElement.ticket);
				// The extension is lower-cased before matching, so report.PDF maps to
				// application/pdf. An unknown extension, or none at all (Path.GetExtension then
				// returns an empty string), falls to application/octet-stream.
				var contentType = extension.ToLower();

                string value = string.Empty;
                switch (contentType)
                {
                    case ".jpg":
                    case ".jpeg":
                        value = "image/jpeg";
                        break;
                    case ".png":
                        value = "image/png";
                        break;
                    case ".tif":
                    case ".tiff":
                        value = "image/tiff";
                        break;
                    case ".bmp":
                        value = "image/bmp";
                        break;
                    case ".svg":
                        value = "image/svg+xml";
                        break;
                    case ".pdf":
                        value = "application/pdf";
                        break;
                    case ".rtf":
                        value = "application/rtf";
                        break;
                    case ".txt":
                    case ".asc":
                        value = "text/plain";
                        break;
                    case ".xls":
                        value = "application/vnd.ms-excel";
                        break;
                    case ".xlsx":
                        value = "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet";
                        break;
                    case ".xml":
                        value = "application/xml";
                        break;
                    case ".csv":
                        value = "text/csv";
                        break;
                    default:
                        value = "application/octet-stream";
                        break;
                }
				var fileParameter = new FileParameter(binaryData, fileName, value);
				// The file part is keyed by the file name; Dictionary.Add throws if that name
				// equals the ticket parameter name.
				postParameters.Add(fileName, fileParameter);
				var userAgent = "SWInspectionUser";
								
				// The receipt is the upload response text, and it goes into the PUT body as it is.
				Task<string> task1 = Task.Run(async () => await MultipartFormDataPost(checkinTicketdataElement.ticketURL, userAgent, postParameters));
				task1.Wait();
				var receipt = task1.Result;
				
				url = spaceURL;
				uri0 = string.Format("/resources/v1/modeler/documents/{0}", filePhysID);
				url += uri0;
				string webResponse = "";
				CookieContainer requestCookieContainer = new CookieContainer();
				foreach (KeyValuePair<string, System.Net.Cookie> item in _iec.CookieVisitor.getAllCookies())
				{
					requestCookieContainer.Add(item.Value);
				}
				string wsurl = spaceURL + ("/resources/v1/modeler/documents/" + filePhysID);
				System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
				HttpWebRequest request = (HttpWebRequest)System.Net.WebRequest.Create(wsurl);
				request.Method = "GET";
				request.Accept = "application/json";
				request.UserAgent = "SLW";
				request.KeepAlive = true; //send reuse connection headers
				request.CookieContainer = requestCookieContainer;
				if (WebServiceProxyHelper.s_HasProxy && request.Proxy !=null)
				{
					request.Proxy.Credentials = new NetworkCredential(GetProxyUsername(spaceURL), GetProxyPassword(spaceURL));
				}
				Stream webStream = (request.GetResponse()).GetResponseStream();
				
				Encoding responseEncoding = Encoding.GetEncoding("utf-8");
				webResponse = new StreamReader(webStream, responseEncoding).ReadToEnd();
				webStream.Close();
				// This GET supplies the document id that is placed in the update body.
				FileInfoJSONData fileInfoJSONData1 = (FileInfoJSONData)new DataContractJsonSerializer(typeof(FileInfoJSONData)).
							  ReadObject(new MemoryStream(Encoding.UTF8.GetBytes(webResponse)));
				if(fileInfoJSONData1 != null)
				{
					JsUpdateFileData JsonBody = new JsUpdateFileData();
					JsonBody.csrf = new JsUpdateFileData.Csrf();
					JsonBody.csrf.name = checkinTicketBody.csrf.name;
					JsonBody.csrf.value = checkinTicketBody.csrf.value;
					JsonBody.data = new List<JsUpdateFileData.Data>();
					JsonBody.data.Add(new JsUpdateFileData.Data());
					JsonBody.data[0].relateddata = new JsUpdateFileData.RelatedData();
					JsonBody.data[0].id = fileInfoJSONData1.data[0].id;
					// The document entry carries action NONE and the file entry carries REVISE;
					// only the file entry refers to the new upload, through the receipt.
					JsonBody.data[0].updateAction = "NONE";
					JsonBody.data[0].relateddata.files = new List<JsUpdateFileData.File>();
					JsonBody.data[0].relateddata.files.Add(new JsUpdateFileData.File());
					JsonBody.data[0].relateddata.files[0].dataelements = new JsUpdateFileData.DataElements();
					JsonBody.data[0].relateddata.files[0].dataelements.title = Path.GetFileName(filePathToUpload);
					// An empty comment is replaced by "update Revision".
					if(string.IsNullOrEmpty(revisionComment))
					{
						revisionComment = "update Revision";
					}
					JsonBody.data[0].relateddata.files[0].dataelements.comments = revisionComment;
					JsonBody.data[0].relateddata.files[0].dataelements.receipt = receipt;
					JsonBody.data[0].relateddata.files[0].updateAction = "REVISE";

					string jsonString = JsonConvert.SerializeObject(JsonBody);
					// The PUT goes to the collection endpoint with versions included. It uses the
					// same tenant query as the ticket call and carries the security context in the
					// query string.
					wsurl = spaceURL + ("/resources/v1/modeler/documents/?$include=versions&" + tenantQuery);
					wsurl += "&SecurityContext=" + securityContext;
					byte[] data = Encoding.UTF8.GetBytes(jsonString);
					Task<string>  task2 = Task.Run( async () => await SendRequest(wsurl, HttpMethod.Put, "application/json", data));
					task2.Wait();
					string response2 = task2.Result;
				}
			}
			return filePhysID;
        }

		//Export Support: Upload output file as separate connected file objects
		 public string UploadOutputFilesToPlatformAsync(string sourceFilePhID, string filePathToUpload, string filePhysID, bool isNewRevision, 
										string revision, string revisionComment, string spaceURL, string currSelectedCollabSpace, string tenant, bool blExport)
		{
			// When filePhysID is given, every argument is handed to UpdateFilesToPlatformAsync to
			// revise the existing document. Otherwise a new document is created: get a ticket,
			// upload the file for a receipt, then POST a document body with that receipt. The
			// create path returns the new document id, or an empty string when the ticket or the
			// create call fails.
			if(!String.IsNullOrEmpty(filePhysID))
			{
				return UpdateFilesToPlatformAsync(sourceFilePhID, filePathToUpload, filePhysID, isNewRevision, 
										revision, revisionComment, spaceURL, currSelectedCollabSpace, tenant, blExport);
			}
			
			string newOid = "";
			var url = spaceURL;
			string uri0 = String.Format("/resources/v1/modeler/documents/files/CheckinTicket?tenant={0}&e6w-lang=en&e6w-timezone=-330&xrequestedwith=xmlhttprequest", tenant);
			url += uri0;
			Task<string> task = Task.Run(async () => await SendRequest(url, HttpMethod.Put, "application/json", null));
			task.Wait();
			string response1 = task.Result;
			var checkinTicketBody = JsonConvert.DeserializeObject<global::Platform.CheckinTicketJSONData.Rootobject>(response1);
			// A failed ticket call is logged and an empty id is returned.
			if (checkinTicketBody == null || !checkinTicketBody.success)
			{
				Trace.WriteLine("WS call error - problem with PUT call");	
				return newOid;
			}

			var checkinTicketdataElement = checkinTicketBody.data[0].dataelements;
			using (var fs = new System.IO.FileStream(filePathToUpload, System.IO.FileMode.Open, System.IO.FileAccess.Read))
			{
				byte[] binaryData = new Byte[fs.Length];
				fs.Read(binaryData, 0, binaryData.Length);
				fs.Close();
				var postParameters = new Dictionary<string, object>();
				var fileName = Path.GetFileName(filePathToUpload);
				var extension = Path.GetExtension(fileName);
				postParameters.Add(checkinTicketdataElement.ticketparamname, checkinTicketdataElement.ticket);
				var contentType = extension.ToLower();
				string value = string.Empty;
				switch (contentType)
				{
					case ".jpg":
					case ".jpeg":
						value = "image/jpeg";
						break;
					case ".png":
						value = "image/png";
						break;
					case ".tif":
					case ".tiff":
						value = "image/tiff";
						break;
					case ".bmp":
						value = "image/bmp";
						break;
					case ".svg":
						value = "image/svg+xml";
						break;
					case ".pdf":
						value = "application/pdf";
						break;
					case ".rtf":
						value = "application/rtf";
						break;
					case ".txt":
					case ".asc":
						value = "text/plain";
						break;
					case ".xls":
						value = "application/vnd.ms-excel";
						break;
					case ".xlsx":
						value = "application/vnd.openxmlformats-officedocument.spreadsheetml.sheet";
						break;
					case ".xml":
						value = "application/xml";
						break;
					case ".csv":
						value = "text/csv";
						break;
					default:
						value = "application/octet-stream";
						break;
				}
				var fileParameter = new FileParameter(binaryData, fileName, value);
				postParameters.Add(fileName, fileParameter);
				var userAgent = "SWInspectionUser";
				Task<string> task1 = Task.Run(async () => await MultipartFormDataPost(checkinTicketdataElement.ticketURL, userAgent, postParameters));
				task1.Wait();
				var receipt = task1.Result;
				// An empty receipt is only traced; the create request is still sent with it.
				if (string.IsNullOrEmpty(receipt))
	            {
	                Trace.WriteLine("WS call error - Receipt is empty");
	            }
				url = spaceURL;
				uri0 = String.Format("/resources/v1/modeler/documents/?tenant={0}&e6w-lang=en&e6w-timezone=-330&xrequestedwith=xmlhttprequest", tenant);
				url += uri0;
				var objRoot = new Platform.CheckinWithRefLink.Rootobject();
				objRoot.csrf = new Platform.CheckinWithRefLink.Csrf();
				objRoot.csrf.name = checkinTicketBody.csrf.name;
				objRoot.csrf.value = checkinTicketBody.csrf.value;
				objRoot.data = new Platform.CheckinWithRefLink.Datum[1];
				objRoot.data[0] = new Platform.CheckinWithRefLink.Datum();

				objRoot.data[0].dataelements = new Platform.CheckinWithRefLink.Dataelements();
				// The Reference Document link is added only when a source id is given. As in
				// attachToInspectionProject, blExport true gives direction from and false gives
				// to.
				if(!string.IsNullOrEmpty(sourceFilePhID))
				{
					if(blExport)
					{
						objRoot.data[0].dataelements.parentDirection = "from";
					}else
					{
						objRoot.data[0].dataelements.parentDirection = "to";
					}
					objRoot.data[0].dataelements.parentId = sourceFilePhID;
					objRoot.data[0].dataelements.parentRelName = "Reference Document";
				}
				// A missing revision defaults to A.1.
				if(string.IsNullOrEmpty(revision))
						{
							revision = "A.1";
						}
				objRoot.data[0].dataelements.revision = revision;
				// isLatestRevision is sent as the string "true" or "false".
				objRoot.data[0].dataelements.isLatestRevision = isNewRevision ? "true" : "false";
				objRoot.data[0].dataelements.comments = revisionComment;
				objRoot.data[0].dataelements.title = Path.GetFileName(filePathToUpload);
				// The single entry of the create request gets a fresh GUID string as its tempId.
				objRoot.data[0].tempId = System.Guid.NewGuid().ToString();


				objRoot.data[0].relateddata = new Platform.CheckinWithRefLink.Relateddata();
				objRoot.data[0].relateddata.files = new Platform.CheckinWithRefLink.File[1];
				objRoot.data[0].relateddata.files[0] = new Platform.CheckinWithRefLink.File();
				objRoot.data[0].relateddata.files[0].dataelements = new Platform.CheckinWithRefLink.Dataelements1();
				objRoot.data[0].relateddata.files[0].dataelements.title = Path.GetFileName(filePathToUpload);
				objRoot.data[0].relateddata.files[0].dataelements.receipt = receipt;

				string jsonString = JsonConvert.SerializeObject(objRoot);

				string securityContext = currSelectedCollabSpace.StartsWith("ctx::") ? currSelectedCollabSpace : ("ctx::" + currSelectedCollabSpace);
				// Here the security context goes in the query string, and SendRequest gets no
				// securityContext argument.
				url = url + ("&SecurityContext=" + securityContext);
				byte[] data = Encoding.UTF8.GetBytes(jsonString);
				Task<string>  task2 = Task.Run( async () => await SendRequest(url, HttpMethod.Post, "application/json", data));
				task2.Wait();
				string response2 = task2.Result;
				Platform.WSCalls.CheckinLinkWithRefLinkResponse.Rootobject rslt =
						JsonConvert.DeserializeObject<Platform.WSCalls.CheckinLinkWithRefLinkResponse.Rootobject>(response2);
				if (rslt == null || !rslt.success)
				{
					Trace.WriteLine("WS call error - Receipt is empty");	
				}
				// On success the id of the first data entry becomes the new document id; otherwise
				// newOid stays empty.
				if (rslt != null && rslt.success == true)
				{
					Trace.WriteLine("Upload successful");
					newOid = rslt.data[0].id;
					Trace.WriteLine("Physical ID: " + newOid);
				}
			}
			return newOid;

        }

        /// <summary>
        /// Downloads the first file of document physId into downloadFilePath and reports the
        /// server's file name through fileName. It GETs the document, whose JSON supplies both the
        /// CSRF token and the first related file id. It then PUTs for a download ticket on that
        /// file, sending the token, and fetches the ticket URL. Cookies come from _iec, which must
        /// be set. WebExceptions from either request reach the caller; download failures do not.
        /// </summary>
        public void SendDownloadRequest(string physId, string downloadFilePath, string spaceURL, out string fileName)
        {
            string csrfToken = "";
			string webResponse = "";
			System.Net.ServicePointManager.SecurityProtocol = SecurityProtocolType.Tls12;
			HttpWebRequest request = (HttpWebRequest)System.Net.WebRequest.Create(spaceURL + ("/resources/v1/modeler/documents/" + physId));
			request.Method = "GET";
			request.Accept = "application/json";
			request.UserAgent = "SLW";
			request.KeepAlive = true; //send reuse connection headers
			request.CachePolicy = new RequestCachePolicy(RequestCacheLevel.BypassCache);
			CookieContainer requestCookieContainer = new CookieContainer();
			foreach (KeyValuePair<string, System.Net.Cookie> item in _iec.CookieVisitor.getAllCookies())
			{
				requestCookieContainer.Add(item.Value);
			}
			request.CookieContainer = requestCookieContainer;
			if (WebServiceProxyHelper.s_HasProxy && request.Proxy !=null)
			{
				request.Proxy.Credentials = new NetworkCredential(GetProxyUsername(spaceURL), GetProxyPassword(spaceURL));
			}
			Stream webStream = (request.GetResponse()).GetResponseStream();
			Encoding responseEncoding = Encoding.GetEncoding("utf-8");
			webResponse = new StreamReader(webStream, responseEncoding).ReadToEnd();
			webStream.Close();
			Trace.WriteLine("\nResponse stream received:\n" + webResponse);
			Trace.WriteLine("");

			// The document response is read through JsCSRF, which maps both the csrf object and
			// the data array used for the file id.
			JsCSRF csrftoken =  (JsCSRF)new DataContractJsonSerializer(typeof(JsCSRF)).
						  ReadObject(new MemoryStream(Encoding.UTF8.GetBytes(webResponse)));
			if(csrftoken.csrf.name.Equals("ENO_CSRF_TOKEN"))
			{
				csrfToken = csrftoken.csrf.value;

			}
			// Only the first related file of the first data entry is downloaded.
			string fileId = csrftoken.data[0].relateddata.files[0].id;
			Trace.WriteLine("ENO_CSRF_TOKEN received: " + !string.IsNullOrEmpty(csrfToken));
			Trace.WriteLine("File id:");
			Trace.WriteLine(fileId);
			Trace.WriteLine("eol");
			HttpWebRequest request1 = (HttpWebRequest)System.Net.WebRequest.Create(spaceURL + ("/resources/v1/modeler/documents/" + physId + ("/files/" + (fileId + "/DownloadTicket"))));
			request1.Method = "PUT";
			request1.Accept = "application/json";
			request1.UserAgent = "SLW";
			request1.KeepAlive = true; //send reuse connection headers
			request1.Headers["ENO_CSRF_TOKEN"] = csrfToken;
			request1.CookieContainer = requestCookieContainer;
			if (WebServiceProxyHelper.s_HasProxy && request.Proxy !=null)
			{
				request.Proxy.Credentials = new NetworkCredential(GetProxyUsername(spaceURL), GetProxyPassword(spaceURL));
			}

			Stream webStream1 = request1.GetResponse().GetResponseStream();
			webResponse = new StreamReader(webStream1, responseEncoding).ReadToEnd();
			webStream1.Close();
			Trace.WriteLine("\nResponse stream received:\n" + webResponse);
			Trace.WriteLine("");

			JsDownloadTicket downloadTicket =  (JsDownloadTicket)new DataContractJsonSerializer(typeof(JsDownloadTicket)).
						  ReadObject(new MemoryStream(Encoding.UTF8.GetBytes(webResponse)));


			// The ticket gives the URL to fetch and the file name, which is used both for the
			// local file and for the out parameter.
			string url = downloadTicket.data[0].dataelements.ticketURL;
			fileName = downloadTicket.data[0].dataelements.fileName;
			Tuple<string, string> ticket = new Tuple<string, string>(url, fileName);
			Trace.WriteLine("(ticket, filename):");
			Trace.WriteLine("(" + ticket.Item1 + "," + ticket.Item2 + ")");
			Trace.WriteLine("eol");

			Trace.WriteLine("Downloading file(s)");
			// DownloadFileAsync catches its own errors, so this wait returns normally even when no
			// file was written; only the trace shows the failure.
			Task.Run(() => this.DownloadFileAsync(ticket, downloadFilePath)).Wait();

			Trace.WriteLine("Done");
		}
		/// <summary>
		/// Fetches the ticket URL str.Item1 with WebClient into downloadFilePath + str.Item2. Any
		/// exception is traced and swallowed.
		/// </summary>
		private async Task DownloadFileAsync(Tuple<string, string> str, string downloadFilePath)
		{
			try
			{
				// The file name is joined by plain concatenation, so downloadFilePath must already
				// end in a separator. The cache paths built in this file always end in one.
				string targetPath = downloadFilePath + str.Item2;
				// The name comes from the server response, so the joined path is checked. A name
				// such as ..\x.txt resolves outside the folder and is refused with a trace.
				if (!IsInsideFolder(downloadFilePath, targetPath))
				{
					Trace.WriteLine("ERROR DURING ASYNC DOWNLOAD OF: " + str.Item2);
					return;
				}
				using (var wc = new WebClient())
				{
					await wc.DownloadFileTaskAsync(new Uri(str.Item1), targetPath);
				}
			}
			catch (Exception)
			{
				Trace.WriteLine("ERROR DURING ASYNC DOWNLOAD OF: " + str.Item2);
			}

		}
		/// <summary>
		/// Tells whether path resolves strictly inside folder. Path.GetFullPath makes both absolute
		/// and resolves .. segments. The folder then gets a trailing separator, so C:\cache does
		/// not match C:\cache2\f.txt. The comparison is ordinal and case-insensitive, and the
		/// length test rejects the folder itself. An empty folder means the current directory.
		/// </summary>
		private static bool IsInsideFolder(string folder, string path)
		{
			string baseFull = Path.GetFullPath(string.IsNullOrEmpty(folder) ? "." : folder);
			if (!baseFull.EndsWith(Path.DirectorySeparatorChar.ToString()) && !baseFull.EndsWith(Path.AltDirectorySeparatorChar.ToString()))
			{
				baseFull += Path.DirectorySeparatorChar;
			}
			string full = Path.GetFullPath(path);
			return full.StartsWith(baseFull, StringComparison.OrdinalIgnoreCase) && full.Length > baseFull.Length;
		}
		/// <summary>
		/// Downloads a document's file into a cache folder and returns the full local path, which
		/// is the cache folder plus the file name. The folder is chosen from cacheDir and created
		/// if needed. SendDownloadRequest does the download and overwrites fileName with the
		/// server's name. Any exception is traced and the path is still returned; if the failure
		/// came before the download ticket, it is built with the fileName passed in.
		/// </summary>
		public string DownloadNonCadFilesFromPlatformAsync(string fileName, string physId, string cacheDir,
            string spaceURL, [MarshalAs(UnmanagedType.IDispatch)] object iEConnector)
        {
			if (iEConnector is _3DExperience.IInspectionPowerByConnector)
			{
				_iec = (_3DExperience.IInspectionPowerByConnector)iEConnector;
			}
			string actualCache = "";
			// A work-area cacheDir keeps only the part after its last '/', placed under the
			// connector's base work directory: x/MyInspectionWork/Job7 becomes base + Job7 +
			// separator. With no '/', actualCache stays empty, the directory creation below
			// throws, and the catch traces it.
			if (cacheDir.Contains("MyInspectionWork"))
			{
				int lastIndex = cacheDir.LastIndexOf('/');
				if (lastIndex != -1)
				{
					actualCache = _iec.BaseMyInspectionWorkDirectory + cacheDir.Substring(lastIndex + 1) + Path.DirectorySeparatorChar;
				}
			}
			else
			{
				// Other cache roots get one folder per document: C:\cache\ with id abc gives
				// C:\cache\abc\. The parts are joined by concatenation, so cacheDir must end in a
				// separator.
				actualCache = cacheDir + physId + Path.DirectorySeparatorChar;
			}
            try
            {
				
					if (!Directory.Exists(actualCache))
					{
						Directory.CreateDirectory(actualCache);
					}

					SendDownloadRequest(physId, actualCache, spaceURL, out fileName);

					
            }
            catch (Exception e)
            {
                Trace.WriteLine("ERROR DOWNLOAD ALL: " + e.Message);
            }
			
			// On success this is the folder plus the server's file name.
			actualCache += fileName;
			return actualCache;
        }
        
        /// <summary>
        /// Returns the local synced path of a document id from Sw3DDriveAddin, or an empty string
        /// when its sync client is not installed. A new add-in object is made on each call.
        /// </summary>
        public string Get3DDrivePathFromId(string physId,string tenant)
		{
			Sw3DDriveAddin s3ddadd = new Sw3DDriveAddin();
			string path = "";
			if(s3ddadd.IsSyncClientInstalled())
			{
				path = s3ddadd.GetPathFromId(physId, tenant);
			}
			
			return path;
		}

        /// <summary>
        /// Holds one file part for GetMultipartFormData: the raw bytes, the file name sent in
        /// Content-Disposition and the part's content type. The shorter constructors pass null for
        /// the missing values, which GetMultipartFormData replaces with the parameter key and
        /// application/octet-stream.
        /// </summary>
        public class FileParameter
        {
            public byte[] File { get; set; }
            public string FileName { get; set; }
            public string ContentType { get; set; }

            public FileParameter(byte[] file) : this(file, null)
            {
            }

            public FileParameter(byte[] file, string filename) : this(file, filename, null)
            {
            }

            public FileParameter(byte[] file, string filename, string contenttype)
            {
                File = file;
                FileName = filename;
                ContentType = contenttype;
            }
        }
	}
}
