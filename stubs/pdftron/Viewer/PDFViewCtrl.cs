// Stand-in for the PDF engine's WinForms viewer control (the engine is not to be had here): shows the
// current page as PDFDraw renders it, with zoom, fit modes, page navigation, coordinate conversion both
// ways and the pan / zoom-to-area / custom (rubber band) tools that 006_TrainableOCR uses.
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using pdftron.PDF.Annots;

namespace pdftron.PDF
{
    public class PDFViewCtrl : UserControl
    {
        /// <summary>The tools; the two names the code gives one tool share its value.</summary>
        public enum ToolMode
        {
            e_pan = 0,
            e_zoom_in = 1,
            e_custom = 2,
            Pan = e_pan,
            /// <summary>
            /// TextSelect and LinkEdit share the zoom-in value here, so a drag in either mode zooms
            /// to the dragged area. The real viewer's text selection tool selects text instead.
            /// </summary>
            TextSelect = e_zoom_in,
            LinkEdit = e_zoom_in,
            AnnotationEdit = e_custom
        }

        public enum PageViewMode { e_fit_page, e_fit_width, e_fit_height, e_zoom }

        public enum PagePresentationMode { e_single_page, e_single_continuous, e_facing, e_facing_continuous }

        // Rendering is capped at this size (pixels, longer side); larger zooms scale the picture up.
        private const int MaxRenderSide = 4000;
        private const int Margin = 8;

        private PDFDoc doc;
        private int currentPage;
        private double zoom = 1;
        private bool fitting = true;
        private PageViewMode viewMode = PageViewMode.e_fit_page;
        private PagePresentationMode presentationMode = PagePresentationMode.e_single_page;
        private ToolMode toolMode = ToolMode.e_pan;
        private int splitPosition;
        private double scrollX, scrollY;

        private Bitmap rendered;
        private string renderedKey;

        private System.Drawing.Point dragStart;
        private System.Drawing.Point lastDrag;
        private bool dragging;
        private readonly List<Annot> band = new List<Annot>();

        public PDFViewCtrl()
        {
            SetStyle(ControlStyles.AllPaintingInWmPaint | ControlStyles.OptimizedDoubleBuffer | ControlStyles.ResizeRedraw | ControlStyles.Selectable, true);
        }

        #region Document and pages

        public void SetDoc(PDFDoc document)
        {
            doc = document;
            currentPage = doc != null && doc.GetPageCount() > 0 ? 1 : 0;
            scrollX = scrollY = 0;
            ClearRendered();
            ApplyViewMode();
        }

        public PDFDoc GetDoc() { return doc; }

        public void CloseDoc()
        {
            doc = null;
            currentPage = 0;
            band.Clear();
            ClearRendered();
            Invalidate();
        }

        public int GetPageCount() { return doc == null ? 0 : doc.GetPageCount(); }

        public int GetCurrentPage() { return currentPage; }

        public bool SetCurrentPage(int pageNum)
        {
            if (doc == null || pageNum < 1 || pageNum > doc.GetPageCount()) return false;
            if (pageNum != currentPage)
            {
                currentPage = pageNum;
                scrollX = scrollY = 0;
                if (fitting) ApplyViewMode();
                Invalidate();
            }
            return true;
        }

        public bool GotoFirstPage() { return SetCurrentPage(1); }
        public bool GotoLastPage() { return SetCurrentPage(GetPageCount()); }
        public bool GotoNextPage() { return SetCurrentPage(currentPage + 1); }
        public bool GotoPreviousPage() { return SetCurrentPage(currentPage - 1); }

        /// <summary>
        /// The mode is only stored and nothing here reads it, so the view always shows the current
        /// page alone. The real control lays out continuous and facing pages by this mode.
        /// </summary>
        public void SetPagePresentationMode(PagePresentationMode mode) { presentationMode = mode; }

        /// <summary>The width of a side panel; this viewer has none.</summary>
        public void SetSplitPosition(int position) { splitPosition = position; }

        #endregion

        #region Zoom and layout

        public double GetZoom() { return zoom; }

        public bool SetZoom(double newZoom)
        {
            if (newZoom <= 0 || double.IsNaN(newZoom) || double.IsInfinity(newZoom)) return false;
            zoom = newZoom;
            fitting = false;
            viewMode = PageViewMode.e_zoom;
            ClampScroll();
            Invalidate();
            return true;
        }

