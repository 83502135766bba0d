/*
 * Maps a JSON reply that holds a numeric status code, an optional name/value CSRF token and an
 * optional list of items. Each item has an id and optional related files, and each file carries
 * only its own id. Every nested class has its own DataContract, so only members marked DataMember
 * are read or written, and only under the names given there.
 */
using System.Collections.Generic;
using System.Runtime.Serialization;
using Newtonsoft.Json;
using System.IO;
using System.Runtime.Serialization.Json;

namespace Platform.CSRFJSONData
{
    /// <summary>
    /// With DataContractJsonSerializer, reading fails if the reply lacks statusCode, or if a
    /// present csrf, item or file lacks one of its required members.
    /// </summary>
    [DataContract]
    public class JsCSRF
    {
        [DataContract]
        public class Csrf
        {
            [DataMember(Name = "name", IsRequired = true)]
            public string name { get; set; }
            [DataMember(Name = "value", IsRequired = true)]
            public string value { get; set; }
        }

        [DataContract]
        public class Data
        {
            [DataMember(Name = "id", IsRequired = true)]
            public string id { get; set; }
            [DataMember(Name = "relateddata", IsRequired = false)]
            public RelatedData relateddata { get; set; }
            [DataContract]
            public class RelatedData
            {
                [DataMember(Name = "files", IsRequired = false)]
                public List<File> files { get; set; }
                [DataContract]
                public class File
                {
                    [DataMember(Name = "id", IsRequired = true)]
                    public string id { get; set; }
                }
            }
        }
        [DataMember(Name = "statusCode", IsRequired = true)]
        public int statusCode { get; set; }
        [DataMember(Name = "csrf", IsRequired = false)]
        public Csrf csrf { get; set; }
        [DataMember(Name = "data", IsRequired = false)]
        public List<Data> data { get; set; }
    }
}
