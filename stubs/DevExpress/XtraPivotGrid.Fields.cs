// Stand-in for DevExpress's pivot grid fields, groups, style conditions and event arguments (no registry serves
// DevExpress): what a field holds (area, order, summary, interval, formats, filter, top values, totals), the
// collections the pivot keeps them in, and the arguments of the events the pivot program handles.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Globalization;
using System.Linq;
using DevExpress.Data;
using DevExpress.Data.PivotGrid;
using DevExpress.Utils;
using DevExpress.XtraGrid;

namespace DevExpress.XtraPivotGrid
{
    public class PivotGridFieldAppearances
    {
        public AppearanceObject Header { get; } = new AppearanceObject();
        public AppearanceObject Value { get; } = new AppearanceObject();
        public AppearanceObject Cell { get; } = new AppearanceObject();
    }

    public class PivotGridFieldToolTips
    {
        public string HeaderText { get; set; } = "";
        public string ValueText { get; set; } = "";
    }

    public class PivotSortBySummaryInfo
    {
        readonly PivotGridField owner;
        PivotGridField field;
        internal PivotSortBySummaryInfo(PivotGridField owner) { this.owner = owner; }
        string fieldName;
        /// <summary>The data field whose summary orders this field's values; Nothing orders by value.</summary>
        public PivotGridField Field { get { return this.field; } set { this.field = value; fieldName = null; owner.Changed(); } }
        /// <summary>The FieldName of that data field, for one that is looked up when the pivot is computed.</summary>
        public string FieldName { get { return this.field?.FieldName ?? fieldName; } set { this.field = null; fieldName = value; owner.Changed(); } }
    }

    public class PivotGridCustomTotal
    {
        public PivotGridCustomTotal(PivotSummaryType summaryType) { SummaryType = summaryType; }
        public PivotSummaryType SummaryType { get; set; }
    }

    /// <summary>The totals a field shows instead of its automatic one when TotalsVisibility is CustomTotals.</summary>
    public class PivotGridCustomTotalCollection : CollectionBase
    {
        readonly PivotGridField owner;
        internal PivotGridCustomTotalCollection(PivotGridField owner) { this.owner = owner; }
        public PivotGridCustomTotal this[int index] => (PivotGridCustomTotal)List[index];
        public PivotGridCustomTotal Add(PivotSummaryType summaryType)
        {
            var t = new PivotGridCustomTotal(summaryType);
            List.Add(t);
            return t;
        }
        protected override void OnInsertComplete(int index, object value) { owner.Changed(); }
        protected override void OnRemoveComplete(int index, object value) { owner.Changed(); }
        protected override void OnClearComplete() { owner.Changed(); }
    }

    /// <summary>
    /// The values a field lets through: with FilterType Excluded the listed values are hidden, with Included only
    /// they are shown. Changing them raises the pivot's FieldFilterChanged.
    /// </summary>
    public class PivotGridFieldFilterValues
    {
        readonly PivotGridField owner;
        List<object> values = new List<object>();
        PivotFilterType filterType = PivotFilterType.Excluded;
        internal PivotGridFieldFilterValues(PivotGridField owner) { this.owner = owner; }

        public PivotFilterType FilterType { get { return filterType; } set { filterType = value; owner.FilterChanged(); } }
        public void Clear() { values.Clear(); filterType = PivotFilterType.Excluded; owner.FilterChanged(); }

        public bool HasFilter
        {
            get
            {
                if (filterType == PivotFilterType.Excluded) return values.Count > 0;
                var all = owner.GetUniqueValues();
                return all.Any(v => !Contains(values, v));
            }
        }

        public object[] ValuesIncluded
        {
            get { return filterType == PivotFilterType.Included ? values.ToArray() : owner.GetUniqueValues().Where(v => !Contains(values, v)).ToArray(); }
            set { values = new List<object>(value ?? new object[0]); filterType = PivotFilterType.Included; owner.FilterChanged(); }
        }

        public object[] ValuesExcluded
        {
            get { return filterType == PivotFilterType.Excluded ? values.ToArray() : owner.GetUniqueValues().Where(v => !Contains(values, v)).ToArray(); }
            set { values = new List<object>(value ?? new object[0]); filterType = PivotFilterType.Excluded; owner.FilterChanged(); }
        }

