// Stand-in for DevExpress's grid views (no registry serves DevExpress), as the viewer program uses them: the grid
// shows its main view in a DataGridView of its own, drawn from the view's state: visible columns in their order
// and captions, fixed columns, display formats, the active filter (with an auto filter row a person types in),
// sorting, grouping (group rows, interval grouping, custom grouping through CustomColumnGroup, group text through
// CustomDrawGroupRow, expand and collapse), format conditions, a summary footer, the column menu (ShowGridMenu)
// and key presses (KeyDown). Banded, advanced banded, card and layout views show their rows the same way.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Drawing.Printing;
using System.Globalization;
using System.Linq;
using System.Text;
using System.Windows.Forms;
using DevExpress.Data;
using DevExpress.Utils;
using DevExpress.Utils.Menu;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Base;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Views.Grid.ViewInfo;
using DevExpress.XtraPrinting;

namespace DevExpress.Data
{
    public enum SummaryItemType { Sum, Min, Max, Count, Average, Custom, None }
    public enum ColumnSortOrder { None, Ascending, Descending }

    public class CustomSummaryEventArgs : EventArgs
    {
    }
}

namespace DevExpress.Utils
{
    public class ImageCollectionStreamer { }
}

namespace DevExpress.Utils.Menu
{
    public class DXMenuItem
    {
        public DXMenuItem() { }
        public DXMenuItem(string caption) { Caption = caption; }
        public DXMenuItem(string caption, EventHandler click) : this(caption) { if (click != null) Click += click; }
        public DXMenuItem(string caption, EventHandler click, Image image) : this(caption, click) { Image = image; }
        public string Caption { get; set; }
        public Image Image { get; set; }
        public object Tag { get; set; }
        public bool Enabled { get; set; } = true;
        public bool BeginGroup { get; set; }
        public event EventHandler Click;
        public void PerformClick() { Click?.Invoke(this, EventArgs.Empty); }
    }

    public class DXMenuCheckItem : DXMenuItem
    {
        public DXMenuCheckItem() { }
        public DXMenuCheckItem(string caption, bool check, Image image, EventHandler click) : base(caption, click, image) { Checked = check; }
        public bool Checked { get; set; }
    }

    public class DXMenuItemCollection : CollectionBase
    {
        public DXMenuItem this[int index] => (DXMenuItem)List[index];
        public int Add(DXMenuItem item) { return List.Add(item); }
        public void Insert(int index, DXMenuItem item) { List.Insert(index, item); }
        public void Remove(DXMenuItem item) { List.Remove(item); }
    }

    public class DXPopupMenu : DXMenuItem
    {
        public DXMenuItemCollection Items { get; } = new DXMenuItemCollection();
    }
}

namespace DevExpress.XtraGrid.Menu
{
    /// <summary>The menu of a column header; the items the code adds are shown with the standard ones.</summary>
    public class GridViewColumnMenu : DXPopupMenu
    {
        public GridViewColumnMenu(GridView view, GridColumn column) { View = view; Column = column; }
        public GridView View { get; }
        public GridColumn Column { get; }
    }
}

namespace DevExpress.XtraGrid
{
    public enum ColumnSortMode { Default, Value, DisplayText, Custom }
    public enum ColumnGroupInterval { Default, Value, Date, DateMonth, DateYear, DateRange, Alphabetical, DisplayText }

    /// <summary>A style condition: the cells of its column (or their rows) meeting it take its appearance.</summary>
    public class StyleFormatCondition
    {
        public StyleFormatCondition() { }
        public StyleFormatCondition(FormatConditionEnum condition, GridColumn column, object tag, object value1)
        { Condition = condition; Column = column; Tag = tag; Value1 = value1; }
        public StyleFormatCondition(FormatConditionEnum condition, GridColumn column, object tag, object value1, object value2, bool applyToRow)
            : this(condition, column, tag, value1) { Value2 = value2; ApplyToRow = applyToRow; }
        public FormatConditionEnum Condition { get; set; }
        public GridColumn Column { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }
        public bool ApplyToRow { get; set; }
        public bool Enabled { get; set; } = true;
        public string Expression { get; set; } = "";
        public object Tag { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();

