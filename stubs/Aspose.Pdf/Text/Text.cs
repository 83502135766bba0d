// Stand-in for Aspose.Pdf's text absorbers, reading with PdfPig 0.1.16 and replacing in the page content with PDFsharp 6.2.4: the members 011 calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using PdfSharp.Pdf.Content;
using PdfSharp.Pdf.Content.Objects;
using UglyToad.PdfPig.DocumentLayoutAnalysis.TextExtractor;

namespace Aspose.Pdf.Text
{
    public class TextExtractionOptions
    {
        /// <summary>
        /// Only Pure and Raw exist in this stub; Aspose.Pdf's TextFormattingMode also has further
        /// modes, such as Flatten.
        /// </summary>
        public enum TextFormattingMode
        {
            Pure,
            Raw
        }

        public TextExtractionOptions(TextFormattingMode formattingMode)
        {
            FormattingMode = formattingMode;
        }

        public TextFormattingMode FormattingMode { get; private set; }
    }

    /// <summary>
    /// Pure gives the text in reading order with spaces and line breaks; Raw gives the letters as
    /// the page draws them.
    /// </summary>
    public class TextAbsorber
    {
        readonly TextExtractionOptions _options;

        public TextAbsorber(TextExtractionOptions options)
        {
            _options = options;
        }

        public string Text { get; private set; }

        internal void Visit(Page page)
        {
            var pigPage = page.Document.Pig.GetPage(page.Number);
            Text = _options.FormattingMode == TextExtractionOptions.TextFormattingMode.Pure
                ? ContentOrderTextExtractor.GetText(pigPage)
                : pigPage.Text;
        }
    }

    public class TextSearchOptions
    {
        public TextSearchOptions(bool isRegularExpressionUsed)
        {
            IsRegularExpressionUsed = isRegularExpressionUsed;
        }

        public bool IsRegularExpressionUsed { get; private set; }
    }

    /// <summary>
    /// Finds a phrase, or with a regular expression its matches, in the letters of a page.
    /// </summary>
    public class TextFragmentAbsorber
    {
        readonly string _phrase;

        public TextFragmentAbsorber(string phrase)
        {
            _phrase = phrase;
            TextSearchOptions = new TextSearchOptions(false);
            TextFragments = new TextFragmentCollection();
        }

        public TextSearchOptions TextSearchOptions { get; set; }

        public TextFragmentCollection TextFragments { get; private set; }

        internal void Visit(Page page)
        {
            var text = page.Document.Pig.GetPage(page.Number).Text;
            var pattern = TextSearchOptions.IsRegularExpressionUsed ? _phrase : Regex.Escape(_phrase);
            foreach (Match match in Regex.Matches(text, pattern))
                if (match.Length > 0)
                    TextFragments.Add(new TextFragment(page, match.Value));
        }
    }

    public class TextFragmentCollection : IEnumerable<TextFragment>
    {
        readonly List<TextFragment> _fragments = new List<TextFragment>();

        internal void Add(TextFragment fragment)
        {
            _fragments.Add(fragment);
        }

        public IEnumerator<TextFragment> GetEnumerator()
        {
            return _fragments.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class TextFragment
    {
        readonly Page _page;
        string _text;

        internal TextFragment(Page page, string text)
        {
            _page = page;
            _text = text;
        }

        /// <summary>
        /// Setting the text replaces the first place on the page where a text-showing operator
        /// draws the old text. The stand-in reads the operators' bytes as single-byte text, so it
        /// finds text drawn in simple fonts only.
        /// </summary>
        public string Text
        {
            get { return _text; }
            set
            {
                var content = ContentReader.ReadContent(_page.PdfPage);
                // The search always starts again at the page's first operator. Two fragments with
                // the same text therefore both rewrite the first place on the page that draws it.
                // In Aspose.Pdf, each fragment changes its own place. When no match is found, the
                // exception leaves the content and _text unchanged.
                if (!Replace(content, _text, value))
                    throw new NotSupportedException("The text '" + _text + "' is not drawn in a simple font on page " + _page.Number + ".");
                _page.PdfPage.Contents.ReplaceContent(content);
                _page.Document.Changed();
                _text = value;
            }
        }

        static bool Replace(CSequence sequence, string oldText, string newText)
        {
            foreach (var item in sequence)
            {
                var op = item as COperator;
                if (op == null)
                    continue;
                if (op.OpCode.OpCodeName == OpCodeName.TJ)
                {
                    var array = (CArray)op.Operands[0];
                    var strings = array.OfType<CString>().ToList();
                    var single = strings.FirstOrDefault(s => s.Value.Contains(oldText));
                    if (single != null)
                        return ReplaceIn(single, oldText, newText);
                    // Text split by kerning is joined into one string.
                    var joined = string.Concat(strings.Select(s => s.Value));
                    if (joined.Contains(oldText))
                    {
                        var first = strings[0];
                        array.Clear();
                        first.Value = joined;
                        array.Add(first);
                        return ReplaceIn(first, oldText, newText);
                    }
                }
                else if (op.OpCode.OpCodeName == OpCodeName.Tj || op.OpCode.OpCodeName == OpCodeName.QuoteSingle || op.OpCode.OpCodeName == OpCodeName.QuoteDouble)
                {
                    var str = (CString)op.Operands[op.Operands.Count - 1];
                    if (str.Value.Contains(oldText))
                        return ReplaceIn(str, oldText, newText);
                }
            }
            return false;
        }

        static bool ReplaceIn(CString str, string oldText, string newText)
        {
            var index = str.Value.IndexOf(oldText, StringComparison.Ordinal);
            str.Value = str.Value.Substring(0, index) + newText + str.Value.Substring(index + oldText.Length);
            return true;
        }
    }
}