        /// <summary>Fits the current page to the window as the mode says; the fit is kept when the window is resized.</summary>
        public void SetPageViewMode(PageViewMode mode)
        {
            viewMode = mode;
            fitting = mode != PageViewMode.e_zoom;
            ApplyViewMode();
        }

        public void UpdatePageLayout()
        {
            ClampScroll();
            Invalidate();
        }

        public double GetViewHeight() { return ClientSize.Height; }

        /// <summary>
        /// Only the current page is measured, because it is the only page this stub lays out. In
        /// the real control's continuous modes the canvas spans the pages of the whole layout.
        /// </summary>
        public double GetCanvasHeight() { return PageSize().Height * zoom; }

        private double GetCanvasWidth() { return PageSize().Width * zoom; }

        private void ApplyViewMode()
        {
            SizeF page = PageSize();
            if (page.Width <= 0 || page.Height <= 0 || ClientSize.Width <= 2 * Margin || ClientSize.Height <= 2 * Margin) return;
            double w = (ClientSize.Width - 2 * Margin) / page.Width;
            double h = (ClientSize.Height - 2 * Margin) / page.Height;
            switch (viewMode)
            {
                case PageViewMode.e_fit_width: zoom = w; break;
                case PageViewMode.e_fit_height: zoom = h; break;
                case PageViewMode.e_fit_page: zoom = Math.Min(w, h); break;
            }
            ClampScroll();
            Invalidate();
        }

        protected override void OnResize(EventArgs e)
        {
            base.OnResize(e);
            if (fitting) ApplyViewMode();
            else ClampScroll();
        }

        #endregion

        #region Coordinates

        /// <summary>The size of the current page's crop box as shown, that is after its rotation.</summary>
        private SizeF PageSize()
        {
            Page page = CurrentPageObject();
            if (page == null) return SizeF.Empty;
            Rect crop = page.GetCropBox();
            bool turned = IsTurned(page.GetRotation());
            return turned ? new SizeF((float)crop.Height(), (float)crop.Width()) : new SizeF((float)crop.Width(), (float)crop.Height());
        }

        private static bool IsTurned(Page.Rotate rotation) { return rotation == Page.Rotate.e_90 || rotation == Page.Rotate.e_270; }

        private Page CurrentPageObject() { return doc == null || currentPage < 1 ? null : doc.GetPage(currentPage); }

        /// <summary>Where the page's top left corner is on the screen: centred when it fits, else scrolled.</summary>
        private PointF PageOrigin()
        {
            double w = GetCanvasWidth(), h = GetCanvasHeight();
            double x = w + 2 * Margin <= ClientSize.Width ? (ClientSize.Width - w) / 2 : Margin - scrollX;
            double y = h + 2 * Margin <= ClientSize.Height ? (ClientSize.Height - h) / 2 : Margin - scrollY;
            return new PointF((float)x, (float)y);
        }

        private void ClampScroll()
        {
            scrollX = Math.Max(0, Math.Min(scrollX, GetCanvasWidth() + 2 * Margin - ClientSize.Width));
            scrollY = Math.Max(0, Math.Min(scrollY, GetCanvasHeight() + 2 * Margin - ClientSize.Height));
        }

        /// <summary>Converts a point of the control's client area to the page's user space.</summary>
        public void ConvScreenPtToPagePt(ref double x, ref double y, int pageNum)
        {
            Page page = doc == null || pageNum < 1 ? null : doc.GetPage(pageNum);
            if (page == null) return;
            Rect crop = page.GetCropBox();
            double w = crop.Width(), h = crop.Height();
            // The origin is always the current page's on-screen corner. For any other pageNum the
            // point is mapped as if that page stood where the current page is shown, whereas the
            // real control uses that page's own place in its layout.
            PointF origin = PageOrigin();
            double rx = (x - origin.X) / zoom, ry = (y - origin.Y) / zoom;
            // (rx, ry) lies in the turned picture; (ix, iy) is the same point in the upright picture (y down).
            double ix, iy;
            switch (page.GetRotation())
            {
                case Page.Rotate.e_90: ix = ry; iy = h - rx; break;
                case Page.Rotate.e_180: ix = w - rx; iy = h - ry; break;
                case Page.Rotate.e_270: ix = w - ry; iy = rx; break;
                default: ix = rx; iy = ry; break;
            }
            x = crop.x1 + ix;
            y = crop.y1 + (h - iy);
        }