        static int Compare(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull ? 0 : -1;
            if (b == null || b is DBNull) return 1;
            try { return Convert.ToDecimal(a, CultureInfo.InvariantCulture).CompareTo(Convert.ToDecimal(b, CultureInfo.InvariantCulture)); }
            catch (Exception) { return string.Compare(Convert.ToString(a), Convert.ToString(b), StringComparison.CurrentCulture); }
        }

        /// <summary>Whether a cell value meets the condition.</summary>
        public bool Meets(object value)
        {
            switch (Condition)
            {
                case FormatConditionEnum.Equal: return Compare(value, Value1) == 0;
                case FormatConditionEnum.NotEqual: return Compare(value, Value1) != 0;
                case FormatConditionEnum.Between: return Compare(value, Value1) >= 0 && Compare(value, Value2) <= 0;
                case FormatConditionEnum.NotBetween: return Compare(value, Value1) < 0 || Compare(value, Value2) > 0;
                case FormatConditionEnum.Less: return Compare(value, Value1) < 0;
                case FormatConditionEnum.Greater: return Compare(value, Value1) > 0;
                case FormatConditionEnum.GreaterOrEqual: return Compare(value, Value1) >= 0;
                case FormatConditionEnum.LessOrEqual: return Compare(value, Value1) <= 0;
                // Expression conditions (Condition set to Expression, with Expression text) never
                // match in this stub and fall to this false, whereas DevExpress evaluates the
                // Expression against the row.
                default: return false;
            }
        }
    }

    public class StyleFormatConditionCollection : CollectionBase
    {
        public StyleFormatCondition this[int index] => (StyleFormatCondition)List[index];
        public int Add(StyleFormatCondition condition) { return List.Add(condition); }
        public void AddRange(StyleFormatCondition[] conditions) { foreach (var c in conditions) List.Add(c); }
        public int IndexOf(StyleFormatCondition condition) { return List.IndexOf(condition); }
        public bool Contains(StyleFormatCondition condition) { return List.Contains(condition); }
        public void Remove(StyleFormatCondition condition) { List.Remove(condition); }
    }

    public class GridGroupSummaryItem
    {
        public GridGroupSummaryItem() { }
        public GridGroupSummaryItem(SummaryItemType summaryType, string fieldName, GridColumn showInGroupColumnFooter)
        { SummaryType = summaryType; FieldName = fieldName; ShowInGroupColumnFooter = showInGroupColumnFooter; }
        public GridGroupSummaryItem(SummaryItemType summaryType, string fieldName, GridColumn showInGroupColumnFooter, string displayFormat)
            : this(summaryType, fieldName, showInGroupColumnFooter) { DisplayFormat = displayFormat; }
        public SummaryItemType SummaryType { get; set; } = SummaryItemType.None;
        public string FieldName { get; set; } = "";
        public string DisplayFormat { get; set; } = "";
        public GridColumn ShowInGroupColumnFooter { get; set; }
    }

    public class GridGroupSummaryItemCollection : CollectionBase
    {
        public GridGroupSummaryItem this[int index] => (GridGroupSummaryItem)List[index];
        public int Add(GridGroupSummaryItem item) { return List.Add(item); }
        public GridGroupSummaryItem Add(SummaryItemType type, string fieldName, GridColumn column) { var i = new GridGroupSummaryItem(type, fieldName, column); List.Add(i); return i; }
        public GridGroupSummaryItem Add(SummaryItemType type, string fieldName, GridColumn column, string displayFormat) { var i = new GridGroupSummaryItem(type, fieldName, column, displayFormat); List.Add(i); return i; }
        public void AddRange(GridGroupSummaryItem[] items) { foreach (var i in items) List.Add(i); }
    }

