// Stand-in for DevExpress's PivotGridControl (no registry serves DevExpress): it computes the pivot from its data
// source (row-area values down, column-area values across, each data-area field summarised by its SummaryType,
// totals and grand totals as its options say) and shows it in a grid, with the header strips where a person moves
// a field to another area or filters its values. It raises the events the pivot program handles, and hands the
// shown table to exports and print previews, and its cells to a chart.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Globalization;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Data.PivotGrid;
using DevExpress.Utils;
using DevExpress.XtraPrinting;

namespace DevExpress.XtraPivotGrid
{
    public class PivotGridOptionsView
    {
        readonly PivotGridControl owner;
        readonly bool[] v = { true, true, true, true, true, false, false, true, true, true };
        internal PivotGridOptionsView(PivotGridControl owner) { this.owner = owner; }
        bool Get(int i) { return v[i]; }
        void Set(int i, bool value) { v[i] = value; owner.FieldsChanged(); }
        public bool ShowColumnGrandTotals { get { return Get(0); } set { Set(0, value); } }
        public bool ShowColumnHeaders { get { return Get(1); } set { Set(1, value); } }
        public bool ShowColumnTotals { get { return Get(2); } set { Set(2, value); } }
        public bool ShowDataHeaders { get { return Get(3); } set { Set(3, value); } }
        public bool ShowFilterHeaders { get { return Get(4); } set { Set(4, value); } }
        public bool ShowTotalsForSingleValues { get { return Get(5); } set { Set(5, value); } }
        public bool ShowGrandTotalsForSingleValues { get { return Get(6); } set { Set(6, value); } }
        public bool ShowRowGrandTotals { get { return Get(7); } set { Set(7, value); } }
        public bool ShowRowHeaders { get { return Get(8); } set { Set(8, value); } }
        public bool ShowRowTotals { get { return Get(9); } set { Set(9, value); } }
    }

    public class PivotGridOptionsBehavior
    {
        readonly PivotGridControl owner;
        PivotGridScrolling scrolling = PivotGridScrolling.Control;
        internal PivotGridOptionsBehavior(PivotGridControl owner) { this.owner = owner; }
        /// <summary>CellsArea keeps the row headers in place while the cells scroll sideways.</summary>
        public PivotGridScrolling HorizontalScrolling { get { return scrolling; } set { scrolling = value; owner.FieldsChanged(); } }
    }

    public class PivotGridOptionsDataField
    {
        /// <summary>
        /// The stub lays out data fields across the columns whatever this area holds, unlike
        /// DevExpress, where this setting can put the data field headers in the row area.
        /// </summary>
        public PivotDataArea Area { get; set; }
    }

    public class PivotGridOptionsChartDataSource
    {
        readonly PivotGridControl owner;
        internal PivotGridOptionsChartDataSource(PivotGridControl owner) { this.owner = owner; }
        public bool ChartDataVertical { get { return owner.ChartDataVertical; } set { owner.ChartDataVertical = value; } }
    }

    public class PivotGridPrefilter
    {
        /// <summary>
        /// Compute reads no prefilter in this stub, so this criteria removes no rows, unlike
        /// DevExpress, where the prefilter filters the source rows before they are summarised.
        /// </summary>
        public string CriteriaString { get; set; } = "";
    }

    public partial class PivotGridControl : ISupportInitialize, IShownTable
    {
        readonly DataGridView grid = new DataGridView
        {
            Dock = DockStyle.Fill, ReadOnly = true, AllowUserToAddRows = false, AllowUserToDeleteRows = false,
            AllowUserToResizeRows = false, RowHeadersVisible = false, SelectionMode = DataGridViewSelectionMode.CellSelect,
            BackgroundColor = SystemColors.Window, AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
        };
        readonly FlowLayoutPanel headers = new FlowLayoutPanel { Dock = DockStyle.Top, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, FlowDirection = FlowDirection.TopDown, WrapContents = false };
        readonly Dictionary<PivotArea, FlowLayoutPanel> strips = new Dictionary<PivotArea, FlowLayoutPanel>();
        object dataSource;
        int updating;
        bool dirty, rowsCollapsed, columnsCollapsed, chartDataVertical;
        PivotResult shown;
        Form customization;

