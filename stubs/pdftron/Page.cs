// Stand-in for the engine's page layer: Page, Rect, Matrix2D, Annot, Action and Destination over
// PDFsharp 6.2.4's page dictionaries. A Page's native pointer is a handle to the PdfPage.
using System;
using System.Runtime.InteropServices;
using PdfSharp.Pdf;
using pdftron.Common;
using pdftron.SDF;

namespace pdftron.PDF
{
    public partial class Page
    {
        internal unsafe Page(PdfPage page, PDFDoc doc) : this(Handles.Of<nortezo.SDF.Obj>(page), doc) { }

        internal unsafe PdfPage PdfPage => Handles.Get(mp_imp) as PdfPage;

        internal PDFDoc Doc => mp_keep_alive as PDFDoc;

        public unsafe Obj GetSDFObj() => mp_imp == null ? null : new Obj(mp_imp, mp_keep_alive);

        [return: MarshalAs(UnmanagedType.U1)]
        public bool IsValid() => PdfPage != null;

        /// <summary>The page number (1-based), 0 when the page is not in its document.</summary>
        public int GetIndex()
        {
            PdfPages pages = Doc?.Document?.Pages;
            if (pages == null) return 0;
            for (int i = 0; i < pages.Count; i++)
                if (ReferenceEquals(pages[i], PdfPage)) return i + 1;
            return 0;
        }

        public Rect GetMediaBox() => GetBox(Box.e_media);

        public Rect GetCropBox() => GetBox(Box.e_crop);

        /// <summary>The box from the page dictionary; a missing box falls back to the crop box and that
        /// to the media box (Letter when even that is missing).</summary>
        public Rect GetBox(Box type)
        {
            string[] keys = { "MediaBox", "CropBox", "BleedBox", "TrimBox", "ArtBox" };
            if (PdfPage.Elements["/" + keys[(int)type]] is PdfRectangle pr)
            {
                var rr = new Rect(pr.X1, pr.Y1, pr.X2, pr.Y2); rr.Normalize(); return rr;
            }
            Obj box = GetSDFObj().FindObj(keys[(int)type]);
            if (box != null && box.IsArray() && box.Size() >= 4)
            {
                var r = new Rect(box.GetAt(0).GetNumber(), box.GetAt(1).GetNumber(), box.GetAt(2).GetNumber(), box.GetAt(3).GetNumber());
                r.Normalize();
                return r;
            }
            if (type == Box.e_media) return new Rect(0, 0, 612, 792);
            return GetBox(type == Box.e_crop ? Box.e_media : Box.e_crop);
        }

        public double GetPageWidth(Box box_type = Box.e_crop) => IsTurned() ? GetBox(box_type).Height() : GetBox(box_type).Width();

        public double GetPageHeight(Box box_type = Box.e_crop) => IsTurned() ? GetBox(box_type).Width() : GetBox(box_type).Height();

        bool IsTurned() => GetRotation() == Rotate.e_90 || GetRotation() == Rotate.e_270;

        public Rotate GetRotation()
        {
            Obj r = GetSDFObj().FindObj("Rotate");
            int degrees = r != null && r.IsNumber() ? (int)r.GetNumber() : 0;
            return (Rotate)((degrees % 360 + 360) % 360 / 90);
        }

        public void SetRotation(Rotate angle) { GetSDFObj().PutNumber("Rotate", (int)angle * 90); Doc.PageChanged(); }

        public double GetUserUnitSize()
        {
            Obj u = GetSDFObj().FindObj("UserUnit");
            return u != null && u.IsNumber() ? u.GetNumber() : 1.0;
        }

        /// <summary>
        /// Page space to a view space (points) whose origin is the box's top-left corner (bottom-left
        /// without flip_y), turned clockwise by angle.
        /// </summary>
        public Matrix2D GetDefaultMatrix(bool flip_y = false, Box box_type = Box.e_crop, Rotate angle = Rotate.e_0)
        {
            // Only the angle argument turns the result here, and the page's own /Rotate and
            // /UserUnit are not read, whereas the engine's GetDefaultMatrix also takes the page's
            // rotation and user unit into account.
            Rect box = GetBox(box_type);
            double w = box.Width(), h = box.Height();
            var place = flip_y ? new Matrix2D(1, 0, 0, -1, -box.x1, box.y2) : new Matrix2D(1, 0, 0, 1, -box.x1, -box.y1);
            Matrix2D turn;
            switch (angle)
            {
                case Rotate.e_90: turn = new Matrix2D(0, 1, -1, 0, h, 0); break;
                case Rotate.e_180: turn = new Matrix2D(-1, 0, 0, -1, w, h); break;
                case Rotate.e_270: turn = new Matrix2D(0, -1, 1, 0, 0, w); break;
                default: turn = new Matrix2D(); break;
            }
            return turn * place;
        }

