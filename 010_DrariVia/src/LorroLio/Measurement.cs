/*
 * Holds one named measurement reading as XML attributes, keeping the value as text that may hold
 * several readings joined by '|'. Value returns that text after NumberProcessing normalizes its
 * separators, while ToString returns it as stored. ValueAsDouble turns the text into one number by
 * averaging the parts that parse or that MeasurementUtils reads as a bonus tolerance. CompareTo
 * orders measurements by name length before name text.
 */
using DrariVia.API;
using DrariVia.Math;
using System;
using System.Xml.Serialization;
using DrariVia.Measurements;

namespace DrariVia.LorroLio
{
    public class Measurement : IComparable<Measurement>
    {
        private string name;
        private string value;
        private MeasurementType measurementType;
        private DateTime creationTime;

        [XmlAttribute(AttributeName = "Name")]
        public string Name { get => name; set => name = value; }
        [XmlAttribute(AttributeName = "Value")]
        public string Value { get => NumberProcessing.replaceSeparatorsWithDefaultSeparator(value); set => this.value = value; }
        [XmlAttribute(AttributeName = "Type")]
        public MeasurementType Type { get => measurementType; set => measurementType = value; }

        /// <summary>
        /// Null or empty names sort first; e.g. "9" precedes "10" because the shorter name wins
        /// before the ordinal comparison, and "A2" precedes "B1" at equal length.
        /// </summary>
        public int CompareTo(Measurement other)
        {
            if (string.IsNullOrEmpty(Name))
            { if (!string.IsNullOrEmpty(other.Name)) return -1; else return 0; }
            if (string.IsNullOrEmpty(other.Name))
                return 1;
            int lengthDiff = Name.Length - other.Name.Length;
            var stringCompare = StringComparer.Ordinal;
            if (lengthDiff != 0) return lengthDiff;
            return stringCompare.Compare(Name, other.Name);
        }

        public override string ToString()
        {
            return value;
        }

        [XmlAttribute(AttributeName = "CreationTime")]
        public DateTime CreationTime { get => creationTime; set => creationTime = value; }

        [XmlIgnore]
        public double ValueAsDouble
        {
            get
            {
                // Each '|' part counts toward the average only if it parses as a number or yields
                // a bonus tolerance; e.g. "2|4|abc" gives (2+4)/2 = 3 when 2 and 4 parse and "abc"
                // yields neither, and the result is 0.0 when no part counts.
                if (Value.Contains("|"))
                {
                    var vals = value.Split('|');
                    double sum = 0.0;
                    int added = 0;
                    for (int i = 0; i < vals.Length; i++)
                    {
                        if (NumberProcessing.TryParse(vals[i], out double outValue))
                        {
                            sum += outValue;
                            added++;
                        }
                        else
                        {
                            var bt = MeasurementUtils.GetBonusTolerance(vals[i]);
                            if (bt.HasValue)
                            {// handle Min/Max bonus
                                sum += bt.Value;
                                added++;
                            }
                        }
                    }

                    if (added > 0)
                        return sum / added;

                    return 0.0;
                }
                else
                {
                    if (NumberProcessing.TryParse(value, out double foundValue))
                        return foundValue;

                    var bt = MeasurementUtils.GetBonusTolerance(value);
                    if (bt.HasValue)
                    {// handle Min/Max bonus
                        return bt.Value;
                    }
                    return 0.0;
                }
            }
        }
    }
}
