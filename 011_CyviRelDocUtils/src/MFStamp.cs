/*
 * Turns stamp definitions (text, page numbers or images) into Aspose PdfFileStamp Stamp objects.
 * Each definition holds its own layout settings. ToStamps takes the document's page-size ranges
 * from MFStamps and splits the requested pages into groups that share one page size. It builds one
 * Stamp per group, or one per page for page numbering. Each Stamp gets its content bound first,
 * which gives its printed size in points. That size, the anchors, offsets and rotation then set
 * the stamp's origin on the page, measured from the bottom-left corner.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using Aspose.Pdf.Facades;
using CyviRel.ComplianceKit.Resources;
using Color = System.Drawing.Color;

namespace CyviRel.DocUtils
{
    internal class MFStamp
    {
        public enum StampType
        {
            Unspecified,
            Text,
            PageNumber,
            Image
        }

        /// <summary>
        /// Opacity starts at fully opaque. Type and both anchors stay Unspecified unless set, and
        /// GetStampForPages and the origin methods throw an ArgumentException for Unspecified
        /// values.
        /// </summary>
        public MFStamp()
        {
            this.Opacity = 100;
        }

        public enum HorizonalAnchor
        {
            Unspecified,
            Left,
            Center,
            Right
        }

        /// <summary>
        /// Matching ignores case and surrounding whitespace, so " Right " parses as Right. A null
        /// or empty value falls back to Left, and any other text throws an ArgumentException.
        /// </summary>
        public static HorizonalAnchor ParseHorizontalAnchor(string anchorText)
        {
            if (string.IsNullOrEmpty(anchorText)) return HorizonalAnchor.Left;
            var parsed = HorizonalAnchor.Unspecified;
            switch (anchorText.Trim().ToLowerInvariant())
            {
                case "left": parsed = HorizonalAnchor.Left; break;
                case "center": parsed = HorizonalAnchor.Center; break;
                case "right": parsed = HorizonalAnchor.Right; break;
                default: throw new ArgumentException($"Unexpected horizontal anchor {anchorText}. Expected left, center or right.");
            }
            return parsed;
        }

        public enum VerticalAnchor
        {
            Unspecified,
            Top,
            Center,
            Bottom
        }

        /// <summary>
        /// Same rules as ParseHorizontalAnchor, except that a null or empty value falls back to
        /// Bottom.
        /// </summary>
        public static VerticalAnchor ParseVerticalAnchor(string anchorText)
        {
            if (string.IsNullOrEmpty(anchorText)) return VerticalAnchor.Bottom;
            var parsed = VerticalAnchor.Unspecified;
            switch (anchorText.Trim().ToLowerInvariant())
            {
                case "top": parsed = VerticalAnchor.Top; break;
                case "center": parsed = VerticalAnchor.Center; break;
                case "bottom": parsed = VerticalAnchor.Bottom; break;
                default: throw new ArgumentException($"Unexpected vertical anchor {anchorText}. Expected top, center or bottom.");
            }
            return parsed;
        }

        public StampType Type { get; set; }
        public string Text { get; set; }

        /// <summary>
        /// Composite format for page numbers: {0} receives the page number and {1} the total page
        /// count. Null or empty prints the bare number.
        /// </summary>
        public string Format { get; set; }

        public string ImagePath { get; set; }

        /// <summary>
        /// Image print size in points. A value of 0 or less is derived from the other value or from
        /// the image resolution; see CalculateImagePrintSize.
        /// </summary>
        public float PrintWidth { get; set; }
        public float PrintHeight { get; set; }

        public HorizonalAnchor XAnchor { get; set; }
        /// <summary>
        /// Offset in points whose meaning follows the anchor: distance from the left edge for Left,
        /// from the right edge for Right, and a shift from the page centre for Center. Y works the
        /// same way against the bottom, top or centre.
        /// </summary>
        public float X { get; set; }
        public VerticalAnchor YAnchor { get; set; }
        public float Y { get; set; }
        public float Rotation { get; set; }
        public string FontName { get; set; }
        public int FontSize { get; set; }
        public Color FontColor { get; set; }
        public bool Embed { get; set; }
        /// <summary>
        /// Comma-separated page numbers and inclusive ranges such as "1,3-5". Null, empty or "all"
        /// selects every page.
        /// </summary>
        public string Pages { get; set; }
        /// <summary>
        /// Percentage from 0 to 100. Values outside that range are clamped when the stamp is built.
        /// </summary>
        public int Opacity { get; set; }
        public bool OnBackground { get; set; }

        /// <summary>
        /// Page numbers differ on every page, so each page needs a stamp of its own instead of one
        /// stamp shared by a range.
        /// </summary>
        private bool PageSpecificStampRequired { get { return this.Type == StampType.PageNumber; } }

        /// <summary>
        /// Extensions are lower-case and have no leading dot, matching the form BindImageToStamp
        /// produces.
        /// </summary>
        public static readonly string[] ImageDocuments =
        {
            "png",
            "jpg",
            "jpeg",
            "tif",
            "tiff",
            "bmp",
            "gif"
        };

        /// <summary>
        /// Walks the requested pages in order alongside the page-size ranges. The range enumerator
        /// only moves forward, so a page is matched against the current range or a later one. Pages
        /// that share a range are batched into one Stamp. Example: ranges 1-3 and 4-5 with Pages
        /// "2-5" give one stamp for pages 2 and 3 and one for pages 4 and 5.
        /// </summary>
        internal List<Stamp> ToStamps(IEnumerable<MFStamps.PageRangeDimensions> pageRanges)
        {
            var pageRangesList = pageRanges.ToList();
            int[] pageQueue = ParsePagesString(this.Pages, pageRangesList);

            // Taken as the last page of the final range; it fills {1} in page-number formats.
            int totalPageCount = pageRangesList.Last().LastPage;

            var results = new List<Stamp>();
            using (IEnumerator<MFStamps.PageRangeDimensions> pageRangeEnumerator = pageRangesList.GetEnumerator())
            {
                List<int> currentStampPages = new List<int>();
                // The placeholder's LastPage of -1 forces the enumerator to advance for the first
                // page.
                var pageDimensions = new MFStamps.PageRangeDimensions() { FirstPage = -1, LastPage = -1, Height = -1.0, Width = -1.0 };
                foreach (var page in pageQueue)
                {
                    if (currentStampPages.Count > 0)
                    {
                        // On page break, stamp any pending pages and update the dimensions
                        if (page > pageDimensions.LastPage || PageSpecificStampRequired)
                        {
                            var result = GetStampForPages(pageDimensions, currentStampPages, totalPageCount);
                            results.Add(result);
                            currentStampPages.Clear();
                        }
                    }

                    var moveNextSucceeds = true;
                    // Skips ranges that end before this page. If the ranges run out, the page lies
                    // past the end of the document.
                    while (page > pageDimensions.LastPage)
                    {
                        moveNextSucceeds = pageRangeEnumerator.MoveNext();
                        if (!moveNextSucceeds)
                            break;

                        pageDimensions = pageRangeEnumerator.Current;
                        if (pageDimensions == null)
                            throw new ApplicationException(); // Unexpected

                        // A page that falls before the next range's first page has no size. Page 0
                        // or a negative page ends up here, because the first range starts at page
                        // 1.
                        if (page < pageDimensions.FirstPage)
                            throw new ArgumentException($"Missing dimensions for page {page}.");
                    }

                    // If the page range dimensions are not available, and we have at least one page which has currently stashed, stamp the pending pages.
                    // Then break, as we will not have any more dimensions available
                    if (!moveNextSucceeds)
                        break;

                    if (page <= pageDimensions.LastPage)
                        currentStampPages.Add(page);
                }
                // Flushes the final batch, including one left pending when the loop broke early.
                if (currentStampPages.Count > 0)
                {
                    var result = GetStampForPages(pageDimensions, currentStampPages, totalPageCount);
                    results.Add(result);
                    currentStampPages.Clear();
                }
            }

            return results;
        }

        private Stamp GetStampForPages(MFStamps.PageRangeDimensions dimensions, IEnumerable<int> pages, int totalPageCount)
        {
            var result = new Stamp();

            StampSize stampSize;
            var pageArray = pages.ToArray();
            switch (this.Type)
            {
                case StampType.Text:
                    stampSize = this.BindTextToStamp(this.Text, result);
                    break;
                case StampType.PageNumber:
                    // ToStamps flushes after every page for this type, so exactly one page arrives
                    // here.
                    if (pageArray.Length != 1) throw new ArgumentException("Page numbering must be applied separately to each page.");
                    var numberingText = $"{pageArray[0]}";
                    if(!string.IsNullOrEmpty(this.Format))
                    {
                        // Example: Format "Page {0} of {1}" on page 3 of 10 prints "Page 3 of 10".
                        numberingText = string.Format(this.Format, pageArray[0],totalPageCount);
                    }
                    stampSize = this.BindTextToStamp(numberingText, result);
                    break;
                case StampType.Image:
                    stampSize = this.BindImageToStamp(result);
                    break;
                default:
                    throw new ArgumentException("Unspecified stamp type.");
            }
            result.Rotation = this.Rotation;

            ApplyOriginToStamp(dimensions, stampSize, result);
            result.Pages = pageArray;
            result.IsBackground = this.OnBackground;
            // Converts the percentage to the 0-1 range Aspose expects: 150 becomes 1.0, -5 becomes
            // 0, and 40 becomes 0.4.
            result.Opacity = (float)((this.Opacity < 0) ? 0 : (this.Opacity > 100) ? 100 : this.Opacity) / 100f;
            return result;
        }

        private StampSize BindTextToStamp(string stampText, Stamp stamp)
        {
            GetAsFormattedText(stampText, out var formattedText, out var width, out var height);

            stamp.BindLogo(formattedText);

            return new StampSize { Height = height, Width = width };
        }

        private void GetAsFormattedText(string stampText, out FormattedText formattedText, out float width, out float height)
        {
            // If we have multiple lines take the widest line and the full height 
            FontStyle fontStyle = FontStyle.Unknown;
            // Only CRLF separates lines; a lone LF stays inside a line.
            var lines = stampText.Split(new[] { "\r\n" }, StringSplitOptions.None);

            width = 0f;
            height = 0f;

            // The three PDF core fonts use the FontStyle overload. Any other name is passed to
            // FormattedText as a font name.
            if (this.TryGetPdfCoreFont(this.FontName, out fontStyle))
            {
                formattedText =
                    new FormattedText(lines[0], this.FontColor, Color.Transparent, fontStyle, EncodingType.Ansi,
                        this.Embed, FontSize);

                width = formattedText.TextWidth;
                height = formattedText.TextHeight;

                for (int currentLine = 1; currentLine < lines.Count(); currentLine++)
                {
                    var currentText = new FormattedText(lines[currentLine], this.FontColor, Color.Transparent, fontStyle, EncodingType.Ansi,
                        this.Embed, FontSize);

                    if (currentText.TextWidth > width)
                        width = currentText.TextWidth;

                    height += currentText.TextHeight;
                }
            }
            else
            {
                formattedText =
                    new FormattedText(lines[0], this.FontColor, Color.Transparent, this.FontName, EncodingType.Ansi,
                        this.Embed, FontSize);

                width = formattedText.TextWidth;
                height = formattedText.TextHeight;

                for (int currentLine = 1; currentLine < lines.Count(); currentLine++)
                {
                    var currentText = new FormattedText(lines[currentLine], this.FontColor, Color.Transparent, this.FontName, EncodingType.Ansi,
                        this.Embed, FontSize);

                    if (currentText.TextWidth > width)
                        width = currentText.TextWidth;

                    height += currentText.TextHeight;
                }
            }

            // Measuring used separate objects; here the lines after the first are appended to the
            // text actually bound to the stamp.
            for (int currentLine = 1; currentLine < lines.Count(); currentLine++)
            {
                formattedText.AddNewLineText(lines[currentLine]);
            }
        }

        private StampSize BindImageToStamp(Stamp stamp)
        {
            // The extension is compared in lower case, so "LOGO.PNG" passes. An unlisted extension
            // throws with the UnsupportedFileType message.
            var extension = Path.GetExtension(this.ImagePath).TrimStart('.').ToLower();
            if (ImageDocuments.Contains(extension))
            {
                // The image is opened only to read its pixel size and resolution, and is disposed
                // afterwards. The stamp binds the file by path.
                using (var image = System.Drawing.Image.FromFile(this.ImagePath))
                {
                    stamp.BindImage(this.ImagePath);

                    float width;
                    float height;
                    this.CalculateImagePrintSize(image, out width, out height);
                    stamp.SetImageSize(width, height);

                    return new StampSize { Height = height, Width = width };
                }
            }
            throw new Exception(string.Format(TextResources.UnsupportedFileType, extension));
        }

        private void CalculateImagePrintSize(System.Drawing.Image image, out float width, out float height)
        {
            // Mono reports 0 dpi for an image that stores no resolution, where Windows reports 96.
            float hres = image.HorizontalResolution > 0 ? image.HorizontalResolution : 96;
            float vres = image.VerticalResolution > 0 ? image.VerticalResolution : 96;
            // An explicit size wins. If only one is set, the other keeps the aspect ratio:
            // PrintWidth 200 on a 400x100 image gives height 50. With neither set, pixels convert
            // at 72 points per inch: 300 pixels at 150 dpi give 144 points.
            if (this.PrintWidth > 0)
                width = this.PrintWidth;
            else if (this.PrintHeight > 0)
                width = (this.PrintHeight / image.Height) * image.Width;
            else
                width = (image.Width * 72) / hres;

            if (this.PrintHeight > 0)
                height = this.PrintHeight;
            else if (this.PrintWidth > 0)
                height = (this.PrintWidth / image.Width) * image.Height;
            else
                height = (image.Height * 72) / vres;
        }

        private void ApplyOriginToStamp(MFStamps.PageRangeDimensions dimensions, StampSize stampSize, Stamp stamp)
        {
            var stampOriginX = GetXOriginForStamp(dimensions, stampSize);
            var stampOriginY = GetYOriginForStamp(dimensions, stampSize);
            stamp.SetOrigin(stampOriginX, stampOriginY);
        }

        private float GetXOriginForStamp(MFStamps.PageRangeDimensions dimensions, StampSize stampSize)
        {
            // With rotation, the width of the rotated box is W·cos(a) + H·sin(a), since sin(90-a)
            // equals cos(a). The angle is folded into 0-90 first, so -200 and 135 become 20 and
            // 45. Example: W 100, H 20 at 30 degrees gives about 86.6 + 10 = 96.6.
            double stampRotatedWidth = stampSize.Width;

            // Calculate rotated width, if needed, in order to place stamp correctly
            if (this.Rotation != 0)
            {
                // Normalize the angle to 0 <= alpha <= 90
                double alpha = Math.Abs(this.Rotation) % 180;
                if (alpha > 90)
                {
                    alpha = 180 - alpha;
                }
                double rotationAngle = ((90 - alpha) / 180) * Math.PI;
                double angle = (Math.Abs(alpha) / 180) * Math.PI;

                stampRotatedWidth = Math.Sin(rotationAngle) * stampSize.Width + Math.Sin(angle) * stampSize.Height;
            }

            //Calculate X
            var stampOriginX = 0f;
            switch (this.XAnchor)
            {
                case HorizonalAnchor.Left:
                    stampOriginX = this.X;
                    break;
                case HorizonalAnchor.Center:
                    // Centres the rotated box, then shifts it by X. Example: page width 612, X 0
                    // and box width 100 give 256.
                    stampOriginX = (float)(dimensions.Width / 2);
                    stampOriginX += this.X;
                    stampOriginX -= (float)(stampRotatedWidth / 2);
                    break;
                case HorizonalAnchor.Right:
                    // Right-aligns the box X points in from the right edge: 612 - 10 - 100 gives
                    // 502.
                    stampOriginX = (float)(dimensions.Width - this.X);
                    stampOriginX -= (float)stampRotatedWidth;
                    break;
                default:
                    throw new ArgumentException("Unspecified horizonal anchor.");
            }

            return stampOriginX;
        }

        private float GetYOriginForStamp(MFStamps.PageRangeDimensions dimensions, StampSize stampSize)
        {
            // Same folding as the width, with the roles of width and height swapped.
            double stampRotatedHeight = stampSize.Height;
            // Calculate rotated height, if needed, in order to place stamp correctly
            if (this.Rotation != 0)
            {
                // Normalize the angle to 0 <= alpha <= 90
                double alpha = Math.Abs(this.Rotation) % 180;
                if (alpha > 90)
                {
                    alpha = 180 - alpha;
                }
                double rotationAngle = ((90 - alpha) / 180) * Math.PI;
                double angle = (Math.Abs(alpha) / 180) * Math.PI;

                stampRotatedHeight = Math.Sin(rotationAngle) * stampSize.Height + Math.Sin(angle) * stampSize.Width;
            }

            // Calculate Y
            var stampOriginY = 0f;
            switch (this.YAnchor)
            {
                case VerticalAnchor.Top:
                    // Origin Y counts up from the bottom, so a top anchor subtracts both the
                    // offset and the box height: 792 - 20 - 24 gives 748.
                    stampOriginY = (float)(dimensions.Height - this.Y);
                    stampOriginY -= (float)stampRotatedHeight;
                    break;
                case VerticalAnchor.Center:
                    stampOriginY = (float)(dimensions.Height / 2);
                    stampOriginY += this.Y;
                    stampOriginY -= (float)(stampRotatedHeight / 2);
                    break;
                case VerticalAnchor.Bottom:
                    // Bottom anchoring uses Y as the distance up from the bottom edge, unchanged.
                    stampOriginY = this.Y;
                    break;
                default:
                    throw new ArgumentException("Unspecified vertical anchor.");
            }
            return stampOriginY;
        }


        private static int[] ParsePagesString(string pages, List<MFStamps.PageRangeDimensions> pageRangeDimensions)
        {
            // Enumerable.Range takes a start and a count. With the first range at page 1, the
            // count of LastPage yields pages 1 through the last page.
            if (String.IsNullOrEmpty(pages) || pages.Trim().Equals("all", StringComparison.InvariantCultureIgnoreCase))
                return Enumerable.Range(pageRangeDimensions.First().FirstPage, pageRangeDimensions.Last().LastPage).ToArray();

            var pageList = new List<int>();
            var segments = pages.Split(',');
            foreach (var segment in segments)
            {
                try
                {
                    if (segment.Contains("-"))
                    {
                        Console.WriteLine();
                        // "3-5" yields 3, 4 and 5; duplicates across segments are kept. A reversed
                        // range such as "5-3" gives a negative count, which Enumerable.Range
                        // rejects with an ArgumentOutOfRangeException that is not wrapped.
                        var range = segment.Split('-').Select(i => Convert.ToInt32(i)).ToArray();
                        var rangeSequence = Enumerable.Range(range[0], range[1] - range[0] + 1);
                        pageList.AddRange(rangeSequence);
                    }
                    else
                    {
                        pageList.Add(Convert.ToInt32(segment));
                    }
                }
                catch (InvalidCastException e)
                {
                    // Conversion errors are rethrown as InvalidCastException naming the failing
                    // segment and the whole string.
                    throw new InvalidCastException($"Failed to parse page definition string.\nValue '{segment}' in '{pages}'", e);
                }
                catch (FormatException e)
                {
                    throw new InvalidCastException($"Failed to parse page definition string.\nValue '{segment}' in '{pages}'", e);
                }
            }
            return pageList.ToArray();
        }

        private bool TryGetPdfCoreFont(string fontName, out FontStyle coreFont)
        {
            // Matches ignore case and outer whitespace; "Times Roman" is accepted with or without
            // the space.
            switch (fontName.Trim().ToLowerInvariant())
            {
                case "courier":
                    coreFont = FontStyle.Courier;
                    return true;
                case "times roman":
                case "timesroman":
                    coreFont = FontStyle.TimesRoman;
                    return true;
                case "helvetica":
                    coreFont = FontStyle.Helvetica;
                    return true;
                default:
                    coreFont = FontStyle.Unknown;
                    return false;
            }
        }

        /// <summary>
        /// Printed size in points, before rotation.
        /// </summary>
        private struct StampSize
        {
            public float Height;
            public float Width;
        }
    }
}
