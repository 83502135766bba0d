// Stand-in for DevExpress.XtraGrid (not served): the grid control is a DataGridView showing the bound list,
// its grid view the selection, row-style and key events the program handles.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraGrid.Columns
{
    public class OptionsColumn { public bool AllowEdit { get; set; } = true; }

    public class GridColumn : Component
    {
        private string caption = "";
        internal DataGridViewColumn View;

        public AppearanceObject AppearanceCell { get; } = new AppearanceObject();
        public AppearanceObject AppearanceHeader { get; } = new AppearanceObject();
        public string Caption { get { return caption; } set { caption = value ?? ""; if (View != null) View.HeaderText = caption; } }
        public string FieldName { get; set; }
        public string Name { get; set; }
        public OptionsColumn OptionsColumn { get; } = new OptionsColumn();
        /// <summary>
        /// Visible and VisibleIndex are independent here: a column is shown whenever Visible is
        /// true, even with a VisibleIndex of -1, and it then sorts first. In DevExpress, a
        /// VisibleIndex of -1 hides the column.
        /// </summary>
        public bool Visible { get; set; }
        public int VisibleIndex { get; set; } = -1;
    }

    public class GridColumnCollection : List<GridColumn>
    {
        internal Action Changed;

        /// <summary>The column bound to the field.</summary>
        public GridColumn this[string fieldName] => this.FirstOrDefault(c => c.FieldName == fieldName);

        public new void AddRange(IEnumerable<GridColumn> columns) { base.AddRange(columns); Changed?.Invoke(); }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public class BaseView : Component, ISupportInitialize
    {
        public string Name { get; set; }
        public void BeginInit() { }
        public virtual void EndInit() { }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    using DevExpress.XtraGrid.Columns;

    public delegate void RowCellStyleEventHandler(object sender, RowCellStyleEventArgs e);

    public class RowCellStyleEventArgs : EventArgs
    {
        public RowCellStyleEventArgs(int rowHandle, GridColumn column, AppearanceObject appearance) { RowHandle = rowHandle; Column = column; Appearance = appearance; }
        public int RowHandle { get; }
        public GridColumn Column { get; }
        public AppearanceObject Appearance { get; }
    }

    public class OptionsMenu { public bool EnableColumnMenu { get; set; } = true; }
    public class OptionsSelection { internal Action Changed; private bool multi; public bool MultiSelect { get { return multi; } set { multi = value; Changed?.Invoke(); } } }
    /// <summary>
    /// ShowGroupPanel and the column-menu option are stored only, so no group panel or column menu
    /// is ever shown; DevExpress shows both by default.
    /// </summary>
    public class OptionsView { public bool ShowGroupPanel { get; set; } = true; }

    /// <summary>
    /// Rows are the rows of the grid's DataGridView (row handle = row index, which is also the data
    /// source index: the bound list is not sorted). SelectionChanged is raised for the user's clicks and
    /// keys and for SelectRow / ClearSelection, once per BeginSelection/EndSelection batch.
    /// </summary>
    public class GridView : Base.BaseView
    {
        private GridControl grid;
        private int selectionLock;
        private bool selectionDirty;

        public GridView()
        {
            Columns.Changed = () => grid?.SyncColumns();
            OptionsSelection.Changed = () => { if (grid != null) grid.MultiSelect = OptionsSelection.MultiSelect; };
        }

        public GridColumnCollection Columns { get; } = new GridColumnCollection();
        public OptionsMenu OptionsMenu { get; } = new OptionsMenu();
        public OptionsSelection OptionsSelection { get; } = new OptionsSelection();
        public OptionsView OptionsView { get; } = new OptionsView();

        public event RowCellStyleEventHandler RowCellStyle;
        public event SelectionChangedEventHandler SelectionChanged;
        public event KeyEventHandler KeyDown;

        public GridControl GridControl
        {
            get { return grid; }
            set { if (grid == value) return; grid = value; if (grid != null) grid.MainView = this; }
        }

        public int[] GetSelectedRows()
        {
            if (grid == null) return new int[0];
            return grid.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).OrderBy(i => i).ToArray();
        }

        /// <summary>The columns are shown once the designer has set them up.</summary>
        public override void EndInit() { grid?.SyncColumns(); }

        public int GetDataSourceRowIndex(int rowHandle) { return rowHandle; }

        public string GetRowCellDisplayText(int rowHandle, GridColumn column)
        {
            if (grid == null || column == null || rowHandle < 0 || rowHandle >= grid.Rows.Count) return "";
            object item = grid.Rows[rowHandle].Tag;
            // The display text is the raw value's ToString, with no column display format applied
            // as DevExpress would apply one.
            PropertyDescriptor prop = item == null ? null : TypeDescriptor.GetProperties(item)[column.FieldName];
            return prop == null ? "" : Convert.ToString(prop.GetValue(item));
        }

        public int FocusedRowHandle
        {
            get { return grid?.CurrentRow?.Index ?? -1; }
            set
            {
                if (grid == null || value < 0 || value >= grid.Rows.Count) return;
                // Focusing a row keeps the selection as it is.
                int[] selected = GetSelectedRows();
                selectionLock++;
                try
                {
                    grid.CurrentCell = grid.Rows[value].Cells.Cast<DataGridViewCell>().FirstOrDefault(c => c.Visible);
                    grid.ClearSelection();
                    foreach (int i in selected) grid.Rows[i].Selected = true;
                }
                finally { selectionLock--; selectionDirty = false; }
            }
        }

        public void BeginSelection() { selectionLock++; }

        public void EndSelection()
        {
            if (--selectionLock == 0 && selectionDirty) RaiseSelectionChanged();
        }

        public void ClearSelection()
        {
            if (grid == null) return;
            grid.ClearSelection();
            Changed();
        }

        public void SelectRow(int rowHandle)
        {
            if (grid == null || rowHandle < 0 || rowHandle >= grid.Rows.Count) return;
            grid.Rows[rowHandle].Selected = true;
            Changed();
        }

        private void Changed()
        {
            if (selectionLock > 0) selectionDirty = true;
            else RaiseSelectionChanged();
        }

        private void RaiseSelectionChanged()
        {
            selectionDirty = false;
            SelectionChanged?.Invoke(this, new SelectionChangedEventArgs(CollectionChangeAction.Refresh, -1));
        }

        internal void OnUserSelectionChanged() { if (selectionLock == 0) RaiseSelectionChanged(); }
        internal void OnKeyDown(KeyEventArgs e) { KeyDown?.Invoke(this, e); }

        internal void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            GridColumn column = Columns.FirstOrDefault(c => c.View == grid.Columns[e.ColumnIndex]);
            if (column == null || RowCellStyle == null) return;
            var appearance = new AppearanceObject();
            RowCellStyle(this, new RowCellStyleEventArgs(e.RowIndex, column, appearance));
            if (!appearance.BackColor.IsEmpty) { e.CellStyle.BackColor = appearance.BackColor; e.CellStyle.SelectionBackColor = appearance.BackColor; }
            if (!appearance.ForeColor.IsEmpty) e.CellStyle.ForeColor = appearance.ForeColor;
            if (appearance.Font != null) e.CellStyle.Font = appearance.Font;
        }
    }
}