    /// <summary>A node of the grid's level tree: a relation name and the view that shows its detail rows.</summary>
    public class GridLevelNode
    {
        public GridLevelNode() { }
        /// <summary>
        /// The parent and relation name are dropped in this stub and only the view is kept, whereas
        /// DevExpress's GridLevelNode records its RelationName.
        /// </summary>
        public GridLevelNode(GridLevelNode parent, string relationName, BaseView template) { LevelTemplate = template; }
        /// <summary>The node under this one (or this one) whose view is the given view.</summary>
        public GridLevelNode Find(BaseView view)
        {
            if (LevelTemplate == view) return this;
            foreach (GridLevelNode n in Nodes) { var f = n.Find(view); if (f != null) return f; }
            return null;
        }
        public BaseView LevelTemplate { get; set; }
        public GridLevelNodeCollection Nodes { get; } = new GridLevelNodeCollection();
    }

    public class GridLevelNodeCollection : CollectionBase
    {
        public GridLevelNode this[int index] => (GridLevelNode)List[index];
        /// <summary>
        /// The relation name is ignored here, unlike DevExpress, where it becomes the node's
        /// RelationName that ties the level to its data relation.
        /// </summary>
        public GridLevelNode Add(string relationName, BaseView template) { var n = new GridLevelNode { LevelTemplate = template }; List.Add(n); return n; }
        public int Add(GridLevelNode node) { return List.Add(node); }
    }

    public class GridLevelTree : GridLevelNode { }

    public partial class RepositoryItemCollection
    {
        public void AddRange(RepositoryItem[] items) { foreach (var i in items) Add(i); }
    }

    public class NavigatorButton
    {
        public bool Visible { get; set; } = true;
        public bool Enabled { get; set; } = true;
        public object Tag { get; set; }
    }

    public class NavigatorButtons
    {
        public NavigatorButton First { get; } = new NavigatorButton();
        public NavigatorButton Prev { get; } = new NavigatorButton();
        public NavigatorButton PrevPage { get; } = new NavigatorButton();
        public NavigatorButton Next { get; } = new NavigatorButton();
        public NavigatorButton NextPage { get; } = new NavigatorButton();
        public NavigatorButton Last { get; } = new NavigatorButton();
        public NavigatorButton Append { get; } = new NavigatorButton();
        public NavigatorButton Remove { get; } = new NavigatorButton();
        public NavigatorButton Edit { get; } = new NavigatorButton();
        public NavigatorButton EndEdit { get; } = new NavigatorButton();
        public NavigatorButton CancelEdit { get; } = new NavigatorButton();
    }

    public class GridEmbeddedNavigator
    {
        public NavigatorButtons Buttons { get; } = new NavigatorButtons();
    }

    public partial class GridControl
    {
        const string FilterRowTag = "filter", FooterRowTag = "footer";
        /// <summary>
        /// DevExpress's GridControl paints its views itself, but this stub hides the bound table
        /// and shows the main view's rows in this WinForms DataGridView, which Render rebuilds from
        /// scratch each time.
        /// </summary>
        readonly DataGridView shown = new DataGridView
        {
            Dock = DockStyle.Fill,
            AllowUserToAddRows = false,
            AllowUserToDeleteRows = false,
            AllowUserToResizeRows = false,
            RowHeadersVisible = false,
            SelectionMode = DataGridViewSelectionMode.FullRowSelect,
            BackgroundColor = SystemColors.Window,
            EditMode = DataGridViewEditMode.EditOnKeystrokeOrF2
        };
        readonly Panel groupPanel = new Panel { Dock = DockStyle.Top, Height = 24, BackColor = SystemColors.ControlDark };
        readonly Label groupPanelText = new Label { Dock = DockStyle.Fill, ForeColor = SystemColors.ControlLightLight, TextAlign = ContentAlignment.MiddleLeft };
        bool hooked;
        string renderedState;
        /// <summary>The group rows of the last drawing, by their (negative) row handle.</summary>
        internal readonly Dictionary<int, GroupRow> Groups = new Dictionary<int, GroupRow>();

        internal class GroupRow
        {
            public int Handle, Level;
            public GridColumn Column;
            public object Value;
            public List<DataRowView> Rows = new List<DataRowView>();
            public bool Expanded = true;
            public string Text;
        }

