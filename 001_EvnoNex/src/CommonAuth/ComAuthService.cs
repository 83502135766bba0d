/*
 * Exposes sign-in to COM clients as synchronous calls over an asynchronous auth service. The
 * constructor reads app.config, builds the internal settings and points the process-wide WebView2
 * user data folder variable at the service's folder. Each login or refresh call runs the async
 * operation on a dedicated STA thread with its own message loop and blocks until it ends. After a
 * successful login or refresh, the call takes the user id from the access token, fetches that
 * user's permissions over HTTP and writes them as Permissions.json into the WebView2 folder, where
 * GetPermissionsFromDisk reads them back.
 */
using CommonAuth;
using CommonAuth.Auth;
using System;
using System.Configuration;
using System.Net.Http;
using System.Net.Http.Headers;
using System.Runtime.ExceptionServices;
using System.Security.Cryptography;
using System.Collections.Specialized;
using System.Threading;
using System.Threading.Tasks;
using System.Windows.Forms;
using System.IdentityModel.Tokens.Jwt;
using System.Linq;
using Newtonsoft.Json;
using System.Runtime.InteropServices;
using System.IO;
using System.Security.Claims;
using System.Reflection;
using System.Runtime.CompilerServices;

namespace EvnoNex.CommonAuth
{
    /// <summary>
    /// ClassInterfaceType.None gives COM clients no generated class interface, so they reach the
    /// object only through IComAuthService, under the fixed ProgId and Guid.
    /// </summary>
    [ComVisibleAttribute(true)]
    [ClassInterface(ClassInterfaceType.None)]
    [ProgId("EvnoNex.ComAuthService")]
    [Guid("74E69A5B-0CF4-4918-AB4A-98C379C9E3BA")]
    public class ComAuthService : IComAuthService
    {
        /// <summary>
        /// The constructor sets this variable for the process, and the permission file methods read
        /// it back to find their folder.
        /// </summary>
        private const string Webview2Userdatafolder = @"WEBVIEW2_USER_DATA_FOLDER";
        /// <summary>
        /// The returned HRESULT is ignored by the caller.
        /// </summary>
        [DllImport("ole32.dll")]
        private static extern int CoInitializeEx(IntPtr pvReserved, uint dwCoInit);

        private const uint COINIT_APARTMENTTHREADED = 0x2;


        /// <summary>
        /// Null after Dispose, which makes the public operations throw ObjectDisposedException;
        /// SetSettings assigns a new instance.
        /// </summary>
        private CommonAuthService _authService;

        /// <summary>
        /// When true, LoginAsync and RefreshTokenAsync return a credential with the access token
        /// "dummy" and show no UI and make no HTTP call.
        /// </summary>
        public bool Test { get; set; }
        /// <summary>
        /// Set by LoginAsync and RefreshTokenAsync and cleared by LogoutAsync;
        /// GetPermissionsFromPermissionsService takes the bearer token from here.
        /// </summary>
        public IComAuthCredentials LoginCredentials { get; set; }
        /// <summary>
        /// Holds the response body of the most recent permissions request.
        /// </summary>
        public string PermissionsJson { get; set; }

