// Stand-in for the Excel host program: the late-bound members the template editor calls, found by CreateObject through
// its ProgId. Cells are held for real through ClosedXML; the window shows the active sheet as a plain grid.
using System;
using System.Runtime.InteropServices;
using System.Windows.Forms;
using Microsoft.Win32;

namespace Excel
{
    [ComVisible(true)]
    [ProgId("Excel.Application")]
    public class ExcelApplication
    {
        private readonly ExcelWindow window;

        static ExcelApplication()
        {
            // What an installed Excel 2016 registers, so that readers of the registry find its version.
            try
            {
                using (RegistryKey key = Registry.ClassesRoot.CreateSubKey(@"Excel.Application\CurVer"))
                    key.SetValue("", "Excel.Application.16");
            }
            catch (Exception)
            {
            }
        }

        public ExcelApplication()
        {
            Workbooks = new Workbooks(this);
            window = new ExcelWindow(this);
            Caption = "Excel";
            DisplayAlerts = true;
        }

        public ExcelApplication Application
        {
            get { return this; }
        }

        public Workbooks Workbooks { get; private set; }

        public bool DisplayAlerts { get; set; }

        /// <summary>The workbook whose sheet the window shows, if any.</summary>
        internal Workbook ActiveWorkbook { get; set; }

        /// <summary>The main window's caption.</summary>
        public string Caption
        {
            get { return window.Text; }
            set { window.Text = value; }
        }

        /// <summary>Showing a window that has been closed (Excel quit) fails, as a call into a gone Excel would.</summary>
        public bool Visible
        {
            get { return window.Visible; }
            set
            {
                if (value)
                    window.Show();
                else
                    window.Hide();
            }
        }

        /// <summary>The active workbook's worksheets; fails when no workbook is open.</summary>
        public Sheets Worksheets
        {
            get { return new Sheets(RequireActiveWorkbook().Book); }
        }

        /// <summary>The cell selected in the window's grid, on the active sheet; Nothing when no workbook is open.</summary>
        public Range ActiveCell
        {
            get
            {
                if (ActiveWorkbook == null)
                    return null;
                return new Range(this, ActiveWorkbook.ActiveSheet.Cell(window.SelectedRow, window.SelectedColumn));
            }
        }

        public void Quit()
        {
            foreach (Workbook book in Workbooks.ToArray())
                book.Close(false);
            window.Close();
        }

        internal Workbook RequireActiveWorkbook()
        {
            if (ActiveWorkbook == null)
                throw new InvalidOperationException("No workbook is open.");
            return ActiveWorkbook;
        }

        internal void Show(Workbook book)
        {
            ActiveWorkbook = book;
            window.ShowSheet(book == null ? null : book.ActiveSheet);
        }

        internal void Refresh()
        {
            window.ShowSheet(ActiveWorkbook == null ? null : ActiveWorkbook.ActiveSheet);
        }
    }
}