        public PivotGridControl()
        {
            Fields = new PivotGridFieldCollection(this);
            Groups = new PivotGridGroupCollection(this);
            FormatConditions = new PivotGridFormatConditionCollection(this);
            OptionsView = new PivotGridOptionsView(this);
            OptionsBehavior = new PivotGridOptionsBehavior(this);
            OptionsChartDataSource = new PivotGridOptionsChartDataSource(this);
            foreach (var a in new[] { PivotArea.FilterArea, PivotArea.DataArea, PivotArea.ColumnArea, PivotArea.RowArea })
            {
                var strip = new FlowLayoutPanel { AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, WrapContents = true, AllowDrop = true, Margin = new Padding(1), MinimumSize = new Size(300, 24), Tag = a };
                strip.DragEnter += (s, e) => e.Effect = e.Data.GetDataPresent(typeof(PivotGridField)) ? DragDropEffects.Move : DragDropEffects.None;
                strip.DragDrop += (s, e) => MoveField((PivotGridField)e.Data.GetData(typeof(PivotGridField)), (PivotArea)((Control)s).Tag);
                strips[a] = strip;
                headers.Controls.Add(strip);
            }
            Controls.Add(grid);
            Controls.Add(headers);
            grid.CellFormatting += Grid_CellFormatting;
            grid.CellDoubleClick += (s, e) => { PivotCell cell = CellAt(e.RowIndex, e.ColumnIndex); if (cell != null) CellDoubleClick?.Invoke(this, new PivotCellEventArgs(cell, this)); };
        }

        void ISupportInitialize.BeginInit() { updating++; }
        void ISupportInitialize.EndInit() { updating--; FieldsChanged(); }

        public PivotGridFieldCollection Fields { get; }
        public PivotGridGroupCollection Groups { get; }
        public PivotGridFormatConditionCollection FormatConditions { get; }
        public PivotGridOptionsView OptionsView { get; }
        public PivotGridOptionsBehavior OptionsBehavior { get; }
        public PivotGridOptionsDataField OptionsDataField { get; } = new PivotGridOptionsDataField();
        public PivotGridOptionsChartDataSource OptionsChartDataSource { get; }
        public PivotGridPrefilter Prefilter { get; } = new PivotGridPrefilter();
        public bool ChartDataVertical { get { return chartDataVertical; } set { chartDataVertical = value; DataChanged?.Invoke(this, EventArgs.Empty); } }
        public object DataSource { get { return dataSource; } set { dataSource = value; FieldsChanged(); } }

        public event PivotFieldEventHandler FieldFilterChanged;
        public event PivotAreaChangingEventHandler FieldAreaChanging;
        public event PivotFieldEventHandler FieldAreaChanged;
        public event PivotGridCustomSummaryEventHandler CustomSummary;
        public event PivotCustomDrawCellEventHandler CustomDrawCell;
        public event PivotCellDisplayTextEventHandler CustomCellDisplayText;
        public event PivotCellEventHandler CellDoubleClick;
        public event EventHandler ShowCustomizationForm;
        public event EventHandler HideCustomizationForm;
        /// <summary>Raised when the computed cells change, for a chart bound to this pivot.</summary>
        internal event EventHandler DataChanged;

        public void BeginUpdate() { updating++; }
        public void EndUpdate() { if (updating > 0) updating--; FieldsChanged(); }
        public void RefreshData() { dirty = true; Rebuild(); }
        public override void Refresh() { dirty = true; Rebuild(); base.Refresh(); }
        public void ExpandAll() { rowsCollapsed = columnsCollapsed = false; FieldsChanged(); }
        public void CollapseAll() { rowsCollapsed = columnsCollapsed = true; FieldsChanged(); }
        public void ExpandAllRows() { rowsCollapsed = false; FieldsChanged(); }
        public void CollapseAllRows() { rowsCollapsed = true; FieldsChanged(); }
        public void ExpandAllColumns() { columnsCollapsed = false; FieldsChanged(); }
        public void CollapseAllColumns() { columnsCollapsed = true; FieldsChanged(); }

        /// <summary>Shows the list of the fields that are hidden from every area, where a person puts one back.</summary>
        public void FieldsCustomization()
        {
            if (customization != null) { customization.Activate(); return; }
            var list = new ListBox { Dock = DockStyle.Fill };
            foreach (PivotGridField f in Fields) if (!f.Visible) list.Items.Add(f);
            list.DoubleClick += (s, e) => { if (list.SelectedItem is PivotGridField f) { f.Visible = true; list.Items.Remove(f); } };
            customization = new Form { Text = "PivotGrid Field List", Size = new Size(220, 300), FormBorderStyle = FormBorderStyle.SizableToolWindow, ShowInTaskbar = false, StartPosition = FormStartPosition.CenterParent };
            customization.Controls.Add(list);
            customization.FormClosed += (s, e) => { customization = null; HideCustomizationForm?.Invoke(this, EventArgs.Empty); };
            customization.Show(FindForm());
            ShowCustomizationForm?.Invoke(this, EventArgs.Empty);
        }