        Obj Annots() => GetSDFObj().FindObj("Annots");

        public int GetNumAnnots()
        {
            Obj a = Annots();
            return a != null && a.IsArray() ? a.Size() : 0;
        }

        public Annot GetAnnot(int index) => new Annot(Annots().GetAt(index));
    }

    public partial class Rect
    {
        public Rect(double x1, double y1, double x2, double y2) : this() { Set(x1, y1, x2, y2); }

        public unsafe double y1 { get { return mp_imp->y1; } set { mp_imp->y1 = value; } }
        public unsafe double x2 { get { return mp_imp->x2; } set { mp_imp->x2 = value; } }
        public unsafe double y2 { get { return mp_imp->y2; } set { mp_imp->y2 = value; } }

        public void Set(double x1, double y1, double x2, double y2)
        {
            this.x1 = x1; this.y1 = y1; this.x2 = x2; this.y2 = y2;
        }

        public double Width() => x2 - x1;

        public double Height() => y2 - y1;

        /// <summary>Orders the corners so that x1 &lt;= x2 and y1 &lt;= y2.</summary>
        public void Normalize() => Set(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2), Math.Max(y1, y2));

        public void Inflate(double amount) => Inflate(amount, amount);

        public void Inflate(double x, double y)
        {
            Normalize();
            Set(x1 - x, y1 - y, x2 + x, y2 + y);
        }

        unsafe void Destroy()
        {
            nortezoHelpers.native_delete(mp_imp, 40UL);
            mp_imp = null;
        }
    }
}

namespace pdftron.Common
{
    public partial class Matrix2D
    {
        public unsafe Matrix2D(double a, double b, double c, double d, double h, double v)
        {
            var m = new nortezo.Common.Matrix2D { m_a = a, m_b = b, m_c = c, m_d = d, m_h = h, m_v = v };
            mp_mtx = (nortezo.Common.Matrix2D*)Module1.@new(48uL);
            *mp_mtx = m;
        }

        public Matrix2D() : this(1, 0, 0, 1, 0, 0) { }

        unsafe nortezo.Common.Matrix2D M => *mp_mtx;

        public unsafe double m_a { get => mp_mtx->m_a; set => mp_mtx->m_a = value; }
        public unsafe double m_b { get => mp_mtx->m_b; set => mp_mtx->m_b = value; }
        public unsafe double m_c { get => mp_mtx->m_c; set => mp_mtx->m_c = value; }
        public unsafe double m_d { get => mp_mtx->m_d; set => mp_mtx->m_d = value; }
        public unsafe double m_h { get => mp_mtx->m_h; set => mp_mtx->m_h = value; }
        public unsafe double m_v { get => mp_mtx->m_v; set => mp_mtx->m_v = value; }

        /// <summary>Transforms the point in place: x' = a x + c y + h, y' = b x + d y + v.</summary>
        public void Mult(ref double x, ref double y)
        {
            var m = M;
            double nx = m.m_a * x + m.m_c * y + m.m_h;
            y = m.m_b * x + m.m_d * y + m.m_v;
            x = nx;
        }

        /// <summary>The matrix that applies r first, then l.</summary>
        public static Matrix2D operator *(Matrix2D l, Matrix2D r)
        {
            var a = l.M;
            var b = r.M;
            return new Matrix2D(
                a.m_a * b.m_a + a.m_c * b.m_b, a.m_b * b.m_a + a.m_d * b.m_b,
                a.m_a * b.m_c + a.m_c * b.m_d, a.m_b * b.m_c + a.m_d * b.m_d,
                a.m_a * b.m_h + a.m_c * b.m_v + a.m_h, a.m_b * b.m_h + a.m_d * b.m_v + a.m_v);
        }

        unsafe void quc()
        {
            Module1.delete(mp_mtx, 48uL);
            mp_mtx = null;
        }
    }
}
