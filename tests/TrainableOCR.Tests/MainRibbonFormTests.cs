/*
 * Drives the trainer's main form through ribbon clicks, drags, panel buttons and editors, then
 * checks the drawings, boxes, grid rows and status captions that result. Each test opens drawings
 * with Open, which repeats the steps the form runs for an opened file, and then works on whichever
 * DrawingView is active in the multi view. Box corners are given in page points and turned into
 * screen pixels by Screen before a drag, so the asserted page coordinates match what was dragged.
 * Boxes are read from the static DrawingView.characteristics list, which the removal tests show is
 * shared across all open drawings.
 */
using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Grid;
using pdftron.PDF;
using Xunit;
using Point = System.Drawing.Point;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace TrainableOCR.Tests
{
    /// <summary>The jobs of the OCR trainer, driven through its main form as the program joins it.</summary>
    public class MainRibbonFormTests : FormTests
    {
        /// <summary>
        /// The container of all drawing tabs; View reads its ActiveDrawingView, so every helper
        /// follows tab switches and removals.
        /// </summary>
        private readonly MultiDrawingView views;

        public MainRibbonFormTests()
        {
            views = Ui.Field<MultiDrawingView>(form, "multiDrawingView");
        }

        /// <summary>What openDrawing does with each file the open dialog gives.</summary>
        private PDFDoc Open(string path)
        {
            // Taken before the load, because path goes in by ref and the load may hand back
            // another path (an image comes back as the PDF written beside it, as the first test
            // checks); only a lowercase .tif ending sets the flag.
            bool tiff = path.EndsWith(".tif");
            PDFDoc doc = Drawing.LoadDrawingFromFile(ref path);
            // The view gets the document first; the previous-data step then works on the drawing
            // already shown, and in the reload test it is the step that asks the question and
            // rebuilds saved boxes.
            drawing.AddDrawingToView(doc, tiff);
            drawing.LoadPreviousDataRelatedToDrawingFile(doc);
            Ui.Pump();
            return doc;
        }

        /// <summary>
        /// Re-read on every use, so after a tab switch or a removal it names the newly active view.
        /// </summary>
        private DrawingView View => views.ActiveDrawingView;
        /// <summary>
        /// The box counter, asserted as current/total, such as "2/3".
        /// </summary>
        private string Label => Ui.Field<Control>(form, "labelControlCharacteristicsNumber").Text;
        private T Item<T>(string name) => Ui.Field<T>(form, name);

        /// <summary>A click on a panel button (they take no focus, so PerformClick would not click them).</summary>
        private void Press(string button) => Ui.Call(Item<Button>(button), "OnClick", EventArgs.Empty);
        private GridView Grid => form.GetBoxCharacteristicsGridView();

        /// <summary>Drags a box on the page in extract mode; the box is between the two points.</summary>
        private BoxCharacteristics Extract(int x1, int y1, int x2, int y2)
        {
            Ui.Click(form, "barBtnExtract");
            Ui.Drag(View, x1, y1, x2, y2);
            // A drag in extract mode appends its box to the end of the shared list, so the last
            // entry is the one just made.
            return DrawingView.characteristics.Last();
        }

        private Point Screen(double x, double y)
        {
            // Converts in place from page points on the current page to view pixels; rounding
            // rather than truncation keeps the dragged corner within half a pixel of the asked
            // point.
            View.ConvPagePtToScreenPt(ref x, ref y, View.GetCurrentPage());
            return new Point((int)Math.Round(x), (int)Math.Round(y));
        }

        [Fact]
        public void AddDrawing_PdfLosesItsSquares_ImageBecomesPdfBeside_EachGetsATab()
        {
            PDFDoc pdf = Open(Ui.MakePdf(folder, "two.pdf", 2));
            // No annotation may be left on page 1 after the open, before any box is extracted.
            Assert.Equal(0, pdf.GetPage(1).GetNumAnnots());

            string png = Path.Combine(folder, "scan.png");
            using (var bmp = new Bitmap(200, 100))
            {
                // A flat gray of 120 in every channel, checked again after the conversion by
                // rendering the new PDF page.
                using (Graphics g = Graphics.FromImage(bmp)) g.Clear(Color.FromArgb(120, 120, 120));
                bmp.Save(png, System.Drawing.Imaging.ImageFormat.Png);
            }
            PDFDoc image = Open(png);

            Assert.True(File.Exists(Path.Combine(folder, "scan.pdf")));
            Assert.Equal(1, image.GetPageCount());
            Assert.Equal(150, image.GetPage(1).GetMediaBox().Width(), 1);   // 200 px at 96 dpi
            // Renders the converted page and samples its centre; a red value of 120 within 2 shows
            // the picture kept its pixel values.
            using (var draw = new PDFDraw())
            using (Bitmap page = draw.GetBitmap(image.GetPage(1)))
                Assert.Equal(120, page.GetPixel(page.Width / 2, page.Height / 2).R, 2.0);
            // Tab names follow opening order and carry the converted PDF's name for the image.
            Assert.Equal(new[] { "two.pdf", "scan.pdf" }, views.GetAllOpenedDrawingTabNames());

            string broken = Path.Combine(folder, "broken.png");
            File.WriteAllText(broken, "not a picture");
            // Text under an image extension gives null instead of a document or an exception.
            Assert.Null(Drawing.LoadDrawingFromFile(ref broken));
        }

        [Fact]
        public void AddDrawing_JpegWithoutResolution_BecomesAOnePagePdfAt96Dpi()
        {
            string jpg = Path.Combine(folder, "photo.jpg");
            using (var bmp = new Bitmap(192, 96))
                bmp.Save(jpg, System.Drawing.Imaging.ImageFormat.Jpeg);   // Mono's JPEG stores no resolution
            Open(jpg);

            using (var pdf = new PDFDoc(Path.Combine(folder, "photo.pdf")))
            {
                Assert.Equal(1, pdf.GetPageCount());
                Rect box = pdf.GetPage(1).GetMediaBox();
                // 192 x 96 px at 96 dpi is 2 x 1 inches, so 144 x 72 points.
                Assert.Equal(new[] { 144.0, 72.0 }, new[] { box.Width(), box.Height() });
            }
            // The page total after the slash: one page.
            Assert.Equal("/1", Item<DevExpress.XtraBars.BarEditItem>("barEditNavSpecify").Caption);
        }

        [Fact]
        public void Extract_DragAddsASquareAndAQuestionMarkBoxWithItsPicture()
        {
            PDFDoc doc = Open(Ui.MakePdf(folder, "a.pdf", 1));
            // A 72 x 100 point drag from page point (100, 300) to (172, 400).
            Point a = Screen(100, 300), b = Screen(172, 400);
            BoxCharacteristics box = Extract(a.X, a.Y, b.X, b.Y);

            Assert.Single(DrawingView.characteristics);
            Assert.Equal("?", box.Value);
            Assert.Equal(1, doc.GetPage(1).GetNumAnnots());   // the rubber band is gone, the square stays
            // The box keeps the dragged corners in page points: left 100, and bottom 400, the
            // larger y of the drag.
            Assert.Equal(100, box.Left, 1.0);
            Assert.Equal(400, box.Bottom, 1.0);
            Assert.Equal(300, box.Img.Width, 15.0);          // 72 points at 300 dpi
            // The new box's grid row is selected and the counter shows it as first of one.
            Assert.Equal(new[] { 0 }, Grid.GetSelectedRows());
            Assert.Equal("1/1", Label);
        }

        [Fact]
        public void RemoveDrawing_AfterYes_ItsBoxesRowsAndTabGo()
        {
            Open(Ui.MakePdf(folder, "a.pdf", 1));
            Point a = Screen(100, 300), b = Screen(200, 400);
            Extract(a.X, a.Y, b.X, b.Y);
            Open(Ui.MakePdf(folder, "b.pdf", 1));

            // Answering No to the confirmation leaves both drawings open.
            Ui.Answer("No", () => Ui.Click(form, "barBtnRemoveDrawing"));
            Assert.Equal(2, views.DrawingViewCount);
            string question = Ui.Answer("Yes", () => Ui.Click(form, "barBtnRemoveDrawing"));

            Assert.Equal("Trainable OCR", question);
            // Removing a.pdf also takes its one box out of the shared list and clears the grid
            // selection; b.pdf, which has no boxes, stays.
            Assert.Empty(DrawingView.characteristics);
            Assert.Empty(Grid.GetSelectedRows());
            Assert.Equal(new[] { "b.pdf" }, views.GetAllOpenedDrawingTabNames());
        }

        [Fact]
        public void RemoveDrawing_OfTheFirstTab_ShowsTheOtherDrawnWithItsStatus()
        {
            Open(Ui.MakePdf(folder, "a.pdf", 1));
            Point a = Screen(100, 300), b = Screen(150, 350);
            Extract(a.X, a.Y, b.X, b.Y);
            Open(Ui.MakePdf(folder, "three.pdf", 3));
            // The view sits two parents below the tab control that holds every drawing tab.
            var tabs = (DevExpress.XtraTab.XtraTabControl)View.Parent.Parent;
            tabs.SelectedTabPage = tabs.TabPages[1];
            Ui.Pump();
            // Each drawing gets one box, and the second tab is zoomed in one step so that its zoom
            // differs from the first's.
            Extract(a.X, a.Y, b.X, b.Y);
            Ui.Click(form, "barBtnZoomIn");
            DrawingView other = View;
            tabs.SelectedTabPage = tabs.TabPages[0];
            Ui.Pump();

            Ui.Answer("Yes", () => Ui.Click(form, "barBtnRemoveDrawing"));
            Ui.Pump();

            // Once the first tab goes, the remaining view becomes the active one.
            Assert.Same(other, View);
            Assert.True(View.Visible);
            using (var shot = new Bitmap(View.Width, View.Height))
            {
                View.DrawToBitmap(shot, new Rectangle(0, 0, shot.Width, shot.Height));
                Point g = Screen(200, 650);
                // The view is captured as painted and sampled at page point (200, 650), which must
                // show Color.Gray rather than an undrawn view.
                Assert.Equal(Color.Gray.ToArgb(), shot.GetPixel(g.X, g.Y).ToArgb());
            }
            // The status bar shows the remaining drawing's state: its three pages, its own zoom
            // and its single box as 1/1.
            Assert.Equal("/3", Item<DevExpress.XtraBars.BarEditItem>("barEditNavSpecify").Caption);
            // The zoom caption is the zoom divided by ActualSizeMultiplier, formatted as a
            // percentage with one decimal.
            Assert.Equal((View.GetZoom() / View.ActualSizeMultiplier).ToString("p1"), Item<DevExpress.XtraBars.BarItem>("statusBtnZoom").Caption);
            Assert.Equal("1/1", Label);
        }

        [Fact]
        public void Extract_ClipsTheDraggedBoxToTheCropBox()
        {
            Open(Ui.MakePdf(folder, "a.pdf", 1));
            Point a = Screen(500, 700), b = Screen(700, 900);
            BoxCharacteristics box = Extract(a.X, a.Y, b.X, b.Y);

            // The drag runs from page point (500, 700) to (700, 900), past the crop box; right and
            // bottom are cut to its edges at 612 and 792, while the left edge, inside it, stays at
            // 500.
            Assert.Equal(new[] { 612, 792 }, new[] { box.Right, box.Bottom });
            Assert.Equal(500, box.Left, 2.0);
        }

        [Fact]
        public void Rotate_TurnsTheCurrentPageAQuarterEachWay()
        {
            PDFDoc doc = Open(Ui.MakePdf(folder, "a.pdf", 1));
            Ui.Click(form, "barBtnRotateClockwise");
            Assert.Equal(Page.Rotate.e_90, doc.GetPage(1).GetRotation());
            Ui.Click(form, "barBtnRotateCounterClockwise");
            // From e_90, two counter-clockwise turns give 90 - 90 - 90 = -90, which wraps to
            // e_270.
            Ui.Click(form, "barBtnRotateCounterClockwise");
            Assert.Equal(Page.Rotate.e_270, doc.GetPage(1).GetRotation());

            // A turned page maps its points turned: the page's top left corner is now at the view's bottom left.
            double x = 0, y = 792;
            View.ConvPagePtToScreenPt(ref x, ref y, 1);
            Point origin = Screen(0, 0);
            // On screen the turned corner is at most a pixel above the origin and strictly left of
            // it.
            Assert.True(y > origin.Y - 1 && x < origin.X);
        }

        [Fact]
        public void Zoom_FitsHundredStepsTrackBarAndAreaTool()
        {
            Open(Ui.MakePdf(folder, "a.pdf", 1));
            // Captured before any fit, so the 100 % and step checks compare against actual size
            // and not against the last fit.
            double actual = View.ActualSizeMultiplier;

            Ui.Click(form, "barBtnFitWidth");
            // Fit width scales the 612-point page width to the client width less 16 pixels.
            Assert.Equal(View.ClientSize.Width - 16, 612 * View.GetZoom(), 1.0);
            Ui.Click(form, "barBtnFitHeight");
            // Fit height makes the canvas exactly as tall as the view.
            Assert.Equal(View.GetViewHeight(), View.GetCanvasHeight(), 1.0);
            Ui.Click(form, "barBtnFitPage");
            // Fit page keeps the whole 792-point height within the client area.
            Assert.True(792 * View.GetZoom() <= View.ClientSize.Height);

            Ui.Click(form, "barBtnZoomHundred");
            Assert.Equal(actual, View.GetZoom(), 6);
            Assert.Equal(1.0.ToString("p1"), Item<DevExpress.XtraBars.BarItem>("statusBtnZoom").Caption);
            Ui.Click(form, "barBtnZoomIn");
            Assert.Equal(actual * 1.25, View.GetZoom(), 6);
            Ui.Click(form, "barBtnZoomOut");
            // Steps multiply rather than add: in is x1.25 and out is x0.75, so in then out ends at
            // 0.9375 of actual size, not back at 100 %.
            Assert.Equal(actual * 1.25 * 0.75, View.GetZoom(), 6);

            Item<DevExpress.XtraBars.BarEditItem>("statusTrackZoom").EditValue = 7;    // 200 %
            Assert.Equal(actual * 2, View.GetZoom(), 6);

            Ui.Click(form, "barBtnZoomToArea");
            Assert.Equal(PDFViewCtrl.ToolMode.e_zoom_in, View.GetToolMode());
            double before = View.GetZoom();
            Ui.Drag(View, 10, 10, 60, 40);
            // A 50 x 30 pixel area drag must zoom in more than fivefold.
            Assert.True(View.GetZoom() > before * 5);
            Ui.Click(form, "barBtnPan");
            Assert.Equal(PDFViewCtrl.ToolMode.e_pan, View.GetToolMode());
        }

        [Fact]
        public void ZoomSteps_AreClampedTo500()
        {
            Open(Ui.MakePdf(folder, "a.pdf", 1));
            View.SetZoom(450);
            // 450 x 1.25 = 562.5, which is clamped to the 500 ceiling.
            drawing.ZoomIncrease(1);
            Assert.Equal(500, View.GetZoom());
            View.SetZoom(0.011);
            // 0.011 x 0.75 = 0.00825, which is raised to the 0.01 floor.
            drawing.ZoomIncrease(-1);
            Assert.Equal(0.01, View.GetZoom());
        }

        [Fact]
        public void ZoomDialog_RefusesAnInvalidPercentage_AndAppliesAValidOne()
        {
            Open(Ui.MakePdf(folder, "a.pdf", 1));
            string error = null;
            // The Zoom click does not return while the dialog is up, so the dialog is filled from
            // this timer's ticks, which keep running during that wait.
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                // Ticks that come before the dialog is visible do nothing and leave the work to a
                // later tick.
                var dialog = Application.OpenForms.OfType<ZoomDialog>().FirstOrDefault(f => f.Visible);
                if (dialog == null) return;
                // Stopped first so that no later tick runs this block again while the dialog is
                // still closing.
                timer.Stop();
                var text = Ui.Field<DevExpress.XtraEditors.TextEdit>(dialog, "txtCustZoom");
                text.Text = "abc";
                // Validation is what sets ErrorText for the non-numeric entry, which is read
                // before the valid value replaces it.
                dialog.ValidateChildren();
                error = text.ErrorText;
                // 50 is taken as a percentage of actual size, hence the 0.5 x ActualSizeMultiplier
                // asserted below.
                text.Text = "50";
                dialog.ValidateChildren();
                Ui.Field<Button>(dialog, "btnOK").PerformClick();
            };
            timer.Start();
            Ui.Click(form, "barBtnZoom");

            Assert.StartsWith("The value must be between", error);
            Assert.Equal(View.ActualSizeMultiplier * 0.5, View.GetZoom(), 6);
        }

        [Fact]
        public void PageNavigation_FirstPreviousNextLast()
        {
            Open(Ui.MakePdf(folder, "three.pdf", 3));
            var page = Item<DevExpress.XtraBars.BarEditItem>("barEditNavSpecify");
            Ui.Click(form, "barBtnNavLast");
            Assert.Equal(3, View.GetCurrentPage());
            Ui.Click(form, "barBtnNavPrev");
            // After Last and then Previous, the page editor's value reads 2 while its caption
            // keeps the total, /3.
            Assert.Equal(2, page.EditValue);
            Ui.Click(form, "barBtnNavFirst");
            Assert.Equal(1, View.GetCurrentPage());
            Ui.Click(form, "barBtnNavNext");
            Assert.Equal(2, View.GetCurrentPage());
            Assert.Equal("/3", page.Caption);
        }

        [Fact]
        public void Boxes_NavigateEditAndDelete()
        {
            PDFDoc doc = Open(Ui.MakePdf(folder, "a.pdf", 1));
            // Three 50 x 50 point boxes side by side with left edges at 100, 200 and 300, in list
            // and grid order.
            foreach (int x in new[] { 100, 200, 300 })
            {
                Point a = Screen(x, 300), b = Screen(x + 50, 350);
                Extract(a.X, a.Y, b.X, b.Y);
            }
            Press("btnFirst");
            Assert.Equal("1/3", Label);
            Press("btnNext");
            Press("btnNext");
            // Starting from the first box, Next twice and then Previous lands on the second of
            // three.
            Press("btnPrev");
            Assert.Equal("2/3", Label);

            BoxCharacteristics box = DrawingView.characteristics[1];
            Bitmap picture = box.Img;
            // Typing into the panel's editors updates the selected box at once: its grid cell, its
            // annotation's rectangle and its picture.
            Item<Control>("textEditValue").Text = "A";
            Item<Control>("textEditLeft").Text = "180";
            Assert.Equal("A", Grid.GetRowCellDisplayText(1, Grid.Columns["Value"]));
            Assert.Equal(180, box.Annotation.GetRect().x1);
            Assert.NotSame(picture, box.Img);
            // The box now runs from 180 to 250 points, 70 points wide; at 300 dpi that is 70 x 300
            // / 72 = 291.7, rounded to 292 pixels, within 3.
            Assert.Equal((int)Math.Round(70 * 300 / 72.0), box.Img.Width, 3.0);

            Press("btnLast");
            Assert.Equal("3/3", Label);
            // Delete goes through the grid's key handler and needs a Yes to the confirmation.
            string question = Ui.Answer("Yes", () => Ui.Call(form, "gridViewBoxCharacteristics_KeyDown", Grid, new KeyEventArgs(Keys.Delete)));
            Assert.Equal("Trainable OCR", question);
            Assert.Equal(2, DrawingView.characteristics.Count);
            Assert.Equal(2, doc.GetPage(1).GetNumAnnots());
            // The last box is gone along with its square, so the counter moves to the new last
            // one: 2 of 2.
            Assert.Equal("2/2", Label);
        }

        [Fact]
        public void Boxes_EditedWhileAnotherPageShows_StayOnTheirOwnPage()
        {
            PDFDoc doc = Open(Ui.MakePdf(folder, "two.pdf", 2));
            Point a = Screen(100, 300), b = Screen(150, 350);
            BoxCharacteristics box = Extract(a.X, a.Y, b.X, b.Y);
            Ui.Click(form, "barBtnNavNext");
            Assert.Equal(2, View.GetCurrentPage());

            // With page 2 showing, moving the left edge still edits the page-1 annotation and adds
            // nothing to page 2.
            Item<Control>("textEditLeft").Text = "80";
            Assert.Equal(80, box.Annotation.GetRect().x1);
            Assert.Equal(new[] { 1, 0 }, new[] { doc.GetPage(1).GetNumAnnots(), doc.GetPage(2).GetNumAnnots() });
        }

        [Fact]
        public void Boxes_QuestionMarkCellsAreRed_InsertSymbolReplacesTheValue()
        {
            Open(Ui.MakePdf(folder, "a.pdf", 1));
            Point a = Screen(100, 300), b = Screen(150, 350);
            BoxCharacteristics box = Extract(a.X, a.Y, b.X, b.Y);
            var style = new DevExpress.XtraEditors.Repository.AppearanceObject();
            // Calls the grid's style handler directly for row 0's Value cell; a ? value must paint
            // it red.
            Ui.Call(form, "gridViewBoxCharacteristics_RowCellStyle", Grid, new RowCellStyleEventArgs(0, Grid.Columns["Value"], style));
            Assert.Equal(Color.Red, style.BackColor);

            Press("btnInsertSymbol");
            Assert.True(Item<Control>("dockPanelInsertSymbol").Visible);
            var palette = Item<BelnoVio.Presentation.InsertGDTControl>("insertGDTControl");
            // The first button in the palette's first child container; clicking it writes that
            // button's text as the selected box's value.
            Button symbol = palette.Controls[0].Controls.OfType<Button>().First();
            symbol.PerformClick();
            Assert.Equal(symbol.Text, box.Value);
        }

        [Fact]
        public void TabChange_ShowsThatDrawingsPages_EscapeLeavesExtractMode()
        {
            Open(Ui.MakePdf(folder, "one.pdf", 1));
            Open(Ui.MakePdf(folder, "three.pdf", 3));
            var tabs = (DevExpress.XtraTab.XtraTabControl)View.Parent.Parent;
            tabs.SelectedTabPage = tabs.TabPages[1];
            Ui.Pump();
            // Selecting the second tab shows three.pdf's page total, not one.pdf's.
            Assert.Equal("/3", Item<DevExpress.XtraBars.BarEditItem>("barEditNavSpecify").Caption);

            Ui.Click(form, "barBtnExtract");
            var message = new Message();
            // ProcessCmdKey takes its Message by ref, so the arguments go in an array; Escape must
            // be handled (true) and send extract mode back to pan.
            object[] args = { message, Keys.Escape };
            Assert.True((bool)Ui.Call(form, "ProcessCmdKey", args));
            Assert.Equal(PDFViewCtrl.ToolMode.e_pan, View.GetToolMode());
        }
    }
}
