// Stand-in for DevExpress's grid views (no registry serves DevExpress): the view state the viewer program sets
// and reads (options, active filter, sorting, grouping, format conditions, group summaries, focused and selected
// rows, master-detail settings), the events it handles, the banded/card/layout views, and the export links that
// hand the shown rows to an export provider.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Utils.Menu;
using DevExpress.XtraExport;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Export;
using DevExpress.XtraGrid.Menu;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraGrid.Views.Base
{
    public enum ScrollVisibility { Never, Always, Auto }
    public enum ShowFilterPanelMode { Default, ShowAlways, Never }
    public enum ShowButtonModeEnum { Default, ShowAlways, ShowForFocusedCell, ShowForFocusedRow, ShowOnlyInEditor }

    public class CustomColumnSortEventArgs : EventArgs
    {
        public CustomColumnSortEventArgs(GridColumn column, object value1, object value2) { Column = column; Value1 = value1; Value2 = value2; }
        public GridColumn Column { get; }
        public object Value1 { get; }
        public object Value2 { get; }
        public int Result { get; set; }
        public bool Handled { get; set; }
    }
    public delegate void CustomColumnSortEventHandler(object sender, CustomColumnSortEventArgs e);

    public class CustomDrawEventArgs : EventArgs
    {
        public bool Handled { get; set; }
        public Graphics Graphics { get; set; }
        public Rectangle Bounds { get; set; }
    }

    public class RowObjectCustomDrawEventArgs : CustomDrawEventArgs
    {
        public RowObjectCustomDrawEventArgs(int rowHandle, object info) { RowHandle = rowHandle; Info = info; }
        public int RowHandle { get; }
        public object Info { get; }
    }
    public delegate void RowObjectCustomDrawEventHandler(object sender, RowObjectCustomDrawEventArgs e);

    public abstract partial class BaseView
    {
        public string LevelName { get; set; } = "";
        public string ChildGridLevelName { get; set; } = "";
        public bool SynchronizeClones { get; set; }
        public int DetailHeight { get; set; } = 350;
        public object Tag { get; set; }
        public ScrollVisibility HorzScrollVisibility { get; set; } = ScrollVisibility.Auto;
        public event KeyEventHandler KeyDown;
        public event EventHandler DoubleClick;
        internal void RaiseKeyDown(KeyEventArgs e) { KeyDown?.Invoke(this, e); }
        internal void RaiseDoubleClick() { DoubleClick?.Invoke(this, EventArgs.Empty); }
        int updates;
        /// <summary>
        /// BeginUpdate and EndUpdate only raise and lower a counter here, and EndUpdate neither
        /// repaints nor refreshes the view. In DevExpress, the outermost EndUpdate updates the view
        /// after the held-off changes.
        /// </summary>
        public void BeginUpdate() { updates++; }
        public void EndUpdate() { if (updates > 0) updates--; }
        public void RefreshData() { GridControl?.RefreshDataSource(); }
        /// <summary>Columns for the bound table's fields as they are now: columns of fields gone are removed, new fields get columns.</summary>
        public void PopulateColumns()
        {
            var v = this as ColumnView;
            DataTable table = GridControl?.BoundView?.Table;
            if (v == null || table == null) return;
            foreach (var gone in v.Columns.Cast<GridColumn>().Where(c => !table.Columns.Contains(c.FieldName)).ToList()) v.Columns.Remove(gone);
            v.PopulateColumnsFrom(table);
        }
        /// <summary>Columns for each field of the table, which the view shows from now on.</summary>
        public void PopulateColumns(object dataSource)
        {
            var v = this as ColumnView;
            var table = dataSource as DataTable ?? (dataSource as DataView)?.Table;
            if (v == null || table == null) return;
            v.DataTable = table;
            v.Columns.Clear();
            v.PopulateColumnsFrom(table);
        }
        public virtual BaseExportLink CreateExportLink(IExportProvider provider) { return new BaseExportLink(this, provider); }
        public void ExportToHtml(string filePath) { ExportWriter.Write(GetShownTable(), filePath, ExportFormat.Html); }
        public void ExportToText(string filePath) { ExportWriter.Write(GetShownTable(), filePath, ExportFormat.Text); }
        public void ExportToPdf(string filePath) { ExportWriter.Write(GetShownTable(), filePath, ExportFormat.Pdf); }
    }

    public abstract partial class ColumnView
    {
        string activeFilter = "";
        internal DataTable DataTable;

        protected ColumnView() { Columns.Owner = this; }

        public StyleFormatConditionCollection FormatConditions { get; } = new StyleFormatConditionCollection();
        internal IEnumerable<StyleFormatCondition> FormatConditionsOrEmpty => FormatConditions.Cast<StyleFormatCondition>();
        public int FocusedRowHandle { get; set; }
        bool filterEnabled = true;
        /// <summary>Off shows every row and keeps the filter, to be switched on again.</summary>
        public bool ActiveFilterEnabled { get { return filterEnabled; } set { filterEnabled = value; ActiveFilterString = activeFilter; } }
        public event CustomColumnSortEventHandler CustomColumnGroup;
        public event EventHandler ShowCustomizationForm;
        public event EventHandler HideCustomizationForm;

        DataView Rows => GridControl != null && GridControl.MainView == this ? GridControl.BoundView : null;
        internal virtual string StateOfOptions() { return activeFilter; }

        /// <summary>The view's filter, in the data view's row filter language.</summary>
        public string ActiveFilterString
        {
            get { return activeFilter; }
            set
            {
                // The text is applied as an ADO.NET DataView RowFilter, so it must follow that
                // expression syntax. DevExpress instead parses its own criteria language, whose
                // functions and operators differ.
                activeFilter = value ?? "";
                DataView rows = Rows;
                if (rows != null) rows.RowFilter = ActiveFilterEnabled ? activeFilter : "";
            }
        }
        /// <summary>
        /// This is a plain string here, unlike DevExpress, where ActiveFilterCriteria is a
        /// CriteriaOperator object.
        /// </summary>
        public string ActiveFilterCriteria => activeFilter;
        /// <summary>
        /// This gives the same count as RowCount here. In DevExpress, RowCount also counts group
        /// rows, while DataRowCount counts data rows only.
        /// </summary>
        public int DataRowCount => RowCount;

        public void ClearColumnsFilter()
        {
            foreach (GridColumn c in Columns) c.ClearFilterQuietly();
            ActiveFilterString = "";
        }

        /// <summary>The column filters joined, as the view's active filter.</summary>
        internal void ApplyColumnFilters()
        {
            var parts = Columns.Cast<GridColumn>().Select(c => c.FilterInfo.FilterString).Where(f => !string.IsNullOrEmpty(f)).Select(f => "(" + f + ")");
            ActiveFilterString = string.Join(" AND ", parts);
        }

        /// <summary>What a person typed in a column's auto filter cell: text columns match the beginning, others the value.</summary>
        internal void SetAutoFilter(GridColumn column, string text)
        {
            if (column == null) return;
            if (text.Trim() == "") { column.FilterInfo = ColumnFilterInfo.Empty; return; }
            Type t = column.ColumnType;
            string field = "[" + column.FieldName.Replace("]", "\\]") + "]";
            string quoted = "'" + text.Replace("'", "''") + "'";
            string filter;
            if (t == typeof(string) || t == typeof(object)) filter = field + " LIKE '" + text.Replace("'", "''").Replace("[", "[[]").Replace("*", "[*]").Replace("%", "[%]") + "%'";
            else if (t == typeof(DateTime)) { DateTime d; filter = DateTime.TryParse(text, out d) ? field + " = #" + d.ToString("MM/dd/yyyy HH:mm:ss", CultureInfo.InvariantCulture) + "#" : "Convert(" + field + ", 'System.String') LIKE " + quoted.Insert(quoted.Length - 1, "%"); }
            else { decimal n; filter = decimal.TryParse(text, NumberStyles.Any, CultureInfo.CurrentCulture, out n) ? field + " = " + n.ToString(CultureInfo.InvariantCulture) : "Convert(" + field + ", 'System.String') LIKE " + quoted.Insert(quoted.Length - 1, "%"); }
            column.FilterInfo = new ColumnFilterInfo(filter, text) { Value = text };
        }

        internal string AutoFilterText(GridColumn column) { return column.FilterInfo.Value as string ?? ""; }

        /// <summary>Grouped columns first (by group index), then sorted ones, as the data view's sort.</summary>
        internal void ApplySort()
        {
            DataView rows = Rows;
            if (rows == null) return;
            var keys = GroupedColumns.Select(c => c.SortOrder == ColumnSortOrder.Descending ? "[" + c.FieldName + "] DESC" : "[" + c.FieldName + "]").ToList();
            keys.AddRange(Columns.Cast<GridColumn>().Where(c => c.GroupIndex < 0 && c.SortOrder != ColumnSortOrder.None && rows.Table.Columns.Contains(c.FieldName))
                .Select(c => "[" + c.FieldName + "]" + (c.SortOrder == ColumnSortOrder.Descending ? " DESC" : "")));
            rows.Sort = string.Join(", ", keys);
        }

        internal List<GridColumn> GroupedColumns
        {
            get
            {
                DataView rows = Rows;
                return Columns.Cast<GridColumn>().Where(c => c.GroupIndex >= 0 && (rows == null || rows.Table.Columns.Contains(c.FieldName))).OrderBy(c => c.GroupIndex).ToList();
            }
        }

        /// <summary>A column's group index set: the other grouped columns close up around it.</summary>
        internal void Regroup(GridColumn column)
        {
            var others = Columns.Cast<GridColumn>().Where(c => c != column && c.GroupIndex >= 0).OrderBy(c => c.GroupIndex).ToList();
            if (column.GroupIndex >= 0) others.Insert(Math.Min(column.GroupIndex, others.Count), column);
            for (int i = 0; i < others.Count; i++) others[i].SetGroupIndexQuietly(i);
            ApplySort();
        }


        /// <summary>The key that decides a row's group under a column's group interval.</summary>
        static object IntervalKey(GridColumn column, object value)
        {
            if (value == null || value is DBNull) return DBNull.Value;
            switch (column.GroupInterval)
            {
                case ColumnGroupInterval.Date: return value is DateTime d ? (object)d.Date : value;
                case ColumnGroupInterval.DateMonth: return value is DateTime m ? (object)new DateTime(m.Year, m.Month, 1) : value;
                case ColumnGroupInterval.DateYear: return value is DateTime y ? (object)new DateTime(y.Year, 1, 1) : value;
                case ColumnGroupInterval.Alphabetical: string s = Convert.ToString(value); return s.Length == 0 ? "" : s.Substring(0, 1).ToUpper(CultureInfo.CurrentCulture);
                case ColumnGroupInterval.DisplayText: return column.DisplayFormat.GetDisplayText(value);
                default: return value;
            }
        }

        /// <summary>Whether two values fall in one group: CustomColumnGroup decides for a custom-sorted column.</summary>
        internal bool SameGroup(GridColumn column, object value1, object value2)
        {
            if (column.SortMode == ColumnSortMode.Custom && CustomColumnGroup != null)
            {
                var e = new CustomColumnSortEventArgs(column, value1, value2);
                CustomColumnGroup(this, e);
                if (e.Handled) return e.Result == 0;
            }
            return Equals(IntervalKey(column, value1), IntervalKey(column, value2));
        }

        internal string GroupValueText(GridColumn column, object value)
        {
            if (value == null || value is DBNull) return "";
            switch (column.GroupInterval)
            {
                case ColumnGroupInterval.Date: return value is DateTime d ? d.ToShortDateString() : Convert.ToString(value);
                case ColumnGroupInterval.DateMonth: return value is DateTime m ? m.ToString("MMMM yyyy", CultureInfo.CurrentCulture) : Convert.ToString(value);
                case ColumnGroupInterval.DateYear: return value is DateTime y ? y.Year.ToString(CultureInfo.CurrentCulture) : Convert.ToString(value);
                case ColumnGroupInterval.Alphabetical: return Convert.ToString(IntervalKey(column, value));
                default: return column.DisplayFormat.GetDisplayText(value);
            }
        }

        internal virtual string GroupRowText(GridControl.GroupRow g) { return g.Column.GetCaption() + ": " + GroupValueText(g.Column, g.Value); }

        public object GetGroupRowValue(int rowHandle)
        {
            GridControl.GroupRow g;
            return GridControl != null && GridControl.Groups.TryGetValue(rowHandle, out g) ? g.Value : null;
        }


        /// <summary>A data cell's looks from the format conditions it meets.</summary>
        internal void ApplyConditions(DataGridViewRow row, List<GridColumn> shownColumns, DataRowView data)
        {
            foreach (StyleFormatCondition f in FormatConditions)
            {
                if (!f.Enabled || f.Column == null || f.Condition == FormatConditionEnum.None || !data.Row.Table.Columns.Contains(f.Column.FieldName)) continue;
                if (!f.Meets(data[f.Column.FieldName])) continue;
                for (int i = 0; i < shownColumns.Count; i++)
                {
                    if (!f.ApplyToRow && shownColumns[i] != f.Column) continue;
                    var style = row.Cells[i].Style;
                    if (f.Appearance.BackColor != Color.Empty && f.Appearance.BackColor.A != 0) style.BackColor = f.Appearance.BackColor;
                    if (f.Appearance.ForeColor != Color.Empty && f.Appearance.ForeColor.A != 0) style.ForeColor = f.Appearance.ForeColor;
                    if (f.Appearance.Options.UseFont) style.Font = f.Appearance.Font;
                }
            }
        }

        public object DataSource => GridControl?.DataSource;

        public void BestFitColumns() { foreach (GridColumn c in Columns) c.Width = 0; GridControl?.BestFit(); }
        public void ColumnsCustomization()
        {
            ShowCustomizationForm?.Invoke(this, EventArgs.Empty);
            // The stub shows a modal dialog of check boxes, so the call returns only after it
            // closes and HideCustomizationForm fires right after. DevExpress shows its
            // Customization Form as a non-modal window.
            using (var f = new Form { Text = "Customization", Width = 240, Height = 320, StartPosition = FormStartPosition.CenterParent, FormBorderStyle = FormBorderStyle.SizableToolWindow })
            {
                var list = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true };
                var cols = Columns.Cast<GridColumn>().ToList();
                foreach (var c in cols) list.Items.Add(c, c.Visible);
                list.ItemCheck += (o, e) => cols[e.Index].Visible = e.NewValue == CheckState.Checked;
                f.Controls.Add(list);
                f.ShowDialog();
            }
            HideCustomizationForm?.Invoke(this, EventArgs.Empty);
        }
        public void ShowCustomization() { ColumnsCustomization(); }

        public int[] GetSelectedRows()
        {
            var g = GridControl?.SelectedHandles();
            return g == null || g.Length == 0 ? new[] { FocusedRowHandle } : g;
        }
        public int SelectedRowsCount => GetSelectedRows().Length;
    }
}

