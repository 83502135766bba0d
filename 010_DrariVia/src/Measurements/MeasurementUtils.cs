using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Text.RegularExpressions;
using DrariVia.API;
using DrariVia.API.Model;
using DrariVia.GDT;
using DrariVia.Math;

namespace DrariVia.Measurements
{
    /// <summary>
    /// Provides utility methods for processing, evaluating, and displaying measurement data.
    /// </summary>
    internal static class MeasurementUtils
    {
        // Regular Expression for parsing a measurement with a bonus tolerance:
        // (?<meas>positiveDecimal -OR- the inverse)
        // \s*                                                  Optional whitespace
        // (?<tol>\($1\)? -OR- the inverse)                     Measurement tolerance, a number in parentheses with optional closing parenthesis
        private static readonly Regex MeasurementWithBonusToleranceRegex = new Regex(
            string.Format(
                @"\s*((?<meas>{0}?)\s*(?<tol>\({0}\)?)|(?<meas>{1}?)\s*(?<tol>\({1}\)?))\s*$",
                NumberProcessing.PositiveDecimalNumberRegexPattern,
                NumberProcessing.NumberDecimalSeparator == ","
                    ? NumberProcessing.PositiveDecimalNumberRegexPattern.Replace(",", ".")
                    : NumberProcessing.PositiveDecimalNumberRegexPattern.Replace(".", ",")));

        // Regex for parsing a measurement from a result string
        private static readonly Regex MeasurementRegex = new Regex(
            string.Format(
                @"^\s*({0}|\({0}\)|{1}|\({1}\))?\s*$",
                NumberProcessing.PositiveDecimalNumberRegexPattern,
                NumberProcessing.NumberDecimalSeparator == ","
                    ? NumberProcessing.PositiveDecimalNumberRegexPattern.Replace(",", ".")
                    : NumberProcessing.PositiveDecimalNumberRegexPattern.Replace(".", ",")));

        /// <summary>
        /// Gets the nominal value for a given measurable attribute.
        /// </summary>
        /// <param name="attr">The measurable attribute.</param>
        /// <returns>The nominal value, or double.MaxValue if not found.</returns>
        private static double GetNominal(IMeasurable attr)
        {
            // double.MaxValue marks "no nominal found". Callers that measure deviation from it
            // still get a usable ordering instead of an exception.
            var nominal = double.MaxValue;

            if (attr == null)
            {
                return nominal;
            }

            switch (attr.Type)
            {
                case AttributeType.Dimension:
                    // When the GDT font is in use, the nominal text is converted back from font
                    // characters before numbers are pulled out of it.
                    var str = CharacterTranslationUtils.UseGDTFont
                        ? CharacterTranslationUtils.ConvertCharactersFromGDTFont(attr.Nominal)
                        : attr.Nominal;

                    if (str != null)
                    {
                        var numberList = NumberProcessing.ParseAllAbsoluteValueNumbersFromString(str);

                        // One number in the nominal text is the nominal itself. Two numbers are
                        // treated as a limit pair, and the midpoint of the parsed limits is used:
                        // limits 10 and 12 give 11. Any other count leaves the nominal at
                        // double.MaxValue.
                        if (numberList.Count == 1)
                        {
                            NumberProcessing.TryParse(numberList[0], out nominal);
                        }
                        else if (numberList.Count == 2)
                        {
                            if (NumberProcessing.TryParse(attr.LowerLimit, out var ll) &&
                                NumberProcessing.TryParse(attr.UpperLimit, out var ul))
                            {
                                nominal = (ll + ul) / 2;
                            }
                        }
                    }

                    break;

                case AttributeType.GeomTolerance:
                    // Geometric tolerances are measured as deviation from zero, so the nominal is
                    // always 0.
                    nominal = 0;
                    break;

                case AttributeType.Symbol:
                case AttributeType.Other:
                    // Both limits must parse. Otherwise the nominal stays double.MaxValue.
                    if (NumberProcessing.TryParse(attr.UpperLimit, out var u) && NumberProcessing.TryParse(attr.LowerLimit, out var l))
                    {
                        nominal = (u + l) / 2;
                    }

                    break;
            }

            return nominal;
        }

        /// <summary>
        /// Gets measurement value string based on the display setting.
        /// </summary>
        /// <param name="attr">The attribute.</param>
        /// <param name="measurement">The measurement value.</param>
        /// <param name="dispSetting">Display setting.</param>
        /// <returns>Formatted measurement string.</returns>
        public static string GetMeasValueString(IMeasurable attr, string measurement, MultiValueDisplay dispSetting)
        {
            // Any setting not listed, including Worst, falls back to the worst reading.
            switch (dispSetting)
            {
                case MultiValueDisplay.WorstBest:
                    return GetWorstAndBest(attr, measurement);
                case MultiValueDisplay.Average:
                    return GetAverage(measurement);
                case MultiValueDisplay.MinMax:
                    return GetMinAndMax(measurement);
                default:
                    return GetWorst(attr, measurement);
            }
        }

