/*
 * Static helpers read and write user rights for dashboards, report layouts and queries, and also
 * look up schedules, delete reports, fetch user parameters, LDAP settings and table schemas.
 * Loaders build SQL text and fill named tables in a caller-supplied DataSet through
 * clsData.GetDataSet, several of them first emptying a table of that name. Rights are saved with a
 * check-then-write pattern: each Check...Exists method counts rows on the same key columns that
 * the matching Update method's WHERE clause uses, so a count of zero points to the Insert method
 * instead. The count methods share the connection in clsConstants.OLEDBcon, opening it through
 * clsData and closing it in finally, while ChkReportIsSchedule and DeleteReport open their own
 * OleDbConnection and bind positional parameters. Insert and Update methods take a backend code
 * that picks the timestamp literal syntax.
 */
#region using directives

using System;
using System.Data;
using System.Windows.Forms;
using MyLibrary = VelleVo.Classes;

#endregion

namespace VelleVo.Classes
{
    public static partial class clsQuery
    {
        /// <summary>
        /// Makes a value usable inside a single-quoted SQL literal by doubling every single quote,
        /// so O'Neil becomes O''Neil; null passes through as null, and concatenating it then adds
        /// nothing between the quotes.
        /// </summary>
        private static string EscapeSqlText(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Reverses the quoting of one list item: it trims whitespace, and if the text is wrapped
        /// in single quotes it strips one outer pair and turns each doubled quote back into one, so
        /// " 'a''b' " becomes a'b. Unquoted text such as 12 is returned trimmed. A null argument
        /// throws on Trim; DeleteReport only passes pieces from string.Split, which are never null.
        /// </summary>
        private static string UnquoteSqlText(string value)
        {
            string text = value.Trim();
            if (text.Length >= 2 && text.StartsWith("'") && text.EndsWith("'"))
            {
                text = text.Substring(1, text.Length - 2).Replace("''", "'");
            }
            return text;
        }

        /// <summary>
        /// Fills four tables in dsDashRights (UserMaster, UserRoles, AdvanceDashboardGroup,
        /// UserDashboardRights) and then adds four empty columns to dtDashRights. Because the
        /// columns are added unconditionally, passing a dtDashRights that already has them throws
        /// DuplicateNameException. Any exception is rethrown unchanged.
        /// </summary>
        public static void LoadDashRightsData(DataSet dsDashRights, DataTable dtDashRights, bool isPublic, string conStr, int domainID, int UserID)
        {
            try
            {
                string strSQL = "";

                // Lists the users who hold a rights row in the given domain, leaving out user 1
                // and the calling user, sorted by name; the column is aliased with brackets, so it
                // comes back as "User Name".
                strSQL = "SELECT UM.UserID, UM.UserName [User Name], U.DomainID FROM UserMaster AS UM INNER JOIN UserRights AS U " +
                        "ON UM.UserID=U.UserID " +
                        " WHERE U.DomainID = " + domainID + " AND U.UserID <> 1 AND " +
                        " U.UserID <> " + UserID +
                        " Order By UserName " + " Asc";

                MyLibrary.clsData.GetDataSet("OLEDB", dsDashRights, strSQL, conStr, "UserMaster");

                // Only roles with RoleType 2 are loaded.
                strSQL = "select RoleId,RoleFlag,RoleName from UserRoles where RoleType=2";
                MyLibrary.clsData.GetDataSet("OLEDB", dsDashRights, strSQL, conStr, "UserRoles");

                // Picks the dashboard list: isPublic chooses IsPublic = 0 or 1, and user 1 gets
                // every dashboard of that kind in the domain while any other user gets only the
                // dashboards whose OwnerUser is that user. The else-if covers every remaining bool
                // value, so strSQL is always set here.
                if (isPublic == false)
                {
                    if (UserID == 1)
                    {
                        strSQL = " SELECT DashboardID,DashboardName,DomainID, OwnerUser FROM AdvanceDashboardGroup WHERE DomainID = " + domainID + " AND IsPublic = 0" ;
                    }
                    else
                    {
                        strSQL = " SELECT DashboardID,DashboardName,DomainID, OwnerUser FROM AdvanceDashboardGroup WHERE DomainID = " + domainID + " AND IsPublic = 0" + " AND OwnerUser = " + UserID ;
                    }
                }
                else if (isPublic == true)
                {
                    if (UserID == 1)
                    {
                        strSQL = " SELECT DashboardID,DashboardName,DomainID, OwnerUser FROM AdvanceDashboardGroup WHERE DomainID = " + domainID + " AND IsPublic = 1";
                    }
                    else
                    {
                        strSQL = " SELECT DashboardID,DashboardName,DomainID, OwnerUser FROM AdvanceDashboardGroup WHERE DomainID = " + domainID + " AND IsPublic = 1" + " AND OwnerUser = " + UserID;
                    }
                }
                MyLibrary.clsData.GetDataSet("OLEDB", dsDashRights, strSQL, conStr, "AdvanceDashboardGroup");

                // Rights rows are loaded for all dashboards and all users except user 1, not
                // filtered by domain or by the dashboards chosen above.
                strSQL = "select DashboardID,UserID,DashboardRights FROM UserDashboardRights where UserID <> 1" ;
                MyLibrary.clsData.GetDataSet("OLEDB", dsDashRights, strSQL, conStr, "UserDashboardRights");

                // UserName and DashboardName are strings, UserID is int, and DashboardID is added
                // as a string even though the dashboard checks bind it as an int.
                dtDashRights.Columns.Add("UserName", typeof(String));
                dtDashRights.Columns.Add("UserID", typeof(int));
                dtDashRights.Columns.Add("DashboardID", typeof(String));
                dtDashRights.Columns.Add("DashboardName", typeof(String));

            }
            catch (Exception)
            {
                throw;
            }
        }

        #region ds and fn for dashboard rights

        /// <summary>
        /// Returns the number of UserDashboardRights rows for the user/dashboard pair, 0 when the
        /// shared connection could not be opened. The key columns match UpdateUserDashboardRights'
        /// WHERE clause, so a result above zero means an update will hit a row and zero means
        /// InsertUDashRights is needed.
        /// </summary>
        public static int CheckUDashRightsExists(string conStr, int userId, int dashId)
        {
            string sQuery = "";
            int intExists = 0;
            try
            {
                clsData.OpenConnection("OLEDB", conStr);
                // The query runs only if clsData.OpenConnection left the shared connection open;
                // otherwise intExists stays 0.
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    sQuery = "select count(*) from UserDashboardRights where UserID = " + userId + " and DashboardID = " + dashId;
                    // The cast unboxes, so it succeeds only when the provider returns COUNT(*) as
                    // a boxed Int32; a decimal or long result throws InvalidCastException.
                    intExists = (int)MyLibrary.clsData.ExecuteCmdScalar("OLEDB", sQuery, conStr);
                }
            }
            catch (Exception) { throw; }
            finally
            {
                // The shared connection is closed whether or not the count succeeded, so no later
                // call inherits it open.
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    MyLibrary.clsData.CloseConnection("OLEDB");
                }
            }
            return intExists;
        }


