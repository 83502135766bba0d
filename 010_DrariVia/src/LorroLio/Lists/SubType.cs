/*
 * Describes a named subtype of an AttributeType together with its allowed unit names and a default
 * unit, serialized as XML. Units is kept as an array in memory but written as one comma-joined
 * Units element through UnitsAsString, which splits the text back into the array on read. Equality
 * uses the type and the name ignoring case, which is how duplicate entries are recognised.
 */
using DrariVia.API;
using System.Text;
using System.Xml.Serialization;

namespace DrariVia.LorroLio.Lists
{
    [XmlRoot]
    public class SubType : InspectionListObject
    {
        /// <summary>
        /// The copy shares the same units array object as this instance.
        /// </summary>
        public SubType Clone()
        {
            return new SubType(Name, Type, Units, defaultUnit);
        }

        /// <summary>
        /// Its empty name makes IsValid return false.
        /// </summary>
        public static SubType CreateEmptySubType()
        {
            return new SubType("", AttributeType.Other, new string[0], "");
        }

        private int _id = -1;

        public SubType() { }

        AttributeType type;
        string[] units;
        string defaultUnit;
        public SubType(string name, AttributeType type, string[] units, string defaultUnit)
            : base(name)
        {
            this.type = type;
            this.units = units;
            this.defaultUnit = defaultUnit;
        }

        [XmlElement]
        public override string Name
        {
            get { return name_; }
            set { name_ = value; }
        }

        [XmlIgnore]
        public string[] Units
        {
            get { return units; }
            set { units = value; }
        }

        [XmlElement("Units")]
        public string UnitsAsString
        {
            // e.g. units {"mm","in"} gives "mm,in", with no trailing comma.
            get
            {
                StringBuilder sb = new StringBuilder();
                for (int i = 0; i < units.Length; i++)
                {
                    if (i == units.Length - 1) sb.Append(units[i]);
                    else sb.Append(units[i] + ",");
                }
                return sb.ToString();
            }
            set
            {
                // Empty entries are dropped and the rest trimmed, e.g. "mm, in,,ft" gives
                // {"mm","in","ft"}; null gives an empty array.
                if (value != null)
                {
                    string[] vals = value.Split(new string[] { "," }, System.StringSplitOptions.RemoveEmptyEntries);
                    if (vals != null)
                    {
                        units = new string[vals.Length];
                        for (int i = 0; i < vals.Length; i++)
                        {
                            units[i] = vals[i].Trim();
                        }
                    }
                }
                else units = new string[0];
            }
        }

        [XmlElement]
        public AttributeType Type
        {
            get { return type; }
            set { type = value; }
        }

        [XmlElement]
        public int Id
        {
            get { return _id; }
            set { _id = value; }
        }

        [XmlElement]
        public string DefaultUnit
        {
            get { return defaultUnit; }
            set { defaultUnit = value; }
        }


        /// <summary>
        /// Equal when both are SubTypes with the same Type and names matching regardless of case;
        /// otherwise it falls back to the inherited comparison, which is reference equality since
        /// no base class shown overrides it.
        /// </summary>
        public override bool Equals(object obj)
        {
            var st = obj as SubType;
            if (st != null && name_ != null && Type == st.Type &&
                name_.Equals(st.name_, System.StringComparison.InvariantCultureIgnoreCase))
            {
                return true;
            }
            return base.Equals(obj);
        }

        public override int GetHashCode()
        {
            if (name_ != null) return name_.GetHashCode();
            return base.GetHashCode();
        }
    }
}