        // Colors
        public static Color PassColor = Color.LimeGreen;
        public static Color FailColor = Color.Red;
        public static Color MarginalPassColor = Color.Yellow;
        public static Color UndefinedColor = Color.Silver;

        // Color Zone Percentage as Whole Number - Avg (Lower Limit + Upper Limit)
        public static int PassZone = 100;

        // Measurement str
        public static string MeasPassStr = "Pass";
        public static string MeasMrgPassStr = "Marginal";
        public static string MeasFailStr = "Fail";

        public static string BonusTolerancePattern = @"\(.+\)";

        /// <summary>
        /// Parses the measurement and its bonus tolerance.
        /// </summary>
        /// <param name="measurement">Measurement string.</param>
        /// <param name="measurementValue">Out parameter for measurement value.</param>
        /// <param name="bonusTolerance">Out parameter for bonus tolerance.</param>
        public static void ParseMeasurementAndBonusTolerance(string measurement, out string measurementValue, out string bonusTolerance)
        {
            measurementValue = string.Empty;
            bonusTolerance = string.Empty;

            // Both the local decimal separator and the other one are accepted, so "1.5(0.2)" and
            // "1,5(0,2)" both split into a value and a tolerance. The closing parenthesis is
            // optional.
            var match = MeasurementWithBonusToleranceRegex.Match(measurement);

            if (match.Success)
            {
                measurementValue = match.Groups["meas"].Value;
                // A match with an empty value group leaves both outputs empty and skips the
                // tolerance.
                if (string.IsNullOrEmpty(measurementValue))
                {
                    return;
                }

                bonusTolerance = match.Groups["tol"].Value;
                if (!string.IsNullOrEmpty(bonusTolerance))
                {
                    bonusTolerance = bonusTolerance.Replace("(", "").Replace(")", "");
                }
            }
            else if (!string.IsNullOrEmpty(measurement))
            {
                // Text that is not a number is lower-cased. The three status words are restored to
                // their canonical spelling so they match the map keys, and any other text is
                // returned in lower case.
                measurement = measurement.Trim().ToLower();

                if (measurement == MeasPassStr.ToLower())
                {
                    measurementValue = MeasPassStr;
                }
                else if (measurement == MeasMrgPassStr.ToLower())
                {
                    measurementValue = MeasMrgPassStr;
                }
                else if (measurement == MeasFailStr.ToLower())
                {
                    measurementValue = MeasFailStr;
                }
                else
                {
                    measurementValue = measurement;
                }
            }
        }

        /// <summary>
        /// Parses the bonus tolerance from a measurement string.
        /// </summary>
        /// <param name="measurement">Measurement string.</param>
        /// <returns>Bonus tolerance as a nullable double.</returns>
        public static double? GetBonusTolerance(string measurement)
        {
            MeasurementUtils.ParseMeasurementAndBonusTolerance(measurement, out _, out var bonusTolerance);

            return NumberProcessing.TryParseDouble(bonusTolerance, null, 0);
        }

        /// <summary>
        /// Sets the display color based on measurement status.
        /// </summary>
        /// <param name="status">Measurement status.</param>
        /// <param name="argb">ARGB color value.</param>
        public static void SetColorFromArgb(MeasurementStatus status, int argb)
        {
            switch (status)
            {
                case MeasurementStatus.Pass:
                    // These colours are static and shared, so a change here affects every later
                    // colour lookup in the process.
                    PassColor = Color.FromArgb(argb);
                    break;
                case MeasurementStatus.Fail:
                    FailColor = Color.FromArgb(argb);
                    break;
                case MeasurementStatus.MarginalPass:
                    MarginalPassColor = Color.FromArgb(argb);
                    break;
                default:
                    // Every status other than the three named ones, including Unknown, shares the
                    // undefined colour.
                    UndefinedColor = Color.FromArgb(argb);
                    break;
            }
        }

        /// <summary>
        /// Returns the display color for a measurement status.
        /// </summary>
        /// <param name="status">Measurement status.</param>
        /// <returns>Color representing the status.</returns>
        public static Color GetColorBasedOnMeasurementStatus(MeasurementStatus status)
        {
            Color colorToReturn;
            switch (status)
            {
                case MeasurementStatus.Pass:
                    colorToReturn = PassColor;
                    break;

                case MeasurementStatus.Fail:
                    colorToReturn = FailColor;
                    break;

                case MeasurementStatus.MarginalPass:
                    colorToReturn = MarginalPassColor;
                    break;

                default:
                    colorToReturn = UndefinedColor;
                    break;
            }

            return colorToReturn;
        }