        /// <summary>
        /// Runs an async Task<T> on an STA thread and returns the result in a synchronous manner.
        /// </summary>
        /// <typeparam name="T">Task type.</typeparam>
        /// <param name="asyncFunc">Task generating function.</param>
        /// <returns>Returns T.</returns>
        private static T RunOnStaThread<T>(Func<Task<T>> asyncFunc)
        {
            // Both locals are captured by the lambdas and written on the STA thread; the caller
            // reads them only after Join returns.
            T result = default(T);
            Exception thrownException = null;

            // Create an STA thread
            Thread staThread = new Thread(() =>
            {
                // The COM apartment is initialized on the new thread before any work runs on it.
                CoInitializeEx(IntPtr.Zero, COINIT_APARTMENTTHREADED);
                // Set up a synchronization context for the current thread
                SynchronizationContext.SetSynchronizationContext(new WindowsFormsSynchronizationContext());

                // Post the work to the current synchronization context
                SynchronizationContext.Current.Post(_ =>
                {
                    // Post queues this callback, so it runs only once Application.Run has started
                    // pumping messages on this thread.
                    try
                    {
                        // Execute the provided async function
                        asyncFunc().ContinueWith(t =>
                        {
                            // A faulted task carries an AggregateException, so its inner exception
                            // is taken when present to surface the real error.
                            if (t.IsFaulted)
                                thrownException = t.Exception?.InnerException ?? t.Exception;
                            else if (t.IsCanceled)
                                thrownException = new OperationCanceledException();
                            else
                                result = t.Result;

                            // Exit the message loop (regardless of outcome)
                            Application.ExitThread();
                        }, TaskScheduler.FromCurrentSynchronizationContext());
                    }
                    catch (Exception ex)
                    {
                        // This catches a synchronous throw from asyncFunc() before it returns a
                        // task; the loop must still be ended or Join would never return.
                        thrownException = ex;
                        Application.ExitThread();
                    }
                }, null);

                // Start the Windows Forms message loop
                Application.Run();
            });

            // The STA apartment state must be set before Start.
            staThread.SetApartmentState(ApartmentState.STA);
            // As a background thread it does not keep the process alive if the host exits while
            // the login window is open.
            staThread.IsBackground = true;
            staThread.Start();
            // Join blocks the calling COM thread until the message loop exits.
            staThread.Join();

            // ExceptionDispatchInfo rethrows the original exception with its stack trace kept.
            if (thrownException != null)
                ExceptionDispatchInfo.Capture(thrownException).Throw();

            return result;
        }


        /// <summary>
        /// The "dev" value given here is overwritten by the constructor from the Environment app
        /// setting.
        /// </summary>
        public ComAuthService() : this(new ComAuthSettings() { Environment = "dev" }) { }

        public ComAuthService(IComAuthSettings settings)
        {

            // Only the concrete ComAuthSettings is accepted, since GetInternalSettings is called
            // on it.
            if (settings is ComAuthSettings comAuthSettings)
            {
                // The runtime calls this handler only when it fails to resolve an assembly by
                // itself.
                AppDomain.CurrentDomain.AssemblyResolve += CurrentDomain_AssemblyResolve;



                NameValueCollection _appSettings = System.Configuration.ConfigurationManager.AppSettings;
                var env = _appSettings["Environment"];
                comAuthSettings.Environment = env;

                // For example, "prod" gives an empty suffix and reads ClientId, with host
                // login.vendor.example; "qa" gives "-qa", reads ClientId-qa and uses host
                // login-qa.vendor.example.
                var envSuffix = env == "prod" ? string.Empty : $"-{env}";

                // Credentials are disabled here whatever the caller passed in.
                comAuthSettings.DisableCredentials = true;
                comAuthSettings.CredentialPrefix = _appSettings["CredentialPrefix"];
                comAuthSettings.CredIdentifierName = _appSettings["CredentialName"];
                comAuthSettings.ClientId = _appSettings[$"ClientId{envSuffix}"];
                comAuthSettings.AuthorizationHostUrl = $"login{envSuffix}.vendor.example";
                comAuthSettings.Scope = _appSettings["Scope"];
                comAuthSettings.Audience = _appSettings["Audience"];
                comAuthSettings.ApiKey = _appSettings["GcipApiKey"];
                comAuthSettings.GcipProjectId = _appSettings["GcipProjectId"];
                comAuthSettings.GcipJwksUrl = _appSettings["GcipJwksUrl"];
                // ShowQBLogin is true only when the setting parses as true; a missing or malformed
                // value yields false.
                comAuthSettings.ShowQBLogin = bool.TryParse(_appSettings["ShowQBLogin"], out bool showQBLogin) && showQBLogin;

                // settings and comAuthSettings are the same object, so this reads the host
                // assigned a few lines above.
                comAuthSettings.LogoutUrl = "https://" + settings.AuthorizationHostUrl + "/v2/logout";
                comAuthSettings.WindowHeight = 600;
                comAuthSettings.WindowWidth = 500;
                comAuthSettings.WindowCentered = true;
                _authService = new CommonAuthService(comAuthSettings.GetInternalSettings());

                // The variable is process-scoped, so WebView2 instances created later in this
                // process use this folder, and the permission file methods find it here.
                Environment.SetEnvironmentVariable(Webview2Userdatafolder, _authService.WebView2UserDataFolder, EnvironmentVariableTarget.Process);

            }
            else
            {
                throw new ArgumentException("Settings must be of type ComAuthSettings", nameof(settings));
            }

        }