        /// <summary>
        /// Inserts one rights row: dashId and the rights text go in as quoted, quote-escaped
        /// literals, and OwnerUserID fills both OwnerUser and LastModifiedUserID. Created and
        /// last-modified times each come from a separate DateTime.Now call, so they can differ by a
        /// second if the clock ticks between them.
        /// </summary>
        public static void InsertUDashRights(string conStr, string dashId, string dashURights, int userID, int OwnerUserID, int BackEnd)
        {
            string sQuery = "";
            try
            {
                // Oracle needs the TimeStamp keyword before the 'yyyy-MM-dd HH:mm:ss' text, while
                // MSSQL takes the plain quoted string. Any other BackEnd value leaves sQuery
                // empty, and that empty text is what gets passed to ExecuteCommand.
                switch (BackEnd)
                {
                    case (int)clsMain.DataBase.Oracle:
                        sQuery = "insert into UserDashboardRights(DashboardID, UserID,DashboardRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values ('" + EscapeSqlText(dashId) + "'," + userID + ",'" + EscapeSqlText(dashURights) + "'," + OwnerUserID + ",TimeStamp '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + OwnerUserID + ",TimeStamp '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        break;
                    case (int)clsMain.DataBase.MSSQL:
                        sQuery = "insert into UserDashboardRights(DashboardID, UserID,DashboardRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values ('" + EscapeSqlText(dashId) + "'," + userID + ",'" + EscapeSqlText(dashURights) + "'," + OwnerUserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + OwnerUserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        break;
                }

                MyLibrary.clsData.ExecuteCommand("OLEDB", sQuery, conStr);
            }
            catch (Exception)
            {
                throw;
            }
        }