namespace DevExpress.XtraGrid.Columns
{
    public partial class GridColumn
    {
        internal void SetGroupIndexQuietly(int value) { groupIndex = value; }
        internal void ClearFilterQuietly() { filterInfo = ColumnFilterInfo.Empty; }
    }
}

namespace DevExpress.XtraGrid
{
    using DevExpress.XtraGrid.Views.Base;

    public partial class GridControl
    {
        internal int[] SelectedHandles() { return shown.SelectedRows.Cast<DataGridViewRow>().Select(r => r.Tag).OfType<int>().OrderBy(h => h).ToArray(); }

        internal void BestFit()
        {
            Render();
            shown.AutoResizeColumns(DataGridViewAutoSizeColumnsMode.AllCells);
            foreach (DataGridViewColumn c in shown.Columns) if (c.Tag is GridColumn gc) gc.Width = c.Width;
        }

        /// <summary>The shown rows under the view's group rows, as a person sees them.</summary>
        internal string VisibleText()
        {
            var sb = new StringBuilder();
            foreach (DataGridViewRow r in shown.Rows)
            {
                if (!r.Visible) continue;
                if (r.Tag is GroupRow g) sb.Append(new string(' ', g.Level * 2)).Append(g.Text).Append("\r\n");
                else sb.Append(string.Join("\t", r.Cells.Cast<DataGridViewCell>().Select(c => Convert.ToString(c.Value)))).Append("\r\n");
            }
            return sb.ToString();
        }
    }
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public enum GroupFooterShowMode { Hidden, VisibleIfExpanded, VisibleAlways }
    public enum DetailExpandButtonMode { Default, AlwaysEnabled, CheckDefaultDetail, CheckAllDetails }