        internal bool Passes(object value)
        {
            bool listed = Contains(values, value);
            return filterType == PivotFilterType.Excluded ? !listed : listed;
        }

        static bool Contains(List<object> list, object v) { return list.Any(x => PivotValues.Same(x, v)); }
    }

    /// <summary>One field of the pivot: a data column (or an unbound formula) placed in an area.</summary>
    public partial class PivotGridField
    {
        string caption, fieldName = "";
        PivotArea area;
        int areaIndex = -1;
        bool visible = true;
        PivotSummaryType summaryType = PivotSummaryType.Sum;
        PivotSummaryDisplayType displayType;
        PivotGroupInterval groupInterval;
        int topValueCount;
        bool topValueShowOthers;
        PivotSortOrder sortOrder;
        PivotTotalsVisibility totalsVisibility;
        string unboundFieldName = "";

        public PivotGridField()
        {
            FilterValues = new PivotGridFieldFilterValues(this);
            SortBySummaryInfo = new PivotSortBySummaryInfo(this);
            CustomTotals = new PivotGridCustomTotalCollection(this);
        }
        public PivotGridField(string fieldName, PivotArea area) : this() { this.fieldName = fieldName; this.area = area; }

        internal PivotGridControl Owner;
        internal void Changed() { Owner?.FieldsChanged(); }
        internal void FilterChanged() { Owner?.FieldsChanged(); Owner?.RaiseFieldFilterChanged(this); }

        public PivotGridControl PivotGrid => Owner;
        public string Name { get; set; } = "";
        public object Tag { get; set; }
        public int Width { get; set; } = 100;
        public string Caption { get { return string.IsNullOrEmpty(caption) ? fieldName : caption; } set { caption = value; Changed(); } }
        public string FieldName { get { return fieldName; } set { fieldName = value ?? ""; Changed(); } }
        /// <summary>A field after the first of its group stays in the first one's area; setting its own has no effect.</summary>
        public PivotArea Area { get { return Follows ? Group.Fields[0].Area : area; } set { if (Follows || area == value) return; area = value; if (Owner != null) areaIndex = Owner.NextAreaIndex(this, value); Changed(); } }
        internal bool Follows => Group != null && Group.Fields[0] != this;
        /// <summary>Leaving its group, the field stays in the area the group is in.</summary>
        internal void Leave() { area = Area; Group = null; }
        public int AreaIndex { get { return areaIndex; } set { areaIndex = value; Changed(); } }
        public bool Visible { get { return visible; } set { visible = value; Changed(); } }
        public PivotSummaryType SummaryType { get { return summaryType; } set { summaryType = value; Changed(); } }
        public PivotSummaryDisplayType SummaryDisplayType { get { return displayType; } set { displayType = value; Changed(); } }
        /// <summary>The same setting as SummaryDisplayType, under its older name.</summary>
        public PivotSummaryVariation SummaryVariation { get { return (PivotSummaryVariation)(int)displayType; } set { SummaryDisplayType = (PivotSummaryDisplayType)(int)value; } }
        public PivotGroupInterval GroupInterval { get { return groupInterval; } set { groupInterval = value; Changed(); } }
        public FormatInfo CellFormat { get; } = new FormatInfo();
        public FormatInfo ValueFormat { get; } = new FormatInfo();
        public UnboundColumnType UnboundType { get; set; }
        public string UnboundFieldName { get { return unboundFieldName; } set { unboundFieldName = value ?? ""; Changed(); } }
        public PivotGridFieldToolTips ToolTips { get; } = new PivotGridFieldToolTips();
        public PivotGridFieldAppearances Appearance { get; } = new PivotGridFieldAppearances();
        public int TopValueCount { get { return topValueCount; } set { topValueCount = value; Changed(); } }
        public bool TopValueShowOthers { get { return topValueShowOthers; } set { topValueShowOthers = value; Changed(); } }
        public PivotSortOrder SortOrder { get { return sortOrder; } set { sortOrder = value; Changed(); } }
        public PivotSortBySummaryInfo SortBySummaryInfo { get; }
        public PivotGridCustomTotalCollection CustomTotals { get; }
        public PivotTotalsVisibility TotalsVisibility { get { return totalsVisibility; } set { totalsVisibility = value; Changed(); } }
        public PivotGridFieldFilterValues FilterValues { get; }
        public PivotGridGroup Group { get; internal set; }
        public int Index => Owner == null ? -1 : Owner.Fields.IndexOf(this);

