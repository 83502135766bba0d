/*
 * Holds the platform settings the 3DDrive path lookup hands to the drive service.
 */
namespace SWX3DDriveService
{
    public class SWX3DDriveEnvironment
    {
        public string Tenant;
        public string ServerAppUrl;
        public string DriveFolder;
        public string BaseFolder;
    }
}