        public void DestroyCustomization() { customization?.Close(); }

        internal int NextAreaIndex(PivotGridField field, PivotArea area)
        {
            return Fields.Cast<PivotGridField>().Count(f => f != field && f.Area == area);
        }

        internal void RaiseFieldFilterChanged(PivotGridField field) { FieldFilterChanged?.Invoke(this, new PivotFieldEventArgs(field)); }

        /// <summary>A person moves a field to another area: FieldAreaChanging may refuse it, FieldAreaChanged follows.</summary>
        public void MoveField(PivotGridField field, PivotArea area)
        {
            if (field == null || !Fields.Contains(field)) return;
            var args = new PivotAreaChangingEventArgs(field, area, NextAreaIndex(field, area));
            FieldAreaChanging?.Invoke(this, args);
            if (!args.Allow) return;
            field.Visible = true;
            field.Area = area;
            FieldAreaChanged?.Invoke(this, new PivotFieldEventArgs(field));
        }

        /// <summary>
        /// Rows come only from a DataView, a DataTable or the first table of a DataSet in this
        /// stub, so any other data source yields no rows; DevExpress also binds lists and uses a
        /// DataMember to choose a table.
        /// </summary>
        internal DataTable SourceTable => (dataSource as DataView)?.Table ?? dataSource as DataTable ?? (dataSource as DataSet)?.Tables.Cast<DataTable>().FirstOrDefault();

        internal IEnumerable<DataRowView> SourceRows()
        {
            DataView view = dataSource as DataView ?? SourceTable?.DefaultView;
            if (view == null) yield break;
            foreach (DataRowView r in view) yield return r;
        }

        internal void FieldsChanged()
        {
            dirty = true;
            if (updating > 0) return;
            if (IsHandleCreated) BeginInvoke((MethodInvoker)Rebuild); else Rebuild();
        }

        void Rebuild()
        {
            if (!dirty || updating > 0) return;
            dirty = false;
            shown = Compute();
            ShowHeaders();
            ShowCells();
            DataChanged?.Invoke(this, EventArgs.Empty);
        }

        internal PivotResult Result { get { if (dirty || shown == null) { dirty = true; Rebuild(); } return shown ?? Compute(); } }

        ShownTable IShownTable.GetShownTable()
        {
            PivotResult r = Result;
            var t = new ShownTable();
            t.Captions.AddRange(r.Captions);
            foreach (var line in r.Texts) t.Rows.Add(line.Cast<object>().ToArray());
            return t;
        }

        // ---- header strips: where a person moves and filters fields ----
        void ShowHeaders()
        {
            var shownAreas = new Dictionary<PivotArea, bool>
            {
                { PivotArea.FilterArea, OptionsView.ShowFilterHeaders }, { PivotArea.DataArea, OptionsView.ShowDataHeaders },
                { PivotArea.ColumnArea, OptionsView.ShowColumnHeaders }, { PivotArea.RowArea, OptionsView.ShowRowHeaders }
            };
            foreach (var pair in strips)
            {
                FlowLayoutPanel strip = pair.Value;
                strip.SuspendLayout();
                strip.Controls.Clear();
                strip.Controls.Add(new Label { Text = AreaName(pair.Key) + ":", AutoSize = true, Margin = new Padding(3, 6, 3, 3), ForeColor = SystemColors.GrayText });
                foreach (PivotGridField f in Ordered(pair.Key, false))
                {
                    var b = new Button { Text = f.Caption + (f.FilterValues.HasFilter ? " *" : ""), AutoSize = true, Tag = f, Margin = new Padding(1), FlatStyle = FlatStyle.System };
                    if (f.Appearance.Header.Options.UseFont) b.Font = f.Appearance.Header.Font;
                    b.MouseDown += Header_MouseDown;
                    // A click opens the field menu in this stub, unlike DevExpress, where clicking
                    // a field header changes that field's sort order and the menu comes from a
                    // right click.
                    b.Click += (s, e) => HeaderMenu((PivotGridField)((Control)s).Tag).Show((Control)s, new Point(0, ((Control)s).Height));
                    strip.Controls.Add(b);
                }
                strip.Visible = pair.Value.Controls.Count > 0 && shownAreas[pair.Key];
                strip.ResumeLayout();
            }
        }

