/*
 * Maps a JSON reply that carries a success flag, a status code, a CSRF token and items. Each item
 * has ids, a cestamp, a type, related files, and owner and originator records, and each file in
 * turn has its own owner records. Each nesting level gets its own numbered class even where the
 * fields match, and the empty element classes keep no fields from the reply.
 */
using Newtonsoft.Json;
using System.IO;
using System.Runtime.Serialization.Json;

namespace Platform.WSCalls.CheckinLinkWithRefLinkResponse
{
    public class Rootobject
    {
        public bool success { get; set; }
        public int statusCode { get; set; }
        public Csrf csrf { get; set; }
        public Datum[] data { get; set; }
        public object[] definitions { get; set; }
    }

    public class Csrf
    {
        public string name { get; set; }
        public string value { get; set; }
    }

    public class Datum
    {
        public string id { get; set; }
        public string tempId { get; set; }
        public string cestamp { get; set; }
        public string type { get; set; }
        public Dataelements dataelements { get; set; }
        public Relateddata relateddata { get; set; }
        public object[] children { get; set; }
    }

    /// <summary>
    /// With no properties, this class keeps nothing from an item's element object, so any field
    /// needed later has to be added here.
    /// </summary>
    public class Dataelements
    {
    }

    public class Relateddata
    {
        public File[] files { get; set; }
        /// <summary>
        /// Item-level owners use Ownerinfo1, while file-level owners under Relateddata1 use
        /// Ownerinfo; the two have the same fields but are separate types.
        /// </summary>
        public Ownerinfo1[] ownerInfo { get; set; }
        public Originatorinfo[] originatorInfo { get; set; }
    }

    public class File
    {
        public string id { get; set; }
        public string relId { get; set; }
        public string cestamp { get; set; }
        public string type { get; set; }
        public Dataelements1 dataelements { get; set; }
        public Relateddata1 relateddata { get; set; }
        public object[] children { get; set; }
    }

    public class Dataelements1
    {
    }

    public class Relateddata1
    {
        public Ownerinfo[] ownerInfo { get; set; }
    }

    /// <summary>
    /// Ownerinfo, Ownerinfo1 and Originatorinfo, with Dataelements2, 3 and 4, repeat one shape of
    /// id, cestamp, type and name fields, so a change meant for all of them has to be made in each.
    /// </summary>
    public class Ownerinfo
    {
        public string id { get; set; }
        public string cestamp { get; set; }
        public string type { get; set; }
        public Dataelements2 dataelements { get; set; }
        public object[] children { get; set; }
    }

    public class Dataelements2
    {
        public string name { get; set; }
        public string firstname { get; set; }
        public string lastname { get; set; }
    }

    public class Ownerinfo1
    {
        public string id { get; set; }
        public string cestamp { get; set; }
        public string type { get; set; }
        public Dataelements3 dataelements { get; set; }
        public object[] children { get; set; }
    }

    public class Dataelements3
    {
        public string name { get; set; }
        public string firstname { get; set; }
        public string lastname { get; set; }
    }

    public class Originatorinfo
    {
        public string id { get; set; }
        public string cestamp { get; set; }
        public string type { get; set; }
        public Dataelements4 dataelements { get; set; }
        public object[] children { get; set; }
    }

    public class Dataelements4
    {
        public string name { get; set; }
        public string firstname { get; set; }
        public string lastname { get; set; }
    }
}
