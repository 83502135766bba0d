/*
 * Defines a named list field written under the XML root ExtCustomField, with publish settings, an
 * editable flag and a list of string values. Name maps onto the base class's name_, so the base
 * name check covers it, and Values drops blank entries on each assignment.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace DrariVia.LorroLio.Lists
{
    [XmlRootAttribute("ExtCustomField")]
    public class CustomField : InspectionListObject
    {
        private bool editable_;
        private List<string> custom_field_values;
        private string netInspectFieldName;
        private bool publish;

        /// <summary>
        /// Leaves Values null; the constructor taking a name starts it as an empty list instead.
        /// </summary>
        public CustomField() { }

        public CustomField(string field_name)
            : base(field_name)
        {
            custom_field_values = new List<string>();
        }

        [XmlElement("CustomFieldName")]
        public override string Name
        {
            get { return name_; }
            set { name_ = value; }
        }

        [XmlElement]
        public string NetInspectFieldName
        {
            get { return netInspectFieldName; }
            set { netInspectFieldName = value; }
        }

        [XmlElement]
        public bool NetInspectPublish
        {
            get { return publish; }
            set { publish = value; }
        }

        [XmlElement]
        public bool Editable
        {
            get { return editable_; }
            set { editable_ = value; }
        }

        [XmlArray("CustomFieldValues")]
        [XmlArrayItem(ElementName = "CustomFieldValue", Type = typeof(string))]
        public List<string> Values
        {
            get { return custom_field_values; }
            set
            {
                // RemoveAll edits the caller's list in place, and that same list object is then
                // kept.
                value.RemoveAll(s => string.IsNullOrEmpty(s));
                custom_field_values = value;
            }
        }

        /// <summary>
        /// The copy gets its own Values list, which is empty when the source's is null, so later
        /// edits to one list do not show in the other.
        /// </summary>
        public CustomField Clone()
        {
            CustomField res = new CustomField();
            res.Name = Name;
            res.NetInspectFieldName = NetInspectFieldName;
            res.NetInspectPublish = NetInspectPublish;
            res.Values = new List<string>();
            for (int i = 0; this.Values != null && i < this.Values.Count; i++)
            {
                res.Values.Add(this.Values[i]);
            }
            return res;
        }

        /// <summary>
        /// Hides rather than overrides the base IsValid, so these checks run only when called
        /// through a CustomField reference; e.g. NetInspectPublish true with an empty
        /// NetInspectFieldName returns false.
        /// </summary>
        public bool IsValid()
        {
            if (!base.IsValid()) return false;
            if (base.IsValid())
            {
                if (NetInspectPublish && string.IsNullOrEmpty(NetInspectFieldName))
                    return false;
                return !Values.Exists(s => string.IsNullOrEmpty(s));
            }
            return false;
        }
    }



}
