/*
 * Converts text between several private-use-area character encodings for a GD&T symbol font and
 * ordinary characters, and pulls a numeric part out of dimension strings. Old-font characters are
 * mapped to plain characters by ConvertGDTChar2Arial, and ConvertFromOldGDTToNewGDT builds on that
 * lookup to reach the new font layout. ConvertToFramed and ConvertToUnframed then move characters
 * between their plain and framed forms by fixed code-point offsets, and IsFramed tests a string
 * against those two mappings. The static UseGDTFont flag is process-wide state read by
 * GetSpecialCharacterValue and stripNonNumericPart, so changing it alters both methods for every
 * caller.
 */
using System;
using System.Text.RegularExpressions;
using System.Text;
using System.Globalization;
using System.Linq;

namespace DrariVia.GDT {
    
    
    /// <summary>
    /// Holds only static members; the character mappings are fixed switch tables and offset
    /// arithmetic, and the only mutable state is UseGDTFont.
    /// </summary>
    internal class CharacterTranslationUtils {
        
        /// <summary>
        /// Every alternative matches exactly one character, so each match marks a single position
        /// that ConvertCharactersFromGDTFontOld can overwrite in place without shifting later
        /// indices. Lowercase a-z is matched too, although most of those letters get no replacement
        /// from ConvertGDTChar2Arial.
        /// </summary>
        public static System.Text.RegularExpressions.Regex RegexIxGdt2ArialEscapes = new System.Text.RegularExpressions.Regex(@"[\u0021-\u0029]|[\u003A-\u0040]|[a-z]|\u005E|\u005F|\u0077|\u002C|\u002F|\u007B|\u007D|\u007E|\u00AE|\u00DF|\u2013|\u2014|[\u2018-\u201D]|\u2202|\u2048|[\uE000-\uE011]|[\uE01A-\uE01C]|\uE01F", ((System.Text.RegularExpressions.RegexOptions.Compiled | System.Text.RegularExpressions.RegexOptions.IgnorePatternWhitespace) 
                        | System.Text.RegularExpressions.RegexOptions.CultureInvariant));
        
        /// <summary>
        /// When false, GetSpecialCharacterValue substitutes readable characters, and
        /// stripNonNumericPart keeps commas; when true, stripNonNumericPart drops plain commas
        /// unless allowComma is set.
        /// </summary>
        public static bool UseGDTFont = false;