        public GridEmbeddedNavigator EmbeddedNavigator { get; } = new GridEmbeddedNavigator();
        public GridLevelTree LevelTree { get; } = new GridLevelTree();
        /// <summary>
        /// Always true in this stub, whereas DevExpress reports true only when its printing library
        /// can be loaded.
        /// </summary>
        public bool IsPrintingAvailable => true;
        public ViewCollection Views => ViewCollection;
        /// <summary>
        /// The getter always returns MainView and the setter does nothing in this stub, whereas in
        /// DevExpress setting FocusedView moves focus to that view, such as a detail view.
        /// </summary>
        public BaseView FocusedView { get { return MainView; } set { } }

        public void RefreshDataSource() { renderedState = null; Render(); }

        /// <summary>The grid keeps the hidden bound table for the views; what a person sees is drawn into a table of its own.</summary>
        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (hooked || e.Control != Table) return;
            hooked = true;
            Table.Visible = false;
            groupPanel.Controls.Add(groupPanelText);
            Controls.Add(shown);
            Controls.Add(groupPanel);
            shown.BringToFront();
            shown.RowPrePaint += PaintGroupRow;
            shown.CellMouseClick += CellClicked;
            shown.ColumnHeaderMouseClick += HeaderClicked;
            shown.CellEndEdit += FilterCellEdited;
            shown.KeyDown += (o, e2) => (MainView as ColumnView)?.RaiseKeyDown(e2);
            shown.KeyPress += IncrementalSearch;
            shown.CellDoubleClick += (o, e2) => { if (e2.RowIndex >= 0) (MainView as ColumnView)?.RaiseDoubleClick(); };
            shown.SelectionChanged += (o, e2) =>
            {
                var v = MainView as ColumnView;
                if (v != null && shown.CurrentRow != null && shown.CurrentRow.Tag is int h) v.FocusedRowHandle = h;
            };
        }