        /// <summary>The type of the bound column; an unbound formula field is a decimal.</summary>
        public Type DataType
        {
            get
            {
                // An unbound field reports decimal here whatever its UnboundType says, while in
                // DevExpress UnboundType sets the unbound field's data type.
                if (unboundFieldName != "") return typeof(decimal);
                DataTable t = Owner?.SourceTable;
                if (t != null && t.Columns.Contains(fieldName)) return t.Columns[fieldName].DataType;
                return typeof(object);
            }
        }

        /// <summary>The distinct values (after interval grouping) the field takes in the pivot's data, in order.</summary>
        public object[] GetUniqueValues()
        {
            if (Owner == null) return new object[0];
            return Owner.SourceRows().Select(r => PivotValues.Value(this, r)).Where(v => v != null && !(v is DBNull))
                .Distinct(PivotValues.Comparer).OrderBy(v => v, PivotValues.Order).ToArray();
        }

        /// <summary>
        /// The stub only widens the field, to a rough width from the caption's length, and never
        /// narrows it. DevExpress instead sizes the field to the measured text of its header and
        /// values.
        /// </summary>
        public void BestFit() { Width = Math.Max(Width, Caption.Length * 8 + 20); }
        public override string ToString() { return Caption; }
    }

    /// <summary>The pivot's fields: by position, or by field name (then by name).</summary>
    public partial class PivotGridFieldCollection : CollectionBase
    {
        readonly PivotGridControl owner;
        internal PivotGridFieldCollection(PivotGridControl owner) { this.owner = owner; }
        public PivotGridField this[int index] => (PivotGridField)List[index];
        public PivotGridField this[string fieldName]
        {
            get
            {
                foreach (PivotGridField f in List) if (string.Equals(f.FieldName, fieldName, StringComparison.OrdinalIgnoreCase)) return f;
                foreach (PivotGridField f in List) if (f.Name == fieldName) return f;
                return null;
            }
        }
        public PivotGridField Add(PivotGridField field) { List.Add(field); return field; }
        public PivotGridField Add(string fieldName, PivotArea area) { return Add(new PivotGridField(fieldName, area)); }
        public void AddRange(PivotGridField[] fields) { foreach (var f in fields) List.Add(f); }
        public void Remove(PivotGridField field) { if (List.Contains(field)) List.Remove(field); }
        public bool Contains(PivotGridField field) { return List.Contains(field); }
        public int IndexOf(PivotGridField field) { return List.IndexOf(field); }
        protected override void OnInsertComplete(int index, object value)
        {
            var f = (PivotGridField)value;
            f.Owner = owner;
            if (f.AreaIndex < 0) f.AreaIndex = owner.NextAreaIndex(f, f.Area);
            owner.FieldsChanged();
        }
        protected override void OnRemoveComplete(int index, object value) { ((PivotGridField)value).Owner = null; owner.FieldsChanged(); }
        protected override void OnClear() { foreach (PivotGridField f in List) f.Owner = null; }
        protected override void OnClearComplete() { owner.FieldsChanged(); }
    }

    /// <summary>Fields kept together; its text is their captions.</summary>
    public partial class PivotGridGroup
    {
        public PivotGridGroup() { Fields = new PivotGridGroupFieldCollection(this); }
        public PivotGridGroupFieldCollection Fields { get; }
        public string Caption { get; set; } = "";
        public override string ToString() { return Caption != "" ? Caption : string.Join(" - ", Fields.Cast<PivotGridField>().Select(f => f.Caption)); }
    }

    public class PivotGridGroupFieldCollection : CollectionBase
    {
        readonly PivotGridGroup group;
        internal PivotGridGroupFieldCollection(PivotGridGroup group) { this.group = group; }
        public PivotGridField this[int index] => (PivotGridField)List[index];
        public void Add(PivotGridField field) { List.Add(field); }
        public bool Contains(PivotGridField field) { return List.Contains(field); }
        internal int IndexOf(PivotGridField field) { return List.IndexOf(field); }
        internal bool Joined;
        protected override void OnInsertComplete(int index, object value) { if (Joined) ((PivotGridField)value).Group = group; }
        protected override void OnRemoveComplete(int index, object value) { ((PivotGridField)value).Leave(); }
        /// <summary>The group leaves the pivot: its fields stay where the group stood (the first one last, as the others follow it).</summary>
        internal void Release() { Joined = false; foreach (PivotGridField f in List.Cast<PivotGridField>().Reverse()) f.Leave(); }
    }