    public class CalcPreviewTextEventArgs : EventArgs
    {
        public CalcPreviewTextEventArgs(int rowHandle) { RowHandle = rowHandle; }
        public int RowHandle { get; }
        public string PreviewText { get; set; } = "";
    }
    public delegate void CalcPreviewTextEventHandler(object sender, CalcPreviewTextEventArgs e);

    public class RowCellStyleEventArgs : EventArgs
    {
        public int RowHandle { get; set; }
        public GridColumn Column { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    public class GridMenuEventArgs : EventArgs
    {
        public GridMenuEventArgs(DXPopupMenu menu) { Menu = menu; }
        public DXPopupMenu Menu { get; set; }
        public bool Allow { get; set; } = true;
    }
    public delegate void GridMenuEventHandler(object sender, GridMenuEventArgs e);

    public partial class GridOptionsBehavior
    {
        public bool AllowIncrementalSearch { get; set; }
        public bool FieldAutoHeight { get; set; }
    }

    public partial class GridOptionsView
    {
        public bool ShowFooter { get; set; }
        public bool ColumnAutoWidth { get; set; } = true;
        public bool ShowVertLines { get; set; } = true;
        public bool ShowHorzLines { get; set; } = true;
        public bool ShowColumnHeaders { get; set; } = true;
        public bool ShowIndicator { get; set; } = true;
        public bool ShowChildrenInGroupPanel { get; set; }
        public bool ShowBands { get; set; } = true;
        public bool AllowCellMerge { get; set; }
        public bool ShowPreview { get; set; }
        public Views.Base.ShowFilterPanelMode ShowFilterPanelMode { get; set; }
        internal string State() { return ShowFooter + "," + ShowVertLines + ShowHorzLines + ShowColumnHeaders + ShowIndicator + ShowAutoFilterRow + ShowGroupPanel + RowAutoHeight + AllowCellMerge + ShowBands; }
    }

    public class GridOptionsSelection
    {
        public bool MultiSelect { get; set; }
    }

    public class GridOptionsDetail
    {
        public DetailExpandButtonMode SmartDetailExpandButtonMode { get; set; }
        public bool EnableDetailToolTip { get; set; }
    }

    public class OptionsLayoutGrid
    {
        public bool StoreAppearance { get; set; }
    }

    public partial class GridOptionsPrint
    {
        public bool UsePrintStyles { get; set; }
    }

    public partial class GridView
    {
        public GridOptionsSelection OptionsSelection { get; } = new GridOptionsSelection();
        public GridOptionsDetail OptionsDetail { get; } = new GridOptionsDetail();
        public OptionsLayoutGrid OptionsLayout { get; } = new OptionsLayoutGrid();
        public GridGroupSummaryItemCollection GroupSummary { get; } = new GridGroupSummaryItemCollection();
        public GroupFooterShowMode GroupFooterShowMode { get; set; } = GroupFooterShowMode.VisibleIfExpanded;
        public event GridMenuEventHandler ShowGridMenu;
        public event CalcPreviewTextEventHandler CalcPreviewText;
        public event Views.Base.RowObjectCustomDrawEventHandler CustomDrawGroupRow;

        internal override string StateOfOptions() { return base.StateOfOptions() + "|" + OptionsView.State() + OptionsSelection.MultiSelect + GroupSummary.Count; }

        /// <summary>The text typed so far while incremental search runs; null when it does not.</summary>
        internal string SearchText;
        public void StartIncrementalSearch(string start) { if (OptionsBehavior.AllowIncrementalSearch) SearchText = start ?? ""; }
        public void StopIncrementalSearch() { SearchText = null; }
        public void ExpandAllGroups() { GridControl?.SetAllExpanded(true); }
        public void CollapseAllGroups() { GridControl?.SetAllExpanded(false); }
        /// <summary>
        /// The body is empty, so a master row's detail is never expanded or collapsed here, unlike
        /// DevExpress, which opens or closes that row's detail view.
        /// </summary>
        public void SetMasterRowExpanded(int rowHandle, bool expanded) { }

        /// <summary>The group summaries of a group row, as its text shows them.</summary>
        public string GetGroupSummaryText(int rowHandle)
        {
            GridControl.GroupRow g;
            if (GridControl == null || !GridControl.Groups.TryGetValue(rowHandle, out g)) return "";
            var parts = GroupSummary.Cast<GridGroupSummaryItem>().Where(s => s.SummaryType != SummaryItemType.None).Select(s =>
            {
                var item = new GridSummaryItem { SummaryType = s.SummaryType, FieldName = s.FieldName, DisplayFormat = s.DisplayFormat };
                var col = Columns[s.FieldName] ?? new GridColumn { FieldName = s.FieldName };
                return item.Text(g.Rows, col);
            }).Where(t => t != "").ToList();
            return parts.Count == 0 ? "" : " (" + string.Join(", ", parts) + ")";
        }

        /// <summary>A group row's text: the column and value, its summaries, then what CustomDrawGroupRow makes of it.</summary>
        internal override string GroupRowText(GridControl.GroupRow g)
        {
            var info = new GridGroupRowInfo { Column = g.Column, RowHandle = g.Handle, Level = g.Level, EditValue = g.Value, GroupText = base.GroupRowText(g) + GetGroupSummaryText(g.Handle) };
            CustomDrawGroupRow?.Invoke(this, new Views.Base.RowObjectCustomDrawEventArgs(g.Handle, info));
            return info.GroupText;
        }

        internal string PreviewText(int rowHandle)
        {
            var e = new CalcPreviewTextEventArgs(rowHandle);
            CalcPreviewText?.Invoke(this, e);
            return e.PreviewText;
        }

        /// <summary>A person's right click on a column header: the column menu, with what ShowGridMenu adds.</summary>
        internal void ShowColumnMenu(GridColumn column, Control owner, Point at)
        {
            var menu = new GridViewColumnMenu(this, column);
            menu.Items.Add(new DXMenuItem("Sort Ascending", (o, e) => column.SortOrder = ColumnSortOrder.Ascending));
            menu.Items.Add(new DXMenuItem("Sort Descending", (o, e) => column.SortOrder = ColumnSortOrder.Descending));
            menu.Items.Add(new DXMenuItem("Clear Sorting", (o, e) => column.SortOrder = ColumnSortOrder.None));
            menu.Items.Add(new DXMenuItem(column.GroupIndex < 0 ? "Group By This Column" : "UnGroup", (o, e) => column.GroupIndex = column.GroupIndex < 0 ? GroupedColumns.Count : -1) { BeginGroup = true });
            menu.Items.Add(new DXMenuItem("Best Fit", (o, e) => BestFitColumns()));
            menu.Items.Add(new DXMenuItem("Column Chooser", (o, e) => ColumnsCustomization()));
            var args = new GridMenuEventArgs(menu);
            ShowGridMenu?.Invoke(this, args);
            if (!args.Allow || args.Menu == null) return;
            var strip = new ContextMenuStrip();
            foreach (DXMenuItem item in args.Menu.Items)
            {
                if (item.BeginGroup && strip.Items.Count > 0) strip.Items.Add(new ToolStripSeparator());
                var mi = new ToolStripMenuItem(item.Caption) { Enabled = item.Enabled, Checked = (item as DXMenuCheckItem)?.Checked ?? false };
                DXMenuItem it = item;
                mi.Click += (o, e) => it.PerformClick();
                strip.Items.Add(mi);
            }
            strip.Show(owner, at);
        }
    }
}

namespace DevExpress.XtraGrid.Views.BandedGrid
{
    public class BandedGridColumn : GridColumn
    {
        public GridBand OwnerBand { get; set; }
        public bool AutoFillDown { get; set; }
    }

