using System.Collections.Generic;
using System.Linq;

namespace _3DExperience
{
    /// <summary>
    /// Checkout information of a file downloaded in the background.
    /// </summary>
    /// 
    public class DownloadCheckoutInfo : FileCheckoutInfo
    {
        private string m_FileDownloadedUrl;
        private string m_FilePhID;

        //
        // Summary:
        //     Gets or sets the url of the downloaded file.
        public string FileDownloadedUrl
        {
            get { return m_FileDownloadedUrl; }
            set { m_FileDownloadedUrl = value; }
        }

        //
        // Summary:
        //     Gets the list of dependent file paths.
        public string[] DependentFilePaths
        {
            get {
                    // Returns a new array on each read, so changes to the result never reach the
                    // stored list; add entries through m_DependentFilePaths.
                    return m_DependentFilePaths.Select(i => i.ToString()).ToArray();
                }
        }
        /// <summary>
        /// Gets or sets the File physical id.
        /// </summary>
        public string FilePhID
        {
            get => m_FilePhID;
            set => m_FilePhID = value;
        }
        /// <summary>
        /// Gets the physical ids of the dependent files.
        /// </summary>
        public string[] DependentFilesPhIDs
        {
            // Like DependentFilePaths, this builds a fresh array on every get.
            get => m_DependentFilesPhIDs.Select(i => i.ToString()).ToArray();
        }
        /// <summary>
        /// Public and mutable. Nothing keeps this list the same length as m_DependentFilesPhIDs, so
        /// pairing entries by index only works if callers add to both lists together.
        /// </summary>
        public List<string> m_DependentFilePaths = new List<string>();
        public List<string> m_DependentFilesPhIDs = new List<string>();
    }



}
