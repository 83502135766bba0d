/*
 * Extends the PDFTron viewer control with annotation hit-testing, batched repaint requests and a
 * blue outline around selected markup annotations. Callers fill SelectedAnnotations and request
 * repaints through the Update overloads. Each paint pass then walks that list and outlines the
 * annotations that are on cur_page and inside the clip rectangle. Points are moved between screen
 * and page space with the base control's conversion methods, so results depend on the current zoom
 * and scroll position.
 */
using System;
using System.Collections.Generic;
using pdftron.PDF;
using pdftron.PDF.Annots;
using pdftron.PDF.Tools;
using System.Drawing;
using System.Drawing.Drawing2D;

namespace TrainableOCR
{
    class PDFViewSelection : pdftron.PDF.PDFViewCtrl
    {
        /// <summary>
        /// The page whose selected annotations get outlined; at 0 or below, nothing is painted.
        /// </summary>
        protected int cur_page;
        protected int ViewIndex = -1;
        /// <summary>
        /// Read on every paint. Entries that are invalid, not markup, or on another page are
        /// skipped, not removed.
        /// </summary>
        public List<Annot> SelectedAnnotations = new List<Annot>();

        public event EventHandler ActiveDrawingPageChanged;

        public PDFViewSelection()
            : base()
        {
      
        }

        /// <summary>
        /// Raises ActiveDrawingPageChanged with this control as sender, and only when a handler is
        /// attached.
        /// </summary>
        public void OnActiveDrawingPageChanged (EventArgs e)
        {
            if (ActiveDrawingPageChanged != null)
            {
                ActiveDrawingPageChanged(this, e);
            }
        }

        /// <summary>
        /// Forwards a double click to OnDoubleClick, so DoubleClick handlers receive it.
        /// </summary>
        protected override void OnMouseDoubleClick(System.Windows.Forms.MouseEventArgs e)
        {
            OnDoubleClick(e);
        }

        /// <summary>
        /// Converts the screen point to page coordinates for pageNumber. Returns the first
        /// annotation, in the page's own annotation order, whose rectangle contains that point, or
        /// null when none does.
        /// </summary>
        public Annot GetAnnotFromScreenCoord(int scrX, int scrY, int pageNumber) 
        { 
            double x = scrX;
            double y = scrY;
        
            ConvScreenPtToPagePt(ref x, ref y, pageNumber);
            pdftron.PDF.Page page = GetDoc().GetPage(pageNumber);
            int annot_count = page.GetNumAnnots();
            for (int i=0; i<annot_count; i++)
            {
                pdftron.PDF.Annot annot = page.GetAnnot(i);
                if (annot.GetRect().Contains(x, y))
                {
                    return annot;
                }
            }
            return null;
        }


        protected override void OnKeyDown(System.Windows.Forms.KeyEventArgs e)
        {
            base.OnKeyDown(e);
        }


        /// <summary>
        /// More than 100 annotations trigger one full redraw instead of that many single updates. A
        /// smaller batch is redrawn one annotation at a time on the current page, so 101 items cost
        /// one Update() while 100 items cost 100 calls.
        /// </summary>
        public void Update(List<Annot> updateAnnots)
        {
            if (updateAnnots.Count > 100)
            {
                // re-draw the whole view
                Update();
            }
            else
            {
                // update the view per annotation
                foreach (Annot curr in updateAnnots)
                {
                    Update(curr, GetCurrentPage());
                }
            }
        }

        /// <summary>
        /// Applies the same 100-item threshold as the annotation overload, here to rectangles.
        /// </summary>
        public void Update(List<Rect> updateRects)
        {
            if (updateRects.Count > 100)
            {
                // re-draw the whole view
                Update();
            }
            else
            {
                // update the view per rectangle
                foreach (Rect curr in updateRects)
                {
                    Update(curr);
                }
            }
        }

        /// <summary>
        /// Any exception from painting the selection is caught and dropped, so a failure never
        /// escapes the paint event.
        /// </summary>
        protected override void OnPaint(System.Windows.Forms.PaintEventArgs e)
        {
            try
            {
                // Paint annotation selection
                ProcessSelectionHandle(e);
            }
            catch
            {
            }
        }

        protected void ProcessSelectionHandle(System.Windows.Forms.PaintEventArgs e)
        {
            if (cur_page <= 0 || SelectedAnnotations == null)
            {
                return;
            }

            int pageRotation = (int)GetDoc().GetPage(cur_page).GetRotation();

            foreach (Annot annot in SelectedAnnotations)
            {
                try
                {
                    // Skips annotations that are null, no longer valid, not markup, or on a page
                    // other than cur_page.
                    if (annot == null || !annot.IsValid() || !annot.IsMarkup() || annot.GetPage() == null || annot.GetPage().GetIndex() != cur_page)
                    {
                        continue;
                    }

                    double x1 = 0, x2 = 0, y1 = 0, y2 = 0;
                    annot.GetRect().Get(ref x1, ref y1, ref x2, ref y2);

                    ConvPagePtToScreenPt(ref x1, ref y1, cur_page);
                    ConvPagePtToScreenPt(ref x2, ref y2, cur_page);

                    // Min and Abs normalize the corners, because page y grows upward while screen
                    // y grows downward, so conversion can swap which corner is top-left.
                    Rectangle annotRect = new Rectangle((int)Math.Min(x1, x2), (int)Math.Min(y1, y2), (int)Math.Abs(x2 - x1), (int)Math.Abs(y1 - y2));

                    // Outlines outside the area being repainted are skipped.
                    if (annotRect.IntersectsWith(e.ClipRectangle) == false)
                    {
                        continue;
                    }

                    // The outline is drawn only when the annotation is found in the current page's
                    // annotation list, and once for each match.
                    Page page = GetDoc().GetPage(GetCurrentPage());

                    // iterate backwards through the annotations because the last annotation is on top
                    for (int annot_it = page.GetNumAnnots() - 1; annot_it >= 0; annot_it--)
                    {
                        if (page.GetAnnot(annot_it) == annot)
                        {
                            DrawHandles(e.Graphics, x1, y1, x2, y2, DashStyle.Solid);
                        }
                    }
                }
                catch
                {
                }
            }
        }

        /// <summary>
        /// Draws the outline with a pen about 3 screen pixels wide at any zoom. Screen points (0,0)
        /// and (3,3) are converted to page units, and the x distance is scaled back by the zoom. At
        /// zoom 2, 3 pixels become 1.5 page units, and 1.5 times 2 gives a width of 3.
        /// </summary>
        private void DrawHandles(Graphics g, double x1, double y1, double x2, double y2, DashStyle dashStyle)
        {                       
            Rectangle sel_rect = new Rectangle((int)Math.Min(x1, x2), (int)Math.Min(y1, y2), (int)Math.Abs(x2 - x1), (int)Math.Abs(y1 - y2));

            double zoom = GetZoom();

            double scr_offset_x = 0.0, scr_offset_y = 0.0;
            double scr_width = 3.0, scr_height = 3.0;

            // draw handles
            {
                ConvScreenPtToPagePt(ref scr_offset_x, ref scr_offset_y, cur_page);
                ConvScreenPtToPagePt(ref scr_width, ref scr_height, cur_page);

                float pen_width = (float)(Math.Abs(scr_width - scr_offset_x) * zoom);

                Pen p = new System.Drawing.Pen(System.Drawing.Color.Blue, pen_width);
                p.DashStyle = dashStyle;

                g.DrawRectangle(p, sel_rect);

                // dispose all allocated resources
                p.Dispose();

            }
        }
    }
}