    public class GridBandColumnCollection : CollectionBase
    {
        public BandedGridColumn this[int index] => (BandedGridColumn)List[index];
        public int Add(BandedGridColumn column) { return List.Add(column); }
    }

    public class GridBand
    {
        public GridBand() { }
        public string Caption { get; set; } = "";
        public string Name { get; set; } = "";
        public bool Visible { get; set; } = true;
        public int Width { get; set; }
        public int VisibleIndex { get; set; }
        public object Tag { get; set; }
        public FixedStyle Fixed { get; set; }
        public GridBandColumnCollection Columns { get; } = new GridBandColumnCollection();
        public override string ToString() { return Caption; }
    }

    public class GridBandCollection : CollectionBase
    {
        public GridBand this[int index] => (GridBand)List[index];
        public GridBand this[string name] => List.Cast<GridBand>().FirstOrDefault(b => b.Name == name || b.Caption == name);
        public int Add(GridBand band) { return List.Add(band); }
        public void AddRange(GridBand[] bands) { foreach (var b in bands) List.Add(b); }
        public int IndexOf(GridBand band) { return List.IndexOf(band); }
    }

    /// <summary>A grid view whose columns sit under bands; fixed bands fix their columns.</summary>
    public class BandedGridView : GridView
    {
        public BandedGridView() { }
        public BandedGridView(GridControl grid) : base(grid) { }
        public GridBandCollection Bands { get; } = new GridBandCollection();
    }

