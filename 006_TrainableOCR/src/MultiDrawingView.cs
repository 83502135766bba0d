/*
 * Hosts one tab per open PDF document, each tab holding a single DrawingView that fills it, and
 * keeps the main ribbon form's zoom, page navigation and grid-linked highlights in step with the
 * selected tab. Documents come in through AddViewForDrawing and leave through
 * RemoveViewForDrawing. loadedDrawings and the tab collection are appended to and removed from at
 * the same index, so list entry i is the document shown by tab i. Lookups by document, by index
 * and through ActiveDrawingView all rely on that pairing and on each tab's first control being its
 * DrawingView. Tab selection changes and newly added tabs both lead into ActivedrawingChanged,
 * which refreshes the form.
 */
using DevExpress.XtraBars;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraTab;
using pdftron.Filters;
using pdftron.PDF;
using pdftron.PDF.Tools;
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;

namespace TrainableOCR
{
    internal partial class MultiDrawingView : XtraUserControl
    {
        /// <summary>
        /// Parallel to drawingsContainer.TabPages: entry i is the document shown in tab i, so the
        /// list and the tabs must always be changed together.
        /// </summary>
        private List<PDFDoc> loadedDrawings;
        /// <summary>
        /// A standalone DrawingView that is never placed in a tab; GetActiveDrawingView reads its
        /// ActualSizeMultiplier.
        /// </summary>
        private DrawingView drawingView;

        public MultiDrawingView()
        {
            InitializeComponent();
            loadedDrawings = new List<PDFDoc>();
            drawingView = new DrawingView();
        }

        /// <summary>
        /// Selects the tab whose first control is this exact instance; if no tab hosts the view,
        /// the selection is left unchanged.
        /// </summary>
        internal void ShowDrawingView(DrawingView drawingView)
        {
            // bring this drawingView to the top of z-order
            foreach (XtraTabPage tab in drawingsContainer.TabPages)
            {
                if (tab.Controls[0] == drawingView &&
                    drawingsContainer.SelectedTabPage != tab)
                {
                    drawingsContainer.SelectedTabPage = tab;
                }
            }
        }

        /// <summary>
        /// Pushes the selected view's state into the main form and does nothing when no tab is
        /// selected. The zoom shown is the raw view zoom divided by ActualSizeMultiplier, so a view
        /// zoom of 1.5 with a multiplier of 1.5 shows as 1.0. It then sends the current page and
        /// page count. When any characteristics exist, it highlights the annotations for the rows
        /// selected in the characteristics grid.
        /// </summary>
        public void ActivedrawingChanged()
        {
            //reflect the current active drawing view in the main form UI controls
            if (ActiveDrawingView != null)
            {
                DrawingView activeDrawingView = (DrawingView)this.ActiveDrawingView;
                bool hasActiveView = activeDrawingView != null;
                MainRibbonForm mainForm = activeDrawingView.GetMainFormObject();
                mainForm.RefreshStatusBarZoomControls(hasActiveView ? (double?)(activeDrawingView.GetZoom() / activeDrawingView.ActualSizeMultiplier) : null);
                if (hasActiveView)
                {
                    activeDrawingView.GetMainFormObject().SetPageNavigationUI(activeDrawingView.GetCurrentPage(), activeDrawingView.GetPageCount());
                    if (DrawingView.characteristics.Count > 0)
                    {
                        MainRibbonForm gridOwnerForm = activeDrawingView.GetMainFormObject();
                        int[] selectedIndexes = gridOwnerForm.GetDSIndexesOfSelectedItems(gridOwnerForm.GetBoxCharacteristicsGridView());
                        activeDrawingView.highlightAnnotationsOfSelectedGridRows(selectedIndexes);
                    }
                }
            }
        }

        /// <summary>
        /// Refreshes only when the new page is null or already hosts its view. A selection change
        /// for a tab with no view yet is skipped, and AddrDrawing calls ActivedrawingChanged itself
        /// once its view is set up.
        /// </summary>
        public void drawingsContainer_SelectedPageChanged(object sender, TabPageChangedEventArgs e)
        {
            if (e.Page == null || e.Page.Controls.Count > 0)
            {
                ActivedrawingChanged();
            }
        }

        public DrawingView AddViewForDrawing(PDFDoc document, string docName, bool useGDIRasterizer)
        {
            return AddrDrawing(document, docName, useGDIRasterizer);
        }

