/*
 * Copies a grid's visible columns into a new DataTable named "Export", with one text cell for each
 * grid cell, and hands that table to the XML provider in a single Write. The view's three print
 * options are switched for the call. The finally block sets them back even when building or
 * writing the table fails.
 */
using System;
using System.Data;
using System.Linq;
using DevExpress.XtraExport;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;

namespace VelleVo.Classes
{
    public static partial class clsExport
    {
        #region XML Export

        /// <summary>
        /// Writes the grid's shown columns and rows through the XML provider: groups and details expanded or
        /// not as asked, the view's print options given back afterwards.
        /// </summary>
        private static void ExportTo(GridControl grid, ExportXmlProvider provider, bool expandAll, bool printDetails)
        {
            // The cast is unchecked, so a main view that is not a GridView throws
            // InvalidCastException before any print option is changed.
            GridView view = (GridView)grid.MainView;
            // These three saved values are what the finally block puts back, so the caller's view
            // settings survive the export.
            bool expandGroups = view.OptionsPrint.ExpandAllGroups;
            bool expandDetails = view.OptionsPrint.ExpandAllDetails;
            bool details = view.OptionsPrint.PrintDetails;
            try
            {
                view.OptionsPrint.ExpandAllGroups = expandAll;
                view.OptionsPrint.ExpandAllDetails = expandAll;
                view.OptionsPrint.PrintDetails = printDetails;

                DataTable table = new DataTable("Export");
                // Sorting by VisibleIndex makes DataTable column i match columns[i] in the cell
                // loop below; hidden columns are left out entirely.
                GridColumn[] columns = view.Columns.Cast<GridColumn>().Where(c => c.Visible).OrderBy(c => c.VisibleIndex).ToArray();
                foreach (GridColumn column in columns)
                {
                    // Two visible columns with the same FieldName would make Add throw
                    // DuplicateNameException.
                    DataColumn dc = table.Columns.Add(column.FieldName);
                    dc.Caption = column.Caption;
                }
                for (int row = 0; row < view.RowCount; row++)
                {
                    DataRow dr = table.NewRow();
                    for (int i = 0; i < columns.Length; i++)
                    {
                        // Convert.ToString turns null and DBNull into an empty string, so every
                        // cell is stored as text.
                        dr[i] = Convert.ToString(view.GetRowCellValue(row, columns[i]));
                    }
                    table.Rows.Add(dr);
                }
                provider.Write(table);
            }
            finally
            {
                view.OptionsPrint.ExpandAllGroups = expandGroups;
                view.OptionsPrint.ExpandAllDetails = expandDetails;
                view.OptionsPrint.PrintDetails = details;
            }
        }

        #endregion
    }
}
