/*
 * Runs the SQL for the repository tables through static methods: LDAP servers and properties, user
 * rights, reports, dashboards, queries, parameters, SMTP and control-center settings. Most methods
 * build a command string and pass it to clsData, which fills a named table in a DataSet or runs a
 * scalar or non-query command. Fill methods given a caller's DataSet clear the named table first,
 * and update methods pass the DataSet, a select text and a table name to clsData.dbUpdate. String
 * values placed inside quotes go through SqlText, while integer values are appended as they are. A
 * few methods open their own OleDbConnection for stored procedures or deletes with parameters,
 * chkColumn and UpdateUserParameterValues work on the shared clsConstants.OLEDBcon, and
 * DataServerExist and IsDelRptLevelQueryID both write the static RetVal before returning it.
 */
using System;
using System.Linq;
using System.Data;
using System.Data.OleDb;
using System.Windows.Forms;
using System.Data.SqlClient;
using System.ServiceModel;
using VelleVo.ProxyExecutionService;

namespace VelleVo.Classes
{
    public static partial class clsQuery
    {
        /// <summary>
        /// Lists each query's parameters with their ParameterMaster details, one row per
        /// query-parameter link, sorted by QueryID and then ParaOrder so that a query's parameters
        /// come out together in their set order; the inner join to QueryMaster drops links whose
        /// query is not in QueryMaster.
        /// </summary>
        public static string strcomPara = "SELECT  PQM.QueryID,PM.ParaId,PM.ParaName,PM.ParaDisplay,PM.ParamModule,PM.ParaType,PM.ParaDimension,PQM.ParaOrder,PM.ParaBaseType FROM ParameterMaster PM INNER JOIN " +
                      "ParaQueryMaster PQM ON PM.ParaId = PQM.ParaID INNER JOIN " +
                      "QueryMaster QM ON QM.QueryID = PQM.QueryID ORDER BY PQM.QueryID,PQM.ParaOrder";
       
        /// <summary>
        /// Selects the ParameterMaster columns without any query link; LoadDataParaMeterSchema
        /// fills its table from this text.
        /// </summary>
        public static string strcomParaSchema = "Select ParaId,ParaName,ParaDisplay,ParamModule,ParaType,ParaDimension,ParaBaseType FROM ParameterMaster";

        /// <summary>
        /// Shared by DataServerExist and IsDelRptLevelQueryID; each sets it just before returning
        /// it, so it holds the last answer of whichever of them ran last.
        /// </summary>
        static bool RetVal;

        // escapes a value placed inside a quoted SQL string literal
        static string SqlText(string value)
        {
            // Doubling each single quote keeps the value inside the literal, e.g. it's becomes
            // it''s; a null value stays null and then concatenates as an empty string.
            return value == null ? null : value.Replace("'", "''");
        }

        #region "LDAP Querys & Methods"