        /// <summary>
        /// DevExpress redraws on change notifications, but this stub polls every 100 ms and redraws
        /// only when the string built by State differs from the one saved at the last Render.
        /// </summary>
        readonly Timer watch = new Timer { Interval = 100 };
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); watch.Tick -= OnIdle; watch.Tick += OnIdle; watch.Start(); }
        protected override void OnHandleDestroyed(EventArgs e) { watch.Stop(); base.OnHandleDestroyed(e); }

        /// <summary>Draws again whenever the view's state has changed since the last drawing (looked at ten times a second).</summary>
        void OnIdle(object sender, EventArgs e)
        {
            if (IsDisposed || !Visible || shown.IsCurrentCellInEditMode) return;
            if (State() != renderedState) Render();
        }

        string State()
        {
            var view = MainView as ColumnView;
            DataView rows = BoundView;
            if (view == null || rows == null) return "";
            var sb = new StringBuilder();
            sb.Append(view.GetHashCode()).Append('|').Append(rows.GetHashCode()).Append('|').Append(rows.Count).Append('|').Append(rows.Table.Columns.Count).Append('|');
            sb.Append(rows.RowFilter).Append('|').Append(rows.Sort).Append('|').Append(view.StateOfOptions());
            foreach (GridColumn c in view.Columns)
                sb.Append('|').Append(c.FieldName).Append(',').Append(c.GetCaption()).Append(',').Append(c.VisibleIndex).Append(',').Append(c.GroupIndex)
                  .Append(',').Append(c.GroupInterval).Append(',').Append(c.SortMode).Append(',').Append(c.Fixed).Append(',').Append(c.DisplayFormat.FormatType)
                  .Append(',').Append(c.DisplayFormat.FormatString).Append(',').Append(c.SummaryItem.SummaryType).Append(',').Append(c.Width);
            foreach (StyleFormatCondition f in view.FormatConditionsOrEmpty)
                sb.Append("|f").Append(f.Column?.FieldName).Append(f.Condition).Append(f.Value1).Append(f.Value2).Append(f.ApplyToRow)
                  .Append(f.Appearance.BackColor.ToArgb()).Append(f.Appearance.ForeColor.ToArgb()).Append(f.Appearance.Font.Bold);
            return sb.ToString();
        }

        /// <summary>The visible, ungrouped columns in their shown order, fixed-left ones first.</summary>
        internal static List<GridColumn> ShownColumns(ColumnView view)
        {
            return view.Columns.Cast<GridColumn>().Where(c => c.Visible && c.GroupIndex < 0)
                .OrderBy(c => c.Fixed == FixedStyle.Left ? 0 : c.Fixed == FixedStyle.Right ? 2 : 1).ThenBy(c => c.VisibleIndex).ToList();
        }

        /// <summary>Draws the main view: filter row, group rows and data rows, footer.</summary>
        internal void Render()
        {
            var view = MainView as ColumnView;
            DataView rows = BoundView;
            renderedState = State();
            Groups.Clear();
            shown.Rows.Clear();
            shown.Columns.Clear();
            var gv = view as GridView;
            groupPanel.Visible = gv != null && gv.OptionsView.ShowGroupPanel;
            if (view == null || rows == null) return;
            view.PopulateColumnsFrom(rows.Table);
            var cols = ShownColumns(view);
            var grouped = view.GroupedColumns;
            // This stub only shows this text and hooks no drag handlers, so headers cannot be
            // dragged onto the group panel as they can in DevExpress; grouping changes only
            // through GroupIndex.
            groupPanelText.Text = grouped.Count == 0 ? "Drag a column header here to group by that column" : "Grouped by: " + string.Join(" > ", grouped.Select(c => c.GetCaption()));
            foreach (GridColumn c in cols)
            {
                var dc = new DataGridViewTextBoxColumn { HeaderText = c.GetCaption(), Name = c.FieldName, Tag = c, SortMode = DataGridViewColumnSortMode.Programmatic };
                if (c.Width > 0) dc.Width = c.Width;
                if (c.Fixed == FixedStyle.Left) dc.Frozen = true;
                if (c.SortOrder != ColumnSortOrder.None) dc.HeaderCell.SortGlyphDirection = c.SortOrder == ColumnSortOrder.Ascending ? SortOrder.Ascending : SortOrder.Descending;
                shown.Columns.Add(dc);
            }
            if (shown.Columns.Count == 0) return;
            if (gv != null)
            {
                shown.ColumnHeadersVisible = gv.OptionsView.ShowColumnHeaders;
                shown.RowHeadersVisible = gv.OptionsView.ShowIndicator;
                shown.CellBorderStyle = gv.OptionsView.ShowHorzLines && gv.OptionsView.ShowVertLines ? DataGridViewCellBorderStyle.Single
                    : gv.OptionsView.ShowHorzLines ? DataGridViewCellBorderStyle.SingleHorizontal : gv.OptionsView.ShowVertLines ? DataGridViewCellBorderStyle.SingleVertical : DataGridViewCellBorderStyle.None;
                shown.MultiSelect = gv.OptionsSelection.MultiSelect;
                shown.AutoSizeRowsMode = gv.OptionsView.RowAutoHeight ? DataGridViewAutoSizeRowsMode.AllCells : DataGridViewAutoSizeRowsMode.None;
                shown.DefaultCellStyle.WrapMode = gv.OptionsView.RowAutoHeight ? DataGridViewTriState.True : DataGridViewTriState.False;
                if (gv.OptionsView.ShowAutoFilterRow)
                {
                    int i = shown.Rows.Add(cols.Select(c => (object)view.AutoFilterText(c)).ToArray());
                    var fr = shown.Rows[i];
                    fr.Tag = FilterRowTag;
                    fr.DefaultCellStyle.BackColor = Color.LightYellow;
                    fr.Frozen = true;
                }
            }
            int handle = 0;
            var open = new GroupRow[grouped.Count];
            foreach (DataRowView r in rows)
            {
                for (int level = 0; level < grouped.Count; level++)
                {
                    GridColumn gc = grouped[level];
                    object value = r.Row.Table.Columns.Contains(gc.FieldName) ? r[gc.FieldName] : null;
                    if (open[level] != null && view.SameGroup(gc, open[level].Value, value)) continue;
                    for (int l = level; l < grouped.Count; l++) open[l] = null;
                    var g = new GroupRow { Handle = -1 - Groups.Count, Level = level, Column = gc, Value = value };
                    Groups[g.Handle] = g;
                    open[level] = g;
                    int gi = shown.Rows.Add();
                    shown.Rows[gi].Tag = g;
                }
                foreach (var g in open) g.Rows.Add(r);
                var values = cols.Select(c => (object)(r.Row.Table.Columns.Contains(c.FieldName) ? c.DisplayFormat.GetDisplayText(r[c.FieldName]) : "")).ToArray();
                int ri = shown.Rows.Add(values);
                var row = shown.Rows[ri];
                row.Tag = handle;
                row.ReadOnly = true;
                view.ApplyConditions(row, cols, r);
                handle++;
            }
            foreach (var g in Groups.Values) g.Text = view.GroupRowText(g);
            if (gv != null && gv.OptionsView.ShowFooter && cols.Any(c => c.SummaryItem.SummaryType != SummaryItemType.None))
            {
                var all = rows.Cast<DataRowView>().ToList();
                int fi = shown.Rows.Add(cols.Select(c => (object)c.SummaryItem.Text(all, c)).ToArray());
                shown.Rows[fi].Tag = FooterRowTag;
                shown.Rows[fi].ReadOnly = true;
                shown.Rows[fi].DefaultCellStyle.BackColor = SystemColors.Control;
                shown.Rows[fi].DefaultCellStyle.Font = new Font(shown.Font, FontStyle.Bold);
            }
            ShowExpanded();
        }

        /// <summary>Rows under a collapsed group are hidden.</summary>
        void ShowExpanded()
        {
            var hiddenLevels = new bool[16];
            shown.CurrentCell = null;
            foreach (DataGridViewRow row in shown.Rows)
            {
                if (row.Tag is GroupRow g)
                {
                    row.Visible = !hiddenLevels.Take(g.Level).Any(h => h);
                    hiddenLevels[g.Level] = !g.Expanded;
                    for (int l = g.Level + 1; l < hiddenLevels.Length; l++) hiddenLevels[l] = false;
                }
                else if (row.Tag is int) row.Visible = !hiddenLevels.Any(h => h);
            }
        }

        internal void SetAllExpanded(bool expanded)
        {
            foreach (var g in Groups.Values) g.Expanded = expanded;
            ShowExpanded();
        }

        void PaintGroupRow(object sender, DataGridViewRowPrePaintEventArgs e)
        {
            if (!(shown.Rows[e.RowIndex].Tag is GroupRow g)) return;
            var bounds = new Rectangle(e.RowBounds.X, e.RowBounds.Y, Math.Max(e.RowBounds.Width, shown.ClientSize.Width), e.RowBounds.Height);
            using (var back = new SolidBrush(SystemColors.ControlLight)) e.Graphics.FillRectangle(back, bounds);
            using (var bold = new Font(shown.Font, FontStyle.Bold))
                TextRenderer.DrawText(e.Graphics, (g.Expanded ? "[-] " : "[+] ") + g.Text, bold,
                    new Rectangle(bounds.X + 4 + g.Level * 16, bounds.Y, bounds.Width, bounds.Height), SystemColors.ControlText, TextFormatFlags.VerticalCenter | TextFormatFlags.Left);
            e.Handled = true;
        }

        void CellClicked(object sender, DataGridViewCellMouseEventArgs e)
        {
            if (e.RowIndex >= 0 && FilterRowTag.Equals(shown.Rows[e.RowIndex].Tag)) { shown.BeginEdit(true); return; }
            if (e.RowIndex < 0 || !(shown.Rows[e.RowIndex].Tag is GroupRow g)) return;
            g.Expanded = !g.Expanded;
            ShowExpanded();
        }

        void HeaderClicked(object sender, DataGridViewCellMouseEventArgs e)
        {
            var view = MainView as GridView;
            if (view == null || e.ColumnIndex < 0 || !(shown.Columns[e.ColumnIndex].Tag is GridColumn column)) return;
            if (e.Button == MouseButtons.Right) { view.ShowColumnMenu(column, shown, shown.PointToClient(Cursor.Position)); return; }
            column.SortOrder = column.SortOrder == ColumnSortOrder.Ascending ? ColumnSortOrder.Descending : ColumnSortOrder.Ascending;
        }

        /// <summary>A person typed into the auto filter row: the column's filter becomes what was typed.</summary>
        void FilterCellEdited(object sender, DataGridViewCellEventArgs e)
        {
            var view = MainView as ColumnView;
            if (view == null || e.RowIndex < 0 || !FilterRowTag.Equals(shown.Rows[e.RowIndex].Tag)) return;
            var column = shown.Columns[e.ColumnIndex].Tag as GridColumn;
            string text = Convert.ToString(shown.Rows[e.RowIndex].Cells[e.ColumnIndex].Value) ?? "";
            BeginInvoke((Action)(() => view.SetAutoFilter(column, text)));
        }

        /// <summary>With incremental search on, the typed text selects the first row whose cell in the current column starts with it.</summary>
        void IncrementalSearch(object sender, KeyPressEventArgs e)
        {
            var view = MainView as GridView;
            if (view == null || view.SearchText == null || shown.CurrentCell == null || shown.IsCurrentCellInEditMode) return;
            view.SearchText = e.KeyChar == '\b' ? (view.SearchText.Length > 0 ? view.SearchText.Substring(0, view.SearchText.Length - 1) : "") : view.SearchText + e.KeyChar;
            int col = shown.CurrentCell.ColumnIndex;
            var hit = shown.Rows.Cast<DataGridViewRow>().FirstOrDefault(r => r.Tag is int && r.Visible && Convert.ToString(r.Cells[col].Value).StartsWith(view.SearchText, StringComparison.CurrentCultureIgnoreCase));
            if (hit != null) shown.CurrentCell = hit.Cells[col];
            e.Handled = true;
        }

        /// <summary>Prints the shown rows under the view's caption in a print preview.</summary>
        public void ShowPrintPreview()
        {
            var link = new XtraPrinting.PrintableComponentLink { Component = this };
            link.ShowPreview();
        }

        public void Print()
        {
            var link = new XtraPrinting.PrintableComponentLink { Component = this };
            link.CreateDocument();
            link.PrintingSystem.Print();
        }

        public void ExportToXls(string filePath) { ExportWriter.Write(((IShownTable)this).GetShownTable(), filePath, ExportFormat.Xls); }
        public void ExportToXlsx(string filePath) { ExportWriter.Write(((IShownTable)this).GetShownTable(), filePath, ExportFormat.Xlsx); }
    }
}

