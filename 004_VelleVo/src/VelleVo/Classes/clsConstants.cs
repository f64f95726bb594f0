/*
 * Holds program-wide state as public static fields with no logic of their own: one connection per
 * data provider, the command-line values and report parameters, report settings, and the enums
 * used to pick formats, server kinds and repository tables. Any code can read and write every
 * field, so each value is whatever was set last.
 */
using System;
using System.Data.Odbc;
using System.Data.OleDb;
using System.Data.OracleClient;
using System.Data.SqlClient;
using MySql.Data.MySqlClient;

namespace VelleVo.Classes
{
    /// <summary>
    /// The state the classes share: the open connections, the values read from the command line
    /// (each with its App* twin), the report parameters and their counts, and the enums the classes switch on.
    /// </summary>
    public static class clsConstants
    {
        #region Connections
        /// <summary>
        /// Each connection stays null until assigned; mCn is a second OleDb connection beside
        /// OLEDBcon.
        /// </summary>
        public static OleDbConnection OLEDBcon;
        public static OdbcConnection ODBCcon;
        public static SqlConnection Sqlcon;
        public static MySqlConnection MySqlcon;
        public static OracleConnection ORACLEcon;
        public static OleDbConnection mCn;
        #endregion

        #region Enums
        public enum FormatTypes
        {
            /// <summary>
            /// Members differing only in case are distinct values: Xls is 1 and XLS is 7, Txt is 2
            /// and TXT is 11.
            /// </summary>
            Html, Xls, Txt, XML, PDF, MHT, RTF, XLS, CSV, XLT, XLTX, TXT, XLSX
        }

        public enum ConnectionTypes
        {
            /// <summary>
            /// Without explicit values, svrAccess is 0 and svrAS400 is 11, so any stored number
            /// depends on this order.
            /// </summary>
            svrAccess, svrSQLServer, svrSybase, svrOracle, svrVfp, svrXML, svrDOSfp, svrExcel, svrSQLExpress, svrDB2, svrMysql, svrAS400
        }

        // The repository tables checked one by one, RptMain to PrefsMaster; ECEReason and SqlDefaultReportId are not checked.
        public enum TableId
        {
            /// <summary>
            /// Values run from RptMain at 0 to PrefsMaster at 20, with ECEReason at 18 and
            /// SqlDefaultReportId at 19; inserting a member shifts every later value.
            /// </summary>
            RptMain, RptLevel, RptColumn, RptBand, RptPara, RptStyleConditions, RptComments, RptLayouts, RptTab,
            DomainMaster, UserMaster, UserRights, UserGroupMaster, DataServer, QueryMaster, ParameterMaster, ParaQueryMaster,
            SchReport_Master, ECEReason, SqlDefaultReportId, PrefsMaster
        }
        #endregion

        #region Command line values
        public static string CON1KEY = "", AppCON1KEY = "";
        public static string Company = "", AppCompany = "";
        public static string DataPath = "", AppDataPath = "";
        /// <summary>
        /// DomainId and DomainID are two separate fields, since C# names are case-sensitive.
        /// </summary>
        public static int DomainId, DomainID, AppDomainId;
        /// <summary>
        /// Date fields hold DateTime.MinValue until set.
        /// </summary>
        public static DateTime sDate, AppSDate;
        public static DateTime EDate, AppEDate;
        public static string EmailTyp = "", AppEmailTyp = "";
        public static string ExServerName = "", AppExServerName = "";
        public static string Exname = "", AppExname = "";
        public static string File = "", AppFile = "";
        public static string FileName = "", AppFileName = "";
        public static string FormatTyp = "", AppFormatTyp = "";
        public static string ImportedData = "", AppImportedData = "";
        public static bool IsImported, AppIsImported;
        public static bool IsMassMail, AppIsMassMail;
        public static bool IsZip, AppIsZip;
        public static int LayoutID, AppLayoutID;
        public static string Query = "", AppQuery = "";
        public static string RptId = "", AppRptId = "";
        public static string RptType = "", AppRptType = "";
        /// <summary>
        /// Nullable, so an absent schedule stays null rather than 0.
        /// </summary>
        public static int? ScheduleID, AppScheduleID;
        public static string SkinName = "", AppSkinName = "";
        public static string SvrPort = "", AppSvrPort = "";
        public static string TaskType = "", AppTaskType = "";
        public static string Usernm = "", AppUsernm = "";
        public static string DataFunctions = "";
        public static string DataServerName = "";
        public static string RowArea = "";
        public static bool IsDefault;
        public static bool IsDrillDown;
        public static bool isRolap;
        public static int SnapShotId;
        public static string LevelID = "";
        #endregion

        #region Report parameters: names, values and counts (S string, N number, D date)
        public static string NParaS = "", NParaN = "", NParaD = "";
        public static string AppNParaS = "", AppNParaN = "", AppNParaD = "";
        public static string NC_ParaS = "", NC_ParaN = "", NC_ParaD = "";
        /// <summary>
        /// Parameter arrays stay null until filled, unlike the strings, which start empty.
        /// </summary>
        public static string[] ParaS, ParaN, ParaD;
        public static string[] AppParaS, AppParaN, AppParaD;
        public static string[] ParaValS, ParaValN, ParaValD;
        public static string[] AppParaValS, AppParaValN, AppParaValD;
        public static int NPCountS, NPCountN;
        public static int AppNPCountS, AppNPCountN, AppNPCountD;
        public static int NC_CountS, NC_CountN, NC_CountD;
        public static string Parastr = "";
        #endregion

        #region Report state
        /// <summary>
        /// The only string here with a non-empty starting value.
        /// </summary>
        public static string ProductName = "1KEY";
        public static string User_ModuleName = "";
        public static string ProxyWSPath = "";
        public static bool UseWebService;
        public static bool IsInvestigator;
        public static bool DateRange;
        public static bool layoutLoaded;
        public static string RptCoName = "";
        public static string reporthead = "";
        public static string strUserName = "";
        public static string Fm = "";
        /// <summary>
        /// DateTime.Now is taken once, when the class is first initialized, not on each read.
        /// </summary>
        public static DateTime SchedularDate = DateTime.Now;
        #endregion
    }
}
