using System;
using System.Collections.Generic;
using System.Globalization;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Text.RegularExpressions;
using DrariVia.GDT;
using BelnoVio.Model;

namespace DrariVia.Math
{
    /// <summary>
    /// This class contains static methods for dealing with numbers as strings, converting 
    /// number separators, addition, subtraction, parsing, etc.
    /// </summary>
    internal static class NumberProcessing
    {
        /// <summary>
        /// This is the default max amount that trailing 9's or 0's can occur before we round
        /// off a mid-precision value (for example an '*INSPECTED' value that is 0.1250000000008).
        /// We make sure that at most you may have 11 trailing 0's or 9's (yielding 15 digits
        /// of precisinon).
        /// </summary>
        public static readonly int MaxRoundingPrecision =
            15;

        /// <summary>
        /// Regular Expression used to detect values that are all zero (0.00000,
        /// 0.000000, -0.0000, etc).
        /// </summary>
        public static readonly Regex ZeroRegex = new Regex(@"
^\s?                    # may have leading whitespace
    (\+|-)?             # may be signed
    (
        0+(\.|,)?0*     # 0 before the decimal?
        |               # OR
        0*(\.|,)0+      # 0 after the decimal?
    )
\s?$                    # may have trailing whitespace", RegexOptions.Compiled
                                                      | RegexOptions.Singleline
                                                      | RegexOptions.IgnorePatternWhitespace);