        static string AreaName(PivotArea a) { return a == PivotArea.RowArea ? "Rows" : a == PivotArea.ColumnArea ? "Columns" : a == PivotArea.DataArea ? "Data" : "Filter"; }

        void Header_MouseDown(object sender, MouseEventArgs e)
        {
            // A header drag starts only with Shift held in this stub, unlike DevExpress, where a
            // plain drag of the header moves the field to another area.
            if (e.Button == MouseButtons.Left && (ModifierKeys & Keys.Shift) == Keys.Shift) ((Control)sender).DoDragDrop(((Control)sender).Tag, DragDropEffects.Move);
        }

        ContextMenuStrip HeaderMenu(PivotGridField field)
        {
            var menu = new ContextMenuStrip();
            foreach (PivotArea a in Enum.GetValues(typeof(PivotArea)))
                if (a != field.Area) { PivotArea target = a; menu.Items.Add("Move to " + AreaName(a), null, (s, e) => MoveField(field, target)); }
            menu.Items.Add("Filter...", null, (s, e) => ShowFilterDialog(field));
            menu.Items.Add("Hide", null, (s, e) => field.Visible = false);
            menu.Items.Add("Field List", null, (s, e) => FieldsCustomization());
            return menu;
        }

        /// <summary>A checked list of the field's values; the unchecked ones are filtered out.</summary>
        void ShowFilterDialog(PivotGridField field)
        {
            object[] values = field.GetUniqueValues();
            using (var dlg = new Form { Text = "Filter " + field.Caption, Size = new Size(260, 340), FormBorderStyle = FormBorderStyle.FixedToolWindow, StartPosition = FormStartPosition.CenterParent, ShowInTaskbar = false })
            {
                var list = new CheckedListBox { Dock = DockStyle.Fill, CheckOnClick = true };
                foreach (object v in values) list.Items.Add(PivotValues.Text(field, v), field.FilterValues.Passes(v));
                var ok = new Button { Text = "OK", DialogResult = DialogResult.OK, Dock = DockStyle.Bottom };
                dlg.Controls.Add(list);
                dlg.Controls.Add(ok);
                dlg.AcceptButton = ok;
                if (dlg.ShowDialog(FindForm()) != DialogResult.OK) return;
                var excluded = values.Where((v, i) => !list.GetItemChecked(i)).ToArray();
                field.FilterValues.ValuesExcluded = excluded;
            }
        }

        internal IEnumerable<PivotGridField> Ordered(PivotArea area, bool visibleOnly = true)
        {
            // A group's fields stand together, in the group's order, where its first field stands.
            Func<PivotGridField, PivotGridField> head = f => f.Follows ? f.Group.Fields[0] : f;
            return Fields.Cast<PivotGridField>().Where(f => f.Area == area && (!visibleOnly || f.Visible))
                .OrderBy(f => head(f).AreaIndex).ThenBy(f => Fields.IndexOf(head(f))).ThenBy(f => f.Group == null ? 0 : f.Group.Fields.IndexOf(f));
        }

        // ---- cells ----
        void ShowCells()
        {
            PivotResult r = shown;
            grid.SuspendLayout();
            grid.Rows.Clear();
            grid.Columns.Clear();
            for (int c = 0; c < r.Captions.Count; c++)
            {
                var col = new DataGridViewTextBoxColumn { HeaderText = r.Captions[c], SortMode = DataGridViewColumnSortMode.NotSortable };
                if (c < r.RowHeaderCount) { col.DefaultCellStyle.BackColor = SystemColors.Control; col.Frozen = OptionsBehavior.HorizontalScrolling == PivotGridScrolling.CellsArea; }
                else col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight;
                grid.Columns.Add(col);
            }
            foreach (List<string> line in r.Texts) grid.Rows.Add(line.Cast<object>().ToArray());
            grid.ResumeLayout();
        }