        /// <summary>
        /// Overwrites the rights text and modification stamp of the row keyed by dashboard and
        /// user; if no such row exists the statement affects nothing, which is why
        /// CheckUDashRightsExists runs first. BackEnd selects the timestamp syntax exactly as in
        /// InsertUDashRights.
        /// </summary>
        public static void UpdateUserDashboardRights(string conStr, string dashId, string dashURights, int userId, int OwnerUserId, int BackEnd)
        {
            string sQuery = "";
            try
            {
                switch (BackEnd)
                {
                    case (int)clsMain.DataBase.Oracle:
                        sQuery = "update UserDashboardRights set DashboardRights = '" + EscapeSqlText(dashURights) + "',LastModifiedUserID = " + OwnerUserId + ",LastModifiedDateTime = TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where DashboardID = '" + EscapeSqlText(dashId) + "' and UserID = " + userId;
                        break;
                    case (int)clsMain.DataBase.MSSQL:
                        sQuery = "update UserDashboardRights set DashboardRights = '" + EscapeSqlText(dashURights) + "',LastModifiedUserID = " + OwnerUserId + ",LastModifiedDateTime = '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where DashboardID = '" + EscapeSqlText(dashId) + "' and UserID = " + userId;
                        break;
                }

                MyLibrary.clsData.ExecuteCommand("OLEDB", sQuery, conStr);
            }
            catch (Exception)
            {
                throw;
            }
        }
        #endregion

        #region ds and fn for layout rights

        /// <summary>
        /// Fills UserWiseReportLayout with one row per user, report right and layout of reports in
        /// the domain (user 1 and the calling user excluded), and UserLayoutRights with the saved
        /// layout rights of all users except user 1.
        /// </summary>
        public static void LoadUserLayoutRights(DataSet dsLayoutRights, string conStr, int domainID, int UserID)
        {
            try
            {
                string strSQL = "";


                // Inner joins drop any report without a type, layout or user-rights row, and a
                // report with several layouts yields one row per layout for each user.
                strSQL = "select UM.UserID,UM.UserName,URR.RptID As ReportID,RT.RptType As ReportType,RL.LayoutID,"+
                         "RL.LayoutName,URR.RptRights,RM.OwnerUser " +
                         " from UserMaster UM " +
                         " inner join UserReportRights URR on UM.UserID=URR.UserID " +
                         " inner join RptMain RM on URR.RptID=RM.RptID " +
                         " inner join RptTypes RT on RM.RptType=RT.ID "+
                         " inner join RptLayouts RL on RM.RptID=RL.RptID "+
                         " where RM.DomainID=" + domainID + "AND UM.UserID <> 1 AND "+
                         " UM.UserID <> " + UserID + 
                         " Order By UserName " + " Asc";

                MyLibrary.clsData.GetDataSet("OLEDB", dsLayoutRights, strSQL, conStr, "UserWiseReportLayout");

                strSQL = "select RptID, UserID, LayoutRights FROM UserLayoutRights where UserID <> 1";
                MyLibrary.clsData.GetDataSet("OLEDB", dsLayoutRights, strSQL, conStr, "UserLayoutRights");

            }
            catch (Exception)
            {
                throw;
            }
        }