        /// <summary>
        /// Consulted by ConvertToFramed's second branch, which adds 0x200 only to characters in its
        /// range that are not listed here.
        /// </summary>
        private static readonly char[] symbolsWithNoFramedVersion = new[]
                                                                        {
                                                                            '\uE321',
                                                                            '\uE322',
                                                                            '\uE323',
                                                                            '\uE324',
                                                                            '\uE325',
                                                                            '\uE33A',
                                                                            '\uE340',
                                                                            '\uE37E',
                                                                            '\uE4E0',
                                                                            '\uE4E1',
                                                                            '\uE4E2',
                                                                            '\uE4E3',
                                                                            '\uE4E4',
                                                                            '\uE4E5',
                                                                            '\uE4E6',
                                                                            '\uE4E7'
                                                                        };
        /// <summary>
        /// Compares the whole string, so only a one-character input exactly equal to one of the six
        /// keys is replaced; any other input, including null, comes back unchanged. With UseGDTFont
        /// true every input is returned as is.
        /// </summary>
        internal static string GetSpecialCharacterValue(string originalCharacterValue) {
            string currentCharacterValue = originalCharacterValue;
            if ((UseGDTFont == false)) {
                if ((originalCharacterValue == "^")) {
                    currentCharacterValue = "°";
                }
                else {
                    if ((originalCharacterValue == "_")) {
                        currentCharacterValue = "Ø";
                    }
                    else {
                        if ((originalCharacterValue == "`")) {
                            currentCharacterValue = "±";
                        }
                        else {
                            if ((originalCharacterValue == "\uE000")) {
                                currentCharacterValue = "/";
                            }
                            else {
                                if ((originalCharacterValue == "\uE001")) {
                                    currentCharacterValue = "\'";
                                }
                                else {
                                    if ((originalCharacterValue == "\uE002")) {
                                        currentCharacterValue = "\"";
                                    }
                                }
                            }
                        }
                    }
                }
            }
            return currentCharacterValue;
        }
        /// <summary>
        /// Handles three bands of code points, and null or empty input is returned unchanged.
        /// </summary>
        internal static string ConvertCharactersFromGDTFont(string value) {
            if (!string.IsNullOrEmpty(value)) {
                System.Text.StringBuilder result = new System.Text.StringBuilder();
                for (int i = 0; (i < value.Length); i++) {
                    if (((value[i] >= 57344) 
                                && (value[i] < 57600))) {
                        result.Append(((char)(value[i] - 57344)));
                    }
                    else {
                        // Characters from 0xE100 up to 0xF000 (61440) are dropped from the result,
                        // while anything outside both bands is copied unchanged.
                        if (((((value[i] >= 57600) 
                                    && (value[i] < 61440)) == false))) {
                            result.Append(value[i]);
                        }
                    }
                }
                return result.ToString();
            }
            return value;
        }
        /// <summary>
        /// Replaces each regex match with the first character of its ConvertGDTChar2Arial
        /// translation, so the output has the same length as the input. Matches without a
        /// translation keep their original character.
        /// </summary>
        internal static string ConvertCharactersFromGDTFontOld(string value) {
            System.Text.StringBuilder builder = new System.Text.StringBuilder(value);
            if (!string.IsNullOrEmpty(value)) {
                System.Text.RegularExpressions.MatchCollection matches = RegexIxGdt2ArialEscapes.Matches(value);
                if ((matches.Count > 0)) {
                    for (int mCount = 0; (mCount <= (matches.Count - 1)); mCount++) {
                        System.Text.RegularExpressions.Match match = matches[mCount];
                        if ((match.Length > 0)) {
                            string new_p22_value;
                            // An empty translation means the character has no mapping, so the
                            // builder position is left alone.
                            if ((string.IsNullOrEmpty(new_p22_value = ConvertGDTChar2Arial(match.Value)) == false)) {
                                builder[match.Index] = new_p22_value[0];
                            }
                        }
                    }
                }
                // The uppercasing runs after the substitutions and uses the current culture, so
                // any unmapped lowercase letters that the regex matched end up uppercase as well.
                return builder.ToString().ToUpper();
            }
            return value;
        }
        
        /// <summary>
        /// Looks only at the first character, so the argument must be non-empty or the index
        /// throws. Any code not listed returns an empty string, which callers treat as no mapping.
        /// Cases 57344–57361 (0xE000–0xE011) reverse the punctuation substitutions made by
        /// ConvertCharactersToGDTFontOld.
        /// </summary>
        private static string ConvertGDTChar2Arial(string strP22Chr) {
            string str = "";
            int val = strP22Chr[0];
            switch (val) {
                case 95: //'_'
                case 119: //'w'
                    str = "Ø";
                    break;
                case 44: //','
                    str = "±";
                    break;
                case 47: //'/'
                    str = "°";
                    break;
                case 123: //'{'
                // 8211 and 8212 are U+2013 and U+2014, the en dash and em dash, and they map to
                // round brackets together with the curly braces.
                case 8211:
                    str = "(";
                    break;
                case 125: //'}'
                case 8212:
                    str = ")";
                    break;
                case 57344:
                    str = "/";
                    break;
                case 57345:
                    str = "'";
                    break;
                case 57346:
                    str = "\"";
                    break;
                case 57347:
                    str = "!";
                    break;
                case 57348:
                    str = "$";
                    break;
                case 57349:
                    str = ",";
                    break;
                case 57350:
                    str = "<";
                    break;
                case 57351:
                    str = ">";
                    break;
                case 57352:
                    str = "#";
                    break;
                case 57353:
                    str = "&";
                    break;
                case 57354:
                    str = "%";
                    break;
                case 57355:
                    str = "@";
                    break;
                case 57356:
                    str = "?";
                    break;
                case 57357:
                    str = ":";
                    break;
                case 57358:
                    str = ";";
                    break;
                case 57359:
                    str = "*";
                    break;
                case 57360:
                    str = "=";
                    break;
                case 57361:
                    str = "\\";
                    break;
            }
            
            return str;
        }
        
        public static string ConvertCharactersToGDTFont(string text) 
        {
            // No conversion needed anymore. Instead use unframed characters and convert to framed where
            // necessary.
            // We keep the method to not break dependencies.
            return text;
        }
        