namespace DevExpress.XtraGrid.Views.Grid.ViewInfo
{
    public class GridGroupRowInfo
    {
        public GridColumn Column { get; internal set; }
        public int RowHandle { get; internal set; }
        public string GroupText { get; set; }
        public int Level { get; internal set; }
        public object EditValue { get; internal set; }
    }

}

namespace DevExpress.XtraGrid.Columns
{
    public enum FixedStyle { None, Left, Right }

    /// <summary>A column filter: its criteria text, as the data view's row filter reads it.</summary>
    public class ColumnFilterInfo
    {
        public static readonly ColumnFilterInfo Empty = new ColumnFilterInfo();
        public ColumnFilterInfo() { }
        public ColumnFilterInfo(string filterString) { FilterString = filterString ?? ""; }
        public ColumnFilterInfo(string filterString, string displayText) : this(filterString) { DisplayText = displayText; }
        public string FilterString { get; } = "";
        public string DisplayText { get; } = "";
        public object Value { get; internal set; }
    }

    public class GridSummaryItem
    {
        public SummaryItemType SummaryType { get; set; } = SummaryItemType.None;
        public string DisplayFormat { get; set; } = "";
        public string FieldName { get; set; } = "";
        public object Tag { get; set; }

        internal object Value(IList<DataRowView> rows, GridColumn column)
        {
            string field = FieldName != "" ? FieldName : column.FieldName;
            var values = rows.Where(r => r.Row.Table.Columns.Contains(field)).Select(r => r[field]).Where(v => v != null && !(v is DBNull)).ToList();
            if (SummaryType == SummaryItemType.Count) return rows.Count;
            Func<IEnumerable<object>, IEnumerable<decimal>> nums = vs => vs.Select(v => { decimal d; return decimal.TryParse(Convert.ToString(v, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, out d) ? d : 0m; });
            switch (SummaryType)
            {
                case SummaryItemType.Sum: return nums(values).Sum();
                case SummaryItemType.Average: return values.Count == 0 ? (object)null : nums(values).Average();
                case SummaryItemType.Min: return values.Count == 0 ? null : values.Min();
                case SummaryItemType.Max: return values.Count == 0 ? null : values.Max();
                default: return null;
            }
        }

