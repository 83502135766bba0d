// Stand-in for the sign-in service: a small HTTP server on 127.0.0.1 that signs in users, issues and
// refreshes RS256-signed ID tokens with its own key, publishes that key at /jwks and serves each
// user's permissions at /v1/ccs/users/{user_id}. Its browser pages /login and /v2/logout sign the first
// user in and out through a cookie. It does not rebuild the real service.
using Microsoft.IdentityModel.Tokens;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.IdentityModel.Tokens.Jwt;
using System.IO;
using System.Linq;
using System.Net;
using System.Security.Claims;
using System.Security.Cryptography;
using System.Text;
using System.Threading;

namespace SignInServer
{
    public class SignInServer : IDisposable
    {
        private class User
        {
            public string Id, Email, Password;
            public string[] Permissions;
        }

        private readonly HttpListener m_Listener = new HttpListener();
        private readonly RsaSecurityKey m_Key;
        private readonly List<User> m_Users = new List<User>();
        private readonly ConcurrentDictionary<string, User> m_RefreshTokens = new ConcurrentDictionary<string, User>();

        public string BaseUrl { get; }
        public string ProjectId { get; }
        public string ApiKey { get; }
        /// <summary>
        /// The real service's ID tokens last one hour, but here the lifetime can be changed.
        /// IssueToken starts a token's validity 60 seconds before the earlier of now and its
        /// expiry, so a lifetime of -10 gives a token that has already expired.
        /// </summary>
        public int TokenLifetimeSeconds { get; set; } = 3600;

        public SignInServer(int port, string projectId, string apiKey)
        {
            BaseUrl = $"http://127.0.0.1:{port}/";
            ProjectId = projectId;
            ApiKey = apiKey;
            m_Key = new RsaSecurityKey(new RSACryptoServiceProvider(2048)) { KeyId = Guid.NewGuid().ToString("N") };
            m_Listener.Prefixes.Add(BaseUrl);
        }

        public string Issuer => "https://securetoken.google.com/" + ProjectId;

        public void AddUser(string id, string email, string password, params string[] permissions)
        {
            lock (m_Users)
                m_Users.Add(new User { Id = id, Email = email, Password = password, Permissions = permissions });
        }

        public void Start()
        {
            m_Listener.Start();
            new Thread(() =>
            {
                while (m_Listener.IsListening)
                {
                    HttpListenerContext context;
                    try { context = m_Listener.GetContext(); }
                    catch (Exception) { return; }
                    ThreadPool.QueueUserWorkItem(_ => Handle(context));
                }
            }) { IsBackground = true }.Start();
        }

        private void Handle(HttpListenerContext context)
        {
            HttpListenerRequest request = context.Request;
            string path = request.Url.AbsolutePath;
            int status = 200;
            object answer;
            try
            {
                string body = new StreamReader(request.InputStream, Encoding.UTF8).ReadToEnd();
                if (path == "/jwks")
                    answer = KeySet();
                else if (request.Url.Query != "?key=" + ApiKey && path.StartsWith("/v1/") && !path.StartsWith("/v1/ccs/"))
                    (status, answer) = (400, Error("API_KEY_INVALID"));
                else if (path == "/v1/accounts:signInWithPassword")
                    (status, answer) = SignIn(JObject.Parse(body));
                else if (path == "/v1/token")
                    (status, answer) = Refresh(JObject.Parse(body));
                else if (path.StartsWith("/v1/ccs/users/"))
                    (status, answer) = Permissions(path.Substring("/v1/ccs/users/".Length), request.Headers["Authorization"]);
                else if (path == "/login" || path == "/v2/logout")
                    (status, answer) = Page(path == "/login", request, context.Response);
                else
                    (status, answer) = (404, Error("NOT_FOUND"));
            }
            catch (Exception ex)
            {
                (status, answer) = (400, Error(ex.Message));
            }

            byte[] bytes = Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(answer));
            context.Response.StatusCode = status;
            context.Response.ContentType = "application/json";
            context.Response.OutputStream.Write(bytes, 0, bytes.Length);
            context.Response.Close();
        }

        private static object Error(string message) => new { error = new { message } };

        private (int, object) SignIn(JObject body)
        {
            User user;
            lock (m_Users)
                user = m_Users.FirstOrDefault(u => u.Email == (string)body["email"] && u.Password == (string)body["password"]);
            if (user == null)
                return (400, Error("INVALID_LOGIN_CREDENTIALS"));
            string refreshToken = NewRefreshToken(user);
            return (200, new { localId = user.Id, email = user.Email, idToken = IssueToken(user), refreshToken, expiresIn = TokenLifetimeSeconds.ToString() });
        }

