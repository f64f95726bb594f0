/*
 * Fills a DataSet with the rows of a report's levels. Each level's query is looked up in the
 * shared QueryMaster table and its server in DataServer, then run through the client that matches
 * the server's ConnectionType: OleDb for 0 or 18 (or Oracle when IsOraClient is set), SqlClient
 * for 20, a code executor for 3, MySQL for 6, and ODBC for anything else. The drill-through
 * variant loads only the first level and runs its query through FormatQuery; the default-query
 * variant loops over every level with caller-supplied queries and finishes with CreateRelation. In
 * imported mode both read the DataSet from an XML file whose path is derived from a file name in
 * clsConstants. Failures go to UpdateScheduleStatus when a ScheduleID is set, or to message boxes
 * otherwise; UpdateScheduleStatus records a run's outcome in SchedulerStatus and
 * Schedule_temp_table.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Data.Odbc;
using System.Data.SqlClient;
using DevExpress.XtraPivotGrid;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Web;
using System.IO;
using System.CodeDom.Compiler;
using Microsoft.VisualBasic;
using System.Net.Mail;
using System.Web.Services.Protocols;
using System.Linq;
using DevExpress.XtraEditors.Repository;
using DevExpress.XtraEditors;
using System.Data.OracleClient;
using MySql.Data.MySqlClient;

using DevExpress.Utils;
using DevExpress.XtraSplashScreen;
using VelleVo.ProxyExecutionServiceRef;

namespace VelleVo.Classes
{
    public static partial class clsCommon
    {
        //Filling the Data Sets
        public static DataSet FillingDataInDataSetOLEDBODBC_ForDrillThrough(string sCommand, DataSet dsrpt, bool isDefaultLayout)
        {
            // Loads the first report level only: levelIndex stays 0 throughout, so at most slot 0
            // of each per-level array is filled. Most failures are caught and reported rather than
            // rethrown, so callers can get back an empty DataSet. The MySQL and remote branches
            // have no try block, so their errors reach the caller.
            DataSet GetDataTable = new DataSet();
            DataRow[] CurrentLevelRows = null;
            DataRow[] CurrentServerRows = null;
            // There is one slot per report level for each client kind. A slot is created only for
            // the client that the level's server needs; the others stay null.
            OleDbConnection[] strDBApp = new OleDbConnection[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            OdbcConnection[] strODBCApp = new OdbcConnection[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            SqlConnection[] strSQLAPP = new SqlConnection[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            string[] levelqueryWF = new string[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            // strid is a shared static field. It is replaced on every call and stays visible to
            // the rest of clsCommon after this method returns.
            strid = new string[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            short levelIndex = 0;
            string QueryForMaster = "";
            string orgQry = "";
            // The DBNull test reads the passed dsrpt, while the id itself comes from the shared
            // clsCommonReportFun.dsRpt, so both are expected to describe the same report. A DBNull
            // id leaves the slot null, and the MySQL and ODBC branches then use "000001" as the
            // table name.
            if (!(dsrpt.Tables["RptLevel"].Rows[levelIndex]["RptLevelId"] is DBNull))
            {
                strid[levelIndex] = Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[levelIndex]["RptLevelId"]);
            }
            // Live-query path. When AppIsImported is set, the data is read from an XML file in the
            // else branch instead.
            if (!(clsConstants.AppIsImported))
            {
                // A DBNull QueryID skips all loading and shows no message, so an empty DataSet is
                // returned.
                if (!(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[levelIndex]["QueryID"] is DBNull))
                {
                    // The QueryID is concatenated into the Select filter expression, so it must be
                    // a value the filter can parse. Only the first matching row is used.
                    CurrentLevelRows = clsCommonReportFun.dsRpt.Tables["QueryMaster"].Select("QueryID=" + clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[levelIndex]["QueryID"]);
                    if (!(CurrentLevelRows.Length == 0))
                    {
                        // Resolves the server that owns the level's query. Again only the first
                        // match counts, and its ConnectionType decides every later step.
                        CurrentServerRows = clsCommonReportFun.dsRpt.Tables["DataServer"].Select("ServerID = " + CurrentLevelRows[0]["ServerID"]);
                        if (!(CurrentServerRows.Length == 0))
                        {
                            string strConn = Convert.ToString(CurrentServerRows[0]["ServerConnStr"]);
                            // ServerConnStr is stored encoded and must pass through DecConnStr
                            // before any client can use it. The decoded string is also what the
                            // remote branch hands to the executor.
                            strConn = clsData.DecConnStr(strConn);
                            // The same ConnectionType tests are repeated further down to choose
                            // how the query runs, so the connection opened here and the execution
                            // branch below must stay in step if a type is added.
                            if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 0 | Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 18)
                            {
                                strDBApp[levelIndex] = new OleDbConnection();
                                strDBApp[levelIndex].ConnectionString = strConn;
                                // A failed open does not stop the method: the error is reported
                                // and control still continues to the query step below.
                                try
                                {
                                    strDBApp[levelIndex].Open();
                                }
                                catch (Exception ex)
                                {
                                    // With a ScheduleID set, no dialog is shown and the message
                                    // goes to UpdateScheduleStatus with status false. Without one,
                                    // dlg is closed and a message box names the server.
                                    if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)) == false)
                                    {
                                        UpdateScheduleStatus(ex.Message, false);
                                    }
                                    else
                                    {
                                        dlg.Close();
                                        MessageBox.Show("Connection Failed for " + CurrentServerRows[0]["ServerName"]);
                                    }
                                }
                            }
                            else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 20)
                            {
                                strSQLAPP[levelIndex] = new SqlConnection();
                                strSQLAPP[levelIndex].ConnectionString = strConn;
                                try
                                {
                                    strSQLAPP[levelIndex].Open();
                                    // clsConstants.Sqlcon is pointed at this connection. The
                                    // connection is closed again after the query runs, so Sqlcon
                                    // refers to a closed connection once this method returns.
                                    clsConstants.Sqlcon = strSQLAPP[levelIndex];
                                }
                                catch (Exception ex)
                                {
                                    // Unlike the OleDb and ODBC branches, a SQL Server open
                                    // failure always raises a message box, even for scheduled
                                    // runs.
                                    MessageBox.Show("Connection Failed for " + Convert.ToString(CurrentServerRows[0]["ServerName"]), "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                                }
                            }
                            else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 1)
                            {
                                strODBCApp[levelIndex] = new OdbcConnection();
                                strODBCApp[levelIndex].ConnectionString = strConn;
                                try
                                {
                                    strODBCApp[levelIndex].Open();
                                }
                                catch (Exception ex)
                                {
                                    if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)) == false)
                                    {
                                        UpdateScheduleStatus(ex.Message, false);
                                    }
                                    else
                                    {
                                        dlg.Close();
                                        MessageBox.Show("Connection Failed for " + CurrentServerRows[0]["ServerName"]);
                                    }
                                }
                            }

                            // The stored query is taken only when it is not DBNull. Otherwise
                            // QueryForMaster keeps its empty initial value and levelqueryWF[0]
                            // stays null.
                            if (!(CurrentLevelRows[0]["Query"] is DBNull))
                            {
                                QueryForMaster = Convert.ToString(CurrentLevelRows[0]["Query"]);
                                orgQry = Convert.ToString(CurrentLevelRows[0]["SAPTblNm"]);
                                // FormatQuery rewrites the stored text according to the level's
                                // QueryType. The formatted result, not the raw column, is what the
                                // OleDb, SQL, MySQL, ODBC and remote branches execute and what
                                // LevelQueryArray exposes.
                                QueryForMaster = FormatQuery(QueryForMaster, Convert.ToInt32(CurrentLevelRows[0]["QueryType"]), 0);
                                levelqueryWF[levelIndex] = QueryForMaster;
                            }
                            if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 0 | Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 18)
                            {
                                try
                                {
                                    // Oracle-client levels reuse the OleDb connection string
                                    // converted by OraConStr, and they run the raw Query column
                                    // rather than the formatted QueryForMaster. A DBNull
                                    // IsOraClient makes Convert.ToBoolean throw, which lands in
                                    // the catch below as a query failure.
                                    if (Convert.ToBoolean(CurrentLevelRows[0]["IsOraClient"]) == true)
                                    {
                                        OracleConnection ora = new OracleConnection(OraConStr(strDBApp[levelIndex].ConnectionString));
                                        ora.Open();
                                        ExecureOraCursor(ora, Convert.ToString(CurrentLevelRows[0]["Query"]), GetDataTable, strid[levelIndex], minRecord, maxRecord);
                                    }
                                    else
                                    {
                                        // Non-Oracle OleDb levels pass the open connection, the
                                        // level id and the shared minRecord and maxRecord values
                                        // to OpenRecordsetEditable, at any level.
                                        clsData.OpenRecordsetEditable(GetDataTable, QueryForMaster, strDBApp[levelIndex], strid[levelIndex], minRecord, maxRecord);
                                    }
                                }
                                catch (Exception ex)
                                {
                                    if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)) == false)
                                    {
                                        UpdateScheduleStatus("Can Not Execute Query", false);
                                    }
                                    else
                                    {
                                        // For interactive runs, a query failure here only closes
                                        // dlg; no message is shown.
                                        dlg.Close();
                                    }
                                }
                                // Close sits outside the try, so it runs after both success and a
                                // caught failure. Closing an OleDbConnection that never opened
                                // does not throw.
                                strDBApp[levelIndex].Close();
                            }
                            else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 20)
                            {

                                try
                                {
                                    // Only the first level uses the minRecord/maxRecord window,
                                    // and only when at least one bound is non-zero. For example,
                                    // with both set to 0, the overload without a window is called.
                                    if (levelIndex == 0)
                                    {
                                        if (minRecord != 0 | maxRecord != 0)
                                        {
                                            //MinRecord & MaxRecord -> Defined to fetch particular record from the set
                                            clsData.GetDataSet("SQL", GetDataTable, QueryForMaster, strSQLAPP[levelIndex].ConnectionString.ToString(), Convert.ToString(strid[levelIndex]), minRecord, maxRecord);
                                        }
                                        else
                                        {
                                            //MinRecord and MaxRecord both are zero. Old code to be used for few forms and reports
                                            clsData.GetDataSet("SQL", GetDataTable, QueryForMaster, strSQLAPP[levelIndex].ConnectionString.ToString(), Convert.ToString(strid[levelIndex]));
                                        }
                                    }
                                    else
                                    {
                                        // GetDataSet is handed the connection string rather than
                                        // the open SqlConnection object.
                                        clsData.GetDataSet("SQL", GetDataTable, QueryForMaster, strSQLAPP[levelIndex].ConnectionString.ToString(), Convert.ToString(strid[levelIndex]));
                                    }
                                }
                                catch (Exception ex)
                                {
                                    // Shown as a dialog regardless of ScheduleID, with the
                                    // provider's error text appended.
                                    MessageBox.Show("Cannot Execute Query : " + ex.Message, "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                                }
                                strSQLAPP[levelIndex].Close();
                            }
                            else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 3)
                            {
                                //Remote Web Server
                                if (clsConstants.UseWebService == true)
                                {
                                    ProxyExecutionServices ProxyWebService = new ProxyExecutionServices();
                                    ProxyWebService.Url = clsConstants.ProxyWSPath;
                                    DataSet _paraConfigDSet = new DataSet();
                                    // Loads the parameter definitions for this query from the
                                    // application database (CON1KEY), joining para_query_master
                                    // with para_master, into a table named ParaQueryMaster. The
                                    // query id is concatenated into the SQL text.
                                    clsData.GetDataSet("OLEDB", _paraConfigDSet, "Select pqm.*, pm.paramname, pm.paramtype from  para_query_master pqm, para_master pm where pqm.queryid = " + Convert.ToString(CurrentLevelRows[0]["QueryId"]) + " AND pqm.parameterid = pm.parameterid", clsConstants.CON1KEY, "ParaQueryMaster");
                                    object[] _arg = null;
                                    // Here _arg is passed by value, so Build_Args cannot replace
                                    // the null array. The web service receives the ParaQueryMaster
                                    // table itself instead of _arg.
                                    Build_Args((_arg), _paraConfigDSet);
                                    DataTable _DataTable = new DataTable("TestData");
                                    // The service returns its own DataTable, which replaces the
                                    // empty one constructed on the line above. It is then renamed
                                    // TestData.
                                    _DataTable = ProxyWebService.ExecuteCode(_paraConfigDSet.Tables["ParaQueryMaster"], "C#", QueryForMaster, strConn, 5, "");
                                    _DataTable.TableName = "TestData";
                                    // DataSet.Tables.Add throws when a table of the same name
                                    // already exists, so an earlier TestData table is removed
                                    // first. As a result, the set holds at most one remote result.
                                    if ((GetDataTable.Tables.Contains("TestData")))
                                    {
                                        GetDataTable.Tables.Remove("TestData");
                                    }
                                    GetDataTable.Tables.Add(_DataTable);
                                    ProxyWebService = null;
                                }
                                else
                                {
                                    DataSet _paraConfigDSet = new DataSet();
                                    clsData.GetDataSet("OLEDB", _paraConfigDSet, "Select pqm.*, pm.paramname, pm.paramtype from  para_query_master pqm, para_master pm where pqm.queryid = " + Convert.ToString(CurrentLevelRows[0]["QueryId"]) + " AND pqm.parameterid = pm.parameterid", clsConstants.CON1KEY, "ParaQueryMaster");
                                    object[] _arg = null;
                                    // The local path passes _arg by ref, so Build_Args can fill it
                                    // from ParaQueryMaster before ExecuteCode runs with those
                                    // arguments. The returned table is renamed and swapped in the
                                    // same way as the web-service result.
                                    Build_Args(ref _arg, _paraConfigDSet);
                                    DataTable _DataTable = new DataTable("TestData");
                                    _DataTable = ExecuteCode(_arg, "C#", QueryForMaster, strConn, 5, "");
                                    _DataTable.TableName = "TestData";
                                    if ((GetDataTable.Tables.Contains("TestData")))
                                    {
                                        GetDataTable.Tables.Remove("TestData");
                                    }
                                    GetDataTable.Tables.Add(_DataTable);
                                }
                            }
                            else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 6)
                            {
                                // There is no explicit Open: a DataAdapter opens a closed
                                // connection for Fill and closes it again afterwards. With no try
                                // block here, MySQL errors propagate to the caller.
                                MySqlConnection _MySqlConnection = new MySql.Data.MySqlClient.MySqlConnection(strConn);
                                MySqlDataAdapter _MySqlDataAdapter = new MySqlDataAdapter(QueryForMaster, _MySqlConnection);
                                if (levelIndex == 0)
                                {
                                    if ((string.IsNullOrEmpty(strid[levelIndex])))
                                    {
                                        // Fill(DataSet, startRecord, maxRecords, srcTable) skips
                                        // minRecord rows and loads up to maxRecord rows, and a
                                        // maxRecord of 0 loads all remaining rows. For example,
                                        // minRecord 100 and maxRecord 50 yield rows 101 to 150 of
                                        // the result.
                                        _MySqlDataAdapter.Fill(GetDataTable, minRecord, maxRecord, "000001");
                                    }
                                    else
                                    {
                                        _MySqlDataAdapter.Fill(GetDataTable, minRecord, maxRecord, strid[levelIndex]);
                                    }
                                }
                                else
                                {
                                    if ((string.IsNullOrEmpty(strid[levelIndex])))
                                    {
                                        // Without a table name, Fill puts the rows in a table
                                        // named Table.
                                        _MySqlDataAdapter.Fill(GetDataTable);
                                    }
                                    else
                                    {
                                        _MySqlDataAdapter.Fill(GetDataTable, strid[levelIndex]);
                                    }
                                }
                            }
                            else
                            {
                                try
                                {
                                    // Every ConnectionType not matched above runs through ODBC
                                    // with the strODBCApp slot, which is created only for type 1.
                                    // The table is named by the level id, or "000001" when the id
                                    // is empty.
                                    OdbcDataAdapter _OdbcDataAdapter = new OdbcDataAdapter(QueryForMaster, strODBCApp[levelIndex]);
                                    _OdbcDataAdapter.Fill(GetDataTable, string.IsNullOrEmpty(strid[levelIndex]) ? "000001" : strid[levelIndex]);
                                }
                                catch (Exception ex)
                                {
                                    if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)) == false)
                                    {
                                        UpdateScheduleStatus("Can Not Execute Query", false);
                                    }
                                    else
                                    {
                                        dlg.Close();
                                    }
                                }
                                // Close follows the try, so it runs whether or not Fill failed.
                                strODBCApp[levelIndex].Close();
                            }
                        }
                        else
                        {
                            // Reached when the query's ServerID matches no DataServer row. No
                            // connection is attempted and the DataSet comes back empty.
                            if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                            {
                                MessageBox.Show("Server is not present for this report");
                            }
                            else
                            {
                                UpdateScheduleStatus("Server is not present for this report", false);
                            }
                        }
                    }
                    else
                    {
                        // Reached when the level's QueryID matches no QueryMaster row.
                        if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                        {
                            MessageBox.Show("Query is not present for this report");
                        }
                        else
                        {
                            UpdateScheduleStatus("Query is not present for this report", false);
                        }
                    }
                }
            }
            else
            {
                // Imported mode. With levelIndex fixed at 0, this reads the level data from the
                // XML file.
                if (levelIndex == 0)
                {
                    string strfilename = "";
                    string[] strtest = null;
                    strfilename = clsConstants.AppImportedData;
                    // Rebuilds the path without its last extension, then appends "MLD." and that
                    // extension. For example, "C:\r\sales.rep.xml" splits into "C:\r\sales", "rep"
                    // and "xml"; the loop joins the first two as "C:\r\sales.rep", and the result
                    // is "C:\r\sales.repMLD.xml". A path with no dot leaves the loop empty and
                    // gives "MLD." followed by the whole path.
                    strtest = Strings.Split(strfilename, ".", -1, CompareMethod.Binary);
                    strfilename = "";
                    int i = 0;
                    for (i = 0; i <= strtest.Length - 2; i++)
                    {
                        if (i == strtest.Length - 2)
                        {
                            strfilename = strfilename + strtest[i];
                        }
                        else
                        {
                            strfilename = strfilename + strtest[i] + ".";
                        }
                    }
                    strfilename = strfilename + "MLD." + strtest[strtest.Length - 1];
                    // ReadXml loads the file's tables into the empty DataSet. A missing file
                    // leaves the DataSet empty, and only runs without a ScheduleID get a message.
                    if (File.Exists(strfilename.Trim()))
                    {
                        GetDataTable.ReadXml(strfilename.Trim());
                    }
                    else
                    {
                        if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                        {
                            MessageBox.Show("XML Data Not Found...! No Data to Display..!", "1KEYHPC", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        }
                    }
                }
                else
                {
                    if (levelIndex == clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows.Count - 1)
                    {
                        LevelQueryArray = levelqueryWF;
                        return GetDataTable;
                    }
                }
            }

            // In the query path only slot 0 of levelqueryWF can be filled; in imported mode every
            // slot is null.
            LevelQueryArray = levelqueryWF;

            return GetDataTable;
        }

        public static DataSet FillingDataInDataSetOLEDBODBC_LoadDefaultQuery(string sCommand, DataSet dsrpt, bool isDefaultLayout, string[] UserLevelQry)
        {
            // Loads every report level in order. For each level it runs the caller's UserLevelQry
            // entry instead of the stored text, so UserLevelQry needs an entry for each level
            // whose query is found. No FormatQuery step is applied, and the result passes through
            // CreateRelation before it is returned.
            DataSet GetDataTable = new DataSet();
            DataRow[] CurrentLevelRows = null;
            DataRow[] CurrentServerRows = null;

            OleDbConnection[] strDBApp = new OleDbConnection[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            OdbcConnection[] strODBCApp = new OdbcConnection[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            SqlConnection[] strSQLAPP = new SqlConnection[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            string[] levelqueryWF = new string[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            strid = new string[clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count];
            short levelIndex = 0;
            string QueryForMaster = "";
            string orgQry = "";
            // Each iteration fills its own slot of the per-level arrays. A break from any branch
            // skips the remaining levels, but control still reaches the LevelQueryArray assignment
            // and CreateRelation with whatever was loaded.
            for (levelIndex = 0; levelIndex <= clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows.Count - 1; levelIndex++)
            {
                // A DBNull id converts to an empty string. The MySQL and ODBC branches then use
                // "000001" as the table name.
                if (!(clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows[levelIndex]["RptLevelId"] == null))
                {
                    strid[levelIndex] = Convert.ToString(clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows[levelIndex]["RptLevelId"]);
                }
                // isDefaultLayout selects the live-query path; when it is false, the data comes
                // from an XML file instead.
                if (isDefaultLayout)
                {
                    if (!(clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows[levelIndex]["QueryID"] is DBNull))
                    {
                        CurrentLevelRows = clsCommonReportFun.dsRpt.Tables["QueryMaster"].Select("QueryId=" + Convert.ToString(clsCommonReportFun.dsRpt.Tables["rptlevel"].Rows[levelIndex]["QueryID"]));
                        //assigning modified query
                        //if default query is not having any error while opening the report userdefined query passed as input
                        if (CurrentLevelRows.Length > 0)
                        {
                            // Writes the user's query into the shared QueryMaster row, so the
                            // change persists in clsCommonReportFun.dsRpt after this call. It also
                            // means the Oracle branch, which reads the Query column, runs the same
                            // text as the others.
                            CurrentLevelRows[0]["query"] = UserLevelQry[levelIndex];
                        }
                        if (!(CurrentLevelRows.Length == 0))
                        {
                            // A ServerID with no DataServer row skips this level without any
                            // message, and the loop moves on.
                            CurrentServerRows = clsCommonReportFun.dsRpt.Tables["DataServer"].Select("ServerID = " + Convert.ToString(CurrentLevelRows[0]["ServerID"]));
                            if (!(CurrentServerRows.Length == 0))
                            {
                                string strConn = null;
                                // For an investigator session against the server named "cait
                                // server" (compared trimmed and in lower case), the stored
                                // connection string is not decoded and strConn stays null.
                                if (!(clsConstants.IsInvestigator && CurrentServerRows[0]["ServerName"].ToString().Trim().ToLower() == "cait server"))
                                {
                                    strConn = Convert.ToString(CurrentServerRows[0]["ServerConnStr"]);
                                    strConn = clsData.DecConnStr(strConn);
                                }
                                if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 0 | Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 18)
                                {
                                    strDBApp[levelIndex] = new OleDbConnection();
                                    strDBApp[levelIndex].ConnectionString = strConn;
                                    try
                                    {
                                        // Open failures are swallowed silently here, and the OleDb
                                        // execution step below also has an empty catch. An
                                        // unreachable OleDb server therefore just leaves its level
                                        // unfilled.
                                        strDBApp[levelIndex].Open();
                                    }
                                    catch (Exception ex)
                                    {
                                    }
                                }
                                else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 20)
                                {
                                    strSQLAPP[levelIndex] = new SqlConnection();
                                    strSQLAPP[levelIndex].ConnectionString = strConn;
                                    try
                                    {
                                        strSQLAPP[levelIndex].Open();
                                        clsConstants.Sqlcon = strSQLAPP[levelIndex];
                                    }
                                    catch (Exception ex)
                                    {
                                        // SQL Server open failures always raise a message box,
                                        // even when ScheduleID is set, and the loop continues to
                                        // the next level.
                                        MessageBox.Show("Connection Failed for " + Convert.ToString(CurrentServerRows[0]["ServerName"]), "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                                    }
                                }
                                else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 1)
                                {
                                    strODBCApp[levelIndex] = new OdbcConnection();
                                    strODBCApp[levelIndex].ConnectionString = strConn;
                                    try
                                    {
                                        strODBCApp[levelIndex].Open();
                                    }
                                    catch (Exception ex)
                                    {
                                    }
                                }

                                // DataRow fields hold DBNull rather than null, so this block runs
                                // for every found query and records UserLevelQry[levelIndex] as
                                // the level's query.
                                if (!(CurrentLevelRows[0]["query"] == null))
                                {
                                    QueryForMaster = UserLevelQry[levelIndex];
                                    orgQry = Convert.ToString(CurrentLevelRows[0]["SAPTblNm"]).Trim();
                                    levelqueryWF[levelIndex] = QueryForMaster;
                                }
                                if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 0 | Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 18)
                                {
                                    try
                                    {
                                        if (Convert.ToBoolean(CurrentLevelRows[0]["IsOraClient"]) == true)
                                        {
                                            OracleConnection ora = new OracleConnection(OraConStr(strDBApp[levelIndex].ConnectionString));
                                            ora.Open();
                                            ExecureOraCursor(ora, Convert.ToString(CurrentLevelRows[0]["Query"]), GetDataTable, Convert.ToString(strid[levelIndex]), 0, 0);
                                        }
                                        else
                                        {
                                            if (levelIndex == 0)
                                            {
                                                // The window applies only to the first level, and
                                                // only when at least one bound is non-zero. This
                                                // test is the inverse of the SQL branch's but picks
                                                // the same overloads; for example, minRecord 0 and
                                                // maxRecord 0 take the overload without a window.
                                                if (((minRecord == 0 & maxRecord == 0)))
                                                {
                                                    clsData.GetDataSet("OLEDB", GetDataTable, UserLevelQry[levelIndex], strDBApp[levelIndex].ConnectionString.ToString(), Convert.ToString(strid[levelIndex]));
                                                }
                                                else
                                                {
                                                    clsData.GetDataSet("OLEDB", GetDataTable, UserLevelQry[levelIndex], strDBApp[levelIndex].ConnectionString.ToString(), Convert.ToString(strid[levelIndex]), minRecord, maxRecord);
                                                }
                                            }
                                            else
                                            {
                                                clsData.GetDataSet("OLEDB", GetDataTable, UserLevelQry[levelIndex], strDBApp[levelIndex].ConnectionString.ToString(), Convert.ToString(strid[levelIndex]));
                                            }
                                        }
                                    }
                                    catch (Exception ex)
                                    {
                                    }
                                    // The OleDb connection is closed after the try, whether or not
                                    // the fetch succeeded.
                                    strDBApp[levelIndex].Close();
                                }
                                else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 20)
                                {
                                    try
                                    {
                                        if (levelIndex == 0)
                                        {
                                            if (minRecord != 0 | maxRecord != 0)
                                            {

                                                //MinRecord & MaxRecord -> Defined to fetch particular record from the set
                                                clsData.GetDataSet("SQL", GetDataTable, UserLevelQry[levelIndex], strSQLAPP[levelIndex].ConnectionString.ToString(), Convert.ToString(strid[levelIndex]), minRecord, maxRecord);
                                            }
                                            else
                                            {
                                                //MinRecord and MaxRecord both are zero. Old code to be used for few forms and reports
                                                clsData.GetDataSet("SQL", GetDataTable, UserLevelQry[levelIndex], strSQLAPP[levelIndex].ConnectionString.ToString(), Convert.ToString(strid[levelIndex]));
                                            }
                                        }
                                        else
                                        {
                                            clsData.GetDataSet("SQL", GetDataTable, UserLevelQry[levelIndex], strSQLAPP[levelIndex].ConnectionString.ToString(), Convert.ToString(strid[levelIndex]));
                                        }
                                    }
                                    catch (Exception ex)
                                    {
                                        MessageBox.Show("Cannot Execute Query : " + ex.Message, "Server Error", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                                    }
                                    strSQLAPP[levelIndex].Close();
                                }
                                else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 3)
                                {
                                    //Remote Web Server
                                    if (clsConstants.UseWebService == true)
                                    {
                                        // Same remote execution as in the drill-through method,
                                        // except that QueryForMaster here holds the user's query
                                        // for the level.
                                        ProxyExecutionServices ProxyWebService = new ProxyExecutionServices();
                                        ProxyWebService.Url = clsConstants.ProxyWSPath;
                                        DataSet _paraConfigDSet = new DataSet();
                                        clsData.GetDataSet("OLEDB", _paraConfigDSet, "Select pqm.*, pm.paramname, pm.paramtype from  para_query_master pqm, para_master pm where pqm.queryid = " + Convert.ToString(CurrentLevelRows[0]["QueryId"]) + " AND pqm.parameterid = pm.parameterid", clsConstants.CON1KEY, "ParaQueryMaster");
                                        object[] _arg = null;
                                        Build_Args((_arg), _paraConfigDSet);
                                        DataTable _DataTable = new DataTable("TestData");
                                        _DataTable = ProxyWebService.ExecuteCode(_paraConfigDSet.Tables["ParaQueryMaster"], "C#", QueryForMaster, strConn, 5, "");
                                        _DataTable.TableName = "TestData";
                                        if ((GetDataTable.Tables.Contains("TestData")))
                                        {
                                            GetDataTable.Tables.Remove("TestData");
                                        }
                                        GetDataTable.Tables.Add(_DataTable);
                                        ProxyWebService = null;
                                    }
                                    else
                                    {
                                        DataSet _paraConfigDSet = new DataSet();
                                        clsData.GetDataSet("OLEDB", _paraConfigDSet, "Select pqm.*, pm.paramname, pm.paramtype from  para_query_master pqm, para_master pm where pqm.queryid = " + Convert.ToString(CurrentLevelRows[0]["QueryId"]) + " AND pqm.parameterid = pm.parameterid", clsConstants.CON1KEY, "ParaQueryMaster");
                                        object[] _arg = null;
                                        Build_Args(ref _arg, _paraConfigDSet);
                                        DataTable _DataTable = new DataTable("TestData");
                                        _DataTable = ExecuteCode(_arg, "C#", QueryForMaster, strConn, 5, "");
                                        _DataTable.TableName = "TestData";
                                        if ((GetDataTable.Tables.Contains("TestData")))
                                        {
                                            GetDataTable.Tables.Remove("TestData");
                                        }
                                        GetDataTable.Tables.Add(_DataTable);
                                    }
                                }
                                else if (Convert.ToInt32(CurrentServerRows[0]["ConnectionType"]) == 6)
                                {
                                    try
                                    {
                                        MySqlConnection _MySqlConnection = new MySql.Data.MySqlClient.MySqlConnection(strConn);
                                        MySqlCommand _MySqlCommand = new MySqlCommand(UserLevelQry[levelIndex], _MySqlConnection);
                                        // A CommandTimeout of 0 lets the MySQL query run without a
                                        // time limit. This variant applies no record window to
                                        // MySQL at any level.
                                        _MySqlCommand.CommandTimeout = 0;
                                        MySqlDataAdapter _MySqlDataAdapter = new MySqlDataAdapter(_MySqlCommand);
                                        if ((string.IsNullOrEmpty(strid[levelIndex])))
                                        {
                                            _MySqlDataAdapter.Fill(GetDataTable, "000001");
                                        }
                                        else
                                        {
                                            _MySqlDataAdapter.Fill(GetDataTable, strid[levelIndex]);
                                        }
                                    }
                                    catch (Exception ex)
                                    {
                                        // A MySQL failure ends the loop: later levels are not
                                        // loaded and no message is shown.
                                        break;
                                    }
                                }
                                else
                                {
                                    try
                                    {
                                        OdbcDataAdapter _OdbcDataAdapter = new OdbcDataAdapter(UserLevelQry[levelIndex], strODBCApp[levelIndex]);
                                        _OdbcDataAdapter.Fill(GetDataTable, string.IsNullOrEmpty(strid[levelIndex]) ? "000001" : strid[levelIndex]);
                                    }
                                    catch (Exception ex)
                                    {
                                        // An ODBC failure likewise ends the loop without a
                                        // message.
                                        break;
                                    }
                                    strODBCApp[levelIndex].Close();
                                }
                            }
                        }
                        else
                        {
                            // No QueryMaster row exists for this level. The gap is reported by
                            // dialog or by schedule status, and then the loop stops.
                            if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                            {
                                MessageBox.Show("Query is not present for this report", "Query Not Defined", MessageBoxButtons.OK, MessageBoxIcon.Hand);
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
                    //Imported Data
                    if (levelIndex == 0)
                    {
                        string strfilename = "";
                        string[] strtest = null;
                        strfilename = clsConstants.AppFileName;
                        // Builds the data file path from AppFileName minus its last extension,
                        // then appends "data.xml" directly when AppIsImported is set, or ".MLD"
                        // otherwise. For example, "C:\a\rep.rpt" becomes "C:\a\repdata.xml" or
                        // "C:\a\rep.MLD".
                        strtest = Strings.Split(strfilename, ".", -1, CompareMethod.Binary);
                        strfilename = "";
                        int i = 0;
                        for (i = 0; i <= strtest.Length - 2; i++)
                        {
                            if (i == strtest.Length - 2)
                            {
                                strfilename = strfilename + strtest[i];
                            }
                            else
                            {
                                strfilename = strfilename + strtest[i] + ".";
                            }
                        }
                        if (clsConstants.AppIsImported == true)
                        {
                            strfilename = strfilename + "data.xml";
                        }
                        else
                        {
                            strfilename = strfilename + ".MLD";
                        }
                        if (File.Exists(Convert.ToString(strfilename.Trim())))
                        {
                            GetDataTable.ReadXml(Convert.ToString(strfilename.Trim()));
                        }
                        else
                        {
                            //for Scheduler reports XML data not found will lead to stucking
                            if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                            {
                                MessageBox.Show("XML Data Not Found...! No Data to Display..!", "1KEYHPC", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                            }
                            // Without the file the loop stops. Scheduled runs get no message, so
                            // they are not held waiting on a dialog.
                            break;
                        }
                    }
                    else
                    {
                        // Only levels after the first reach this point in imported mode. Returning
                        // at the last level hands back the XML data without setting
                        // LevelQueryArray or calling CreateRelation; a single-level report instead
                        // ends the loop normally and does reach both.
                        if (levelIndex == clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows.Count - 1)
                        {
                            return GetDataTable;
                        }
                    }
                }
            }

            // The normal exit and every break land here. LevelQueryArray gets the user queries
            // recorded so far, and the DataSet returned by CreateRelation replaces the one built
            // above.
            LevelQueryArray = levelqueryWF;
            GetDataTable = CreateRelation(GetDataTable);
            return GetDataTable;
        }

        /// <summary>
        /// Records the outcome of a run. With a ScheduleID it appends a row to SchedulerStatus, and
        /// then it updates the matching Schedule_temp_table row with the status, output file name
        /// and reason. Callers in this file pass false with a failure reason. Any error leads to
        /// one retry of the update, preceded by creating the table when the error says it is
        /// missing; an error in the retry propagates to the caller.
        /// </summary>
        public static void UpdateScheduleStatus(string Reason, bool stat)
        {
            string strQuery = null;
            try
            {
                string strStatus = "";
                if (!string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                {
                    DataRow drStatus = null;
                    string strSelect = null;
                    strSelect = "Select * from SchedulerStatus";
                    // Loads SchedulerStatus into the shared dsRpt so a new row can be added there
                    // and written back with dbUpdate.
                    clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, strSelect, clsConstants.CON1KEY, "SchedulerStatus");
                    drStatus = clsCommonReportFun.dsRpt.Tables["SchedulerStatus"].NewRow();
                    drStatus["ScheduleID"] = clsConstants.ScheduleID;
                    drStatus["RptID"] = clsConstants.RptId;
                    drStatus["DomainID"] = clsConstants.DomainID;
                    drStatus["ReasonForFail"] = Reason;
                    // SchedularDate is stored in its string form.
                    drStatus["DateAndTime"] = clsConstants.SchedularDate.ToString();
                    drStatus["EmailFrom"] = clsCommonReportFun.frommailid;
                    drStatus["EmailTo"] = clsCommonReportFun.tomailid;
                    drStatus["Status"] = stat;
                    clsCommonReportFun.dsRpt.Tables["SchedulerStatus"].Rows.Add(drStatus);
                    clsData.dbUpdate("OLEDB", clsCommonReportFun.dsRpt, clsConstants.CON1KEY, "Select * from SchedulerStatus", "ScheduleMaster");
                }
                // The bool becomes the text "True" or "False", which is what the Status column
                // receives.
                strStatus = Convert.ToString(stat);
                // OleDb binds ? placeholders by position, not by name, so the AddWithValue calls
                // below must stay in the placeholder order: Status, FileName, Reason, ScheduleID,
                // User Name.
                strQuery = "Update Schedule_temp_table SET Status = ?,[FileName] = ?,[Reason] = ?  WHERE [ScheduleID] = ?  and [User Name] = ?";
                OleDbConnection con = new OleDbConnection(clsConstants.CON1KEY);
                con.Open();
                OleDbCommand cmd = new OleDbCommand(strQuery, con);
                cmd.Parameters.AddWithValue("@Status", strStatus);
                cmd.Parameters.AddWithValue("@FileName", clsConstants.Fm.ToString());
                cmd.Parameters.AddWithValue("@Reason", Reason);
                cmd.Parameters.AddWithValue("@ScheduleID", Convert.ToString(clsConstants.ScheduleID));
                // A null user name is sent as an empty string, so the WHERE clause then matches
                // rows whose User Name is empty.
                cmd.Parameters.AddWithValue("@UserName", clsConstants.strUserName ?? "");
                cmd.ExecuteNonQuery();
            }
            catch (Exception ex)
            {
                // Whether the table is created depends on an exact match with the SQL Server
                // "Invalid object name" message. The create statement uses SQL Server syntax
                // ([dbo], nvarchar(max)). A freshly created table is empty, so the retried update
                // that follows matches no row.
                if (ex.Message.ToString() == "Invalid object name 'Schedule_temp_table'.")
                {
                    string strCreate = "CREATE TABLE [dbo].[Schedule_temp_table]([ScheduleID] [int] NOT NULL,[ComandText] [nvarchar](max) NOT NULL,[Time] [datetime] NOT NULL,[Status] [nvarchar](max) NOT NULL,[FileName] [nvarchar](max) NOT NULL,[IsmassMail] [bit] NOT NULL,[User Name] [nvarchar](max) NOT NULL,[Reason] [nvarchar](max) NOT NULL,[EmailFrom] [nvarchar](max) NOT NULL,[EmailTo] [nvarchar](max) NOT NULL,[RptID] [nvarchar](max) NULL) ON [PRIMARY]";
                    OleDbConnection conCreate = new OleDbConnection(clsConstants.CON1KEY);
                    conCreate.Open();
                    OleDbCommand cmdCreate = new OleDbCommand(strCreate, conCreate);
                    cmdCreate.ExecuteNonQuery();
                }
                // The update is retried for every exception, not only a missing table, including a
                // failure in the SchedulerStatus step. This retry has no catch, so its errors
                // reach the caller.
                strQuery = "Update Schedule_temp_table SET Status = ?,[FileName] = ?,[Reason] = ?  WHERE [ScheduleID] = ?  and [User Name] = ?";
                OleDbConnection conRetry = new OleDbConnection(clsConstants.CON1KEY);
                conRetry.Open();
                OleDbCommand cmdRetry = new OleDbCommand(strQuery, conRetry);
                cmdRetry.Parameters.AddWithValue("@Status", stat.ToString());
                cmdRetry.Parameters.AddWithValue("@FileName", clsConstants.Fm.ToString());
                cmdRetry.Parameters.AddWithValue("@Reason", Reason);
                cmdRetry.Parameters.AddWithValue("@ScheduleID", Convert.ToString(clsConstants.ScheduleID));
                cmdRetry.Parameters.AddWithValue("@UserName", clsConstants.strUserName ?? "");
                cmdRetry.ExecuteNonQuery();
                // Only runs without a ScheduleID show the original error, together with the update
                // text.
                if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                {
                    Interaction.MsgBox(ex.Message + " = " + strQuery, MsgBoxStyle.OkOnly, null);
                }
            }
        }
    }
}
