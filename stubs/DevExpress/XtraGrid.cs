// Stand-in for DevExpress's XtraGrid (no registry serves DevExpress): the GridControl shows its main view's rows
// in a Windows Forms DataGridView; the views keep their options and give back the shown rows, cells and columns;
// the exports write the shown columns and rows into real files of each format.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraGrid
{
    /// <summary>A grid: its main view's rows shown in a DataGridView.</summary>
    public partial class GridControl : UserControl, ISupportInitialize, IShownTable
    {
        readonly DataGridView table = new DataGridView
        {
            Dock = DockStyle.Fill,
            ReadOnly = true,
            AllowUserToAddRows = false,
            AllowUserToDeleteRows = false,
            AutoGenerateColumns = false,
            RowHeadersVisible = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            BackgroundColor = SystemColors.Window
        };
        BaseView mainView;
        object dataSource;

        public GridControl()
        {
            Controls.Add(table);
            ViewCollection = new ViewCollection(this);
            MainView = new Views.Grid.GridView();
        }

        /// <summary>
        /// Both methods are empty here, so DataSource and MainView bind at once when set.
        /// DevExpress uses BeginInit and EndInit to defer layout and binding while initialization
        /// code sets properties.
        /// </summary>
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }

        internal DataGridView Table => table;
        public object MenuManager { get; set; }
        public ViewCollection ViewCollection { get; }
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();

        public BaseView MainView
        {
            get { return mainView; }
            set
            {
                mainView = value;
                if (value == null) return;
                value.GridControl = this;
                if (!ViewCollection.Contains(value)) ViewCollection.Add(value);
                Bind();
            }
        }

        /// <summary>The rows to show (a DataTable, DataView or DataSet's first table); columns are made for fields the view lacks.</summary>
        public object DataSource
        {
            get { return dataSource; }
            set { dataSource = value; Bind(); }
        }

        internal DataView BoundView
        {
            get
            {
                switch (dataSource)
                {
                    // Only a DataTable, a DataView or a DataSet's first table gives rows here; any
                    // other source shows nothing. DevExpress also binds lists and binding sources
                    // and picks a DataSet's table by DataMember.
                    case DataTable t: return t.DefaultView;
                    case DataView v: return v;
                    case DataSet s when s.Tables.Count > 0: return s.Tables[0].DefaultView;
                    default: return null;
                }
            }
        }

        internal void Bind()
        {
            table.Columns.Clear();
            table.DataSource = null;
            var view = mainView as ColumnView;
            DataView rows = BoundView;
            if (view == null || rows == null) return;
            view.PopulateColumnsFrom(rows.Table);
            foreach (GridColumn c in view.Columns.Cast<GridColumn>().Where(c => c.Visible).OrderBy(c => c.VisibleIndex))
            {
                table.Columns.Add(new DataGridViewTextBoxColumn { DataPropertyName = c.FieldName, HeaderText = c.GetCaption(), Name = c.FieldName });
            }
            table.DataSource = rows;
        }

        ShownTable IShownTable.GetShownTable() { return mainView == null ? new ShownTable() : mainView.GetShownTable(); }

        public void ExportToHtml(string filePath) { ExportWriter.Write(((IShownTable)this).GetShownTable(), filePath, ExportFormat.Html); }
        public void ExportToMht(string filePath) { ExportWriter.Write(((IShownTable)this).GetShownTable(), filePath, ExportFormat.Mht); }
        public void ExportToPdf(string filePath) { ExportWriter.Write(((IShownTable)this).GetShownTable(), filePath, ExportFormat.Pdf); }
        public void ExportToRtf(string filePath) { ExportWriter.Write(((IShownTable)this).GetShownTable(), filePath, ExportFormat.Rtf); }
        public void ExportToText(string filePath) { ExportWriter.Write(((IShownTable)this).GetShownTable(), filePath, ExportFormat.Text); }
    }

    public class ViewCollection : CollectionBase
    {
        readonly GridControl owner;
        internal ViewCollection(GridControl owner) { this.owner = owner; }
        public BaseView this[int index] => (BaseView)List[index];
        public void Add(BaseView view) { view.GridControl = owner; List.Add(view); }
        public void AddRange(BaseView[] views) { foreach (var v in views) if (!Contains(v)) Add(v); }
        public bool Contains(BaseView view) { return List.Contains(view); }
    }

    public partial class RepositoryItemCollection : CollectionBase
    {
        public RepositoryItem this[int index] => (RepositoryItem)List[index];
        public int Add(RepositoryItem item) { return List.Add(item); }
        public void Remove(RepositoryItem item) { if (List.Contains(item)) List.Remove(item); }
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public partial class GridColumn
    {
        int visibleIndex = -1;
        public string FieldName { get; set; } = "";
        public string Caption { get; set; } = "";
        public string Name { get; set; } = "";
        public RepositoryItem ColumnEdit { get; set; }
        public int VisibleIndex { get { return visibleIndex; } set { visibleIndex = value; } }
        public bool Visible { get { return visibleIndex >= 0; } set { if (value != Visible) visibleIndex = value ? int.MaxValue : -1; } }
        internal string GetCaption() { return Caption != "" ? Caption : FieldName; }
    }

    public partial class GridColumnCollection : CollectionBase
    {
        public GridColumn this[int index] => (GridColumn)List[index];
        public GridColumn this[string fieldName] => List.Cast<GridColumn>().FirstOrDefault(c => c.FieldName == fieldName);
        public GridColumn Add() { var c = new GridColumn(); List.Add(c); return c; }
        public void Add(GridColumn column) { List.Add(column); }
        public void AddRange(GridColumn[] columns) { foreach (var c in columns) List.Add(c); }
        public GridColumn ColumnByFieldName(string fieldName) { return this[fieldName]; }
    }
}

