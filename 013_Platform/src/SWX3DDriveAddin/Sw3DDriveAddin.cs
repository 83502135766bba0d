using SWX3DDriveService;

namespace SWX3DDriveAddin
{
    /// <summary>
    /// The add-in's face of the drive: both calls go to SWX3DDriveShellService, which does the work.
    /// </summary>
    public class Sw3DDriveAddin
    {
        public bool IsSyncClientInstalled()
        {
            return SWX3DDriveShellService.Check3DDriveSyncClientInstalled();
        }

        public string GetPathFromId(string id, string tenant)
        {
            return new SWX3DDriveShellService(new SWX3DDriveEnvironment { Tenant = tenant }).GetPathFromID(id);
        }
    }
}
