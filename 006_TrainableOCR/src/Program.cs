/*
 * Entry point that sets the WinForms and DevExpress appearance, aligns the UI culture with the
 * current culture, and initializes PDFNet. It then runs MainRibbonForm on this STA thread until
 * the form closes.
 */
using System;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.UserSkins;
using pdftron;
using pdftron.Filters;

namespace TrainableOCR
{
    static class Program
    {
        /// <summary>
        /// Initializes the PDFNet engine and runs the main application
        /// </summary>
        [STAThread]
        static void Main()
        {
            Application.EnableVisualStyles();
            Application.SetCompatibleTextRenderingDefault(false);
            System.Threading.Thread.CurrentThread.CurrentUICulture = System.Threading.Thread.CurrentThread.CurrentCulture;
            BonusSkins.Register();
            UserLookAndFeel.Default.SetSkinStyle("Black");
            PDFNet.Initialize("YOUR_PDFNET_LICENSE_KEY");
            Application.Run(new MainRibbonForm());
        }
    }
}