        private Assembly CurrentDomain_AssemblyResolve(object sender, ResolveEventArgs args)
        {
            var assemblyName = new AssemblyName(args.Name);

            // When the runtime can't find the requested version of System.Runtime.CompilerServices.Unsafe,
            // return the one this library was built against.
            if (assemblyName.Name == "System.Runtime.CompilerServices.Unsafe")
            {
                // The already loaded Unsafe assembly is returned in place of whatever version was
                // requested.
                return typeof(Unsafe).Assembly;

            }

            // Null tells the runtime this handler has no assembly for the request.
            return null;
        }

        /// <summary>
        /// Returns an empty string whatever the argument.
        /// </summary>
        public string GetEnvironmentKey(string environment)
        {
            return string.Empty;
        }
        /// <summary>
        /// Despite the name, this blocks until the login finishes and returns the credentials
        /// themselves.
        /// </summary>
        public IComAuthCredentials LoginAsync()
        {
            if (_authService == null) throw new ObjectDisposedException(nameof(ComAuthService));

            if (Test)
            {
                return new ComAuthCredentials(new AuthCredentials { AccessToken = "dummy" });
            }

#pragma warning disable CS8600
            IAuthCredentials authCreds = RunOnStaThread(() => _authService.LoginAsync());
#pragma warning restore CS8600


            // A null result from the inner service is reported as a user cancel and leaves
            // LoginCredentials unchanged.
            if (authCreds == null) return new CanceledCredentials();

#pragma warning disable CS8604
            LoginCredentials = new ComAuthCredentials(authCreds);
#pragma warning restore CS8604


            // A cancelled login returns before the permissions request, which needs an access
            // token.
            if (LoginCredentials.UserCanceled)
            {
                return LoginCredentials;
            }

            // A failed permissions request throws out of LoginAsync even though LoginCredentials
            // has already been set.
            PermissionsJson = GetPermissionsFromPermissionsService();

            // Permissions.json is rewritten only when a non-empty body was received.
            if (!string.IsNullOrEmpty(PermissionsJson))
            {
                StorePermissionsOnDisk(PermissionsJson);
            }


            return LoginCredentials;
        }

        /// <summary>
        /// Blocks until the inner logout finishes. PermissionsJson and Permissions.json are left as
        /// they are.
        /// </summary>
        public bool LogoutAsync()
        {
            if (_authService == null) throw new ObjectDisposedException(nameof(ComAuthService));

            var result = RunOnStaThread(() => _authService.LogoutAsync());

            LoginCredentials = null;
            return result;
        }

