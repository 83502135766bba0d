/*
 * Checks that project objects survive XML serialization, how a measurement's value becomes a
 * number and how measurements sort, the lookups of the global sub-type registry, and the CSV,
 * balloon text and path helpers in Utils.
 */
using System.Collections.Generic;
using System.IO;
using System.Xml.Serialization;
using DrariVia.API;
using DrariVia.LorroLio;
using DrariVia.LorroLio.Lists;
using Xunit;

namespace DrariVia.Core.Tests
{
    public class ProjectDataTests
    {
        /// <summary>
        /// Serializes to a string and reads it back with the same XmlSerializer, so each assertion
        /// sees exactly what XML serialization keeps.
        /// </summary>
        static T RoundTrip<T>(T value)
        {
            var serializer = new XmlSerializer(typeof(T));
            var writer = new StringWriter();
            serializer.Serialize(writer, value);
            return (T)serializer.Deserialize(new StringReader(writer.ToString()));
        }

        [Fact]
        public void ProjectObjects_XmlRoundTrip()
        {
            var m = RoundTrip(new Measurement { Name = "3", Value = "2|4|Pass", Type = MeasurementType.NonVariable });
            Assert.Equal(("3", "2|4|Pass", MeasurementType.NonVariable), (m.Name, m.Value, m.Type));
            Assert.Equal(3, m.ValueAsDouble);

            var field = RoundTrip(new CustomField("Heat lot") { NetInspectFieldName = "Lot", NetInspectPublish = true, Values = new List<string> { "A", "", "B" } });
            // Empty entries in Values are dropped, so three entries come back as two.
            Assert.Equal(new[] { "A", "B" }, field.Values);
            Assert.True(field.IsValid());

            var subType = RoundTrip(new SubType("Linear", AttributeType.Dimension, new[] { "mm", "in" }, "mm") { Id = (int)SubTypeIds.Linear });
            Assert.Equal(new[] { "mm", "in" }, subType.Units);
            Assert.Equal(AttributeType.Dimension, subType.Type);

            var template = new ExportTemplateDetails("FAI", "/tmp/none.xlsx") { Active = true, AllSheets = true };
            // The read-back copy is a separate object, so this passes only through the type's own
            // equality.
            Assert.Equal(template, RoundTrip(template));

            // The dictionary types serialize their entries: an empty one round-trips to empty, and
            // the sorted one keeps its keys in ascending order.
            var dict = RoundTrip(new SerializableDictionary<string, int>(new Dictionary<string, int> { { "a", 1 }, { "b", 2 } }));
            Assert.Equal(2, dict["b"]);
            Assert.Equal(2, dict.Count);
            var sorted = RoundTrip(new SerializableSortedDictionary<int, string> { { 2, "two" }, { 1, "one" } });
            Assert.Equal(new[] { 1, 2 }, sorted.Keys);
            Assert.Empty(RoundTrip(new SerializableDictionary<string, string>()));
        }

        [Fact]
        public void MeasurementValueAsDouble_ReadingsAndBonus()
        {
            // Value "0.1(0.2)" gives 0.2, status words give 0, and a comma decimal is accepted.
            Assert.Equal(0.2, new Measurement { Value = "0.1(0.2)" }.ValueAsDouble);
            Assert.Equal(0.0, new Measurement { Value = "Pass|Fail" }.ValueAsDouble);
            Assert.Equal(1.5, new Measurement { Value = "1,5" }.ValueAsDouble);
            var names = new List<Measurement> { new Measurement { Name = "10" }, new Measurement { Name = "9" }, new Measurement { Name = "" } };
            // Sorting compares names as numbers, whereas string order would put "10" before "9",
            // and the empty name comes first.
            names.Sort();
            Assert.Equal(new[] { "", "9", "10" }, names.ConvertAll(x => x.Name));
        }

        [Fact]
        public void SubTypesRegistry_FindsByNameAndId()
        {
            // SubTypes.Items is a shared static list, so the added entry is removed in finally and
            // the other tests are unaffected.
            var linear = new SubType(SubTypes.LINEAR, AttributeType.Dimension, new[] { "mm" }, "mm") { Id = (int)SubTypeIds.Linear };
            SubTypes.Items.Add(linear);
            try
            {
                // Lookup by name ignores case but must match the attribute type, and GetSubTypes
                // lists an empty entry before the names.
                Assert.Same(linear, SubTypes.GetSubTypeByName(AttributeType.Dimension, "linear"));
                Assert.Null(SubTypes.GetSubTypeByName(AttributeType.Note, "linear"));
                Assert.Equal(new[] { "", "LINEAR" }, SubTypes.GetSubTypes(AttributeType.Dimension));
                Assert.Same(linear, SubTypes.Get(SubTypeIds.Linear));
            }
            finally { SubTypes.Items.Remove(linear); }
        }

#pragma warning disable CS0618 // the CSV helpers are marked for project conversion only
        [Fact]
        public void Utils_BalloonTextCsvIdsAndPaths()
        {
            // With true the letter is added, placed before the number for 0 and after it for 1,
            // and with false the number is left alone.
            Assert.Equal("A12", Utils.GetBalloonText("12", true, 0, "A"));
            Assert.Equal("12A", Utils.GetBalloonText("12", true, 1, "A"));
            Assert.Equal("12", Utils.GetBalloonText("12", false, 0, "A"));
            Assert.Equal("1.5", Utils.GetFirstValue("1.5|2"));

            // Items are "id:value" pairs. An id picks its own values, -1 takes all of them, and an
            // item without an id counts only for -1.
            Assert.Equal(new[] { "b" }, Utils.RetrieveCSVItems(2, "1:a,2:b"));
            Assert.Equal(new[] { "a", "b" }, Utils.RetrieveCSVItems(-1, "1:a,2:b"));
            Assert.Equal(new[] { "a", "c" }, Utils.RetrieveCSVItems(-1, "1:a,c"));
            Assert.Equal("a", Utils.RetrieveFirstCSVItem("1:a,2:b"));
            Assert.True(Utils.IsNotFirstCSVItem("a,b", "b"));
            Assert.False(Utils.IsNotFirstCSVItem("b,b", "b"));
            Assert.Equal("1:a,2:b", Utils.AddCSVItem(1, "a", 2, "b"));
            Assert.Equal("1:a,2:c", Utils.ReplaceCVSItem("1:a,2:b", 1, 2, "c"));
            // Ids come back once each in first-seen order, and items without an id are skipped, so
            // "3:17,x,4:1,3:2" gives 3 and 4.
            Assert.Equal(new List<int> { 3, 4 }, Utils.GetDocIDsFromCSV("3:17,x,4:1,3:2"));

            // '/', '[', ']' and the null character each become '_'.
            Assert.Equal("a_b__c_.txt", Utils.RemoveInvalidCharsFromPath("a/b[]c\0.txt"));
        }
#pragma warning restore CS0618
    }
}
