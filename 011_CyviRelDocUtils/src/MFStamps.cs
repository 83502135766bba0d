/*
 * Collects stamp definitions and writes them into a PDF in one pass. The Add methods parse anchors
 * and colours straight away, so bad input fails when a stamp is added, before any PDF work.
 * ApplyToPdf first groups consecutive pages of equal size into ranges, and each MFStamp expands
 * against those ranges into Aspose stamps. The stamped document is saved to memory and then
 * replaces the contents of the caller's stream.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.IO;
using System.Linq;
using Aspose.Pdf;
using Aspose.Pdf.Facades;

namespace CyviRel.DocUtils
{
    internal class MFStamps
    {
        private readonly List<MFStamp> m_stamps = new List<MFStamp>();

        internal bool HasStamps { get { return m_stamps.Count > 0; } }

        /// <summary>
        /// The text may hold several lines separated by CRLF. fontColor uses HTML colour syntax,
        /// and an invalid value throws before the stamp is stored.
        /// </summary>
        internal void AddStampEx(string text, string horizontalAnchor, float x, string verticalAnchor, float y, float rotation, string fontName, int fontSize, string fontColor, string pages, bool onBackground, int opacity = 100, bool embed = false)
        {
            m_stamps.Add(
                new MFStamp
                {
                    Type = MFStamp.StampType.Text,
                    Text = text,
                    XAnchor = MFStamp.ParseHorizontalAnchor(horizontalAnchor),
                    X = x,
                    YAnchor = MFStamp.ParseVerticalAnchor(verticalAnchor),
                    Y = y,
                    Rotation = rotation,
                    FontName = fontName,
                    FontSize = fontSize,
                    FontColor = ParseColor(fontColor),
                    Pages = pages,
                    OnBackground = onBackground,
                    Opacity = opacity,
                    Embed = embed
                }
            );
        }

        /// <summary>
        /// format may use {0} for the page number and {1} for the total, for example "{0}/{1}".
        /// </summary>
        internal void AddPageNumber(string format, string horizontalAnchor, float x, string verticalAnchor, float y, float rotation, string fontName, int fontSize, string fontColor, string pages, bool onBackground, int opacity = 100, bool embed = false)
        {
            m_stamps.Add(
                new MFStamp
                {
                    Type = MFStamp.StampType.PageNumber,
                    Format = format,
                    XAnchor = MFStamp.ParseHorizontalAnchor(horizontalAnchor),
                    X = x,
                    YAnchor = MFStamp.ParseVerticalAnchor(verticalAnchor),
                    Y = y,
                    Rotation = rotation,
                    FontName = fontName,
                    FontSize = fontSize,
                    FontColor = ParseColor(fontColor),
                    Pages = pages,
                    OnBackground = onBackground,
                    Opacity = opacity,
                    Embed = embed
                }
            );
        }

        /// <summary>
        /// Image stamps carry no font settings. A print width or height of 0 lets the stamp derive
        /// that size from the image.
        /// </summary>
        public void AddImageStampEx(string imgPath, string horizontalAnchor, float x, string verticalAnchor, float y, float rotation, string pages, bool onBackground, int opacity = 100, float printWidth = 0, float printHeight = 0)
        {
            m_stamps.Add(new MFStamp
            {
                Type = MFStamp.StampType.Image,
                ImagePath = imgPath,
                XAnchor = MFStamp.ParseHorizontalAnchor(horizontalAnchor),
                X = x,
                YAnchor = MFStamp.ParseVerticalAnchor(verticalAnchor),
                Y = y,
                Rotation = rotation,
                Pages = pages,
                OnBackground = onBackground,
                Opacity = opacity,
                PrintWidth = printWidth,
                PrintHeight = printHeight
            });
        }

        internal void ApplyToPdf(Stream pdfStream)
        {
            // Page sizes are read before stamping because every stamp's position depends on the
            // size of the pages it lands on.
            var dimensions = CollectPageRangeDimensions(pdfStream);
            var output = new MemoryStream();

            using (var fileStamp = new PdfFileStamp())
            {
                // The same stream is read here and later overwritten with the result, so it must
                // be both readable and writable.
                fileStamp.BindPdf(pdfStream);

                // Each definition may expand into several stamps, one per page-size range or one
                // per page for numbering.
                foreach (var stamp in m_stamps.SelectMany(mfstamp => mfstamp.ToStamps(dimensions)))
                {
                    fileStamp.AddStamp(stamp);
                }

                // Keep the security settings of the source PDF.
                fileStamp.KeepSecurity = true;

                // save destination PDF file
                fileStamp.Save(output);
            }

            pdfStream.Position = 0;
            // Truncating first keeps bytes of the old document from trailing the new one when the
            // stamped output is shorter.
            pdfStream.SetLength(0);
            output.Position = 0;
            output.CopyTo(pdfStream);
            output.Dispose();
        }

        /// <summary>
        /// An inclusive run of consecutive pages that share one width and height, in points.
        /// </summary>
        internal class PageRangeDimensions
        {
            public int FirstPage;
            public int LastPage;
            public double Height;
            public double Width;
        }

        private List<PageRangeDimensions> CollectPageRangeDimensions(Stream pdfStream)
        {
            var dimensions = new List<PageRangeDimensions>();

            using (var doc = new Aspose.Pdf.Document(pdfStream))
            {
                // The placeholder's zero size makes the first page open a new range.
                var currentDimensions = new PageRangeDimensions() { FirstPage = -1, LastPage = -1, Height = 0, Width = 0 };

                foreach (var page in doc.Pages)
                {
                    var pageDimensions = page.GetPageRect(true);
                    // A new range starts whenever the size changes, so pages sized letter, letter,
                    // A4, letter give three ranges: 1-2, 3 and 4.
                    if (!AreEqual(pageDimensions.Width, currentDimensions.Width)
                        || !AreEqual(pageDimensions.Height, currentDimensions.Height))
                    {
                        currentDimensions = new PageRangeDimensions()
                        {
                            FirstPage = page.Number,
                            LastPage = page.Number,
                            Height = pageDimensions.Height,
                            Width = pageDimensions.Width
                        };
                        dimensions.Add(currentDimensions);
                    }
                    else
                    {
                        currentDimensions.LastPage = page.Number;
                    }
                }
            }

            return dimensions;
        }

        private static bool AreEqual(double left, double right)
        {
            // Sizes count as equal when they differ by less than 0.0000001, which absorbs
            // floating-point noise in reported page sizes.
            var diff = Math.Abs(left - right);
            if (diff < SizeComparisonDelta)
            {
                return true;
            }
            return false;
        }

        private const double SizeComparisonDelta = 0.0000001;

        /// <summary>
        /// ColorTranslator.FromHtml accepts "#RRGGBB" and named colours. Any failure is rewrapped
        /// with a message showing the expected format.
        /// </summary>
        private System.Drawing.Color ParseColor(string fontColor)
        {
            try { return System.Drawing.ColorTranslator.FromHtml(fontColor); }
            catch (Exception e) { throw new Exception($"The color definition '{fontColor}' is not properly formatted. Use the format '#XXXXXX' instead.", e); }
        }
    }
}
