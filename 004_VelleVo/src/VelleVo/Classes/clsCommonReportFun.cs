/*
 * Holds report state for the whole process in public static fields: shared DataSets, user and mail
 * settings, a set of table-name strings and flags, all of which any code in the assembly can read
 * or overwrite.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Data.OleDb;
using System.Windows.Forms;
using System.Drawing.Imaging;
using DevExpress.XtraEditors;

namespace VelleVo.Classes
{
    public static class clsCommonReportFun
    {
        /// <summary>
        /// These DataSets are created once when the type first initializes and are then shared. Any
        /// caller that clears or fills one changes it for every other user.
        /// </summary>
        public static DataSet dsRpt = new DataSet();
        public static DataSet dsleveldata = new DataSet();
        public static DataSet dsColdata = new DataSet();
        public static DataSet dsRpt_user = new DataSet();
        public static string Parastr = "";
        /// <summary>
        /// Defaults to 0 until some other code assigns it.
        /// </summary>
        public static int UserID;
        public static string EmailUserName = "";
        public static string EmailPassword = "";
        public static string DisplayName = "";
        public static bool DateRange;
        public static string reporthead = "";

        /// <summary>
        /// Null until assigned, so reading it before then throws a NullReferenceException.
        /// </summary>
        public static DataTable ConnTbl;

        /// <summary>
        /// All of these names start empty, and the shown code assigns none of them.
        /// </summary>
        public static string tboCoMast = "", tboPackageMast = "", tboRptPara = "", tboRptMain = "", tboRptBand = "", tboRptCol = "", tborptlevel = "", tboRptSum = "", tboTaskMaster = "", tboSchedulerStatus = "", tboUserMaster = "", tboRptDefCol = "", tboRptStyle = "", tboRptCustCol = "", tboDomainMast = "", tboUserRights = "", tboRptStyleConditions = "", tboRptComments = "", tboRptMIS_Summary = "", tboDataServer = "", tboQueryStore = "";
        public static string RptCoName = "", msg = "", Fm = "";
        public static string CmdLine = "";
        /// <summary>
        /// Starts false, and nothing shown here sets or resets it.
        /// </summary>
        public static bool Bol_Error = false;
        public static string FolderName_WithPath = "";


        public static DataSet dsUser = new System.Data.DataSet();
        public static DataSet dsLay = new System.Data.DataSet();

        public static bool FlagRefresh = false;
        public static string R_Parameter;
        public static string Para_str = "";
        public static string str_onlyFolderName = string.Empty;
        public static string frommailid = "";
        public static string tomailid = "";
        public static string subject = "";
        public static string mailmessage = "";
        public static string CC = "";
        public static string str_SendTo = "";
        public static string BCC = "";

        public static void CreateChart(string UserID, string DomainID, string QueryID, string ConnectionString, string ReportName, string Appmode, string RptGrpID, string Ispublic, string VirtualPath, string ReportID, string WebPath)
        {
            try
            {
            }
            catch (Exception e)
            {
            }
        }
    }
}