        /// <summary>
        /// Follows the same path as LoginAsync: a null result becomes a cancel, and a successful
        /// refresh fetches the permissions again and writes them to disk.
        /// </summary>
        public IComAuthCredentials RefreshTokenAsync()
        {
            if (_authService == null) throw new ObjectDisposedException(nameof(ComAuthService));

            if (Test)
            {
                return new ComAuthCredentials(new AuthCredentials { AccessToken = "dummy" });
            }

#pragma warning disable CS8600
            IAuthCredentials authCreds = RunOnStaThread(() => _authService.RefreshTokenAsync());
#pragma warning restore CS8600


            if (authCreds == null) return new CanceledCredentials();

#pragma warning disable CS8604
            LoginCredentials = new ComAuthCredentials(authCreds);
#pragma warning restore CS8604


            if (LoginCredentials.UserCanceled)
            {
                return LoginCredentials;
            }

            PermissionsJson = GetPermissionsFromPermissionsService();

            if (!string.IsNullOrEmpty(PermissionsJson))
            {
                StorePermissionsOnDisk(PermissionsJson);
            }


            return LoginCredentials;
        }

        /// <summary>
        /// Reads app.config directly rather than the settings object, returning an empty string
        /// when the key is absent.
        /// </summary>
        public string GetAudience()
        {
            return ConfigurationManager.AppSettings["Audience"] ?? string.Empty;
        }

        /// <summary>
        /// Replaces the inner service without touching the WebView2 folder variable set by the
        /// constructor.
        /// </summary>
        public void SetSettings(IComAuthSettings settings)
        {
            if (settings is ComAuthSettings comAuthSettings)
            {
                _authService = new CommonAuthService(comAuthSettings.GetInternalSettings());
            }
            else
            {
                throw new ArgumentException("Settings must be of type ComAuthSettings", nameof(settings));
            }
        }

        #region IDisposable
        public void Dispose()
        {
            _authService?.Dispose();
            _authService = null;
        }

        /// <summary>
        /// The finalizer disposes the inner service too, from the finalizer thread.
        /// </summary>
        ~ComAuthService()
        {
            Dispose();
        }

        #endregion

        /// <summary>
        /// Returned when the inner service yields null credentials: empty tokens, minimum expiry,
        /// UserCanceled true and no claims.
        /// </summary>
        private sealed class CanceledCredentials : IComAuthCredentials
        {
            public string AccessToken => string.Empty;
            public DateTime AccessTokenExpiration => DateTime.MinValue;
            public bool IsLoggedIn => false;
            public string RefreshToken => string.Empty;
            public bool UsedStoredCredentials => false;
            public bool UserCanceled => true;
            public object GetClaim(string claimName) => null;
        }

        /// <summary>
        /// Builds the request URL from GetApiUrl and the token's user_id, sends the token as a
        /// Bearer header and returns the raw response body.
        /// </summary>
        private string GetPermissionsFromPermissionsService()
        {

            if (string.IsNullOrEmpty(LoginCredentials?.AccessToken)) throw new ArgumentException("Access token cannot be null or empty.", nameof(IComAuthCredentials.AccessToken));
            var userId = GetUserId(LoginCredentials.AccessToken);

            var apiUrl = GetApiUrl();

            var fullUrl = $"{apiUrl}users/{userId}";



            using (HttpClient httpClient = new HttpClient())
            {
                // Set Bearer token in the Authorization header
                httpClient.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", LoginCredentials.AccessToken);

                try
                {
                    // Make the GET request
                    HttpResponseMessage response = httpClient.GetAsync(fullUrl).GetAwaiter().GetResult();
                    // A non-success status throws HttpRequestException, which the catch below
                    // wraps with the request URL.
                    response.EnsureSuccessStatusCode();
                    return response.Content.ReadAsStringAsync().GetAwaiter().GetResult();
                }
                catch (HttpRequestException e)
                {
                    throw new InvalidOperationException($"Error making API call to {fullUrl}: {e.Message}", e);
                }
            }
        }


