/*
 * Signs a user in against a token service, keeps the returned access and refresh tokens with their
 * expiry, and then fetches the user's permission data. LoginDirect and RefreshAccessToken each
 * POST JSON to a configured URL with the key as a query parameter and store the returned tokens.
 * Each then awaits GetClaims, and GetClaims' result becomes their own. GetClaims checks the access
 * token's signature and issuer, reads its user_id claim, and requests the permissions URL with the
 * token as a bearer header. All state lives in instance fields, so callers read Error, the tokens,
 * the expiry and ClaimsData after awaiting one of the two calls. Error holds the latest failure
 * text, and a later success does not clear it.
 */
using Newtonsoft.Json;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Text;
using System.Threading.Tasks;
using System.IdentityModel.Tokens.Jwt;

namespace CommonAuth.ZENVAVIK
{
    internal class ZENVAVIKAuth
    {
        /// <summary>
        /// Margin in minutes before expiry at which NeedsRefreshToken starts returning true.
        /// </summary>
        const int m_RefreshTime = 5;
        private string m_Error;
        private string m_AccessToken;
        private string m_RefreshToken;
        private string m_ClaimsData;
        /// <summary>
        /// Local time, computed as DateTime.Now plus the server's expiry seconds; it stays at
        /// DateTime.MinValue until a response's expiry field has been parsed.
        /// </summary>
        private DateTime m_AccessTokenExpiration;
        private ZENVAVIKConfig m_Configuration;

        public string Error
        {
            get { return m_Error; }
        }

        public string AccessToken
        {
            get { return m_AccessToken; }
            set { m_AccessToken = value; }
        }
        /// <summary>
        /// RefreshAccessToken sends its argument, not this property, as the token to exchange.
        /// </summary>
        public string RefreshToken
        {
            get { return m_RefreshToken; }
            set { m_RefreshToken = value; }
        }

        public string ClaimsData
        {
            get { return m_ClaimsData; }
        }

        public DateTime AccessTokenExpiration
        {
            get { return m_AccessTokenExpiration; }
        }

        public ZENVAVIKConfig Configuration
        {
            get { return m_Configuration; }
        }

        public ZENVAVIKAuth(ZENVAVIKConfig options)
        {
            m_Configuration = options;
        }

        public bool NeedsRefreshToken()
        {
            // Example: expiry 10:00 and now 9:56 leaves 4 minutes, which is under 5, so this is
            // true. Before any login the expiry is DateTime.MinValue, so the difference is hugely
            // negative and this is also true.
            return m_AccessTokenExpiration - DateTime.Now < TimeSpan.FromMinutes(m_RefreshTime);
        }
        
        public async Task<bool> RefreshAccessToken(string token)
        {
            bool success = false;
            try
            {
                // Serializes to a body with grant_type "refresh_token" and refresh_token set to
                // the given token.
                var requestData = new { grant_type = "refresh_token", refresh_token = token };
                string jsonPayload = Newtonsoft.Json.JsonConvert.SerializeObject(requestData);
        
                using (var httpClient = new HttpClient())
                {
                    var content = new StringContent(jsonPayload, Encoding.UTF8, "application/json");
                    // The key is appended exactly as configured, with no encoding.
                    string url = m_Configuration.RefreshURL + "?key=" + m_Configuration.Key;
                    using (var response = await httpClient.PostAsync(url, content))
                    {
                        string responseContent = await response.Content.ReadAsStringAsync();

                        if (response.IsSuccessStatusCode)
                        {
        
                            dynamic respData = JsonConvert.DeserializeObject(responseContent);
                            if (respData != null)
                            {
                                // The refresh response uses snake_case field names, unlike the
                                // login response. Tokens and expiry are stored before claims are
                                // fetched, so they stay updated even if GetClaims then fails.
                                m_AccessToken = respData.access_token;
                                m_RefreshToken = respData.refresh_token;
                                // expires_in must be a numeric string such as "3600", which gives
                                // now plus one hour. A missing or non-numeric value throws, and
                                // the catch below records it in Error.
                                m_AccessTokenExpiration = DateTime.Now.AddSeconds((double)(int.Parse((string)respData.expires_in)));
                                // The whole refresh counts as successful only if the claims
                                // request also succeeds.
                                success = await GetClaims();
                            }
                            else
                                m_Error = "Failed to parse response data.";
                        }
                        else if (response.StatusCode == System.Net.HttpStatusCode.BadRequest)
                            m_Error = "Refresh Token Failed. Bad request";
                        else
                            m_Error = "Login: Error refreshing token: " + response.ReasonPhrase;
                    }
                }
            }
            catch (Exception ex)
            {
                // Handle exceptions
                m_Error = $"Login: Error refreshing token: {ex.Message}\r\n{(ex.InnerException != null ? ex.InnerException.Message : "")}";
            }
            // False covers parse failures, a non-success status, exceptions, and any failure
            // inside GetClaims.
            return success;
        }
        