        /// <summary>
        /// Check the measurement and return info like status and the value to be displayed
        /// </summary>
        /// <param name="characteristicMeasurementProperties"></param>
        /// <param name="multiValueDisplaySetting"></param>
        /// <param name="measurements"></param>
        /// <param name="displayedMeasurement"></param>
        /// <param name="ignoreBasicMeasurements">Indicates whether basic dimension attributes have been measured</param>
        /// <returns></returns>
        public static MeasurementStatus CheckMeasurements(IMeasurable characteristicMeasurementProperties, MultiValueDisplay multiValueDisplaySetting, string measurements, out string displayedMeasurement, bool ignoreBasicMeasurements)
        {
            // The displayed value starts as the raw input. Only the three numeric types below
            // replace it, and MinMax is not handled in this switch, so with MinMax these types
            // show the raw readings.
            displayedMeasurement = measurements;

            switch (characteristicMeasurementProperties.Type)
            {
                case AttributeType.Dimension:
                case AttributeType.GeomTolerance:
                case AttributeType.SurfaceFinish:
                    // If the measurement currently stores multiple measured values, calculate the correct value to display based on the display MultiValueDisplaySetting setting
                    // For Dimensions, Geom Tolerances and Surface Finishes, we will always need numeric values for calculations

                    switch (multiValueDisplaySetting)
                    {
                        case MultiValueDisplay.Average:
                            displayedMeasurement = GetAverage(measurements);
                            break;
                        case MultiValueDisplay.Worst:
                            displayedMeasurement = GetWorst(characteristicMeasurementProperties, measurements);
                            break;
                        case MultiValueDisplay.WorstBest:
                            displayedMeasurement = GetWorstAndBest(characteristicMeasurementProperties, measurements);
                            break;
                    }

                    break;
            }

            var measurementStatus = MeasurementStatus.Unknown;

            if (!string.IsNullOrEmpty(displayedMeasurement))
            {
                displayedMeasurement = displayedMeasurement.Trim();
                var nominal = 0.0;
                var upperLimit = 0.0;
                var lowerLimit = 0.0;
                // The status is always judged on the worst reading, whatever display mode is
                // chosen. For example, with Average the shown value may be in tolerance while the
                // status fails.
                var measurementToProcess = GetWorst(characteristicMeasurementProperties, measurements);

                // A non-null result means the worst reading is numeric. A null result sends the
                // text to status-word matching instead.
                var isMeasurementEmpty = NumberProcessing.TryParseDouble(measurementToProcess, MeasurementRegex);

                if (isMeasurementEmpty != null)
                {
                    switch (characteristicMeasurementProperties.Type)
                    {
                        case AttributeType.Dimension:
                            measurementStatus = ProcessDimension(characteristicMeasurementProperties, nominal, upperLimit, lowerLimit, measurementStatus, isMeasurementEmpty, ignoreBasicMeasurements);
                            break;

                        case AttributeType.GeomTolerance:
                        case AttributeType.Symbol:
                        case AttributeType.Other:
                            measurementStatus = ProcessOther(characteristicMeasurementProperties, measurements, isMeasurementEmpty, measurementStatus);
                            break;
                        // Even a numeric Note is classed only by status words found in its
                        // displayed text.
                        case AttributeType.Note:
                            measurementStatus = CompareNonVariableStrings(displayedMeasurement, measurementStatus);
                            break;

                        case AttributeType.SurfaceFinish:
                            measurementStatus = ProcessSurfaceFinish(characteristicMeasurementProperties, upperLimit, measurementStatus, isMeasurementEmpty);
                            break;
                    }
                }
                else
                {
                    // Treat as a string
                    measurementStatus = CompareNonVariableStrings(displayedMeasurement, measurementStatus);
                }
            }

            return measurementStatus;
        }

        /// <summary>
        /// Processes the "other" measurement status and returns the result.
        /// </summary>
        /// <param name="characteristicMeasurementProperties">The characteristic measurement properties.</param>
        /// <param name="measurementCompareValue">The measurement value.</param>
        /// <param name="measurementStatus">The measurement status.</param>
        private static MeasurementStatus ProcessOther(IMeasurable characteristicMeasurementProperties, string measurementCompare, double? measurementCompareValue, MeasurementStatus measurementStatus)
        {
            ProcessLimits(characteristicMeasurementProperties, measurementCompare, measurementStatus, out var upperLimit, out var lowerLimit, out var processOther);

            // For these types a limit that parses to 0 counts as absent. A real limit of exactly 0
            // is therefore treated as one-sided, and both at 0 gives Unknown.
            if (lowerLimit == 0 && upperLimit == 0)
            {
                measurementStatus = MeasurementStatus.Unknown;
            }
            else if (lowerLimit == 0 && upperLimit != 0)
            {
                measurementStatus = ProcessUnilateralMaximumTolerances(upperLimit, measurementCompareValue);
            }
            else if (lowerLimit != 0 && upperLimit == 0)
            {
                measurementStatus = ProcessUnilateralMinimumTolerances(lowerLimit, measurementCompareValue);
            }
            else if (lowerLimit != 0 && upperLimit != 0)
            {
                measurementStatus = ProcessBilateralTolerances(lowerLimit, upperLimit, measurementCompareValue);
            }

            return measurementStatus;
        }

