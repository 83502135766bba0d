/*
 * A PDF view control that turns a rectangle dragged on a page into square annotations, each paired
 * with a rendered bitmap of its area and stored as an entry in a static list that the main form
 * shows in a grid. In manual mode the dragged rectangle becomes one entry with the text "?". In
 * auto-extract mode a helper writes an image file and a box file for the document, and each box
 * record on the current page that overlaps the drag becomes an entry with its own text. Mouse-down
 * stores the drag start that mouse-up reads, and a pan-mode click selects an existing entry. List
 * indexes are passed to the main form as grid row indexes, so the list and the grid must stay in
 * the same order.
 */
namespace TrainableOCR
{
    using pdftron;
    using pdftron.PDF;
    using pdftron.PDF.Annots;
    using pdftron.SDF;
    using System;
    using System.Collections.Generic;
    using System.Drawing;
    using System.Drawing.Imaging;
    using System.IO;
    using System.Linq;
    using System.Text;
    using System.Windows.Forms;

    /// <summary>
    /// Builds on the selection view, whose SelectedAnnotations collection and cur_page field the
    /// highlight and removal methods change directly before repainting.
    /// </summary>
    internal class DrawingView : PDFViewSelection
    {
        #region Private Variables

        /// <summary>
        /// Drag start in screen pixels, set only by a left press in annotation-edit mode. Mouse-up
        /// reads it as the opposite corner of the drag, so a release after a press in another mode
        /// uses the last stored point.
        /// </summary>
        System.Drawing.Point selectionStart;
        /// <summary>
        /// Memory budget in mebibytes for one rendered bitmap at four bytes per pixel.
        /// GetMaxDPIForBitmapSize lowers the resolution until a page or region fits within it.
        /// </summary>
        public const long MIN_BITMAP_SIZE = 64L;
        /// <summary>
        /// Floor of the retry loop in GetBitmap. No rendering is attempted below this resolution.
        /// </summary>
        protected const int LOWEST_RESOLUTION = 25;
        /// <summary>
        /// Amount the resolution drops after each failed render. From 104 DPI the attempts run 104,
        /// 79, 54, 29, then 25 after clamping, and then stop.
        /// </summary>
        protected const int RESOLUTION_STEP = 25;
        /// <summary>
        /// Static, so every view shares one list. An entry's position is used as its grid row, and
        /// its Annotation reference is how clicks and deletions find it.
        /// </summary>
        public static List<BoxCharacteristics> characteristics = new List<BoxCharacteristics>();

        #endregion Private Variables

        #region Constructor

        public DrawingView()
        {
        }

        #endregion Constructor

        #region Method 

        /// <summary>
        /// Reaches the main form by walking up exactly four parents. The cast throws if the fourth
        /// ancestor is of another type, and the chain throws if any parent along the way is
        /// missing.
        /// </summary>
        public MainRibbonForm GetMainFormObject()
        {
            return (MainRibbonForm)Parent.Parent.Parent.Parent;
        }

        /// <summary>
        /// Screen pixels per PDF point, which is the horizontal DPI of the desktop window divided
        /// by 72 points per inch. At 96 DPI this is 1.333 and at 144 DPI it is 2. It falls back to
        /// 96 DPI when no handle is returned. The zoom shown in the status bar is divided by this
        /// value.
        /// </summary>
        public double ActualSizeMultiplier
        {
            get
            {
                IntPtr hDC = IXControls.PInvoke.User32.GetDesktopWindow();
                float LogicalDPI = 96.0f;
                if (hDC != IntPtr.Zero)
                {
                    using (Graphics g = Graphics.FromHwnd(hDC))
                    {
                        LogicalDPI = g.DpiX;
                    }
                }
                return LogicalDPI / 72.0;
            }
        }

        public PDFDoc Drawing
        {
            get
            {
                return GetDoc();
            }
        }

        #region Drawing Methods

        void InitializeComponent()
        {
            this.SuspendLayout();
            this.ResumeLayout(false);
        }

