// Stand-in for DevExpress's pivot grid types (no registry serves DevExpress): the enums and small value classes
// the pivot program names, with the values its callers store and compare; a format that turns a value into the
// text a cell shows; the condition kinds a style condition tests.
using System;
using System.Globalization;

namespace DevExpress.Data
{
    public enum UnboundColumnType { Bound, Integer, Decimal, DateTime, String, Boolean, Object }
}

namespace DevExpress.Data.PivotGrid
{
    /// <summary>In the order the program's summary list and its saved indexes expect.</summary>
    public enum PivotSummaryType { Count, Sum, Min, Max, Average, StdDev, StdDevp, Var, Varp, Custom }
    public enum PivotSummaryDisplayType { Default, AbsoluteVariation, PercentVariation }
    public enum PivotSummaryVariation { None, AbsoluteVariation, PercentVariation }
}

namespace DevExpress.XtraGrid
{
    /// <summary>The test a style condition makes; Between and NotBetween use Value1 and Value2.</summary>
    public enum FormatConditionEnum { None, Equal, NotEqual, Between, NotBetween, Less, Greater, GreaterOrEqual, LessOrEqual, Expression }
}

namespace DevExpress.Utils
{
    /// <summary>How a value is shown: its kind and a .NET format string.</summary>
    public class FormatInfo
    {
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; } = "";

        public string GetDisplayText(object value)
        {
            if (value == null || value is DBNull) return "";
            if (FormatType == FormatType.None || string.IsNullOrEmpty(FormatString)) return Convert.ToString(value, CultureInfo.CurrentCulture);
            try
            {
                if (value is IFormattable f) return f.ToString(FormatString, CultureInfo.CurrentCulture);
                return string.Format(CultureInfo.CurrentCulture, FormatString.Contains("{") ? FormatString : "{0}", value);
            }
            catch (FormatException) { return Convert.ToString(value, CultureInfo.CurrentCulture); }
        }
    }
}

namespace DevExpress.XtraPivotGrid
{
    /// <summary>In the order the program's area list and its numeric checks use: 0 row, 1 column, 2 filter, 3 data.</summary>
    public enum PivotArea { RowArea, ColumnArea, FilterArea, DataArea }
    /// <summary>Default and Date first (stored as 0 and 1), then the date parts in the order of the interval list.</summary>
    public enum PivotGroupInterval { Default, Date, DateDay, DateDayOfWeek, DateDayOfYear, DateWeekOfMonth, DateWeekOfYear, DateMonth, DateQuarter, DateYear }
    public enum PivotSortOrder { Ascending, Descending }
    public enum PivotTotalsVisibility { AutomaticTotals, CustomTotals, None }
    public enum PivotFilterType { Excluded, Included }
    public enum PivotDataArea { None, ColumnArea, RowArea }
    public enum PivotGridScrolling { CellsArea, Control }
}
