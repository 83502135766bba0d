// Stand-in for Aspose.Pdf's Stamp and PdfFileStamp, drawing with PDFsharp 6.2.4: the members 011 calls.
using System;
using System.IO;
using System.Linq;
using PdfSharp.Drawing;

namespace Aspose.Pdf.Facades
{
    /// <summary>
    /// Text or an image placed at an origin (the lower-left corner of the box the rotated stamp
    /// takes, in points from the page's lower-left corner), turned counter-clockwise about its centre.
    /// </summary>
    public class Stamp
    {
        FormattedText _text;
        string _imagePath;
        float _imageWidth;
        float _imageHeight;
        float _x;
        float _y;

        public float Rotation { get; set; }

        /// <summary>
        /// 1-based page numbers; null stamps every page.
        /// </summary>
        public int[] Pages { get; set; }

        public bool IsBackground { get; set; }

        /// <summary>
        /// 0 (transparent) to 1 (opaque); the stand-in applies it to text only.
        /// </summary>
        public float Opacity { get; set; }

        public Stamp()
        {
            Opacity = 1;
        }

        public void BindLogo(FormattedText text)
        {
            _text = text;
        }

        public void BindImage(string path)
        {
            _imagePath = path;
        }

        public void SetImageSize(float width, float height)
        {
            _imageWidth = width;
            _imageHeight = height;
        }

        public void SetOrigin(float x, float y)
        {
            _x = x;
            _y = y;
        }

        internal void Draw(Page page)
        {
            var options = IsBackground ? XGraphicsPdfPageOptions.Prepend : XGraphicsPdfPageOptions.Append;
            using (var gfx = XGraphics.FromPdfPage(page.PdfPage, options))
            {
                double width, height;
                if (_text != null)
                {
                    width = _text.Lines.Max(line => gfx.MeasureString(line, _text.Font).Width);
                    height = _text.Lines.Count * _text.Font.GetHeight();
                }
                else
                {
                    width = _imageWidth;
                    height = _imageHeight;
                }

                var angle = Rotation * Math.PI / 180;
                var boxWidth = Math.Abs(Math.Cos(angle)) * width + Math.Abs(Math.Sin(angle)) * height;
                var boxHeight = Math.Abs(Math.Sin(angle)) * width + Math.Abs(Math.Cos(angle)) * height;
                gfx.TranslateTransform(_x + boxWidth / 2, page.PdfPage.Height.Point - (_y + boxHeight / 2));
                gfx.RotateTransform(-Rotation);

                if (_text != null)
                {
                    var alpha = (int)Math.Round(Opacity * _text.TextColor.A);
                    var brush = new XSolidBrush(XColor.FromArgb(alpha, _text.TextColor.R, _text.TextColor.G, _text.TextColor.B));
                    for (int i = 0; i < _text.Lines.Count; i++)
                        gfx.DrawString(_text.Lines[i], _text.Font, brush, -width / 2, -height / 2 + i * _text.Font.GetHeight(), XStringFormats.TopLeft);
                }
                else
                {
                    using (var image = XImage.FromStream(new MemoryStream(ImageFrames.Read(_imagePath)[0].Png)))
                        gfx.DrawImage(image, -width / 2, -height / 2, width, height);
                }
            }
        }
    }

    public class PdfFileStamp : IDisposable
    {
        Stream _stream;
        readonly System.Collections.Generic.List<Stamp> _stamps = new System.Collections.Generic.List<Stamp>();

        /// <summary>
        /// Whether the encryption of the source stays; otherwise the result is saved unencrypted.
        /// </summary>
        public bool KeepSecurity { get; set; }

        public void BindPdf(Stream stream)
        {
            _stream = stream;
        }

        public void AddStamp(Stamp stamp)
        {
            _stamps.Add(stamp);
        }

        /// <summary>
        /// Draws the stamps onto the bound PDF and writes the result to the stream.
        /// </summary>
        public void Save(Stream output)
        {
            using (var doc = new Document(_stream))
            {
                foreach (var stamp in _stamps)
                    foreach (var number in stamp.Pages ?? Enumerable.Range(1, doc.Pages.Count).ToArray())
                        stamp.Draw(doc.Pages[number]);
                if (!KeepSecurity)
                    doc.Decrypt();

                var bytes = doc.ToBytes();
                output.Write(bytes, 0, bytes.Length);
            }
        }

        public void Dispose()
        {
            _stream = null;
        }
    }
}