        void Grid_CellFormatting(object sender, DataGridViewCellFormattingEventArgs e)
        {
            PivotResult r = shown;
            // While the grid is laid out anew its old rows and columns may not match the new result.
            if (r == null || e.RowIndex < 0 || e.RowIndex >= r.Cells.Count || e.ColumnIndex < r.RowHeaderCount || e.ColumnIndex - r.RowHeaderCount >= r.Cells[e.RowIndex].Count) return;
            PivotCell cell = r.Cells[e.RowIndex][e.ColumnIndex - r.RowHeaderCount];
            if (cell == null) return;
            var appearance = new AppearanceObject();
            foreach (PivotGridStyleFormatCondition c in FormatConditions)
            {
                if (c.Field != cell.DataField || cell.Value == null || !AppliesTo(c, cell.Kind) || !c.CheckValue(cell.DataField, cell.Value)) continue;
                if (c.Appearance.Options.UseBackColor || !c.Appearance.BackColor.IsEmpty) appearance.BackColor = c.Appearance.BackColor;
                if (c.Appearance.Options.UseForeColor || !c.Appearance.ForeColor.IsEmpty) appearance.ForeColor = c.Appearance.ForeColor;
                if (c.Appearance.Options.UseFont) appearance.Font = c.Appearance.Font;
            }
            var args = new PivotCustomDrawCellEventArgs(cell, this, e.Value as string ?? "", appearance);
            CustomDrawCell?.Invoke(this, args);
            if (!appearance.BackColor.IsEmpty) e.CellStyle.BackColor = appearance.BackColor;
            if (!appearance.ForeColor.IsEmpty) e.CellStyle.ForeColor = appearance.ForeColor;
            if (appearance.Options.UseFont) e.CellStyle.Font = appearance.Font;
        }

        static bool AppliesTo(PivotGridStyleFormatCondition c, CellKind kind)
        {
            switch (kind)
            {
                case CellKind.Total: return c.ApplyToTotalCell;
                case CellKind.CustomTotal: return c.ApplyToCustomTotalCell;
                case CellKind.GrandTotal: return c.ApplyToGrandTotalCell;
                default: return c.ApplyToCell;
            }
        }

        PivotCell CellAt(int row, int column)
        {
            PivotResult r = shown;
            return r != null && row >= 0 && row < r.Cells.Count && column >= r.RowHeaderCount ? r.Cells[row][column - r.RowHeaderCount] : null;
        }

        // ---- the computation ----
        internal object Summary(IList<DataRowView> rows, PivotGridField field, PivotSummaryType type)
        {
            if (type == PivotSummaryType.Custom)
            {
                var args = new PivotGridCustomSummaryEventArgs(field, rows);
                CustomSummary?.Invoke(this, args);
                return args.CustomValue;
            }
            var values = rows.Select(r => PivotValues.Raw(field, r)).Where(v => v != null && !(v is DBNull)).ToList();
            if (type == PivotSummaryType.Count) return values.Count;
            if (values.Count == 0) return null;
            if (type == PivotSummaryType.Min) return values.OrderBy(v => v, PivotValues.Order).First();
            if (type == PivotSummaryType.Max) return values.OrderBy(v => v, PivotValues.Order).Last();
            var nums = new List<decimal>();
            foreach (object v in values)
                if (PivotValues.IsNumber(v)) nums.Add(Convert.ToDecimal(v));
                else if (v is string s && decimal.TryParse(s, NumberStyles.Any, CultureInfo.CurrentCulture, out decimal d)) nums.Add(d);
            if (nums.Count == 0) return null;
            decimal sum = nums.Sum(), avg = sum / nums.Count;
            double sq = nums.Sum(n => (double)((n - avg) * (n - avg)));
            switch (type)
            {
                case PivotSummaryType.Sum: return sum;
                case PivotSummaryType.Average: return avg;
                case PivotSummaryType.Var: return nums.Count > 1 ? (object)(decimal)(sq / (nums.Count - 1)) : null;
                case PivotSummaryType.Varp: return (decimal)(sq / nums.Count);
                case PivotSummaryType.StdDev: return nums.Count > 1 ? (object)(decimal)Math.Sqrt(sq / (nums.Count - 1)) : null;
                case PivotSummaryType.StdDevp: return (decimal)Math.Sqrt(sq / nums.Count);
                default: return sum;
            }
        }

