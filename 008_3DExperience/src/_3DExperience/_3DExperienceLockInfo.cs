using System.Runtime.InteropServices;

namespace _3DExperience
{
    /// <summary>
    /// Lock Information to carry across Office to various apps
    /// </summary>
    /// 
    [ComVisible(true)]
    public class FileLockInfo
    {
        private string m_LockedBy;
        private string m_LockedByFullName;

        /// <summary>
        /// Gets or sets the LockedBy.
        /// </summary>
        public string LockedBy
        {
            get
            {
                return m_LockedBy;
            }
            set
            {
                m_LockedBy = value;
            }
        }

        /// <summary>
        /// Gets or sets the Full name of the LockedBy.
        /// </summary>
        public string LockedByFullName
        {
            get
            {
                return m_LockedByFullName;
            }
            set
            {
                m_LockedByFullName = value;
            }
        }
    }

    /// <summary>
    /// File Bookmark information
    /// </summary>
    /// 
    [ComVisible(true)]
    public class FileBookmarkInfo
    {
        private string m_BookmarkLabel;
        private string m_BookmarkTooltip;
        private string m_BookmarkID;

        /// <summary>
        /// Gets or sets the  BookmarkTooltip
        /// </summary>
        public string BookmarkTooltip
        {
            get
            {
                return m_BookmarkTooltip;
            }
            set
            {
                m_BookmarkTooltip = value;
            }
        }

        /// <summary>
        /// Gets or sets the  BookmarkLabel
        /// </summary>
        public string BookmarkLabel
        {
            get
            {
                return m_BookmarkLabel;
            }
            set
            {
                m_BookmarkLabel = value;
            }
        }

        /// <summary>
        /// Gets or sets the  BookmarkID
        /// </summary>
        public string BookmarkID
        {
            get
            {
                return m_BookmarkID;
            }
            set
            {
                m_BookmarkID = value;
            }
        }
    }

    /// <summary>
    /// Checkout information of a file downloaded in the background.
    /// </summary>
    /// 
    [ComVisible(true)]
    public interface FileCheckoutInfo
    {
        //
        // Summary:
        //     Gets or sets the url of the downloaded file.
        string FileDownloadedUrl { get; set; }
        //
        // Summary:
        //     Gets the list of dependent file paths.
        string[] DependentFilePaths { get; }
        //
        // Summary:
        //     Gets or sets the File physical id.
        //
        string FilePhID { get; set; }
        //
        // Summary:
        //     Gets the list of dependent file physical ids.
        //
        string[] DependentFilesPhIDs { get; }
    }
}
