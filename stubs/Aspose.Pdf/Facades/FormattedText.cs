// Stand-in for Aspose.Pdf's FormattedText, measured with PDFsharp 6.2.4 in the machine's fonts: the members 011 calls.
using System.Collections.Generic;
using PdfSharp.Drawing;
using Color = System.Drawing.Color;

namespace Aspose.Pdf.Facades
{
    public enum FontStyle
    {
        Unknown,
        Courier,
        TimesRoman,
        Helvetica
    }

    public enum EncodingType
    {
        Ansi
    }

    /// <summary>
    /// Lines of text in one font, size and colour. The core fonts are drawn in the machine's
    /// look-alikes (DejaVu here); PDFsharp always embeds the font it draws with.
    /// </summary>
    public class FormattedText
    {
        internal readonly List<string> Lines = new List<string>();
        internal readonly XFont Font;
        internal readonly Color TextColor;

        public FormattedText(string text, Color textColor, Color backColor, FontStyle fontStyle, EncodingType encoding, bool embed, float fontSize)
            : this(text, textColor, backColor, fontStyle == FontStyle.TimesRoman ? "Times Roman" : fontStyle.ToString(), encoding, embed, fontSize)
        {
        }

        public FormattedText(string text, Color textColor, Color backColor, string fontName, EncodingType encoding, bool embed, float fontSize)
        {
            SystemFontResolver.Register();
            Lines.Add(text);
            TextColor = textColor;
            Font = new XFont(fontName, fontSize);
        }

        public void AddNewLineText(string text)
        {
            Lines.Add(text);
        }

        /// <summary>
        /// Width of the first line.
        /// </summary>
        public float TextWidth
        {
            get
            {
                using (var gfx = XGraphics.CreateMeasureContext(new XSize(1000, 1000), XGraphicsUnit.Point, XPageDirection.Downwards))
                    return (float)gfx.MeasureString(Lines[0], Font).Width;
            }
        }

        /// <summary>
        /// Height of one line.
        /// </summary>
        public float TextHeight
        {
            get { return (float)Font.GetHeight(); }
        }
    }
}
