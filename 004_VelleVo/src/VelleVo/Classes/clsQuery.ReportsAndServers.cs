/*
 * Builds and runs the SQL for the report-design and server-administration screens. Each method
 * clears or removes a named table in a DataSet, assembles a query string in the shared
 * strStaticQuery or cmdStr field, and hands that string to clsData. clsData then fills the table,
 * runs a command or returns a scalar. The report methods work on the DataSet the caller passes in.
 * Most server and user-right methods work on the class-level ds and return it, so successive calls
 * share and replace the same named tables. Text values pass through QuoteSql before they go inside
 * quoted literals, while numeric ids are concatenated directly. getUserMaster(str, UserName,
 * svrid) reads the UserServerRights table, so a call that loads that table, such as
 * getServerRights, must come first.
 */
using System;
using System.Data;
using System.Data.OleDb;
using System.Windows.Forms;

namespace VelleVo.Classes
{
    public static partial class clsQuery
    {
        /// <summary>
        /// Doubles each single quote so a text value cannot end the SQL literal it is placed in;
        /// for example O'Neil becomes O''Neil. A null value stays null.
        /// </summary>
        private static string QuoteSql(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        public static DataSet GetQueryMasterSchema(DataSet ds, string conStr)
        {
            try
            {
                // The condition 1=2 is never true, so the fill brings back the column layout of
                // the joined query with no rows. Callers get an empty ReportQueries table shaped
                // for new entries.
                strStaticQuery = "Select qm.QueryID,ds.ServerName,qm.QueryName,qm.Query From QueryMaster qm inner join Dataserver ds on ds.serverid=qm.serverid Where 1=2";
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, conStr, "ReportQueries");
            }
            catch (Exception)
            {
                throw;
            }
            return ds;
        }

        public static DataSet GetLayout_StaticSchema(DataSet ds, string conStr)
        {
            try
            {
                // The old table is removed rather than cleared, so the schema-only fill below
                // builds the Layout_static columns again from scratch instead of reusing an
                // earlier table's columns.
                if (ds.Tables.Contains("Layout_static") == true)
                {
                    ds.Tables.Remove("Layout_static");
                }
                strStaticQuery = "Select * From Layout_static Where 1=2";
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, conStr, "Layout_static");
            }
            catch (Exception)
            {
                throw;
            }
            return ds;
        }


