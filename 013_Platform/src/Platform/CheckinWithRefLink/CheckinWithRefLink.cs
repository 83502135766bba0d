/*
 * Shapes a JSON body that holds a CSRF token and a list of items. Each item has a temporary id,
 * text fields such as title, parent link data, revision and comments, and related files given by
 * title and receipt.
 */
using Newtonsoft.Json;
using System.IO;
using System.Runtime.Serialization.Json;

namespace Platform.CheckinWithRefLink
{
    public class Rootobject
    {
        public Csrf csrf { get; set; }
        public Datum[] data { get; set; }
    }

    public class Csrf
    {
        public string name { get; set; }
        public string value { get; set; }
    }

    public class Datum
    {
        public Dataelements dataelements { get; set; }
        public Relateddata relateddata { get; set; }
        public string tempId { get; set; }
    }

    /// <summary>
    /// Every field, including revision and isLatestRevision, is a string, so no value here is
    /// parsed or checked.
    /// </summary>
    public class Dataelements
    {
        public string title { get; set; }
        public string parentId { get; set; }
        public string parentRelName { get; set; }
        public string parentDirection { get; set; }
        public string revision { get; set; }
        public string isLatestRevision { get; set; }
        public string comments { get; set; }
    }

    public class Relateddata
    {
        public File[] files { get; set; }
    }

    public class File
    {
        /// <summary>
        /// Files use their own element type, Dataelements1, because their fields differ from an
        /// item's.
        /// </summary>
        public Dataelements1 dataelements { get; set; }
    }

    public class Dataelements1
    {
        public string title { get; set; }
        public string receipt { get; set; }
    }
}
