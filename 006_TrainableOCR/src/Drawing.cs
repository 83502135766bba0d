/*
 * Opens PDF and image drawings, shows them in a multi-view host, and handles zoom, page rotation
 * and removal for the active view. openDrawing loads each chosen file through LoadDrawingFromFile,
 * which checks a PDF's security and strips its square annotations, or turns an image into a tiled
 * PDF through OpenImageTiled. It then adds a view for each drawing and offers to reload saved box
 * files for it. Each zoom method gets the active view and a scale factor, and shows the view's
 * zoom divided by that factor in the main form's status bar. RotatePage uses the document field
 * set by RotateDrawing, so RotateDrawing must run first.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using System.Drawing;
using pdftron.Common;
using pdftron.PDF;
using pdftron.SDF;
using System.IO;
using BelnoVio.lang;

namespace TrainableOCR
{
    internal class Drawing
    {
        /// <summary>
        /// The multi drawing view
        /// </summary>
        private MultiDrawingView multiDrawingView;
        /// <summary>
        /// The document
        /// </summary>
        private PDFDoc document;

        /// <summary>
        /// Initializes a new instance of the <see cref="Drawing"/> class.
        /// </summary>
        /// <param name="view">The view.</param>
        public Drawing(MultiDrawingView view)
        {
            multiDrawingView = view;
        }

        /// <summary>
        /// Opens the drawing.
        /// </summary>
        /// <returns></returns>
        public bool openDrawing()
        {
            bool bSucceffuly = false;

            string[] filenames;
            OpenFileDialog openFileDialog = new OpenFileDialog();

            string initialDir = string.Empty;
            var docs = multiDrawingView.GetLoadedDrawings();

            // The dialog opens in the folder of the most recently loaded drawing, or in the user's
            // Personal folder when nothing is loaded yet.
            if (docs != null && docs.Count > 0)
            {
                initialDir = Path.GetDirectoryName(docs[docs.Count - 1].GetFileName());
            }
            else
            {
                initialDir = Environment.GetFolderPath(Environment.SpecialFolder.Personal);
            }

            openFileDialog.InitialDirectory = initialDir;
            openFileDialog.Filter = AppStrings.filterDrawingFile;
            // Several files may be picked; each is loaded and gets its own view.
            openFileDialog.Multiselect = true;

            if (openFileDialog.ShowDialog() == DialogResult.OK)
            {
                filenames = openFileDialog.FileNames;

                // Each slot stays null when loading that file returned null or threw, which lets
                // the second loop retry it.
                PDFDoc[] loadedDocs = new PDFDoc[filenames.Length];
                // Load the selected drawing(file)
                for (int i = 0; i < filenames.Length; ++i)
                {
                    string filePath = filenames[i];
                    try
                    {
                        // filePath is a loop-local copy, so the .pdf path that the ref parameter
                        // writes back for an image is not kept here.
                        PDFDoc freshDoc = LoadDrawingFromFile(ref filePath);
                        if (freshDoc != null)
                        {
                            loadedDocs[i] = freshDoc;
                        }
                    }
                    catch (Exception ee)
                    {
                    }
                } // end for

                // Add drawings and drawing views
                for (int i = 0; i < filenames.Length; ++i)
                {
                    // The extension is read from the name the user picked, so an image that was
                    // converted to PDF is still flagged as TIFF here.
                    string filePath = filenames[i];
                    string ext = Path.GetExtension(filePath);
                    bool isTiff = false;
                    // For TIFF files isTiff becomes the useGDIRasterizer argument of
                    // AddDrawingToView; other files use the default of false.
                    if (string.Compare(ext, ".tiff", true) == 0 || string.Compare(ext, ".tif", true) == 0)
                    {
                        isTiff = true;
                    }

                    // AddDrawingToView resets the cursor after adding the view.
                    Cursor.Current = Cursors.WaitCursor;

                    PDFDoc freshDoc = loadedDocs[i]; // Already Loaded by a previous if it were 'active' drawings
                    if (freshDoc == null)
                    {
                        freshDoc = LoadDrawingFromFile(ref filePath);
                    }

                    if (freshDoc != null)
                    {
                        AddDrawingToView(freshDoc, isTiff);

                        // Runs after the view exists, because it looks the view up by document.
                        LoadPreviousDataRelatedToDrawingFile(freshDoc);

                        // True once at least one file was loaded and added, even if others failed.
                        bSucceffuly = true;

                    }

                }
            }

            return bSucceffuly;
        }

        /// <summary>
        /// Loads the drawing from file.
        /// </summary>
        /// <param name="filePath">The file path.</param>
        /// <returns></returns>
        public static PDFDoc LoadDrawingFromFile(ref string filePath)
        {
            PDFDoc retDoc = null;
            try
            {
                // The extension check ignores case, so .PDF takes this branch too; every other
                // extension is treated as an image.
                if (string.Compare(Path.GetExtension(filePath), ".pdf", true) == 0)
                {
                    retDoc = new PDFDoc(filePath);
                    bool noError;
                    try
                    {
                        // InitSecurityHandler returns true when the document can be opened, which
                        // makes noError false and keeps the document; a false return or a
                        // PDFNetException sets the result to null.
                        noError = !retDoc.InitSecurityHandler();                        
                    }
                    catch (PDFNetException ee)
                    {
                        noError = true;
                    }

                    if (noError)
                    {
                        retDoc = null;
                    }
                    else
                    {
                        // Only documents that open are flattened; see FlattenDrawing for what gets
                        // removed.
                        FlattenDrawing(retDoc, true);
                    }
                }
                else
                {
                    // An image is rebuilt as a PDF, then saved beside the source under the same
                    // stem with a .pdf extension, and the caller's filePath is changed to that
                    // path through ref.
                    retDoc = OpenImageTiled(filePath);
                    if (retDoc != null)
                    {
                        filePath = Path.Combine(Path.GetDirectoryName(filePath), Path.GetFileNameWithoutExtension(filePath)) + ".pdf";
                        retDoc.Save(filePath, SDFDoc.SaveOptions.e_incremental);
                    }
                }
            }
            catch (Exception ee)
            {
                // Any failure, including a failed save, returns null instead of throwing.
                retDoc = null;
            }

            return retDoc;
        }

        /// <summary>
        /// Adds the drawing to view.
        /// </summary>
        /// <param name="freshDocument">The fresh document.</param>
        public void AddDrawingToView(PDFDoc freshDocument, bool useGDIRasterizer = false)
        {
            // Creates a new DrawingView for the doc
            string filePath = freshDocument.GetFileName();
            // The view's title is the document's file name without its folder.
            multiDrawingView.AddViewForDrawing(freshDocument, Path.GetFileName(filePath), useGDIRasterizer);

            // Resets the wait cursor that openDrawing sets before it loads each file.
            Cursor.Current = Cursors.Default;
        }

        /// <summary>
        /// Removes the drawing.
        /// </summary>
        /// <returns></returns>
        public bool RemoveCurrentDrawing()
        {
            bool result = false;
            try
            {
                PDFDoc documnetTobeRemoved = multiDrawingView.ActiveDrawingView.GetDoc();
                MainRibbonForm mf = multiDrawingView.ActiveDrawingView.GetMainFormObject();
                if (documnetTobeRemoved != null)
                {
                    // Collects every extracted box that belongs to the drawing being closed,
                    // across all views.
                    List<BoxCharacteristics> listToDelete = DrawingView.characteristics.FindAll(x => true && (x.DocumentObject == documnetTobeRemoved));
                    if (MessageBox.Show(AppStrings.msgRemoveDrawingConfirm, AppStrings.trainableOCRApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) == DialogResult.Yes)
                    {
                        if (listToDelete.Count > 0)
                        {
                            foreach (BoxCharacteristics cbs in listToDelete)
                            {
                                // Remove Item for Search
                                mf.removeItemFromBoxCharacteristicsBindingSource(DrawingView.characteristics.IndexOf(cbs));
                                DrawingView.characteristics.Remove(cbs);
                            }

                            mf.ClearSelectedAnnotationList();
                            // After the removal the last remaining box, from any drawing, becomes
                            // the selection, and both label counts are set to the total left.
                            if (DrawingView.characteristics.Count > 0)
                            {
                                mf.AddItemToSelectedAnnotationList(DrawingView.characteristics.Last().Annotation);
                                mf.updateExtractionPanelControlValues(DrawingView.characteristics.Last());
                                mf.setCharacteristicsLabelValue(DrawingView.characteristics.Count, DrawingView.characteristics.Count);
                            }
                            else
                            {
                                mf.clearAllContentsFromExtractionPanelUI();
                            }
                        }

                        // The view is closed only after the user confirms, whether or not the
                        // drawing had any boxes.
                        multiDrawingView.RemoveViewForDrawing(documnetTobeRemoved);

                        result = true;
                    }
                    else
                    {
                        // Answering No leaves the drawing and its boxes untouched.
                        result = false;
                    }

                }
            }
            catch (Exception ee)
            {
            }

            return result;
        }

        /// <summary>
        /// Scales the to actual size.
        /// </summary>
        public void scaleToActualSize()
        {
            double scaleFactor = 1;
            // GetActiveDrawingView fills scaleFactor; SetZoom shows that a view zoom of visualZoom
            // times scaleFactor is reported as visualZoom.
            PDFViewSelection view = multiDrawingView.GetActiveDrawingView(ref scaleFactor);

            if (view != null)
            {
                // The mode is set to fit height first, and then the zoom is set explicitly to
                // scaleFactor, which reports as 1.
                view.SetPageViewMode(PDFViewCtrl.PageViewMode.e_fit_height);
                view.SetZoom(scaleFactor);
                view.UpdatePageLayout();
                multiDrawingView.ActiveDrawingView.GetMainFormObject().RefreshStatusBarZoomControls(1);
            }
        }

        /// <summary>
        /// Zooms to fit.
        /// </summary>
        /// <param name="fitWidth">if set to <c>true</c> [fit width].</param>
        public void ZoomToFit(Boolean fitWidth)
        {
            double scaleFactor = 1;
            PDFViewSelection view = multiDrawingView.GetActiveDrawingView(ref scaleFactor);
            if (view != null)
            {
                if (fitWidth)
                {
                    view.SetPageViewMode(PDFViewCtrl.PageViewMode.e_fit_width);
                }
                else
                {
                    // Zooms to fit the height by scaling the current zoom by the ratio of view
                    // height to canvas height; for example, a 600 pixel view with a 1200 pixel
                    // canvas at zoom 2 gives 0.5 × 2 = 1.
                    double windowHeight = view.GetViewHeight();
                    double currentCanvasHeight = view.GetCanvasHeight();

                    view.SetZoom((windowHeight / currentCanvasHeight) * view.GetZoom());
                    view.UpdatePageLayout();
                }

                // Reported as the view zoom divided by scaleFactor, the same as the other zoom
                // methods.
                multiDrawingView.ActiveDrawingView.GetMainFormObject().RefreshStatusBarZoomControls(view.GetZoom() / scaleFactor);
            }
        }

        /// <summary>
        /// Fits the page.
        /// </summary>
        public void fitPage()
        {
            double scaleFactor = 1;
            PDFViewSelection view = multiDrawingView.GetActiveDrawingView(ref scaleFactor);
            if (view != null)
            {
                // Fit-page mode picks the zoom itself, so it is read back after the mode is set.
                view.SetPageViewMode(PDFViewCtrl.PageViewMode.e_fit_page);
                multiDrawingView.ActiveDrawingView.GetMainFormObject().RefreshStatusBarZoomControls(view.GetZoom() / scaleFactor);
            }
        }

        /// <summary>
        /// Zooms the increase.
        /// </summary>
        /// <param name="sign">The sign.</param>
        public void ZoomIncrease(float sign)
        {
            double scaleFactor = 1;
            PDFViewSelection view = multiDrawingView.GetActiveDrawingView(ref scaleFactor);
            if (view != null)
            {
                // sign scales the step: 1 zooms in by 25% and -1 zooms out by 25%, so zoom 2
                // becomes 2.5 or 1.5.
                double newZoom = (1 + (sign * 0.25)) * view.GetZoom();

                // restrict the bounds of Zoom
                if (newZoom < 0.01)
                {
                    newZoom = 0.01;
                }
                else if (newZoom > 500)
                {
                    newZoom = 500;
                }

                view.SetZoom(newZoom);
                view.UpdatePageLayout();
                multiDrawingView.ActiveDrawingView.GetMainFormObject().RefreshStatusBarZoomControls(newZoom / scaleFactor);
            }
        }

        /// <summary>
        /// Sets the zoom.
        /// </summary>
        /// <param name="visualZoom">The visual zoom.</param>
        public void SetZoom(double visualZoom)
        {
            double scaleFactor = 1;
            PDFViewSelection view = multiDrawingView.GetActiveDrawingView(ref scaleFactor);
            if (view != null)
            {

                // visualZoom is in the units the status bar shows, so it is multiplied by
                // scaleFactor to get the view's own zoom; for example, visualZoom 1.5 with a
                // factor of 2 sets zoom 3.
                view.SetZoom(visualZoom*scaleFactor);
                view.UpdatePageLayout();
                multiDrawingView.ActiveDrawingView.GetMainFormObject().RefreshStatusBarZoomControls(visualZoom);
            }
        }



        /// <summary>
        /// Rotates the drawing.
        /// </summary>
        /// <param name="clockwise">if set to <c>true</c> [clockwise].</param>
        public void RotateDrawing(Boolean clockwise)
        {
            // Saving Current Foucused View
            DrawingView currentView = multiDrawingView.ActiveDrawingView;
            if(currentView != null)
            {
                // Stores the active document in the field that RotatePage reads.
                document = currentView.Drawing;
                    int pageNum = currentView.GetCurrentPage();
                    // RotatePage takes the opposite flag, so clockwise true becomes
                    // counterClockwise false.
                    RotatePage(pageNum, !clockwise);

                    Page.Rotate currentRotation = document.GetPage(pageNum).GetRotation();

                    // Update Currnet DrawingView View 
                    currentView.UpdatePageLayout();
                    // The layout is recalculated and then redrawn so the new page orientation
                    // shows right away.
                    currentView.Update();

            }
            
        }

        /// <summary>
        /// Rotates the page.
        /// </summary>
        /// <param name="pageNumber">The page number.</param>
        /// <param name="counterClockwise">if set to <c>true</c> [counter clockwise].</param>
        public void RotatePage(int pageNumber, Boolean counterClockwise)
        {
            Page pg = document.GetPage(pageNumber);

            // The document is locked while the page rotation is changed.
            document.Lock();

            int rotationMultitplier = counterClockwise ? 3 : 1; // 4x90 == 360
            // Rotation values 0–3 stand for steps of 90 degrees. Adding 1 turns clockwise and
            // adding 3 is one step back, modulo 4; for example, e_270 (3) + 1 gives e_0, and e_0 +
            // 3 gives e_270.
            Page.Rotate pageRotation = (Page.Rotate)(((int)pg.GetRotation() + rotationMultitplier) % 4);

            pg.SetRotation(pageRotation);
            
            document.Unlock();
        }

        /// <summary>
        /// Opens the image tiled.
        /// </summary>
        /// <param name="filename">The filename.</param>
        /// <returns></returns>
        public static PDFDoc OpenImageTiled(string filename)
        {
            PDFDoc doc = null;

            try
            {
                doc = new PDFDoc();
                ElementBuilder b = new ElementBuilder();
                ElementWriter writer = new ElementWriter();

                using (System.Drawing.Bitmap full_image = (System.Drawing.Bitmap)System.Drawing.Image.FromFile(filename))
                {
                    // Mono reports 0 dpi for an image that stores no resolution, where Windows reports 96.
                    float hres = full_image.HorizontalResolution > 0 ? full_image.HorizontalResolution : 96;
                    float vres = full_image.VerticalResolution > 0 ? full_image.VerticalResolution : 96;
                    // A multi-frame TIFF becomes one PDF page per frame; single-frame formats give
                    // one page.
                    int pageCount = full_image.GetFrameCount(System.Drawing.Imaging.FrameDimension.Page);

                    // Every tile is encoded as JPEG at quality 100 with these parameters.
                    ObjSet jpgEncoderSet = new ObjSet();
                    Obj jpgEncoderParams = jpgEncoderSet.CreateArray();
                    jpgEncoderParams.PushBack(jpgEncoderSet.CreateName("JPEG"));
                    jpgEncoderParams.PushBack(jpgEncoderSet.CreateName("Quality"));
                    jpgEncoderParams.PushBack(jpgEncoderSet.CreateNumber(100)); // Quality 100%

                    // Create new page for each tiff frame (Assumes single frame per page
                    for (int frameIterator = 0; frameIterator < pageCount; frameIterator++)
                    {
                        full_image.SelectActiveFrame(System.Drawing.Imaging.FrameDimension.Page, frameIterator);
                        int width = full_image.Width;
                        int height = full_image.Height;

                        // Scale to PDFPoints
                        double pagewidth = width * 72.0 / hres;
                        // Pixel sizes become PDF points at 72 per inch; for example, 2550 pixels
                        // at 300 dpi gives 2550 × 72 / 300 = 612 points.
                        double pageheight = height * 72.0 / vres;
                        Rect pagebox = new Rect(0, 0, pagewidth, pageheight);
                        Page pg = doc.PageCreate(pagebox);

                        writer.Begin(pg);

                        // 1024 pixels will be processed at a time
                        for (int x = 0; x < width; x += 1024)
                        {
                            // The last column holds the remaining pixels; for a 2550 pixel width
                            // the tiles are 1024, 1024 and 502 wide.
                            int w = Math.Min(1024, (width - x));
                            double pagewsize = w * 72 / hres;
                            double pagex = x * 72 / hres;

                            for (int y = 0; y < height; y += 1024)
                            {
                                int h = Math.Min(1024, (height - y));

                                using (System.Drawing.Bitmap partial = new System.Drawing.Bitmap(w, h))
                                {
                                    // Each tile keeps the source resolution so it matches the
                                    // point sizes worked out for it.
                                    partial.SetResolution(hres, vres);

                                    // Copy a region of the image into the new bitmap.
                                    using (System.Drawing.Graphics gr = System.Drawing.Graphics.FromImage(partial))
                                    {
                                        gr.DrawImage(full_image, 0, 0, new System.Drawing.Rectangle(x, y, w, h),
                                            System.Drawing.GraphicsUnit.Pixel);
                                    }

                                    // Create an RGB Image using an external encoder (supports BMP, DIB, GIF, EXIF, JPG, PNG, TIFF)
                                    pdftron.PDF.Image pdfImage = pdftron.PDF.Image.Create(doc.GetSDFDoc(), partial, jpgEncoderParams);

                                    // Create a PDF image element
                                    Element image_element = b.CreateImage(pdfImage, pagex, pagebox.Height() -
                                        (y + h - 1) * 72 / vres, pagewsize, h * 72 / vres);

                                    writer.WritePlacedElement(image_element);
                                }
                            }
                        }

                        writer.End();

                        // The page is added only after the writer has finished its content.
                        doc.PagePushBack(pg);
                    }

                    b.Dispose();
                    writer.Dispose();
                }
            }
            catch (Exception ee)
            {
                // Any failure while reading or converting the image returns null, which
                // LoadDrawingFromFile passes on.
                doc = null;
            }

            return doc;
        }

        // Loads the Box file along with the rotation extension and the page number if page number is available
        /// <summary>
        /// Loads the previous data related to drawing file.
        /// </summary>
        /// <param name="document">The document.</param>
        public void LoadPreviousDataRelatedToDrawingFile(PDFDoc document)
        {
            // The view must already exist for this document; openDrawing adds it before calling
            // this.
            DrawingView viewToAddToList = multiDrawingView.GetDrawingView(document);

            List<Annot> loadedAnots = new List<Annot>();
            // Box files are read from a BoxFiles folder under TrainableOCR in the application data
            // folder.
            string boxDirPath = Path.Combine(Path.Combine(IXControls.IXPaths.GetApplicationDataFolder(), "TrainableOCR"), @"BoxFiles");
            List<string> files = new List<string>();
            // The save names the box files after the drawing's stem without white space.
            string boxStem = System.Text.RegularExpressions.Regex.Replace(Path.GetFileNameWithoutExtension(document.GetFileName()), @"\s+", "");
            files.Add(boxStem + ".e_0.box");
            files.Add(boxStem + ".e_90.box");
            files.Add(boxStem + ".e_180.box");
            files.Add(boxStem + ".e_270.box");
            // This temporary image uses the stem with its white space and is deleted in the
            // finally block.
            string tifFile = Path.GetFileNameWithoutExtension(document.GetFileName()) + ".tif";
            bool boxFilePosibility = false;
            // Stores the orientation of the documet
            Page.Rotate orientation = Page.Rotate.e_0;

            // The user is asked at most once: the first box file found shows the prompt, and
            // either answer ends the loop.
            foreach (string file in files)
            {
                // Check availability of box file in local folder
                if (File.Exists(Path.Combine(boxDirPath, file)))
                {
                    DialogResult result = MessageBox.Show(String.Format(AppStrings.fmtLoadDataForDrawingConfirm, Path.GetFileName(document.GetFileName())), AppStrings.trainableOCRApplicationName, MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk);
                    if (result == DialogResult.Yes)
                    {
                        boxFilePosibility = true;
                        break;
                    }
                    else
                    {
                        boxFilePosibility = false;
                        break;
                    }
                }
            }

            try
            {
                Bitmap localizedBitmap = null;
                // Auto extraction is switched on while the box files load and switched off once
                // the selection is restored.
                viewToAddToList.GetMainFormObject().IsAutoExtractEnable = true;

                foreach (string file in files)
                {
                    
                    // Check availability of box file in local folder
                    if (File.Exists(Path.Combine(boxDirPath, file)) & (boxFilePosibility))
                    {
                        Cursor.Current= Cursors.WaitCursor;
                        ///Get the orientation of the page
                        string[] splittedArray = file.Split('.');
                        // The rotation tag is the second-to-last part split on '.', so
                        // "MyDrawing.e_90.box" gives "e_90" even when the stem itself contains
                        // dots.
                        string orient = splittedArray[splittedArray.Length - 2];
                        // Intializes the rotation  as 0 degree
                        TrainableOCRHelper.rotation = Page.Rotate.e_0;
                        // The page image is made only when it is missing, so localizedBitmap keeps
                        // the first box file's image for the later rotations.
                        if (!File.Exists(Path.Combine(boxDirPath, tifFile)))
                        {
                            localizedBitmap = TrainableOCRHelper.GenerateImageFile(document, Path.Combine(boxDirPath, tifFile));
                        }
                        // Any tag outside the four cases keeps the orientation of the previous
                        // file, starting from e_0.
                        switch (orient)
                        {
                            case "e_0":
                                orientation = Page.Rotate.e_0;

                                break;
                            case "e_90":
                                orientation = Page.Rotate.e_90;

                                break;
                            case "e_180":
                                orientation = Page.Rotate.e_180;
                                break;
                            case "e_270":
                                orientation = Page.Rotate.e_270;
                                break;
                        }
                        
                        // Boxes from every rotation file are added to loadedAnots, which is passed
                        // to the view's Update after the loop.
                        viewToAddToList.ExtractBoxFile(Path.Combine(boxDirPath, file), localizedBitmap, document, ref loadedAnots, orientation, false);
                    }
                }

                // Reselects the current selection so the extraction panel shows it after the boxes
                // load.
                viewToAddToList.GetMainFormObject().selectCharacteristics(viewToAddToList.GetMainFormObject().getIndexOfSelectedAnnotationFromList());
               
                viewToAddToList.GetMainFormObject().IsAutoExtractEnable = false;
                viewToAddToList.Update(loadedAnots);
            }
            catch (Exception ee)
            {
              
            }
            finally
            {

                // The temporary page image is deleted and the cursor reset even if extraction
                // throws.
                if (File.Exists(Path.Combine(boxDirPath, tifFile)))
                {
                    File.Delete(Path.Combine(boxDirPath, tifFile));
                }
            	Cursor.Current = Cursors.Default;
            }
            
        }

        /// <summary>
        /// Flattens the drawing.
        /// </summary>
        /// <param name="loadedDoc">The loaded doc.</param>
        /// <param name="flatten">if set to <c>true</c> [flatten].</param>
        private static void FlattenDrawing(PDFDoc loadedDoc, bool flatten)
        {
            // Passing false does nothing; LoadDrawingFromFile always passes true.
            if (flatten)
            {
                PageIterator itr = loadedDoc.GetPageIterator();
                while (itr.HasNext())
                {
                    Page pg = itr.Current();
                    Obj annots = pg.GetAnnots();
                    if (annots != null)
                    {
                        // Goes backward so that removing an annotation does not shift the indices
                        // of the ones not yet visited.
                        for (int i = annots.Size() - 1; i >= 0; i--)
                        {
                            Annot annot = pg.GetAnnot(i);
                            // Only valid square annotations are removed; all other annotation
                            // types stay on the page.
                            if (annot != null && annot.IsValid() && annot.GetType() == Annot.Type.e_Square)
                            {
                                pg.AnnotRemove(annot);
                            }
                        }
                    }
                    itr.Next();
                }
            }
        }
    }
}
