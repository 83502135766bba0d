/*
 * Holds a cookie record of domain, name, value and path, and a COM-visible file state object. Each
 * of the object's properties reads and writes one private field with no checks. Together they
 * cover the lock, local change, server presence, obsolescence and access flags, plus path,
 * revision, object id, state, owner and locker. Nothing links one property to another, so callers
 * must keep related values, such as IsLocked and LockedBy, in agreement themselves.
 */
using System.Windows.Forms;
using System.Web;
using System.Runtime.InteropServices;
using Newtonsoft.Json;
using System.Runtime.Serialization.Json;

namespace CookieJson
{
        /// <summary>
        /// Property names match the cookie keys in JSON, so a deserializer can fill this class
        /// without attributes.
        /// </summary>
        public class Rootobject
        {
            public string domain { get; set; }
            public string name { get; set; }
            public string value { get; set; }
            public string path { get; set; }
        }

}

namespace WebService3DX
{

    /// <summary>
    /// ComVisible(true) lets COM clients see this public class and its public members.
    /// </summary>
    [ComVisibleAttribute(true)]
    public class WebServiceFileInfoClass: WebServiceFileInfo
    {
        /// <summary>
        /// All six flags start false: m_ExistsOnServer and m_RevisionAccess by C# default, the rest
        /// by initializer. Every string starts null until it is set.
        /// </summary>
        bool m_IsLocked = false;
        bool m_IsModifiedLocally = false;
        bool m_HasCheckinAccess = false;
        bool m_ExistsOnServer;
        bool m_RevisionAccess;
        bool m_IsObsoleteFromServer = false;
        string m_Revision;
        string m_Oid;
        string m_State;
        string m_FilePath;
        string m_Owner;
        string m_LockedBy;


        public bool HasCheckinAccess
        {
            get { return m_HasCheckinAccess; }
            set { m_HasCheckinAccess = value; }
        }
        public bool IsLocked
        {
            get { return m_IsLocked; }
            set { m_IsLocked = value; }
        }
        public bool IsModifiedLocally
        {
            get { return m_IsModifiedLocally; }
            set { m_IsModifiedLocally = value; }
        }
        public bool ExistsOnServer
        {
            get { return m_ExistsOnServer; }
            set { m_ExistsOnServer = value; }
        }

        public bool IsObsoleteFromServer
        {
            get { return m_IsObsoleteFromServer; }
            set { m_IsObsoleteFromServer = value; }
        }
        public bool RevisionAccess
        {
            get { return m_RevisionAccess; }
            set { m_RevisionAccess = value; }
        }
        public string FilePath
        {
            get { return m_FilePath; }
            set { m_FilePath = value; }
        }
        public string Revision
        {
            get { return m_Revision; }
            set { m_Revision = value; }
        }
        public string Oid
        {
            get { return m_Oid; }
            set { m_Oid = value; }
        }

        public string State
        {
            get { return m_State; }
            set { m_State = value; }
        }
        public string Owner
        {
            get { return m_Owner; }
            set { m_Owner = value; }
        }
        public string LockedBy
        {
            get { return m_LockedBy; }
            set { m_LockedBy = value; }
        }
    }
}
