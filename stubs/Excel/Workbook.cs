// Stand-in for Microsoft.Office.Interop.Excel's Workbook and Sheets. Excel is a host program and is
// not rebuilt here: this opens the real workbook (.xls or .xlsx) through NPOI.
using System;
using System.Collections;
using System.IO;
using NPOI.SS.UserModel;

namespace Microsoft.Office.Interop.Excel
{
    public class Workbook
    {
        private readonly string mFile;
        internal readonly IWorkbook Book;
        internal readonly IFormulaEvaluator Evaluator;

        internal Workbook(string file)
        {
            mFile = file;
            // Read from memory so that the file stays free for Save.
            Book = WorkbookFactory.Create(new MemoryStream(File.ReadAllBytes(file)));
            // Like Excel on opening, formulas are calculated; one NPOI cannot calculate keeps its
            // stored result.
            Evaluator = Book.GetCreationHelper().CreateFormulaEvaluator();
            for (int i = 0; i < Book.NumberOfSheets; i++)
                foreach (IRow row in Book.GetSheetAt(i))
                    foreach (ICell cell in row)
                        if (cell.CellType == CellType.Formula)
                            try { Evaluator.EvaluateFormulaCell(cell); } catch (Exception) { }
            Sheets = new Sheets(this);
        }

        public Sheets Sheets { get; }

        // Writes the workbook back to the file it was opened from, in its own format.
        public void Save()
        {
            using (FileStream stream = File.Create(mFile))
                Book.Write(stream);
        }

        public void Close() => Book.Close();
    }

    public class Sheets : IEnumerable
    {
        private readonly Workbook mWorkbook;

        internal Sheets(Workbook workbook) { mWorkbook = workbook; }

        public int Count => mWorkbook.Book.NumberOfSheets;

        // A sheet by its name, ignoring case as Excel does.
        public object this[string Index]
        {
            get
            {
                int i = mWorkbook.Book.GetSheetIndex(Index);
                if (i < 0)
                    throw new ArgumentException("There is no sheet named '" + Index + "'.");
                return new Worksheet(mWorkbook, mWorkbook.Book.GetSheetAt(i));
            }
        }

        public IEnumerator GetEnumerator()
        {
            for (int i = 0; i < mWorkbook.Book.NumberOfSheets; i++)
                yield return new Worksheet(mWorkbook, mWorkbook.Book.GetSheetAt(i));
        }
    }
}