        public async Task<bool> LoginDirect(string userName, string password, string tenantId)
        {
            bool success = false;
            try
            {
                // Builds the body through the same helper that is exposed as internal static, so
                // the payload shape can be produced without a network call.
                var payload = BuildLoginPayload(userName, password, tenantId);

                using (var httpClient = new HttpClient())
                {
                    var content = new StringContent(payload, Encoding.UTF8, "application/json");
                    string url = m_Configuration.LoginURL + "?key=" + m_Configuration.Key;
                    using (var response = await httpClient.PostAsync(url, content))
                    {
                        string responseContent = await response.Content.ReadAsStringAsync();

                        if (response.IsSuccessStatusCode)
                        {
                            dynamic respData = JsonConvert.DeserializeObject(responseContent);
                            if (respData != null)
                            {
                                // The login response uses camelCase fields, and its idToken, not
                                // an access_token field, becomes the stored access token.
                                m_AccessToken = respData.idToken;
                                m_RefreshToken = respData.refreshToken;
                                // Same expiry rule as in the refresh path, with a non-numeric
                                // expiresIn ending up in the catch below.
                                m_AccessTokenExpiration = DateTime.Now.AddSeconds((double)(int.Parse((string)respData.expiresIn)));
                                success = await GetClaims();
                            }
                            else
                                m_Error = "Failed to parse response data.";
                        }
                        else if (response.StatusCode == System.Net.HttpStatusCode.BadRequest)
                            m_Error = "Login Failed. Bad request";
                        else
                            m_Error = "Login Failed. " + response.ReasonPhrase;
                    }
                }
            }
            catch (Exception ex)
            {
                // Handle exceptions
                m_Error = $"{ex.Message}\r\n{(ex.InnerException != null ? ex.InnerException.Message : "")}";
            }
            return success;
        }

        internal static string BuildLoginPayload(string email, string cred,string tenantId)
        {
            // returnSecureToken is always true. A null tenantId is serialized as a JSON null by
            // Newtonsoft's default settings.
            var requestData = new { email = email, password = cred, returnSecureToken = true, tenantId = tenantId };
            return Newtonsoft.Json.JsonConvert.SerializeObject(requestData);
        }

        private async Task<bool> GetClaims()
        {
            // Without a token there is nothing to check or send, so this returns false before any
            // network call.
            if (string.IsNullOrEmpty(m_AccessToken))
            {
                m_Error = "Access token is null or empty.";
                return false;
            }

            bool success = false;

            // Verify the token's signature and issuer before trusting its claims.
            JwtSecurityToken decodedToken;
            try
            {
                // The expected issuer is a fixed prefix followed by the configured project id. The
                // same project id is also passed as the expected audience.
                string expectedIssuer = "https://securetoken.google.com/" + m_Configuration.GcipProjectId;
                // Only token-validation errors and HTTP failures while fetching signing keys are
                // caught here. Any other exception, including one from the permissions request
                // below, propagates to the caller's catch block, which records it in Error.
                decodedToken = GcipJwtValidator.ValidateAndDecode(
                    m_AccessToken,
                    expectedIssuer,
                    m_Configuration.GcipProjectId,
                    m_Configuration.GcipJwksUrl);
            }
            catch (Microsoft.IdentityModel.Tokens.SecurityTokenException secEx)
            {
                m_Error = "Token validation failed: " + secEx.Message;
                return false;
            }
            catch (HttpRequestException httpEx)
            {
                m_Error = "Failed to fetch GCIP signing keys: " + httpEx.Message;
                return false;
            }

            // If the token has no user_id claim, userId is null and the URL becomes just the
            // permissions base.
            string userId = decodedToken.Claims.FirstOrDefault(c => c.Type == "user_id")?.Value;

            // This permanently changes the shared configuration object. Example: a base of
            // "api/perm" becomes "api/perm/", so the user "abc" gives "api/perm/abc", and later
            // calls see the slash already present.
            if (!string.IsNullOrEmpty(m_Configuration.PermissionsURL) && !m_Configuration.PermissionsURL.EndsWith("/"))
                m_Configuration.PermissionsURL = m_Configuration.PermissionsURL + "/";
            string url = m_Configuration.PermissionsURL + userId;

            using (var httpClient = new HttpClient())
            {
                // The same validated token is sent as the bearer credential for the permissions
                // endpoint.
                httpClient.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", m_AccessToken);
                using (var response = await httpClient.GetAsync(url))
                {
                    if (response.IsSuccessStatusCode)
                    {
                        // The body is kept as raw text; nothing here parses it.
                        m_ClaimsData = await response.Content.ReadAsStringAsync();
                        success = true;
                    }
                    else
                        m_Error = string.Format("Failed to get claims {0}",response.StatusCode);
                }
            }
            return success;
        }
    }

