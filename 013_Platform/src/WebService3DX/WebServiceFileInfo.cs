/*
 * Describes a platform file's status as a COM-visible interface of read-write properties, so both
 * the service and COM callers can fill it in.
 */
using System.Runtime.InteropServices;


namespace WebService3DX
{
    [ComVisible(true)]
    public interface WebServiceFileInfo
    {
        
       bool HasCheckinAccess { get; set; }
        
       /// <summary>
       /// Read together with LockedBy, which names the lock holder.
       /// </summary>
       bool IsLocked { get; set; }
        
       bool IsModifiedLocally { get; set; }
        
       string Revision { get; set; }
        
       bool ExistsOnServer { get; set; }
        
       bool IsObsoleteFromServer { get; set; }
        
       string Oid { get; set; }
        
       bool RevisionAccess { get; set; }
        
       string State { get; set; }
        
       string FilePath { get; set; }
        
       string Owner { get; set; }
        
       string LockedBy{ get; set; }
        

    }
}