        /// <summary>
        /// Throws if the folder variable is unset or the folder does not exist, and overwrites any
        /// existing Permissions.json.
        /// </summary>
        private void StorePermissionsOnDisk(string permissionsJson)
        {
            var userDataFolder = Environment.GetEnvironmentVariable(Webview2Userdatafolder, EnvironmentVariableTarget.Process);

            if (string.IsNullOrEmpty(userDataFolder))
                throw new InvalidOperationException("The WebView2 user data folder environment variable is not set.");

            if (!Directory.Exists(userDataFolder))
                throw new InvalidOperationException("The WebView2 user data folder was not created.");

            string fileName = System.IO.Path.Combine(userDataFolder, "Permissions.json");

            if (!string.IsNullOrEmpty(permissionsJson))
            {
                File.WriteAllText(fileName, permissionsJson);
            }

        }

        /// <summary>
        /// Unlike the write path, this does not check that the folder exists; a missing file yields
        /// null rather than an exception.
        /// </summary>
        public string GetPermissionsFromDisk()
        {
            // Retrieve the WebView2 user data folder from the environment variable
            var userDataFolder = Environment.GetEnvironmentVariable(Webview2Userdatafolder, EnvironmentVariableTarget.Process);

            // Check if the environment variable is set
            if (string.IsNullOrEmpty(userDataFolder))
                throw new InvalidOperationException("The WebView2 user data folder environment variable is not set.");

            // Construct the full path to the file
            string fileName = Path.Combine(userDataFolder, "Permissions.json");

            // Check if the file exists
            if (!File.Exists(fileName))
                return null;

            // Read and return the file contents
            return File.ReadAllText(fileName);
        }

        /// <summary>
        /// ReadJwtToken only parses the token and does not check its signature or expiry.
        /// </summary>
        private string GetUserId(string accessToken)
        {
            if (string.IsNullOrWhiteSpace(accessToken))
                throw new ArgumentException("Access token cannot be null or empty.", nameof(accessToken));

            try
            {
                // Parse the token
                var jwtHandler = new JwtSecurityTokenHandler();
                var jwtToken = jwtHandler.ReadJwtToken(accessToken);

                // Extract the user_id claim
                var userIdClaim = jwtToken.Claims.FirstOrDefault(c => c.Type == "user_id")?.Value;

                if (string.IsNullOrEmpty(userIdClaim))
                    throw new InvalidOperationException("The 'user_id' field is missing or empty in the token.");

                return userIdClaim;
            }
            catch (Exception ex)
            {
                // Every failure in the try block, including the missing-claim error above, is
                // rewrapped here, so callers always get an InvalidOperationException.
                throw new InvalidOperationException($"Error reading JWT token: {ex.Message}", ex);
            }
        }

        /// <summary>
        /// Maps the Environment app setting to the permissions base URL, which a PermissionsApiUrl
        /// setting overrides when present.
        /// </summary>
        private string GetApiUrl()
        {
            // Retrieve the environment value from the app.config
            var environment = System.Configuration.ConfigurationManager.AppSettings["Environment"];

            if (string.IsNullOrEmpty(environment))
                throw new InvalidOperationException("The 'Environment' setting is missing or empty in the app.config file.");

            // Construct the API URL based on the environment
            string apiUrl = string.Empty;

            switch (environment)
            {
                case "prod":
                    apiUrl = "https://auth.io.vendor.example/v1/ccs/";
                    break;
                case "qa":
                case "dev":
                    apiUrl = $"https://auth-{environment}.io.vendor.example/v1/ccs/";
                    break;
                default:
                    // The unrecognized value is passed in the parameter name slot of the
                    // ArgumentException.
                    throw new ArgumentException("The Environment value was not recognized.", environment);
            }

            // The PermissionsApiUrl setting, where present, points the calls at another host.
            apiUrl = System.Configuration.ConfigurationManager.AppSettings["PermissionsApiUrl"] ?? apiUrl;

            // An override key present with an empty value is kept by ?? and is rejected here.
            if (string.IsNullOrEmpty(apiUrl))
                throw new ArgumentException("Api url was null or empty.", nameof(apiUrl));


            return apiUrl;
        }
    }
}