        /// <summary>
        /// Processes the other type of measurement and calculates the lower and upper limits.
        /// </summary>
        /// <param name="characteristicMeasurementProperties">The characteristic measurement properties.</param>
        /// <param name="measurementCompare">The measurement compare string.</param>
        /// <param name="measurementStatus">The measurement status.</param>
        /// <param name="upperLimit">The upper limit value of the measurement.</param>
        /// <param name="lowerLimit">The lower limit value of the measurement.</param>
        /// <param name="processOther"></param>
        private static void ProcessLimits(IMeasurable characteristicMeasurementProperties, string measurementCompare, MeasurementStatus measurementStatus, out double upperLimit, out double lowerLimit, out MeasurementStatus processOther)
        {
            try
            {
                // If parsing fails without throwing, the out value is whatever
                // NumberProcessing.TryParse leaves. The catch only guarantees 0 when it throws.
                NumberProcessing.TryParse(characteristicMeasurementProperties.LowerLimit, out lowerLimit);
            }
            catch (Exception)
            {
                lowerLimit = 0;
            }

            try
            {
                NumberProcessing.TryParse(characteristicMeasurementProperties.UpperLimit, out upperLimit);
                upperLimit = ProcessBonusTolerance(measurementCompare, upperLimit);
            }
            catch (Exception)
            {
                upperLimit = 0;
            }

            processOther = measurementStatus;
        }

        /// <summary>
        /// Processes the bonus tolerance and adjusts the upperLimit accordingly.
        /// </summary>
        /// <param name="measurementCompare">The measurement comparison to get the bonus tolerance from.</param>
        /// <param name="upperLimit">The upper limit value to be adjusted.</param>
        /// <returns>The adjusted upperLimit value.</returns>
        private static double ProcessBonusTolerance(string measurementCompare, double upperLimit)
        {
            var bonusTolerance = GetBonusTolerance(measurementCompare);
            if (bonusTolerance != null)
            {
                upperLimit += (double)bonusTolerance;
            }

            return upperLimit;
        }

        /// <summary>
        /// Process a surface finish measurement.
        /// </summary>
        /// <param name="characteristicMeasurementProperties">The characteristic measurement properties.</param>
        /// <param name="upperLimit">The upper limit value of the measurement.</param>
        /// <param name="measurementStatus">The measurement status.</param>
        /// <param name="measurementCompareValue">The measurement value.</param>
        private static MeasurementStatus ProcessSurfaceFinish(IMeasurable characteristicMeasurementProperties, double upperLimit, MeasurementStatus measurementStatus, double? measurementCompareValue)
        {
            // Surface finish is judged against the upper limit alone. The passed-in upperLimit is
            // always overwritten.
            NumberProcessing.TryParse(characteristicMeasurementProperties.UpperLimit, out upperLimit);
            measurementStatus = ProcessUnilateralMaximumTolerances(upperLimit, measurementCompareValue);

            return measurementStatus;
        }

        /// <summary>
        /// Processes the given dimension and updates the measurement status accordingly.
        /// </summary>
        /// <param name="characteristicMeasurementProperties">The characteristic measurement properties.</param>
        /// <param name="nominal">The nominal value of the dimension.</param>
        /// <param name="upperLimit">The upper limit of the dimension.</param>
        /// <param name="lowerLimit">The lower limit of the dimension.</param>
        /// <param name="measurementStatus">The current measurement status.</param>
        /// <param name="measurementCompareValue">The measurement value to be compared.</param>
        /// <param name="ignoreBasicMeasurements">Indicates whether basic dimension attributes have been measured</param>
        private static MeasurementStatus ProcessDimension(IMeasurable characteristicMeasurementProperties, double nominal, double upperLimit, double lowerLimit, MeasurementStatus measurementStatus, double? measurementCompareValue, bool ignoreBasicMeasurements)
        {
            // Basic and reference dimensions are left Unknown when the caller chooses to ignore
            // them.
            if ((characteristicMeasurementProperties.Basic || characteristicMeasurementProperties.RefChar) && ignoreBasicMeasurements)
            {
                measurementStatus = MeasurementStatus.Unknown;
            }
            else
            {
                NumberProcessing.TryParse(characteristicMeasurementProperties.UpperLimit, out upperLimit);
                NumberProcessing.TryParse(characteristicMeasurementProperties.LowerLimit, out lowerLimit);

                // Both limits at 0 means no tolerance band. A basic or reference dimension then
                // passes only on exact floating-point equality with the nominal, so 10.0 against a
                // nominal of 10 passes but 10.0001 stays Unknown.
                if (upperLimit == 0 && lowerLimit == 0)
                {
                    if (characteristicMeasurementProperties.Basic || characteristicMeasurementProperties.RefChar)
                    {
                        if (!ignoreBasicMeasurements)
                        {
                            nominal = GetNominal(characteristicMeasurementProperties);
                            if (measurementCompareValue == nominal)
                            {
                                measurementStatus = MeasurementStatus.Pass;
                            }
                            else
                            {
                                measurementStatus = MeasurementStatus.Unknown;
                            }
                        }
                    }
                    else
                    {
                        measurementStatus = MeasurementStatus.Unknown;
                    }
                }
                else if (characteristicMeasurementProperties.LowerLimit == "" && characteristicMeasurementProperties.UpperLimit != "")
                {
                    measurementStatus = ProcessUnilateralMaximumTolerances(upperLimit, measurementCompareValue);
                }
                else if (characteristicMeasurementProperties.LowerLimit != "" && characteristicMeasurementProperties.UpperLimit == "")
                {
                    measurementStatus = ProcessUnilateralMinimumTolerances(lowerLimit, measurementCompareValue);
                }
                else if (characteristicMeasurementProperties.LowerLimit != "" && characteristicMeasurementProperties.UpperLimit != "")
                {
                    measurementStatus = ProcessBilateralTolerances(lowerLimit, upperLimit, measurementCompareValue);
                }
            }

            return measurementStatus;
        }

