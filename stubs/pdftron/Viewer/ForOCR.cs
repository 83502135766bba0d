// Stand-in for the PDF engine's members that only 006_TrainableOCR calls (the engine is not to be had
// here), over the same PDFsharp model as the rest of stubs/pdftron: page creation, crop boxes, the
// annotation list of a page, square annotations, rectangle intersection, view preferences, and the
// image placing that turns a picture into a PDF page.
using System;
using System.Drawing;
using System.Drawing.Imaging;
using System.IO;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Advanced;
using pdftron.SDF;

namespace pdftron.PDF
{
    public partial class PDFDoc
    {
        /// <summary>The engine locks a document against other threads; the stand-in is used from one thread.</summary>
        public void Lock() { }

        public void Unlock() { }

        /// <summary>A page's boxes or annotations changed: renders take the document as it now stands.</summary>
        internal void PageChanged() => PagesChanged();

        /// <summary>A new page of the given media box, not yet in the page sequence (PagePushBack adds it).</summary>
        public Page PageCreate(Rect media_box)
        {
            var page = new Page(new PdfPage(Document), this);
            Obj box = page.GetSDFObj().PutArray("MediaBox");
            box.PushBackNumber(media_box.x1); box.PushBackNumber(media_box.y1); box.PushBackNumber(media_box.x2); box.PushBackNumber(media_box.y2);
            return page;
        }

        public unsafe PDFDocViewPrefs GetViewPrefs() => new PDFDocViewPrefs(Document.Internals.Catalog, this);
    }

    public partial class PDFDocViewPrefs
    {
        internal unsafe PDFDocViewPrefs(PdfDictionary catalog, object keep_alive)
        {
            mp_imp = Handles.Of<nortezo.PDF.PDFDocViewPrefs>(catalog);
            mp_keep_alive = keep_alive;
        }

        /// <summary>Writes the catalog's /PageMode (UseNone, UseThumbs, UseOutlines, ...).</summary>
        public unsafe void SetPageMode(PageMode mode)
        {
            string[] names = { "UseNone", "UseThumbs", "UseOutlines", "FullScreen", "UseOC", "UseAttachments" };
            var catalog = (PdfDictionary)Handles.Get(mp_imp);
            catalog.Elements.SetName("/PageMode", "/" + names[(int)mode]);
        }
    }

    public partial class Page
    {
        public void SetCropBox(Rect box)
        {
            Obj a = GetSDFObj().PutArray("CropBox");
            a.PushBackNumber(box.x1); a.PushBackNumber(box.y1); a.PushBackNumber(box.x2); a.PushBackNumber(box.y2);
            Doc.PageChanged();
        }

        public Obj GetAnnots() => GetSDFObj().FindObj("Annots");

        PdfArray AnnotArray(bool create)
        {
            PdfItem item = PdfPage.Elements["/Annots"];
            var array = Obj.Resolve(item, Doc) as PdfArray;
            if (array == null && create)
            {
                array = new PdfArray(Doc.Document);
                PdfPage.Elements["/Annots"] = array;
            }
            return array;
        }

        public void AnnotRemove(int index)
        {
            AnnotArray(false).Elements.RemoveAt(index);
            Doc.PageChanged();
        }

        public void AnnotRemove(Annot annot)
        {
            PdfArray array = AnnotArray(false);
            PdfItem target = annot.GetSDFObj()?.Item;
            if (array == null || target == null) return;
            for (int i = array.Elements.Count - 1; i >= 0; i--)
                if (ReferenceEquals(Obj.Resolve(array.Elements[i], Doc), target)) array.Elements.RemoveAt(i);
            Doc.PageChanged();
        }

        /// <summary>Puts the annotation first in the page's list (drawn under the others).</summary>
        public void AnnotPushFront(Annot annot) => AnnotArray(true).Elements.Insert(0, Attach(annot));

        public void AnnotPushBack(Annot annot) => AnnotArray(true).Elements.Add(Attach(annot));

        /// <summary>The annotation as an indirect object of this page's document, pointing back at the page.</summary>
        PdfItem Attach(Annot annot)
        {
            var dict = (PdfDictionary)annot.GetSDFObj().Item;
            if (dict.Reference == null) Doc.Document.Internals.AddObject(dict);
            dict.Elements["/P"] = PdfPage.Reference ?? (PdfItem)PdfPage;
            Doc.PageChanged();
            return dict.Reference;
        }
    }

    public partial class Annot
    {
        public class BorderStyle
        {
            public enum Style { e_solid, e_dashed, e_beveled, e_inset, e_underline }

            internal readonly Style Kind;
            internal readonly double Width;

            public BorderStyle(Style s, double b_width) { Kind = s; Width = b_width; }
        }

        static readonly Type[] MarkupTypes =
        {
            Type.e_Text, Type.e_FreeText, Type.e_Line, Type.e_Square, Type.e_Circle, Type.e_Polygon, Type.e_Polyline,
            Type.e_Highlight, Type.e_Underline, Type.e_Squiggly, Type.e_StrikeOut, Type.e_Stamp, Type.e_Caret,
            Type.e_Ink, Type.e_FileAttachment, Type.e_Sound, Type.e_Redact
        };

        public bool IsMarkup() => Array.IndexOf(MarkupTypes, GetType()) >= 0;