        /// <summary>
        /// Regular Expression used to detect values not blank and are numbers in AM style in format '0.123' etc.
        /// </summary>
        public static readonly Regex NumericRegex = new Regex(@"
^\s*                            # begin
    (?<sign>\+|-)?              # leading sign
    (?<integer>\d*)?            # integer portion
    (?<separator>\.|,)          # decimal separator
    (?<decimal>(?<=\.|,)\d*)?   # decimal portion
\s*$                            # end", RegexOptions.Compiled | RegexOptions.IgnorePatternWhitespace | RegexOptions.CultureInvariant);

        /// <summary>
        /// Regular Expression used to extract absolute value decimal string from strings (i.e. derive absolute value out of +1.23mm, -/+1.23, ±1.23 etc).
        /// Matches as many digits before and after the <see cref="NumberDecimalSeparator"/> as it can find.
        /// </summary>
        public static Regex AbsoluteValueNumberExtractRegex {
            get
            {
                // Built anew on every read so the pattern follows the current
                // NumberDecimalSeparator. Signs and units are never part of a match: with '.',
                // "±1.23mm" yields "1.23" and "-/+0.5" yields "0.5".
                return new Regex(String.Format(@"\d*{0}?\d+", EscapedNumberDecimalSeparator), RegexOptions.IgnoreCase |
                                                                                               RegexOptions.IgnorePatternWhitespace |
                                                                                               RegexOptions.CultureInvariant);
            }
        }
        
        /// <summary>
        /// The expression to extract positive decimal number.  Will strip any leading '-' and create a positive decimal number.  It uses
        /// the current NumberDecimalSeperator to do this.
        /// </summary>
        public static readonly string PositiveDecimalNumberRegexPattern = string.Format(@"-*\d*{0}?\d+", EscapedNumberDecimalSeparator);
        
        /// <summary>
        /// Compiled once, when the class is first used, from the separator in effect then, so later
        /// changes to NumberDecimalSeparator do not reach this instance.
        /// </summary>
        public static readonly Regex PositiveNumberRegex = new Regex(PositiveDecimalNumberRegexPattern);

        /// <summary>
        /// Null or empty means no override, and the current culture's separator is used.
        /// </summary>
        private static String decimalSeparator;
        
        /// <summary>
        /// Initially tries and uses the value set on this property if set, otherwise it defaults to the <see cref="NumberFormatInfo"/> NumberDecimalSeparator
        /// for the current culture (i.e. '.' or ',')
        /// </summary>
        public static String NumberDecimalSeparator {
            get
            {
                // The fallback is read on every call, so when no override is set, a change of the
                // thread's culture changes the result.
                return string.IsNullOrEmpty(decimalSeparator) ? CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator : decimalSeparator;
            }

            set
            {
                decimalSeparator = value;
            }
        }

        /// <summary>
        /// The escaped NumberDecimalSeparator (for use in regular expressions where '.' indicates any character).
        /// </summary>
        public static String EscapedNumberDecimalSeparator {
            get
            {
                // Only '.' needs escaping, since in a pattern it matches any character, while ','
                // is literal.
                return NumberDecimalSeparator.Replace(".", "\\.");
            }
        }

        /// <summary>
        /// The framed NumberDecimalSeparator (used for replacing special characters in the font).
        /// </summary>
        public static String FramedNumberDecimalSeparator {
            get
            {
                return CharacterTranslationUtils.ConvertToFramed(NumberDecimalSeparator);
            }
        }

        /// <summary>
        /// Provides a Localized <see cref="NumberFormatInfo"/>.  It clones the current instance of <see cref="CultureInfo"/>'s
        /// NumberFormat so that we get accurate information about consumer's preferences, while allowing us to override
        /// the defaulted <see cref="NumberFormatInfo">NumberDecimalSeparator</see>.  The global setting <see cref="NumberDecimalSeparator"/>
        /// is specifically used to set the Separator preference in the current instance of IX, which decouples
        /// read/write/calculate from the Windows localization options that can impact read/write/calcuate functions.
        /// </summary>
        public static NumberFormatInfo NumberFormat
        {
            get
            {
                // Cloned because a culture's NumberFormatInfo can be read-only. A fresh copy is
                // made on every read, so callers may change it without affecting others.
                NumberFormatInfo numberFormat = (NumberFormatInfo)Assembly.GetExecutingAssembly().GetName().CultureInfo.NumberFormat.Clone();

                string separator = NumberDecimalSeparator; // Setting Explicitly as value is used twice

                // Override the Number Decimal Separator
                numberFormat.NumberDecimalSeparator = separator;

                // If the decimal separator and number group separator are the same, we need to change the number group separator so that we
                // don't get logged errors about the group separator ("String was not recognized as a valid DateTime").
                if (separator == numberFormat.NumberGroupSeparator)
                    if (separator == ".")
                        numberFormat.NumberGroupSeparator = ",";
                    else if (separator == ",")
                        numberFormat.NumberGroupSeparator = ".";

                return numberFormat;
            }
        }
        
        /// <summary>
        /// Checks to see if the values in an integer array are continuous (i.e. contiguous)
        /// </summary>
        /// <param name="array"></param>
        /// <returns></returns>
        public static bool IntegerArrayIsContiguous(int[] array)
        {
            // An empty or one-element array counts as contiguous, and a null array throws.
            if (array.Length <= 1)
                return true;

            // Sorts the caller's array in place, so its order changes. {3, 1, 2} gives true, while
            // {1, 3} and {1, 1, 2} give false, since a duplicate breaks the step of one.
            Array.Sort(array);
            for(int i = 1; i < array.Length; i++)
            {
                if(array[i] - 1 != array[i-1])
                    return false;
            }
            return true;
        }
        
        /// <summary>
        /// Replaces any of the standard separators "." or "," with the current localized separator in the value.
        /// Required to make sure our invariant values are localized to the current environment.
        /// </summary>
        /// <param name="value">The value with the separator to be replaced</param>
        /// <returns>Replaced numeric portion of string</returns>
        public static string replaceSeparatorsWithDefaultSeparator(string value) {
            // Null and empty both come back as String.Empty, so Parse then throws and TryParse
            // returns false.
            if (String.IsNullOrEmpty(value))
                return String.Empty;
            else {
                // With a separator other than '.', every '.' becomes the separator, and the
                // private-use character is swapped for its counterpart in the same way. With ','
                // set, "1.25" becomes "1,25".
                if (NumberDecimalSeparator != ".")
                    value = value.Replace(".", NumberDecimalSeparator).Replace("\uE02E", "\uE02C");

                // With '.' set, "1,25" becomes "1.25". With any other separator, both '.' and ','
                // are replaced.
                if (NumberDecimalSeparator != ",")
                    value = value.Replace(",", NumberDecimalSeparator).Replace("\uE02C", "\uE02E");

                // If the NumberFormat NumberDecimalSeparator is not the same as the NumberDecimalSeperator we have
                // set, we should also do the replacement to make sure we're using the CI version of the Separator
                // the rest of IX does (i.e. because of DecimalSeparator = "." bug where GD&T columns were messed up)
                if (NumberFormat.NumberDecimalSeparator != NumberDecimalSeparator) {
                    value = value.Replace(NumberFormat.NumberDecimalSeparator, NumberDecimalSeparator)
                        .Replace(CharacterTranslationUtils.ConvertToFramed(NumberFormat.NumberDecimalSeparator), CharacterTranslationUtils.ConvertToFramed(NumberDecimalSeparator));
                }

                return value;
            }
        }

        /// <summary>
        /// Parses a double from a string.  Handles exponential formatting such as 1.44E-02.
        /// </summary>
        /// <param name="str">The string to parse.</param>
        /// <returns>The parsed double.</returns>
        public static double Parse(string str) {
            // NumberStyles.Float allows surrounding whitespace, a leading sign, the separator and
            // an exponent, but no group separators. "1.44E-02" gives 0.0144, while "1,000.5"
            // fails. Throws FormatException for text that is not a number, including null or
            // empty.
            return double.Parse(replaceSeparatorsWithDefaultSeparator(str), NumberStyles.Float, NumberFormat);
        }

        /// <summary>
        /// Parses a double from a string.  Handles exponential formatting such as 1.44E-02.
        /// </summary>
        /// <param name="str">The string to parse.</param>
        /// <param name="dbl">The parsed double.</param>
        /// <returns>Whether or not the value was parsed.</returns>
        public static bool TryParse(string str, out double dbl)
        {
            // Returns false with dbl set to 0 when the text is null, empty or not a number.
            return double.TryParse(replaceSeparatorsWithDefaultSeparator(str), NumberStyles.Float, NumberFormat, out dbl);
        }

        /// <summary>
        /// Adds a plus sign to the string value argument if it is not already signed with either a plus or minus.
        /// </summary>
        /// <param name="value">The value to add a plus sign to.</param>
        /// <returns>The value with a plus sign prefixed if not signed already.</returns>
        public static string addPlusSign(string value) {
            // value must not be null. Only text that parses as a number is changed, and anything
            // else comes back trimmed.
            string result = value.Trim();
            double test;
            // TryParse comes first, so an empty string fails before result[0] could throw. A value
            // already starting with '+' or '-' is returned as is.
            if (TryParse(result, out test) && result[0] != '+' && result[0] != '-')
                result = "+" + result;
            return result;
        }

        /// <summary>
        /// Adds a minus sign to the string value argument if it is not already signed with either a plus or minus.
        /// </summary>
        /// <param name="value">The value to add a minus sign to.</param>
        /// <returns>The value with a minus sign prefixed if not signed already.</returns>
        public static string addMinusSign(string value) {
            // Same rules as addPlusSign, with '-' as the prefix.
            string result = value.Trim();
            double test;
            if (TryParse(result, out test) && result[0] != '+' && result[0] != '-')
                result = "-" + result;
            return result;
        }

        /// <summary>
        /// Parses the first number from a string, without considering the sign. 
        /// (Used for extracting tolerance values from form feature tolerance strings)
        /// </summary>
        /// <remarks>
        /// The string "+/- 1.23" will return "1.23", not "-1.23".
        /// </remarks>
        public static string ParseFirstAbsoluteValueNumberFromString(string value) {
            // Returns "" when no digit is found, including for null or empty input. "M6x1.0" gives
            // "6", the first match.
            string captured = "";
            MatchCollection matches = AbsoluteValueNumberExtractRegex.Matches(replaceSeparatorsWithDefaultSeparator(value));
            if (matches.Count > 0)
                captured = matches[0].Value;

            return captured;
        }
        
        /// <summary>
        /// Parses all numbers in a string, without considering the sign. 
        /// (Used for extracting tolerance values from form feature tolerance strings)
        /// </summary>
        /// <remarks>
        /// The string "+/- 1.23" and "+/- 1.23 +/- 4.56" will return "["1.23"], "[1.23, 4.56]"
        /// </remarks>
        public static List<string> ParseAllAbsoluteValueNumbersFromString(string value) {
            // Returns an empty list when nothing matches. Every match is kept, duplicates
            // included.
            return AbsoluteValueNumberExtractRegex.Matches(replaceSeparatorsWithDefaultSeparator(value))
                .Cast<Match>().Select(match => match.Value).ToList();
        }

        /// <summary>
        /// Parse a string with a dotation notation (\\d*) or (\\d*\\.\\d*) which is part of the GDT Character numbering system.
        /// </summary>
        public static bool ParseNumber(string charNo, out int groupNumber, out int groupSubNumber)
        {
            // Both outputs start at -1, but a failed int.TryParse overwrites its output with 0, so
            // callers must go by the return value.
            groupNumber = -1;
            groupSubNumber = -1;
            
            // charNo must not be null. Blank or whitespace-only text returns false with both
            // outputs at -1.
            if (string.IsNullOrEmpty(charNo.Trim()))
                return false; // free text

            bool result = true;

            // Only the first '.' splits. "7.3" gives 7 and 3, and "7" gives 7 with sub number -1,
            // while "7.3.1", "0.2" and "7.0" return false.
            int dot = charNo.IndexOf(".", StringComparison.InvariantCulture);
            if (dot != -1)
            { // like 7.3
                if (!int.TryParse(charNo.Substring(0, dot), out groupNumber))
                    result = false;
                if (!int.TryParse(charNo.Substring(dot + 1), out groupSubNumber))
                    result = false;

                if (groupSubNumber <= 0) // it can not be 0 or negative number
                    result = false;
            }
            else if (!int.TryParse(charNo, out groupNumber)) // just number, like 2,3,11, 123?
                result = false;

            if (groupNumber <= 0) // value 0 is not supported, it can not be 0 or negative number
                result = false;

            return result;
        }

        /// <summary>
        /// Get the minimum number of precision digits that should be shown for a number, based on what
        /// characters occur in it (0 == non-specified precision like fractions or free text, 1 == integer, 2 == one decimal place,
        /// so on).
        /// </summary>
        public static int getPrecision(String nominalText, bool handleExtendedCharacterMapping) {
            // Results are -1 when the text contains '/', and 0 for null, for text without a
            // separator or for text with more than one. Otherwise the result is the count of
            // characters after the separator. With '.', "1.25" gives 2, "1." gives 0, and "1.25mm"
            // gives 4, since non-digits are counted too.
            int result = -1;
            if (nominalText != null) {
                nominalText = nominalText.Trim();
                if (nominalText.IndexOf("/", StringComparison.InvariantCulture) == -1) {
                    // check number of decimal places in nominal (like 1.25, will return 2)
                    char decimalChar = NumberDecimalSeparator[0];
                    // Only the first character of the separator is searched. With extended mapping
                    // and a separator other than '.', the mapped special character is looked for
                    // instead.
                    if (handleExtendedCharacterMapping)
                        decimalChar = NumberDecimalSeparator[0] == '.' ? '.' : CharacterTranslationUtils.GetSpecialCharacterValue("\uE005")[0];
                        
                    int index = nominalText.IndexOf(decimalChar);
                    if (index != -1) {
                        // Looks for a second separator after the first. The value is -1 also when
                        // the separator is the last character.
                        var leftOverLength = index < (nominalText.Length - 1) ? nominalText.Substring(index + 1).IndexOf(decimalChar) : -1;
                        if (leftOverLength == -1) // last digit is a separator decimal
                            result = nominalText.Length - index - 1;
                        else
                            result = 0; // Not a number?
                    } else
                        result = 0;
                }
            } else
                result = 0;

            return result;
        }

        /// <summary>
        /// Retrieves a plus tolerance string from a list of PrecisionToleranceSets, given an input precision
        /// </summary>
        /// <param name="precision">The input precision</param>
        /// <param name="tolerances">The list of tolerance sets.</param>
        /// <returns>The plus tolerance matching the supplied precision, or "0" if there is no matching value in the list.</returns>
        internal static string getPrecisionPlusTol(int precision, List<PrecisionTolerance> tolerances) {
            // The first entry with the same precision wins, and later duplicates are never
            // reached. A null list throws.
            foreach (PrecisionTolerance pt in tolerances) {
                if (precision == pt.Precision)
                    return replaceSeparatorsWithDefaultSeparator(pt.PlusTol);
            }

            // The fallback "0" holds no separator, so it is valid under any setting.
            return "0";
        }

        /// <summary>
        /// Retrieves a minus tolerance string from a list of PrecisionToleranceSets, given an input precision
        /// </summary>
        /// <param name="precision">The input precision</param>
        /// <param name="tolerances">The list of tolerance sets.</param>
        /// <returns>The minus tolerance matching the supplied precision, or "0" if there is no matching value in the list.</returns>
        internal static string getPrecisionMinusTol(int precision, List<PrecisionTolerance> tolerances) {
            foreach (PrecisionTolerance pt in tolerances) {
                if (precision == pt.Precision)
                    return replaceSeparatorsWithDefaultSeparator(pt.MinusTol);
            }

            return "0";
        }

        /// <summary>
        /// Regular Expression used to extract starts with zero where the the second part is not all zero decimal precision.  For example
        /// 01.20 or 01.2 or 011.01.
        /// </summary>
        public static Regex StartsWithZeroExtractRegex
        {
            get
            {
                // Rebuilt on every read to follow the current separator. The whole string must be
                // one or more zeros, the separator and at least one digit. "0.5", "00.25" and
                // "0.00" match, while "011.01", "0." and ".5" do not.
                return new Regex(String.Format(@"^0+{0}\d+$", EscapedNumberDecimalSeparator), RegexOptions.CultureInvariant);
            }
        }

        /// <summary>
        /// A simple check to see if a number starts with zero and the second part is not all zeros, as defined by
        /// the <see cref="StartsWithZeroExtractRegex"/>.
        /// </summary>
        /// <param name="text"></param>
        /// <returns></returns>
        public static bool startsWithZero(string text) {
            // A null text throws.
            return StartsWithZeroExtractRegex.IsMatch(text);
        }

        /// <summary>
        /// Matches the decimal precision of tolerance to that of the nominal. For Example 0.02 -> 0.020 or 1.2 -> 1.20 etc.
        /// </summary>
        /// <param name="nominal"></param>
        /// <param name="tolerance"></param>
        /// <returns></returns>
        public static void MatchPrecision(String nominal, ref String tolerance) {
            double tol;
            // Null, empty or non-numeric tolerances are left unchanged.
            if (String.IsNullOrEmpty(tolerance) || !TryParse(tolerance, out tol))
                return;

            // A fractional nominal gives -1, so nothing is padded for it. Tolerances are only ever
            // lengthened, never cut.
            int precisionN = getPrecision(nominal, false);
            int precisionT = getPrecision(tolerance, false);

            var result = new StringBuilder(tolerance);
            if (precisionN > precisionT) {
                if (!tolerance.Contains(NumberDecimalSeparator)) {
                    result.Append(NumberDecimalSeparator);
                }

                // Nominal "1.250" and tolerance "0.1" give 3 and 1, so two zeros are added, making
                // "0.100". Tolerance "2" against "1.25" first gets the separator, then becomes
                // "2.00".
                result.Append('0',  precisionN - precisionT);
            }

            tolerance = result.ToString();
        }
        
        /// <summary>
        /// Increments the whole integer component of a string number by delta.
        /// </summary>
        internal static string IncrementIntegerString(string number, int delta) {
            // Always splits on '.', whatever the current separator. "7.3" with delta 2 gives
            // "9.3", and "12" with delta -1 gives "11". A non-numeric part throws FormatException.
            if (number.Contains(".")) {
                string[] nums = number.Split(new char[] { '.' });

                int major = int.Parse(nums[0]);
                major += delta;
                return major.ToString() + "." + nums[1];
            } else {
                int intNum = int.Parse(number);
                intNum += delta;
                return intNum.ToString();
            }
        }

        /// <summary>
        /// Increments the decimal component of a string number by delta.
        /// </summary>
        public static string IncrementDecimalString(string number, int delta) {
            // number must contain '.', or nums[1] throws. The part after the dot is an integer,
            // not a fraction, so "7.9" plus 1 gives "7.10" and "7.05" plus 1 gives "7.6".
            string[] nums = number.Split(new char[] { '.' });

            int minor = int.Parse(nums[1]);
            minor += delta;
            return nums[0] + "." + minor.ToString();
        }

        /// <summary>
        /// Converts a number string to a format that uses the invariant culture info and decimal separator. 
        /// </summary>
        /// <remarks>Any sign and all digits found in the number string are preserved.</remarks>
        /// <param name="localizedNumber">A number string that that resolves to a valid double. If empty or invalid, the original string is returned.</param>
        /// <returns>A string that can be passed to <see cref="Double.Parse(string,NumberFormatInfo)"/> using <see cref="CultureInfo.InvariantCulture"/>.</returns>
        public static string ConvertNumericStringFromLocalizedToInvariant(string localizedNumber)
        {
            if (string.IsNullOrEmpty(localizedNumber)) return localizedNumber;
            // NumericRegex needs a separator, so "12", "1e5" and text with units do not match and
            // come back unchanged. Either '.' or ',' is accepted: "-1,25" gives "-1.25" and ",5"
            // gives ".5".
            var match = NumericRegex.Match(localizedNumber);
            if (!match.Success) return localizedNumber; // must match the regex for valid numbers
            var invariantNumber = new StringBuilder();
            var sign = match.Groups["sign"];
            var integer = match.Groups["integer"];
            var separator = match.Groups["separator"];
            var @decimal = match.Groups["decimal"];
            if (sign.Success) invariantNumber.Append(sign.Value); // leading sign
            if (integer.Success) invariantNumber.Append(integer.Value); // whole number part
            if (separator.Success) invariantNumber.Append(CultureInfo.InvariantCulture.NumberFormat.NumberDecimalSeparator); // separator
            if (@decimal.Success) invariantNumber.Append(@decimal.Value); // the rest of the number
            return invariantNumber.ToString();
        }

        /// <summary>
        /// Converts a number string to a format that uses the current NumberFormat info and decimal separator.
        /// </summary>
        /// <remarks>Any sign and all digits found in the number string are preserved.</remarks>
        /// <param name="invariantNumber">A number string that that resolves to a valid double. If empty or invalid, the original string is returned.</param>
        /// <returns>A string that can be passed to <see cref="Double.Parse(string,NumberFormatInfo)"/> using <see cref="NumberFormat"/>.</returns>
        public static string ConvertNumericStringFromInvariantToLocalized(string invariantNumber)
        {
            if (string.IsNullOrEmpty(invariantNumber)) return invariantNumber;
            var match = NumericRegex.Match(invariantNumber);
            if (!match.Success) return invariantNumber; // must match the regex for valid numbers
            var localizedNumber = new StringBuilder();
            var sign = match.Groups["sign"];
            var integer = match.Groups["integer"];
            var separator = match.Groups["separator"];
            var @decimal = match.Groups["decimal"];
            if (sign.Success) localizedNumber.Append(sign.Value); // leading sign
            if (integer.Success) localizedNumber.Append(integer.Value); // whole number part
            // Uses the separator from NumberFormat, which always equals NumberDecimalSeparator.
            // With ',' set, "1.25" gives "1,25".
            if (separator.Success) localizedNumber.Append(NumberFormat.NumberDecimalSeparator); // separator
            if (@decimal.Success) localizedNumber.Append(@decimal.Value); // the rest of the number
            return localizedNumber.ToString();
        }

        /// <summary>
        /// Returns the part before the first '.' only when it and the part after it both parse as
        /// integers. "7.3" gives "7", "7" gives "7", and "7.a" gives "". A null id throws.
        /// </summary>
        internal static string GetMajorNumberFromString(string newId) {
            int major = 0;
            if (newId.Contains(".")) {
                string[] nums = newId.Split(new char[] { '.' });
                // major is only a scratch target, and the returned text is taken from nums[0].
                if (int.TryParse(nums[0], out major) && int.TryParse(nums[1], out major))
                    return nums[0];
            } else {
                if (int.TryParse(newId, out major))
                    return newId;
            }

            return "";
        }

        /// <summary>
        /// Only the empty string is skipped, and null throws at StartsWith. A value already signed
        /// either way is kept: with plusTol, "0.1" becomes "+0.1" and "-0.1" stays.
        /// </summary>
        public static void CheckForPlusMinus(ref string newValue, bool plusTol) {
            if (newValue == string.Empty)
                return;

            string first = plusTol ? "+" : "-";
            string second = plusTol ? "-" : "+";

            if (!newValue.StartsWith(first) && !newValue.StartsWith(second)) {
                newValue = first + newValue;
            }
        }

        /// <summary>
        /// Attempts to parse a double from a string, using a supplied regular expression to extract the string portion to
        /// attempt to convert from.  
        /// </summary>
        /// <remarks>You can specify a regular expression and a grouping name or number (see <see cref="NumberProcessing.PositiveNumberRegex"/> or <see cref="NumberProcessing.AbsoluteValueNumberExtractRegex"/> as 
        /// example regular expressions).  If a regex is specified that does not match any nested groups, this will return 
        /// a null value.
        /// The default grouping if not specified is the outermost regex.  The expectation is that this will be the sole
        /// resulting capture group (i.e. using <see cref="NumberProcessing.AbsoluteValueNumberExtractRegex"/> to extract '23.22' from
        /// '±23.22').  However, in IX-LR this may be specialized to extract "34" from the description "10.10,±34.10 WIDTH+RTFM D", where
        /// the description field contains numbers and requires that 34.10 be extracted from that string to get the plus sign tolerance.</remarks>
        public static double? TryParseDouble(string value, Regex processValue = null, int group = 0) {
            // Null or empty returns null.
            if (String.IsNullOrEmpty(value))
                return null;

            if (processValue != null) {
                Match m = processValue.Match(value);
                // Returns null when the expression does not match or the group index is beyond the
                // groups it defines. Group 0 is the whole match, so "±23.22" with
                // AbsoluteValueNumberExtractRegex gives 23.22.
                if (m.Success && m.Groups.Count >= group + 1)
                    value = m.Groups[group].Value;
                else
                    return null;
            }

            double result;
            if (TryParse(replaceSeparatorsWithDefaultSeparator(value), out result))
                return result;

            return null;
        }

        public static int GetDecimalPrecisionFromLimitOrTolerance(string value) {
            // Trim removes every leading and trailing '+' and '-', and value must not be null.
            // Text that does not parse gives 0.
            value = value.Trim(new[] { '+', '-' });
            double dbl;
            if (!TryParse(value, out dbl))
                return 0;

            string numberDecimalSeparator = NumberDecimalSeparator;

            int index = value.IndexOf(numberDecimalSeparator, StringComparison.Ordinal);
            if (index == -1 || index == value.Length - 1) {
                return 0;
            }

            // Counts every character after the separator: "+0.125" gives 3, while "5" and "5."
            // give 0.
            return value.Length - index - 1;
        }

        public static int GetPrecision(double value) {
            int precision = 0;
            // Formatted with the current culture, so under a culture whose separator is not '.',
            // no dot is found and the result is 0. With '.', 0.125 gives 3, and 2.0, formatted as
            // "2", gives 0.
            string stringVal = value.ToString();
            int dotPos = stringVal.IndexOf('.');
            if (dotPos != -1) {
                precision = stringVal.Length - dotPos - 1;
            }
            return precision;
        }
    }
}