        /// <summary>
        /// The process unilateral minimum tolerances.
        /// </summary>
        /// <param name="lowerLimit">The lower limit.</param>
        /// <param name="measurementCompareValue">The measurement compare value.</param>
        private static MeasurementStatus ProcessUnilateralMinimumTolerances(double lowerLimit, double? measurementCompareValue)
        {
            // With PassZone 100 the factor is exactly 1, so the marginal band has zero width and
            // any value at or above the lower limit passes. With PassZone 80 the factor is 1.1, so
            // for a lower limit of 2 the pass threshold is 2.2: 2.3 passes, 2.1 is marginal and
            // 1.9 fails.
            var rightThreshold = 1 + ((1 - (PassZone / 100d)) / 2);
            var precisionOfLimit = NumberProcessing.GetPrecision(lowerLimit);
            var precisionOfRightThreshold = NumberProcessing.GetPrecision(rightThreshold);
            var totalPrecision = precisionOfLimit + precisionOfRightThreshold;

            //this is the maximum pass Zone, where the value might possibly be between the tolerance limit and this number 
            var rightLimitThresholdZone = lowerLimit * rightThreshold;
            // Math.Round accepts only 0 to 15 decimal digits and throws outside that range, so the
            // summed precision is clamped before rounding.
            totalPrecision = System.Math.Min(totalPrecision, 15);
            totalPrecision = System.Math.Max(totalPrecision, 0);
            rightLimitThresholdZone = System.Math.Round(rightLimitThresholdZone, totalPrecision);

            // A null measurement makes every lifted comparison false, so it falls through to
            // Unknown rather than Pass or Fail.
            if (measurementCompareValue >= rightLimitThresholdZone)
            {
                return MeasurementStatus.Pass;
            }

            if (rightLimitThresholdZone > measurementCompareValue && measurementCompareValue >= lowerLimit)
            {
                return MeasurementStatus.MarginalPass;
            }

            return measurementCompareValue < lowerLimit
                ? MeasurementStatus.Fail
                : MeasurementStatus.Unknown;
        }

        /// <summary>
        /// Processes unilateral maximum tolerances and determines measurement status.
        /// </summary>
        /// <param name="upperLimit">The upper limit for the measurement.</param>
        /// <param name="measurementCompareValue">The measurement value to compare against.</param>
        private static MeasurementStatus ProcessUnilateralMaximumTolerances(double upperLimit, double? measurementCompareValue)
        {
            // With PassZone 80 the factor is 0.9, so for an upper limit of 0.05 the pass threshold
            // is 0.045: 0.04 passes, 0.048 is marginal and 0.06 fails. With PassZone 100 the
            // factor is 1 and there is no marginal band.
            var leftThreshold = 1 - ((1 - (PassZone / 100d)) / 2);
            var precisionOfLimit = NumberProcessing.GetPrecision(upperLimit);
            var precisionOfLeftThreshold = NumberProcessing.GetPrecision(leftThreshold);
            var totalPrecision = precisionOfLimit + precisionOfLeftThreshold;

            //this is the minimum pass Zone, where the value might possibly be between the tolerance limit and this number
            var leftLimitThresholdZone = upperLimit * leftThreshold;
            // Math.Round accepts only 0 to 15 decimal digits, so the summed precision is clamped
            // into that range.
            totalPrecision = System.Math.Min(totalPrecision, 15);
            totalPrecision = System.Math.Max(totalPrecision, 0);
            leftLimitThresholdZone = System.Math.Round(leftLimitThresholdZone, totalPrecision);

            if (leftLimitThresholdZone >= measurementCompareValue)
            {
                return MeasurementStatus.Pass;
            }

            if (upperLimit >= measurementCompareValue && measurementCompareValue > leftLimitThresholdZone)
            {
                return MeasurementStatus.MarginalPass;
            }

            return measurementCompareValue > upperLimit
                ? MeasurementStatus.Fail
                : MeasurementStatus.Unknown;
        }