        /// <summary>
        /// Counts layout rights for a user, report and layout, returning 0 when the shared
        /// connection is not open; the three key columns are the ones UpdateUserLayoutRights
        /// filters on. RptId is an object and is appended through its string form.
        /// </summary>
        public static int CheckULayoutRightsExists(string conStr, int userId, object RptId,int layoutID)
        {
            string sQuery = "";
            int intExists = 0;
            try
            {
                clsData.OpenConnection("OLEDB", conStr);
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    sQuery = "select count(*) from UserLayoutRights where UserID = " + userId + " and RptID = " + RptId +" and LayoutID="+layoutID;
                    intExists = (int)MyLibrary.clsData.ExecuteCmdScalar("OLEDB", sQuery, conStr);
                }
            }
            catch (Exception) { throw; }
            finally
            {
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    MyLibrary.clsData.CloseConnection("OLEDB");
                }
            }
            return intExists;
        }

        /// <summary>
        /// Inserts one layout rights row; RptId and the rights text are quoted and escaped,
        /// layoutID and the user IDs are written as numbers, and OwnerUserID fills both OwnerUser
        /// and LastModifiedUserID. An unmatched BackEnd sends an empty command, as in
        /// InsertUDashRights.
        /// </summary>
        public static void InsertULayoutRights(string conStr, string RptId,int layoutID, string layoutURights, int userID, int OwnerUserID, int BackEnd)
        {
            string sQuery = "";
            try
            {
                switch (BackEnd)
                {
                    case (int)clsMain.DataBase.Oracle:
                        sQuery = "insert into UserLayoutRights(RptID, UserID,LayoutID,LayoutRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values ('" + EscapeSqlText(RptId) + "'," + userID +","+ layoutID + ",'" + EscapeSqlText(layoutURights) + "'," + OwnerUserID + ",TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + OwnerUserID + ",TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        break;
                    case (int)clsMain.DataBase.MSSQL:
                        sQuery = "insert into UserLayoutRights(RptID, UserID,LayoutID,LayoutRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values ('" + EscapeSqlText(RptId) + "'," + userID + "," + layoutID +",'" + EscapeSqlText(layoutURights) + "'," + OwnerUserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + OwnerUserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        break;
                }

                MyLibrary.clsData.ExecuteCommand("OLEDB", sQuery, conStr);
            }
            catch (Exception)
            {
                throw;
            }
        }


        /// <summary>
        /// Updates rights text and modification stamp for the row keyed by report, user and layout;
        /// the BackEnd switch chooses Oracle TIMESTAMP or plain MSSQL string literals.
        /// </summary>
        public static void UpdateUserLayoutRights(string conStr, string RptId,int layoutID, string layoutURights, int userID, int OwnerUserId, int BackEnd)
        {
            string sQuery = "";
            try
            {
                switch (BackEnd)
                {
                    case (int)clsMain.DataBase.Oracle:
                        sQuery = "update UserLayoutRights set LayoutRights = '" + EscapeSqlText(layoutURights) + "',LastModifiedUserID = " + OwnerUserId + ",LastModifiedDateTime = TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where RptID = '" + EscapeSqlText(RptId) + "' and UserID = " + userID + " and LayoutID="+layoutID;
                        break;
                    case (int)clsMain.DataBase.MSSQL:
                        sQuery = "update UserLayoutRights set LayoutRights = '" + EscapeSqlText(layoutURights) + "',LastModifiedUserID = " + OwnerUserId + ",LastModifiedDateTime = '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where RptID = '" + EscapeSqlText(RptId) + "' and UserID = " + userID + " and LayoutID=" + layoutID;
                        break;
                }

                MyLibrary.clsData.ExecuteCommand("OLEDB", sQuery, conStr);
            }
            catch (Exception)
            {
                throw;
            }
        }
        #endregion

       
        /// <summary>
        /// Returns the names of all schedules that have a job for the report, each prefixed with a
        /// comma: schedules A and B give ",A,B" and none gives an empty string. It uses its own
        /// connection, not the shared one.
        /// </summary>
        public static string ChkReportIsSchedule(string conStr, string reportID)
        {
            string sQuery = "";
            System.Data.OleDb.OleDbConnection connection = null;
            System.Data.OleDb.OleDbDataReader sdr = null;
            System.Data.OleDb.OleDbCommand dcmd = null;
            try
            {
                connection = new System.Data.OleDb.OleDbConnection(conStr);
                connection.Open();

                dcmd = new System.Data.OleDb.OleDbCommand("select SM.ScheduleName from ScheduleJobsMaster SJM " +
                                                         " inner join ScheduleMaster SM on SJM.ScheduleID=SM.ScheduleID "+
                                                             "  where ReportID=?", connection);
                // OLE DB binds by position, so the single "?" marker takes this one value; null is
                // replaced by an empty string so the parameter always carries a value.
                dcmd.Parameters.AddWithValue("?", reportID ?? "");
                 sdr = dcmd.ExecuteReader();
               
                if (sdr != null)
                {
                    while (sdr.Read())
                    {
                        // Names are trimmed before joining, and callers that want a clean list
                        // must drop the leading comma.
                        sQuery = sQuery + "," + sdr["ScheduleName"].ToString().Trim() + "";
                    }
		        }
            }
            catch (Exception e)
            {
                // Errors are shown in a message box and not rethrown, so the caller gets whatever
                // names were read before the failure, possibly an empty string.
                MessageBox.Show(e.Message);
            }
            finally
            {
                if (dcmd != null)
                    dcmd.Dispose();
                if (sdr != null)
                    sdr.Close();
                if (connection != null && connection.State == ConnectionState.Open)
                    connection.Close();
            }
            return sQuery;

        }

        /// <summary>
        /// Deletes RptMain rows for a comma-separated list of report IDs in one transaction and
        /// returns the affected row count. On any error the transaction is rolled back and the
        /// exception rethrown; the connection is closed in finally either way.
        /// </summary>
        public static int DeleteReport(string conStr, string reportID)
        {
            System.Data.OleDb.OleDbConnection connection = new System.Data.OleDb.OleDbConnection(conStr);
            System.Data.OleDb.OleDbTransaction trans = null;
            int stat = 0;
            string sQuery = "";
            try
            {
                connection.Open();
                
                // Each comma-separated piece becomes one positional marker, so "'12','13'" builds
                // "In (?,?)" bound to 12 and 13 after UnquoteSqlText. A null or empty argument
                // yields one marker bound to an empty string.
                string[] reportIDs = (reportID ?? "").Split(',');
                string[] markers = new string[reportIDs.Length];
                for (int i = 0; i < reportIDs.Length; i++)
                {
                    markers[i] = "?";
                }
                sQuery = "Delete from RptMain where RptID In (" + string.Join(",", markers) + ")";
                trans = connection.BeginTransaction(System.Data.IsolationLevel.Chaos);
                if (connection.State == ConnectionState.Open)
                {
                    System.Data.OleDb.OleDbCommand command = new System.Data.OleDb.OleDbCommand(sQuery, connection);
                    for (int i = 0; i < reportIDs.Length; i++)
                    {
                        command.Parameters.AddWithValue("?", UnquoteSqlText(reportIDs[i]));
                    }
                    command.Transaction = trans;
                    stat = command.ExecuteNonQuery();
                    // Commit happens only after ExecuteNonQuery returns, so a failed delete leaves
                    // trans uncommitted and the catch block can roll it back.
                    trans.Commit();
                }
            }
            catch (Exception)
            {
                if (trans != null)
                    trans.Rollback();
                throw;
            }
            finally
            {
                if (connection.State == ConnectionState.Open)
                {
                    connection.Close();
                }
            }
            return stat;
        }

        #region ds and fn for query rights

        /// <summary>
        /// Refreshes the UserServerRights table with the data servers visible to the user. User 1
        /// gets every DataServer row; others get servers where their ServerRights text contains a 1
        /// anywhere, so "010" matches and "000" does not.
        /// </summary>
        public static void LoadQueryRightsData(DataSet dsQueryRights, int UserID, string conStr)
        {
            try
            {
                string strSQL = "";

                // The two branches return different columns: user 1's rows have no ServerRights or
                // OwnerUser, so code reading those columns must handle both shapes.
                if (UserID == 1)
                {
                    strSQL = "select ServerID,ServerName,ServerConnStr,ConnectionType from DataServer";

                }
                else
                {
                    strSQL = "select DS.ServerID,DS.ServerName,USR.ServerRights,DS.ServerConnStr,DS.ConnectionType,DS.OwnerUser from DataServer DS inner join UserServerRights  USR on Ds.ServerID = USR.ServerID where UserID=" + UserID + " and ServerRights Like '%1%'";
                }

                // Emptying the existing table before the fill keeps rows from an earlier server
                // list out of the new one.
                if (dsQueryRights.Tables.Contains("UserServerRights") == true)
                {
                    dsQueryRights.Tables["UserServerRights"].Clear();
                }


                clsData.GetDataSet("OLEDB", dsQueryRights, strSQL, conStr, "UserServerRights");               

            }
            catch (Exception)
            {
                throw;
            }
        }


        /// <summary>
        /// Refreshes QueryMaster with the queries on the selected server; user 1 sees all of them,
        /// any other user sees queries they own plus those where their QueryRights text is not
        /// empty.
        /// </summary>
        public static void GetQueryListFromSelServer(DataSet dsQueryRights, string conStr, int selServerID, int UserID)
        {
            try
            {
                string strSQL = "";

                if (UserID == 1)
                {
                    strSQL = "select QueryID,ServerID,QueryName,Query,QueryType,OwnerUser from QueryMaster where ServerID=" + selServerID;
                }
                else
                {
                    strSQL = "select QM.QueryID,QM.ServerID,QM.QueryName,QM.Query,QM.QueryType,QM.OwnerUser from QueryMaster QM where (QM.OwnerUser = " + UserID + " or QM.QueryID in " +
                             " (select QueryID from UserQueryRights UQR where QueryRights <> '' and UserID = " + UserID + ")) and QM.ServerID = " + selServerID;
                }

                if (dsQueryRights.Tables.Contains("QueryMaster") == true)
                {
                    dsQueryRights.Tables["QueryMaster"].Clear();
                }
                clsData.GetDataSet("OLEDB", dsQueryRights, strSQL, conStr, "QueryMaster");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Refreshes UserMaster with users holding a rights row on the selected server. User 1 gets
        /// all of them except the one named Admin; any other user gets only themselves and users
        /// whose OwnerUser is them. A user with several rights rows for the server appears once per
        /// row.
        /// </summary>
        public static void GetUsersListOfSelSever(DataSet dsQueryRights, int UserID, string conStr, int selServerID)
        {
            try
            {
                string strSQL = "";

                if (UserID == 1)
                {
                    strSQL = "select UM.UserID,UM.UserName from UserMaster UM inner join UserServerRights USR on UM.UserID = USR.UserID " +
                        "where USR.ServerID=" + selServerID + " and UM.UserName<>'Admin'";
                }
                else
                {
                    strSQL = "select UM.UserID,UM.UserName from UserMaster UM inner join UserServerRights USR on UM.UserID = USR.UserID " +
                                            "where USR.ServerID=" + selServerID + " and (UM.UserID=" + UserID + " or UM.OwnerUser=" + UserID + ")";
                }

                if (dsQueryRights.Tables.Contains("UserMaster") == true)
                {
                    dsQueryRights.Tables["UserMaster"].Clear();
                }
                clsData.GetDataSet("OLEDB", dsQueryRights, strSQL, conStr, "UserMaster");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Counts UserQueryRights rows for the user and query, returning 0 when the shared
        /// connection is not open; the key matches UpdateUserQueryRights, so zero means
        /// InsertUQueryRights should run instead.
        /// </summary>
        public static int CheckUQueryRightsExists(string conStr, int userId, int QueryID)
        {
            string sQuery = "";
            int intExists = 0;
            try
            {
                clsData.OpenConnection("OLEDB", conStr);
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    sQuery = "select count(*) from UserQueryRights where UserID = " + userId + " and QueryID = " + QueryID;
                    intExists = (int)MyLibrary.clsData.ExecuteCmdScalar("OLEDB", sQuery, conStr);
                }
            }
            catch (Exception) { throw; }
            finally
            {
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    MyLibrary.clsData.CloseConnection("OLEDB");
                }
            }
            return intExists;
        }

        /// <summary>
        /// Inserts one query rights row with QueryId written as a number and the rights text as an
        /// escaped literal; Backend picks the timestamp syntax, and OwnerUserID fills both the
        /// owner and last-modifier columns.
        /// </summary>
        public static void InsertUQueryRights(string conStr, int QueryId, string userRights, int userID, int OwnerUserID, int Backend)
        {
            string sQuery = "";
            try
            {
                switch (Backend)
                {
                    case (int)clsMain.DataBase.Oracle:
                        sQuery = "insert into UserQueryRights(QueryID, UserID, QueryRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values (" + QueryId + "," + userID + ",'" + EscapeSqlText(userRights) + "'," + OwnerUserID + ", TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + OwnerUserID + ", TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        break;
                    case (int)clsMain.DataBase.MSSQL:
                        sQuery = "insert into UserQueryRights(QueryID, UserID, QueryRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values (" + QueryId + "," + userID + ",'" + EscapeSqlText(userRights) + "'," + OwnerUserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + OwnerUserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        break;
                }

                MyLibrary.clsData.ExecuteCommand("OLEDB", sQuery, conStr);
            }
            catch (Exception)
            {
                throw;
            }
        }


        /// <summary>
        /// Sets the rights text and modification stamp of the row keyed by query and user, with
        /// TIMESTAMP literals for Oracle and plain strings for MSSQL.
        /// </summary>
        public static void UpdateUserQueryRights(string conStr, int QueryId, string userRights, int userID, int OwnerUserId, int BackEnd)
        {
            string sQuery = "";
            try
            {
                switch (BackEnd)
                {
                    case (int)clsMain.DataBase.Oracle:
                        sQuery = "update UserQueryRights set QueryRights = '" + EscapeSqlText(userRights) + "',LastModifiedUserID = " + OwnerUserId + ",LastModifiedDateTime = TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where QueryID = " + QueryId + " and UserID = " + userID;
                        break;
                    case (int)clsMain.DataBase.MSSQL:
                        sQuery = "update UserQueryRights set QueryRights = '" + EscapeSqlText(userRights) + "',LastModifiedUserID = " + OwnerUserId + ",LastModifiedDateTime = '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where QueryID = " + QueryId + " and UserID = " + userID;
                        break;
                }

                MyLibrary.clsData.ExecuteCommand("OLEDB", sQuery, conStr);
            }
            catch (Exception)
            {
                throw;
            }
        }
        #endregion
        
        #region loading Usage right form

        /// <summary>
        /// Builds the data behind the usage-rights screen for one query: an empty MainTable, the
        /// candidate users (Users), the query itself (QueryMaster) and its saved rights
        /// (UserQueryRights), all held in dsQRights.
        /// </summary>
        public static void LoadManageQryRghts(DataTable dtMain, DataSet dsQRights, String conStr, int ServerID, int QueryID, int UserID)
        {
            try
            {
                string sQuery = "";
                string sQuery1 = "";
                string sQuery2 = "";

                dtMain = new DataTable();
                string sQueryUser = "User Name";

                dtMain.TableName = "MainTable";

                // Tables.Add throws DuplicateNameException if dsQRights already holds a MainTable,
                // so a repeated call needs a fresh DataSet or that table removed first.
                dsQRights.Tables.Add(dtMain);

                clsData.OpenConnection("OLEDB", conStr);

                // First part: users with non-empty rights on the server, excluding user 1 and the
                // caller. Second part: the server's owner unless it is user 1. UNION ALL keeps
                // duplicates, so an owner who also holds a rights row appears twice. The
                // double-quoted alias lets the ORDER BY refer to "User Name".
                sQuery = "SELECT UM.UserID, UM.UserName As " + "\"" + sQueryUser + "\"" + " FROM UserMaster UM INNER JOIN UserServerRights U " +
                       "ON UM.UserID=U.UserID where U.UserID <> 1 AND  U.UserID <> " + UserID + " AND U.ServerID = "+ServerID+" and U.ServerRights <> '' " +
                       "UNION ALL SELECT UM.UserID, UM.UserName As " + "\"" + sQueryUser + "\"" +  " FROM UserMaster UM INNER JOIN DataServer U " +
                       "ON UM.UserID = U.OwnerUser WHERE U.ServerID = " + ServerID + " AND U.OwnerUser <> 1 Order By " + "\"" + sQueryUser + "\"" +  " Asc";
                // All three loads depend on the shared connection opened above; if it is not open
                // the DataSet keeps only the empty MainTable.
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {                    
                    if (dsQRights.Tables.Contains("Users") == true)
                    {
                        dsQRights.Tables["Users"].Clear();
                    }
                    clsData.GetDataSet("OLEDB", dsQRights, sQuery, conStr, "Users");

                   
                    sQuery1 = "select QueryID,QueryName,ServerID,OwnerUser from QueryMaster where QueryID=" + QueryID;
                    if (dsQRights.Tables.Contains("QueryMaster") == true)
                    {
                        dsQRights.Tables["QueryMaster"].Clear();
                    }
                    clsData.GetDataSet("OLEDB", dsQRights, sQuery1, conStr, "QueryMaster");

                    // Rights of user 1 are left out, matching its exclusion from the user list.
                    sQuery2 = "select QueryID,UserID,QueryRights from UserQueryRights where UserID<>1 and QueryID=" + QueryID;
                    if (dsQRights.Tables.Contains("UserQueryRights") == true)
                    {
                        dsQRights.Tables["UserQueryRights"].Clear();
                    }
                    clsData.GetDataSet("OLEDB", dsQRights, sQuery2, conStr, "UserQueryRights");
                }
            }
            catch (Exception)
            {
                throw;
            }
        }
        #endregion

        #region User Parameters
        public static DataTable GetUserParameterLists(string conStr)
        {
            DataTable dtUserParams = new DataTable();

            try
            {
                if (ds.Tables.Contains("ParameterMaster") == true)
                {
                    ds.Tables["ParameterMaster"].Clear();
                }
                // Only parameters with ParaBaseType 1 are loaded, into a new table returned to the
                // caller.
                clsData.GetDataTable("OLEDB", dtUserParams, "select * from ParameterMaster where ParaBaseType = 1", conStr, "ParameterMaster");
            }
            catch (Exception)
            {
                throw;
            }
            return dtUserParams;
        }

        /// <summary>
        /// Returns UserID, UserName and the extra columns named in UserParams for every user (user
        /// 1) or for the users owned by UserID. UserParams is appended right after UserName, so it
        /// must start with a comma, e.g. ",Dept,Grade" gives "select UserID,UserName,Dept,Grade
        /// from UserMaster".
        /// </summary>
        public static DataTable GetUserParamValues(string conStr, int UserID, string UserParams)
        {
            DataTable dt = new DataTable();

            try
            {
                string sQuery = "";

                if (UserID == 1)
                {
                    sQuery = "select UserID,UserName" + UserParams + " from UserMaster";
                }
                else
                {
                    sQuery = "select UserID,UserName" + UserParams + " from UserMaster where OwnerUser=" + UserID;
                }


                clsData.GetDataTable("OLEDB", dt, sQuery, conStr, "UserParameters");
            }
            catch (Exception)
            {
                // When the query fails the exception is not rethrown: each requested name is
                // checked against UserMaster through IsColumnExists, the first one that is absent
                // is reported in a message box, and the loop stops. The caller then gets the
                // unfilled table.
                string[] arrUsrParam;

                if (UserParams.Contains(",") == false)
                {
                    arrUsrParam = UserParams.Split(' ');
                }
                else
                {
                    arrUsrParam = UserParams.Split(',');
                }

                if (arrUsrParam.Length > 0)
                {
                    for (int i = 0; i < arrUsrParam.Length; i++)
                    {
                        object obj = IsColumnExists(conStr, "UserMaster", arrUsrParam[i].ToString().Trim());
                        // Convert.ToInt32 accepts whatever numeric type COUNT(*) comes back as, so
                        // a zero means the column was not found.
                        if (Convert.ToInt32(obj) == 0)
                        {
                            MessageBox.Show(arrUsrParam[i].ToString().Trim() + " column does not exists", clsConstants.ProductName + " " + clsConstants.User_ModuleName, MessageBoxButtons.OK, MessageBoxIcon.Error);

                            break;
                        }
                    }
                }


            }
            return dt;
        }
        #endregion

        #region LDAP Authentication
        /// <summary>
        /// Refreshes ControlCenter in the given DataSet with the rows carrying the fixed control
        /// flag; callers read the LDAP settings from that table.
        /// </summary>
        public static void IsLDAPAuthenticate(DataSet ds, string conStr)
        {
            string strSQL = "";

            try
            {
                strSQL = "select * from ControlCenter where ControlFlag='LDAUTHSVR'";

                if (ds.Tables.Contains("ControlCenter") == true)
                {
                    ds.Tables["ControlCenter"].Clear();

                }

                clsData.GetDataSet("OLEDB", ds, strSQL, conStr, "ControlCenter");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Returns the boxed COUNT(*) of matching columns from SQL Server's SYSCOLUMNS catalog: 1
        /// when the column exists, 0 when it does not or when OBJECT_ID finds no such table and
        /// yields NULL. Both names are quote-escaped before being placed in the literals.
        /// </summary>
        public static object IsColumnExists(string conStr,string tableName,string colName)
        {
            object obj = null;

            string sQuery;
            try
            {
                sQuery = "SELECT COUNT(*) FROM SYSCOLUMNS WHERE ID = OBJECT_ID('"+ EscapeSqlText(tableName) + "') AND Name = '"+ EscapeSqlText(colName) + "'";
                obj = clsData.ExecuteCmdScalar("OLEDB", sQuery, conStr);

            }
            catch (Exception)
            {
                throw;
            }
            return obj;
        }

        /// <summary>
        /// Refreshes the CheckDomains table with every LDAPDomains row, emptying old rows first.
        /// </summary>
        public static void GetLDAPDomainData(DataSet ds, string conStr)
        {
            string sQuery;
            try
            {
                sQuery = "select * from LDAPDomains";

                if (ds.Tables.Contains("CheckDomains") == true)
                {
                    ds.Tables["CheckDomains"].Clear();

                }

                clsData.GetDataSet("OLEDB", ds, sQuery, conStr, "CheckDomains");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Loads only the column layout of tableName into ds under the name tableCaption; tableName
        /// is inserted into the SQL as written, so it must be a plain table name.
        /// </summary>
        public static void GetTableSchema(DataSet ds, string conStr,string tableName,string tableCaption)
        {
            string sQuery = "";

            try
            {
                // The always-false condition returns no rows, so the fill yields the columns and
                // their types with an empty table.
                sQuery = "select * from "+ tableName +" where 1=2";

                if (ds.Tables.Contains(tableCaption) == true)
                {
                    ds.Tables[tableCaption].Clear();

                }

                clsData.GetDataSet("OLEDB", ds, sQuery, conStr, tableCaption);
            }
            catch (Exception)
            {
                throw;
            }
        }
        #endregion
    }
}