        internal string Text(IList<DataRowView> rows, GridColumn column)
        {
            // Custom summaries always give empty text in this stub, whereas DevExpress raises the
            // view's CustomSummaryCalculate event to compute them.
            if (SummaryType == SummaryItemType.None || SummaryType == SummaryItemType.Custom) return "";
            object v = Value(rows, column);
            string format = DisplayFormat != "" ? DisplayFormat : SummaryType + "={0}";
            try { return string.Format(CultureInfo.CurrentCulture, format, v); } catch (FormatException) { return Convert.ToString(v); }
        }
    }


    public partial class GridColumn
    {
        int groupIndex = -1;
        ColumnSortOrder sortOrder;
        ColumnFilterInfo filterInfo = ColumnFilterInfo.Empty;
        internal ColumnView OwnerView;

        public GridColumn() { }
        /// <summary>The view the column belongs to.</summary>
        public ColumnView View => OwnerView;
        public FormatInfo DisplayFormat { get; } = new FormatInfo();
        public GridSummaryItem SummaryItem { get; } = new GridSummaryItem();
        public int Width { get; set; }
        public int MinWidth { get; set; }
        public object Tag { get; set; }
        public string ToolTip { get; set; } = "";
        public StringAlignment ImageAlignment { get; set; }
        public FixedStyle Fixed { get; set; }
        public ColumnSortMode SortMode { get; set; }
        public ColumnGroupInterval GroupInterval { get; set; }
        public DevExpress.XtraGrid.Views.Base.ShowButtonModeEnum ShowButtonMode { get; set; }
        /// <summary>The column's place in its view's Columns.</summary>
        public int AbsoluteIndex => OwnerView == null ? -1 : OwnerView.Columns.IndexOf(this);
        /// <summary>The data type of the bound field.</summary>
        public Type ColumnType
        {
            get
            {
                DataView rows = OwnerView?.GridControl?.BoundView;
                if (OwnerView is ColumnView v && v.DataTable != null && v.DataTable.Columns.Contains(FieldName)) return v.DataTable.Columns[FieldName].DataType;
                return rows != null && rows.Table.Columns.Contains(FieldName) ? rows.Table.Columns[FieldName].DataType : typeof(object);
            }
        }
        public int GroupIndex
        {
            get { return groupIndex; }
            set { groupIndex = value; OwnerView?.Regroup(this); }
        }
        public ColumnSortOrder SortOrder
        {
            get { return sortOrder; }
            set { sortOrder = value; OwnerView?.ApplySort(); }
        }
        public ColumnFilterInfo FilterInfo
        {
            get { return filterInfo; }
            set { filterInfo = value ?? ColumnFilterInfo.Empty; OwnerView?.ApplyColumnFilters(); }
        }
        public void ClearFilter() { FilterInfo = ColumnFilterInfo.Empty; }
        public override string ToString() { return GetCaption(); }
    }

    public partial class GridColumnCollection
    {
        internal ColumnView Owner;
        public int IndexOf(GridColumn column) { return List.IndexOf(column); }
        public GridColumn ColumnByName(string name) { return List.Cast<GridColumn>().FirstOrDefault(c => c.Name == name); }
        public void Remove(GridColumn column) { if (List.Contains(column)) List.Remove(column); }
        protected override void OnInsertComplete(int index, object value) { if (Owner != null) ((GridColumn)value).OwnerView = Owner; }
        protected override void OnRemoveComplete(int index, object value) { ((GridColumn)value).OwnerView = null; }
    }
}
