/*
 * Chooses a data-server connection string and passes it to frmRptLevel. When the form loads with
 * AppMode 0, it fills a shared DataSet through three clsMainQuery calls and asks
 * clsData.UDLConn_Str for a connection string. If that string contains "Pass", it adds a row to
 * the DataServer table, opens frmRptLevel as a modal dialog and then closes itself. With any other
 * AppMode, the load handler and the Existing Connection button both read an XML file chosen by the
 * user and take the ConnectionString from that file's first DataServer row. All of this state is
 * kept in static fields, so the constructor must set them before Load runs.
 */
using System;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DataServer.Class;
using System.Data.SqlClient;
using System.Data.OracleClient;
using System.Data.OleDb;
using DataServer.Forms;
using VelleVo.Classes;
namespace DataServer.Forms
{
    public partial class FrmServerConnectivity : DevExpress.XtraEditors.XtraForm
    {

        MSDASC.DataLinks dlink = new MSDASC.DataLinks();
        /// <summary>
        /// Static and shared by every instance. It is set on the load path or by the Existing
        /// Connection button and then passed to frmRptLevel.
        /// </summary>
        public static string ServerConnStr = "";
        /// <summary>
        /// Each load path and each Existing Connection click replaces this with a new DataSet,
        /// which drops any tables read earlier.
        /// </summary>
        public static System.Data.DataSet ds;
        public static string RptId = "";
        /// <summary>
        /// Nothing in this form assigns this field, so it goes to UDLConn_Str unchanged.
        /// </summary>
        private string conStr = "";
        public static string opnFile_name = "";
        public static System.Windows.Forms.OpenFileDialog opn;
        /// <summary>
        /// Set by the constructor. AppMode 0 selects the new-connection path on load, and any other
        /// value selects the XML-file path.
        /// </summary>
        public static int AppMode, RptType;
        /// <summary>
        /// Written into the new DataServer row. This form never assigns it, so the row gets
        /// whatever value another class left here.
        /// </summary>
        public static string Provider = "";
        /// <summary>
        /// The static fields are stored before the form is shown so that the Load handler can read
        /// them. Creating a second instance overwrites the values for the first one as well.
        /// </summary>
        public FrmServerConnectivity(int Rpt_Type, int App_mode)
        {
            RptType = Rpt_Type;
            AppMode = App_mode;
            InitializeComponent();
        }

        private void simpleButton1_Click(object sender, EventArgs e)
        {
            try
            {
            }
            catch (Exception ex)
            {
                XtraMessageBox.Show(ex.Message, '1' + "KEY", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
        }

        private void FrmServerConnectivity_Load(object sender, EventArgs e)
        {
            try
            {
                if (AppMode == 0)
                {
                    // The three calls run in order into the same DataSet, and they must create the
                    // DataServer table that is used further down.
                    ds = new System.Data.DataSet();
                    //Function to Get Data Server Table
                    clsMainQuery.getDataServerConn(ds);

                    // Function to Get Report Level Table
                    clsMainQuery.getRptLvlTable(ds);

                    // Function to Get Report Column Table
                    clsMainQuery.getRptColTable(ds);


                    VelleVo.Classes.clsConstants.OLEDBcon = new System.Data.OleDb.OleDbConnection("");
                    ServerConnStr = VelleVo.Classes.clsData.UDLConn_Str("0", AppMode, ds, conStr);
                    // Only a result containing "Pass" goes on to the report-level form. Any other
                    // result closes this form straight away.
                    if (ServerConnStr.Contains("Pass"))
                    {
                        if (ServerConnStr != "")
                        {
                            XtraMessageBox.Show("Connection Successful", '1' + "KEY", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Information);
                            // Both timestamps use the 24-hour yyyy-MM-dd HH:mm:ss pattern, so
                            // 2:05:09 PM is stored as 14:05:09. The row is only added to the
                            // in-memory table, and nothing in this method saves it.
                            System.Data.DataRow dr = ds.Tables["DataServer"].NewRow();
                            dr["ConnectionString"] = ServerConnStr;
                            dr["Provider"] = Provider;
                            dr["LastModifiedDateTime"] = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");
                            dr["CreatedDateTime"] = DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss");

                            ds.Tables["DataServer"].Rows.Add(dr);
                            
                            
                            // ShowDialog blocks until frmRptLevel closes, and only then does Close
                            // run, ending this form while it is still inside Load.
                            frmRptLevel oFrm = new frmRptLevel(ServerConnStr, AppMode, RptType, RptId);
                            oFrm.ShowDialog();
                            this.Close();
                        }
                    }
                    else
                    {
                        this.Close();
                    }
                }
                else
                {
                    try
                    {
                        ds = new System.Data.DataSet();
                        // AppMode is forced to 1, so frmRptLevel receives 1 whatever nonzero mode
                        // was passed to the constructor.
                        AppMode = 1;
                        FrmServerConnectivity.opn = new System.Windows.Forms.OpenFileDialog();
                        FrmServerConnectivity.opn.Filter = "XML Files(*.XML)|*.xml";
                        // The dialog result is ignored. If the user cancels, FileName stays empty,
                        // nothing is read and this form stays open with its two buttons.
                        FrmServerConnectivity.opn.ShowDialog();
                        opnFile_name = FrmServerConnectivity.opn.FileName.ToString();
                        if (opnFile_name != "")
                        {
                            ds.ReadXml(opnFile_name);
                            // Only the first DataServer row is used. A file with no DataServer
                            // table or no rows throws, and the catch below shows the message.
                            ServerConnStr = ds.Tables["DataServer"].Rows[0]["ConnectionString"].ToString();

                            frmRptLevel oFrm = new frmRptLevel(ServerConnStr, AppMode, RptType, RptId);
                            oFrm.ShowDialog();
                            this.Close();
                        }
                    }
                    catch (Exception ex)
                    {

                        XtraMessageBox.Show(ex.Message, '1' + "KEY", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
                    }
                }
            }
            catch (Exception ex)
            {

                XtraMessageBox.Show(ex.Message, '1' + "KEY", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
        }

        /// <summary>
        /// Repeats the file path of the load handler but never closes this form, so the user comes
        /// back here after frmRptLevel closes. It also sets the static AppMode to 1 for later
        /// instances.
        /// </summary>
        private void btnExisting_Conn_Click(object sender, EventArgs e)
        {
            try
            {
                ds = new System.Data.DataSet();
                AppMode = 1;
                FrmServerConnectivity.opn = new System.Windows.Forms.OpenFileDialog();
                FrmServerConnectivity.opn.Filter = "XML Files(*.XML)|*.xml";
                FrmServerConnectivity.opn.ShowDialog();
                opnFile_name = FrmServerConnectivity.opn.FileName.ToString();
                if (opnFile_name != "")
                { ds.ReadXml(opnFile_name);
                ServerConnStr = ds.Tables["DataServer"].Rows[0]["ConnectionString"].ToString();

                frmRptLevel oFrm = new frmRptLevel(ServerConnStr, AppMode, RptType, RptId);
                oFrm.ShowDialog(); }
            }
            catch (Exception ex)
            {

                XtraMessageBox.Show(ex.Message, '1' + "KEY", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
        }


    }
}