        /// <summary>
        /// A null document returns null and changes nothing. Otherwise the document is appended to
        /// loadedDrawings alongside a newly appended tab, which keeps the index pairing.
        /// </summary>
        private DrawingView AddrDrawing(PDFDoc document, string docName, bool useGDIRasterizer)
        {
            if (document == null)
            {
                return null;
            }

            loadedDrawings.Add(document);

            string tabName = docName;
            XtraTabPage newTab = drawingsContainer.TabPages.Add(tabName);
            DrawingView drawingView = new DrawingView();
            drawingView.Size = new Size(1, 1);
            drawingView.Dock = DockStyle.Fill;
            newTab.Controls.Add(drawingView);
            drawingView.BackColor = Color.FromArgb(190, 190, 190);
            drawingView.ForeColor = Color.White;

            // Page mode "none" opens the document without asking for an outline or thumbnail
            // panel.
            document.GetViewPrefs().SetPageMode(PDFDocViewPrefs.PageMode.e_UseNone);

            drawingView.SetDoc(document);
            drawingView.SetPagePresentationMode(PDFViewCtrl.PagePresentationMode.e_single_page);
            drawingView.SetSplitPosition(150);

            // Runs after SetDoc, so the form reads zoom and page data from a view that already has
            // its document.
            ActivedrawingChanged();

            return drawingView;
        }

        public void RemoveViewForDrawing(PDFDoc document)
        {
            RemoveDrawing(document);
        }

        /// <summary>
        /// A document not in loadedDrawings is ignored. Because the list and the tabs share
        /// indexes, the same doc_index locates its tab.
        /// </summary>
        private void RemoveDrawing(PDFDoc document)
        {
            int doc_index = loadedDrawings.IndexOf(document);
            if (doc_index >= 0)
            {
                //first mark it invisible to skip OnSelectedDrawingChanged logic
                loadedDrawings.RemoveAt(doc_index);
                XtraTabPage page = drawingsContainer.TabPages[doc_index];
                page.Visible = false;

                // clean-up
                DrawingView currView = (DrawingView)page.Controls[0];
                // Close doc and dispose control
                PDFDoc currDoc = currView.GetDoc();
                // The document is closed through the view and the view is disposed while its tab
                // still exists; the tab is then removed at the same index the list entry came
                // from.
                currView.CloseDoc();
                currView.Dispose();

                // Close tab
                drawingsContainer.TabPages.RemoveAt(doc_index);
            }
        }

        /// <summary>
        /// Null when no tab is selected; otherwise the selected tab's first control, cast to
        /// DrawingView. Hidden from the designer's property grid.
        /// </summary>
        [System.ComponentModel.Browsable(false)]
        public DrawingView ActiveDrawingView
        {
            get
            {
                XtraTabPage selectedTab = drawingsContainer.SelectedTabPage;
                if (selectedTab == null)
                {
                    return null;
                }
                return (DrawingView)selectedTab.Controls[0];
            }
        }

        /// <summary>
        /// Returns the selected view, or null if there is none, and writes the drawingView field's
        /// ActualSizeMultiplier into the ref argument.
        /// </summary>
        public PDFViewSelection GetActiveDrawingView(ref double actualSizeMultiplier)
        {
            DrawingView activeView = ActiveDrawingView;
            actualSizeMultiplier = drawingView.ActualSizeMultiplier;
            return activeView;
        }

        [System.ComponentModel.Browsable(true)]
        public int DrawingViewCount
        {
            get
            {
                return drawingsContainer.TabPages.Count;
            }
        }

        /// <summary>
        /// Returns the tab captions in tab order; these are the docName values passed when each
        /// view was added.
        /// </summary>
        internal List<string> GetAllOpenedDrawingTabNames()
        {
            List<string> tabNames = new List<string>();
            foreach (XtraTabPage page in drawingsContainer.TabPages)
            {
                tabNames.Add(page.Text);
            }

            return tabNames;
        }

        /// <summary>
        /// Finds the document's position in loadedDrawings using == and returns the view in the tab
        /// at that same index; returns null if the document is not loaded.
        /// </summary>
        internal DrawingView GetDrawingView(PDFDoc doc)
        {
            for (int i = 0; i < loadedDrawings.Count; i++)
            {
                if (loadedDrawings[i] == doc)
                {
                    return GetDrawingView(i);
                }
            }
            return null;
        }

        /// <summary>
        /// Does no bounds check, so index must be within the tab count.
        /// </summary>
        internal DrawingView GetDrawingView(int index)
        {
            return (DrawingView)drawingsContainer.TabPages[index].Controls[0];
        }

        /// <summary>
        /// Returns the selected tab's index, which is also the active document's position in
        /// loadedDrawings.
        /// </summary>
        public int ActiveViewIndex
        {
            get
            {
                return drawingsContainer.SelectedTabPageIndex;
            }
        }

        /// <summary>
        /// Returns the live list rather than a copy; changing it from outside breaks its pairing
        /// with the tabs.
        /// </summary>
        public List<PDFDoc> GetLoadedDrawings()
        {
            return loadedDrawings;
        }
    }
}