        /// <summary>
        /// Processes bilateral tolerances for measurement compare value based on given upper and lower limits.
        /// </summary>
        /// <param name="upperLimit">The upper limit for tolerance comparison.</param>
        /// <param name="lowerLimit">The lower limit for tolerance comparison.</param>
        /// <param name="measurementCompareValue">The measurement compare value to be processed.</param>
        private static MeasurementStatus ProcessBilateralTolerances(double lowerLimit, double upperLimit, double? measurementCompareValue)
        {
            // Calculate the thresholds for determining pass/fail
            var threshold = (1 - (PassZone / 100d)) / 2;
            var precisionOfThreshold = NumberProcessing.GetPrecision(threshold);
            var precisionOfUpperLimit = NumberProcessing.GetPrecision(upperLimit) + precisionOfThreshold;
            var precisionOfLowerLimit = NumberProcessing.GetPrecision(lowerLimit) + precisionOfThreshold;

            // Math.Round accepts only 0 to 15 digits. Each limit is rounded with its own precision
            // plus the threshold's precision, so a limit of 10.5 with a threshold of 0.1 rounds
            // its zone to two places.
            precisionOfUpperLimit = System.Math.Min(precisionOfUpperLimit, 15);
            precisionOfUpperLimit = System.Math.Max(precisionOfUpperLimit, 0);
            //the value might possible be between the tolerance limit and this number
            var upperLimitThresholdZone = System.Math.Round(upperLimit - (upperLimit - lowerLimit) * threshold, precisionOfUpperLimit);
            precisionOfLowerLimit = System.Math.Min(precisionOfLowerLimit, 15);
            precisionOfLowerLimit = System.Math.Max(precisionOfLowerLimit, 0);
            //the value might possible be between the tolerance limit and this number
            var lowerLimitThresholdZone = lowerLimit + (upperLimit - lowerLimit) * threshold;
            lowerLimitThresholdZone = System.Math.Round(lowerLimitThresholdZone, precisionOfLowerLimit);

            // Both inclusive bounds must hold for Pass. A null measurement fails every comparison
            // here and ends as Unknown.
            if (upperLimitThresholdZone >= measurementCompareValue && measurementCompareValue >= lowerLimitThresholdZone)
            {
                return MeasurementStatus.Pass;
            }

            if (((upperLimit >= measurementCompareValue && measurementCompareValue > lowerLimitThresholdZone) ||
                 (lowerLimitThresholdZone > measurementCompareValue && measurementCompareValue >= lowerLimit)) == true)
            {
                return MeasurementStatus.MarginalPass;
            }

            // Values outside both limits fail. Only a value that matched no earlier branch, such
            // as a null, stays Unknown.
            return measurementCompareValue > upperLimit || measurementCompareValue < lowerLimit
                ? MeasurementStatus.Fail
                : MeasurementStatus.Unknown;
        }

        /// <summary>
        /// Compares a non-variable string with specific patterns and updates the measurement status accordingly.
        /// </summary>
        /// <param name="displayedMeasurement">The displayed measurement string to be compared.</param>
        /// <param name="measurementStatus">The current measurement status.</param>
        private static MeasurementStatus CompareNonVariableStrings(string displayedMeasurement, MeasurementStatus measurementStatus)
        {
            // Fail is tested first, so text containing both words, such as "Pass/Fail", is classed
            // Fail. Marginal is tested before Pass so that text such as "Marginal Pass" is not
            // taken for a plain pass. Matching is by substring, ignoring case.
            if (displayedMeasurement.ToLower().Contains(MeasFailStr.ToLower()))
            {
                measurementStatus = MeasurementStatus.Fail;
            }
            else if (displayedMeasurement.ToLower().Contains(MeasMrgPassStr.ToLower()))
            {
                measurementStatus = MeasurementStatus.MarginalPass;
            }
            else if (displayedMeasurement.ToLower().Contains(MeasPassStr.ToLower()))
            {
                measurementStatus = MeasurementStatus.Pass;
            }

            return measurementStatus;
        }

        /// <summary>
        /// Calculates the average value from a string of measurements.
        /// </summary>
        /// <param name="measurements">The string of measurements to calculate the average from.</param>
        /// <returns>The average value from the given string of measurements.</returns>
        public static string GetAverage(string measurements)
        {
            measurements = RemoveBonusTolerance(measurements);
            // Readings may be separated by newlines or "|". Both are normalised to "|" so a single
            // Split handles them.
            measurements = measurements.Replace("\n", "|");

            // A single reading is returned as written, minus its bonus tolerance, without being
            // parsed or reformatted.
            if (!measurements.Contains("|"))
            {
                return measurements;
            }

            if (string.IsNullOrEmpty(measurements))
            {
                return string.Empty;
            }

            var items = measurements.Split('|').ToList();

            // Readings that do not parse as numbers are dropped. The average is taken only over
            // numeric readings, so "5|Pass|7" gives 6.
            var measurementValues = items.Select(item => NumberProcessing.TryParseDouble(item, MeasurementRegex))
                .Where(item => item.HasValue).ToList();

            if (measurementValues.Any())
            {
                return measurementValues.Average(item => item ?? 0).ToString(NumberProcessing.NumberFormat);
            }

            // If Average Display is selected and user comes across non-variable strings
            return GetWorstNonVariable(items);
        }

