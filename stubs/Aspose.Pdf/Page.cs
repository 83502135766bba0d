// Stand-in for Aspose.Pdf's pages, page sizes and image paragraphs, over PDFsharp 6.2.4: the members 011 calls.
using System.Collections;
using System.Collections.Generic;
using System.Drawing.Imaging;
using System.IO;
using Aspose.Pdf.Annotations;
using Aspose.Pdf.Text;
using PdfSharp.Drawing;
using PdfPage = PdfSharp.Pdf.PdfPage;

namespace Aspose.Pdf
{
    /// <summary>
    /// Pages numbered from 1.
    /// </summary>
    public class PageCollection : IEnumerable<Page>
    {
        readonly Document _doc;
        readonly List<Page> _pages = new List<Page>();

        internal PageCollection(Document doc)
        {
            _doc = doc;
        }

        public int Count
        {
            get { return _doc.Pdf.PageCount; }
        }

        public Page this[int index]
        {
            get
            {
                if (index < 1 || index > Count)
                    throw new System.IndexOutOfRangeException("Page " + index + " does not exist; the document has " + Count + " pages.");
                return List[index - 1];
            }
        }

        /// <summary>
        /// Adds an A4 page.
        /// </summary>
        public Page Add()
        {
            _doc.Pdf.AddPage();
            return List[Count - 1];
        }

        internal Page Insert(int number, double width, double height)
        {
            var pdfPage = _doc.Pdf.InsertPage(number - 1);
            pdfPage.Width = XUnit.FromPoint(width);
            pdfPage.Height = XUnit.FromPoint(height);
            var page = new Page(_doc, number);
            _pages.Insert(number - 1, page);
            for (int i = number; i < _pages.Count; i++)
                _pages[i].Number = i + 1;
            return page;
        }

        List<Page> List
        {
            get
            {
                while (_pages.Count < Count)
                    _pages.Add(new Page(_doc, _pages.Count + 1));
                return _pages;
            }
        }

        public IEnumerator<Page> GetEnumerator()
        {
            return List.GetEnumerator();
        }

        IEnumerator IEnumerable.GetEnumerator()
        {
            return GetEnumerator();
        }
    }

    public class Page
    {
        readonly Document _doc;

        internal Page(Document doc, int number)
        {
            _doc = doc;
            Number = number;
            PageInfo = new PageInfo(this);
            Paragraphs = new Paragraphs();
        }

        public int Number { get; internal set; }

        internal Document Document
        {
            get { return _doc; }
        }

        internal PdfPage PdfPage
        {
            get { return _doc.Pdf.Pages[Number - 1]; }
        }

        public Rectangle Rect
        {
            get
            {
                var box = PdfPage.MediaBox;
                return new Rectangle(box.X1, box.Y1, box.X2, box.Y2);
            }
        }

        /// <summary>
        /// The media box, its sides swapped when the page is turned by 90 or 270 degrees.
        /// </summary>
        public Rectangle GetPageRect(bool considerRotation)
        {
            var rect = Rect;
            if (considerRotation && (PdfPage.Rotate % 180 + 180) % 180 == 90)
                return new Rectangle(rect.LLX, rect.LLY, rect.LLX + rect.Height, rect.LLY + rect.Width);
            return rect;
        }

        public PageInfo PageInfo { get; private set; }

        public Paragraphs Paragraphs { get; private set; }

        /// <summary>
        /// This stub only enumerates the page's annotations, unlike Aspose.Pdf's Page.Annotations,
        /// which is a collection that can also be indexed and can add and delete annotations.
        /// </summary>
        public IEnumerable<Annotation> Annotations
        {
            get
            {
                foreach (var annotation in PdfPage.Annotations)
                    yield return Annotation.From((PdfSharp.Pdf.Annotations.PdfAnnotation)annotation);
            }
        }

        public void Accept(TextAbsorber absorber)
        {
            absorber.Visit(this);
        }

        public void Accept(TextFragmentAbsorber absorber)
        {
            absorber.Visit(this);
        }