namespace DevExpress.XtraGrid
{
    using DevExpress.XtraGrid.Views.Grid;

    public class GridControl : DataGridView
    {
        private GridView mainView;
        private object source;
        private int userInput;
        private int filling;

        public GridControl()
        {
            AutoGenerateColumns = false;
            AllowUserToAddRows = false;
            AllowUserToDeleteRows = false;
            // AllowEdit is not read: the grid is always read-only here, while DevExpress lets the
            // cells of an editable column be edited by default.
            ReadOnly = true;
            SelectionMode = DataGridViewSelectionMode.FullRowSelect;
            RowHeadersVisible = false;
            AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.Fill;
        }

        public object MenuManager { get; set; }
        public List<Views.Base.BaseView> ViewCollection { get; } = new List<Views.Base.BaseView>();

        public GridView MainView
        {
            get { return mainView; }
            set
            {
                if (mainView == value) return;
                mainView = value;
                if (value != null) { value.GridControl = this; MultiSelect = value.OptionsSelection.MultiSelect; }
                SyncColumns();
            }
        }

        internal void SyncColumns()
        {
            if (mainView == null) return;
            Columns.Clear();
            foreach (var column in mainView.Columns.Where(c => c.Visible).OrderBy(c => c.VisibleIndex))
            {
                // Columns cannot be sorted by clicking the header, which keeps each row index
                // equal to its list index; DevExpress sorts on a header click by default.
                column.View = new DataGridViewTextBoxColumn { HeaderText = column.Caption, Name = column.Name, SortMode = DataGridViewColumnSortMode.NotSortable };
                Columns.Add(column.View);
            }
            FillRows();
        }

        /// <summary>The bound list; its rows are shown as the list changes (Mono's own binding of the grid is not relied on).</summary>
        public new object DataSource
        {
            get { return source; }
            set
            {
                if (source is IBindingList) ((IBindingList)source).ListChanged -= OnListChanged;
                source = value;
                if (source is IBindingList) ((IBindingList)source).ListChanged += OnListChanged;
                FillRows();
            }
        }

        private void OnListChanged(object sender, ListChangedEventArgs e) { FillRows(); }

        /// <summary>One row per list item, its cells the items' field values; the selected row indexes stay selected.</summary>
        private void FillRows()
        {
            // Only an IList source shows rows: a DataTable or DataSet, which DevExpress binds
            // through IListSource, leaves the grid empty here.
            var list = source as System.Collections.IList;
            var selected = SelectedRows.Cast<DataGridViewRow>().Select(r => r.Index).ToList();
            filling++;
            try
            {
                Rows.Clear();
                if (list == null || mainView == null) return;
                var columns = mainView.Columns.Where(c => c.View != null).ToList();
                foreach (object item in list)
                {
                    var row = new DataGridViewRow();
                    row.CreateCells(this);
                    foreach (var column in columns)
                    {
                        PropertyDescriptor prop = TypeDescriptor.GetProperties(item)[column.FieldName];
                        row.Cells[column.View.Index].Value = prop == null ? null : prop.GetValue(item);
                    }
                    row.Tag = item;
                    Rows.Add(row);
                }
                ClearSelection();
                foreach (int i in selected) if (i < Rows.Count) Rows[i].Selected = true;
            }
            finally { filling--; }
        }

        protected override void OnMouseDown(MouseEventArgs e) { userInput++; try { base.OnMouseDown(e); } finally { userInput--; } }

        protected override bool ProcessDataGridViewKey(KeyEventArgs e) { userInput++; try { return base.ProcessDataGridViewKey(e); } finally { userInput--; } }

        protected override void OnSelectionChanged(EventArgs e)
        {
            base.OnSelectionChanged(e);
            if (userInput > 0 && filling == 0) mainView?.OnUserSelectionChanged();
        }

        protected override void OnKeyDown(KeyEventArgs e)
        {
            mainView?.OnKeyDown(e);
            if (!e.Handled) base.OnKeyDown(e);
        }

        protected override void OnCellFormatting(DataGridViewCellFormattingEventArgs e)
        {
            base.OnCellFormatting(e);
            if (e.RowIndex >= 0 && e.ColumnIndex >= 0) mainView?.OnCellFormatting(e);
        }
    }
}