        /// <summary>
        /// Removes any bonus tolerance in parentheses from a string of measurements.
        /// </summary>
        /// <param name="measurements">The string of measurements to process.</param>
        /// <returns>The measurements without bonus tolerances.</returns>
        private static string RemoveBonusTolerance(string measurements)
        {
            // The pattern is greedy and "." does not cross a newline, so on each line everything
            // from the first "(" to the last ")" is dropped. Callers run this before turning
            // newlines into "|", because after that step one match could swallow several readings.
            return Regex.Replace(measurements, BonusTolerancePattern, string.Empty);
        }

        /// <summary>
        /// Gets the worst measurement value from a list of measurements.
        /// </summary>
        /// <param name="characteristicMeasurementProperties">The characteristic measurement properties.</param>
        /// <param name="measurements">The list of measurements to parse.</param>
        /// <returns>The worst measurement value.</returns>
        public static string GetWorst(IMeasurable characteristicMeasurementProperties, string measurements)
        {
            measurements = RemoveBonusTolerance(measurements);

            measurements = measurements.Replace("\n", "|");

            if (!measurements.Contains("|"))
            {
                return measurements;
            }

            if (string.IsNullOrEmpty(measurements))
            {
                return string.Empty;
            }

            var items = measurements.Split('|').ToList();

            // Only numeric readings take part in the ranking. Status words mixed in with numbers
            // are ignored.
            var measurementValues = items.Select(item => new
                {
                    Measurement = item,
                    MeasurementValue = NumberProcessing.TryParseDouble(item, MeasurementRegex)
                })
                .Where(item => item.MeasurementValue != null).ToList();

            if (measurementValues.Any())
            {
                // Worst means the largest absolute deviation from the nominal. With a nominal of
                // 10, the readings 9.7 and 10.2 give 9.7. If no nominal can be found, deviations
                // are taken from double.MaxValue.
                var nominal = GetNominal(characteristicMeasurementProperties);

                // First() is safe here because the Any() check guarantees at least one numeric
                // reading.
                return measurementValues.Select(item => new { item.Measurement, Deviation = item.MeasurementValue.Value - nominal })
                                        .OrderByDescending(item => System.Math.Abs(item.Deviation))
                                        .First()
                                        .Measurement;
            }

            // If Worst Display is selected and user comes across non-variable strings
            return GetWorstNonVariable(items);
        }

        /// <summary>
        /// Gets the worst and best measurement values for a string of measurements.
        /// </summary>
        /// <param name="characteristicMeasurementProperties">The characteristic measurement properties.</param>
        /// <param name="measurements">The string of measurements.</param>
        /// <returns>Worst and best measurement values in a formatted string.</returns>
        public static string GetWorstAndBest(IMeasurable characteristicMeasurementProperties, string measurements)
        {
            measurements = RemoveBonusTolerance(measurements);

            measurements = measurements.Replace("\n", "|");

            if (!measurements.Contains("|"))
            {
                return measurements;
            }

            if (string.IsNullOrEmpty(measurements))
            {
                return string.Empty;
            }

            var items = measurements.Split('|').ToList();

            var measurementValues = items.Select(item => new
                {
                    Measurement = item,
                    MeasurementValue = NumberProcessing.TryParseDouble(item, MeasurementRegex)
                })
                .Where(item => item.MeasurementValue != null).ToList();

            if (measurementValues.Any())
            {
                var nominal = GetNominal(characteristicMeasurementProperties);

                // Readings are ordered by largest deviation first. Ties are broken by ordinal
                // string order, so the output is repeatable, and the last element is the reading
                // closest to nominal.
                var orderedNumericMeasurements = measurementValues.Select(item => new { item.Measurement, Deviation = item.MeasurementValue.Value - nominal })
                                            .OrderByDescending(item => System.Math.Abs(item.Deviation))
                                            .ThenBy(m => m.Measurement);

                // With a single numeric reading among several items, that reading is printed as
                // both worst and best.
                return $"{orderedNumericMeasurements.First().Measurement} | {orderedNumericMeasurements.Last().Measurement}";
            }

            // If Worst/Best Display is selected and user comes across non-variable strings
            var worst = GetWorstNonVariable(items);
            // Status words rank Fail < Marginal < Pass, so best is the highest-ranked word
            // present.
            var best = GetBestNonVariable(items);
            return $"{worst} | {best}";
        }