        /// <summary>
        /// Draws the images added as paragraphs, from the top-left margin, each no larger than the
        /// space within the margins; a further frame of a multi-page image gets a new page after this
        /// one, of the frame's size and this page's margins.
        /// </summary>
        internal void RenderParagraphs()
        {
            var page = this;
            foreach (var image in Paragraphs.Images)
            {
                var frames = ImageFrames.Read(image.File);
                for (int i = 0; i < frames.Count; i++)
                {
                    if (i > 0)
                        page = _doc.Pages.Insert(page.Number + 1, frames[i].Width + PageInfo.Margin.Left + PageInfo.Margin.Right,
                            frames[i].Height + PageInfo.Margin.Top + PageInfo.Margin.Bottom);
                    using (var gfx = XGraphics.FromPdfPage(page.PdfPage))
                    using (var ximage = XImage.FromStream(new MemoryStream(frames[i].Png)))
                    {
                        var width = page.PdfPage.Width.Point - PageInfo.Margin.Left - PageInfo.Margin.Right;
                        var height = page.PdfPage.Height.Point - PageInfo.Margin.Top - PageInfo.Margin.Bottom;
                        var scale = System.Math.Min(1, System.Math.Min(width / frames[i].Width, height / frames[i].Height));
                        gfx.DrawImage(ximage, PageInfo.Margin.Left, PageInfo.Margin.Top, frames[i].Width * scale, frames[i].Height * scale);
                    }
                }
            }
            Paragraphs.Images.Clear();
        }
    }

    public class Rectangle
    {
        public Rectangle(double llx, double lly, double urx, double ury)
        {
            LLX = llx;
            LLY = lly;
            URX = urx;
            URY = ury;
        }

        public double LLX { get; private set; }
        public double LLY { get; private set; }
        public double URX { get; private set; }
        public double URY { get; private set; }

        public double Width
        {
            get { return URX - LLX; }
        }

        public double Height
        {
            get { return URY - LLY; }
        }
    }

    public class PageInfo
    {
        readonly Page _page;

        internal PageInfo(Page page)
        {
            _page = page;
            Margin = new MarginInfo();
        }

        public MarginInfo Margin { get; private set; }

        public double Width
        {
            get { return _page.PdfPage.Width.Point; }
            set { _page.PdfPage.Width = XUnit.FromPoint(value); }
        }

        public double Height
        {
            get { return _page.PdfPage.Height.Point; }
            set { _page.PdfPage.Height = XUnit.FromPoint(value); }
        }
    }

    public class MarginInfo
    {
        public double Left { get; set; }
        public double Right { get; set; }
        public double Top { get; set; }
        public double Bottom { get; set; }
    }

    public abstract class BaseParagraph
    {
    }

    public class Image : BaseParagraph
    {
        /// <summary>
        /// Path of the image file, read when the document is saved.
        /// </summary>
        public string File { get; set; }
    }

    public class Paragraphs
    {
        internal readonly List<Image> Images = new List<Image>();

        public void Add(BaseParagraph paragraph)
        {
            // Any paragraph other than an Image fails here with an InvalidCastException, unlike
            // Aspose.Pdf, which accepts text, tables and other paragraph kinds in Paragraphs.Add.
            Images.Add((Image)paragraph);
        }
    }

    /// <summary>
    /// The frames of an image file as PNG, with their size in points; a resolution of 0 (Mono's
    /// System.Drawing gives it for a BMP or a JPEG that stores none) counts as 96 dpi.
    /// </summary>
    internal class ImageFrames
    {
        internal byte[] Png;
        internal double Width;
        internal double Height;

        internal static List<ImageFrames> Read(string path)
        {
            var frames = new List<ImageFrames>();
            using (var image = System.Drawing.Image.FromFile(path))
            {
                var dimension = new FrameDimension(image.FrameDimensionsList[0]);
                var count = image.GetFrameCount(dimension);
                for (int i = 0; i < count; i++)
                {
                    image.SelectActiveFrame(dimension, i);
                    using (var ms = new MemoryStream())
                    {
                        image.Save(ms, ImageFormat.Png);
                        frames.Add(new ImageFrames
                        {
                            Png = ms.ToArray(),
                            Width = image.Width * 72.0 / (image.HorizontalResolution == 0 ? 96 : image.HorizontalResolution),
                            Height = image.Height * 72.0 / (image.VerticalResolution == 0 ? 96 : image.VerticalResolution)
                        });
                    }
                }
            }
            return frames;
        }
    }
}
