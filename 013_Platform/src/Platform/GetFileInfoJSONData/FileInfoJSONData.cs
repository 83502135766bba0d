using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Platform.GetFileInfoJSONData
{
    /// <summary>
    /// Reply to a document GET as PlatformWSCalls reads it: the id of the first document and its
    /// revision, state, reservation and revise access.
    /// </summary>
    [DataContract]
    public class FileInfoJSONData
    {
        [DataContract]
        public class Data
        {
            [DataMember(Name = "id")]
            public string id { get; set; }
            [DataMember(Name = "dataelements")]
            public DataElements dataelements { get; set; }
        }

        [DataContract]
        public class DataElements
        {
            [DataMember(Name = "revision")]
            public string revision { get; set; }
            [DataMember(Name = "state")]
            public string state { get; set; }
            /// <summary>
            /// Empty when the document is not reserved.
            /// </summary>
            [DataMember(Name = "reservedby")]
            public string reservedby { get; set; }
            [DataMember(Name = "hasReviseAccess")]
            public string hasReviseAccess { get; set; }
        }

        [DataMember(Name = "data")]
        public List<Data> data { get; set; }
    }
}