        /// <summary>
        /// Base handling runs first, so the view's own tool behaviour has already acted on the
        /// press before the drag start is stored or a selection is made.
        /// </summary>
        protected override void OnMouseDown(MouseEventArgs e)
        {
            base.OnMouseDown(e);

            ToolMode currentToolMode = GetToolMode();
            if (currentToolMode == PDFViewCtrl.ToolMode.AnnotationEdit && e.Button == MouseButtons.Left)
            {
                selectionStart = e.Location;
                return;
            }

            if (currentToolMode == PDFViewCtrl.ToolMode.Pan)
            {
                // In pan mode a click on an annotation that is not in the shared list does
                // nothing. A match replaces the main form's selection, highlights that annotation
                // and selects its grid row.
                Annot ann = GetAnnotFromScreenCoord(e.X, e.Y, GetCurrentPage());
                if (ann != null && ann.IsValid())
                {
                    BoxCharacteristics ap = characteristics.Find(x => x.Annotation == ann);
                    if (ap != null)
                    {
                        GetMainFormObject().ClearSelectedAnnotationList();
                        GetMainFormObject().AddItemToSelectedAnnotationList(ap.Annotation);
                        highlightSelectedAnnotation(ap.PageNumber, ap.Annotation);
                        GetMainFormObject().selectCharacteristicsFromBoxCharacteristicsGrid(characteristics.IndexOf(ap));
                    }
                }
            }
        }

