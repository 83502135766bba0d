// Stand-in for Excel's workbook collection (1-based) and workbook: OpenXML files are read and written through ClosedXML,
// the 97-2003 binary ones through BinaryFile.
using System;
using System.Collections.Generic;
using System.IO;
using ClosedXML.Excel;
using NPOI.POIFS.FileSystem;

namespace Excel
{
    public class Workbooks
    {
        private readonly ExcelApplication app;
        private readonly List<Workbook> books = new List<Workbook>();

        internal Workbooks(ExcelApplication app)
        {
            this.app = app;
        }

        public int Count
        {
            get { return books.Count; }
        }

        public Workbook this[int index]
        {
            get { return books[index - 1]; }
        }

        /// <summary>Opens a workbook or template, OpenXML or 97-2003 binary (the template itself, as Excel's Open does) and
        /// activates it.</summary>
        public Workbook Open(string Filename)
        {
            string path = Path.GetFullPath(Filename);
            bool binary;
            using (FileStream stream = File.OpenRead(path))
                binary = POIFSFileSystem.HasPOIFSHeader(stream);
            var book = new Workbook(app, path, binary ? BinaryFile.Read(path) : new XLWorkbook(path), binary);
            books.Add(book);
            book.Activate();
            return book;
        }

        internal Workbook[] ToArray()
        {
            return books.ToArray();
        }

        internal void Remove(Workbook book)
        {
            books.Remove(book);
            if (app.ActiveWorkbook == book)
                app.Show(books.Count > 0 ? books[books.Count - 1] : null);
        }
    }

    public class Workbook
    {
        // XlFileFormat codes of the OpenXML formats (workbook, macro workbook, macro template, template).
        private const int xlOpenXMLWorkbook = 51, xlOpenXMLWorkbookMacroEnabled = 52, xlOpenXMLTemplateMacroEnabled = 53, xlOpenXMLTemplate = 54;
        // XlFileFormat codes of the 97-2003 binary template and workbook.
        private const int xlTemplate = 17, xlExcel8 = 56;

        private readonly ExcelApplication app;
        private bool binary;

        internal Workbook(ExcelApplication app, string fullName, XLWorkbook book, bool binary)
        {
            this.app = app;
            this.binary = binary;
            FullName = fullName;
            Book = book;
            ReadOnly = (File.GetAttributes(fullName) & FileAttributes.ReadOnly) != 0;
        }

        internal XLWorkbook Book { get; private set; }

        internal IXLWorksheet ActiveSheet
        {
            get
            {
                foreach (IXLWorksheet sheet in Book.Worksheets)
                    if (sheet.TabActive)
                        return sheet;
                return Book.Worksheet(1);
            }
        }

        public string FullName { get; private set; }

        /// <summary>True when the file could not be written (opened read-only).</summary>
        public bool ReadOnly { get; private set; }

        public void Activate()
        {
            app.Show(this);
        }

        /// <summary>Writes the workbook under a new name in an OpenXML or a 97-2003 binary format. Passwords, backups and
        /// the read-only recommendation are not written.</summary>
        public void SaveAs(object Filename = null, object FileFormat = null, object Password = null, object WriteResPassword = null,
            object ReadOnlyRecommended = null, object CreateBackup = null)
        {
            int format = FileFormat == null ? xlOpenXMLWorkbook : Convert.ToInt32(FileFormat);
            bool toBinary = format == xlTemplate || format == xlExcel8;
            if (!toBinary && format != xlOpenXMLWorkbook && format != xlOpenXMLWorkbookMacroEnabled && format != xlOpenXMLTemplateMacroEnabled && format != xlOpenXMLTemplate)
                throw new NotSupportedException("The Excel stand-in writes only the OpenXML formats (51-54) and the 97-2003 ones (17, 56), not format " + format + ".");
            string path = Path.GetFullPath(Filename == null ? FullName : Filename.ToString());
            binary = toBinary;
            Write(path);
            FullName = path;
            ReadOnly = false;
        }

        /// <summary>Closes the workbook; with SaveChanges it is written back to its file first.</summary>
        public void Close(object SaveChanges = null)
        {
            if (SaveChanges != null && Convert.ToBoolean(SaveChanges))
                Write(FullName);
            app.Workbooks.Remove(this);
            Book.Dispose();
        }

        private void Write(string path)
        {
            if (binary)
                BinaryFile.Write(Book, path);
            else
                Book.SaveAs(path);
        }
    }

    public class Sheets
    {
        private readonly XLWorkbook book;

        internal Sheets(XLWorkbook book)
        {
            this.book = book;
        }

        public int Count
        {
            get { return book.Worksheets.Count; }
        }
    }

    public class Range
    {
        private readonly ExcelApplication app;
        private readonly IXLCell cell;

        internal Range(ExcelApplication app, IXLCell cell)
        {
            this.app = app;
            this.cell = cell;
        }

        /// <summary>The cell's content: a formula in R1C1 form when it starts with "=", else the value as text.</summary>
        public object FormulaR1C1
        {
            get { return cell.HasFormula ? "=" + cell.FormulaR1C1 : cell.GetString(); }
            set
            {
                string text = Convert.ToString(value);
                if (text.StartsWith("="))
                    cell.FormulaR1C1 = text.Substring(1);
                else
                    cell.Value = text;
                app.Refresh();
            }
        }
    }
}
