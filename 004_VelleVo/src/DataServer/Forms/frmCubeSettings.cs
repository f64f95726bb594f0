/*
 * Lets the user choose a starting pivot area for each report column in an editable grid, then
 * writes the choices back into the RptColumn table of the shared data set
 * FrmServerConnectivity.ds. On load, every RptColumn row that is not deleted is copied into a
 * local three-column table bound to the grid, and its numeric PivotArea is turned into a name from
 * AreaNames. On OK, the pending grid edit is committed, each name is mapped back to its index, and
 * that index is written to every RptColumn row with the same FieldName. The shared data set is
 * read on load and changed only on OK.
 */
using System;
using System.Data;
using System.Windows.Forms;
using DevExpress.XtraEditors;

namespace DataServer.Forms
{
    /// <summary>
    /// Cube settings of the report's columns: for each field the pivot area it starts in (none, row, column,
    /// filter or data). OK writes PivotArea and IsPivot into the RptColumn table; Cancel leaves it as it was.
    /// </summary>
    public partial class frmCubeSettings : DevExpress.XtraEditors.XtraForm
    {
        // The RptColumn area codes: 0 none, 1 row, 2 column, 3 filter, 4 data.
        private static readonly string[] AreaNames = { "None", "Row Area", "Column Area", "Filter Area", "Data Area" };
        /// <summary>
        /// Holds the grid's rows. Its column names match the DataPropertyName values of the
        /// designer's grid columns, and that match is what binds them.
        /// </summary>
        private DataTable dtSettings;

        public frmCubeSettings()
        {
            InitializeComponent();
        }

        private void frmCubeSettings_Load(object sender, EventArgs e)
        {
            try
            {
                // Items are added before the grid is bound, so every name the load can produce is
                // already a valid choice in the combo cells.
                colArea.Items.AddRange(AreaNames);

                dtSettings = new DataTable("CubeSettings");
                dtSettings.Columns.Add("FieldName");
                dtSettings.Columns.Add("ColCaption");
                dtSettings.Columns.Add("Area");
                if (FrmServerConnectivity.ds != null && FrmServerConnectivity.ds.Tables.Contains("RptColumn"))
                {
                    foreach (DataRow row in FrmServerConnectivity.ds.Tables["RptColumn"].Rows)
                    {
                        // Reading a field of a deleted DataRow throws, so deleted rows are
                        // skipped, not shown.
                        if (row.RowState == DataRowState.Deleted)
                        {
                            continue;
                        }
                        int area;
                        // A null, empty or non-numeric PivotArea fails TryParse and leaves area at
                        // 0.
                        int.TryParse(Convert.ToString(row["PivotArea"]), out area);
                        // Out-of-range codes such as 7 or -1 fall back to index 0, "None".
                        dtSettings.Rows.Add(row["FieldName"], row["ColCaption"], AreaNames[area >= 0 && area < AreaNames.Length ? area : 0]);
                    }
                }
                grdSettings.DataSource = dtSettings;
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void btnOK_Click(object sender, EventArgs e)
        {
            try
            {
                // Commits a change still open in the active combo cell, so that choice is part of
                // dtSettings.
                grdSettings.EndEdit();
                foreach (DataRow setting in dtSettings.Rows)
                {
                    // A name not found in AreaNames gives IndexOf -1, which Math.Max turns into 0.
                    int area = Math.Max(0, Array.IndexOf(AreaNames, Convert.ToString(setting["Area"])));
                    // Single quotes are doubled for the Select filter, so a field named Cust'Id
                    // becomes the literal 'Cust''Id'.
                    foreach (DataRow row in FrmServerConnectivity.ds.Tables["RptColumn"].Select("FieldName = '" + Convert.ToString(setting["FieldName"]).Replace("'", "''") + "'"))
                    {
                        row["PivotArea"] = area;
                        // IsPivot is true for any area except none: 0 gives false, 1 to 4 give
                        // true.
                        row["IsPivot"] = area != 0;
                    }
                }
                this.DialogResult = DialogResult.OK;
                this.Close();
            }
            catch (Exception ex1)
            {
                XtraMessageBox.Show(ex1.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }
        }

        private void btnCancel_Click(object sender, EventArgs e)
        {
            this.DialogResult = DialogResult.Cancel;
            this.Close();
        }
    }
}
