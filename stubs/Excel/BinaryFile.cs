// Stand-in for Excel's 97-2003 binary file formats (the template .xlt and the workbook .xls): read and written through
// NPOI's HSSF, copying each sheet's cell values and formulas to and from the ClosedXML workbook the stand-in holds.
using System.IO;
using ClosedXML.Excel;
using NPOI.HSSF.UserModel;
using NPOI.SS.UserModel;

namespace Excel
{
    /// <summary>
    /// Copies cell contents sheet by sheet between NPOI's HSSF model and ClosedXML. Read skips
    /// every cell type other than formula, number, boolean and string, and Write stores every other
    /// used cell as text.
    /// </summary>
    internal static class BinaryFile
    {
        public static XLWorkbook Read(string path)
        {
            HSSFWorkbook source;
            using (FileStream stream = File.OpenRead(path))
                source = new HSSFWorkbook(stream);
            var book = new XLWorkbook();
            for (int s = 0; s < source.NumberOfSheets; s++)
            {
                ISheet sheet = source.GetSheetAt(s);
                IXLWorksheet target = book.AddWorksheet(sheet.SheetName);
                target.TabActive = s == source.ActiveSheetIndex;
                foreach (IRow row in sheet)
                    foreach (ICell cell in row)
                    {
                        // NPOI counts from 0 and ClosedXML from 1, so row 0, column 2 becomes C1.
                        IXLCell to = target.Cell(cell.RowIndex + 1, cell.ColumnIndex + 1);
                        if (cell.CellType == CellType.Formula)
                            to.FormulaA1 = cell.CellFormula;
                        else if (cell.CellType == CellType.Numeric)
                            to.Value = cell.NumericCellValue;
                        else if (cell.CellType == CellType.Boolean)
                            to.Value = cell.BooleanCellValue;
                        else if (cell.CellType == CellType.String)
                            to.Value = cell.StringCellValue;
                    }
            }
            return book;
        }

        public static void Write(XLWorkbook book, string path)
        {
            var target = new HSSFWorkbook();
            foreach (IXLWorksheet sheet in book.Worksheets)
            {
                ISheet to = target.CreateSheet(sheet.Name);
                if (sheet.TabActive)
                    target.SetActiveSheet(target.GetSheetIndex(to));
                foreach (IXLCell cell in sheet.CellsUsed())
                {
                    IRow row = to.GetRow(cell.Address.RowNumber - 1) ?? to.CreateRow(cell.Address.RowNumber - 1);
                    ICell toCell = row.CreateCell(cell.Address.ColumnNumber - 1);
                    if (cell.HasFormula)
                        toCell.SetCellFormula(cell.FormulaA1);
                    else if (cell.Value.IsNumber)
                        toCell.SetCellValue(cell.Value.GetNumber());
                    else if (cell.Value.IsBoolean)
                        toCell.SetCellValue(cell.Value.GetBoolean());
                    else
                        toCell.SetCellValue(cell.GetString());
                }
            }
            using (FileStream stream = File.Create(path))
                target.Write(stream);
        }
    }
}
