// Stand-in for the arguments of DevExpress's pivot grid events (no registry serves DevExpress): the field whose
// area or filter changed, the cell being summarised, shown or drawn, with the rows beneath it.
using System;
using System.Collections.Generic;
using System.Data;
using DevExpress.Data.PivotGrid;
using DevExpress.Utils;

namespace DevExpress.XtraPivotGrid
{
    public class PivotFieldEventArgs : EventArgs
    {
        public PivotFieldEventArgs(PivotGridField field) { Field = field; }
        public PivotGridField Field { get; }
    }
    public delegate void PivotFieldEventHandler(object sender, PivotFieldEventArgs e);

    public class PivotAreaChangingEventArgs : PivotFieldEventArgs
    {
        public PivotAreaChangingEventArgs(PivotGridField field, PivotArea newArea, int newAreaIndex) : base(field) { NewArea = newArea; NewAreaIndex = newAreaIndex; }
        public PivotArea NewArea { get; }
        public int NewAreaIndex { get; }
        public bool Allow { get; set; } = true;
    }
    public delegate void PivotAreaChangingEventHandler(object sender, PivotAreaChangingEventArgs e);

    /// <summary>The data rows beneath one cell.</summary>
    public class PivotDrillDownDataSource
    {
        readonly IList<DataRowView> rows;
        internal PivotDrillDownDataSource(IList<DataRowView> rows) { this.rows = rows; }
        public int RowCount => rows.Count;
        public PivotDrillDownDataRow this[int index] => new PivotDrillDownDataRow(rows[index]);
        public object GetValue(int rowIndex, string fieldName) { return rows[rowIndex].Row[fieldName]; }
    }

    public class PivotDrillDownDataRow
    {
        readonly DataRowView row;
        internal PivotDrillDownDataRow(DataRowView row) { this.row = row; }
        public object this[string fieldName] => row.Row[fieldName];
    }

    public class PivotGridCustomSummaryEventArgsBase : EventArgs
    {
        readonly IList<DataRowView> rows;
        internal PivotGridCustomSummaryEventArgsBase(PivotGridField dataField, IList<DataRowView> rows) { DataField = dataField; this.rows = rows; }
        public PivotGridField DataField { get; }
        public string FieldName => DataField?.FieldName;
        public object CustomValue { get; set; }
        public PivotDrillDownDataSource CreateDrillDownDataSource() { return new PivotDrillDownDataSource(rows); }
    }

    public class PivotGridCustomSummaryEventArgs : PivotGridCustomSummaryEventArgsBase
    {
        internal PivotGridCustomSummaryEventArgs(PivotGridField dataField, IList<DataRowView> rows) : base(dataField, rows) { }
    }
    public delegate void PivotGridCustomSummaryEventHandler(object sender, PivotGridCustomSummaryEventArgs e);

    /// <summary>A data cell: its field, its value, and the values of other fields over the same rows.</summary>
    public class PivotCellBaseEventArgs : EventArgs
    {
        internal readonly PivotCell Cell;
        readonly PivotGridControl pivot;
        internal PivotCellBaseEventArgs(PivotCell cell, PivotGridControl pivot) { Cell = cell; this.pivot = pivot; }
        public PivotGridField DataField => Cell.DataField;
        public object Value => Cell.Value;
        public object GetCellValue(PivotGridField dataField) { return pivot.Summary(Cell.Rows, dataField, dataField.SummaryType); }
        /// <summary>The field's summary over the whole row of this cell.</summary>
        public object GetRowGrandTotal(PivotGridField dataField) { return Cell.RowLine == null ? null : pivot.Summary(Cell.RowLine.Rows, dataField, dataField.SummaryType); }
    }

    public class PivotCellEventArgs : PivotCellBaseEventArgs
    {
        internal PivotCellEventArgs(PivotCell cell, PivotGridControl pivot) : base(cell, pivot) { }
    }
    public delegate void PivotCellEventHandler(object sender, PivotCellEventArgs e);

    public class PivotCellDisplayTextEventArgs : PivotCellBaseEventArgs
    {
        internal PivotCellDisplayTextEventArgs(PivotCell cell, PivotGridControl pivot, string text) : base(cell, pivot) { DisplayText = text; }
        public string DisplayText { get; set; }
    }
    public delegate void PivotCellDisplayTextEventHandler(object sender, PivotCellDisplayTextEventArgs e);

    public class PivotCustomDrawCellBaseEventArgs : PivotCellBaseEventArgs
    {
        internal PivotCustomDrawCellBaseEventArgs(PivotCell cell, PivotGridControl pivot, string text, AppearanceObject appearance) : base(cell, pivot) { DisplayText = text; Appearance = appearance; }
        public string DisplayText { get; }
        public AppearanceObject Appearance { get; }
        public bool Selected { get; internal set; }
    }

    public class PivotCustomDrawCellEventArgs : PivotCustomDrawCellBaseEventArgs
    {
        internal PivotCustomDrawCellEventArgs(PivotCell cell, PivotGridControl pivot, string text, AppearanceObject appearance) : base(cell, pivot, text, appearance) { }
        public bool Handled { get; set; }
    }
    public delegate void PivotCustomDrawCellEventHandler(object sender, PivotCustomDrawCellEventArgs e);
}
