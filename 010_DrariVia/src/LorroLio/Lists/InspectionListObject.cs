/*
 * Abstract base for named list entries: subclasses expose name_ through Name, and IsValid passes
 * only when name_ is neither null nor empty.
 */
using System.Xml.Serialization;

namespace DrariVia.LorroLio.Lists
{
    public abstract class InspectionListObject
    {
        protected string name_;

        [XmlIgnore]
        public abstract string Name { get; set; }

        public InspectionListObject() { }
        public InspectionListObject(string name) { name_ = name; }
        public bool IsValid()
        {
            return !string.IsNullOrEmpty(name_);
        }
    }
}
