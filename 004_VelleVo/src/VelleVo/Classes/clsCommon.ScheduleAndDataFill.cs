/*
 * Loads schedule, user and report settings from the application database into shared static state,
 * then fills one DataSet with the data for each report level. getInfo first gets the sender from
 * getFromAddress. It then reads the task, the schedule owner and the scheduled report row, and
 * sets the mail fields, the output folder and the report format on clsCommonReportFun and
 * clsConstants. FillingDataInDataSetOLEDBODBC walks the rptlevel rows of dsRpt, which must already
 * be filled along with QueryMaster and DataServer. For each level it opens the matching server,
 * runs the level's query into a table named after the level id, or reads saved XML when the layout
 * is not the default one, and then links the tables through CreateRelation. Most methods here read
 * or write tables of the shared datasets on clsCommonReportFun, so a later call sees what an
 * earlier call left there.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.IO;
using System.Data;
using System.Windows.Forms;
using System.Data.OleDb;
using VelleVo.Classes;
using System.Data.Odbc;
using System.Data.SqlClient;
using System.Data.OracleClient;
using Microsoft.VisualBasic;
using System.Runtime.InteropServices;

using System.CodeDom.Compiler;
using System.CodeDom;
using Microsoft.CSharp;
using MySql.Data.MySqlClient;
using DevExpress.XtraEditors;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Views.Grid;
using DevExpress.XtraGrid.Columns;
using VelleVo.ProxyExecutionServiceRef;

namespace VelleVo.Classes
{
  public static partial class clsCommon
    {

        /// <summary>
        /// Doubles each single quote so a value can sit inside a quoted SQL literal; for example
        /// it's becomes it''s. A null input stays null.
        /// </summary>
        private static string QuoteSqlText(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Sets the current report and schedule ids, then fills the mail and output settings for
        /// that schedule. The later mail settings are set only when a sender was found, a task row
        /// exists and its SendTo is not null. If any of these is missing, fields from an earlier
        /// call keep their old values.
        /// </summary>
        public static void getInfo(string userName, int scheduleId, string rptId, OleDbConnection mCn)
        {
            clsConstants.RptId = rptId;
            clsConstants.ScheduleID = scheduleId;

            // The sender from the login user is only a first value. It is replaced below by the
            // schedule owner's EmailID when that user row exists.
            clsCommonReportFun.frommailid = getFromAddress(userName, mCn);
            if (string.IsNullOrEmpty(clsCommonReportFun.frommailid))
            {
                // An empty sender means getFromAddress found no usable user row, or that a report
                // type is set. In that case nothing else on the schedule is loaded.
                return;
            }
            else
            {
                // Drops the TaskMaster table left by an earlier call before refilling it, so the
                // rows read below belong to this schedule.
                if (clsCommonReportFun.dsRpt.Tables.Contains("TaskMaster"))
                {
                    clsCommonReportFun.dsRpt.Tables.Remove("TaskMaster");
                }
                // Joins the task, the scheduled report and the schedule on the schedule id. The
                // owner's user id and the schedule's previous-run and created times then come back
                // in one row.
                string qry = @" Select Task_Master.* , SchReport_Master.UserID as SchUserID, Schedule_Master.Previous_run_date as Schedule_Previous, Schedule_Master.CreatedDateTime as Schedule_Created  from Task_Master ,SchReport_Master,Schedule_Master where Task_Master.scheduleid = " + clsConstants.ScheduleID + @" and Task_Master.scheduleid = SchReport_Master.schedule_id  and Task_Master.scheduleid = Schedule_Master.Schedule_Id ";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, mCn.ConnectionString, "TaskMaster");

                // Only the first task row is used in everything that follows.
                if(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows.Count > 0)
                {
                    // Looks up the user who owns the schedule through the SchUserID alias from the
                    // join above.
                    qry = "Select * from UserMaster  where UserID = " + clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["SchUserID"];
                    clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, mCn.ConnectionString, "TaskUser");
                    if (clsCommonReportFun.dsRpt.Tables["TaskUser"].Rows.Count > 0)
                    {
                        clsCommonReportFun.frommailid = System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["TaskUser"].Rows[0]["EmailID"]);
                    }

                    // A task with no recipient stops here. Subject, message, copies and folder are
                    // then left untouched.
                    if (Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["SendTo"]) == false)
                    {
                        clsCommonReportFun.tomailid = System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["SendTo"]);

                        if (Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["Subject"]))
                        {
                            // A null subject falls back to a fixed default text.
                            clsCommonReportFun.subject = "1KEYReporting";
                        }
                        else
                        {

                            clsCommonReportFun.subject = System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["Subject"]);
                        }
                        clsCommonReportFun.mailmessage = System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["Msg"]);

                        if (!(Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["CC"])))
                        {
                            clsCommonReportFun.CC = System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["CC"]);
                        }

                        if (!(Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["BCC"])))
                        {
                            clsCommonReportFun.BCC = System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["BCC"]);
                        }

                        // The folder name begins with the schedule and report ids. For schedule 7
                        // and report R1 that gives Scheduler_7_R1, and a timestamp text is then
                        // appended with no separator.
                        clsCommonReportFun.str_onlyFolderName = "Scheduler_" + clsConstants.ScheduleID + "_" + clsConstants.RptId;


                        // Uses the previous run time when there is one, else the schedule's
                        // creation time. When both are null the name keeps only the ids.
                        if (!Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["Schedule_Previous"]))
                        {
                            clsCommonReportFun.str_onlyFolderName = clsCommonReportFun.str_onlyFolderName + System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["Schedule_Previous"]);
                        }
                        else
                        {
                            if (!Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["Schedule_Created"]))
                            {
                                clsCommonReportFun.str_onlyFolderName = clsCommonReportFun.str_onlyFolderName + System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["TaskMaster"].Rows[0]["Schedule_Created"]);
                            }
                        }


                        // Colons become underscores here and slashes become underscores in the
                        // next step, so a timestamp text can be used as a single folder name.
                        clsCommonReportFun.str_onlyFolderName = clsCommonReportFun.str_onlyFolderName.Replace(":", "_");

                        // The output folder always sits directly under the application's startup
                        // directory.
                        clsCommonReportFun.FolderName_WithPath = @Application.StartupPath +@"\"+ clsCommonReportFun.str_onlyFolderName.Replace("/","_");

                        // Creates the folder only when it is missing, so reruns of the same
                        // schedule and time reuse the same folder.
                        if (!(Directory.Exists(@clsCommonReportFun.FolderName_WithPath)))
                        {
                            Directory.CreateDirectory(@clsCommonReportFun.FolderName_WithPath);
                        }


                        // Reads the schedule's row for this particular report. The report id is
                        // quoted, while the schedule id is numeric.
                        string qr = "Select * from SchReport_Master where Reports = '" + QuoteSqlText(clsConstants.RptId) + "' And Schedule_Id = " + clsConstants.ScheduleID;
                        clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qr, mCn.ConnectionString, "SchReport_Master");
                        // The stored report format becomes the application-wide email type for the
                        // send that follows.
                        clsConstants.AppEmailTyp = System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["SchReport_Master"].Rows[0]["Report_Format"]);
                       
                        clsCommonReportFun.R_Parameter = System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["SchReport_Master"].Rows[0]["RParameter"]);
                        // The recipient list is copied into a second field that other code reads.
                        clsCommonReportFun.str_SendTo = clsCommonReportFun.tomailid;
                    }


                }
            }

        }

        /// <summary>
        /// Returns the email address of the named user, or an empty string when none should or can
        /// be used. The user lookup runs only when the app is not imported and no report type is
        /// set.
        /// </summary>
        public static string getFromAddress(string userName, OleDbConnection mCn)
        {
            string strSql = "";

            if (clsConstants.AppIsImported == false && string.IsNullOrEmpty(clsConstants.AppRptType))
            {
                strSql = "Select * from UserMaster where UserName = '" + QuoteSqlText(userName) + "'";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, strSql, mCn.ConnectionString, "UserEmail");
            }
         
            // With a report type set, the sender is always empty, whatever the lookup state.
            if (!string.IsNullOrEmpty(clsConstants.AppRptType))
            {
                return "";
            }


            // When the app is imported, no query runs above. A UserEmail table left in dsRpt by an
            // earlier call is then what gets read here.
            if (!clsCommonReportFun.dsRpt.Tables.Contains("UserEmail") || !(clsCommonReportFun.dsRpt.Tables["UserEmail"].Rows.Count > 0))
            {
                return "";
            }

            else
            {
                if (Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["UserEmail"].Rows[0]["EmailID"]))
                {
                    // A user row with a null EmailID still yields a sender: a fixed fallback
                    // address.
                    return "admin@reporting.example";
                }
                else
                {
                    return System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["UserEmail"].Rows[0]["EmailID"]);
                }
            }
        }

        /// <summary>
        /// Finds the numeric id of a user by name, stores it on clsCommonReportFun.UserID and
        /// returns it. A null UserID in the row gives 0.
        /// </summary>
        public static int getUserIDFromUserName(string UserName)
        {
            string str = null;
            int UserID = 0;
            DataSet dschk = new DataSet();

            str = "Select * From  UserMaster Where userName = " + "'" + QuoteSqlText(UserName) + "'";
            // Fills dsUser from the main application connection string, not from a passed
            // connection.
            clsData.GetDataSet("OLEDB", clsCommonReportFun.dsUser, str, clsConstants.CON1KEY, "userName");

            // Reads the first table of dsUser by position and its first row, so a matching user
            // row is expected to exist.
            if (!(Information.IsDBNull(clsCommonReportFun.dsUser.Tables[0].Rows[0]["UserID"])))
            {
                UserID = System.Convert.ToInt32(clsCommonReportFun.dsUser.Tables[0].Rows[0]["UserID"]);
            }
            clsCommonReportFun.UserID = UserID;
            return UserID;
        }

        /// <summary>
        /// Loads the saved layouts of a report for one domain and one user into dsLay's RptLayouts
        /// table. The returned DataSet is always a new, empty one, so callers must read dsLay.
        /// </summary>
        public static DataSet setLayoutParameters(int LayoutId, string RptID, string DomainID, int UserID, OleDbConnection con)
        {
            DataSet DR = new DataSet();
            // Layout id 0 clears the loaded flag and so forces a reload. Any other id reloads only
            // if nothing has been loaded yet.
            if (LayoutId == 0)
            {
                clsConstants.layoutLoaded = false;
            }
            if (clsConstants.layoutLoaded == false)
            {
                string SQL = "";

                // DomainID is placed into the SQL unquoted, so it must be numeric text. Layout 0
                // is left out of the result.
                SQL = "Select * From RptLayouts  WHERE rptid='" + QuoteSqlText(RptID) + "' and DomainID=" + DomainID + " and LayoutID <> 0 and UserID = " + UserID;

                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsLay, SQL, con.ConnectionString, "RptLayouts");

                clsConstants.layoutLoaded = true;
            }
            return DR;
        }
        /// <summary>
        /// Returns the schema rows for the tables of an open OLE DB connection.
        /// </summary>
        public static DataTable GetTables(OleDbConnection conn)
        {
             // The four restrictions are catalog, schema, table name and table type. Only the type
             // is fixed, to TABLE, so views and system tables are left out.
             DataTable dt = conn.GetOleDbSchemaTable(OleDbSchemaGuid.Tables,
                  new object[] { null, null, null, "TABLE" });
             return dt;
        }
        /// <summary>
        /// Swaps the first two parts of a date text and always joins them with slashes. For example
        /// 12/25/2023 or 12-25-2023 gives 25/12/2023.
        /// </summary>
        public static string ConvertDateFmt(string sdate)
        {
                string day = "", month = "", year = "", return_date = "";

                // Strings.InStr positions are 1-based and 0 means not found. That is why the
                // Substring calls below subtract one from them.
                if (Strings.InStr(1, sdate, "/") > 0)
                {
                    short P1 = (short)Strings.InStr(1, sdate, "/");
                    if (P1 > 0)
                    {
                        // With 12/25/2023, P1 is 3 and the month is the first two characters, 12.
                        month = sdate.Substring(0, P1 - 1);
                    }
                    // The second search starts just after the first separator. With 12/25/2023 it
                    // gives p2 = 6, so the day is Substring(3, 2), which is 25, and the year is
                    // everything after position 6.
                    short p2 = (short)Strings.InStr(P1 + 1, sdate, "/");
                    if (p2 > 0)
                    {
                        day = sdate.Substring(P1, p2 - P1 - 1);
                    }
                    year = sdate.Substring(p2, sdate.Length - p2);
                    return_date = day + "/" + month + "/" + year;
                }
                else
                {
                    // With no slash, a dash is tried. If there is no dash either, both positions
                    // are 0, month and day stay empty, the year is the whole text, and the result
                    // is two slashes followed by the input.
                    short P1 = (short)Strings.InStr(1, sdate, "-");
                    if (P1 > 0)
                    {
                        month = sdate.Substring(0, P1 - 1);
                    }
                    short p2 = (short)Strings.InStr(P1 + 1, sdate, "-");
                    if (p2 > 0)
                    {
                        day = sdate.Substring(P1, p2 - P1 - 1);
                    }
                    year = sdate.Substring(p2, sdate.Length - p2);
                    return_date = day + "/" + month + "/" + year;

                }
                return return_date;
        }
      
        /// <summary>
        /// Builds one DataSet holding a table for each report level, named by the level's
        /// RptLevelId, and then relates the tables. With the default layout, each level's query
        /// runs against the server it names. Otherwise the data comes from an XML file next to the
        /// application file. The sCommand and dsrpt parameters are not read.
        /// </summary>
        public static DataSet FillingDataInDataSetOLEDBODBC(string sCommand, DataSet dsrpt, bool isDefaultLayout)
        {
            DataSet dschk = new DataSet();
            DataRow[] selectQuery = null;
            DataRow[] selectServer = null;

            // One slot per report level for each connection kind. Only the slot of the kind a
            // level uses gets a connection.
            OleDbConnection[] OleDBCon1 = new OleDbConnection[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            OdbcConnection[] OdbcCon1 = new OdbcConnection[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            SqlConnection[] SqlCon = new SqlConnection[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];

            string[] QueryArray = new string[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            // strid is a shared field, so level ids from this run stay visible to other code after
            // the method returns.
            strid = new string[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];

            string Commandquery = "";
            string CaitTableName = "";
            short I = 0;


            for (I = 0; I <= clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count - 1; I++)
            {
                // A DBNull id is not null here, and Convert.ToString turns it into an empty
                // string, so that level's table name becomes empty.
                if (!(clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows[I]["RptLevelId"] == null))
                {
                    strid[I] = System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows[I]["RptLevelId"]);
                }

                if (isDefaultLayout == true)
                {
                    if (!(clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows[I]["QueryID"] == null))
                    {


                        // Finds the level's query by id. The id is placed into a DataTable.Select
                        // filter, so it must be numeric.
                        selectQuery = clsCommonReportFun.dsRpt.Tables["QueryMaster"].Select("QueryId=" + System.Convert.ToString(clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows[I]["QueryID"]));

                        if (!(selectQuery.Length == 0))
                        {


                            selectServer = clsCommonReportFun.dsRpt.Tables["DataServer"].Select("ServerID = " + System.Convert.ToString(selectQuery[0]["ServerID"]));

                            if (!(selectServer.Length == 0))
                            {

                                string connectionString = null;
                                // In investigator mode, a server with one fixed name keeps a null
                                // connection string. The open and fill steps for that level then
                                // receive null.
                                if (!(clsConstants.IsInvestigator == true && selectServer[0]["ServerName"].ToString().Trim().ToLower() == "cait server"))
                                {
                                    // Connection strings are stored encoded and decoded by
                                    // clsData.DecConnStr before use.
                                    connectionString = System.Convert.ToString(selectServer[0]["ServerConnStr"]);
                                    connectionString = clsData.DecConnStr(connectionString);
                                }


                                // ConnectionType 0 or 18 uses OLE DB, 20 uses SqlClient and 1 uses
                                // ODBC. Types 3 and 6 get no connection here and are handled
                                // further down.
                                if (System.Convert.ToInt32(selectServer[0]["ConnectionType"]) == 0 || System.Convert.ToInt32(selectServer[0]["ConnectionType"]) == 18)
                                {
                                    OleDBCon1[I] = new OleDbConnection();
                                    OleDBCon1[I].ConnectionString = connectionString;
                                    try
                                    {
                                        OleDBCon1[I].Open();
                                    }
                                    catch (Exception ex)
                                    {
                                        // Connection errors are shown in a message box only when
                                        // ScheduleID converts to an empty string; otherwise they
                                        // are not reported.
                                        if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                                        {
                                            MessageBox.Show("Connection Failed for " + System.Convert.ToString(selectServer[0]["ServerName"]), "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                        }
                                    }


                                }
                                else if (System.Convert.ToInt32(selectServer[0]["ConnectionType"]) == 20)
                                {
                                    SqlCon[I] = new SqlConnection();

                                    SqlCon[I].ConnectionString = connectionString;

                                    try
                                    {

                                        SqlCon[I].Open();
                                        // The SQL Server connection is also published through
                                        // clsConstants.Sqlcon, and that same object is closed
                                        // after the fill below.
                                        clsConstants.Sqlcon = SqlCon[I];
                                    }
                                    catch (Exception ex)
                                    {
                                        // Unlike the other kinds, a SQL Server connection failure
                                        // always shows a message box.
                                        MessageBox.Show("Connection Failed for " + System.Convert.ToString(selectServer[0]["ServerName"]), "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                    }
                                }
                                else if (System.Convert.ToByte(selectServer[0]["ConnectionType"]) == 1)
                                {
                                    OdbcCon1[I] = new OdbcConnection();
                                    OdbcCon1[I].ConnectionString = connectionString;

                                    try
                                    {

                                        OdbcCon1[I].Open();
                                    }
                                    catch (Exception ex)
                                    {
                                        if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                                        {
                                            MessageBox.Show("Connection Failed for " + System.Convert.ToString(selectServer[0]["ServerName"]), "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Error);

                                        }
                                    }
                                }

                                if (!(selectQuery[0]["query"] == null))
                                {
                                    // SAPTblNm is read into CaitTableName, but nothing below uses
                                    // it.
                                    Commandquery = Convert.ToString(selectQuery[0]["query"]).Trim();
                                    CaitTableName = Convert.ToString(selectQuery[0]["SAPTblNm"]).Trim();

                                    // The trimmed query is rewritten by FormatQuery according to
                                    // its QueryType. The result is the text that is run and that
                                    // is kept in LevelQueryArray.
                                    Commandquery = FormatQuery(Commandquery, Convert.ToInt32(selectQuery[0]["QueryType"]), 0);

                                    QueryArray[I] = Commandquery;

                                }

                                if (Convert.ToInt32(selectServer[0]["ConnectionType"]) == 0 || Convert.ToInt32(selectServer[0]["ConnectionType"]) == 18)
                                {
                                    try
                                    {
                                        // Oracle-client queries open their own OracleConnection
                                        // from OraConStr and run the stored Query column, not the
                                        // text formatted by FormatQuery.
                                        if (Convert.ToBoolean(selectQuery[0]["IsOraClient"]))
                                        {
                                            using (OracleConnection cn = new OracleConnection(OraConStr(connectionString)))
                                            {
                                                cn.Open();
                                                clsCommon.ExecureOraCursor(cn, Convert.ToString(selectQuery[0]["Query"]), dschk, Convert.ToString(strid[I]), 0, 0);
                                            }
                                        }
                                        else
                                        {
                                            // Only the first level is paged. When minRecord or
                                            // maxRecord is nonzero, that range is passed on, and
                                            // the other levels always get all rows.
                                            if (I == 0)
                                            {
                                                if (minRecord == 0 && maxRecord == 0)
                                                {
                                                    clsData.GetDataSet("OLEDB", dschk, Commandquery, connectionString, Convert.ToString(strid[I]));
                                                }
                                                else
                                                {
                                                    clsData.GetDataSet("OLEDB", dschk, Commandquery, connectionString, Convert.ToString(strid[I]), minRecord, maxRecord);
                                                }
                                            }
                                            else
                                            {
                                                clsData.GetDataSet("OLEDB", dschk, Commandquery, connectionString, Convert.ToString(strid[I]));
                                            }
                                        }
                                    }
                                    catch (Exception ex)
                                    {
                                        if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                                        {
                                            MessageBox.Show("Cannot Execute Query : " + ex.Message, "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                        }
                                        else
                                        {
                                            // In scheduled runs a query failure is written through
                                            // UpdateScheduleStatus instead of a message box.
                                            UpdateScheduleStatus(ex.Message, false);
                                        }
                                    }
                                    // The fill received only the connection string, so the
                                    // connection opened above only served as a reachability check
                                    // and is closed here.
                                    OleDBCon1[I].Close();

                                }
                                else if (Convert.ToInt32(selectServer[0]["ConnectionType"]) == 20)
                                {
                                    try
                                    {
                                        if (I == 0)
                                        {
                                            if (minRecord == 0 && maxRecord == 0)
                                            {
                                                clsData.GetDataSet("SQL", dschk, Commandquery, connectionString, Convert.ToString(strid[I]));
                                            }
                                            else
                                            {
                                                clsData.GetDataSet("SQL", dschk, Commandquery, connectionString, Convert.ToString(strid[I]), minRecord, maxRecord);
                                            }
                                        }
                                        else
                                        {
                                            clsData.GetDataSet("SQL", dschk, Commandquery, connectionString, Convert.ToString(strid[I]));
                                        }
                                    }
                                    catch (Exception ex)
                                    {
                                        MessageBox.Show("Cannot Execute Query : " + ex.Message, "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                    }

                                    SqlCon[I].Close();
                                }
                                else if (Convert.ToInt32(selectServer[0]["ConnectionType"]) == 3)
                                {
                                    if (clsConstants.UseWebService)
                                    {
                                        #region "Proxy Server type "

                                        ProxyExecutionServices c = new ProxyExecutionServices();
                                        c.Url = clsConstants.ProxyWSPath;


                                        DataSet dsPara = new DataSet();
                                        // Reads the parameters tied to this query, with their
                                        // names and types, from the main application database.
                                        clsData.GetDataSet("OLEDB", dsPara, "Select pqm.*, pm.paramname, pm.paramtype from  para_query_master pqm, para_master pm where pqm.queryid = " + Convert.ToString(selectQuery[0]["QueryId"]) + " AND pqm.parameterid = pm.parameterid", clsConstants.CON1KEY, "ParaQueryMaster");

                                        object[] newArgs = null;


                                        Build_Args(newArgs, dsPara);
                                        DataTable DtTestData = new DataTable("TestData");
                                        // The web service path passes the parameter table itself.
                                        // The local path below passes the argument array filled by
                                        // Build_Args.
                                        DtTestData = c.ExecuteCode(dsPara.Tables["ParaQueryMaster"], "C#", Commandquery, connectionString, 5, "");
                                        DtTestData.TableName = "TestData";
                                        if (dschk.Tables.Contains("TestData"))
                                        {
                                            dschk.Tables.Remove("TestData");
                                        }
                                        dschk.Tables.Add(DtTestData);
                                        c = null;

                                        #endregion
                                    }
                                    else
                                    {
                                        DataSet dsPara = new DataSet();
                                        clsData.GetDataSet("OLEDB", dsPara, "Select pqm.*, pm.paramname, pm.paramtype from  para_query_master pqm, para_master pm where pqm.queryid = " + Convert.ToString(selectQuery[0]["QueryId"]) + " AND pqm.parameterid = pm.parameterid", clsConstants.CON1KEY, "ParaQueryMaster");

                                        object[] newArgs = null;

                                        Build_Args(ref newArgs, dsPara);
                                        DataTable DtTestData = new DataTable("TestData");
                                        DtTestData = ExecuteCode(newArgs, "C#", Commandquery, connectionString, 5, "");
                                        DtTestData.TableName = "TestData";
                                        if (dschk.Tables.Contains("TestData"))
                                        {
                                            dschk.Tables.Remove("TestData");
                                        }
                                        dschk.Tables.Add(DtTestData);
                                    }
                                }
                                else if (Convert.ToByte(selectServer[0]["ConnectionType"]) == 6)
                                {
                                    try
                                    {
                                        // The MySQL adapter opens and closes the connection itself
                                        // during Fill. A command timeout of 0 means no time limit.
                                        MySqlConnection myCon = new MySqlConnection(connectionString);
                                        MySqlCommand myCmd = new MySqlCommand(Commandquery, myCon);
                                        myCmd.CommandTimeout = 0;
                                        MySqlDataAdapter adp = new MySqlDataAdapter(myCmd);
                                        // An empty level id, for example one coming from a DBNull,
                                        // falls back to the table name 000001.
                                        if (string.IsNullOrEmpty(Convert.ToString(strid[I])))
                                        {
                                            adp.Fill(dschk, "000001");
                                        }
                                        else
                                        {
                                            adp.Fill(dschk, Convert.ToString(strid[I]));
                                        }
                                    }
                                    catch (Exception ex)
                                    {
                                         if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                                         {
                                             MessageBox.Show(ex.Message, "MySql Error", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                         }
                                         else
                                         {
                                             UpdateScheduleStatus(ex.Message, false);
                                         }
                                        // A MySQL failure stops the level loop. Relations are
                                        // still built afterwards over the tables filled so far.
                                        break;
                                    }
                                }
                                else
                                {
                                    try
                                    {
                                        // Any other connection type is filled through the ODBC
                                        // connection slot for this level.
                                        new OdbcDataAdapter(Commandquery, OdbcCon1[I]).Fill(dschk, Convert.ToString(strid[I]));
                                    }
                                    catch (Exception ex)
                                    {
                                        if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                                        {
                                            Interaction.MsgBox(ex.Message, MsgBoxStyle.OkOnly, null);
                                        }
                                        // An ODBC failure also ends the loop. In scheduled runs it
                                        // is not reported here.
                                        break;

                                    }
                                    OdbcCon1[I].Close();
                                }
                            }
                            else
                            {
                                if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                                {
                                    MessageBox.Show("Server is not present for this report", "Server Not Defined", MessageBoxButtons.OK, MessageBoxIcon.Error);
                                }
                                else
                                {
                                    // A missing server only reports and moves on to the next
                                    // level, unlike a missing query, which ends the loop.
                                    UpdateScheduleStatus("Server is not present for this report", false);
                                }
                            }
                        }
                        else
                        {
                            if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                            {
                                MessageBox.Show("Query is not present for this report", "Query Not Defined", MessageBoxButtons.OK, MessageBoxIcon.Error);

                            }
                            else
                            {
                                UpdateScheduleStatus("Query is not present for this report", false);
                            }
                            break;
                        }
                    }
                }
                else
                {
                    // For a non-default layout, all levels come from one XML file, which is read
                    // only on the first pass.
                    if (I == 0)
                    {
                        string sFile = "";
                        string[] sFileArray = null;
                        sFile = clsConstants.AppFileName;
                        // Rebuilds the application file name without its last extension. For
                        // example Sales.Q1.rpt becomes Sales.Q1.
                        sFileArray = Strings.Split(sFile, ".", -1, CompareMethod.Binary);
                        sFile = "";
                        for (short K = 0; K <= sFileArray.Length - 2; K++)
                        {
                            if (K == sFileArray.Length - 2)
                            {
                                sFile = sFile + sFileArray[K];
                            }
                            else
                            {
                                sFile = sFile + sFileArray[K] + ".";
                            }
                        }

                        if (!(clsConstants.AppIsImported))
                        {
                            // A non-imported app reads a .MLD file. An imported one appends
                            // data.xml with no dot, giving Sales.Q1data.xml.
                            sFile = sFile + ".MLD";
                        }
                        else
                        {
                            sFile = sFile + "data.xml";
                        }

                        if (File.Exists(Convert.ToString(sFile.Trim())))
                        {
                            dschk.ReadXml(Convert.ToString(sFile.Trim()));
                            
                        }
                        else
                        {
                            if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                            {
                                MessageBox.Show("XML Data Not Found...! No Data to Display..!", "1KEYHPC", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            }
                            // With no data file the loop ends, and CreateRelation then runs on an
                            // empty DataSet.
                            break;
                        }


                    }

                    else if (I == (clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows.Count - 1))
                    {
                        return dschk;
                    }
                }

            }

        // Keeps the formatted query of each level for other code. Levels that were skipped or had
        // no query keep a null entry.
        LevelQueryArray = QueryArray;

        // Tables are related only after every level has been filled, because CreateRelation works
        // on the whole DataSet.
        dschk = CreateRelation(dschk);
        return dschk;

    }
    }
}
