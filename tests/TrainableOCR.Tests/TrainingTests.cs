/*
 * Runs the training jobs end to end on PDFs drawn with PdfSharp: auto extract over page areas, a
 * save that trains a .traineddata and writes box files, and the reload of those box files when a
 * drawing is opened again. The second page of each generated PDF is drawn turned, so each test
 * also covers a page rotated clockwise in the view. Modal dialogs are answered from timer ticks in
 * Dialogs while the clicked action waits, and the trained data is checked by running the tesseract
 * command on rendered pages. Box files live in a BoxFiles folder under the application data
 * folder, and those named Training* are deleted after every test.
 */
using System;
using System.Diagnostics;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using pdftron.PDF;
using PdfSharp.Drawing;
using PdfSharp.Fonts;
using PdfSharp.Pdf;
using Xunit;

namespace TrainableOCR.Tests
{
    /// <summary>The training jobs (save a .traineddata, auto extract, reload box files) through the main form, with tesseract.</summary>
    public class TrainingTests : FormTests
    {
        /// <summary>
        /// Outside the per-test folder, so files written here would outlast a test unless Dispose
        /// removes them.
        /// </summary>
        private static readonly string work = Path.Combine(IXControls.IXPaths.GetApplicationDataFolder(), "TrainableOCR");

        public override void Dispose()
        {
            // Base disposal runs first, then the box files written or planted by the save and
            // reload tests are removed.
            base.Dispose();
            if (Directory.Exists(Path.Combine(work, "BoxFiles")))
                foreach (string box in Directory.GetFiles(Path.Combine(work, "BoxFiles"), "Training*"))
                    File.Delete(box);
        }

        private DrawingView View => Ui.Field<MultiDrawingView>(form, "multiDrawingView").ActiveDrawingView;

        /// <summary>
        /// Opens as non-TIFF, since every generated file is a PDF.
        /// </summary>
        private PDFDoc Open(string path)
        {
            PDFDoc doc = Drawing.LoadDrawingFromFile(ref path);
            drawing.AddDrawingToView(doc, false);
            drawing.LoadPreviousDataRelatedToDrawingFile(doc);
            Ui.Pump();
            return doc;
        }

        /// <summary>A PDF of 300 x 160 point pages, each with two words in large letters: on the first at x 30 and 200, base line 100;
        /// on the later ones running upwards, so that turned clockwise they read at x 30 and 100, base line 60 from the top.</summary>
        private string TextPdf(string name, params string[] words)
        {
            // The resolver is process-wide in PdfSharp, so it is set once and kept for later
            // calls.
            if (GlobalFontSettings.FontResolver == null)
                GlobalFontSettings.FontResolver = new DejaVuResolver();
            var pdf = new PdfDocument();
            // One page per pair of words; words must come in pairs, since an odd count makes
            // words[i + 1] run past the end.
            for (int i = 0; i < words.Length; i += 2)
            {
                PdfPage page = pdf.AddPage();
                page.Width = XUnit.FromPoint(300);
                page.Height = XUnit.FromPoint(160);
                using (XGraphics g = XGraphics.FromPdfPage(page))
                {
                    var font = new XFont("DejaVu Sans", 28);
                    if (i > 0)
                    {
                        // From the second page on, the origin moves to the bottom edge and the
                        // axes turn a quarter: with y pointing down, a drawn point (x, y) lands at
                        // page point (y, 160 - x), so the first word at (30, 60) starts at (60,
                        // 130) and the second at (100, 60) starts at (60, 60).
                        g.TranslateTransform(0, 160);
                        g.RotateTransform(-90);
                    }
                    g.DrawString(words[i], font, XBrushes.Black, 30, 60);
                    g.DrawString(words[i + 1], font, XBrushes.Black, i > 0 ? 100 : 200, 60);
                }
            }
            string path = Path.Combine(folder, name);
            pdf.Save(path);
            return path;
        }

        /// <summary>Auto extract over the page rectangle (points); returns the boxes it added.</summary>
        private BoxCharacteristics[] AutoExtract(double x1, double y1, double x2, double y2)
        {
            int before = DrawingView.characteristics.Count;
            Ui.Click(form, "barButtonItemAutoExtract");
            // Page points to screen pixels, then truncated to int rather than rounded.
            View.ConvPagePtToScreenPt(ref x1, ref y1, View.GetCurrentPage());
            View.ConvPagePtToScreenPt(ref x2, ref y2, View.GetCurrentPage());
            Ui.Drag(View, (int)x1, (int)y1, (int)x2, (int)y2);
            // Only the boxes appended after the count taken before the drag.
            return DrawingView.characteristics.Skip(before).ToArray();
        }

