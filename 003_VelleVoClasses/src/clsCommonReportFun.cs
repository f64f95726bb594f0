/*
 * Holds static fields that every caller in the process shares: report parameters, mail settings, a
 * set of tbo name strings, message and path text, and several DataSets. Strings mostly start
 * empty, each DataSet starts as one new empty instance, and other fields keep their type defaults
 * until outside code assigns them.
 */
using System;
using System.Data;
using System.Windows.Forms;

namespace VelleVo.Classes
{
    public static class clsCommonReportFun
    {
        /// <summary>
        /// An int with no initializer, so it reads 0 until something assigns it.
        /// </summary>
        public static int UserID;

        public static bool DateRange;
        /// <summary>
        /// Para_str and Parastr are separate fields, so writing one leaves the other unchanged.
        /// </summary>
        public static string Para_str = "";

        public static string str_onlyFolderName = string.Empty;
        public static string frommailid = "";
        public static string tomailid = "";
        public static string subject = "";
        public static string mailmessage = "";
        public static string CC = "";
        public static string BCC = "";
        public static string str_SendTo = "";
        /// <summary>
        /// Created once when the class initializes, so every caller works on the same instance and
        /// any tables added stay until removed.
        /// </summary>
        public static DataSet dsRpt = new DataSet();
        /// <summary>
        /// Null until assigned, so reading its rows before then throws a NullReferenceException.
        /// </summary>
        public static DataTable ConnTbl;
        public static DataSet dsleveldata = new DataSet();

        public static DataSet dsColdata = new DataSet();

        public static DataSet dsRpt_user = new DataSet();
        public static string Parastr = "";
        public static string R_Parameter;
        public static string EmailUserName = "";
        public static string EmailPassword = "";
        public static string DisplayName = "";

        public static string reporthead = "";

        /// <summary>
        /// Each tbo field starts as an empty string and changes only through assignment from
        /// outside this class.
        /// </summary>
        public static string tboCoMast = "";

        public static string tboPackageMast = "";

        public static string tboRptPara = "";

        public static string tboRptMain = "";

        public static string tboRptBand = "";

        public static string tboRptCol = "";

        public static string tborptlevel = "";

        public static string tboRptSum = "";

        public static string tboTaskMaster = "";
        public static string tboSchedulerStatus = "";

        public static string tboUserMaster = "";

        public static string tboRptDefCol = "";

        public static string tboRptStyle = "";

        public static string tboRptCustCol = "";

        public static string tboDomainMast = "";

        public static string tboUserRights = "";

        public static string tboRptStyleConditions = "";

        public static string tboRptComments = "";

        public static string tboRptMIS_Summary = "";

        public static string tboDataServer = "";

        public static string tboQueryStore = "";

        public static string RptCoName = "";

        public static string msg = "";

        public static string Fm = "";

        public static string CmdLine = "";

        /// <summary>
        /// Starts false, and no member of this class sets or resets it.
        /// </summary>
        public static bool Bol_Error = false;

        public static string FolderName_WithPath = "";

        public static DataSet dsUser = new DataSet();

        public static DataSet dsLay = new DataSet();

        public static void CreateChart(string UserID, string DomainID, string QueryID, string ConnectionString, string ReportName, string Appmode, string RptGrpID, string Ispublic, string VirtualPath, string ReportID, string WebPath)
        {
            try
            {
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Starts false, and like Bol_Error it is changed only from outside this class.
        /// </summary>
        public static bool FlagRefresh = false;
    }
}