        internal static string ConvertCharactersToGDTFontOld(string text) {
            if (!string.IsNullOrEmpty(text)) {
                System.Text.StringBuilder builder = new System.Text.StringBuilder(text.ToUpper());
                for (int i = 0; (i < builder.Length); i++) {
                    switch (builder[i]) {
                        case '(':
                        case '[':
                            builder[i] = '{';
                            break;
                        case ')':
                        case ']':
                            builder[i] = '}';
                            break;
                        case '°':
                            builder[i] = '/';
                            break;
                        case '/':
                            builder[i] = '\uE000';
                            break;
                        case '´':
                        case '`':
                        case '\'':
                            builder[i] = '\uE001';
                            break;
                        case '\"':
                            builder[i] = '\uE002';
                            break;
                        case '!':
                            builder[i] = '\uE003';
                            break;
                        case '$':
                            builder[i] = '\uE004';
                            break;
                        case ',':
                            builder[i] = '\uE005';
                            break;
                        case '<':
                            builder[i] = '\uE006';
                            break;
                        case '>':
                            builder[i] = '\uE007';
                            break;
                        case '#':
                            builder[i] = '\uE008';
                            break;
                        case '&':
                            builder[i] = '\uE009';
                            break;
                        case '%':
                            builder[i] = '\uE00A';
                            break;
                        case '@':
                            builder[i] = '\uE00B';
                            break;
                        case '?':
                            builder[i] = '\uE00C';
                            break;
                        case ':':
                            builder[i] = '\uE00D';
                            break;
                        case ';':
                            builder[i] = '\uE00E';
                            break;
                        case '*':
                            builder[i] = '\uE00F';
                            break;
                        case '=':
                            builder[i] = '\uE010';
                            break;
                        case '\\':
                            builder[i] = '\uE011';
                            break;
                        case '^':
                            builder[i] = '\uE00C';
                            break;
                        case '_':
                            builder[i] = '\uE00C';
                            break;
                        case '~':
                            builder[i] = '\uE00C';
                            break;
                        case 'µ':
                            builder[i] = 'U';
                            break;
                        case '±':
                            builder[i] = ',';
                            break;
                        case '—':
                        case '\u2015':
                            builder[i] = '-';
                            break;
                        // These two cases write back the same character; line breaks pass through
                        // like any character without a case.
                        case '\r':
                            builder[i] = '\r';
                            break;
                        case '\n':
                            builder[i] = '\n';
                            break;
                    }
                }
                return builder.ToString();
            }
            return text;
        }
        /// <summary>
        /// Calls the full overload with allowComma set to false.
        /// </summary>
        public static string stripNonNumericPart(string nominalVal, bool processAfterBackslash) {
            return stripNonNumericPart(nominalVal, processAfterBackslash, false);
        }
        
        
        /// <summary>
        /// Returns an empty string for null. A string containing '/' is returned whole; otherwise
        /// characters are scanned left to right to build a number.
        /// </summary>
        internal static string stripNonNumericPart(string nominalVal, bool processAfterBackslash, bool allowComma) {
            System.Text.StringBuilder builder = new System.Text.StringBuilder();
            char decimalSeparator = '\0';
            char thousandSeparator = '\0';
            // get thousand separator from actual seting and decimal seprator from 
            // the settings file to enable commutation with misset locale settings
            try {
                // If either lookup throws, that separator stays '\0' and simply never matches a
                // character below.
                decimalSeparator = DrariVia.Math.NumberProcessing.NumberDecimalSeparator.ToCharArray()[0];
                thousandSeparator = NumberFormatInfo.CurrentInfo.NumberGroupSeparator.ToCharArray()[0];
            }
            catch (Exception) {
                // XP Gaging seems to raise an exception when calling the Default settings the second time.
            }

            if ((nominalVal != null)) {
                //a dexagon RID could look like this: V        160500390811      .100/     .020   M 0:
                //===> do not strip anything after the backslash!
                if ((nominalVal.IndexOf("/") != -1)) {
                    builder.Append(nominalVal);
                }
                else {
                    for (int i = 0; (i < nominalVal.Length); i++) {
                        char value = nominalVal[i];
                        // When UseGDTFont is true and allowComma is false, a plain comma is
                        // skipped entirely rather than treated as a separator.
                        if (!value.Equals(',') || !UseGDTFont || allowComma) {
                            if (value.Equals(',') || value.Equals('.') || value.Equals('\uE005')) {
                                value = DrariVia.Math.NumberProcessing.NumberDecimalSeparator[0];
                            }
                            if ((char.IsDigit(value) || value.Equals(thousandSeparator) || value.Equals(decimalSeparator))) {
                                builder.Append(value);
                            }
                            else {
                                // A minus sign is kept only as the very first character.
                                // Whitespace is always skipped. Any other character is skipped
                                // while nothing has been collected yet and ends the scan once
                                // digits exist. For example, "Ø 12.5 mm" with '.' as decimal
                                // separator skips 'Ø' and the space, collects "12.5", and stops at
                                // 'm'.
                                if (((value == '-') && (i == 0))) {
                                    builder.Append(value);
                                }
                                else if (!char.IsWhiteSpace(value) && builder.Length > 0)
                                    break;
                            }
                        }
                    }
                }
            }
            return builder.ToString();
        }