        /// <summary>
        /// Reads a horizontal line left to right; turned text is ordered by Top instead, as in the
        /// first test.
        /// </summary>
        private static string Text(BoxCharacteristics[] boxes) => string.Concat(boxes.OrderBy(b => b.Left).Select(b => b.Value));

        [Fact]
        public void AutoExtract_BoxesTheRecognizedCharactersInsideTheDrag()
        {
            Open(TextPdf("auto.pdf", "HELLO", "123", "CD", "34"));

            // Around HELLO only; the drag stops at x 180, short of 123 at x 200.
            BoxCharacteristics[] hello = AutoExtract(20, 80, 180, 140);
            Ui.Click(form, "barBtnNavNext");
            Ui.Click(form, "barBtnRotateClockwise");
            BoxCharacteristics[] turned = AutoExtract(20, 10, 80, 150);
            Ui.Click(form, "barBtnRotateCounterClockwise");

            // The view is now on page 2, so a drag over the place where page 1 has 123 finds
            // nothing.
            Assert.Empty(AutoExtract(180, 80, 290, 140));   // page 1's "123" stays on page 1
            Assert.Equal("HELLO", Text(hello));
            Assert.All(hello, b => Assert.True(b.Left >= 20 && b.Right <= 180 && b.Top >= 80 && b.Bottom <= 140 && b.PageNumber == 1));
            Assert.Equal("CD34", string.Concat(turned.OrderBy(b => b.Top).Select(b => b.Value)));
            Assert.All(turned, b => Assert.True(b.Left >= 36 && b.Right <= 64 && b.Top >= 27 && b.Bottom <= 140 && b.PageNumber == 2));
            // Auto extract mode is no longer on after the drags.
            Assert.False(form.IsAutoExtractEnable);
        }

        [Fact]
        public void Save_TrainsATraineddataFromBothPages_AndKeepsPaddedBoxFiles_ButNotWithoutBoxes()
        {
            // With no boxes yet, Save shows no dialog at all.
            Assert.Empty(Dialogs(null, () => Ui.Click(form, "barBtnSave")));

            string pdf = TextPdf("Training Doc.pdf", "HELLO", "123", "CD", "34");
            PDFDoc doc = Open(pdf);
            // HELLO plus 123 is eight characters with one box each; the page-2 pair, CD and 34,
            // gives four.
            Assert.Equal(8, AutoExtract(20, 80, 290, 140).Length);
            Ui.Click(form, "barBtnNavNext");
            Ui.Click(form, "barBtnRotateClockwise");
            Assert.Equal(4, AutoExtract(20, 10, 80, 150).Length);

            string trained = Path.Combine(folder, "shop.traineddata");
            // A save dialog takes the target path, then a message box reports the end of training.
            Assert.Equal(new[] { "save", "Training finished." }, Dialogs(trained, () => Ui.Click(form, "barBtnSave")));

            // Tesseract reads the rendered pages with the new language and gives back each pair of
            // words with a space between them.
            Assert.Equal("HELLO 123", Tesseract(doc.GetPage(1), "shop"));
            Assert.Equal("CD 34", Tesseract(doc.GetPage(2), "shop"));
            // Box files take the PDF's name with its space removed, plus the page rotation.
            string[] upright = File.ReadAllLines(Path.Combine(work, "BoxFiles", "TrainingDoc.e_0.box"));
            string[] turned = File.ReadAllLines(Path.Combine(work, "BoxFiles", "TrainingDoc.e_90.box"));
            Assert.Equal(new[] { "H", "E", "L", "L", "O", "1", "2", "3", "?" }, upright.Select(l => l.Split(' ')[0]));
            // Each file ends with a ? line holding a zero box and the other page's index: the
            // upright file points at page 1, the turned page, and the turned file at page 0.
            Assert.Equal("? 0 0 0 0 1", upright.Last());
            Assert.Equal(new[] { "C", "D", "3", "4", "?" }, turned.Select(l => l.Split(' ')[0]));
            Assert.Equal("? 0 0 0 0 0", turned.Last());
            // No TrainingDoc files stay directly in the work folder; they exist only under
            // BoxFiles.
            Assert.Empty(Directory.GetFiles(work, "TrainingDoc*"));
        }

