// Stand-in for Microsoft.Office.Interop.Excel's Range and XlReferenceStyle. Excel is a host program
// and is not rebuilt here: a range is a block of cells of the real workbook, opened through NPOI.
using System;
using NPOI.SS.UserModel;
using NPOI.SS.Util;

namespace Microsoft.Office.Interop.Excel
{
    public enum XlReferenceStyle
    {
        xlA1 = 1
    }

    public class Range
    {
        private readonly Worksheet mSheet;
        // 0-based corners, both included.
        private readonly int mTop, mLeft, mBottom, mRight;
        // True for the Columns of a range: then Count counts columns.
        private readonly bool mColumns;

        internal Range(Worksheet sheet, int top, int left, int bottom, int right, bool columns = false)
        {
            mSheet = sheet;
            mTop = top;
            mLeft = left;
            mBottom = bottom;
            mRight = right;
            mColumns = columns;
        }

        // "$A$1:$D$20", or "$A$1" for a single cell.
        public string Address(bool RowAbsolute = true, bool ColumnAbsolute = true,
            XlReferenceStyle ReferenceStyle = XlReferenceStyle.xlA1)
        {
            string first = new CellReference(mTop, mLeft, RowAbsolute, ColumnAbsolute).FormatAsString();
            if (mTop == mBottom && mLeft == mRight)
                return first;
            return first + ":" + new CellReference(mBottom, mRight, RowAbsolute, ColumnAbsolute).FormatAsString();
        }

        public Range Columns => new Range(mSheet, mTop, mLeft, mBottom, mRight, true);

        public int Count => mColumns ? mRight - mLeft + 1 : (mBottom - mTop + 1) * (mRight - mLeft + 1);

        public Range Cells => new Range(mSheet, mTop, mLeft, mBottom, mRight);

        // One cell, counted 1-based from the range's top-left cell.
        public Range this[int RowIndex, int ColumnIndex]
        {
            get
            {
                int row = mTop + RowIndex - 1, col = mLeft + ColumnIndex - 1;
                return new Range(mSheet, row, col, row, col);
            }
        }

        // The text the cell shows, by its number format; for several cells, their text when all
        // show the same, else Nothing.
        public string Text
        {
            get
            {
                // Formulas show the result calculated when the workbook was opened.
                DataFormatter formatter = new DataFormatter { UseCachedValuesForFormulaCells = true };
                string text = null;
                for (int r = mTop; r <= mBottom; r++)
                    for (int c = mLeft; c <= mRight; c++)
                    {
                        string cellText = formatter.FormatCellValue(GetCell(r, c), mSheet.Workbook.Evaluator);
                        if (text != null && text != cellText)
                            return null;
                        text = cellText;
                    }
                return text;
            }
        }

        // One cell's value, or for several cells a 1-based (row, column) array of them: numbers as
        // Double, dates as DateTime, text as String, booleans as Boolean, empty cells as Nothing.
        public object Value
        {
            get
            {
                if (mTop == mBottom && mLeft == mRight)
                    return CellValue(GetCell(mTop, mLeft));
                object[,] values = (object[,])Array.CreateInstance(typeof(object),
                    new[] { mBottom - mTop + 1, mRight - mLeft + 1 }, new[] { 1, 1 });
                for (int r = mTop; r <= mBottom; r++)
                    for (int c = mLeft; c <= mRight; c++)
                        values[r - mTop + 1, c - mLeft + 1] = CellValue(GetCell(r, c));
                return values;
            }
        }

        private ICell GetCell(int row, int col) => mSheet.Sheet.GetRow(row)?.GetCell(col);

        private static object CellValue(ICell cell)
        {
            if (cell == null)
                return null;
            CellType type = cell.CellType == CellType.Formula ? cell.CachedFormulaResultType : cell.CellType;
            switch (type)
            {
                case CellType.Numeric:
                    if (DateUtil.IsCellDateFormatted(cell))
                        return cell.DateCellValue;
                    return cell.NumericCellValue;
                case CellType.String:
                    return cell.StringCellValue;
                case CellType.Boolean:
                    return cell.BooleanCellValue;
                case CellType.Error:
                    return FormulaError.ForInt(cell.ErrorCellValue).String;
                default:
                    return null;
            }
        }
    }
}
