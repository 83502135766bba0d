/*
 * Round-trips one inspection report through the string, stream and file serializers, and checks
 * that the bool-returning overloads report failure through an out exception instead of throwing.
 * Report builds the sample each time it is called. AssertSameReport checks what must survive every
 * path: enum values, a nullable field left null, list order and counts, and a collection left
 * empty.
 */
using System.IO;
using System.Text;
using FirstArticleDataLoader;
using Xunit;

namespace FirstArticleDataLoader.Tests
{
    public class CharacteristicInspectionTests
    {
        static CharacteristicInspection Report()
        {
            var report = new CharacteristicInspection
            {
                ResultType = MeasurementResultEnumType.Attribute,
                Characteristic = new Characteristic { SpecificationType = SpecificationEnumType.GeometricTolerance, GeometricToleranceType = GeometricToleranceEnumType.Position, ToleranceType = ToleranceEnumType.LessThanEqual }
            };
            // Adding right after construction relies on the constructors creating the collection
            // properties; a null list would throw here.
            report.Characteristic.Modifiers.Add(ModifiersEnumType.MaximumMaterialCondition);
            report.AttributeResults.Add(new AttributeMeasurement { Result = AttributeResultEnumType.Accepted });
            report.AttributeResults.Add(new AttributeMeasurement { Result = AttributeResultEnumType.Rejected });
            report.LocationResults.Add(new LocationMeasurement { Result = LocationResultEnumType.FromActualVariation });
            // A default NumericMeasurement is enough, because after reading only the count of
            // numeric results is checked.
            report.NumericResults.Add(new NumericMeasurement());
            return report;
        }

        static void AssertSameReport(CharacteristicInspection read)
        {
            Assert.Equal(MeasurementResultEnumType.Attribute, read.ResultType);
            Assert.Equal(GeometricToleranceEnumType.Position, read.Characteristic.GeometricToleranceType);
            // Report never sets DimensionType, so an unset field must read back as null and not as
            // some default value.
            Assert.Null(read.Characteristic.DimensionType);
            Assert.Equal(ModifiersEnumType.MaximumMaterialCondition, Assert.Single(read.Characteristic.Modifiers));
            // Index 1 checks that list order survives, since the Rejected result was added second.
            Assert.Equal(AttributeResultEnumType.Rejected, read.AttributeResults[1].Result);
            Assert.Equal(LocationResultEnumType.FromActualVariation, read.LocationResults[0].Result);
            Assert.Single(read.NumericResults);
            // IndicatorResults was never filled, so it must come back as an empty collection; a
            // null one would fail Assert.Empty.
            Assert.Empty(read.IndicatorResults);
        }

        [Fact]
        public void Report_RoundTripsThroughStringStreamAndFile()
        {
            var xml = Report().Serialize();
            Assert.Contains("http://schemas.net-inspect.com/2014/05/01/public", xml);
            AssertSameReport(CharacteristicInspection.Deserialize(xml));
            // The stream overload gets the same text as UTF-8 bytes, so both readers must produce
            // the same report.
            AssertSameReport(CharacteristicInspection.Deserialize(new MemoryStream(Encoding.UTF8.GetBytes(xml))));

            // GetTempFileName already creates an empty file, so SaveToFile must overwrite an
            // existing file; the finally block removes it even when an assertion fails.
            var file = Path.GetTempFileName();
            try
            {
                Assert.True(Report().SaveToFile(file, out var saveError));
                Assert.Null(saveError);
                Assert.True(CharacteristicInspection.LoadFromFile(file, out var loaded));
                AssertSameReport(loaded);
            }
            finally { File.Delete(file); }
        }

        [Fact]
        public void BoolOverloads_AnswerFalseWithTheException()
        {
            // Text cut off inside a tag cannot be parsed, so the overload returns false, leaves
            // the object null and hands back the exception.
            Assert.False(CharacteristicInspection.Deserialize("<CharacteristicInspection", out var obj, out var error));
            Assert.Null(obj);
            Assert.NotNull(error);
            // obj and error are reused from the first call; a missing file comes back as
            // FileNotFoundException through the out parameter.
            Assert.False(CharacteristicInspection.LoadFromFile(Path.Combine(Path.GetTempPath(), "no-such-report.xml"), out obj, out error));
            Assert.IsType<FileNotFoundException>(error);
        }
    }
}
