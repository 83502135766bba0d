/*
 * Holds the endpoints, key and validation settings that ZENVAVIKAuth reads. It is exposed to COM
 * with a fixed GUID and no generated class interface. GetClaims may append a trailing slash to
 * PermissionsURL.
 */
using System;
using System.Runtime.InteropServices;

namespace CommonAuth.ZENVAVIK
{
    [ComVisible(true)]
    [Guid("73C106DB-141D-4CF6-A097-4D44D039FE65")]
    [ClassInterface(ClassInterfaceType.None)]
    internal class ZENVAVIKConfig
    {
        public string Key { get; set; }
        public string Tenant { get; set; }
        public string PermissionsURL { get; set; }
        public string LoginURL { get; set; }
        public string ReturnURL { get; set; }
        public string RefreshURL { get; set; }
        public string UserDataFolder { get; set; }
        // GCIP project-scoped JWT validation:
        public string GcipProjectId { get; set; }
        public string GcipJwksUrl { get; set; }
    }
}