        internal PivotResult Compute()
        {
            var rows = SourceRows().Where(r => Fields.Cast<PivotGridField>().All(f => !f.FilterValues.HasFilter || f.FilterValues.Passes(PivotValues.Value(f, r)))).ToList();
            var rowFields = Ordered(PivotArea.RowArea).ToList();
            var colFields = Ordered(PivotArea.ColumnArea).ToList();
            var dataFields = Ordered(PivotArea.DataArea).ToList();
            if (rowsCollapsed && rowFields.Count > 1) rowFields = rowFields.Take(1).ToList();
            if (columnsCollapsed && colFields.Count > 1) colFields = colFields.Take(1).ToList();
            // Values hidden by a top-values limit count in no total: only the rows under the shown values of both axes stay.
            if (rowFields.Concat(colFields).Any(f => f.TopValueCount > 0))
            {
                var shownByRows = new HashSet<DataRowView>(Leaves(Lines(rows, rowFields, false, false), rowFields.Count));
                var shownByColumns = new HashSet<DataRowView>(Leaves(Lines(rows, colFields, false, false), colFields.Count));
                rows = rows.Where(x => shownByRows.Contains(x) && shownByColumns.Contains(x)).ToList();
            }

            var rowLines = Lines(rows, rowFields, OptionsView.ShowRowTotals, OptionsView.ShowRowGrandTotals);
            var colLines = Lines(rows, colFields, OptionsView.ShowColumnTotals, OptionsView.ShowColumnGrandTotals);

            var r = new PivotResult { RowHeaderCount = Math.Max(1, rowFields.Count), DataFields = dataFields, RowLines = rowLines, ColumnLines = colLines };
            if (rowFields.Count == 0) r.Captions.Add("");
            else r.Captions.AddRange(rowFields.Select(f => f.Caption));
            foreach (AxisLine c in colLines)
                foreach (PivotGridField d in dataFields)
                {
                    string label = c.Label(colFields.Count == 0 ? "" : "Grand Total");
                    r.Captions.Add(label == "" ? d.Caption : dataFields.Count > 1 ? label + " | " + d.Caption : label);
                }

            foreach (AxisLine line in rowLines)
            {
                var texts = new List<string>();
                if (rowFields.Count == 0) texts.Add(dataFields.Count > 0 ? "Grand Total" : "");
                else for (int i = 0; i < rowFields.Count; i++) texts.Add(line.Header(i));
                var cells = new List<PivotCell>();
                var byColumn = new Dictionary<string, List<DataRowView>>[colFields.Count + 1];
                for (int level = 0; level <= colFields.Count; level++)
                    byColumn[level] = line.Rows.GroupBy(x => AxisLine.Key(colFields, x, level)).ToDictionary(g => g.Key, g => g.ToList());
                foreach (AxisLine c in colLines)
                {
                    byColumn[c.Depth].TryGetValue(c.KeyText, out List<DataRowView> cellRows);
                    cellRows = cellRows ?? new List<DataRowView>();
                    foreach (PivotGridField d in dataFields)
                    {
                        PivotSummaryType type = line.TotalType ?? c.TotalType ?? d.SummaryType;
                        var cell = new PivotCell { DataField = d, Rows = cellRows, RowLine = line, ColumnLine = c, Kind = Kind(line, c), Value = cellRows.Count == 0 ? null : Summary(cellRows, d, type) };
                        cells.Add(cell);
                    }
                }
                r.Cells.Add(cells);
                r.Texts.Add(texts);
            }
            ApplyVariations(r, colFields.Count > 0);
            foreach (var pair in r.Cells.Zip(r.Texts, (c, t) => new { c, t }))
                foreach (PivotCell cell in pair.c)
                {
                    string text = CellText(cell);
                    if (cell.Value != null || text != "")
                    {
                        var args = new PivotCellDisplayTextEventArgs(cell, this, text);
                        CustomCellDisplayText?.Invoke(this, args);
                        text = args.DisplayText;
                    }
                    pair.t.Add(text);
                }
            return r;
        }

        static CellKind Kind(AxisLine row, AxisLine column)
        {
            if (row.Kind == CellKind.GrandTotal || column.Kind == CellKind.GrandTotal) return CellKind.GrandTotal;
            if (row.Kind == CellKind.CustomTotal || column.Kind == CellKind.CustomTotal) return CellKind.CustomTotal;
            if (row.Kind == CellKind.Total || column.Kind == CellKind.Total) return CellKind.Total;
            return CellKind.Value;
        }

        static string CellText(PivotCell cell)
        {
            if (cell.Value == null) return "";
            PivotGridField d = cell.DataField;
            if (d.SummaryDisplayType == PivotSummaryDisplayType.PercentVariation && cell.Value is decimal p) return p.ToString("P", CultureInfo.CurrentCulture);
            if (d.CellFormat.FormatType != FormatType.None && d.CellFormat.FormatString != "") return d.CellFormat.GetDisplayText(cell.Value);
            return Convert.ToString(cell.Value is decimal m ? Math.Round(m, 4) : cell.Value, CultureInfo.CurrentCulture);
        }

