// Stand-in for Excel's main window: shows the active sheet as a plain grid whose selected cell is the active cell.
using System;
using System.Drawing;
using System.Windows.Forms;
using ClosedXML.Excel;

namespace Excel
{
    internal class ExcelWindow : Form
    {
        private const int Rows = 100, Columns = 26;
        private readonly ExcelApplication app;
        private readonly DataGridView grid = new DataGridView();
        private IXLWorksheet shownSheet;

        public ExcelWindow(ExcelApplication app)
        {
            this.app = app;
            Size = new Size(800, 600);
            grid.Dock = DockStyle.Fill;
            grid.ReadOnly = true;
            grid.AllowUserToAddRows = false;
            grid.SelectionMode = DataGridViewSelectionMode.CellSelect;
            grid.MultiSelect = false;
            grid.ColumnCount = Columns;
            for (int c = 0; c < Columns; c++)
                grid.Columns[c].Name = ((char)('A' + c)).ToString();
            grid.RowCount = Rows;
            for (int r = 0; r < Rows; r++)
                grid.Rows[r].HeaderCell.Value = (r + 1).ToString();
            Controls.Add(grid);
            grid.CurrentCell = grid[0, 0];
        }

        /// <summary>1-based row of the selected cell.</summary>
        public int SelectedRow
        {
            get { return grid.CurrentCell == null ? 1 : grid.CurrentCell.RowIndex + 1; }
        }

        /// <summary>1-based column of the selected cell.</summary>
        public int SelectedColumn
        {
            get { return grid.CurrentCell == null ? 1 : grid.CurrentCell.ColumnIndex + 1; }
        }

        public void ShowSheet(IXLWorksheet sheet)
        {
            // Another sheet is shown from A1, as a workbook just opened has A1 active.
            if (sheet != shownSheet)
                grid.CurrentCell = grid[0, 0];
            shownSheet = sheet;
            for (int r = 0; r < Rows; r++)
                for (int c = 0; c < Columns; c++)
                    grid[c, r].Value = sheet == null ? null : sheet.Cell(r + 1, c + 1).GetFormattedString();
        }

        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            // Closing the window quits Excel: the open workbooks close unsaved.
            foreach (Workbook book in app.Workbooks.ToArray())
                book.Close(false);
            base.OnFormClosed(e);
        }
    }
}