namespace DevExpress.XtraGrid.Views.Base
{
    public class ViewRepository
    {
        readonly GridControl grid;
        internal ViewRepository(GridControl grid) { this.grid = grid; }
        /// <summary>The grid's views.</summary>
        public IEnumerable Views => grid == null ? (IEnumerable)new BaseView[0] : grid.ViewCollection;
    }

    /// <summary>A view of the grid's rows.</summary>
    public abstract partial class BaseView : Component, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public GridControl GridControl { get; set; }
        public string Name { get; set; } = "";
        public ViewRepository ViewRepository => new ViewRepository(GridControl);
        internal abstract ShownTable GetShownTable();

        public void ExportToXls(string filePath) { ExportWriter.Write(GetShownTable(), filePath, ExportFormat.Xls); }
        /// <summary>
        /// The options argument is ignored, and the file is written just as by the one-argument
        /// overload. DevExpress applies the given export options.
        /// </summary>
        public void ExportToXls(string filePath, XlsExportOptions options) { ExportWriter.Write(GetShownTable(), filePath, ExportFormat.Xls); }
        public void ExportToXlsx(string filePath) { ExportWriter.Write(GetShownTable(), filePath, ExportFormat.Xlsx); }
    }

    /// <summary>A view with columns: the shown rows are those of the grid's data in their current sort and filter.</summary>
    public abstract partial class ColumnView : BaseView
    {
        public GridColumnCollection Columns { get; } = new GridColumnCollection();

        /// <summary>Makes a column for each field of the data that has none yet, in the data's order.</summary>
        internal void PopulateColumnsFrom(DataTable data)
        {
            foreach (DataColumn dc in data.Columns)
            {
                if (Columns[dc.ColumnName] != null) continue;
                Columns.Add(new GridColumn { FieldName = dc.ColumnName, Caption = dc.Caption, Name = "col" + dc.ColumnName, VisibleIndex = Columns.Count });
            }
        }

        IEnumerable<DataRowView> ShownRows
        {
            get
            {
                var grid = GridControl;
                if (grid == null || grid.MainView != this) return Enumerable.Empty<DataRowView>();
                DataView v = grid.BoundView; // sorting a column header sorts this view
                return v == null ? Enumerable.Empty<DataRowView>() : v.Cast<DataRowView>();
            }
        }

        /// <summary>The number of shown rows.</summary>
        public int RowCount => ShownRows.Count();

        public object GetRowCellValue(int rowHandle, GridColumn column) { return column == null ? null : GetRowCellValue(rowHandle, column.FieldName); }

        public object GetRowCellValue(int rowHandle, string fieldName)
        {
            // The row handle serves only as a position in the bound DataView under its current
            // sort and filter. Negative handles, which DevExpress gives to group rows, give null
            // here.
            DataRowView row = ShownRows.ElementAtOrDefault(rowHandle);
            if (row == null || !row.Row.Table.Columns.Contains(fieldName)) return null;
            return row[fieldName];
        }

        internal override ShownTable GetShownTable()
        {
            var cols = Columns.Cast<GridColumn>().Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList();
            var shown = new ShownTable();
            shown.Captions.AddRange(cols.Select(c => c.GetCaption()));
            foreach (DataRowView r in ShownRows)
                shown.Rows.Add(cols.Select(c => r.Row.Table.Columns.Contains(c.FieldName) ? r[c.FieldName] : null).ToArray());
            return shown;
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public partial class GridOptionsBehavior
    {
        public bool Editable { get; set; } = true;
    }

    public partial class GridOptionsView
    {
        public bool ShowAutoFilterRow { get; set; }
        public bool ShowGroupPanel { get; set; } = true;
        public bool RowAutoHeight { get; set; }
    }

    public partial class GridOptionsPrint
    {
        public bool PrintDetails { get; set; }
        public bool ExpandAllDetails { get; set; }
        public bool ExpandAllGroups { get; set; } = true;
        public bool AutoWidth { get; set; } = true;
    }

    public partial class GridView : ColumnView
    {
        public GridView() { }
        public GridView(GridControl grid) { GridControl = grid; }
        public GridOptionsBehavior OptionsBehavior { get; } = new GridOptionsBehavior();
        public GridOptionsView OptionsView { get; } = new GridOptionsView();
        public GridOptionsPrint OptionsPrint { get; } = new GridOptionsPrint();
    }
}

namespace DevExpress.XtraGrid.Export
{
    public enum ExportPhase { PreExport, Export, PostExport, Link }

    public class ProgressEventArgs : EventArgs
    {
        public ProgressEventArgs(ExportPhase phase, int position) { Phase = phase; Position = position; }
        public ExportPhase Phase { get; }
        public int Position { get; }
    }
}