        /// <summary>The page the annotation's /P names, found among its document's pages.</summary>
        public Page GetPage()
        {
            var doc = mp_keep_alive as PDFDoc;
            PdfItem p = GetSDFObj()?.Item is PdfDictionary d ? d.Elements["/P"] : null;
            if (doc == null || p == null) return null;
            PdfItem target = Obj.Resolve(p, doc);
            foreach (PdfPage page in doc.Document.Pages)
                if (ReferenceEquals(page, target) || (page.Reference != null && ReferenceEquals(page.Reference, p)))
                    return new Page(page, doc);
            return null;
        }

        public void SetBorderStyle(BorderStyle bs)
        {
            string[] styles = { "S", "D", "B", "I", "U" };
            Obj b = GetSDFObj().PutDict("BS");
            b.PutName("S", styles[(int)bs.Kind]);
            b.PutNumber("W", bs.Width);
        }
    }

    public partial class Rect
    {
        /// <summary>Sets this rectangle to the overlap of the two; false (and unchanged) when they do not overlap.</summary>
        public bool IntersectRect(Rect rect1, Rect rect2)
        {
            double l = Math.Max(Math.Min(rect1.x1, rect1.x2), Math.Min(rect2.x1, rect2.x2));
            double b = Math.Max(Math.Min(rect1.y1, rect1.y2), Math.Min(rect2.y1, rect2.y2));
            double r = Math.Min(Math.Max(rect1.x1, rect1.x2), Math.Max(rect2.x1, rect2.x2));
            double t = Math.Min(Math.Max(rect1.y1, rect1.y2), Math.Max(rect2.y1, rect2.y2));
            if (l >= r || b >= t) return false;
            Set(l, b, r, t);
            return true;
        }

        public void Get(ref double out_x1, ref double out_y1, ref double out_x2, ref double out_y2)
        {
            out_x1 = x1; out_y1 = y1; out_x2 = x2; out_y2 = y2;
        }
    }

    /// <summary>An image for placing on pages: the picture as the document will hold it.</summary>
    public class Image
    {
        internal readonly byte[] Png;

        private Image(Bitmap bitmap)
        {
            using (var ms = new MemoryStream())
            {
                bitmap.Save(ms, ImageFormat.Png);
                Png = ms.ToArray();
            }
        }

        /// <summary>The encoder hints (JPEG quality and the like) are the engine's; the stand-in keeps the picture lossless.</summary>
        public static Image Create(SDFDoc doc, Bitmap bmp, Obj encoder_hints) => new Image(bmp);

        public static Image Create(PDFDoc doc, Bitmap bmp, Obj encoder_hints) => new Image(bmp);
    }

    /// <summary>A content element: here an image placed in a rectangle of page space.</summary>
    public class Element
    {
        internal Image Image;
        internal double X, Y, Width, Height;
    }

    public class ElementBuilder : IDisposable
    {
        /// <summary>The image placed with its lower left corner at (x, y), scaled to width x height points.</summary>
        public Element CreateImage(Image img, double x, double y, double hscale, double vscale) =>
            new Element { Image = img, X = x, Y = y, Width = hscale, Height = vscale };

        public void Dispose() { }
    }

    /// <summary>Writes elements into a page's content.</summary>
    public class ElementWriter : IDisposable
    {
        private XGraphics graphics;
        private PdfPage page;

        public void Begin(Page page)
        {
            this.page = page.PdfPage;
            graphics = XGraphics.FromPdfPage(this.page, XGraphicsPdfPageOptions.Append);
        }

        public void WritePlacedElement(Element element)
        {
            // XGraphics measures from the top of the page as it sizes it; page space measures from the bottom.
            double top = graphics.PageSize.Height - (element.Y + element.Height);
            using (var ms = new MemoryStream(element.Image.Png))
            using (XImage image = XImage.FromStream(ms))
                graphics.DrawImage(image, element.X, top, element.Width, element.Height);
        }

        public void End()
        {
            graphics?.Dispose();
            graphics = null;
        }

        public void Dispose() => End();
    }
}

namespace pdftron.PDF.Annots
{
    public partial class Square
    {
        public Square(Obj d) : base(d) { }

        /// <summary>A new square annotation of the document, not yet on a page (AnnotPushFront/Back puts it there).</summary>
        public static Square Create(PDFDoc doc, Rect pos)
        {
            var dict = new PdfDictionary(doc.Document);
            dict.Elements.SetName("/Type", "/Annot");
            dict.Elements.SetName("/Subtype", "/Square");
            dict.Elements["/C"] = new PdfArray(doc.Document, new PdfReal(1), new PdfReal(0), new PdfReal(0));
            var square = new Square(Obj.Wrap(dict, doc));
            square.SetRect(pos);
            return square;
        }

        /// <summary>The inner rectangle of the frame, kept as the annotation's rectangle differences (/RD).</summary>
        public void SetContentRect(Rect cr)
        {
            Rect r = GetRect();
            Obj rd = GetSDFObj().PutArray("RD");
            rd.PushBackNumber(cr.x1 - r.x1); rd.PushBackNumber(cr.y1 - r.y1); rd.PushBackNumber(r.x2 - cr.x2); rd.PushBackNumber(r.y2 - cr.y2);
        }
    }
}

namespace pdftron.SDF
{
    public partial class ObjSet
    {
        public Obj CreateNumber(double value) => Add(new PdfReal(value));
    }

    public partial class Obj
    {
        public void PushBack(Obj obj) => Arr.Elements.Add(obj.Item);
    }
}