        /// <summary>A field shown as a variation holds the difference from the previous value along the columns (or rows).</summary>
        static void ApplyVariations(PivotResult r, bool acrossColumns)
        {
            foreach (List<PivotCell> line in r.Cells) foreach (PivotCell cell in line) cell.Base = cell.Value;
            for (int i = 0; i < r.Cells.Count; i++)
                for (int j = 0; j < r.Cells[i].Count; j++)
                {
                    PivotCell cell = r.Cells[i][j];
                    if (cell.DataField.SummaryDisplayType == PivotSummaryDisplayType.Default || cell.Kind != CellKind.Value) continue;
                    PivotCell prev = null;
                    if (acrossColumns) { for (int k = j - 1; k >= 0 && prev == null; k--) if (r.Cells[i][k].DataField == cell.DataField && r.Cells[i][k].Kind == CellKind.Value) prev = r.Cells[i][k]; }
                    else { for (int k = i - 1; k >= 0 && prev == null; k--) if (r.Cells[k][j].Kind == CellKind.Value) prev = r.Cells[k][j]; }
                    if (prev?.Base == null || cell.Base == null || !PivotValues.IsNumber(cell.Base)) { cell.Value = null; continue; }
                    decimal now = Convert.ToDecimal(cell.Base), before = Convert.ToDecimal(prev.Base);
                    cell.Value = cell.DataField.SummaryDisplayType == PivotSummaryDisplayType.AbsoluteVariation ? (object)(now - before) : before == 0 ? null : (object)((now - before) / Math.Abs(before));
                }
        }

        /// <summary>The lines of one axis: each value combination, the totals after each group, the grand total.</summary>
        static IEnumerable<DataRowView> Leaves(List<AxisLine> lines, int depth)
        {
            return lines.Where(l => l.Depth == depth).SelectMany(l => l.Rows);
        }

        List<AxisLine> Lines(List<DataRowView> rows, List<PivotGridField> fields, bool totals, bool grandTotal)
        {
            var lines = new List<AxisLine>();
            if (fields.Count == 0) { lines.Add(new AxisLine { Rows = rows, Depth = 0, Kind = CellKind.GrandTotal, Labels = new string[0], KeyText = "" }); return lines; }
            int leaves = AddLines(lines, rows, fields, 0, new string[0], totals);
            if (grandTotal && (leaves > 1 || OptionsView.ShowGrandTotalsForSingleValues))
                lines.Add(new AxisLine { Rows = rows, Depth = 0, Kind = CellKind.GrandTotal, Labels = new string[0], KeyText = "" });
            return lines;
        }

        int AddLines(List<AxisLine> lines, List<DataRowView> rows, List<PivotGridField> fields, int level, string[] labels, bool totals)
        {
            PivotGridField f = fields[level];
            var groups = rows.GroupBy(r => PivotValues.Value(f, r), PivotValues.Comparer).Select(g => new { g.Key, Rows = g.ToList() }).ToList();
            PivotGridField by = f.SortBySummaryInfo.Field ?? Ordered(PivotArea.DataArea).FirstOrDefault(d => d.FieldName == f.SortBySummaryInfo.FieldName);
            if (by != null)
            {
                var keyed = groups.Select(g => new { g, s = Summary(g.Rows, by, by.SummaryType) });
                groups = (f.SortOrder == PivotSortOrder.Descending ? keyed.OrderByDescending(x => x.s, PivotValues.Order) : keyed.OrderBy(x => x.s, PivotValues.Order)).Select(x => x.g).ToList();
            }
            else groups = (f.SortOrder == PivotSortOrder.Descending ? groups.OrderByDescending(g => g.Key, PivotValues.Order) : groups.OrderBy(g => g.Key, PivotValues.Order)).ToList();
            if (f.TopValueCount > 0 && groups.Count > f.TopValueCount)
            {
                var others = groups.Skip(f.TopValueCount).SelectMany(g => g.Rows).ToList();
                groups = groups.Take(f.TopValueCount).ToList();
                if (f.TopValueShowOthers) groups.Add(new { Key = (object)"Others", Rows = others });
            }
            int leaves = 0;
            foreach (var g in groups)
            {
                string[] mine = labels.Concat(new[] { PivotValues.Text(f, g.Key) }).ToArray();
                string key = AxisLine.Key(fields, g.Rows[0], level + 1);
                if (level == fields.Count - 1) { lines.Add(new AxisLine { Rows = g.Rows, Depth = level + 1, Labels = mine, KeyText = key }); leaves++; continue; }
                int before = lines.Count;
                int n = AddLines(lines, g.Rows, fields, level + 1, mine, totals);
                leaves += n;
                bool single = lines.Count - before == 1;
                if (!totals || f.TotalsVisibility == PivotTotalsVisibility.None || (single && !OptionsView.ShowTotalsForSingleValues)) continue;
                if (f.TotalsVisibility == PivotTotalsVisibility.CustomTotals && f.CustomTotals.Count > 0)
                    foreach (PivotGridCustomTotal t in f.CustomTotals)
                        lines.Add(new AxisLine { Rows = g.Rows, Depth = level + 1, Labels = mine, KeyText = key, Kind = CellKind.CustomTotal, TotalType = t.SummaryType, TotalName = t.SummaryType.ToString() });
                else lines.Add(new AxisLine { Rows = g.Rows, Depth = level + 1, Labels = mine, KeyText = key, Kind = CellKind.Total, TotalName = "Total" });
            }
            return leaves;
        }

