using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Platform.NewRevisionData
{
    /// <summary>
    /// Body of a revise request: the physical ids of the documents to revise.
    /// </summary>
    public class JsNewRevisionData
    {
        public class Data
        {
            public string physicalid { get; set; }
        }

        public List<Data> data { get; set; }
    }

    /// <summary>
    /// Reply to a revise request: one result a revised document, with the new revision's physical id.
    /// </summary>
    [DataContract]
    public class JsNewRevisionResponseData
    {
        [DataContract]
        public class Result
        {
            [DataMember(Name = "physicalid")]
            public string physicalid { get; set; }
        }

        [DataMember(Name = "results")]
        public List<Result> results { get; set; }
    }
}