        /// <summary>
        /// Converts a string of old GDT font characters to the new GDT font, optionally framed.
        /// </summary>
        public static string ConvertFromOldGDTToNewGDT(string text, bool framed) {
            StringBuilder converted = new StringBuilder();
            var characters = text;
            // Converts each character independently with the char overload; text must not be null,
            // since its Length is read directly.
            for (int i = 0; i < characters.Length; i++) {
                var convertedChar = ConvertFromOldGDTToNewGDT(characters[i], framed);
                converted.Append(convertedChar);
            }
            return converted.ToString();
        }

        /// <summary>
        /// First translates old-font codes to plain characters, then moves the result into the new
        /// layout. Most characters without a plain translation are shifted by 0xE100, while
        /// translated characters and a fixed set of plain ones stay as they are. Framing is applied
        /// last if requested.
        /// </summary>
        internal static char ConvertFromOldGDTToNewGDT(char c, bool framed) {
            // The lookup result is reused below: an empty value means c had no old-font
            // translation, which decides whether '(' and unlisted characters are shifted.
            string arialValue = ConvertGDTChar2Arial(c.ToString());
            if (!string.IsNullOrEmpty(arialValue)) {
                c = arialValue[0];
            }
            if (c == '\\') {
                c = '|';
            }
            else if (c == '(' && string.IsNullOrEmpty(arialValue)) {
                c = 'n';
                c += (char)(0xE100);
            }
            else if (c == '|') {
                c += (char)(0xE000);
            }
            else if (c == '\uE01A') {
                // Old-font codes 0xE01A, 0xE01B, 0xE01C and 0xE01F each get a fixed new code in
                // the 0xE205–0xE20D block.
                c = '\uE209';
            }
            else if (c == '\uE01B') {
                c = '\uE20C';
            }
            else if (c == '\uE01C') {
                c = '\uE20D';
            }
            else if (c == '\uE01F') {
                c = '\uE205';
            }
            else if (c == '\uE020') {
                // Codes 0xE020–0xE02C map to plain lowercase letters, which the final else branch
                // does not reach, so they stay unshifted.
                c = 'a';
            }
            else if (c == '\uE021') {
                c = 'd';
            }
            else if (c == '\uE022') {
                c = 'e';
            }
            else if (c == '\uE023') {
                c = 'f';
            }
            else if (c == '\uE024') {
                c = 'g';
            }
            else if (c == '\uE025') {
                c = 'h';
            }
            else if (c == '\uE026') {
                c = 'j';
            }
            else if (c == '\uE027') {
                c = 'k';
            }
            else if (c == '\uE028') {
                c = 'm';
            }
            else if (c == '\uE029') {
                c = 'n';
            }
            else if (c == '\uE02A') {
                c = 'p';
            }
            else if (c == '\uE02B') {
                c = 'r';
            }
            else if (c == '\uE02C') {
                c = 's';
            }
            else if (((c == ']') || (c == '\n'))
                        || (c == '\r')
                        || (c == ' ')
                        || (c == 'Ø')
                        || (c == '±')) {
                // Do Nothing
            }
            else if (c >= '+' && c <= '.') {
                // Do Nothing
            }
            else if (c >= '0' && c <= '9') {
                // Do Nothing
            }
            else if (c >= 'A' && c <= 'Z') {
                // Do Nothing
            }
            else {
                if (string.IsNullOrEmpty(arialValue)) {
                    c += (char)0xE100;
                }
            }
            
            // Framing comes after all remapping, so it applies to the new-layout character.
            if (framed) {
                return ConvertToFramed(c);
            }

            return c;
        }
        public static string ConvertToFramed(string text) {
            StringBuilder converted = new StringBuilder();
            var characters = text;
            for (int i = 0; i < characters.Length; i++) {
                var c = characters[i];
                converted.Append(ConvertToFramed(c));
            }
            return converted.ToString();
        }
        public static string ConvertToUnframed(string text) {
            StringBuilder converted = new StringBuilder();
            var characters = text;
            for (int i = 0; i < characters.Length; i++) {
                var c = characters[i];
                converted.Append(ConvertToUnframed(c));
            }
            return converted.ToString();
        }
        internal static char ConvertToFramed(char c) {
            // A-Z, a-z chars, 0-9, .+-*, etc.
            if (c >= ' ' && c <= 'µ' && (c >= 'a' && c <= 'z') == false) {
                return (char)(c + 0xE000);
            }
            else if (c >= '\uE121' && c <= '\uE17A' && !symbolsWithNoFramedVersion.Contains(c) || c == '\uE1DF' || c >= '\uE208' && c <= '\uE20D') {
                return (char)(c + 0x200);
            }
            else if (c == 'Ø') {
                return '\uE377';
            }
            return c;
        }
        /// <summary>
        /// Reverses ConvertToFramed. Subtracting 0xE000 from 0xE020–0xE0B5 returns ' ' through 'µ'.
        /// This band also includes 0xE061–0xE07A, which ConvertToFramed never produces from a-z.
        /// </summary>
        internal static char ConvertToUnframed(char c) {
            // A-Z, a-z chars, 0-9, .+-*, etc.
            if (c >= '\uE020' && c <= '\uE0B5') {
                return (char)(c - 0xE000);
            }
            else if (c == '\uE377') {
                return 'Ø';
            }
            else if (c >= '\uE321' && c <= '\uE37A' || c == '\uE3DF' || c >= '\uE408' && c <= '\uE40D') {
                return (char)(c - 0x200);
            }
            return c;
        }
        /// <summary>
        /// Both modes return true for an empty string, because All holds vacuously.
        /// </summary>
        internal static bool IsFramed(string text, bool ignoreUnframable) {
            if (!ignoreUnframable) {
                // Strict mode: every character must be changed by ConvertToUnframed, so a single
                // plain or unframable character makes the result false.
                return text.All(c => c != ConvertToUnframed(c));
            }
            else { 
                // Lenient mode: every character only has to be left unchanged by ConvertToFramed,
                // so characters that have no framed form still count as framed.
                return text.All(c => c == ConvertToFramed(c));
            }
        }
        /// <summary>
        /// Matches whole codes with case-sensitive comparison and returns one character, or an
        /// empty string for anything unlisted. Every result lies in a range ConvertToFramed shifts
        /// by 0x200, so each one also has a framed form.
        /// </summary>
        internal static string GetConditionCharacter(string p) {
            //The reference of the Arial font is a reference to the old GDT-font unicode text standard.
            System.Text.StringBuilder conditionAsArialChar = new System.Text.StringBuilder("");
            if ((p == "M")) {
                conditionAsArialChar.Append('\uE16D');
            }
            else if ((p == "L")) {
                conditionAsArialChar.Append('\uE16C');
            }
            else if ((p == "S")) {
                conditionAsArialChar.Append('\uE1DF');
            }
            else if ((p == "T")) {
                conditionAsArialChar.Append('\uE174');
            }
            else if ((p == "F")) {
                conditionAsArialChar.Append('\uE166');
            }
            else if ((p == "P")) {
                conditionAsArialChar.Append('\uE170');
            }
            else if ((p == "ST")) {
                conditionAsArialChar.Append('\uE173');
            }
            else if ((p == "U")) {
                conditionAsArialChar.Append('\uE20D');
            }
            else if ((p == "CF")) {
                conditionAsArialChar.Append('\uE20A');
            }
            return conditionAsArialChar.ToString();
        }
    }
}
