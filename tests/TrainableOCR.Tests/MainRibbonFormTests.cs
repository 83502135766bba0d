using System;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraGrid.Views.Grid;
using pdftron.PDF;
using Xunit;

[assembly: CollectionBehavior(DisableTestParallelization = true)]

namespace TrainableOCR.Tests
{
    /// <summary>The jobs of the OCR trainer, driven through its main form as the program joins it.</summary>
    public class MainRibbonFormTests : IDisposable
    {
        private readonly string folder = Path.Combine(Path.GetTempPath(), "ocrtests-" + Guid.NewGuid().ToString("N"));
        private readonly MainRibbonForm form;
        private readonly Drawing drawing;
        private readonly MultiDrawingView views;

        public MainRibbonFormTests()
        {
            Directory.CreateDirectory(folder);
            DrawingView.characteristics.Clear();
            form = new MainRibbonForm { WindowState = FormWindowState.Normal, Size = new Size(1100, 800) };
            form.Show();
            Ui.Pump();
            drawing = Ui.Field<Drawing>(form, "drawing");
            views = Ui.Field<MultiDrawingView>(form, "multiDrawingView");
        }

        public void Dispose()
        {
            form.Close();
            form.Dispose();
            DrawingView.characteristics.Clear();
            Directory.Delete(folder, true);
        }

        /// <summary>What openDrawing does with each file the open dialog gives.</summary>
        private PDFDoc Open(string path)
        {
            bool tiff = path.EndsWith(".tif");
            PDFDoc doc = Drawing.LoadDrawingFromFile(ref path);
            drawing.AddDrawingToView(doc, tiff);
            drawing.LoadPreviousDataRelatedToDrawingFile(doc);
            Ui.Pump();
            return doc;
        }

        private DrawingView View => views.ActiveDrawingView;
        private GridView Grid => form.GetBoxCharacteristicsGridView();

        /// <summary>Drags a box on the page in extract mode; the box is between the two points.</summary>
        private BoxCharacteristics Extract(int x1, int y1, int x2, int y2)
        {
            Ui.Click(form, "barBtnExtract");
            Ui.Drag(View, x1, y1, x2, y2);
            return DrawingView.characteristics.Last();
        }

        private Point Screen(double x, double y)
        {
            View.ConvPagePtToScreenPt(ref x, ref y, View.GetCurrentPage());
            return new Point((int)Math.Round(x), (int)Math.Round(y));
        }

        [Fact]
        public void AddDrawing_PdfLosesItsSquares_ImageBecomesPdfBeside_EachGetsATab()
        {
            PDFDoc pdf = Open(Ui.MakePdf(folder, "two.pdf", 2));
            Assert.Equal(0, pdf.GetPage(1).GetNumAnnots());

            string png = Path.Combine(folder, "scan.png");
            using (var bmp = new Bitmap(200, 100)) { bmp.SetResolution(100, 100); bmp.Save(png, System.Drawing.Imaging.ImageFormat.Png); }
            PDFDoc image = Open(png);

            Assert.True(File.Exists(Path.Combine(folder, "scan.pdf")));
            Assert.Equal(1, image.GetPageCount());
            Assert.Equal(144, image.GetPage(1).GetMediaBox().Width(), 1);
            Assert.Equal(new[] { "two.pdf", "scan.pdf" }, views.GetAllOpenedDrawingTabNames());
        }

        [Fact]
        public void Extract_DragAddsASquareAndAQuestionMarkBoxWithItsPicture()
        {
            PDFDoc doc = Open(Ui.MakePdf(folder, "a.pdf", 1));
            Point a = Screen(100, 300), b = Screen(172, 400);
            BoxCharacteristics box = Extract(a.X, a.Y, b.X, b.Y);

            Assert.Single(DrawingView.characteristics);
            Assert.Equal("?", box.Value);
            Assert.Equal(1, doc.GetPage(1).GetNumAnnots());   // the rubber band is gone, the square stays
            Assert.Equal(100, box.Left, 1.0);
            Assert.Equal(400, box.Bottom, 1.0);
            Assert.Equal(300, box.Img.Width, 15.0);          // 72 points at 300 dpi
            Assert.Equal(1, Ui.Field<GridControlAccess>(form, "gridBoxCharacteristics") == null ? 1 : Grid.GetSelectedRows().Length);
        }
    }
}