    public class PivotGridGroupCollection : CollectionBase
    {
        readonly PivotGridControl owner;
        internal PivotGridGroupCollection(PivotGridControl owner) { this.owner = owner; }
        public PivotGridGroup this[int index] => (PivotGridGroup)List[index];
        /// <summary>Adding a group ties its fields to it.</summary>
        public void Add(PivotGridGroup group)
        {
            List.Add(group);
            group.Fields.Joined = true;
            foreach (PivotGridField f in group.Fields) f.Group = group;
            owner.FieldsChanged();
        }
        public void Remove(PivotGridGroup group)
        {
            if (!List.Contains(group)) return;
            List.Remove(group);
            group.Fields.Release();
            owner.FieldsChanged();
        }
        public bool Contains(PivotGridGroup group) { return List.Contains(group); }
        protected override void OnClear() { foreach (PivotGridGroup g in List) g.Fields.Release(); }
        public PivotGridGroup GetGroupByField(PivotGridField field) { return field?.Group != null && List.Contains(field.Group) ? field.Group : null; }
    }

    /// <summary>A style condition of a data field: the cells whose value passes it are drawn with its appearance.</summary>
    public partial class PivotGridStyleFormatCondition
    {
        public PivotGridStyleFormatCondition() { }
        public PivotGridField Field { get; set; }
        public FormatConditionEnum Condition { get; set; }
        public object Value1 { get; set; }
        public object Value2 { get; set; }
        public bool ApplyToCell { get; set; } = true;
        public bool ApplyToGrandTotalCell { get; set; } = true;
        public bool ApplyToTotalCell { get; set; } = true;
        public bool ApplyToCustomTotalCell { get; set; } = true;
        public AppearanceObject Appearance { get; } = new AppearanceObject();

        /// <summary>Whether a cell of the field with this value passes the condition.</summary>
        public bool CheckValue(PivotGridField field, object value)
        {
            if (field != null && Field != null && field != Field) return false;
            int c1 = PivotValues.CompareLoose(value, Value1), c2 = PivotValues.CompareLoose(value, Value2);
            switch (Condition)
            {
                case FormatConditionEnum.Equal: return c1 == 0;
                case FormatConditionEnum.NotEqual: return c1 != 0;
                case FormatConditionEnum.Between: return c1 >= 0 && c2 <= 0;
                case FormatConditionEnum.NotBetween: return c1 < 0 || c2 > 0;
                case FormatConditionEnum.Less: return c1 < 0;
                case FormatConditionEnum.Greater: return c1 > 0;
                case FormatConditionEnum.GreaterOrEqual: return c1 >= 0;
                case FormatConditionEnum.LessOrEqual: return c1 <= 0;
                default: return false;
            }
        }
    }

    public class PivotGridFormatConditionCollection : CollectionBase
    {
        readonly PivotGridControl owner;
        internal PivotGridFormatConditionCollection(PivotGridControl owner) { this.owner = owner; }
        public PivotGridStyleFormatCondition this[int index] => (PivotGridStyleFormatCondition)List[index];
        public void Add(PivotGridStyleFormatCondition condition) { List.Add(condition); }
        public void Remove(PivotGridStyleFormatCondition condition) { if (List.Contains(condition)) List.Remove(condition); }
        public int IndexOf(PivotGridStyleFormatCondition condition) { return List.IndexOf(condition); }
        protected override void OnInsertComplete(int index, object value) { owner.FieldsChanged(); }
        protected override void OnRemoveComplete(int index, object value) { owner.FieldsChanged(); }
        protected override void OnClearComplete() { owner.FieldsChanged(); }
    }

    /// <summary>Value rules shared by the pivot: interval grouping, equality and order of cell and field values.</summary>
    internal static class PivotValues
    {
        public static object Raw(PivotGridField f, DataRowView r)
        {
            DataTable t = r.Row.Table;
            return t.Columns.Contains(f.FieldName) ? r.Row[f.FieldName] : null;
        }

