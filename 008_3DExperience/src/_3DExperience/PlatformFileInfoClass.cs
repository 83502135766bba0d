using System.Runtime.InteropServices;

namespace _3DExperience
{
    /// <summary>
    /// COM-visible snapshot of a file's server status. Every setter stores its value as given, with
    /// no validation, so callers must keep related fields consistent themselves.
    /// </summary>
    [ComVisible(true)]
    public class PlatformFileInfoClass : PlatformFileInfo
    {
        /// <summary>
        /// The flags default to false until set, so an unfilled instance reads as unlocked, not on
        /// the server and without access.
        /// </summary>
        private bool m_IsLocked;
        private bool m_IsModifiedLocally;
        private bool m_HasCheckinAccess;
        private bool m_ExistsOnServer;
        private bool m_RevisionAccess;
        /// <summary>
        /// Independent of IsModifiedLocally, so both flags can be true at once.
        /// </summary>
        private bool m_IsObsoleteFromServer;
        private string m_Revision;
        private string m_Oid;
        private string m_State;
        private string m_FilePath;
        private string m_Owner;
        /// <summary>
        /// Nothing ties LockedBy to IsLocked: a name can be present while IsLocked is false, so
        /// check the flag as well.
        /// </summary>
        private string m_LockedBy;
        /// <summary>
        /// The three bookmark strings repeat the fields of FileBookmarkInfo but are stored
        /// independently here.
        /// </summary>
        private string m_BookmarkID;
        private string m_BookmarkLabel;
        private string m_BookmarkTooltip;

        /// <summary>
        /// Gets or sets if the user has checkin access for the file
        /// </summary>
        public bool HasCheckinAccess
        {
            get
            {
                return this.m_HasCheckinAccess;
            }
            set
            {
                this.m_HasCheckinAccess = value;
            }
        }

        /// <summary>
        /// Gets or sets if the file is locked.
        /// </summary>
        public bool IsLocked
        {
            get
            {
                return this.m_IsLocked;
            }
            set
            {
                this.m_IsLocked = value;
            }
        }

        /// <summary>
        /// Gets or sets if the file was modified locally.
        /// </summary>
        public bool IsModifiedLocally
        {
            get
            {
                return this.m_IsModifiedLocally;
            }
            set
            {
                this.m_IsModifiedLocally = value;
            }
        }

        /// <summary>
        /// Gets or sets if the file exists on the server.
        /// </summary>
        public bool ExistsOnServer
        {
            get
            {
                return this.m_ExistsOnServer;
            }
            set
            {
                this.m_ExistsOnServer = value;
            }
        }

        /// <summary>
        /// Gets or sets if the file is obsolete compared to the server.
        /// </summary>
        public bool IsObsoleteFromServer
        {
            get
            {
                return this.m_IsObsoleteFromServer;
            }
            set
            {
                this.m_IsObsoleteFromServer = value;
            }
        }

        /// <summary>
        /// Gets or sets if the user has revision access for the file.
        /// </summary>
        public bool RevisionAccess
        {
            get
            {
                return this.m_RevisionAccess;
            }
            set
            {
                this.m_RevisionAccess = value;
            }
        }

        /// <summary>
        /// Gets or sets the file path
        /// </summary>
        public string FilePath
        {
            get
            {
                return this.m_FilePath;
            }
            set
            {
                this.m_FilePath = value;
            }
        }

        /// <summary>
        /// Gets or sets the file's revision.
        /// </summary>
        public string Revision
        {
            get
            {
                return this.m_Revision;
            }
            set
            {
                this.m_Revision = value;
            }
        }

        /// <summary>
        /// Gets or sets the file's oid.
        /// </summary>
        public string Oid
        {
            get
            {
                return this.m_Oid;
            }
            set
            {
                this.m_Oid = value;
            }
        }

        /// <summary>
        /// Gets or sets the file's state.
        /// </summary>
        public string State
        {
            get
            {
                return this.m_State;
            }
            set
            {
                this.m_State = value;
            }
        }

        /// <summary>
        /// Gets or sets the file owner's name.
        /// </summary>
        public string Owner
        {
            get
            {
                return this.m_Owner;
            }
            set
            {
                this.m_Owner = value;
            }
        }

        /// <summary>
        /// Gets or sets the name of the user who locked the file.
        /// </summary>
        public string LockedBy
        {
            get
            {
                return this.m_LockedBy;
            }
            set
            {
                this.m_LockedBy = value;
            }
        }

        /// <summary>
        /// Gets or sets the file bookmark ID
        /// </summary>
        public string BookmarkID
        {
            get
            {
                return this.m_BookmarkID;
            }
            set
            {
                this.m_BookmarkID = value;
            }
        }

        /// <summary>
        /// Gets or sets the file bookmark label
        /// </summary>
        public string BookmarkLabel
        {
            get
            {
                return this.m_BookmarkLabel;
            }
            set
            {
                this.m_BookmarkLabel = value;
            }
        }


        /// <summary>
        /// Gets or sets the file bookmark Tooltip
        /// </summary>
        public string BookmarkTooltip
        {
            get
            {
                return this.m_BookmarkTooltip;
            }
            set
            {
                this.m_BookmarkTooltip = value;
            }
        }

    }
}