        // LDAP Server Query
        public static void GetLDAPServerLists(DataSet ds, string conStr)
        {
            try
            {
                string sql = "select * from LDAPServers";
                // Clearing the table already in ds makes this fill replace earlier rows instead of
                // adding to them.
                if (ds.Tables.Contains("LDAPServers"))
                    ds.Tables["LDAPServers"].Clear();
                clsData.GetDataSet("OLEDB", ds, sql, conStr, "LDAPServers");
            }
            catch (Exception)
            {
                // A bare throw passes the original exception and its stack trace on to the caller
                // unchanged.
                throw;
            }
        }
        // chk if LDAP user exist or not
        public static bool IsLDAPUserExist(string username, string conStr)
        {
            OleDbConnection con = new OleDbConnection();
            try
            {
                clsData.OpenConnection("OLEDB", conStr);
                // The user name is matched as quoted text after SqlText escapes it, so the check
                // is exact on the stored UserName.
                string str = "select count(*) from UserMaster where UserName = '" + SqlText(username) + "'";
               string s=clsData.ExecuteCmdScalar("OLEDB", str, conStr).ToString();
                clsData.CloseConnection("OLEDB");
                // Only a count of exactly "1" gives true; a count of 0, or of 2 when a name
                // repeats, gives false.
                if (s == "1")
                    return true;
                else
                    return false;
            }
            catch (Exception ex)
            {
                // On any failure the message is shown in a box titled "LDAP Mapper" and the method
                // returns true.
                MessageBox.Show(ex.Message, "LDAP Mapper", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return true;
            }
        }

        // to get data on UserRights
        public static void GetUserRightsData(DataSet ds, string conStr)
        {
            try
            {
                // where 1=2 matches no row, so this yields an empty UserRights table with just
                // these four columns, ready for rows to be added and saved through
                // UpdateUserRghtsForLDAP.
                string sql = "select UserID,DomainID,MenuRights,OwnerUser from UserRights where 1=2";
                if (ds.Tables.Contains("UserRights"))
                    ds.Tables["UserRights"].Clear();
                clsData.GetDataSet("OLEDB", ds, sql, conStr, "UserRights");
            }
            catch (Exception)
            {
                throw;
            }
        }
        //to update data
        public static void UpdateUserRghtsForLDAP(DataSet ds, string conStr)
        {
            string sql = "";
            try
            {
                // The select names the same four columns GetUserRightsData loaded, so it lines up
                // with the DataSet's UserRights table.
                sql = "select UserID,DomainID,MenuRights,OwnerUser from UserRights";
                clsData.dbUpdate("OLEDB", ds, sql, conStr, "UserRights");
            }
            catch (Exception)
            {
                throw;
            }
        }
        // to update LDAPUser Method
        public static void UpdateLDAPUser(DataSet ds, string conStr, string Query)
        {
            try
            {
                // Query is the caller's own select and has to name the columns held by the
                // DataSet's LDAPUserInfo table.
                clsData.dbUpdate("OLEDB", ds, Query, conStr, "LDAPUserInfo");
            }
            catch (Exception)
            {
                throw;
            }
        }
        public static void GetLDAPProperties(DataSet ds, string conStr)
        {
            try
            {
                // Only properties with LD_PropSelected=1 are loaded; GetAllLDAPProperties loads
                // every row.
                string sql = "select * from LDAPProperties where LD_PropSelected=1";
                if (ds.Tables.Contains("LDAPProperties"))
                    ds.Tables["LDAPProperties"].Clear();
                clsData.GetDataSet("OLEDB", ds, sql, conStr, "LDAPProperties");
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion "LDAP Querys & Methods"

        #region "Report & Dashboard Repository"
        // Fill Domain
        public static void GetDomainData(string conStr, DataSet ds)
        {
            string sql = "";
            try
            {
                // Only domains with DomainType = 1 are loaded into DomainMaster.
                sql = "select * from DomainMaster where DomainType = 1";
                if (ds.Tables.Contains("DomainMaster"))
                    ds.Tables["DomainMaster"].Clear();
                clsData.GetDataSet("OLEDB", ds, sql, conStr, "DomainMaster");
            }
            catch (Exception)
            {
                throw;
            }
        }
        // to display names of report
        public static void ShowReportList(string folderType, int userID, int domainID, string conStr, DataSet ds)
        {
            OleDbConnection con = null;
            OleDbCommand cmd = null;
            try
            {
                con = new OleDbConnection(conStr);
                con.Open();
                cmd = new OleDbCommand();
                cmd.Connection = con;
                cmd.CommandText = "sp_ReportsLists";
                cmd.CommandType = CommandType.StoredProcedure;
                // OLE DB binds stored-procedure parameters by position, not by name, so this order
                // of FolderType, DomainID and UserID has to match the procedure's own order.
                cmd.Parameters.AddWithValue("@FolderType", folderType);
                cmd.Parameters.AddWithValue("@DomainID", domainID);
                cmd.Parameters.AddWithValue("@UserID", userID);

                // The connection is already open, so Fill uses it as it is and leaves it open; the
                // finally block closes it.
                OleDbDataAdapter sqlDa = new OleDbDataAdapter(cmd);
                if (ds.Tables.Contains("RptPublic"))
                    ds.Tables["RptPublic"].Clear();
                // Rows land in the RptPublic table whatever the folder type passed in.
                sqlDa.Fill(ds, "RptPublic");
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                // Runs whether Fill succeeds or throws, so this method's connection is closed
                // before the command is disposed.
                if (con != null) con.Close();
                if (cmd != null) cmd.Dispose();
            }
        }
        // to display names of dash
        public static void ShowDashboardList(string folderType, int userID, int domainID, string conStr, DataSet ds)
        {
            OleDbConnection con = null;
            OleDbCommand cmd = null;
            try
            {
                con = new OleDbConnection(conStr);
                con.Open();
                cmd = new OleDbCommand();
                cmd.Connection = con;
                // Follows ShowReportList step for step, but calls sp_DashboardsLists and fills
                // DashPublic.
                cmd.CommandText = "sp_DashboardsLists";
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.AddWithValue("@FolderType", folderType);
                cmd.Parameters.AddWithValue("@DomainID", domainID);
                cmd.Parameters.AddWithValue("@UserID", userID);

                OleDbDataAdapter sqlDa = new OleDbDataAdapter(cmd);
                if (ds.Tables.Contains("DashPublic"))
                    ds.Tables["DashPublic"].Clear();
                sqlDa.Fill(ds, "DashPublic");
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                if (con != null) con.Close();
                if (cmd != null) cmd.Dispose();
            }
        }
        public static void GetSelReportRightsUserWise(DataSet ds, string conStr, int UserID, string ReportID)
        {
            string sql = "";
            try
            {
                // User 1 is skipped: nothing is queried, and any UserReportRights table already in
                // ds keeps its rows.
                if (UserID != 1)
                {
                    // ReportID goes in as quoted text and UserID as a bare number, e.g. "R1" and 5
                    // give ...WHERE RptID='R1' and UserID = 5.
                    sql = "SELECT * from UserReportRights WHERE RptID='" + SqlText(ReportID) + "' and UserID = " + UserID;
                    if (ds.Tables.Contains("UserReportRights"))
                        ds.Tables["UserReportRights"].Clear();
                    clsData.GetDataSet("OLEDB", ds, sql, conStr, "UserReportRights");
                }
            }
            catch (Exception)
            {
                throw;
            }
        }
        public static void GetSelDashRightsUserWise(DataSet ds, string conStr, int UserID, string DashID)
        {
            string sql = "";
            try
            {
                // Unlike the report version, this runs for every UserID, including 1.
                sql = "SELECT * from UserDashboardRights WHERE DashboardID='" + SqlText(DashID) + "' and UserID = " + UserID;
                if (ds.Tables.Contains("UserDashboardRights"))
                    ds.Tables["UserDashboardRights"].Clear();
                clsData.GetDataSet("OLEDB", ds, sql, conStr, "UserDashboardRights");
            }
            catch (Exception)
            {
                throw;
            }
        }
        // Report Manager
        public static void ShowReportManagerLists(int userID, int domainID, string conStr, DataSet ds)
        {
            OleDbConnection con = null;
            OleDbCommand cmd = null;
            try
            {
                con = new OleDbConnection(conStr);
                con.Open();
                cmd = new OleDbCommand();
                cmd.Connection = con;
                cmd.CommandText = "sp_ReportManagerLists";
                cmd.CommandType = CommandType.StoredProcedure;
                // This procedure takes only DomainID then UserID, in that positional order, and
                // fills ReportLists.
                cmd.Parameters.AddWithValue("@DomainID", domainID);
                cmd.Parameters.AddWithValue("@UserID", userID);

                OleDbDataAdapter da = new OleDbDataAdapter(cmd);
                if (ds.Tables.Contains("ReportLists"))
                    ds.Tables["ReportLists"].Clear();
                da.Fill(ds, "ReportLists");
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                if (con != null) con.Close();
                if (cmd != null) cmd.Dispose();
            }
        }

        #endregion "Report & Dashboard Repository"

        #region "GlobalParameters Master"

        public static void UpdateUserParameterValues(string conStr, string strParams, DataTable dt)
        {
            OleDbCommand sqlCmd;
            OleDbDataAdapter sqlDa;
            OleDbCommandBuilder sqlCmdBld;
            try
            {
                clsData.OpenConnection("OLEDB", conStr);

                // The adapter below works only when OpenConnection has left clsConstants.OLEDBcon
                // open; otherwise nothing is written and no error is raised.
                if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                {
                    // strParams is spliced in after UserName, so it has to start with its own
                    // comma, e.g. ",Dept,Region" gives "select UserID,UserName ,Dept,Region from
                    // UserMaster".
                    sqlCmd = new OleDbCommand("select UserID,UserName " + strParams + " from UserMaster", clsConstants.OLEDBcon);
                    sqlDa = new OleDbDataAdapter(sqlCmd);
                    // The command builder derives INSERT, UPDATE and DELETE commands from that
                    // select, which needs a primary key or unique column in it; Update then sends
                    // each changed row of dt according to its RowState.
                    sqlCmdBld = new OleDbCommandBuilder(sqlDa);
                    sqlDa.Update(dt);
                }
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                // The shared connection is closed whether or not the update succeeded, so the next
                // user of OLEDBcon has to open it again.
                if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                {
                    clsConstants.OLEDBcon.Close();
                }
            }


        }

        #endregion "GlobalParameters Master"

        #region "Query Manager"
        public static DataSet GetUserid(int uid)
        {
            DataSet dsuid = new DataSet("UserMaster");
            // uid is appended as a number, so only that user's row comes back in a fresh DataSet.
            string str = "select * from UserMaster WHERE UserID = " + uid;
            clsData.GetDataSet("OLEDB", dsuid, str, clsData.serverconstr, "UserMaster");
            return dsuid;
        }
        public static DataSet GetDataServer(int userid)
        {
            DataSet dsServer = new DataSet("DataServer");
            string str = "SELECT * FROM DataServer WHERE OwnerUser = " + userid;
            clsData.GetDataSet("OLEDB", dsServer, str, clsData.serverconstr, "DataServer");
            return dsServer;
        }

        public static DataSet GetCreateSchemaQueryMaster()
        {
            DataSet dsQsave = new DataSet("QueryMaster");
            // where 1=2 returns no rows, giving an empty QueryMaster table with the full column
            // set, into which a new query row can be added.
            string str = "SELECT * FROM QueryMaster where 1=2";
            clsData.GetDataSet("OLEDB", dsQsave, str, clsData.serverconstr, "QueryMaster");
            return dsQsave;
        }

        public static DataSet GetCreateSchemaParaQueryMaster()
        {
            DataSet dsParaQSave = new DataSet("ParaQueryMaster");
            // Same empty-schema trick for ParaQueryMaster, used alongside
            // GetCreateSchemaQueryMaster.
            string str = "SELECT * FROM ParaQueryMaster where 1=2";
            clsData.GetDataSet("OLEDB", dsParaQSave, str, clsData.serverconstr, "ParaQueryMaster");
            return dsParaQSave;
        }

        public static DataSet GetAppModEditQueryMaster(int QueryID)
        {
            DataSet dsQsave = new DataSet("QueryMaster");
            // Loads the single QueryMaster row being edited; GetAppModEditParaQueryMaster loads
            // its parameter links by the same QueryID.
            string str = "SELECT * FROM QueryMaster where QueryID = " + QueryID;
            clsData.GetDataSet("OLEDB", dsQsave, str, clsData.serverconstr, "QueryMaster");
            return dsQsave;
        }

        public static DataSet GetAppModEditParaQueryMaster(int QueryID)
        {
            DataSet dsParaQSave = new DataSet("ParaQueryMaster");
            string str = "SELECT * FROM ParaQueryMaster where QueryID = " + QueryID;
            clsData.GetDataSet("OLEDB", dsParaQSave, str, clsData.serverconstr, "ParaQueryMaster");
            return dsParaQSave;
        }

        public static DataSet LodingData()
        {
            DataSet ds = new DataSet("ParameterMaster");
            clsData.OpenConnection("OLEDB", clsData.serverconstr);
            // ParaBaseType = 0 here and 1 in LodingPMData split ParameterMaster into two lists
            // with the same four columns.
            string sqlcmd = "SELECT ParaId,ParaName,QueryID,ParaType FROM ParameterMaster where ParaBaseType = 0 ";
            clsData.GetDataSet("OLEDB", ds, sqlcmd, clsData.serverconstr, "ParameterMaster");
            clsData.CloseConnection("OLEDB");
            return ds;
        }

        public static DataSet LodingPMData()
        {
            DataSet ds = new DataSet("ParameterMaster");
            clsData.OpenConnection("OLEDB", clsData.serverconstr);
            string sqlcmd = "SELECT ParaId,ParaName,QueryID,ParaType FROM ParameterMaster where ParaBaseType = 1 ";
            clsData.GetDataSet("OLEDB", ds, sqlcmd, clsData.serverconstr, "ParameterMaster");
            clsData.CloseConnection("OLEDB");
            return ds;
        }

        public static DataSet LoadDataServerforScriptor(int UserId)
        {
            DataSet dsServer = new DataSet("DataServer");
            // Only rows of ConnectionType 3 or 5 owned by UserId are returned, the same types
            // OpenScripterManager lists.
            string str = "SELECT ServerID,ServerName,ServerConnstr,ConnectionType FROM DataServer WHERE ConnectionType in (3,5) AND OwnerUser = " +UserId;
            clsData.GetDataSet("OLEDB", dsServer, str, clsData.serverconstr, "DataServer");
            return dsServer;
        }

        public static DataSet LoadDataParaMeterSchema()
        {
            DataSet ds = new DataSet();
            // Fills ParameterMaster from strcomParaSchema, giving every ParameterMaster row
            // without its query links.
            clsData.GetDataSet("OLEDB", ds, strcomParaSchema, clsData.serverconstr, "ParameterMaster");
            return ds;
        }

        public static DataSet LoadDataServer(int UserId)
        {
            DataSet dsServer = new DataSet("DataServer");
            // AND binds tighter than OR, so a server qualifies when it is of type 0, 1 or 6 and
            // owned by UserId, or when UserServerRights gives this user a non-empty right on it,
            // whatever its type.
            string str = "SELECT ServerID,ServerName,ServerConnstr,ConnectionType FROM DataServer WHERE " +
                                  " ConnectionType in (0,1,6) AND OwnerUser = " + UserId +
                                  " OR ServerID  IN (SELECT ServerID from UserServerRights WHERE UserID = " + UserId +
                                  "  AND ServerRights <> '') ";
            clsData.GetDataSet("OLEDB", dsServer, str, clsData.serverconstr, "DataServer");
            return dsServer;
        }

        public static DataSet GetSaveQuryMaster(int serverid, string queryName)
        {
            DataSet dsQSave = new DataSet("QueryMaster");
            string str = "";
            // Matches server and name together, e.g. 4 and "Sales" give ...where ServerID = 4 and
            // QueryName = 'Sales'; an empty table means no query of that name on that server.
            str = "SELECT * FROM QueryMaster where  ServerID = " + serverid + " and QueryName = '" + SqlText(queryName) + "'";
            clsData.GetDataSet("OLEDB", dsQSave, str, clsData.serverconstr, "QueryMaster");
            return dsQSave;
        }

        public static DataSet RptData(string strCon)
        {
            DataSet dsReport = new DataSet();
            // Keeps report types 0, 1, 2, 3 and 6, and returns the RptTypes.RptType value joined
            // on RptMain.RptType = RptTypes.ID as ReportType.
            string str = "select Rm.DomainID, Rm.RptID as ReportID,Rm.RptHead as ReportName,Rt.RptType as ReportType from RptMain RM " +
                             " inner join RptTypes RT on Rm.RptType=Rt.ID where Rm.RptType=0 or Rm.RptType= 1 or Rm.RptType = 2 or Rm.RptType=3 or Rm.RptType = 6";
            clsData.GetDataSet("OLEDB", dsReport, str, strCon, "RptMain");
            return dsReport;
        }

        public static DataSet RptList(string strCon)
        {
            DataSet dsDashboard = new DataSet();
            // Lists only reports whose RptType is 4.
            string str = "select Rm.RptHead,Rm.RptID,Rt.RptType from RptMain Rm inner join RptTypes RT on Rm.RptType=RT.ID where Rm.RptType = 4";
            clsData.GetDataSet("OLEDB", dsDashboard, str, clsData.serverconstr, "RptMain");
            return dsDashboard;
        }

        public static DataSet WidgetTickerManager(string strcon)
        {
            DataSet dsWGTicker = new DataSet();
            // Leaves out report types 7 and 8, keeps only tickers with OwnerUser = 1, and sorts
            // them by TickerOrder.
            string str = "Select TickerManager.*,RptMain.RptHead as ReportName,RptTypes.RptType as ReportType " +
                             "From TickerManager Inner Join RptMain On TickerManager.RptID = RptMain.RptID " +
                             "Inner Join RptTypes On RptMain.RptType = RptTypes.ID " +
                             "Where RptMain.RptType <> 7 And RptMain.RptType <> 8 And TickerManager.OwnerUser = 1 order by TickerOrder asc";
            clsData.GetDataSet("OLEDB", dsWGTicker, str, strcon, "TickerManager");
            return dsWGTicker;
        }
        public static DataSet GetSaveParaQueryId(int QueryID)
        {
            DataSet dsParaQSave = new DataSet("ParaQueryMaster");
            string str = "";
            str = "select * from ParaQueryMaster where QueryID = " + QueryID;
            clsData.GetDataSet("OLEDB", dsParaQSave, str, clsData.serverconstr, "ParaQueryMaster");
            return dsParaQSave;
        }

        public static DataSet OpenQuery(int QueryID, int serverID, int userID)
        {
            DataSet dsEdit = new DataSet();
            string str = "";
            // Same AND/OR precedence as LoadDataServer: queries on serverID owned by userID, plus
            // any query on any server for which this user has a non-empty QueryRights entry.
            str = "select QueryID,QueryName,OwnerUser from QueryMaster where ServerID = " + serverID + " AND OwnerUser = " + userID +
                                   " OR QueryID in (Select QueryID from UserQueryRights where QueryRights <> '' AND  UserId = " + userID + ")";
            clsData.GetDataSet("OLEDB", dsEdit, str, clsData.serverconstr, "QueryMaster");
            return dsEdit;
        }

        public static DataSet OpenQueryManager(string strcon,int i)
        {
            DataSet dsQmgr1 = new DataSet();
            // The CASE labels QueryType 0 and 1 only, and any other type gives NULL; aliases with
            // spaces become DataTable column names, so callers must use them exactly, including
            // the spaces around ' Connection String '.
            string str1 = "SELECT QueryMaster.QueryID,ConnectionType.ConnectionType as 'Connection Type', DataServer.ServerConnStr as ' Connection String ', " +
                               " DataServer.ServerName,DataServer.ServerID, " +
                               " QueryMaster.QueryName, QueryMaster.Query, DataServer.OwnerUser, " +
                               " 'Query Type'= case When QueryMaster.QueryType =0 then 'Query' When QueryMaster.QueryType =1  Then 'StoreProcedure' End" +
                               " FROM DataServer AS DataServer INNER JOIN QueryMaster " +
                               " ON DataServer.ServerID = QueryMaster.ServerID INNER JOIN ConnectionType " +
                               " AS ConnectionType ON DataServer.ConnectionType = ConnectionType.ConnectionCode " +
                               " WHERE DataServer.ConnectionType in (0,1,6) ";
            clsData.GetDataSet("OLEDB", dsQmgr1, str1, strcon, "DataServer");
            return dsQmgr1;
        }

        public static DataSet OpenScripterManager(string strcon)
        {
            DataSet dsScriptdata = new DataSet();
            // Distinct drops duplicate rows, and the CASE labels only QueryType 0, so other types
            // show NULL under 'Query Type'.
            string str = "SELECT Distinct QueryMaster.QueryID,DataServer.ServerID, DataServer.ServerName, " +
                                 " DataServer.ServerConnStr as ' Connection String ',ConnectionType.ConnectionType  as 'Connection Type'," +
                                 "QueryMaster.QueryName, QueryMaster.Query as 'Query Script', " +
                                 " 'Query Type'= case When QueryMaster.QueryType =0 then 'Script'  End" +
                                 " FROM DataServer AS DataServer INNER JOIN QueryMaster " +
                                 " ON DataServer.ServerID = QueryMaster.ServerID INNER JOIN ConnectionType " +
                                 " AS ConnectionType ON DataServer.ConnectionType = ConnectionType.ConnectionCode " +
                                 " WHERE DataServer.ConnectionType in (3,5)";
            clsData.GetDataSet("OLEDB", dsScriptdata, str, strcon, "DataServer");
            return dsScriptdata;
        }

        public static DataSet UserQueryRights(int userid)
        {
            DataSet dsUserQry = new DataSet();
            // Rows whose QueryRights string is empty are left out.
            string str = "SELECT * FROM UserQueryRights where QueryRights <> '' AND  UserId = " + userid;
            clsData.GetDataSet("OLEDB", dsUserQry, str, clsData.serverconstr, "UserQueryRights");
            return dsUserQry;
        }

        public static DataSet RepositaryQuery(int str)
        {
            DataSet ds = new DataSet();
            string q = "Select Query from QueryMaster where QueryID =" + str;
            clsData.GetDataSet("OLEDB", ds, q, clsData.serverconstr, "QueryMaster");
            return ds;
        }

        public static bool DataServerExist(int SvrID)
        {
            int qrycnt = 0;
            string str;
            try
            {
                qrycnt = 0;
                str = "SELECT count(*) FROM DataServer where ServerID = " + SvrID;
                // The unbox to int works only if the provider returns the count as Int32; any
                // other numeric type throws InvalidCastException.
                qrycnt = (int)clsData.ExecuteCmdScalar("OLEDB", str, clsData.serverconstr);
                // Any nonzero count means the server id exists.
                if (qrycnt != 0)
                {
                    RetVal = true;
                }
                else
                {
                    RetVal = false;
                }
            }
            catch (Exception)
            {
                throw;
            }
            return RetVal;
        }

        public static DataSet LoadDataParaMeter()
        {
            DataSet ds = new DataSet();
            clsData.GetDataSet("OLEDB", ds, strcomPara, clsData.serverconstr, "ParameterMaster");
            return ds;
        }

        public static int IsDumpName(string queryName)
        {
            int qrycnt = 0;
            string str;
            try
            {
                // The count spans all servers, so the same name on two servers gives 2.
                str = "SELECT count(*) FROM QueryMaster where QueryName ='" + SqlText(queryName) + "'";
                qrycnt = (int)clsData.ExecuteCmdScalar("OLEDB", str, clsData.serverconstr);
            }
            catch (Exception)
            {
                throw;
            }
            return qrycnt;
        }

        public static void IsUpDate(string QueryName, object id)
        {
            clsData.OpenConnection("OLEDB", clsData.serverconstr);
            string str;
            // id is appended through its ToString, so it has to render as the numeric QueryID.
            str = "update QueryMaster set QueryName = '" + SqlText(QueryName) + "' where QueryID = " + id;
            clsData.ExecuteCommand("OLEDB", str, clsData.serverconstr);
            clsData.CloseConnection(clsData.serverconstr);
        }

        public static void IsDelete(string queryID)
        {
            OleDbCommand sqlDa = new OleDbCommand();
            OleDbConnection sqlCon = new OleDbConnection();

            try
            {
                sqlCon = new OleDbConnection(clsData.serverconstr);
                sqlCon.Open();

                // The query row goes first, then its parameter links, then its user rights, each
                // as a separate command on one connection with no transaction around them, so a
                // failure partway leaves the earlier deletes done.
                sqlDa = new OleDbCommand("delete from QueryMaster where QueryID = ?", sqlCon);
                // The ? placeholder is positional, so this single parameter fills it whatever name
                // it is given.
                sqlDa.Parameters.AddWithValue("@QueryID", queryID);
                sqlDa.ExecuteNonQuery();
                sqlDa = new OleDbCommand("delete from ParaQueryMaster where QueryID = ?", sqlCon);
                sqlDa.Parameters.AddWithValue("@QueryID", queryID);
                sqlDa.ExecuteNonQuery();

                sqlDa = new OleDbCommand("delete from UserQueryRights where QueryID = ?", sqlCon);
                sqlDa.Parameters.AddWithValue("@QueryID", queryID);
                sqlDa.ExecuteNonQuery();
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static DataSet InitDeletData(int serverid, int userid)

        {
            DataSet dsDelete = new DataSet();
            clsData.OpenConnection("OLEDB", clsData.serverconstr);
            string str = null;
            str = "select QueryID,QueryName from QueryMaster where  ServerID = " + serverid + " AND OwnerUser = " + userid +
                              " OR QueryID in (SELECT QueryID from UserQueryRights where QueryRights like '%3%' AND UserID = " + userid + ")";
            clsData.GetDataSet("OLEDB", dsDelete, str, clsData.serverconstr, "QueryMaster");
            return dsDelete;
        }

        public static bool IsDelRptLevelQueryID(string quid)
        {
            int qrycnt = 0;
            string str;
            try
            {
                qrycnt = 0;
                // int.Parse throws FormatException for a non-numeric quid before any query runs.
                str = "select count(QueryID) from RptLevel WHERE QueryID = " + int.Parse(quid);
                qrycnt = (int)clsData.ExecuteCmdScalar("OLEDB", str, clsData.serverconstr);
                if (qrycnt != 0)
                {
                    RetVal = false; // Its in use of report levels.Cant be allowed to delete.
                }
                else
                {
                    RetVal = true; // Its not in use.Can be deleted.
                }
            }
            catch (Exception)
            {
                throw;
            }
            return RetVal;
        }

        #endregion "Query Manager"


        #region "Control Center Header & SMTPSettings"

        public static void GetControlCenter(string conStr, DataSet dsCtrl)
        {
            try
            {
                if (dsCtrl.Tables.Contains("ControlCenter"))
                    dsCtrl.Tables["ControlCenter"].Clear();
                // Reloads every ControlCenter row into dsCtrl after clearing the old ones.
                clsData.GetDataSet("OLEDB", dsCtrl, "Select  * from ControlCenter", conStr, "ControlCenter");
            }
            catch (Exception)
            {
                throw;
            }
        }
        public static void GetSmtp(string conStr, DataSet dsSmtp)
        {
            try
            {
                if (dsSmtp.Tables.Contains("SMTPSettings"))
                    dsSmtp.Tables["SMTPSettings"].Clear();
                clsData.GetDataSet("OLEDB", dsSmtp, "Select  * from SMTPSettings", conStr, "SMTPSettings");
            }
            catch (Exception)
            {
                throw;
            }

        }

        public static void GetLDAPServers(string conStr, DataSet dsl)
        {
            try
            {
                if (dsl.Tables.Contains("LDAPServers"))
                    dsl.Tables["LDAPServers"].Clear();
                clsData.GetDataSet("OLEDB", dsl, "select * from LDAPServers", conStr, "LDAPServers"); ;
            }
            catch (Exception)
            {
                throw;
            }
        }
        public static void UpdateLDAPSetting(string conStr, DataSet dsl)
        {
            try
            {
                // Passes LDAPServers to dbUpdate with a select of every column, so the DataSet's
                // table has to carry the full column set GetLDAPServers loaded.
                clsData.dbUpdate("OLEDB", dsl, "select * from LDAPServers", conStr, "LDAPServers");
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static void UpdateControlCenter(string conStr, DataSet dsc)
        {
            try
            {
                clsData.dbUpdate("OLEDB", dsc, "select * from ControlCenter", conStr, "ControlCenter");
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static void UpdateSmtpSetting(string conStr, DataSet dsSMTP)
        {
            try
            {
                string sqlStr = "Select * from SMTPSettings";
                clsData.dbUpdate("OLEDB", dsSMTP, sqlStr, conStr, "SMTPSettings");
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static DataSet GetSmtpID(string conStr, DataSet dsSMTP, string cellvalue)
        {
            string sqlStr;
            try
            {
                // Puts the SMTPID of every row whose UserName equals cellvalue into the caller's
                // dsSMTP, which is then returned.
                sqlStr = "Select SMTPID from SMTPSettings where UserName='" + SqlText(cellvalue) + "'";
                if (dsSMTP.Tables.Contains("SMTPSettings"))
                    dsSMTP.Tables["SMTPSettings"].Clear();
                clsData.GetDataSet("OLEDB", dsSMTP, sqlStr, conStr, "SMTPSettings");
            }
            catch (Exception)
            {
                throw;
            }
            return dsSMTP;
        }

        public static void DeleteSmtpSetting(string conStr, string cellvalue)
        {
            try
            {
                clsData.OpenConnection("OLEDB", conStr);
                // SMTPID is compared with a quoted value, so cellvalue is matched as text.
                string sqlStr = "DELETE FROM SMTPSettings WHERE SMTPID='" + SqlText(cellvalue) + "'";
                clsData.ExecuteCommand("OLEDB", sqlStr, conStr);
                clsData.CloseConnection("OLEDB");
            }
            catch (Exception)
            {
                throw;
            }
        }
        public static void DeleteControlCenter(string conStr, string cellvalue)
        {
            try
            {

                clsData.OpenConnection("OLEDB", conStr);
                // Rows are chosen by ControlFlag, so every row sharing that flag is deleted.
                string sqlStr = "DELETE FROM ControlCenter WHERE ControlFlag='" + SqlText(cellvalue) + "'";
                clsData.ExecuteCommand("OLEDB", sqlStr, conStr);
                clsData.CloseConnection("OLEDB");
            }
            catch (Exception)
            {
                throw;
            }
        }
        #endregion "Control Center Header & SMTPSettings"


        #region "LDAPSettings"
        public static void GetAllLDAPProperties(DataSet ds, string conStr)
        {
            try
            {
                string sql = "select * from LDAPProperties";
                if (ds.Tables.Contains("LDAPProperties"))
                    ds.Tables["LDAPProperties"].Clear();
                clsData.GetDataSet("OLEDB", ds, sql, conStr, "LDAPProperties");
            }
            catch (Exception)
            {
                throw;
            }
        }

        // Delete LDAPServer property starts here
        public static DataSet GetLDServerID(string conStr, DataSet dsLDAP, string cellvalue)
        {
            string sqlStr;
            try
            {
                // Looks up by LDUserID, so several servers sharing that LDUserID all come back.
                sqlStr = "Select LDServerID from LDAPServers where LDUserID='" + SqlText(cellvalue) + "'";

                if (dsLDAP.Tables.Contains("LDAPServers"))
                    dsLDAP.Tables["LDAPServers"].Clear();
                clsData.GetDataSet("OLEDB", dsLDAP, sqlStr, conStr, "LDAPServers");
            }
            catch (Exception)
            {
                throw;
            }
            return dsLDAP;
        }

        public static void DeleteLDAPSetting(string conStr, string cellvalue)
        {
            try
            {
                clsData.OpenConnection("OLEDB", conStr);
                // LDServerID is compared with a quoted value; GetLDServerID supplies the id to
                // pass here.
                string sqlStr = "DELETE FROM LDAPServers WHERE LDServerID='" + SqlText(cellvalue) + "'";
                clsData.ExecuteCommand("OLEDB", sqlStr, conStr);
                clsData.CloseConnection("OLEDB");
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static int UpdateLDapProperties(string conStr, DataSet dslp)
        {
            int intRecords;
            string sql;
            try
            {
                sql = "select * from LDAPProperties";
                // The value from clsData.dbUpdate is returned to the caller unchanged.
                intRecords = clsData.dbUpdate("OLEDB", dslp, sql, conStr, "LDAPProperties");
            }
            catch (Exception)
            {
                throw;
            }
            return intRecords;
        }
        #endregion LDAPSettings

        #region "Global Parameters"
        public static void GenerateColumn(string conStr, string colstr)
        {
            try
            {
                OleDbCommand cmd = new OleDbCommand();
                clsData.OpenConnection("OLEDB", conStr);
                // Substring(1) drops the first character of colstr, so it has to carry one leading
                // character, e.g. ",Dept varchar(50)" gives "Alter Table UserMaster Add Dept
                // varchar(50)"; an empty string makes Substring throw ArgumentOutOfRangeException.
                string sqlcmd = "Alter Table UserMaster Add " + colstr.Substring(1);
                clsData.ExecuteCommand("OLEDB", sqlcmd, conStr);
                clsData.CloseConnection("OLEDB");
                cmd.Dispose();
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static void RemoveColumns(string conStr, string colstrRemove)
        {
            try
            {
                OleDbCommand cmd = new OleDbCommand();
                clsData.OpenConnection("OLEDB", conStr);
                // Same leading-character rule as GenerateColumn: ",Dept" gives "Alter Table
                // UserMaster Drop Column Dept".
                string sqlcmd = "Alter Table UserMaster Drop Column " + colstrRemove.Substring(1);
                clsData.ExecuteCommand("OLEDB", sqlcmd, conStr);
                clsData.CloseConnection("OLEDB");
                cmd.Dispose();
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static int chkColumn(string colName)
        {
            int val = 0;
            try
            {
                // Runs only on an already open clsConstants.OLEDBcon; when it is closed the method
                // returns 0 without querying.
                if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                {
                    OleDbCommand cmd = new OleDbCommand();
                    cmd.Connection = clsConstants.OLEDBcon;
                    cmd.CommandText = "Sp_chkColumnExist";
                    cmd.CommandType = CommandType.StoredProcedure;
                    cmd.Parameters.AddWithValue("@ColumnName", colName);
                    // The output parameter is added after the input one because OLE DB matches
                    // procedure parameters by position.
                    cmd.Parameters.Add("@isExist", OleDbType.Numeric);
                    cmd.Parameters["@isExist"].Direction = ParameterDirection.Output;
                    cmd.ExecuteNonQuery();
                    // Convert.ToInt32 turns the numeric output into the result; a DBNull output
                    // would throw InvalidCastException.
                    val = Convert.ToInt32(cmd.Parameters["@isExist"].Value);
                }
            }
            catch (Exception)
            {
                throw;
            }
            return val;
        }
        #endregion "Global Parameters"

    }
}