        /// <summary>
        /// Finishes a drag or a click. In text-select or link-edit mode it only refreshes the zoom
        /// display. In annotation-edit mode it creates entries by the manual or auto-extract path,
        /// depending on the main form's flag. Any exception is shown in a message box.
        /// </summary>
        protected override void OnMouseUp(MouseEventArgs e)
        {
            PDFDoc doc = GetDoc();

            // Nothing is done without a loaded document that has pages and a current page.
            if (doc == null || doc.GetPageCount() == 0 || this.GetCurrentPage() <= 0)
            {
                return;
            }
            // A right release opens the context menu at the screen cursor position and returns
            // before base handling runs.
            if (e.Button == MouseButtons.Right)
            {
                GetMainFormObject().showDrawingPopup(MousePosition);
                return;
            }

            try

            {
                // The drag corners in screen pixels, from the stored press point to the release
                // point.
                double x11_Left = selectionStart.X, x22_Right = e.X, y11_Left = selectionStart.Y, y22_Right = e.Y;

                // The mode is captured before base handling so the branches below act on the mode
                // in effect at release, even if base handling changes it.
                ToolMode prevToolMode = GetToolMode();

                if (this.GetToolMode() == PDFViewCtrl.ToolMode.TextSelect || this.GetToolMode() == PDFViewCtrl.ToolMode.LinkEdit)
                {
                    if (e.Button == MouseButtons.Left)
                    {
                        double x1 = x11_Left;
                        double x2 = x22_Right;
                        double y1 = y11_Left;
                        double y2 = y22_Right;
                        int ipage = GetCurrentPage();
                        // Only a drag with both width and height is converted to page coordinates.
                        if (ipage >= 1 && x11_Left != x22_Right && y11_Left != y22_Right)
                        {
                            this.ConvScreenPtToPagePt(ref x1, ref y1, ipage);
                            this.ConvScreenPtToPagePt(ref x2, ref y2, ipage);
                            Rect sel = new Rect(x1, y1, x2, y2);
                        }
                    }
                }

                base.OnMouseUp(e);
                if (this.GetToolMode() == PDFViewCtrl.ToolMode.TextSelect || this.GetToolMode() == PDFViewCtrl.ToolMode.LinkEdit)
                {
                    if (e.Button == MouseButtons.Left)
                    {
                        GetMainFormObject().RefreshStatusBarZoomControls(this.GetZoom() / ActualSizeMultiplier);
                        return;
                    }
                }

                #region AutoExtract Disabled Scenario
                if (prevToolMode == PDFViewCtrl.ToolMode.AnnotationEdit && e.Button == MouseButtons.Left && !GetMainFormObject().IsAutoExtractEnable)
                {
                    // A click without movement, or a drag of zero width or height, creates
                    // nothing.
                    if (x11_Left == x22_Right || y11_Left == y22_Right)
                    {
                        return;
                    }

                    List<Annot> upatedAnnots = new List<Annot>();
                    Page pg = doc.GetPage(this.GetCurrentPage());
                    int totalAnnotsOnPage = pg.GetNumAnnots();
                    //removing square box annotations which are just marking captured area.
                    pg.AnnotRemove(totalAnnotsOnPage - 2);
                    // The same index is removed twice because removing the first shifts the next
                    // annotation down into that slot, so together these drop the last two
                    // annotations that marked the dragged area. If the page holds fewer than two
                    // annotations, the index is out of range and the outer catch reports it and ends
                    // the whole mouse-up.
                    pg.AnnotRemove(totalAnnotsOnPage - 2);

                    // Orders each pair ascending in screen space before both corners are converted
                    // to page coordinates of the current page.
                    swapCoordinates(ref x11_Left, ref x22_Right);
                    swapCoordinates(ref y11_Left, ref y22_Right);
                    this.ConvScreenPtToPagePt(ref x11_Left, ref y11_Left, this.GetCurrentPage());
                    this.ConvScreenPtToPagePt(ref x22_Right, ref y22_Right, this.GetCurrentPage());

                    // The crop box limits the capture, so a drag reaching past the visible page is
                    // trimmed to it.
                    Rect uprect = pg.GetCropBox();

                    //Capture Region Section; 
                    Rect captureCandidate = new Rect(x11_Left, y11_Left, x22_Right, y22_Right);
                    // IntersectRect stores the overlap in captureCandidate and reports whether
                    // there is one. A drag wholly outside the crop box adds nothing.
                    if (captureCandidate.IntersectRect(uprect, captureCandidate))
                    {
                        // The trimmed corners are copied back so the captured bitmap covers the
                        // same area as the square.
                        captureCandidate.Get(ref x11_Left, ref y11_Left, ref x22_Right, ref y22_Right);

                        // The marker is a square with a solid 0.2-point border placed at the front
                        // of the page's annotation list. The removals above take the last two
                        // annotations, so a square placed here is not one of them.
                        Square square = Square.Create(doc, captureCandidate);
                        square.SetContentRect(captureCandidate);
                        Annot.BorderStyle bs = new Annot.BorderStyle(Annot.BorderStyle.Style.e_solid, 0.2);
                        square.SetBorderStyle(bs);
                        pg.AnnotPushFront(square);

                        // The document is locked while CaptureRegion briefly swaps the page's crop
                        // box and embeds the rendered image.
                        doc.Lock();
                        Bitmap largeImage = CaptureRegion(doc, pg, x11_Left, y11_Left, x22_Right, y22_Right);
                        doc.Unlock();
                        upatedAnnots.Add(square);

                        // Repaints the dragged screen area so the removed markers disappear and
                        // the new square shows.
                        Update(new Rect(selectionStart.X, selectionStart.Y, e.X, e.Y));

                        GetMainFormObject().ClearSelectedAnnotationList();
                        // Manual entries start with "?" as their text and keep the page rotation.
                        // The new square alone becomes the main form's selection before the grid
                        // is refreshed.
                        characteristics.Add(new BoxCharacteristics(doc, this.GetCurrentPage(), largeImage, square, "?", pg.GetRotation()));
                        GetMainFormObject().AddItemToSelectedAnnotationList(square);
                        GetMainFormObject().addDataInsideBoxCharacteristicsGrid();
                    }
                    //End of Capture Region Section
                }
                #endregion

                #region AutoExtract Enabled Scenario
                // Auto-extract path. It uses the same drag checks, marker removal and coordinate
                // handling as the manual path, and then takes its boxes from a generated box file
                // instead of from the drag itself.
                if (prevToolMode == PDFViewCtrl.ToolMode.AnnotationEdit && e.Button == MouseButtons.Left && GetMainFormObject().IsAutoExtractEnable)
                {
                    if (x11_Left == x22_Right || y11_Left == y22_Right)
                    {
                        return;
                    }

                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                    List<Annot> updatedAnnots = new List<Annot>();
                    Page pg = doc.GetPage(this.GetCurrentPage());
                    // The rotation is saved here and restored after the image helper runs. The
                    // helper reads its rotation from the static field set just below.
                    Page.Rotate pageRotation = pg.GetRotation();
                    int totalAnnotsOnPage = pg.GetNumAnnots();
                    //removing square box annotations which are just marking captured area.
                    pg.AnnotRemove(totalAnnotsOnPage - 2);
                    pg.AnnotRemove(totalAnnotsOnPage - 2);

                    swapCoordinates(ref x11_Left, ref x22_Right);
                    swapCoordinates(ref y11_Left, ref y22_Right);
                    this.ConvScreenPtToPagePt(ref x11_Left, ref y11_Left, this.GetCurrentPage());
                    this.ConvScreenPtToPagePt(ref x22_Right, ref y22_Right, this.GetCurrentPage());

                    // PDF to TIFF conversion code starts here
                    string appDataFolder = Path.Combine(IXControls.IXPaths.GetApplicationDataFolder(), "TrainableOCR");
                    PDFDoc loadedDoc = GetDoc();
                    string tiffImage = Path.GetFileNameWithoutExtension(loadedDoc.GetFileName()) + ".tif";
                    string tiffImageWithoutExtension = Path.GetFileNameWithoutExtension(tiffImage);

                    TrainableOCRHelper.rotation = pg.GetRotation();

                    // The returned bitmap's pixel size is the scale ExtractBoxFile uses to turn
                    // box-file pixels into page points.
                    Bitmap capturedImage = TrainableOCRHelper.GenerateImageFile(loadedDoc, Path.Combine(appDataFolder, tiffImage));
                    pg.SetRotation(pageRotation);

                    // The box file is written next to the image file, with the same base name and
                    // the .box extension.
                    TrainableOCRHelper.CreateBOXFile(appDataFolder, tiffImage, tiffImageWithoutExtension);

                    // PDF to TIFF conversion code ends here

                    //Reading captured region of interest from box file.
                    string boxPath = Path.Combine(appDataFolder, tiffImageWithoutExtension + ".box");
                    // Without a box file no entries are added, but the temporary files are still
                    // removed and the mode still ends.
                    if (File.Exists(boxPath))
                    {
                        // Only box records on this page that overlap the dragged rectangle, in
                        // page coordinates, become entries.
                        Rect captureCandidate = new Rect(x11_Left, y11_Left, x22_Right, y22_Right);
                        ExtractBoxFile(boxPath, capturedImage, loadedDoc, ref updatedAnnots, pg.GetRotation(), true, captureCandidate, pg);
                        int index = GetMainFormObject().getIndexOfSelectedAnnotationFromList();
                        GetMainFormObject().selectCharacteristics(index);
                        Update(updatedAnnots);
                    }

                    // Both temporary files are deleted after each extraction, so the next run
                    // writes fresh ones.
                    if (File.Exists(Path.Combine(appDataFolder, tiffImage)))
                    {
                        File.Delete(Path.Combine(appDataFolder, tiffImage));
                    }
                    if (File.Exists(Path.Combine(appDataFolder, tiffImageWithoutExtension + ".box")))
                    {
                        File.Delete(Path.Combine(appDataFolder, tiffImageWithoutExtension + ".box"));
                    }
                    System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                    // Auto-extract covers a single drag: the flag is cleared and the view returns
                    // to pan mode.
                    GetMainFormObject().IsAutoExtractEnable = false;
                    this.SetToolMode(PDFViewCtrl.ToolMode.Pan);
                }
                #endregion
            }
            catch (Exception ex)
            {
                // The wait cursor is reset first, because the auto-extract path sets it before any
                // step that can throw.
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                if (GetMainFormObject().IsAutoExtractEnable)
                {
                    // A failed auto-extract removes its page image and box file and ends the mode, as a
                    // finished one does.
                    string tempFiles = Path.Combine(IXControls.IXPaths.GetApplicationDataFolder(), "TrainableOCR", Path.GetFileNameWithoutExtension(doc.GetFileName()));
                    File.Delete(tempFiles + ".tif");
                    File.Delete(tempFiles + ".box");
                    GetMainFormObject().IsAutoExtractEnable = false;
                    this.SetToolMode(PDFViewCtrl.ToolMode.Pan);
                }
                // The exception text is shown in an error box under the application name. In
                // manual mode the catch does nothing else.
                System.Windows.Forms.MessageBox.Show(ex.Message, BelnoVio.lang.AppStrings.trainableOCRApplicationName, MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Renders only the given page-space rectangle without annotations, at up to 300 DPI. It
        /// sets the crop box to the rectangle and restores the original crop box afterwards. A
        /// region of 72 by 36 points at 300 DPI gives 300 by 150 pixels. The result is null if
        /// every resolution fails.
        /// </summary>
        public static Bitmap CaptureRegion(PDFDoc loadedDoc, Page page, double x1, double y1, double x2, double y2)
        {
            Rect crop = page.GetCropBox();
            page.SetCropBox(new Rect(x1, y1, x2, y2));
            int dpi = 300;
            Bitmap captureRegionBitmap = GetBitmap(loadedDoc, page, hideAnnotations: true, wholePage: false, ref dpi);
            page.SetCropBox(crop);
            return captureRegionBitmap;
        }

        /// <summary>
        /// Gets the bitmap of a PDF page.
        /// </summary>
        public static Bitmap GetBitmap(PDFDoc doc, Page page, bool hideAnnotations, bool wholePage, ref int dpi)
        {
            // Name object passed with every image this method embeds in the document.
            Obj compressTag = new ObjSet().CreateName("RAW");

            using (PDFDraw draw = new PDFDraw())
            {
                // Set anti-aliasing to false to produce a slightly smaller image
                // with slightly lower quality.
                draw.SetImageSmoothing(false, true);

                // Remove all annotations from rendering if requested.
                if (hideAnnotations)
                {
                    draw.SetDrawAnnotations(false);
                }

                // Select whether to draw the whole page, or its CropBox only.
                if (!wholePage)
                {
                    // When wholePage is false only the crop box is drawn. The size limit is then
                    // measured on the crop box instead of the media box.
                    draw.SetPageBox(Page.Box.e_crop);
                }

                Bitmap bitmap = null;

                // The requested resolution is lowered first so the bitmap fits the memory budget.
                // If that already puts it below 25, the loop never runs and null is returned.
                dpi = GetMaxDPIForBitmapSize(wholePage ? page.GetMediaBox() : page.GetCropBox(), dpi);
                while (dpi >= LOWEST_RESOLUTION) // try increasingly small resolutions
                {
                    try
                    {
                        draw.SetDPI(dpi);                       // Set the rendering resolution.
                        bitmap = draw.GetBitmap(page);    // Rasterize the current PDF page.
                        // Each successful render also adds the bitmap to the document as an image
                        // object, so every capture adds an object to the document.
                        pdftron.PDF.Image.Create(doc, bitmap, compressTag);   // Embed the image in the current document.

                        return bitmap;
                    }
                    catch (Exception)
                    {
                        // A failure in rendering or in embedding disposes any bitmap made and
                        // retries at 25 DPI less. Once 25 itself fails, dpi is set to 0, which
                        // ends the loop.
                        if (bitmap != null)
                        {
                            bitmap.Dispose();
                        }

                        if (dpi > LOWEST_RESOLUTION)
                        {
                            dpi -= RESOLUTION_STEP;
                            if (dpi < LOWEST_RESOLUTION)
                            {
                                dpi = LOWEST_RESOLUTION;
                            }
                        }
                        else
                        {
                            dpi = 0;
                        }
                    }
                }

                return null;
            }
        }

        /// <summary>
        /// Solves 4 bytes × (width × dpi / 72) × (height × dpi / 72) = 64 MiB for dpi, capped at
        /// maxDPI. A 612 × 792 point page gives about 423, so 300 is kept. A 2384 × 3370 point page
        /// gives about 104. A zero-area rectangle divides by zero, which gives infinity, so maxDPI
        /// is returned.
        /// </summary>
        public static int GetMaxDPIForBitmapSize(Rect rect, int maxDPI)
        {
            double ret = Math.Sqrt((MIN_BITMAP_SIZE * 1024 * 1024 * 72 * 72) / (4.0 * rect.Width() * rect.Height()));
            if (ret > maxDPI)
            {
                return maxDPI;
            }
            else
            {
                return (int)ret;
            }
        }

        /// <summary>
        /// Delete removes the selected entries only in pan mode. Escape always returns to pan mode
        /// and cancels auto-extract. Base handling runs after both.
        /// </summary>
        protected override void OnKeyDown(KeyEventArgs e)
        {
            if (e.KeyValue == (int)Keys.Delete && GetToolMode() == PDFViewCtrl.ToolMode.Pan)
            {
                removeSelectedAnnotations();
            }
            if (e.KeyValue == (int)Keys.Escape)
            {
                this.SetToolMode(PDFViewCtrl.ToolMode.Pan);
                GetMainFormObject().IsAutoExtractEnable = false;
            }
            base.OnKeyDown(e);
        }

        /// <summary>
        /// Makes one annotation the whole selection, points the base view's current-page field at
        /// its page and repaints.
        /// </summary>
        public void highlightSelectedAnnotation(int pageNumber, Annot annotation)
        {
            SelectedAnnotations.Clear();
            this.cur_page = pageNumber;
            SelectedAnnotations.Add(annotation);
            this.Update();
        }

        /// <summary>
        /// Each index must be a valid position in the shared list. Duplicates are added once, a
        /// repaint follows each row, and the current page ends on the last row's page.
        /// </summary>
        public void highlightAnnotationsOfSelectedGridRows(int[] selectedIndexes)
        {
            SelectedAnnotations.Clear();

            for (int i = 0; i < selectedIndexes.Length; i++)
            {
                BoxCharacteristics boxCharacteristic = characteristics[selectedIndexes[i]];
                this.cur_page = boxCharacteristic.PageNumber;
                if (!SelectedAnnotations.Contains(boxCharacteristic.Annotation))
                {
                    SelectedAnnotations.Add(boxCharacteristic.Annotation);
                }
                this.Update();
            }
        }

        /// <summary>
        /// Asks for confirmation, then removes each selected annotation from its page, its grid row
        /// and the shared list. Afterwards it selects the row before the last one removed, or
        /// clears the extraction panel. Exceptions are swallowed, and the cursor is reset in every
        /// case.
        /// </summary>
        public void removeSelectedAnnotations()
        {
            // The selection is copied first, so the loop works on a fixed snapshot and the live
            // selection can be cleared afterwards.
            List<Annot> selectedItemsToRemove = new List<Annot>();
            foreach (Annot item in SelectedAnnotations)
            {
                selectedItemsToRemove.Add(item);
            }
            try
            {
                if (selectedItemsToRemove.Count > 0 && characteristics.Count > 0)
                {
                    if (System.Windows.Forms.MessageBox.Show(BelnoVio.lang.AppStrings.msgAskToRemoveCharacteristics, BelnoVio.lang.AppStrings.trainableOCRApplicationName,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) == DialogResult.Yes)
                    {
                        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.WaitCursor;
                        // The auto-extract flag is held true while entries are removed and is set
                        // false once removal is done.
                        GetMainFormObject().IsAutoExtractEnable = true;
                        int index = 0;
                        // Walks the snapshot backwards. The grid row is removed before the list
                        // entry, both at the index the entry had before its own removal.
                        for (int i = selectedItemsToRemove.Count - 1; i >= 0; i--)
                        {
                            Annot item = selectedItemsToRemove[i];
                            if (item.IsValid())
                            {
                                BoxCharacteristics ap_Obj = characteristics.Find(x => x.Annotation == item);
                                // An annotation with no matching entry leaves ap_Obj null. The
                                // resulting exception is swallowed and the remaining items are not
                                // removed.
                                ap_Obj.DocumentObject.GetPage(ap_Obj.PageNumber).AnnotRemove(item);
                                index = characteristics.IndexOf(ap_Obj);

                                GetMainFormObject().removeItemFromBoxCharacteristicsBindingSource(index);
                                characteristics.Remove(ap_Obj);
                            }
                        }
                        this.Update();
                        SelectedAnnotations.Clear();
                        // Index holds the list position of the last entry removed. Removing only
                        // row 3 selects row 2, while removing row 0, or skipping every item as
                        // invalid, gives -1 and clears the panel.
                        index--;
                        if (index >= 0)
                        {
                            GetMainFormObject().selectCharacteristicsFromBoxCharacteristicsGrid(index);
                            GetMainFormObject().selectCharacteristics(index);
                        }
                        else
                        {
                            GetMainFormObject().clearAllContentsFromExtractionPanelUI();
                        }

                        GetMainFormObject().IsAutoExtractEnable = false;
                        GetMainFormObject().SetExtractionPanelControlsEnabledness();
                    }
                }
            }
            catch (Exception)
            {
            }
            finally
            {
                System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default;
                selectedItemsToRemove.Clear();
            }
        }

        protected override void OnMouseWheel(MouseEventArgs e)
        {
            // Page and zoom are read before the base handler processes the wheel, so the UI
            // reflects the view as it was before this event.
            GetMainFormObject().SetPageNavigationUI(GetCurrentPage(), GetPageCount());
            GetMainFormObject().RefreshStatusBarZoomControls(this.GetZoom() / ActualSizeMultiplier);
            base.OnMouseWheel(e);
        }

        /// <summary>
        /// Reads box records as "text left bottom right top page" in image pixels, scales them to
        /// page points using the image's size against the media box, and adjusts them for rotation.
        /// Each record that overlaps the filter rectangle becomes a square annotation with a
        /// captured bitmap and an entry using the record's text. IsAutoExtract selects which of two
        /// mappings is used.
        /// </summary>
        public void ExtractBoxFile(string boxFilePath, Bitmap mainImage, PDFDoc doc, ref List<Annot> updateAnnots, Page.Rotate rotation, bool IsAutoExtract, Rect captureCandidate = null, Page page = null)
        {
            int record_num = 0;
            using (StreamReader tr = new StreamReader(boxFilePath, Encoding.UTF8))
            {
                string curLin;
                while ((curLin = tr.ReadLine()) != null)
                {
                    string[] field = curLin.Split(' ');
                    // Each record must have exactly six space-separated fields. A malformed line
                    // throws and stops the read, and boxes added before it remain. The mouse-up
                    // caller reports the error and removes the temporary files.
                    if (field.Length != 6)
                    {
                        throw new ApplicationException(String.Format("Invalid box file record at line {0}", record_num));
                    }

                    //// The values of a box are (string left, bottom, right, top, page number). The page numbering starts at zero.
                    string text = field[0];

                    // Field parsing throws on a non-numeric value, which ends the read like a
                    // field-count error.
                    int pagenumber = Int32.Parse(field[5]);
                    Page currentPageToWorkOn = null;
                    if (page == null)
                    {
                        // The page field is zero-based, hence +1. If a page is given, only the
                        // records of that page are drawn.
                        currentPageToWorkOn = doc.GetPage(pagenumber + 1);
                    }
                    else if (pagenumber == page.GetIndex() - 1)
                    {
                        currentPageToWorkOn = page;
                    }
                    else
                    {
                        record_num++;
                        continue;
                    }
                    Rect rctMediaBox = currentPageToWorkOn.GetMediaBox();
                    double docWidth = rctMediaBox.Width();
                    double docHeight = rctMediaBox.Height();

                    // The box fields are ordered left, bottom, right, top, so the y values come
                    // from fields 2 and 4.
                    int x1 = Int32.Parse(field[1]), x2 = Int32.Parse(field[3]), y1 = Int32.Parse(field[2]), y2 = Int32.Parse(field[4]);
                    double mLeftCoordinate = 0.0;
                    double mBottomCoordinate = 0.0;
                    double mTopCoordinate = 0.0;
                    double mRightCoordinate = 0.0;

                    double aspectRatio = 0;
                    double aspectRatio2 = 0;
                    if (IsAutoExtract)
                    {
                        if (rotation == Page.Rotate.e_0)
                        {
                            // For an unrotated page the scale is image pixels per point. A
                            // 2550-pixel-wide image of a 612-point page gives 4.1667, so x1 = 425
                            // maps to 102 points.
                            aspectRatio = mainImage.Width / docWidth;
                            aspectRatio2 = mainImage.Height / docHeight;
                            mLeftCoordinate = Convert.ToDouble(x1 / aspectRatio);
                            mBottomCoordinate = Convert.ToDouble(y1 / aspectRatio2);
                            mRightCoordinate = Convert.ToDouble(x2 / aspectRatio);
                            mTopCoordinate = Convert.ToDouble(y2 / aspectRatio2);
                        }
                        if (rotation == Page.Rotate.e_90)
                        {
                            // At 90 or 270 degrees the image's width runs along the page's height,
                            // so the axes are swapped and one of them is measured back from the
                            // page's far edge.
                            aspectRatio = mainImage.Width / docHeight;
                            aspectRatio2 = mainImage.Height / docWidth;
                            mLeftCoordinate = docWidth - (Convert.ToDouble(y2 / aspectRatio2));
                            mBottomCoordinate = (Convert.ToDouble(x1 / aspectRatio));
                            mRightCoordinate = docWidth - (Convert.ToDouble(y1 / aspectRatio2));
                            mTopCoordinate = (Convert.ToDouble(x2 / aspectRatio));
                        }
                        if (rotation == Page.Rotate.e_180)
                        {
                            aspectRatio = mainImage.Width / docWidth;
                            aspectRatio2 = mainImage.Height / docHeight;
                            mLeftCoordinate = docWidth - (Convert.ToDouble(x2 / aspectRatio));
                            mBottomCoordinate = docHeight - (Convert.ToDouble(y2 / aspectRatio2));
                            mRightCoordinate = docWidth - (Convert.ToDouble(x1 / aspectRatio));
                            mTopCoordinate = docHeight - (Convert.ToDouble(y1 / aspectRatio2));
                        }
                        if (rotation == Page.Rotate.e_270)
                        {
                            aspectRatio = mainImage.Width / docHeight;
                            aspectRatio2 = mainImage.Height / docWidth;
                            mLeftCoordinate = (Convert.ToDouble(y1 / aspectRatio2));
                            mBottomCoordinate = docHeight - (Convert.ToDouble(x2 / aspectRatio));
                            mRightCoordinate = (Convert.ToDouble(y2 / aspectRatio2));
                            mTopCoordinate = docHeight - (Convert.ToDouble(x1 / aspectRatio));
                        }
                    }
                    else
                    {
                        // In this mapping an unrotated page reads the first y field as top and the
                        // second as bottom, the reverse of the auto-extract mapping. In the 90 and
                        // 270 degree cases the scales pair Height with docHeight and Width with
                        // docWidth.
                        if (rotation == Page.Rotate.e_0)
                        {
                            aspectRatio = mainImage.Width / docWidth;
                            aspectRatio2 = mainImage.Height / docHeight;
                            mLeftCoordinate = (Convert.ToDouble(x1 / aspectRatio));
                            mTopCoordinate = (Convert.ToDouble(y1 / aspectRatio2));
                            mRightCoordinate = (Convert.ToDouble(x2 / aspectRatio));
                            mBottomCoordinate = (Convert.ToDouble(y2 / aspectRatio2));
                        }
                        if (rotation == Page.Rotate.e_90)
                        {
                            aspectRatio = mainImage.Height / docHeight;
                            aspectRatio2 = mainImage.Width / docWidth;
                            mLeftCoordinate = docWidth - (Convert.ToDouble(y2 / aspectRatio2));
                            mBottomCoordinate = (Convert.ToDouble(x1 / aspectRatio));
                            mRightCoordinate = docWidth - (Convert.ToDouble(y1 / aspectRatio2));
                            mTopCoordinate = (Convert.ToDouble(x2 / aspectRatio));
                        }
                        if (rotation == Page.Rotate.e_180)
                        {
                            aspectRatio = mainImage.Width / docWidth;
                            aspectRatio2 = mainImage.Height / docHeight;
                            mLeftCoordinate = docWidth - (Convert.ToDouble(x2 / aspectRatio));
                            mBottomCoordinate = docHeight - (Convert.ToDouble(y2 / aspectRatio2));
                            mRightCoordinate = docWidth - (Convert.ToDouble(x1 / aspectRatio));
                            mTopCoordinate = docHeight - (Convert.ToDouble(y1 / aspectRatio2));
                        }
                        if (rotation == Page.Rotate.e_270)
                        {
                            aspectRatio = mainImage.Height / docHeight;
                            aspectRatio2 = mainImage.Width / docWidth;
                            mLeftCoordinate = (Convert.ToDouble(y1 / aspectRatio2));
                            mBottomCoordinate = docHeight - (Convert.ToDouble(x2 / aspectRatio));
                            mRightCoordinate = (Convert.ToDouble(y2 / aspectRatio2));
                            mTopCoordinate = docHeight - (Convert.ToDouble(x1 / aspectRatio));
                        }
                    }

                    Rect box = new Rect(mLeftCoordinate, mBottomCoordinate, mRightCoordinate, mTopCoordinate);
                    // Without a filter rectangle, the media box of the first record's page is
                    // used, and it stays in place for all later records.
                    if (captureCandidate == null)
                    {
                        captureCandidate = rctMediaBox;
                    }
                    // IntersectRect trims box to the filter rectangle and reports whether they
                    // overlap. Records outside it add nothing.
                    if (box.IntersectRect(captureCandidate, box))
                    {
                        Square square = Square.Create(doc, box);
                        square.SetContentRect(box);
                        Annot.BorderStyle bs = new Annot.BorderStyle(Annot.BorderStyle.Style.e_solid, 0.2);
                        square.SetBorderStyle(bs);
                        currentPageToWorkOn.AnnotPushFront(square);
                        updateAnnots.Add(square);
                        doc.Lock();
                        Bitmap largeImage = CaptureRegion(doc, currentPageToWorkOn, mLeftCoordinate, mBottomCoordinate, mRightCoordinate, mTopCoordinate);
                        doc.Unlock();

                        // Selection is replaced for each record, so after the loop the main form's
                        // list holds only the last square added, and the view's own selection is
                        // empty.
                        GetMainFormObject().ClearSelectedAnnotationList();
                        characteristics.Add(new BoxCharacteristics(doc, currentPageToWorkOn.GetIndex(), largeImage, square, text, rotation));
                        GetMainFormObject().AddItemToSelectedAnnotationList(square);
                        GetMainFormObject().addDataInsideBoxCharacteristicsGrid();
                        SelectedAnnotations.Clear();
                    }
                    record_num++;
                }
            }
        }

        /// <summary>
        /// Puts the pair in ascending order and leaves equal values alone. For example, (120, 40)
        /// becomes (40, 120).
        /// </summary>
        public static void swapCoordinates(ref double x, ref double y)
        {
            if (x > y)
            {
                double t = x;
                x = y;
                y = t;
            }
        }

        #endregion

        #endregion
    }
}