    public class AdvBandedGridView : BandedGridView
    {
        public AdvBandedGridView() { }
        public AdvBandedGridView(GridControl grid) : base(grid) { }
    }
}

namespace DevExpress.XtraGrid.Views.Card
{
    /// <summary>A view of cards; here one row a card.</summary>
    public class CardView : Base.ColumnView
    {
        public CardView() { }
        public CardView(GridControl grid) { GridControl = grid; }
        public Grid.GridOptionsBehavior OptionsBehavior { get; } = new Grid.GridOptionsBehavior();
    }
}

namespace DevExpress.XtraGrid.Views.Layout
{
    public class LayoutView : Base.ColumnView
    {
        public LayoutView() { }
        public LayoutView(GridControl grid) { GridControl = grid; }
    }
}

namespace DevExpress.XtraExport
{
    /// <summary>A target an export link writes the shown rows into.</summary>
    public interface IExportProvider
    {
        void Write(DataTable table);
    }

    public partial class ExportXmlProvider : IExportProvider { }

    /// <summary>Writes the shown rows as delimited text into a file or a stream.</summary>
    public class ExportTxtProvider : IExportProvider
    {
        readonly string fileName;
        readonly Stream stream;
        public ExportTxtProvider(string fileName) { this.fileName = fileName; }
        public ExportTxtProvider(Stream stream) { this.stream = stream; }
        public string Separator { get; set; } = "\t";
        public bool AlignColumnWidth { get; set; }
        public string FileName => fileName;