        /// <summary>Converts a point of the page's user space to the control's client area.</summary>
        public void ConvPagePtToScreenPt(ref double x, ref double y, int pageNum)
        {
            Page page = doc == null || pageNum < 1 ? null : doc.GetPage(pageNum);
            if (page == null) return;
            Rect crop = page.GetCropBox();
            double w = crop.Width(), h = crop.Height();
            double ix = x - crop.x1, iy = h - (y - crop.y1);
            double rx, ry;
            switch (page.GetRotation())
            {
                case Page.Rotate.e_90: rx = h - iy; ry = ix; break;
                case Page.Rotate.e_180: rx = w - ix; ry = h - iy; break;
                case Page.Rotate.e_270: rx = iy; ry = w - ix; break;
                default: rx = ix; ry = iy; break;
            }
            PointF origin = PageOrigin();
            x = origin.X + rx * zoom;
            y = origin.Y + ry * zoom;
        }

        #endregion

        #region Updates and painting

        /// <summary>Redraws the view (the page's picture is rendered again when its rotation or crop box changed).</summary>
        public new void Update()
        {
            Invalidate();
        }

        public void Update(Rect updateRect)
        {
            Invalidate();
        }

        public void Update(Annot annot, int pageNum)
        {
            if (pageNum == currentPage) Invalidate();
        }

        private void ClearRendered()
        {
            rendered?.Dispose();
            rendered = null;
            renderedKey = null;
        }

        /// <summary>Paints the page and its annotations; a subclass paints its own marks over them in OnPaint.</summary>
        protected override void OnPaintBackground(PaintEventArgs e)
        {
            e.Graphics.Clear(BackColor);
            Page page = CurrentPageObject();
            if (page == null) return;
            SizeF size = PageSize();
            PointF origin = PageOrigin();
            var target = new RectangleF(origin.X, origin.Y, (float)(size.Width * zoom), (float)(size.Height * zoom));
            try
            {
                Bitmap picture = Render(page, size);
                if (picture != null) e.Graphics.DrawImage(picture, target);
                else e.Graphics.FillRectangle(Brushes.White, target);
            }
            catch (Exception)
            {
                e.Graphics.FillRectangle(Brushes.White, target);
            }
            PaintAnnotations(e.Graphics, page);
        }

        private Bitmap Render(Page page, SizeF size)
        {
            double scale = Math.Min(zoom, MaxRenderSide / Math.Max(size.Width, size.Height));
            int dpi = Math.Max(1, (int)Math.Round(72 * scale));
            Rect crop = page.GetCropBox();
            string key = string.Join("|", currentPage, dpi, page.GetRotation(), crop.x1, crop.y1, crop.x2, crop.y2);
            if (rendered != null && key == renderedKey) return rendered;
            ClearRendered();
            using (PDFDraw draw = new PDFDraw())
            {
                draw.SetDPI(dpi);
                // Annotations are left out of the picture and PaintAnnotations outlines their
                // rectangles instead. The real control draws each annotation's appearance as part
                // of the page.
                draw.SetDrawAnnotations(false);
                rendered = draw.GetBitmap(page);
            }
            renderedKey = key;
            return rendered;
        }

        private void PaintAnnotations(Graphics g, Page page)
        {
            using (var pen = new Pen(Color.Red, 1))
            using (var bandPen = new Pen(Color.Blue, 1) { DashStyle = System.Drawing.Drawing2D.DashStyle.Dash })
            {
                int count = page.GetNumAnnots();
                for (int i = 0; i < count; i++)
                {
                    Annot annot = page.GetAnnot(i);
                    if (annot == null || !annot.IsValid()) continue;
                    Rect r = annot.GetRect();
                    double x1 = r.x1, y1 = r.y1, x2 = r.x2, y2 = r.y2;
                    ConvPagePtToScreenPt(ref x1, ref y1, currentPage);
                    ConvPagePtToScreenPt(ref x2, ref y2, currentPage);
                    // Each annotation shows only as a 1-pixel outline of its rectangle, red, or
                    // blue and dashed for the rubber band's two squares, so their border styles
                    // and colours are not drawn, unlike in the real control.
                    g.DrawRectangle(band.Exists(b => b == annot) ? bandPen : pen, (float)Math.Min(x1, x2), (float)Math.Min(y1, y2), (float)Math.Abs(x2 - x1), (float)Math.Abs(y2 - y1));
                }
            }
        }

        #endregion

        #region Tools

        public ToolMode GetToolMode() { return toolMode; }

