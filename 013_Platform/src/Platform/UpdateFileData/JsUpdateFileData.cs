/*
 * Plain property classes, without data-contract attributes, that make up the request body: a CSRF
 * name and value pair, and a list of documents, each with the files to attach to it.
 */
using System.Collections.Generic;

namespace Platform.UpdateFileData
{
    /// <summary>
    /// Body of a document update that attaches an uploaded file (by its receipt) to a document.
    /// </summary>
    public class JsUpdateFileData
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
            public List<File> files { get; set; }
        }

        /// <summary>
        /// Each file carries its own updateAction, separate from the document's, along with its
        /// title, comments and upload receipt.
        /// </summary>
        public class File
        {
            public string updateAction { get; set; }
            public DataElements dataelements { get; set; }
        }

        public class DataElements
        {
            public string title { get; set; }
            public string comments { get; set; }
            public string receipt { get; set; }
        }

        public Csrf csrf { get; set; }
        public List<Data> data { get; set; }
    }
}