        private (int, object) Refresh(JObject body)
        {
            if ((string)body["grant_type"] != "refresh_token" || !m_RefreshTokens.TryGetValue((string)body["refresh_token"] ?? "", out User user))
                return (400, Error("INVALID_REFRESH_TOKEN"));
            string token = IssueToken(user);
            // Google's token endpoint also returns project_id, which this answer leaves out.
            return (200, new { access_token = token, id_token = token, refresh_token = (string)body["refresh_token"], expires_in = TokenLifetimeSeconds.ToString(), token_type = "Bearer", user_id = user.Id });
        }

        private (int, object) Permissions(string userId, string authorization)
        {
            string token = authorization != null && authorization.StartsWith("Bearer ") ? authorization.Substring(7) : null;
            string tokenUser;
            try
            {
                var parameters = new TokenValidationParameters { ValidIssuer = Issuer, ValidAudience = ProjectId, IssuerSigningKey = m_Key };
                new JwtSecurityTokenHandler().ValidateToken(token, parameters, out SecurityToken validated);
                tokenUser = ((JwtSecurityToken)validated).Claims.First(c => c.Type == "user_id").Value;
            }
            catch (Exception)
            {
                return (401, Error("UNAUTHENTICATED"));
            }
            if (tokenUser != userId)
                return (403, Error("PERMISSION_DENIED"));
            User user;
            lock (m_Users)
                user = m_Users.First(u => u.Id == userId);
            return (200, new { id = user.Id, email = user.Email, authUserId = user.Id, status = "active", permissions = user.Permissions, features = new string[0], modules = new string[0] });
        }

        /// <summary>
        /// The sign-in page: /login signs the first user in and leaves the tokens in the cookie, as
        /// escaped JSON; /v2/logout revokes the cookie's refresh token and expires the cookie. Both
        /// redirect to returnUrl.
        /// </summary>
        private (int, object) Page(bool login, HttpListenerRequest request, HttpListenerResponse response)
        {
            string cookie;
            if (login)
            {
                User user;
                lock (m_Users)
                    user = m_Users.First();
                string tokens = JsonConvert.SerializeObject(new { accessToken = IssueToken(user), refreshToken = NewRefreshToken(user) });
                cookie = $"{AuthCookie}={Uri.EscapeDataString(tokens)}; Path=/; Max-Age={30 * 24 * 3600}";
            }
            else
            {
                Cookie old = request.Cookies.Cast<Cookie>().FirstOrDefault(c => c.Name == AuthCookie);
                if (old != null)
                    m_RefreshTokens.TryRemove((string)JObject.Parse(Uri.UnescapeDataString(old.Value))["refreshToken"], out User _);
                cookie = $"{AuthCookie}=; Path=/; Expires=Thu, 01 Jan 1970 00:00:00 GMT";
            }
            response.AppendHeader("Set-Cookie", cookie);
            response.AppendHeader("Location", request.QueryString["returnUrl"]);
            return (302, new { });
        }

        private const string AuthCookie = "DALDEVELAuth";

        private string NewRefreshToken(User user)
        {
            string refreshToken = Convert.ToBase64String(Guid.NewGuid().ToByteArray()) + Convert.ToBase64String(Guid.NewGuid().ToByteArray());
            m_RefreshTokens[refreshToken] = user;
            return refreshToken;
        }

        /// <summary>
        /// A signed ID token in the shape the project's code reads: issuer, audience and user_id.
        /// </summary>
        public string IssueToken(string userId)
        {
            lock (m_Users)
                return IssueToken(m_Users.First(u => u.Id == userId));
        }

        private string IssueToken(User user)
        {
            DateTime now = DateTime.UtcNow, expires = now.AddSeconds(TokenLifetimeSeconds);
            // Real Firebase ID tokens also carry auth_time and firebase claims, which these tokens
            // lack.
            var claims = new[] { new Claim("user_id", user.Id), new Claim("sub", user.Id), new Claim("email", user.Email), new Claim("jti", Guid.NewGuid().ToString("N")) };
            var token = new JwtSecurityToken(Issuer, ProjectId, claims, (expires < now ? expires : now).AddSeconds(-60), expires,
                new SigningCredentials(m_Key, SecurityAlgorithms.RsaSha256));
            return new JwtSecurityTokenHandler().WriteToken(token);
        }

        private object KeySet()
        {
            RSAParameters p = m_Key.Rsa.ExportParameters(false);
            return new { keys = new[] { new { kty = "RSA", use = "sig", alg = "RS256", kid = m_Key.KeyId, n = Base64UrlEncoder.Encode(p.Modulus), e = Base64UrlEncoder.Encode(p.Exponent) } } };
        }

        public void Dispose()
        {
            m_Listener.Close();
        }
    }
}
