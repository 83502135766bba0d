/*
 * Checks how measured readings are judged against a characteristic's limits and how they are
 * shown. Several readings are joined by '|', and status words can stand in for numbers. PassZone
 * is static and shared, so the tests that narrow it to 80 restore 100 in finally.
 */
using DrariVia.API;
using DrariVia.Measurements;
using Xunit;
using static DrariVia.Measurements.MeasurementUtils;

namespace DrariVia.Core.Tests
{
    public class MeasurementUtilsTests
    {
        /// <summary>
        /// A bilateral dimension with nominal 10 and limits 9.8 and 10.2.
        /// </summary>
        static readonly Characteristic Dim = new Characteristic { Type = AttributeType.Dimension, Nominal = "10", LowerLimit = "9.8", UpperLimit = "10.2" };

        [Fact]
        public void CheckMeasurements_JudgesWorstReadingAndShowsDisplaySetting()
        {
            // The status comes from the worst reading: 10.3 is above 10.2, so the result is Fail.
            // The shown value follows the Average setting: (10.1 + 10.3) / 2 = 10.2.
            var status = CheckMeasurements(Dim, MultiValueDisplay.Average, "10.1|10.3", out var shown, false);
            Assert.Equal(MeasurementStatus.Fail, status);
            Assert.Equal("10.2", shown);
        }

        /// <summary>
        /// With PassZone 80, readings near nominal pass, readings just inside a limit (10.19, 9.81)
        /// are marginal, and 10.21 fails. The lower-case words "marginal pass" read as
        /// MarginalPass, "Pass/Fail" counts as Fail, and unrecognised text gives Unknown.
        /// </summary>
        [Theory]
        [InlineData("10.05", MeasurementStatus.Pass)]
        [InlineData("10.19", MeasurementStatus.MarginalPass)]
        [InlineData("9.81", MeasurementStatus.MarginalPass)]
        [InlineData("10.21", MeasurementStatus.Fail)]
        [InlineData("marginal pass", MeasurementStatus.MarginalPass)]
        [InlineData("Pass/Fail", MeasurementStatus.Fail)]
        [InlineData("ok", MeasurementStatus.Unknown)]
        public void CheckMeasurement_BilateralZonesAndStatusWords(string value, MeasurementStatus expected)
        {
            PassZone = 80;
            try { Assert.Equal(expected, CheckMeasurement(value, Dim, MultiValueDisplay.Worst, false)); }
            finally { PassZone = 100; }
        }

        [Fact]
        public void CheckMeasurement_OneSidedLimitsAndBasic()
        {
            PassZone = 80;
            try
            {
                // Only an upper limit is set: 0.04 passes, 0.048 is marginal close to 0.05, and
                // 0.06 fails.
                var max = new Characteristic { Type = AttributeType.SurfaceFinish, UpperLimit = "0.05" };
                Assert.Equal(MeasurementStatus.Pass, CheckMeasurement("0.04", max, MultiValueDisplay.Worst, false));
                Assert.Equal(MeasurementStatus.MarginalPass, CheckMeasurement("0.048", max, MultiValueDisplay.Worst, false));
                Assert.Equal(MeasurementStatus.Fail, CheckMeasurement("0.06", max, MultiValueDisplay.Worst, false));

                // Only a lower limit is set, equal to nominal: a reading well above it passes, 2.1
                // is marginal, and 1.9 fails.
                var min = new Characteristic { Type = AttributeType.Dimension, Nominal = "2", LowerLimit = "2" };
                Assert.Equal(MeasurementStatus.Pass, CheckMeasurement("2.3", min, MultiValueDisplay.Worst, false));
                Assert.Equal(MeasurementStatus.MarginalPass, CheckMeasurement("2.1", min, MultiValueDisplay.Worst, false));
                Assert.Equal(MeasurementStatus.Fail, CheckMeasurement("1.9", min, MultiValueDisplay.Worst, false));

                // A basic dimension has no limits, and here the last argument turns an otherwise
                // passing reading into Unknown, as does an empty reading.
                var basic = new Characteristic { Type = AttributeType.Dimension, Nominal = "10", Basic = true };
                Assert.Equal(MeasurementStatus.Pass, CheckMeasurement("10.0", basic, MultiValueDisplay.Worst, false));
                Assert.Equal(MeasurementStatus.Unknown, CheckMeasurement("10.0", basic, MultiValueDisplay.Worst, true));
                Assert.Equal(MeasurementStatus.Unknown, CheckMeasurement("", Dim, MultiValueDisplay.Worst, false));
            }
            finally { PassZone = 100; }
        }

        [Fact]
        public void CheckMeasurement_BonusToleranceWidensGeometricTolerance()
        {
            var position = new Characteristic { Type = AttributeType.GeomTolerance, UpperLimit = "0.05" };
            Assert.Equal(MeasurementStatus.Fail, CheckMeasurement("0.06", position, MultiValueDisplay.Worst, false));
            // The bonus in brackets widens the limit: 0.05 + 0.02 = 0.07, so 0.06 passes.
            Assert.Equal(MeasurementStatus.Pass, CheckMeasurement("0.06(0.02)", position, MultiValueDisplay.Worst, false));
            // GetBonusTolerance reads the number in brackets on its own.
            Assert.Equal(0.02, GetBonusTolerance("0.06(0.02)"));
        }

        [Fact]
        public void GetMeasValueString_DisplaysOfSeveralReadings()
        {
            // Worst is the reading farthest from nominal 10: 9.7 is 0.3 away, against 0.2 for
            // 10.2.
            Assert.Equal("9.7", GetMeasValueString(Dim, "10.2|9.7|10", MultiValueDisplay.Worst));
            Assert.Equal("9.7 | 10", GetMeasValueString(Dim, "10.2|9.7|10", MultiValueDisplay.WorstBest));
            // Non-numeric readings are left out of the average: (5 + 7) / 2 = 6.
            Assert.Equal("6", GetMeasValueString(Dim, "5|Pass|7", MultiValueDisplay.Average));
            // A newline separates readings just as '|' does, giving readings 3, 1 and 2, so the
            // minimum is 1 and the maximum is 3.
            Assert.Equal("1 | 3", GetMeasValueString(Dim, "3\n1|2", MultiValueDisplay.MinMax));
            // Among status words, Fail ranks worst and Pass ranks best, and one unknown word makes
            // the whole result Unknown.
            Assert.Equal("Fail | Pass", GetMeasValueString(Dim, "Pass|Fail|Marginal", MultiValueDisplay.WorstBest));
            Assert.Equal("Unknown", GetMeasValueString(Dim, "Pass|maybe", MultiValueDisplay.Worst));
        }
    }
}
