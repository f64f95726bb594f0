/*
 * Runs the SQL behind login, user and domain lists, dashboards, KPI trend images and per-server
 * rights, mostly over the OLE DB connection held in clsConstants.OLEDBcon and, for one user list,
 * over an Oracle connection. Most methods take a connection string, build SQL text by
 * concatenation (text values through SqlQuote, numbers as plain integers) and pass it to clsData,
 * which fills a named table in a DataSet or executes the command. Most loaders clear or remove
 * their named table first, so the earlier rows are gone before each fill. The static ds field is
 * shared by SaveCopyRights, the dashboard methods, UpdateData and the KPI delete, and
 * SaveCopyRights reads ds's UserServerRights table, so that table must already be loaded into ds
 * before it runs.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.OleDb;
using System.Data.OracleClient;
using System.Globalization;

namespace VelleVo.Classes
{
    public static partial class clsQuery
    {
        /// <summary>
        /// Doubles each single quote so the value can sit inside a '...' literal in SQL text or in
        /// a DataTable.Select filter; e.g. it's becomes it''s. Null comes back as null, which
        /// string concatenation turns into nothing between the quotes.
        /// </summary>
        private static string SqlQuote(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        #region Copyrights

        /// <summary>
        /// Writes ServerRights for user UserId on server ServerId: ServerCount 0 inserts a row, any
        /// other value updates the row matching ServerID and UserId. The rights text is copied from
        /// the first row of ds's UserServerRights table with the same ServerID; when there is none,
        /// only a caller whose UserID is 1 writes the fixed value "1,2,3", and otherwise nothing is
        /// written. UserID (capital D) is recorded as OwnerUser and LastModifiedUserID.
        /// </summary>
        public static void SaveCopyRights(string str, int ServerCount, int UserId,
            string ServerId, int UserID, int BackEnd)
        {
            string sqlCmd = "";
            string CrStr = "";
            try
            {
                clsData.OpenConnection("OLEDB", str);

                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    // ds.Tables returns null for a missing name, so ds must already hold a
                    // UserServerRights table or this throws NullReferenceException.
                    DataRow[] dRow = ds.Tables["UserServerRights"].Select("ServerID='" + SqlQuote(ServerId) + "'");
                    // Parsing and re-printing the id puts only an integer's sign and digits into
                    // the SQL: "007" becomes 7, and "12a" throws FormatException before any
                    // command runs.
                    string serverIdNum = long.Parse(ServerId, NumberStyles.Integer, CultureInfo.InvariantCulture).ToString(CultureInfo.InvariantCulture);
                    if (ServerCount == 0)
                    {
                        if (dRow.Length != 0)
                        {
                            // BackEnd 3 writes the times as TIMESTAMP 'yyyy-MM-dd HH:mm:ss'
                            // literals and BackEnd 9 as plain quoted strings; here and in the
                            // insert branch below, any other BackEnd value inserts nothing.
                            if (BackEnd == 3)
                            {
                                CrStr = dRow[0]["ServerRights"].ToString();
                                sqlCmd = "insert into UserServerRights(ServerID, UserID, ServerRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values (" +
                                        serverIdNum + "," + UserId + ",'" + SqlQuote(CrStr) + "'," + UserID + ",TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + UserID + ",TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                                clsData.ExecuteCommand("OLEDB", sqlCmd, str);
                            }
                            else if (BackEnd == 9)
                            {
                                CrStr = dRow[0]["ServerRights"].ToString();
                                sqlCmd = "insert into UserServerRights(ServerID, UserID, ServerRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values (" +
                                        serverIdNum + "," + UserId + ",'" + SqlQuote(CrStr) + "'," + UserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + UserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                                clsData.ExecuteCommand("OLEDB", sqlCmd, str);
                            }
                        }
                        else
                        {
                            if (UserID == 1)
                            {
                                if (BackEnd == 3)
                                {
                                    CrStr = "1,2,3";
                                    sqlCmd = "insert into UserServerRights(ServerID, UserID, ServerRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values (" +
                                        serverIdNum + "," + UserId + ",'" + SqlQuote(CrStr) + "'," + UserID + ",TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + UserID + ",TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                                    clsData.ExecuteCommand("OLEDB", sqlCmd, str);
                                }
                                else if (BackEnd == 9)
                                {
                                    CrStr = "1,2,3";
                                    sqlCmd = "insert into UserServerRights(ServerID, UserID, ServerRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values (" +
                                        serverIdNum + "," + UserId + ",'" + SqlQuote(CrStr) + "'," + UserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + UserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                                    clsData.ExecuteCommand("OLEDB", sqlCmd, str);
                                }
                            }
                        }
                    }
                    else
                    {
                        // The UPDATE's WHERE pairs the parsed server id with UserId, so it touches
                        // only that user and server; if no such row exists, nothing changes and no
                        // row is added.
                        if (dRow.Length != 0)
                        {
                            if (BackEnd == 3)
                            {
                                CrStr = dRow[0]["ServerRights"].ToString();
                                sqlCmd = "update UserServerRights set ServerRights = '" + SqlQuote(CrStr) + "',LastModifiedUserID = " + UserID + ",LastModifiedDateTime = TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where ServerID = " + serverIdNum + " and UserID = " + UserId;
                                clsData.ExecuteCommand("OLEDB",sqlCmd, str);
                            }
                            else if (BackEnd == 9)
                            {
                                CrStr = dRow[0]["ServerRights"].ToString();
                                sqlCmd = "update UserServerRights set ServerRights = '" + SqlQuote(CrStr) + "',LastModifiedUserID = " + UserID + ",LastModifiedDateTime = '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where ServerID = " + serverIdNum + " and UserID = " + UserId;
                                clsData.ExecuteCommand("OLEDB",sqlCmd, str);
                            }
                        }
                        else
                        {
                            if (UserID == 1)
                            {
                                if (BackEnd == 3)
                                {
                                    CrStr = "1,2,3";
                                    sqlCmd = "update UserServerRights set ServerRights = '" + SqlQuote(CrStr) + "',LastModifiedUserID = " + UserID + ",LastModifiedDateTime = TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where ServerID = " + serverIdNum + " and UserID = " + UserId;
                                    clsData.ExecuteCommand("OLEDB",sqlCmd, str);
                                }
                                else
                                {
                                    // Unlike the insert path, every BackEnd value other than 3
                                    // takes this plain-string timestamp form.
                                    CrStr = "1,2,3";
                                    sqlCmd = "update UserServerRights set ServerRights = '" + SqlQuote(CrStr) + "',LastModifiedUserID = " + UserID + ",LastModifiedDateTime = '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where ServerID = " + serverIdNum + " and UserID = " + UserId;
                                    clsData.ExecuteCommand("OLEDB",sqlCmd, str);
                                }
                            }
                        }
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        #region Dasboard

        /// <summary>
        /// Loads the domains this user may see into the shared ds as DomainMaster and returns ds
        /// itself. The exact name "Admin" gets every domain; anyone else gets the domains listed
        /// for their UserID in UserRights plus those they own, sorted by DomainName.
        /// </summary>
        public static DataSet GetDomainDetails(string str, int UserID, string UserName)
        {
            try
            {
                cmdStr = "";

                clsData.OpenConnection("OLEDB", str);

                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    if (UserName == "Admin")
                        cmdStr = "Select DomainId,DomainName,DomainParentId from DomainMaster Order By DomainName ";
                    else
                        cmdStr = "Select DomainId,DomainName,DomainParentId from DomainMaster Where DomainID IN " +
                            " (select DomainID from UserRights where UserID = " + UserID + ")" +
                            " OR OwnerUser = " + UserID + " Order By DomainName";

                    // Any DomainMaster table already in ds is dropped, so its rows and columns are
                    // not in ds when GetDataSet writes the new result.
                    if (ds.Tables.Contains("DomainMaster"))
                    {
                        ds.Tables.Remove("DomainMaster");
                    }
                    clsData.GetDataSet("OLEDB",ds, cmdStr, str, "DomainMaster");
                }

                //To close the connection to the Database
                clsData.CloseConnection("OLEDB");
            }
            catch (Exception)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Fills AdvanceDashboardGroup in the shared ds with the dashboards owned by UserID, sorted
        /// by name; UserName is not used, and no connection is opened or closed in this method.
        /// </summary>
        public static DataSet GetDashboardData(string str, int UserID, string UserName)
        {
            try
            {
                cmdStr = "";
                cmdStr = "Select DashboardID,DashboardName from AdvanceDashboardGroup Where OwnerUser = " + UserID + " Order By DashboardName Asc";

                if (ds.Tables.Contains("AdvanceDashboardGroup"))
                {
                    ds.Tables.Remove("AdvanceDashboardGroup");
                }

                clsData.GetDataSet("OLEDB", ds, cmdStr, str, "AdvanceDashboardGroup");
            }
            catch (Exception)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Passes the shared ds, the table name UserMaster and a select on the single UserID row to
        /// clsData.dbUpdate; the count dbUpdate returns is not used.
        /// </summary>
        public static void UpdateData(string str, int UserID)
        {
            try
            {
                cmdStr = "";

                clsData.OpenConnection("OLEDB", str);

                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    cmdStr = "select * from UserMaster where userid = " + UserID;

                    clsData.dbUpdate("OLEDB", ds, cmdStr, str, "UserMaster");
                }

                //To close the connection to the Database
                clsData.CloseConnection("OLEDB");
            }
            catch (Exception)
            {
                throw;
            }
        }
        #endregion

        #region KPI

        /// <summary>
        /// Fills KPITrendImages into the caller's ds1, not the shared ds, and returns that same
        /// object; unlike most loaders here, the table is not cleared first.
        /// </summary>
        public static DataSet GetKPITrendsData(string str, DataSet ds1)
        {
            try
            {
                cmdStr = "";

                clsData.OpenConnection("OLEDB", str);

                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    cmdStr = "Select * from KPITrendImages";
                    
                    clsData.GetDataSet("OLEDB", ds1, cmdStr, str, "KPITrendImages");
                }

                //To close the connection to the Database
                clsData.CloseConnection("OLEDB");
            }
            catch (Exception)
            {
                throw;
            }
            return ds1;
        }

        /// <summary>
        /// Deletes the KPITrendImages row with this TrendImgID; the id is an int, so it reaches the
        /// SQL as plain digits.
        /// </summary>
        public static void DeleteKPIImage(string str, int TrendImageId)
        {
            try
            {
                cmdStr = "";

                cmdStr = "Delete From KPITrendImages Where TrendImgID = " + TrendImageId;

                clsData.GetDataSet("OLEDB",ds, cmdStr, str, "KPITrendImages");
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static int GetMaxKPIID(string str)
        {
            cmdStr = "";

            int KPIID;

            try
            {
                cmdStr = "Select Max(TrendImgID) from KPITrendImages";

                object maxId = clsData.ExecuteCmdScalar("OLEDB", cmdStr, str);
                // MAX over an empty table yields NULL, read back as DBNull, so no rows gives 0;
                // ids 3 and 7 give 7. Convert.ToInt32 accepts whatever numeric type the provider
                // returns.
                KPIID = maxId == DBNull.Value ? 0 : Convert.ToInt32(maxId);
            }
            catch (Exception)
            {
                throw;
            }

            return KPIID;
        }

        #endregion

        #region Login Functions
        /// <summary>
        /// Reloads three lookup tables into dsUser: MenuAppType rows with IsClient=1, all
        /// LDAPServers and all ProductMaster. Each table is cleared, not removed, so its columns
        /// stay and only its rows are discarded before the fill.
        /// </summary>
        public static void GetLoginRelatedData(string conStr,DataSet dsUser)
        {
            if (dsUser.Tables.Contains("MenuAppType"))
            {
                dsUser.Tables["MenuAppType"].Clear();
            }
            clsData.GetDataSet("OLEDB",dsUser, "select * from MenuAppType where IsClient=1", conStr, "MenuAppType");
            if (dsUser.Tables.Contains("LDAPServers"))
            {
                dsUser.Tables["LDAPServers"].Clear();
            }
            clsData.GetDataSet("OLEDB",dsUser, "select * from LDAPServers", conStr, "LDAPServers");
            if (dsUser.Tables.Contains("ProductMaster"))
            {
                dsUser.Tables["ProductMaster"].Clear();
            }
            clsData.GetDataSet("OLEDB", dsUser, "select * from ProductMaster", conStr, "ProductMaster");
        }

        /// <summary>
        /// Returns the trimmed ControlValue stored under flag SWDBCON; any exception, such as a
        /// null result whose ToString call throws, yields an empty string instead.
        /// </summary>
        public static string isShowDatabaseConnection(string conStr)
        {
            string strShowDBConn = "";
            try
            {
                strShowDBConn = clsData.ExecuteCmdScalar("OLEDB", "select ControlValue from ControlCenter where ControlFlag = 'SWDBCON'", conStr).ToString().Trim();
            }
            catch (Exception)
            {
            }
            return strShowDBConn;
        }

        /// <summary>
        /// Same lookup for flag RUNM, but exceptions are rethrown, so a missing value surfaces to
        /// the caller rather than becoming an empty string.
        /// </summary>
        public static string RemenberUserName(string conStr)
        {
            string strRUN = "";
            try
            {
                strRUN = clsData.ExecuteCmdScalar("OLEDB", "select ControlValue from ControlCenter where ControlFlag = 'RUNM'", conStr).ToString().Trim();
            }
            catch (Exception)
            {
                throw;
            }

            return strRUN;
        }

        /// <summary>
        /// Uses "as string" instead of ToString: a DBNull, null or non-string value comes back as
        /// null rather than throwing, and the text is not trimmed.
        /// </summary>
        public static string ShowLastLoginTime(string conStr)
        {
            string strSLUT = "";
            try
            {
                strSLUT = clsData.ExecuteCmdScalar("OLEDB", "select ControlValue from ControlCenter where ControlFlag = 'SWLUDT'", conStr) as string;
            }
            catch (Exception)
            {
                throw;
            }
            return strSLUT;
        }

        /// <summary>
        /// Returns the UserMaster rows for this name whose UserBaseType is not 3; an empty table
        /// means there is no such user. SqlQuote lets names containing a single quote still match.
        /// </summary>
        public static DataTable CheckLDAPUser(string conStr, string userName)
        {
            DataTable dt=new DataTable();
            string cmdStr;
            try
            {
                cmdStr = "select * from UserMaster where UserBaseType <> 3 AND username = '" + SqlQuote(userName) + "'";
                clsData.GetDataTable("OLEDB", dt, cmdStr, conStr, "UserMaster");
            }
            catch (Exception)
            {
                throw;
            }
            return dt;
        }

        /// <summary>
        /// Everything for the exact name "Admin"; for anyone else DomainMaster is joined to that
        /// UserID's UserRights rows, so a domain appears once per matching rights row.
        /// </summary>
        public static DataTable GetDomainListForLDAPUser(string conStr,string userName, int UserID)
        {
            DataTable dt = new DataTable();
            String cmdStr="";
            try
            {
                if (userName == "Admin")
                {
                    cmdStr = "select * from DomainMaster";
                }
                else
                {
                    cmdStr = "select * from DomainMaster DM inner join UserRights on DM.DomainID = UserRights.DomainID where UserID=" + UserID;
                }
                clsData.OpenConnection("OLEDB", conStr);
                if (dt.Rows.Count > 0)
                {
                    dt.Rows.Clear();
                }
                clsData.GetDataTable("OLEDB", dt, cmdStr, conStr, "DomainMaster");
            }
            catch (Exception)
            {
                throw;
            }
            return dt;
        }

        /// <summary>
        /// Sends dsUser's tableName table to clsData.dbUpdate with "select * from UserMaster" as
        /// its command; if dsUser has no such table nothing is sent and 0 is returned.
        /// </summary>
        public static int UpdateUser(string tableName,string conStr,DataSet dsUser)
        {
            int ret = 0;
            try
            {
                if (dsUser.Tables.Contains(tableName))
                {
                    ret = clsData.dbUpdate("OLEDB",dsUser, "select * from UserMaster", conStr, tableName);
                }
            }
            catch (Exception)
            {
                throw;
            }
            return ret;
        }

        /// <summary>
        /// Clears and refills dsUser's UserMaster table with every user.
        /// </summary>
        public static void GetUsersDetails(string conStr, DataSet dsUser)
        {
            try
            {
                if (dsUser.Tables.Contains("UserMaster"))
                {
                    dsUser.Tables["UserMaster"].Clear();
                }
                clsData.GetDataSet("OLEDB",dsUser, "select * from UserMaster", conStr, "UserMaster");

            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Returns the trimmed name of domainID among the domains this user can see, loaded as in
        /// GetDomainListForLDAPUser; if the id is not in that list, e.g. a non-Admin user with no
        /// UserRights row for it, the result is an empty string.
        /// </summary>
        public static string GetDefaultDomainName(string conStr, string userName, int domainID,int UserID)
        {
            string DomainName="";
            string cmdStr="";
            try
            {
                DataTable dt = new DataTable();
                dt.TableName = "DomainMaster";
                if (userName == "Admin")
                {
                    cmdStr = "select * from DomainMaster";
                }
                else
                {
                    cmdStr = "select * from DomainMaster DM inner join UserRights on DM.DomainID = UserRights.DomainID where UserID=" + UserID;
                }
                clsData.OpenConnection("OLEDB", conStr);
                if (dt.Rows.Count > 0)
                {
                    dt.Rows.Clear();
                }
                clsData.GetDataTable("OLEDB", dt, cmdStr, conStr, "DomainMaster");
                // The match runs in memory on the loaded table; domainID is an int, so 5 gives the
                // filter "DomainID=5".
                DataRow[] dr = dt.Select("DomainID=" + domainID);
                if (dr.Length != 0)
                {
                    DomainName = dr[0]["DomainName"].ToString().Trim();
                }
            }
            catch (Exception)
            {
                throw;
            }
            return DomainName;
        }

        /// <summary>
        /// Reads this user's UserLoginDetails rows into dsUser under the table name
        /// LastLoginDetails.
        /// </summary>
        public static void GetUserLoginDetails(string conStr, DataSet dsUser,int UserId)
        {
            try
            {                
                if (dsUser.Tables.Contains("UserLoginDetails"))
                {
                    dsUser.Tables["UserLoginDetails"].Clear();
                }
                clsData.GetDataSet("OLEDB",dsUser, "select * from UserLoginDetails where UserID=" + UserId, conStr, "LastLoginDetails");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Calls stored procedure Check_U_Status with the user id on the shared OLE DB connection,
        /// doing nothing if it is not open. OleDb binds parameters by position, so userId is passed
        /// as the first argument whatever the name.
        /// </summary>
        public static void CheckUserStatus(int userId,string conStr)
        {
            try
            {
                clsData.OpenConnection("OLEDB", conStr);
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    OleDbCommand cmd = new OleDbCommand();
                    cmd.Connection = clsConstants.OLEDBcon;

                    cmd.CommandText = "Check_U_Status";
                    cmd.CommandType = CommandType.StoredProcedure;

                    cmd.Parameters.AddWithValue("UserID", userId);
                    cmd.ExecuteNonQuery();
                }
            }
            catch (Exception)
            {                
                throw;
            }            
        }

        /// <summary>
        /// Loads every user's id, name and base type into a temporary UsersList table in dsUser,
        /// looks for userName there, then removes the table. The match follows
        /// dsUser.CaseSensitive, false by default, so "admin" finds "Admin" unless the caller
        /// changed it; an empty UserMaster gives false.
        /// </summary>
        public static bool CheckUserExist(string userName,string conStr ,DataSet dsUser)
        {
            bool flag = false;
            try
            {
                if (dsUser.Tables.Contains("UsersList"))
                {
                    dsUser.Tables["UsersList"].Clear();
                }
                clsData.GetDataSet("OLEDB",dsUser, "select UserID,UserName,UserBaseType from UserMaster", conStr, "UsersList");
                if (dsUser.Tables["UsersList"].Rows.Count > 0)
                {
                    DataRow[] dr = dsUser.Tables["UsersList"].Select("UserName='" + SqlQuote(userName) + "'");
                    if (dr.Length != 0)
                    {
                        flag = true;
                    }
                    else
                    {
                        flag = false;
                    }
                }
                if (dsUser.Tables.Contains("UsersList"))
                {
                    dsUser.Tables.Remove("UsersList");
                }
            }
            catch (Exception)
            {
                throw;
            }
            return flag;
        }

        /// <summary>
        /// Counts UserMaster rows with exactly this name, so 0 means none and a value above 1 means
        /// the name is stored more than once.
        /// </summary>
        public static int isUserExists(string userName, string conStr)
        {
            int UserExist = 0;
            try
            {
                UserExist = (int)clsData.ExecuteCmdScalar("OLEDB", "select COUNT(*) from UserMaster where UserName = '" + SqlQuote(userName) + "'", conStr);                
            }
            catch (Exception)
            {
                throw;
            }

            return UserExist;
        }

        /// <summary>
        /// Loads domains whose DomainType is not 0 into dsUser's DomainMaster: all of them for
        /// "Admin", otherwise only those joined to this UserID's rights. The DomainType 0 domain
        /// excluded here is the one GetDefaultDomainID reads.
        /// </summary>
        public static void GetDomainsList(string conStr,DataSet dsUser, string userName, int UserID)
        {
            String cmdStr="";
            try
            {
                if (userName == "Admin")
                {
                    cmdStr = "select * from DomainMaster where DomainType<>0";
                }
                else
                {
                    cmdStr = "select * from DomainMaster DM inner join UserRights on DM.DomainID = UserRights.DomainID where UserID=" + UserID + " and DomainType<>0";
                }
                clsData.OpenConnection("OLEDB", conStr);
                if (dsUser.Tables.Contains("DomainMaster"))
                {
                    dsUser.Tables["DomainMaster"].Clear();
                }
                clsData.GetDataSet("OLEDB",dsUser, cmdStr, conStr, "DomainMaster");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Convert.ToInt32 turns a null result into 0, while a DBNull value makes it throw
        /// InvalidCastException.
        /// </summary>
        public static int GetDefaultDomainID(string conStr)
        {
            int DomainID = 0;
            String cmdStr;
            try
            {
                cmdStr = "select DomainID from DomainMaster where DomainType = 0";
                DomainID = Convert.ToInt32(clsData.ExecuteCmdScalar("OLEDB", cmdStr, conStr));
            }
            catch (Exception)
            {
                throw;
            }

            return DomainID;
        }

        /// <summary>
        /// Loads top-level domains, those with DomainParentID 0, into dsUser's DomainMaster,
        /// filtered by UserRights for anyone but "Admin"; with GetDomainListChild a caller can walk
        /// the domain tree one level at a time.
        /// </summary>
        public static void GetDomainListParent(string conStr,  DataSet dsUser, string userName,int UserID)
        {
            String cmdStr="";
            try
            {
                if (userName == "Admin")
                {
                    cmdStr = "select * from DomainMaster where  DomainParentID=0";
                }
                else
                {
                    cmdStr = "select * from DomainMaster DM inner join UserRights on DM.DomainID = UserRights.DomainID where DomainParentID=0 and  UserID=" + UserID;
                }
                clsData.OpenConnection("OLEDB", conStr);
                if (dsUser.Tables.Contains("DomainMaster"))
                {
                    dsUser.Tables["DomainMaster"].Clear();
                }
                clsData.GetDataSet("OLEDB", dsUser, cmdStr, conStr, "DomainMaster");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Loads DomainID and DomainName of the direct children of domain node after clearing any
        /// earlier rows; e.g. node 4 selects rows with DomainParentID=4.
        /// </summary>
        public static void GetDomainListChild(string conStr, DataSet dsUser, string userName, int UserID, int node)
        {
            String cmdStr="";
            try
            {
                if (userName == "Admin")
                {
                    cmdStr = "select DomainID,DomainName from DomainMaster where  DomainParentID=" + node;
                }
                else
                {
                    cmdStr = "select DomainID,DomainName from DomainMaster DM inner join UserRights on DM.DomainID = UserRights.DomainID where DomainParentID=" + node + " and  UserID=" + UserID;
                }
                clsData.OpenConnection("OLEDB", conStr);
                if (dsUser.Tables.Contains("DomainMaster"))
                {
                    dsUser.Tables["DomainMaster"].Clear();
                }
                clsData.GetDataSet("OLEDB", dsUser, cmdStr, conStr, "DomainMaster");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Fills three tables in dsUser: UM for the user, AllMenus with every MenuMaster row, and
        /// UserMenuRights from UserRights. AppMode true loads selUserID's rows; false uses the
        /// always-false 1=2 condition, which returns no rows but still gives UM and UserMenuRights
        /// their columns.
        /// </summary>
        public static void LoadUserData(string conStr, DataSet dsUser,bool AppMode,int selUserID)
        {
            string cmdStr = "";            
            if(AppMode)
                cmdStr = "select * from UserMaster where UserID=" + selUserID;
            else 
                cmdStr = "select * from UserMaster where 1=2";

            try
            {                
                if (dsUser.Tables.Contains("UM"))
                {
                    dsUser.Tables["UM"].Clear();
                }
                clsData.GetDataSet("OLEDB",dsUser, cmdStr, conStr, "UM");
                if (dsUser.Tables.Contains("AllMenus"))
                {
                    dsUser.Tables["AllMenus"].Clear();
                }
                clsData.GetDataSet("OLEDB",dsUser, "select * from MenuMaster", conStr, "AllMenus");

                // Clear keeps columns, so on a second call ADD, EDIT and DELETE already exist; the
                // Contains checks avoid the DuplicateNameException that adding them again would
                // raise. The false default applies to rows added afterwards.
                if (!dsUser.Tables["AllMenus"].Columns.Contains("ADD"))
                {
                    dsUser.Tables["AllMenus"].Columns.Add("ADD", typeof(bool));
                    dsUser.Tables["AllMenus"].Columns["ADD"].DefaultValue = false;
                }
                if (!dsUser.Tables["AllMenus"].Columns.Contains("EDIT"))
                {
                    dsUser.Tables["AllMenus"].Columns.Add("EDIT", typeof(bool));
                    dsUser.Tables["AllMenus"].Columns["EDIT"].DefaultValue = false;
                }
                if (!dsUser.Tables["AllMenus"].Columns.Contains("DELETE"))
                {
                    dsUser.Tables["AllMenus"].Columns.Add("DELETE", typeof(bool));
                    dsUser.Tables["AllMenus"].Columns["DELETE"].DefaultValue = false;
                }
                String cmdStr1 = "";
                if(AppMode)
                    cmdStr1 = "select * from UserRights where UserID=" + selUserID;
                else
                    cmdStr1 = "select * from UserRights where 1=2";

                if (dsUser.Tables.Contains("UserMenuRights"))
                {
                    dsUser.Tables["UserMenuRights"].Rows.Clear();
                }
                clsData.GetDataSet("OLEDB", dsUser, cmdStr1, conStr, "UserMenuRights");
            }
            catch (Exception)
            {                
                throw;
            }
        }

        /// <summary>
        /// Writes dsUser's tableName table through clsData.dbUpdate with "select * from UserRights"
        /// as its command and returns dbUpdate's count; unlike UpdateUser, it does not check that
        /// the table exists.
        /// </summary>
        public static int UpdateUserMenuRights(string tableName, string conStr,DataSet dsUser)
        {
            int ret = 0;
            try
            {
                ret = clsData.dbUpdate("OLEDB", dsUser, "select * from UserRights", conStr, tableName);
            }
            catch (Exception)
            {
                throw;
            }
            return ret;
        }

        /// <summary>
        /// Fills dsUser's UserMaster from stored procedure UsersList on the shared OLE DB
        /// connection. The old table is removed rather than cleared, so the procedure's own columns
        /// define the new one. The connection is already open, so Fill leaves it open afterwards.
        /// </summary>
        public static void GetUsersList(string conStr, DataSet dsUser,int UserID)
        {
            try
            {
                OleDbCommand cmd = new OleDbCommand();
                OleDbDataAdapter da = null;
                clsData.OpenConnection("OLEDB", conStr);
                if (dsUser.Tables.Contains("UserMaster"))
                {
                    dsUser.Tables.Remove("UserMaster");
                }
                cmd.Connection = clsConstants.OLEDBcon;
                cmd.CommandText = "UsersList";
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.AddWithValue("@UserID", UserID);
                da = new OleDbDataAdapter(cmd);
                da.Fill(dsUser, "UserMaster");
            }
            catch (Exception)
            {                
                throw;
            }
        }

        /// <summary>
        /// Opens a new OracleConnection from clsData.OraConStr(conStr), stores it in
        /// clsConstants.ORACLEcon and runs USERSLIST with UserID as input and RCT1 as an output REF
        /// CURSOR, whose rows Fill reads into dsUser's UserMaster. Here the old table is cleared,
        /// not removed, so its columns carry over.
        /// </summary>
        public static void GetUsersListThruOracle(string conStr, DataSet dsUser, int UserID)
        {
            try
            {
                String connStr = clsData.OraConStr(conStr);

                clsConstants.ORACLEcon = new OracleConnection(connStr);
                clsConstants.ORACLEcon.Open();
                OracleCommand cmd = new OracleCommand();
                OracleDataAdapter da = null;
                if (dsUser.Tables.Contains("UserMaster"))
                {
                    dsUser.Tables["UserMaster"].Clear();
                }
                cmd.Connection = clsConstants.ORACLEcon;
                cmd.CommandText = "USERSLIST";
                cmd.CommandType = CommandType.StoredProcedure;
                cmd.Parameters.Add("UserID", OracleType.Int32).Direction = ParameterDirection.Input;
                cmd.Parameters["UserID"].Value = UserID;
                cmd.Parameters.Add(new OracleParameter("RCT1", OracleType.Cursor)).Direction = ParameterDirection.Output;

                da = new OracleDataAdapter(cmd);
                da.Fill(dsUser, "UserMaster");
            }
            catch (Exception)
            {                
                throw;
            }
        }
        #endregion
    }
}
