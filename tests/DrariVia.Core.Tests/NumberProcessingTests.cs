/*
 * Checks NumberProcessing's parsing, formatting and precision rules under each decimal separator.
 * NumberDecimalSeparator is static, so each test sets it and puts null back in finally, which
 * leaves the default for the other tests.
 */
using System.Collections.Generic;
using BelnoVio.Model;
using DrariVia.Math;
using Xunit;

namespace DrariVia.Core.Tests
{
    public class NumberProcessingTests
    {
        [Fact]
        public void CommaSeparator_ParsesFormatsAndMatchesPrecision()
        {
            NumberProcessing.NumberDecimalSeparator = ",";
            try
            {
                Assert.Equal(1.25, NumberProcessing.Parse("1,25"));
                // Exponent notation keeps its '.' even when ',' is the separator.
                Assert.Equal(0.0144, NumberProcessing.Parse("1.44E-02"));
                Assert.Equal("2,5", 2.5.ToString(NumberProcessing.NumberFormat));
                Assert.Equal("-1,25", NumberProcessing.ConvertNumericStringFromInvariantToLocalized("-1.25"));
                Assert.Equal("-1.25", NumberProcessing.ConvertNumericStringFromLocalizedToInvariant("-1,25"));

                var tol = "0,1";
                // The tolerance is padded to the three decimals of the nominal.
                NumberProcessing.MatchPrecision("1,250", ref tol);
                Assert.Equal("0,100", tol);

                var sets = new List<PrecisionTolerance> { new PrecisionTolerance { Precision = 2, PlusTol = "+0.01", MinusTol = "-0.02" } };
                // The values of the matching PrecisionTolerance come back with the localized
                // separator, and a precision with no entry gives "0".
                Assert.Equal("+0,01", NumberProcessing.getPrecisionPlusTol(2, sets));
                Assert.Equal("-0,02", NumberProcessing.getPrecisionMinusTol(2, sets));
                Assert.Equal("0", NumberProcessing.getPrecisionPlusTol(3, sets));
            }
            finally { NumberProcessing.NumberDecimalSeparator = null; }
        }

        [Fact]
        public void SeparatorRules()
        {
            NumberProcessing.NumberDecimalSeparator = ".";
            try
            {
                // Both the plain ',' and its framed form 0xE02C (0x2C shifted by 0xE000) are
                // turned into the active '.' and its framed form 0xE02E.
                Assert.Equal("1.25 \uE02E", NumberProcessing.replaceSeparatorsWithDefaultSeparator("1,25 \uE02C"));
                // Signs, '+/-' and '±' are dropped, both separators are accepted, and the numbers
                // come back with '.'.
                Assert.Equal(new List<string> { "1.23", "4.56" }, NumberProcessing.ParseAllAbsoluteValueNumbersFromString("+/- 1,23 ±4.56mm"));
                Assert.Equal(2, NumberProcessing.getPrecision("1.25", false));
                // A fraction gives -1, and a string with two separators gives 0.
                Assert.Equal(-1, NumberProcessing.getPrecision("1/2", false));
                Assert.Equal(0, NumberProcessing.getPrecision("1.2.3", false));
                Assert.Equal(3, NumberProcessing.GetDecimalPrecisionFromLimitOrTolerance("+0.125"));
                // A grouping comma placed before a decimal point is not accepted.
                Assert.False(NumberProcessing.TryParse("1,000.5", out _));
                Assert.Null(NumberProcessing.TryParseDouble("abc"));
            }
            finally { NumberProcessing.NumberDecimalSeparator = null; }

            NumberProcessing.NumberDecimalSeparator = ",";
            try
            {
                // With ',' active, the mapping runs the other way for both the plain and the
                // framed characters.
                Assert.Equal("1,25 \uE02C", NumberProcessing.replaceSeparatorsWithDefaultSeparator("1.25 \uE02E"));
                Assert.Equal(2, NumberProcessing.getPrecision("1,25", false));
            }
            finally { NumberProcessing.NumberDecimalSeparator = null; }
        }

        [Fact]
        public void ParseNumber_GroupAndSubNumber()
        {
            // "7.3" splits into group 7 and sub-number 3, and without a point the sub-number is
            // -1. A sub-number of 0, a group of 0 and blank input are refused.
            Assert.True(NumberProcessing.ParseNumber("7.3", out var group, out var sub));
            Assert.Equal((7, 3), (group, sub));
            Assert.True(NumberProcessing.ParseNumber("7", out group, out sub));
            Assert.Equal((7, -1), (group, sub));
            Assert.False(NumberProcessing.ParseNumber("7.0", out _, out _));
            Assert.False(NumberProcessing.ParseNumber("0.2", out _, out _));
            Assert.False(NumberProcessing.ParseNumber(" ", out _, out _));
        }
    }
}