        public static object Value(PivotGridField f, DataRowView r)
        {
            object v = Raw(f, r);
            if (!(v is DateTime d)) return v;
            var cal = CultureInfo.CurrentCulture.Calendar;
            switch (f.GroupInterval)
            {
                case PivotGroupInterval.Date: return d.Date;
                case PivotGroupInterval.DateDay: return d.Day;
                case PivotGroupInterval.DateDayOfWeek: return d.DayOfWeek;
                case PivotGroupInterval.DateDayOfYear: return d.DayOfYear;
                case PivotGroupInterval.DateWeekOfMonth: return (d.Day - 1) / 7 + 1;
                case PivotGroupInterval.DateWeekOfYear: return cal.GetWeekOfYear(d, CalendarWeekRule.FirstDay, DayOfWeek.Sunday);
                case PivotGroupInterval.DateMonth: return d.Month;
                case PivotGroupInterval.DateQuarter: return (d.Month - 1) / 3 + 1;
                case PivotGroupInterval.DateYear: return d.Year;
                default: return d;
            }
        }

        public static string Text(PivotGridField f, object v)
        {
            if (v == null || v is DBNull) return "";
            if (f.GroupInterval == PivotGroupInterval.DateMonth && v is int m && m >= 1 && m <= 12) return CultureInfo.CurrentCulture.DateTimeFormat.GetMonthName(m);
            if (f.ValueFormat.FormatType != FormatType.None && f.ValueFormat.FormatString != "") return f.ValueFormat.GetDisplayText(v);
            if (v is DateTime d) return d.TimeOfDay == TimeSpan.Zero ? d.ToShortDateString() : d.ToString(CultureInfo.CurrentCulture);
            return Convert.ToString(v, CultureInfo.CurrentCulture);
        }

        public static bool IsNumber(object v) { return v is byte || v is short || v is int || v is long || v is float || v is double || v is decimal || v is sbyte || v is ushort || v is uint || v is ulong; }

        public static bool Same(object a, object b)
        {
            if (a == null || a is DBNull) return b == null || b is DBNull;
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDecimal(a) == Convert.ToDecimal(b);
            if (a.GetType() == b?.GetType()) return a.Equals(b);
            return string.Equals(Convert.ToString(a, CultureInfo.InvariantCulture), Convert.ToString(b, CultureInfo.InvariantCulture));
        }

        public static int CompareValues(object a, object b)
        {
            bool an = a == null || a is DBNull, bn = b == null || b is DBNull;
            if (an || bn) return an == bn ? 0 : an ? -1 : 1;
            if (IsNumber(a) && IsNumber(b)) return Convert.ToDouble(a).CompareTo(Convert.ToDouble(b));
            if (a.GetType() == b.GetType() && a is IComparable c) return c.CompareTo(b);
            return string.Compare(Convert.ToString(a, CultureInfo.CurrentCulture), Convert.ToString(b, CultureInfo.CurrentCulture), StringComparison.CurrentCulture);
        }

        /// <summary>Compares a cell value with a condition value typed in as text or number.</summary>
        public static int CompareLoose(object a, object b)
        {
            if (b == null || b is DBNull) b = 0;
            if (IsNumber(a) || a is string sa && double.TryParse(sa, out _))
            {
                if (double.TryParse(Convert.ToString(b, CultureInfo.CurrentCulture), NumberStyles.Any, CultureInfo.CurrentCulture, out double db)
                    || double.TryParse(Convert.ToString(b, CultureInfo.InvariantCulture), NumberStyles.Any, CultureInfo.InvariantCulture, out db))
                    return Convert.ToDouble(a, CultureInfo.CurrentCulture).CompareTo(db);
            }
            return string.Compare(Convert.ToString(a, CultureInfo.CurrentCulture), Convert.ToString(b, CultureInfo.CurrentCulture), StringComparison.CurrentCultureIgnoreCase);
        }

        public static readonly IEqualityComparer<object> Comparer = new SameComparer();
        public static readonly IComparer<object> Order = Comparer<object>.Create(CompareValues);

        class SameComparer : IEqualityComparer<object>
        {
            public new bool Equals(object a, object b) { return Same(a, b); }
            public int GetHashCode(object o) { return o == null || o is DBNull ? 0 : IsNumber(o) ? Convert.ToDecimal(o).GetHashCode() : o.GetHashCode(); }
        }
    }
}