        [Fact]
        public void Reload_AsksAndRebuildsTheSavedBoxes_ForANameWithSpaces()
        {
            // Box files as the save writes them: pixels at 300 dpi (300 / 72 per point), page index from 0.
            Directory.CreateDirectory(Path.Combine(work, "BoxFiles"));
            // 125, 250 and 375 pixels are 30, 60 and 90 points at 300 / 72, and page index 0 is
            // page 1, which gives H's asserted box of 30, 60, 60, 90 on page 1.
            File.WriteAllLines(Path.Combine(work, "BoxFiles", "TrainingReload.e_0.box"), new[] { "H 125 250 250 375 0", "? 0 0 0 0 1" });
            File.WriteAllLines(Path.Combine(work, "BoxFiles", "TrainingReload.e_90.box"), new[] { "? 0 0 0 0 0", "W 250 750 375 1000 1" });
            string pdf = TextPdf("Training Reload.pdf", "HELLO", "123", "WORLD", "456");

            // Opening a drawing that has saved box files asks first, and the Yes brings the boxes
            // back.
            Assert.Equal("Trainable OCR", Ui.Answer("Yes", () => Open(pdf)));

            BoxCharacteristics h = DrawingView.characteristics.Single(b => b.Value == "H");
            BoxCharacteristics w = DrawingView.characteristics.Single(b => b.Value == "W");
            Assert.Equal(new[] { 1, 30, 60, 60, 90 }, new[] { h.PageNumber, h.Left, h.Top, h.Right, h.Bottom });
            Assert.Equal(new[] { 2, 60, 60, 120, 90 }, new[] { w.PageNumber, w.Left, w.Top, w.Right, w.Bottom });
            // The e_90 in the file name comes back as the box's page rotation.
            Assert.Equal(Page.Rotate.e_90, w.PageRotation);
        }

        /// <summary>Runs the action, answering its save dialog with the path and its message boxes with OK; returns what they showed.</summary>
        private static System.Collections.Generic.List<string> Dialogs(string saveAs, System.Action action)
        {
            var shown = new System.Collections.Generic.List<string>();
            // Polls every 100 ms for the whole action, since the action does not return while a
            // modal form is up.
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                // A snapshot, because pressing a button closes the form and changes OpenForms
                // during the loop.
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Modal).ToList())
                {
                    Control[] all = Controls(f).ToArray();
                    // Message boxes are recognised by type name and their text is read from the
                    // private field msgbox_text; any other modal form is taken for the save
                    // dialog.
                    if (f.GetType().Name == "MessageBoxForm")
                        shown.Add((string)f.GetType().GetField("msgbox_text", System.Reflection.BindingFlags.Instance | System.Reflection.BindingFlags.NonPublic).GetValue(f));
                    else
                    {
                        shown.Add("save");
                        // The file name goes into the plain editable ComboBox (exact type,
                        // DropDown style), left empty when no path is given.
                        all.OfType<ComboBox>().First(c => c.GetType() == typeof(ComboBox) && c.DropDownStyle == ComboBoxStyle.DropDown).Text = saveAs ?? "";
                    }
                    // The & is stripped so that mnemonic captions such as &Save still match.
                    all.OfType<Button>().First(b => new[] { "OK", "Save" }.Contains(b.Text.Replace("&", ""))).PerformClick();
                }
            };
            timer.Start();
            action();
            // Disposing stops the timer, so no tick runs after the action has returned.
            timer.Dispose();
            return shown;
        }

        /// <summary>
        /// Every descendant control, depth first, each parent before its children.
        /// </summary>
        private static System.Collections.Generic.IEnumerable<Control> Controls(Control c) =>
            c.Controls.Cast<Control>().SelectMany(x => new[] { x }.Concat(Controls(x)));

        /// <summary>What tesseract reads on the page, as the program shows it (turned or not, without its boxes), with the trained data.</summary>
        private string Tesseract(Page page, string language)
        {
            string png = Path.Combine(folder, "page.png");
            using (var draw = new PDFDraw(300))
            {
                // Annotations are off so that the extracted squares do not show in the rendered
                // page.
                draw.SetDrawAnnotations(false);
                draw.Export(page, png, "PNG", null);
            }
            // Output - sends the text to standard output; --tessdata-dir points at the folder that
            // holds the saved .traineddata, --oem 0 selects the legacy engine and --psm 7 reads
            // the image as one line of text.
            var run = new ProcessStartInfo("tesseract", $"\"{png}\" - --tessdata-dir \"{folder}\" -l {language} --oem 0 --psm 7")
            { UseShellExecute = false, RedirectStandardOutput = true, RedirectStandardError = true };
            using (Process p = Process.Start(run))
            {
                // Standard output is read to the end before waiting for exit, so a full pipe
                // cannot stall the process.
                string text = p.StandardOutput.ReadToEnd();
                p.WaitForExit();
                return text.Trim();
            }
        }

        private class DejaVuResolver : IFontResolver
        {
            /// <summary>
            /// Every family and style resolves to the one DejaVu Sans face, read from its fixed
            /// system path.
            /// </summary>
            public FontResolverInfo ResolveTypeface(string familyName, bool bold, bool italic) => new FontResolverInfo("DejaVuSans");
            public byte[] GetFont(string faceName) => File.ReadAllBytes("/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf");
        }
    }
}
