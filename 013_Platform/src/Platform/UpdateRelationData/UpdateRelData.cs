using System.Collections.Generic;

namespace Platform.UpdateRelationData
{
    /// <summary>
    /// Body of a relation request: links each document in data to the parents listed in its
    /// related data.
    /// </summary>
    public class UpdateRelData
    {
        public class Csrf
        {
            public string name { get; set; }
            public string value { get; set; }
        }

        public class Data
        {
            public string id { get; set; }
            public string updateAction { get; set; }
            public RelatedData relateddata { get; set; }
        }

        public class RelatedData
        {
            public Parents[] parent { get; set; }
        }

        public class Parents
        {
            public string id { get; set; }
        }

        public Csrf csrf { get; set; }
        public List<Data> data { get; set; }
    }
}