        /// <summary>The value cells as series, arguments and values, for a chart bound to this pivot.</summary>
        internal List<Tuple<string, string, double>> ChartData()
        {
            PivotResult r = Result;
            var points = new List<Tuple<string, string, double>>();
            for (int i = 0; i < r.RowLines.Count; i++)
            {
                if (r.RowLines[i].Kind != CellKind.Value && r.RowLines.Count > 1) continue;
                foreach (PivotCell cell in r.Cells[i])
                {
                    if (cell.ColumnLine.Kind != CellKind.Value && r.ColumnLines.Count > 1 || !PivotValues.IsNumber(cell.Value)) continue;
                    string argument = string.Join(" | ", cell.RowLine.Labels);
                    string series = cell.ColumnLine.Labels.Length == 0 ? cell.DataField.Caption : string.Join(" | ", cell.ColumnLine.Labels) + (r.DataFields.Count > 1 ? " | " + cell.DataField.Caption : "");
                    double value = Convert.ToDouble(cell.Value);
                    points.Add(chartDataVertical ? Tuple.Create(argument, series, value) : Tuple.Create(series, argument, value));
                }
            }
            return points;
        }
    }

    internal enum CellKind { Value, Total, CustomTotal, GrandTotal }

    /// <summary>One line of an axis: its labels, its rows, and whether it is a value, a total or the grand total.</summary>
    internal class AxisLine
    {
        public string[] Labels;
        public List<DataRowView> Rows;
        public int Depth;
        public string KeyText;
        public CellKind Kind;
        public PivotSummaryType? TotalType;
        public string TotalName;

        public string Header(int level)
        {
            if (Kind == CellKind.GrandTotal) return level == 0 ? "Grand Total" : "";
            if (Kind == CellKind.Value) return level < Labels.Length ? Labels[level] : "";
            if (level < Labels.Length - 1) return Labels[level];
            return level == Labels.Length - 1 ? Labels[level] + " " + TotalName : "";
        }

        public string Label(string grand)
        {
            if (Kind == CellKind.GrandTotal) return grand;
            string s = string.Join(" | ", Labels);
            return Kind == CellKind.Value ? s : s + " " + TotalName;
        }

        public static string Key(List<PivotGridField> fields, DataRowView r, int depth)
        {
            var parts = new string[depth];
            for (int i = 0; i < depth; i++) { object v = PivotValues.Value(fields[i], r); parts[i] = v == null || v is DBNull ? "\u0000" : Convert.ToString(v, CultureInfo.InvariantCulture); }
            return string.Join("\u0001", parts);
        }
    }

    internal class PivotCell
    {
        public PivotGridField DataField;
        public List<DataRowView> Rows = new List<DataRowView>();
        public AxisLine RowLine, ColumnLine;
        public CellKind Kind;
        public object Value, Base;
    }

    internal class PivotResult
    {
        public List<string> Captions = new List<string>();
        public List<List<string>> Texts = new List<List<string>>();
        public List<List<PivotCell>> Cells = new List<List<PivotCell>>();
        public List<AxisLine> RowLines, ColumnLines;
        public List<PivotGridField> DataFields;
        public int RowHeaderCount;
    }
}
