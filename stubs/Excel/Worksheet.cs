// Stand-in for Microsoft.Office.Interop.Excel's Worksheet. Excel is a host program and is not
// rebuilt here: the sheet is one of the real workbook's, opened through NPOI.
using System;
using System.Text.RegularExpressions;
using NPOI.SS.UserModel;

namespace Microsoft.Office.Interop.Excel
{
    public class Worksheet
    {
        private static readonly Regex Address =
            new Regex(@"^\$?([A-Z]+)\$?([0-9]+)(?::\$?([A-Z]+)\$?([0-9]+))?$", RegexOptions.IgnoreCase);

        internal readonly Workbook Workbook;
        internal readonly ISheet Sheet;

        internal Worksheet(Workbook workbook, ISheet sheet)
        {
            Workbook = workbook;
            Sheet = sheet;
        }

        public string Name => Sheet.SheetName;

        // From the first to the last cell that the sheet holds; A1 for an empty sheet.
        public Range UsedRange
        {
            get
            {
                int top = int.MaxValue, left = int.MaxValue, bottom = 0, right = 0;
                foreach (IRow row in Sheet)
                {
                    if (row.FirstCellNum < 0)
                        continue;
                    top = Math.Min(top, row.RowNum);
                    bottom = Math.Max(bottom, row.RowNum);
                    left = Math.Min(left, row.FirstCellNum);
                    right = Math.Max(right, row.LastCellNum - 1);
                }
                if (top == int.MaxValue)
                    top = left = 0;
                return new Range(this, top, left, bottom, right);
            }
        }

        // An A1 address: one cell or two corners, with or without "$".
        public Range Range(string Cell1)
        {
            // Only A1 cell addresses are read here; Excel's Range also takes defined names, whole
            // rows or columns and a second Cell2 argument, and throws a COMException rather than
            // an ArgumentException on a bad address.
            Match m = Address.Match(Cell1 ?? "");
            if (!m.Success)
                throw new ArgumentException("'" + Cell1 + "' is not a valid range address.");
            int row1 = RowIndex(m.Groups[2].Value, Cell1), col1 = ColumnIndex(m.Groups[1].Value, Cell1);
            int row2 = row1, col2 = col1;
            if (m.Groups[3].Success)
            {
                row2 = RowIndex(m.Groups[4].Value, Cell1);
                col2 = ColumnIndex(m.Groups[3].Value, Cell1);
            }
            return new Range(this, Math.Min(row1, row2), Math.Min(col1, col2), Math.Max(row1, row2), Math.Max(col1, col2));
        }

        private int RowIndex(string digits, string address)
        {
            if (!int.TryParse(digits, out int row) || row < 1 || row > Workbook.Book.SpreadsheetVersion.MaxRows)
                throw new ArgumentException("'" + address + "' is not a valid range address.");
            return row - 1;
        }

        private int ColumnIndex(string letters, string address)
        {
            int col = 0;
            foreach (char ch in letters.ToUpperInvariant())
            {
                col = col * 26 + (ch - 'A' + 1);
                if (col > Workbook.Book.SpreadsheetVersion.MaxColumns)
                    throw new ArgumentException("'" + address + "' is not a valid range address.");
            }
            return col - 1;
        }
    }
}
