/*
 * Plain classes for a JSON reply with a success flag, a status code, a CSRF token and items whose
 * elements hold a ticket, its parameter name and a URL. Property names match the JSON keys
 * directly, and definitions and children stay untyped object arrays.
 */
using Newtonsoft.Json;
using System.Runtime.Serialization.Json;

namespace Platform.CheckinTicketJSONData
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
        public Dataelements dataelements { get; set; }
        public object[] children { get; set; }
    }

    public class Dataelements
    {
        public string ticketURL { get; set; }
        public string ticketparamname { get; set; }
        public string ticket { get; set; }
    }
}