        /// <summary>
        /// Retrieves the best non-variable measurement value from a list of measurement values.
        /// </summary>
        /// <param name="measurementValues">The list of measurement values to search.</param>
        private static string GetBestNonVariable(List<string> measurementValues)
        {
            try
            {
                // Any item that is not an exact status word makes the result "Unknown", because
                // the lookup throws and is caught.
                var max = measurementValues.Max(m => NonvariableMap[m]);
                return NonvariableMapInverse[max];
            }
            catch (Exception)
            {
                return "Unknown";
            }
        }

        /// <summary>
        /// Retrieves the worst non-variable measurement from a list of measurement values.
        /// </summary>
        /// <param name="measurementValues">The list of measurement values.</param>
        private static string GetWorstNonVariable(List<string> measurementValues)
        {
            try
            {
                // A single item that is not an exact key throws KeyNotFoundException, so the whole
                // list reports "Unknown" instead of a partial result.
                var min = measurementValues.Min(m => NonvariableMap[m]);
                return NonvariableMapInverse[min];
            }
            catch (Exception)
            {
                return "Unknown";
            }
        }

        /// <summary>
        /// Determines if the measurement needs to be Checked.
        /// </summary>
        /// <param name="value">The value of the measurement.</param>
        /// <param name="measurable">The measurable object.</param>
        /// <param name="display">The multi-value display option.</param>
        /// <param name="ignoreBasicMeasurements">Indicates whether basic dimension attributes have been measured</param>
        /// <returns>The measurement status.</returns>
        public static MeasurementStatus CheckMeasurement(string value, IMeasurable measurable, MultiValueDisplay display, bool ignoreBasicMeasurements)
        {
            return CheckMeasurements(measurable, display, value, out _, ignoreBasicMeasurements);
        }

        /// <summary>
        /// Calculates the minimum and maximum values from a string of measurements.
        /// </summary>
        /// <param name="measurements">The string of measurements to process.</param>
        /// <returns>The minimum and maximum values from the processed measurements.</returns>
        public static string GetMinAndMax(string measurements)
        {
            measurements = RemoveBonusTolerance(measurements);

            measurements = measurements.Replace("\n", "|");

            if (!measurements.Contains("|"))
            {
                return measurements;
            }

            if (string.IsNullOrEmpty(measurements))
            {
                return string.Empty;
            }

            var items = measurements.Split('|').ToList();

            var measurementValues = items.Select(item => new
                {
                    Measurement = item,
                    MeasurementValue = NumberProcessing.TryParseDouble(item, MeasurementRegex)
                })
                .Where(item => item.MeasurementValue != null).ToList();

            if (measurementValues.Any())
            {
                // Ordering is by numeric value, not deviation. Last is the smallest reading and
                // First the largest, so the output reads "min | max". For "3|1|2" it gives "1 |
                // 2"... in full, "1 | 3".
                var orderedNumericMeasurements = measurementValues.OrderByDescending(order => order.MeasurementValue);

                return $"{orderedNumericMeasurements.Last().Measurement} | {orderedNumericMeasurements.First().Measurement}";
            }

            // If Min/Max Display is selected and user comes across non-variable strings
            var worst = GetMaxNonVariable(items);
            var best = GetMinNonVariable(items);
            return $"{best} | {worst}";
        }

        /// <summary>
        /// Retrieves the maximum non-variable measurement value from a list of measurement values.
        /// </summary>
        /// <param name="measurementValues">The list of measurement values.</param>
        private static string GetMaxNonVariable(List<string> measurementValues)
        {
            try
            {
                // Any item that is not an exact status word makes the result "Unknown".
                var max = measurementValues.Max(m => NonvariableMap[m]);
                return NonvariableMapInverse[max];
            }
            catch (Exception)
            {
                return "Unknown";
            }
        }

        /// <summary>
        /// Retrieves the minimum non-variable measurement from a list of measurement values.
        /// </summary>
        /// <param name="measurementValues">The list of measurement values.</param>
        private static string GetMinNonVariable(List<string> measurementValues)
        {
            try
            {
                // Any item that is not an exact status word makes the result "Unknown".
                var min = measurementValues.Min(m => NonvariableMap[m]);
                return NonvariableMapInverse[min];
            }
            catch (Exception)
            {
                return "Unknown";
            }
        }

        /// <summary>
        /// Creates a mapping dictionary for non-variable measurement values.
        /// </summary>
        private static readonly Dictionary<string, int> NonvariableMap =
            new Dictionary<string, int>
            {
                { MeasFailStr, 0 },
                { MeasMrgPassStr, 1 },
                { MeasPassStr, 2 }
            };

        /// <summary>
        /// Creates an inverse mapping of non-variable keys.
        /// </summary>
        private static readonly Dictionary<int, string> NonvariableMapInverse =
            new Dictionary<int, string>
            {
                { 0, MeasFailStr },
                { 1, MeasMrgPassStr },
                { 2, MeasPassStr }
            };
    }
}
