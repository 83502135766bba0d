/*
 * Checks the mapping between the old and new symbol fonts and between framed and unframed
 * characters, including that framing and unframing invert each other.
 */
using DrariVia.GDT;
using Xunit;

namespace DrariVia.Core.Tests
{
    public class CharacterTranslationTests
    {
        [Fact]
        public void OldFontToNewFont_FramedAndBack()
        {
            // Old font: '_' is the diameter, ',' the plus/minus, 'm' the MMC modifier.
            Assert.Equal("Ø10±05", CharacterTranslationUtils.ConvertFromOldGDTToNewGDT("_10,05", false));
            Assert.Equal("\uE16D", CharacterTranslationUtils.ConvertFromOldGDTToNewGDT("m", false));
            // GetConditionCharacter("M") must give the same character that the old 'm' maps to, so
            // both routes agree.
            Assert.Equal(CharacterTranslationUtils.GetConditionCharacter("M"), CharacterTranslationUtils.ConvertFromOldGDTToNewGDT("m", false));

            var framed = CharacterTranslationUtils.ConvertFromOldGDTToNewGDT("_10,05m", true);
            // With framing on, digits and '±' shift by 0xE000 (0x31 becomes 0xE031, 0xB1 becomes
            // 0xE0B1), and the modifier shifts by 0x200 (0xE16D becomes 0xE36D).
            Assert.Equal("\uE377\uE031\uE030\uE0B1\uE030\uE035\uE36D", framed);
            Assert.True(CharacterTranslationUtils.IsFramed(framed, false));
            Assert.Equal("Ø10±05\uE16D", CharacterTranslationUtils.ConvertToUnframed(framed));
        }

        [Fact]
        public void FramedUnframedRules()
        {
            // Lower-case letters have no framed form; the others shift by 0xE000 or 0x200.
            Assert.Equal("\uE041a\uE3DF", CharacterTranslationUtils.ConvertToFramed("Aa\uE1DF"));
            Assert.Equal("Aa\uE1DF", CharacterTranslationUtils.ConvertToUnframed("\uE041a\uE3DF"));
            // The second argument decides whether a string that mixes framed characters with
            // lower-case letters counts as framed, and plain "A" is not counted as framed even
            // when it is set.
            Assert.False(CharacterTranslationUtils.IsFramed("\uE041a", false));
            Assert.True(CharacterTranslationUtils.IsFramed("\uE041a", true));
            Assert.False(CharacterTranslationUtils.IsFramed("A", true));
        }

        [Fact]
        public void FromGDTFont_KeepsPlainTextOfEscapes()
        {
            Assert.Equal("AB", CharacterTranslationUtils.ConvertCharactersFromGDTFont("\uE041B\uE123"));
            // stripNonNumericPart keeps the number, turns the comma into a point and drops the
            // unit, while a slash-separated pair with spaces is kept as it is.
            Assert.Equal("-1.5", CharacterTranslationUtils.stripNonNumericPart("-1,5 mm", false));
            Assert.Equal(".100/ .020", CharacterTranslationUtils.stripNonNumericPart(".100/ .020", false));
        }
    }
}