    /// <summary>
    /// A property bag for one user's account and permission data. Its object-typed members hold
    /// whatever JSON values a deserializer assigns.
    /// </summary>
    internal class UserClaims
    {
        public string Id { get; set; }
        public string Email { get; set; }
        public string Firstname { get; set; }
        public string Lastname { get; set; }
        public string Org { get; set; }
        public bool OwnedByUser { get; set; }
        public bool HandoverEmailSent { get; set; }
        public bool IsCompanyAdmin { get; set; }
        public string Status { get; set; }
        public bool UseMfa { get; set; }
        public int Role { get; set; }
        public string RoleName { get; set; }
        public object Roles { get; set; }
        public string RoleType { get; set; }
        public string UserType { get; set; }
        public object SessionId { get; set; }
        public List<string> Permissions { get; set; }
        public List<string> Features { get; set; }
        public List<string> Modules { get; set; }
        public object P2acc { get; set; }
        public object P2id { get; set; }
        public object ContractorZones { get; set; }
        public int Stag { get; set; }
        public object ContractorStatus { get; set; }
        public string TakeoffOrgId { get; set; }
        public string TakeoffOrgPaymentStatus { get; set; }
        public string TakeoffStatus { get; set; }
        public string AuthUserId { get; set; }
        public object Password { get; set; }
        public bool CompanyAdmin { get; set; }

        /// <summary>
        /// Writes one "Name: value" line per property, ending each with CRLF, and joins the three
        /// lists with ", ". Password is left out of the output.
        /// </summary>
        public override string ToString()
        {
            return $"Id: {Id}\r\n" +
                   $"Email: {Email}\r\n" +
                   $"Firstname: {Firstname}\r\n" +
                   $"Lastname: {Lastname}\r\n" +
                   $"Org: {Org}\r\n" +
                   $"OwnedByUser: {OwnedByUser}\r\n" +
                   $"HandoverEmailSent: {HandoverEmailSent}\r\n" +
                   $"IsCompanyAdmin: {IsCompanyAdmin}\r\n" +
                   $"Status: {Status}\r\n" +
                   $"UseMfa: {UseMfa}\r\n" +
                   $"Role: {Role}\r\n" +
                   $"RoleName: {RoleName}\r\n" +
                   $"Roles: {Roles}\r\n" +
                   $"RoleType: {RoleType}\r\n" +
                   $"UserType: {UserType}\r\n" +
                   $"SessionId: {SessionId}\r\n" +
                   $"Permissions: {string.Join(", ", Permissions)}\r\n" +
                   $"Features: {string.Join(", ", Features)}\r\n" +
                   $"Modules: {string.Join(", ", Modules)}\r\n" +
                   $"P2acc: {P2acc}\r\n" +
                   $"P2id: {P2id}\r\n" +
                   $"ContractorZones: {ContractorZones}\r\n" +
                   $"Stag: {Stag}\r\n" +
                   $"ContractorStatus: {ContractorStatus}\r\n" +
                   $"TakeoffOrgId: {TakeoffOrgId}\r\n" +
                   $"TakeoffOrgPaymentStatus: {TakeoffOrgPaymentStatus}\r\n" +
                   $"TakeoffStatus: {TakeoffStatus}\r\n" +
                   $"AuthUserId: {AuthUserId}\r\n" +
                   $"CompanyAdmin: {CompanyAdmin}\r\n";
        }
    }
}
