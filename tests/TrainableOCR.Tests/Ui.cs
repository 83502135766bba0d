/*
 * Test support that opens the program's main form in a known state and drives it from outside.
 * FormTests makes a scratch temp folder, clears the shared DrawingView.characteristics list, shows
 * the form at a fixed size, pumps messages, then reads the non-public drawing field by reflection.
 * Dispose closes the form, clears the list again and deletes the folder. Ui reaches non-public
 * fields and methods by reflection, raises mouse handlers directly, clicks ribbon items, answers
 * message boxes from a timer while a modal action runs, and writes small PDF files as input.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using PdfSharp.Drawing;
using PdfSharp.Pdf;
using PdfSharp.Pdf.Annotations;

namespace TrainableOCR.Tests
{
    /// <summary>The main form as the program shows it, on a fresh list of boxes, with a scratch folder.</summary>
    public abstract class FormTests : IDisposable
    {
        /// <summary>
        /// The "N" format gives 32 hex digits without hyphens, so each test instance gets its own
        /// folder.
        /// </summary>
        protected readonly string folder = Path.Combine(Path.GetTempPath(), "ocrtests-" + Guid.NewGuid().ToString("N"));
        protected readonly MainRibbonForm form;
        private protected readonly Drawing drawing;

        protected FormTests()
        {
            Directory.CreateDirectory(folder);
            // characteristics is static, so it is cleared before and after each test; otherwise
            // boxes from one test would carry into the next.
            DrawingView.characteristics.Clear();
            form = new MainRibbonForm { WindowState = FormWindowState.Normal, Size = new System.Drawing.Size(1100, 800) };
            form.Show();
            // Processes the messages queued by Show, so the form is laid out before the test reads
            // it.
            Ui.Pump();
            drawing = Ui.Field<Drawing>(form, "drawing");
        }

        public virtual void Dispose()
        {
            form.Close();
            form.Dispose();
            DrawingView.characteristics.Clear();
            Directory.Delete(folder, true);
        }
    }

    /// <summary>Drives the program's form as a user would: handlers, mouse and keys, answers to its questions.</summary>
    internal static class Ui
    {
        public static T Field<T>(object owner, string name) =>
            (T)owner.GetType().GetField(name, BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public).GetValue(owner);

        /// <summary>
        /// The first method with that name and argument count wins; overloads with the same count
        /// are not told apart by argument types.
        /// </summary>
        public static object Call(object owner, string name, params object[] args) =>
            owner.GetType().GetMethods(BindingFlags.Instance | BindingFlags.NonPublic | BindingFlags.Public)
                .First(m => m.Name == name && m.GetParameters().Length == args.Length).Invoke(owner, args);

        /// <summary>Clicks a ribbon item: its ItemClick runs the form's handler.</summary>
        public static void Click(MainRibbonForm form, string item) => Field<DevExpress.XtraBars.BarItem>(form, item).PerformClick();

        /// <summary>Runs the action and answers the message box it shows with the button; returns the box's caption.</summary>
        public static string Answer(string button, Action action)
        {
            string text = null;
            // A Windows Forms timer ticks on the UI thread, so a modal box's own message loop
            // still dispatches Tick every 50 ms while action() is blocked.
            var timer = new Timer { Interval = 50 };
            timer.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().ToList())
                {
                    var b = f.Controls.OfType<Button>().FirstOrDefault(x => x.Text.Replace("&", "") == button);
                    // Only MessageBoxForm windows with a button whose text, less the & mnemonic
                    // marker, equals button are answered; for example, "&Yes" matches "Yes".
                    if (f.GetType().Name != "MessageBoxForm" || b == null) continue;
                    // Stopping the timer keeps later ticks from answering further boxes; text
                    // stays null if no matching box appears.
                    timer.Stop();
                    text = f.Text;
                    b.PerformClick();
                }
            };
            timer.Start();
            action();
            timer.Dispose();
            return text;
        }

        public static void Mouse(Control c, string what, int x, int y, MouseButtons button = MouseButtons.Left) =>
            Call(c, "OnMouse" + what, new MouseEventArgs(button, 1, x, y, 0));

        public static void Drag(Control c, int x1, int y1, int x2, int y2)
        {
            Mouse(c, "Down", x1, y1);
            Mouse(c, "Move", x2, y2);
            Mouse(c, "Up", x2, y2);
        }

        public static void Pump() { for (int i = 0; i < 5; i++) Application.DoEvents(); }

        /// <summary>Writes a PDF of Letter pages with a frame on each, and a square annotation on the first.</summary>
        public static string MakePdf(string folder, string name, int pages)
        {
            var pdf = new PdfDocument();
            for (int i = 0; i < pages; i++)
            {
                PdfPage page = pdf.AddPage();
                // 612 by 792 points is 8.5 by 11 inches at 72 points per inch.
                page.Width = XUnit.FromPoint(612);
                page.Height = XUnit.FromPoint(792);
                using (XGraphics g = XGraphics.FromPdfPage(page))
                    g.DrawRectangle(XPens.Black, XBrushes.Gray, 100 + 20 * i, 100, 200, 100);
            }
            var square = new SquareAnnotation(pdf) { Rectangle = new PdfRectangle(new XRect(50, 50, 40, 40)) };
            pdf.Pages[0].Annotations.Add(square);
            string path = Path.Combine(folder, name);
            pdf.Save(path);
            return path;
        }

        private class SquareAnnotation : PdfAnnotation
        {
            /// <summary>
            /// Setting /Subtype to /Square makes PDF readers treat this as a square annotation.
            /// </summary>
            public SquareAnnotation(PdfDocument doc) : base(doc) { Elements.SetName(Keys.Subtype, "/Square"); }
        }
    }
}
