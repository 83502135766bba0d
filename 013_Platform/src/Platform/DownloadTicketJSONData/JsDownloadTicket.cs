using System.Collections.Generic;
using System.Runtime.Serialization;

namespace Platform.DownloadTicketJSONData
{
    /// <summary>
    /// Reply to a download ticket request: the URL to fetch the file from and its file name.
    /// </summary>
    [DataContract]
    public class JsDownloadTicket
    {
        [DataContract]
        public class Data
        {
            [DataMember(Name = "dataelements")]
            public DataElements dataelements { get; set; }
        }

        [DataContract]
        public class DataElements
        {
            [DataMember(Name = "ticketURL")]
            public string ticketURL { get; set; }
            [DataMember(Name = "fileName")]
            public string fileName { get; set; }
        }

        [DataMember(Name = "data")]
        public List<Data> data { get; set; }
    }
}