        public static DataSet GetSelectedReportData(string RptId, DataSet ds, string conStr, string TblName)
        {
            try
            {
                // Clearing the rows but keeping the table means the fill reloads into the existing
                // columns, and rows from an earlier report do not mix with the new ones.
                if (ds.Tables.Contains(TblName) == true)
                {
                    ds.Tables[TblName].Clear();
                }
                // TblName is placed into the FROM clause as given, so it must be an exact table
                // name that has an RptID column. Only RptId is quote-escaped.
                strStaticQuery = "Select * From " + TblName + " where RptID='" + QuoteSql(RptId) + "'";
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, conStr, TblName);
            }
            catch (Exception)
            {
                throw;
            }
            return ds;
        }


        public static DataSet GetSubReportData(string RptName, int DomainId, DataSet ds, string constr, string TblName)
        {
            try
            {
                if (ds.Tables.Contains(TblName) == true)
                {
                    ds.Tables[TblName].Clear();
                }
                // Looks up the sub-report by its heading text within one domain. The rows go into
                // whatever table name the caller supplies, not a table named RptMain.
                strStaticQuery = "Select * From RptMain Where RptHead='" + QuoteSql(RptName) + "' and DomainID=" + DomainId + "";
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, constr, TblName);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return ds;
        }

        public static void UpdateTableData(DataSet ds, string conStr, string TblName)
        {
            try
            {
                // The select over the whole table is passed to clsData.dbUpdate together with the
                // table name. The pending row changes in ds.Tables[TblName] are written back
                // through it.
                strStaticQuery = "Select * From " + TblName;
                clsData.dbUpdate("OLEDB", ds, strStaticQuery, conStr, TblName);
            }
            catch (Exception)
            {
                throw;
            }
        }

        //Desc   ----Get Report Level

        public static DataSet GetRptLevelData(string RptId, int DomainId, DataSet ds, string conStr)
        {
            try
            {
                if (ds.Tables.Contains("RptLevel"))
                {
                    ds.Tables["RptLevel"].Clear();
                }
                // RptId is quoted as text while DomainId is an integer concatenated directly. For
                // example, RptId R1 and DomainId 4 give Rptid='R1' and Domainid=4.
                strStaticQuery = "Select * From RptLevel Where Rptid='" + QuoteSql(RptId) + "' and Domainid=" + DomainId + "";
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, conStr, "RptLevel");
            }
            catch (Exception)
            {
                throw;
            }
            return ds;
        }

        //Desc   ----Get Relation Report


        public static DataSet GetRptstaticRelationData(string RptId, int DomainId, DataSet ds, string conStr)
        {
            try
            {
                if (ds.Tables.Contains("StaticRelation"))
                {
                    ds.Tables["StaticRelation"].Clear();
                }
                // The table is filled under the name StaticRelation, which must match the name
                // checked above so that repeated calls clear the old rows instead of adding to
                // them.
                strStaticQuery = "select * From staticRelation Where Rptid='" + QuoteSql(RptId) + "' and DomainId=" + DomainId + "";
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, conStr, "StaticRelation");
            }

            catch (Exception)
            {
                throw;
            }
            return ds;
        }

        //Desc  ----Delete Static Relation

        public static void DeleteStaticRelation(int RelId, string RptId, int DomainId, string conStr)
        {
            try
            {
                // A row is deleted only when all three keys match: relation id, report id and
                // domain.
                strStaticQuery = "Delete From StaticRelation Where RelationId=" + RelId + " and RptId='" + QuoteSql(RptId) + "' and DomainId=" + DomainId + "";
                clsData.ExecuteCommand("OLEDB", strStaticQuery, conStr);
            }
            catch (Exception)
            {
                throw;
            }
        }

        //Desc  ---- Get Selected Report Static Layout 
        public static DataSet GetSelectedRptstaticLayout(string RptId, int DomainId, DataSet ds, string conStr)
        {
            try
            {
                if (ds.Tables.Contains("Layout_static"))
                {
                    ds.Tables["Layout_static"].Clear();
                }
                // This fills the same Layout_static table that GetLayout_StaticSchema prepares, so
                // the loaded rows use that layout.
                strStaticQuery = "Select * From Layout_Static Where Rptid='" + QuoteSql(RptId) + "' and DomainId=" + DomainId + "";
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, conStr, "Layout_static");
            }
            catch (Exception)
            {
                throw;
            }
            return ds;
        }



        //Code written for Server Master



        public static DataSet getConnType(string str, DataSet ds)
        {

            cmdStr = "";
            try
            {
                // Opens the shared connection first. The fill below still receives the connection
                // string, and this method never closes the connection.
                clsData.OpenConnection("OLEDB", str);

                if (ds.Tables.Contains("ConnectionType") == true)
                { ds.Tables["ConnectionType"].Clear(); }
                // Only active connection types are listed, in alphabetical order.
                cmdStr = "Select * from ConnectionType where IsActive = 1 Order By ConnectionType Asc ";
                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "ConnectionType");



            }
            catch (Exception)
            {
                throw;
            }
            return (ds);

        }

        public static DataSet GetSchema(string str,int App_mode, int SvrID, DataSet ds)
        {

            cmdStr = "";
            try
            {

                // App_mode 0 loads an empty DataServer table (1=2 matches nothing) so a new server
                // can be entered. Any other mode loads the single row for SvrID.
                if (App_mode == 0)
                {
                    cmdStr = "Select * from DataServer where 1=2";
                }
                else
                {
                    if (ds.Tables.Contains("DataServer") == true)
                    { ds.Tables["DataServer"].Clear(); }
                    // The integer id is written inside quotes; for example, SvrID 7 gives ServerID
                    // = '7'.
                    cmdStr = "Select * from DataServer where ServerID = '" + SvrID + "'";
                }
                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "DataServer");
                // Closes the shared connection after the fill, including in the schema-only case.
                clsData.CloseConnection("OLEDB");

           
            }
            catch (Exception)
            {
                throw;
            }
            return (ds);
        }

        public static object ExistServernm(string servernm, string str)
        {
            object ExistServerName;

            try
            {
                cmdStr = "";
                cmdStr = "Select * from DataServer Where ServerName='" + QuoteSql(servernm) + "'";
                // The result of the scalar call on a select * is returned as received, with no
                // conversion. Callers decide whether a value means the name is taken.
                ExistServerName = clsData.ExecuteCmdScalar("OLEDB", cmdStr, str);


            }
            catch (Exception)
            {
                throw;
            }

            return (ExistServerName);
        }

        public static DataSet getUserServerRights(string str, int UserId, int ServerId)
        {
            cmdStr = "";

            string str1;

            // No try block here, so any failure goes straight to the caller. The existing
            // UserServerRights rows are cleared so only this query's rows remain.
            if (ds.Tables.Contains("UserServerRights") == true)
            {
                ds.Tables["UserServerRights"].Clear();
            }

            // ServerId 0 means the user's rights on every server. Any other value narrows the
            // result to that one server.
            if (ServerId == 0)
            {
                cmdStr = "Select * from UserServerRights where UserID = '" + UserId + "'";
                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserServerRights");
            }
            else
            {
                str1 = "Select * from UserServerRights where ServerID = '" + ServerId + "' and UserID = '" + UserId + "'";
                clsData.GetDataSet("OLEDB", ds, str1, str, "UserServerRights");
            }
            return (ds);
        }

        public static DataSet LoadServerDetails(string str, string UserName, int UserId)
        {

            try
            {
                cmdStr = "";

                clsData.OpenConnection("OLEDB", str);

                // The server list is loaded only when the shared connection actually opened.
                // Otherwise ds is returned with whatever DataServer table it already held.
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {

                    // The test is an exact, case-sensitive match on the name Admin. Every other
                    // user gets only the servers returned by the User_AssignServerDetails
                    // procedure.
                    if (UserName != "Admin")
                    {
                        // The table is removed rather than cleared because the two branches can
                        // return different column sets.
                        if (ds.Tables.Contains("DataServer") == true) { ds.Tables.Remove("DataServer"); };

                        OleDbCommand cmd = new OleDbCommand("User_AssignServerDetails", clsConstants.OLEDBcon);
                        cmd.CommandType = CommandType.StoredProcedure;
                        // The user id is bound as a command parameter instead of being
                        // concatenated into the text.
                        cmd.Parameters.AddWithValue("@UserId", UserId);
                        OleDbDataAdapter ODBDAD = new OleDbDataAdapter(cmd);
                        ODBDAD.Fill(ds, "DataServer");
                    }
                    else
                    {
                        if (ds.Tables.Contains("DataServer") == true) { ds.Tables.Remove("DataServer"); };

                        // For Admin, the procedure name getServerData is passed on as the command
                        // string.
                        cmdStr = "getServerData";
                        clsData.GetDataSet("OLEDB", ds, cmdStr, str, "DataServer");
                    }
                    
                    clsData.CloseConnection("OLEDB");
                }
            }
            catch (Exception)
            {

                throw;
            }
            return (ds);
        }

        public static string ShowConnStr(string str)
        {
          

            try
            {
                cmdStr = "";
                if (ds.Tables.Contains("ControlCenter") == true) { ds.Tables.Remove("ControlCenter"); };
                cmdStr = "Select ControlValue from ControlCenter  where  ControlFlag = 'SCS'";
                // Reads the single ControlValue stored under the SCS flag. It is stored in the
                // showConnstr field and also returned.
                showConnstr = clsData.ExecuteCmdScalar("OLEDB", cmdStr, str).ToString();

            }
            catch (Exception)
            {

                throw;
            }
            return (showConnstr);
        }

        public static object TestServer(string str, int ServerId)
        {
            object str1;


            try
            {
                cmdStr = "";
                if (ds.Tables.Contains("DataServer") == true) { ds.Tables.Remove("DataServer"); };
                // Returns only the stored connection string of the server, for the caller to test.
                cmdStr = "Select ServerConnStr from DataServer Where ServerID = " + ServerId + "";
                str1 = clsData.ExecuteCmdScalar("OLEDB", cmdStr, str);
            }
            catch (Exception)
            {

                throw;
            }

            return (str1);
        }

        public static DataSet LoadConnection(string str)
        {
            try
            {
                cmdStr = "";
                cmdStr = "Select * from ConnectionType";
                // Unlike getConnType, this loads every connection type, active or not, and in no
                // set order.
                if (ds.Tables.Contains("ConnectionType") == true) { ds.Tables["ConnectionType"].Clear(); }
                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "ConnectionType");
            }
            catch (Exception)
            {
                throw;
            }
            return (ds);
        }

        public static void DeleteCurrentServer(string str, int ServerId)
        {
            try
            {
                cmdStr = "";
                clsData.OpenConnection("OLEDB", str);

                // Removes the server row first and then every user-rights row that refers to it.
                // Each delete runs as its own command.
                cmdStr = "Delete From DataServer Where ServerId =" + ServerId + "";
                clsData.ExecuteCommand("OLEDB", cmdStr, str);

                cmdStr = "Delete From UserServerRights Where ServerID =" + ServerId + "";
                clsData.ExecuteCommand("OLEDB", cmdStr, str);

                clsData.CloseConnection("OLEDB");
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static DataSet UpdateServer(string str, DataSet ds1)
        {
            try
            {
                cmdStr = "";

                cmdStr = "Select * from DataServer";
                clsData.OpenConnection("OLEDB", str);
                // The changes held in ds1's DataServer table are written back through the select
                // over DataServer.
                clsData.dbUpdate("OLEDB", ds1, cmdStr, str, "DataServer");
                clsData.CloseConnection("OLEDB");
            }
            catch (Exception)
            {
                throw;
            }
            return (ds);
        }

        public static DataSet getUserRights(string str, int UserId, int DomainId)
        {
            try
            {
                cmdStr = "";
                // Loads the user's menu-rights row or rows for one domain into ds.UserRights,
                // replacing earlier rows.
                cmdStr = "Select * from UserRights where UserID = " + UserId + " And DomainId = " + DomainId + "";
                if (ds.Tables.Contains("UserRights") == true) { ds.Tables["UserRights"].Clear(); }
                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserRights");
            }
            catch (Exception)
            {
                throw;
            }
            return (ds);
        }
       
 

        public static DataSet GetRptLevelByRptId(string Constr, string RptId)
        {
            try
            {
                cmdStr = "";
                
                // RptLevel is removed, not cleared, so the fill below rebuilds it for all levels
                // of the report across every domain.
                if (ds.Tables.Contains("RptLevel") == true) { ds.Tables.Remove("RptLevel"); };
                cmdStr = "SELECT * FROM RptLevel Where RptID ='" + QuoteSql(RptId) + "'";
                
                clsData.GetDataSet("OLEDB", ds, cmdStr, Constr, "RptLevel");
            }
            catch (Exception)
            {
                throw;
            }
            return (ds);
        }


        public static DataSet getDataSerevr(string str, DataSet ds1)
        {
            cmdStr = "";
            try
            {
                if (ds.Tables.Contains("DataServer") == true) { ds.Tables.Remove("DataServer"); };

                // Leading and trailing spaces in the command text have no effect. Servers come
                // back sorted by name into ds1.
                cmdStr = " Select * From DataServer Order By ServerName Asc ";
                clsData.GetDataSet("OLEDB", ds1, cmdStr, str, "DataServer");
            }
            catch (Exception)
            {
                throw;
            }
            return (ds1);
        }

        public static object getMaxServerID(string str)
        {
            cmdStr = "";
            object MaxServerId;

            try
            {
                // Returns the raw MAX result. Callers derive the next server id from it.
                cmdStr = "Select Max(ServerID) from DataServer";
                MaxServerId = clsData.ExecuteCmdScalar("OLEDB", cmdStr, str);
            }
            catch (Exception)
            {
                throw;
            }
            return MaxServerId;
        }

        public static DataSet getDataByServerID(string str, int ServerId)
        {
            cmdStr = "";
            try
            {
                if (ds.Tables.Contains("DataServer") == true) { ds.Tables["DataServer"].Clear(); }
                // ServerId is the key, so at most one row is expected; the ORDER BY does not
                // change a single-row result.
                cmdStr = "Select * From DataServer Where ServerId = " + ServerId + " Order By ServerName Asc ";
                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "DataServer");
            }
            catch (Exception)
            {
                throw;
            }

            return (ds);
        }

        public static DataSet getUserMaster(string str, DataSet ds1)
        {
            cmdStr = "";
            try
            {
                if (ds.Tables.Contains("UserMaster") == true) { ds.Tables.Remove("UserMaster"); };

                // The '"' characters build the column aliases "User Id" and "User Name" as quoted
                // identifiers. UserID 1 is left out of the list.
                cmdStr = "Select UserId As " + '"' + "User Id" + '"' + " ,Username As " + '"' + "User Name" + '"' + "  from UserMaster where UserID <> 1 Order By UserName Asc ";
                clsData.GetDataSet("OLEDB", ds1, cmdStr, str, "UserMaster");
            }
            catch (Exception)
            {
                throw;
            }

            return (ds1);
        }

        public static DataSet getUserDataByUserID(string str, int UserID)
        {
            cmdStr = "";
            try
            {
                if (ds.Tables.Contains("UserMaster") == true) { ds.Tables.Remove("UserMaster"); }

                cmdStr = "Select * from UserMaster where UserID = " + UserID + " Order By UserName Asc ";
                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserMaster");
            }
            catch (Exception)
            {
                throw;
            }

            return (ds);
        }

        public static DataSet getUserServerRightsByServerID(string str, int ServerId)
        {
            cmdStr = "";

            try
            {
                if (ds.Tables.Contains("UserServerRights") == true) { ds.Tables["UserServerRights"].Clear(); }
                // Lists rights for every user on the server except UserID 1.
                cmdStr = " SELECT ServerID, UserID, ServerRights FROM UserServerRights where UserID <> 1 AND ServerID = " + ServerId + "";
                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserServerRights");
            }
            catch (Exception)
            {
                throw;
            }
            return (ds);
        }

        public static int countServerRights(string str, int UserId, int ServerId)
        {
            cmdStr = "";
            int rowcount;

            try
            {
                cmdStr = "Select Count(*) from UserServerRights where UserID = " + UserId + " and ServerID = " + ServerId + "";
                // The count of rights rows for this user and server. SaveRights treats 0 as insert
                // and any other value as update.
                rowcount = Convert.ToInt32(clsData.ExecuteCmdScalar("OLEDB", cmdStr, str));

            }
            catch (Exception)
            {
                throw;
            }

            return (rowcount);
        }

        public static void SaveRights(string str, int ServerCount, int UserId, int ServerId, String rights, int LoginUserID,
            int Backend)
        {
            try
            {
                cmdStr = "";
                // ServerCount 0 inserts a new rights row. Any other count updates the existing row
                // for the server and user.
                if (ServerCount == 0)
                {
                    // Oracle gets TIMESTAMP literals and MSSQL gets plain quoted strings, both in
                    // yyyy-MM-dd HH:mm:ss form. For any other backend value, no command is run.
                    if (Backend == (int)clsMain.DataBase.Oracle)
                    {
                        // Now is read twice, so CreatedDateTime and LastModifiedDateTime can
                        // differ if the clock changes between the two calls.
                        cmdStr = "insert into UserServerRights(ServerID, UserID, ServerRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values (" + ServerId + "," + UserId + ",'" + QuoteSql(rights) + "'," + LoginUserID + ",TIMESTAMP '" + System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + LoginUserID + ",TIMESTAMP '" + System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        clsData.ExecuteCommand("OLEDB", cmdStr, str);
                    }
                    else if (Backend == (int)clsMain.DataBase.MSSQL)
                    {
                        cmdStr = "insert into UserServerRights(ServerID, UserID, ServerRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values (" + ServerId + "," + UserId + ",'" + QuoteSql(rights) + "'," + LoginUserID + ",'" + System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + LoginUserID + ",'" + System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        clsData.ExecuteCommand("OLEDB", cmdStr, str);
                    }
                }
                else
                {
                    if (Backend == (int)clsMain.DataBase.Oracle)
                    {
                        cmdStr = "update UserServerRights set ServerRights = '" + QuoteSql(rights) + "',LastModifiedUserID = " + LoginUserID + ",LastModifiedDateTime = TIMESTAMP '" + System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where ServerID = " + ServerId + " and UserID = " + UserId + "";
                        clsData.ExecuteCommand("OLEDB", cmdStr, str);
                    }
                    else if (Backend == (int)clsMain.DataBase.MSSQL)
                    {
                        cmdStr = "update UserServerRights set ServerRights = '" + QuoteSql(rights) + "',LastModifiedUserID = " + LoginUserID + ",LastModifiedDateTime = '" + System.DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'  where ServerID = " + ServerId + " and UserID = " + UserId + "";
                        clsData.ExecuteCommand("OLEDB", cmdStr, str);
                    }
                }
            }

            catch (Exception)
            {
                throw;
            }
        }

        public static DataSet GetData(string str, int UserID, int svrid, string UserName)
        {

            try
            {
                cmdStr = "";
                clsData.OpenConnection("OLEDB", str);
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    if (UserName != "Admin")
                    {
                        // A non-Admin user sees servers they own plus servers where their rights
                        // string is not empty.
                        cmdStr = "  Select Ds.ServerID,Ds.ServerName  from DataServer ds Where (ds.OwnerUser = '" + UserID + "' or ds.ServerID in(select ServerID from UserServerRights us where us.UserID = '" + UserID + "'  And  us.ServerRights <> ''))";
                    }
                    else
                    {
                        cmdStr = "Select ServerID,ServerName from DataServer Order By ServerName asc ";
                    }

                    // DataServer and UserMaster are both removed before loading, so the two result
                    // sets replace each other's earlier columns.
                    if (ds.Tables.Contains("DataServer") == true) { ds.Tables.Remove("DataServer"); }
                    clsData.GetDataSet("OLEDB", ds, cmdStr, str, "DataServer");

                    // Admin's user list for svrid includes the Admin user and has no ordering.
                    // Other callers get the list without Admin, sorted by name.
                    if (UserName == "Admin")
                    {
                        cmdStr = "Select UserMaster.UserID,UserMaster.UserName  from UserMaster inner join UserServerRights on UserServerRights.UserID=UserMaster.UserID " +
                            " where UserServerRights.ServerID = '" + svrid + "' And ServerRights <> '' ";
                    }
                    else
                    {
                        cmdStr = "Select UserMaster.UserID,UserMaster.UserName  from UserMaster inner join UserServerRights on UserServerRights.UserID=UserMaster.UserID " +
                             " where UserServerRights.ServerID = '" + svrid + "' And ServerRights <> '' And UserName <> 'Admin'  Order By UserName asc ";
                    }

                    if (ds.Tables.Contains("UserMaster") == true) { ds.Tables.Remove("UserMaster"); }

                    clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserMaster");
                }
            }
            catch (Exception)
            {
                throw;
            }

            return (ds);
        }

        public static DataSet getUserRightsByID(string str, int UserID, int LoginUserID)
        {
            try
            {
                cmdStr = "";
                if (ds.Tables.Contains("UserRights") == true) { ds.Tables.Remove("UserRights"); }
                // Lists every user except the given user, the logged-in user and Admin, under the
                // table name UserRights.
                cmdStr = "Select UserID,UserName from UserMaster Where UserID <> " + UserID + " And UserID <> " + LoginUserID + " And UserName <> 'Admin' ";
                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserRights");
            }
            catch (Exception)
            {
                throw;
            }

            return (ds);
        }

        public static DataSet getServerRights(string str, int svrid, int UserId)
        {

            try
            {
                cmdStr = "";
                if (ds.Tables.Contains("UserServerRights") == true) { ds.Tables["UserServerRights"].Clear(); }
                // UserID 1 gets every user's non-empty rights on the server. Any other id gets
                // only its own row, even if empty.
                if (UserId != 1)
                {
                    cmdStr = "Select ServerID,UserID,ServerRights from UserServerRights Where ServerID = " + svrid + " And UserID = " + UserId + "";
                    clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserServerRights");
                }
                else
                {
                    cmdStr = "Select ServerID,UserID,ServerRights from UserServerRights Where ServerID = " + svrid + " And ServerRights <> '' ";
                    clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserServerRights");
                }
            }
            catch (Exception)
            {
                throw;
            }
            return (ds);
        }

        public static DataSet getUserMaster(string str, string UserName, int svrid)
        {
            try
            {
                cmdStr = "";
                // Depends on ds.Tables["UserServerRights"] already existing. The indexer returns
                // null for a missing table, so calling this before getServerRights throws.
                if (ds.Tables["UserServerRights"].Rows.Count == 0)
                {
                    if (ds.Tables.Contains("UserMaster") == true) { ds.Tables["UserMaster"].Clear(); }

                    // When nobody holds rights on the server, only the Admin user is listed.
                    cmdStr = "Select UserID,UserName from UserMaster Where UserName = 'Admin' Order By UserName Asc ";
                    clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserMaster");
                }
                else
                {
                    if (ds.Tables.Contains("UserMaster") == true) { ds.Tables["UserMaster"].Clear(); }
                    if (UserName != "Admin")
                    {
                        cmdStr = "Select UserMaster.UserID,UserMaster.UserName  from UserMaster inner join UserServerRights on UserServerRights.UserID=UserMaster.UserID " +
          " where UserServerRights.ServerID = '" + svrid + "' And ServerRights <> '' And UserName <> 'Admin' Order By UserName Asc ";
                    }
                    else
                    {
                        cmdStr = "Select UserMaster.UserID,UserMaster.UserName  from UserMaster inner join UserServerRights on UserServerRights.UserID=UserMaster.UserID " +
           " where UserServerRights.ServerID = '" + svrid + "' And ServerRights <> '' Order By UserName Asc ";
                    }



                    clsData.GetDataSet("OLEDB", ds, cmdStr, str, "UserMaster");
                }

            }
            catch (Exception)
            {
                throw;
            }

            return (ds);
        }



    }



}