        public void Write(DataTable table)
        {
            var sb = new StringBuilder();
            sb.Append(string.Join(Separator, table.Columns.Cast<DataColumn>().Select(c => c.Caption))).Append("\r\n");
            foreach (DataRow r in table.Rows) sb.Append(string.Join(Separator, r.ItemArray.Select(ShownTable.Text))).Append("\r\n");
            byte[] bytes = Encoding.UTF8.GetBytes(sb.ToString());
            if (stream != null) { stream.Write(bytes, 0, bytes.Length); stream.Flush(); }
            else File.WriteAllBytes(fileName, bytes);
        }
    }

}

namespace DevExpress.XtraGrid.Export
{
    /// <summary>Hands a view's shown rows (as display text, when asked) to an export provider.</summary>
    public class BaseExportLink
    {
        readonly Views.Base.BaseView view;
        readonly IExportProvider provider;
        internal BaseExportLink(Views.Base.BaseView view, IExportProvider provider) { this.view = view; this.provider = provider; }
        public bool ExportCellsAsDisplayText { get; set; }
        public event ProgressEventHandler Progress;

        public bool ExportTo(bool createDocument)
        {
            ShownTable shown = view.GetShownTable();
            var table = new DataTable("Viewer");
            foreach (string c in shown.Captions) table.Columns.Add(UniqueName(table, c), ExportCellsAsDisplayText ? typeof(string) : typeof(object));
            var cols = (view as Views.Base.ColumnView)?.Columns.Cast<GridColumn>().Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToList();
            int n = 0;
            foreach (object[] r in shown.Rows)
            {
                object[] values = r;
                if (ExportCellsAsDisplayText && cols != null && cols.Count == r.Length) values = r.Select((v, i) => (object)cols[i].DisplayFormat.GetDisplayText(v)).ToArray();
                table.Rows.Add(values);
                Progress?.Invoke(this, new ProgressEventArgs(ExportPhase.Link, shown.Rows.Count == 0 ? 100 : ++n * 100 / shown.Rows.Count));
            }
            provider.Write(table);
            Progress?.Invoke(this, new ProgressEventArgs(ExportPhase.PostExport, 100));
            return true;
        }

        static string UniqueName(DataTable t, string name)
        {
            string n = string.IsNullOrEmpty(name) ? "Column" : name;
            for (int i = 1; t.Columns.Contains(n); i++) n = name + i;
            return n;
        }
    }

    public class GridViewExportLink : BaseExportLink
    {
        internal GridViewExportLink(Views.Base.BaseView view, IExportProvider provider) : base(view, provider) { }
        public bool ExpandAll { get; set; }
    }

    public delegate void ProgressEventHandler(object sender, ProgressEventArgs e);
}

namespace DevExpress.XtraGrid.Views.Grid
{
    public partial class GridView
    {
        public override Export.BaseExportLink CreateExportLink(IExportProvider provider) { return new Export.GridViewExportLink(this, provider); }
    }
}