        public void SetToolMode(ToolMode mode)
        {
            toolMode = mode;
            switch (mode)
            {
                case ToolMode.e_pan: Cursor = Cursors.Hand; break;
                case ToolMode.e_custom: Cursor = Cursors.Cross; break;
                default: Cursor = Cursors.Default; break;
            }
        }

        protected override void OnMouseDown(MouseEventArgs e)
        {
            Focus();
            base.OnMouseDown(e);
            if (e.Button != MouseButtons.Left || CurrentPageObject() == null) return;
            dragStart = lastDrag = e.Location;
            dragging = true;
            if (toolMode == ToolMode.e_custom) StartBand(e.Location);
        }

        protected override void OnMouseMove(MouseEventArgs e)
        {
            base.OnMouseMove(e);
            if (!dragging) return;
            if (toolMode == ToolMode.e_pan)
            {
                scrollX += lastDrag.X - e.X;
                scrollY += lastDrag.Y - e.Y;
                ClampScroll();
            }
            else if (toolMode == ToolMode.e_custom)
            {
                MoveBand(e.Location);
            }
            lastDrag = e.Location;
            Invalidate();
        }

        protected override void OnMouseUp(MouseEventArgs e)
        {
            if (dragging && e.Button == MouseButtons.Left)
            {
                dragging = false;
                if (toolMode == ToolMode.e_custom) MoveBand(e.Location);
                else if (toolMode == ToolMode.e_zoom_in) ZoomToArea(dragStart, e.Location);
                Invalidate();
            }
            base.OnMouseUp(e);
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            base.OnMouseWheel(e);
            scrollY -= e.Delta;
            ClampScroll();
            Invalidate();
        }

        /// <summary>
        /// The custom tool's rubber band: two square annotations (a wide light frame under a thin dark one)
        /// pushed to the back of the page's annotations while dragging; the host removes them when the drag
        /// ends. A band left from an earlier drag is removed first.
        /// </summary>
        private void StartBand(System.Drawing.Point at)
        {
            Page page = CurrentPageObject();
            for (int i = page.GetNumAnnots() - 1; i >= 0; i--)
            {
                Annot annot = page.GetAnnot(i);
                if (band.Exists(old => old == annot)) page.AnnotRemove(i);
            }
            band.Clear();
            Rect r = ScreenRect(at, at);
            for (int i = 0; i < 2; i++)
            {
                Square square = Square.Create(doc, r);
                square.SetBorderStyle(new Annot.BorderStyle(Annot.BorderStyle.Style.e_solid, i == 0 ? 2 : 0.5));
                page.AnnotPushBack(square);
                band.Add(square);
            }
        }

        private void MoveBand(System.Drawing.Point to)
        {
            Rect r = ScreenRect(dragStart, to);
            foreach (Annot annot in band) if (annot.IsValid()) annot.SetRect(r);
        }

        private Rect ScreenRect(System.Drawing.Point a, System.Drawing.Point b)
        {
            double x1 = a.X, y1 = a.Y, x2 = b.X, y2 = b.Y;
            ConvScreenPtToPagePt(ref x1, ref y1, currentPage);
            ConvScreenPtToPagePt(ref x2, ref y2, currentPage);
            return new Rect(Math.Min(x1, x2), Math.Min(y1, y2), Math.Max(x1, x2), Math.Max(y1, y2));
        }

        /// <summary>Zooms so that the dragged area fills the window; a click zooms in by a quarter around the point.</summary>
        private void ZoomToArea(System.Drawing.Point a, System.Drawing.Point b)
        {
            int w = Math.Abs(b.X - a.X), h = Math.Abs(b.Y - a.Y);
            if (w < 3 || h < 3)
            {
                ZoomAt(b, 1.25);
                return;
            }
            double factor = Math.Min((double)ClientSize.Width / w, (double)ClientSize.Height / h);
            ZoomAt(new System.Drawing.Point((a.X + b.X) / 2, (a.Y + b.Y) / 2), factor);
        }

        /// <summary>Multiplies the zoom and scrolls so that the page point under the given spot comes to the window's centre.</summary>
        private void ZoomAt(System.Drawing.Point at, double factor)
        {
            PointF origin = PageOrigin();
            double px = (at.X - origin.X) / zoom, py = (at.Y - origin.Y) / zoom;
            SetZoom(Math.Max(0.01, Math.Min(500, zoom * factor)));
            scrollX = px * zoom + Margin - ClientSize.Width / 2.0;
            scrollY = py * zoom + Margin - ClientSize.Height / 2.0;
            ClampScroll();
        }

        #endregion
    }
}
