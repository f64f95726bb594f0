/*
 * Holds the user and rights queries for user administration, copying user rights and assigning
 * report rights. Most methods build one SQL string, run it through clsData into a caller-supplied
 * DataSet or as a command or scalar, and pass errors back to the caller. A few open their own
 * OleDbConnection, or the shared clsConstants.OLEDBcon through clsData.OpenConnection, and call
 * stored procedures that return an output @Result. The check and delete helpers catch failures
 * themselves, show a message box, and return a fallback value instead of throwing. Insert and
 * update methods choose a date-literal style from the numeric backend code, and text values pass
 * through EscapeQuotes.
 */
using System;
using System.Data;
using System.Windows.Forms;
using System.Web.Services;
using System.Data.OleDb;
using System.Security.Cryptography;


namespace VelleVo.Classes
{
    static public partial class clsQuery
    {
        //To Change the dataset values in correct format change the datatype
        //1 for adding pair of quotes only to the first and the last value of the list and 
        //0 for adding pair of quotes to every value of the list.
        public static string ReplaceInQueryValues(string paramValues, int queryType)
        {
            // A value with no comma is returned exactly as given, with no quotes added.
            if (paramValues.Contains(","))
            {
                string[] splitValues = paramValues.Split(',');
                paramValues = "";
                for (int param = 0; param <= splitValues.Length - 1; param++)
                {
                    // For queryType 1, the input a,b,c passes through 'a, then 'a,b, and ends as
                    // 'a,b,c'. The whole list becomes one quoted string.
                    if (queryType == 1)
                    {
                        if (param == 0)
                        {
                            paramValues = paramValues + "'" + splitValues[param].ToString() + ",";
                        }
                        else if (param == splitValues.Length - 1)
                        {
                            paramValues = paramValues + splitValues[param].ToString() + "'";
                        }
                        else
                        {
                            paramValues = paramValues + splitValues[param].ToString() + ",";
                        }
                    }
                    else
                    {

                        // For queryType 0, a,b,c first becomes 'a','b','c', with a trailing comma,
                        // and the Substring below drops that comma.
                        paramValues = paramValues + "'" + splitValues[param].ToString() + "'" + ",";
                    }

                }
                // Only type 0 trims the trailing comma. Any other type besides 1 uses the
                // per-value branch above and keeps the trailing comma.
                if (queryType == 0)
                {
                    paramValues = paramValues.Substring(0, paramValues.Length - 1);
                }
            }
            return paramValues;
        }

        /// <summary>
        /// Doubles the single quotes of a value that is placed inside a quoted SQL literal
        /// </summary>
        /// <param name="value"></param>
        private static string EscapeQuotes(string value)
        {
            // Same doubling as QuoteSql: every ' becomes '', and null stays null.
            return value == null ? null : value.Replace("'", "''");
        }

        public static int DeleteUser(string conStr, int selUserID)
        {
            OleDbConnection OLEDBConn = new OleDbConnection(conStr);
            OleDbTransaction myTrans = null;
            int result = 0;
           


            try
            {
                OLEDBConn.Open();
                // The delete runs inside a ReadCommitted transaction on a connection opened just
                // for this call.
                myTrans = OLEDBConn.BeginTransaction(System.Data.IsolationLevel.ReadCommitted);
                if (OLEDBConn.State == ConnectionState.Open)
                {
                    OleDbCommand cmd = new OleDbCommand("Delete from UserMaster where UserID=" + selUserID, OLEDBConn);
                    cmd.Transaction = myTrans;
                    // The result is the number of UserMaster rows deleted. It stays 0 if no row
                    // matched or if the open or transaction start fails.
                    result = cmd.ExecuteNonQuery();
                    myTrans.Commit();

                }
            }
            catch (Exception)
            {
                // Errors are not passed on. The transaction is rolled back when it was started,
                // and the method returns normally.
                if (myTrans != null)
                {
                    myTrans.Rollback();
                }
            }
            finally
            {
                if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                {
                    clsConstants.OLEDBcon.Close();
                }
            }
            return result;
        }

        public static bool CheckUserReport(string conStr, int UserID)
        {
            OleDbConnection OLEDBConn = new OleDbConnection(conStr);
            bool UserExists = false;
            try
            {
                OleDbCommand Cmd = new OleDbCommand();
                OLEDBConn.Open();
                Cmd.Connection = OLEDBConn;
                Cmd.CommandType = CommandType.StoredProcedure;
                Cmd.CommandText = "sp_Chk_UserReportExists";
                // OleDb binds parameters by position, so @UserID must be added before the @Result
                // output parameter to match the procedure's order.
                Cmd.Parameters.Add("@UserID", OleDbType.Numeric, 10);
                Cmd.Parameters["@UserID"].Value = UserID;
                Cmd.Parameters.Add("@Result", OleDbType.Numeric);
                Cmd.Parameters["@Result"].Direction = ParameterDirection.Output;
                Cmd.ExecuteNonQuery();


                // An @Result of 0 makes the method return true; any other value returns false.
                if (Convert.ToInt32(Cmd.Parameters["@Result"].Value) == 0)
                {
                    UserExists = true;
                }
                else
                {
                    UserExists = false;
                }
            }
            catch (Exception)
            {
                MessageBox.Show("Problem Finding User Related Entries...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                // On any failure, a message is shown and true is returned, the same answer as an
                // @Result of 0.
                UserExists = true;
            }
            finally
            {
                if (OLEDBConn.State == ConnectionState.Open)
                {
                    OLEDBConn.Close();
                }
            }
            return UserExists;

        }

        public static bool CheckUserDomain(string conStr, int UserID)
        {
            bool UserExists = false;
            // Counts domains whose OwnerUser is this user; any count above zero returns true.
            // There is no catch, so query errors reach the caller.
            string query = "select COUNT(*) from DomainMaster where OwnerUser = " + UserID + "";
            object result = clsData.ExecuteCmdScalar("OLEDB", query, conStr);
            int res = Convert.ToInt32(result);
            if (res > 0)
            {
                UserExists = true;
            }
            else
            {
                UserExists = false;
            }
            return UserExists;

        }

        public static bool CheckUserDashboard(string conStr, int UserID)
        {
            OleDbConnection OLEDBConn = new OleDbConnection(conStr);
            bool UserExists = false;
            try
            {
                OleDbCommand Cmd = new OleDbCommand();
                OLEDBConn.Open();
                Cmd.Connection = OLEDBConn;
                Cmd.CommandType = CommandType.StoredProcedure;
                Cmd.CommandText = "sp_Chk_UserDashboardExists";
                Cmd.Parameters.Add("@UserID", OleDbType.Numeric, 10);
                Cmd.Parameters["@UserID"].Value = UserID;
                Cmd.Parameters.Add("@Result", OleDbType.Numeric);
                Cmd.Parameters["@Result"].Direction = ParameterDirection.Output;
                Cmd.ExecuteNonQuery();


                // Same rule as CheckUserReport: an @Result of 0 returns true, and any other value
                // returns false.
                if (Convert.ToInt32(Cmd.Parameters["@Result"].Value) == 0)
                {
                    UserExists = true;
                }
                else
                {
                    UserExists = false;
                }
            }
            catch (Exception)
            {
                MessageBox.Show("Problem Finding User Related Entries...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                // A failed check also returns true.
                UserExists = true;
            }
            finally
            {
                if (OLEDBConn.State == ConnectionState.Open)
                {
                    OLEDBConn.Close();
                }
            }
            return UserExists;

        }

        //Resets the password of the selected user

        public static int ResetPass(string conStr, int selUserID)
        {
            int result = 0;
            try
            {
                // The user id is appended to the EXECUTE text as a plain integer. The value from
                // clsData.ExecuteCommand is cast to int and returned.
                result = (int)clsData.ExecuteCommand("OLEDB", "Execute dbo.Reset_Pass  " + selUserID, conStr);

            }
            catch (Exception)
            {
                throw;
            }
            return result;
        }
       

        public static bool ChkUserDelete(string conStr, int selUserID)
        {
            bool status = false;
            OleDbConnection OLEDBConn = new OleDbConnection();
            try
            {
                OleDbCommand Cmd = new OleDbCommand();
                // This check uses the shared clsConstants.OLEDBcon opened by clsData, and closes
                // it again in the finally block.
                clsData.OpenConnection("OLEDB", conStr);
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    Cmd.Connection = clsConstants.OLEDBcon;
                    Cmd.CommandType = CommandType.StoredProcedure;
                    Cmd.CommandText = "Chk_U_Login_Status";
                    Cmd.Parameters.Add("@UserID", OleDbType.Numeric, 10);
                    Cmd.Parameters["@UserID"].Value = selUserID;
                    Cmd.Parameters.Add("@Result", OleDbType.Numeric);
                    Cmd.Parameters["@Result"].Direction = ParameterDirection.Output;
                    Cmd.ExecuteNonQuery();


                    // An @Result of 1 returns false; any other value returns true.
                    if (Convert.ToInt32(Cmd.Parameters["@Result"].Value) == 1)
                    {
                        status = false;
                    }
                    else
                    {
                        status = true;
                    }
                }
            }
            catch (Exception)
            {
                MessageBox.Show("Problem Finding Domain Related Entries...!", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Asterisk);
                // On failure, a message is shown and false is returned, so the caller treats the
                // user as not deletable.
                status = false;
            }
            finally
            {
                if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                {
                    clsConstants.OLEDBcon.Close();
                }
            }
            return status;
        }



        /// <summary>
        /// Gets Report properties like TO, CC, Body etc  Assigned to SystemReport table.
        /// </summary>
        /// <param name="conStr"></param>
        public static DataSet GetSystemReport(string conStr)
        {
            // A new DataSet is built on every call, so the result never carries rows from an
            // earlier call.
            DataSet dsSysRpt = new DataSet();
            try
            {
                if (dsSysRpt.Tables.Contains("SystemReport"))
                {
                    dsSysRpt.Tables["SystemReport"].Clear();
                }
                clsData.GetDataSet("OLEDB", dsSysRpt, "select * from SystemReport", conStr, "SystemReport");


            }
            catch (Exception)
            {
                throw;
            }
            return dsSysRpt;
        }


        /// <summary>
        /// 1.Prepares Query to fetch required columns of UserMaster Table UserId,UserName,ProductId,MenuAppId,DefaultDomainId  
        /// 2.Runs Query and fills DataSet   
        /// </summary>
        /// <param name="ds"></param>
        /// <param name="conStr"></param>
        public static void LoadCopyUserRights(DataSet ds, string conStr)                 //For CopyUserRights
        {
            try
            {
                string Query = "";

                Query = "select UserId,UserName,ProductId,MenuAppId,DefaultDomainId from UserMaster";

                if (ds.Tables.Contains("UserMaster"))
                {
                    ds.Tables["UserMaster"].Clear();
                }
                clsData.GetDataSet("OLEDB", ds, Query, conStr, "UserMaster");
            }
            catch (Exception)
            {
                throw;
            }
        }

        public static void GetUsersForCopyUserRights(DataSet ds, string conStr, int selUserId)       //For CopyUserRights
        {
            string Query = "";
            try
            {
                // The copy-target list leaves out both the source user and UserID 1, and goes into
                // a separate UM table so the UserMaster table stays as loaded.
                Query = "select UserId,UserName,ProductId,MenuAppId,DefaultDomainId from UserMaster where UserId <> " + selUserId + " and UserID <> 1";

                if (ds.Tables.Contains("UM"))
                {
                    ds.Tables["UM"].Clear();
                }
                clsData.GetDataSet("OLEDB", ds, Query, conStr, "UM");
            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Fetches complete data from UserGroupMaster and fills it in passed dataset        
        /// </summary>
        /// <param name="ds"></param>
        /// <param name="conStr"></param>
        public static void GetUserGroupMaster(DataSet ds, string conStr)                    //for copy user rights
        {
            string Query = "";
            try
            {
                Query = "select * from UserGroupMaster";
                if (ds.Tables.Contains("UserGroupMaster"))
                {
                    ds.Tables["UserGroupMaster"].Clear();
                }
                clsData.GetDataSet("OLEDB", ds, Query, conStr, "UserGroupMaster");


            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Prepares Query to fetch complete data from UserRights for selected user
        /// and fills it in passed dataset
        /// </summary>
        /// <param name="ds"></param>
        /// <param name="conStr"></param>
        /// <param name="selUserId"></param>
        public static void GetUserRightsOfSelUser(DataSet ds, string conStr, int selUserId)  //For CopyUserRights
        {
            string Query = "";
            try
            {
                // Only the columns needed to copy rights are read, all for one source user.
                Query = "select UserID,DomainID,MenuRights,OwnerUser,LastModifiedUserID,LastModifiedDateTime from UserRights where UserID=" + selUserId;
                if (ds.Tables.Contains("UserRights"))
                {
                    ds.Tables["UserRights"].Clear();
                }
                clsData.GetDataSet("OLEDB", ds, Query, conStr, "UserRights");


            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Prepares Query to check wheter entry for that user and domian is present in userrights
        /// and runs query
        /// </summary>
        /// <param name="conStr"></param>
        /// <param name="userId"></param>
        /// <param name="domainId"></param>
        public static int CheckUserRightsExists(string conStr, int userId, int domainId)      //For CopyUserRights
        {
            int result = 0;
            try
            {
                string query = "select Count(*) from UserRights where UserId=" + userId + " and DomainID=" + domainId;
                // Returns the row count for the user and domain pair. A result of 0 means the
                // caller should insert, and any other value means update.
                result = Convert.ToInt32(clsData.ExecuteCmdScalar("OLEDB", query, conStr));
            }
            catch (Exception)
            {
                throw;
            }
            return result;

        }
        /// <summary>
        /// Prepares Query and inserts the passed values in UserRights
        /// </summary>
        /// <param name="conStr"></param>
        /// <param name="domainId"></param>
        /// <param name="userId"></param>
        /// <param name="userRights"></param>
        /// <param name="OnwerUserId"></param>
        /// <param name="BackEnd"></param>
        public static void InsertUserRightsOfSelUser(string conStr, int domainId, int userId, string userRights, int OnwerUserId, int BackEnd)
        {
            string query = "";
            try
            {
                // Code 3 writes the date as a TIMESTAMP literal and code 9 as a quoted string. For
                // any other code, query stays an empty string and is still passed to
                // ExecuteCommand.
                switch (BackEnd)
                {
                    case 3:
                        // The owner id is also stored as LastModifiedUserID, so a copied row
                        // starts out modified by its owner.
                        query = "insert into UserRights(UserID, DomainID, MenuRights, OwnerUser,LastModifiedUserID,LastModifiedDateTime) values (" + userId + "," + domainId + ",'" + EscapeQuotes(userRights) + "'," + OnwerUserId + "," + OnwerUserId + ",TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        break;
                    case 9:
                        query = "insert into UserRights(UserID, DomainID, MenuRights, OwnerUser,LastModifiedUserID,LastModifiedDateTime) values (" + userId + "," + domainId + ",'" + EscapeQuotes(userRights) + "'," + OnwerUserId + "," + OnwerUserId + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                        break;
                }
                clsData.ExecuteCommand("OLEDB", query, conStr);

            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Prepares Query and Updates the UserRights table according to passed parameters
        /// </summary>
        /// <param name="conStr"></param>
        /// <param name="domainId"></param>
        /// <param name="userId"></param>
        /// <param name="userRights"></param>
        /// <param name="OnwerUserId"></param>
        /// <param name="BackEnd"></param>
        public static void UpdateUserRightsOfSelUser(string conStr, int domainId, int userId, string userRights, int OnwerUserId, int BackEnd)
        {
            string query = "";
            try
            {
                switch (BackEnd)
                {
                    case 3:
                        // Only MenuRights and the modified columns change. OwnerUser keeps the
                        // value it had at insert time.
                        query = "update UserRights set MenuRights = '" + EscapeQuotes(userRights) + "',LastModifiedUserID = " + OnwerUserId + ",LastModifiedDateTime = TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where DomainID = " + domainId + " and UserID = " + userId;
                        break;
                    case 9:
                        query = "update UserRights set MenuRights = '" + EscapeQuotes(userRights) + "',LastModifiedUserID = " + OnwerUserId + ",LastModifiedDateTime = '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where DomainID = " + domainId + " and UserID = " + userId;
                        break;
                }
                clsData.ExecuteCommand("OLEDB", query, conStr);


            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Gets all Domains or domains allowed to a user
        /// </summary>
        /// <param name="ds"></param>
        /// <param name="conStr"></param>
        /// <param name="userName"></param>
        public static void GetDomainListForRptRights(DataSet ds, string conStr, string userName, int UserID)    //For AssignRights
        {
            try
            {
                string query = "";
                // A non-Admin user sees only domains with a UserRights row for UserID. Admin sees
                // every domain.
                if (userName != "Admin")
                {
                    query = "select DM.DomainID,DM.DomainParentId,DM.DomainName from DomainMaster DM inner join UserRights UR On DM.DomainID = UR.DomainID where UR.UserID =" +UserID;
                }
                else
                {
                    query = "Select DomainID,DomainParentId,DomainName from DomainMaster";
                }
                // DomainMaster is not cleared before this fill.
                clsData.GetDataSet("OLEDB", ds, query, conStr, "DomainMaster");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Prepares Query to Fetch Values from UserMaster by adding condition To IN UserRights.
        /// </summary>
        /// <param name="ds"></param>
        /// <param name="conStr"></param>
        /// <param name="userName"></param>
        public static void GetUsersOfSelDomain(DataSet ds, DataRow drSelDomainId, string conStr, string userName)  //For AssignRights
        {
            try
            {
                string query = "";
                if (userName != "Admin")
                {
                    // Both branches build the same query. Convert.ToInt32 on a DBNull DomainID
                    // throws.
                    query = "Select UserID,UserName from UserMaster Where UserID in (Select UserID from UserRights where DomainID=" + Convert.ToInt32(drSelDomainId["DomainID"]) + ")";
                }
                else
                {
                    query = "Select UserID,UserName from UserMaster Where UserID in (Select UserID from UserRights where DomainID=" + Convert.ToInt32(drSelDomainId["DomainID"]) + ")";
                }
                if (ds.Tables.Contains("UserMaster"))
                {
                    ds.Tables["UserMaster"].Clear();
                }
                clsData.GetDataSet("OLEDB", ds, query, conStr, "UserMaster");
            }
            catch (Exception)
            {
                throw;
            }

        }
        /// <summary>
        /// Fetches UserId and UserName according to DomainId
        /// and clears the dataset "AssignRptRights" if already exists and fills new data in it.
        /// </summary>
        /// <param name="ds"></param>
        /// <param name="selDomainId"></param>
        /// <param name="selUserId"></param>
        /// <param name="conStr"></param>
        public static void GetUsersToAssignRptRights(DataSet ds, int selDomainId, int selUserId, string conStr)
        {
            string query = "";
            try
            {
                // Leaves out UserID 1 and the selected user, and keeps only users who hold rights
                // in the domain.
                query = "SELECT UserID, UserName FROM UserMaster WHERE UserID <> 1 AND UserID in " +
                        "(select UserID from UserRights where DomainID =" + selDomainId + ") AND " +
                        "UserID <> " + selUserId + "";
                if (ds.Tables.Contains("AssignRptRights"))
                {
                    // The columns are cleared as well as the rows, so the fill rebuilds the
                    // table's schema from this query.
                    ds.Tables["AssignRptRights"].Columns.Clear();
                    ds.Tables["AssignRptRights"].Clear();
                }
                clsData.GetDataSet("OLEDB", ds, query, conStr, "AssignRptRights");


            }
            catch (Exception)
            {
                throw;
            }

        }
        /// <summary>
        /// Clears dataset if already exists and fetches reportrights of selected user
        /// </summary>
        /// <param name="ds"></param>
        /// <param name="selUser"></param>
        /// <param name="conStr"></param>
        public static void GetRptRghtsSelUser(DataSet ds, int selUser, string conStr)
        {
            string query = "";
            try
            {
                query = "SELECT * from UserReportRights WHERE UserID = " + selUser;
                if (ds.Tables.Contains("UserReportRights"))
                {
                    ds.Tables["UserReportRights"].Clear();
                }
                clsData.GetDataSet("OLEDB", ds, query, conStr, "UserReportRights");


            }
            catch (Exception)
            {
                throw;
            }

        }
        /// <summary>
        /// Gets user report rights from userreportrights
        /// </summary>
        /// <param name="ds"></param>
        /// <param name="selUserName"></param>
        /// <param name="conStr"></param>
        public static void GetUserReportRights(DataSet ds, string selUserName, string conStr)
        {
            string query = "";
            try
            {
                // The user is found by name through a subquery, so every user with that exact name
                // has their rows loaded.
                query = @"SELECT * from UserReportRights WHERE userid in (select userid from usermaster where username = '" + EscapeQuotes(selUserName)  + "')";
                if (ds.Tables.Contains("RptUserRights"))
                {
                    ds.Tables["RptUserRights"].Clear();
                }
                clsData.GetDataSet("OLEDB", ds, query, conStr, "RptUserRights");


            }
            catch (Exception)
            {
                throw;
            }

        }
        /// <summary>
        /// Updates the passed dataset into database by running passed query
        /// </summary>
        /// <param name="ds"></param>
        /// <param name="strQuery"></param>
        /// <param name="tableName"></param>
        /// <param name="conStr"></param>
        public static void UpdateUserReportRights(DataSet ds, string strQuery, string tableName, string conStr)
        {
            try
            {
                // Nothing is written unless the DataSet holds the named table. strQuery is the
                // select passed to clsData.dbUpdate with the table.
                if (ds.Tables.Contains(tableName))
                {
                    clsData.dbUpdate("OLEDB", ds, strQuery, conStr, tableName);
                }


            }
            catch (Exception)
            {
                throw;
            }
        }
        /// <summary>
        /// Prepares Query and deletes entry of a report from userreportrights.
        /// </summary>
        /// <param name="connStr"></param>
        /// <param name="tableName"></param>
        /// <param name="id"></param>
        /// <param name="userID"></param>
        /// <param name="colName"></param>
        public static void DeleteUserReportsRights(string connStr, string tableName, string id, int userID, string colName)
        {
            try
            {
                string deleteQuery = "";
                using (OleDbConnection myConnection = new OleDbConnection(connStr))
                {
                    myConnection.Open();
                    if (myConnection.State == ConnectionState.Open)
                    {
                        // tableName and colName go into the text as given. Only id is bound as the
                        // positional ? parameter. A null id becomes DBNull, and an equality test
                        // against NULL matches no rows.
                        deleteQuery = "Delete from " + tableName + " where " + colName + " = ? and UserID = " + userID;
                        OleDbCommand deletecmd = new OleDbCommand(deleteQuery, myConnection);
                        deletecmd.Parameters.AddWithValue("?", (object)id ?? DBNull.Value);
                        deletecmd.ExecuteNonQuery();
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }

        }
        /// <summary>
        /// Prepares queries and fills the supplied dataset with the users, the reports and the
        /// report rights of the selected domain, then adds the display columns to the rights table.
        /// </summary>
        /// <param name="dsRptRights"></param>
        /// <param name="dtRptRights"></param>
        /// <param name="isPublic"></param>
        /// <param name="conStr"></param>
        /// <param name="domainID"></param>
        /// <param name="UserID"></param>
        public static void LoadRptRightsData(DataSet dsRptRights, DataTable dtRptRights, Boolean isPublic, string conStr, int domainID, int UserID)
        {
            try
            {

                string query = "";
                
                    // Opens the shared connection. The three fills below run only if it is then
                    // open, but the columns further down are added either way.
                    clsData.OpenConnection("OLEDB", conStr);
                

                string strUserName = "User Name";
                string strRptID = "Report ID";
                string strRptHead = "Report Name";
                string strRptType = "Report Type";

                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {

                    // The '"' characters alias UserName as "User Name". The list leaves out UserID
                    // 1 and the caller, and keeps only users who hold rights in the domain.
                    query = "SELECT UM.UserID, UM.UserName " + '"' + strUserName + '"' + ", U.DomainID FROM UserMaster UM INNER JOIN UserRights U ON UM.UserID=U.UserID  WHERE U.DomainID = " + domainID + " AND U.UserID <> 1 AND  U.UserID <> " + UserID + " Order By UserName Asc";

                    clsData.GetDataSet("OLEDB", dsRptRights, query, conStr, "UserMaster");

                    // isPublic chooses between IsPublic = 0 and IsPublic = 1 reports. UserID 1
                    // sees every matching report in the domain, while any other user sees only
                    // reports they own.
                    if (isPublic == false)
                    {
                        if (UserID == 1)
                        {
                            query = " SELECT RptID " + '"' + strRptID + '"' + ", RptHead " + '"' + strRptHead + '"' + ",RT.RptType As " + '"' + strRptType + '"' + ", DomainID, OwnerUser FROM RptMain RM inner join RptTypes RT on RM.RptType = RT.ID WHERE DomainID = " + domainID + " AND IsPublic = 0";
                        }
                        else
                        {
                            query = " SELECT RptID " + '"' + strRptID + '"' + ", RptHead " + '"' + strRptHead + '"' + ",RT.RptType As " + '"' + strRptType + '"' + ", DomainID, OwnerUser FROM RptMain RM inner join RptTypes RT on RM.RptType = RT.ID WHERE DomainID = " + domainID + " AND IsPublic = 0 AND OwnerUser = " + UserID;

                        }
                    }
                    else
                    {
                        if (UserID == 1)
                        {
                            query = " SELECT RptID " + '"' + strRptID + '"' + ", RptHead " + '"' + strRptHead + '"' + ",RT.RptType As " + '"' + strRptType + '"' + ", DomainID, OwnerUser FROM RptMain RM inner join RptTypes RT on RM.RptType = RT.ID WHERE DomainID = " + domainID + " AND IsPublic = 1";

                        }
                        else
                        {
                            query = " SELECT RptID " + '"' + strRptID + '"' + ", RptHead " + '"' + strRptHead + '"' + ",RT.RptType As " + '"' + strRptType + '"' + ", DomainID, OwnerUser FROM RptMain RM inner join RptTypes RT on RM.RptType = RT.ID WHERE DomainID = " + domainID + " AND IsPublic = 1 AND OwnerUser = " + UserID;

                        }
                    }
                    clsData.GetDataSet("OLEDB", dsRptRights, query, conStr, "RptMain");

                    // Rights are loaded for every report and user except UserID 1. They are not
                    // filtered by domain.
                    query = "select RptID, UserID, RptRights FROM UserReportRights where UserID <> 1";
                    clsData.GetDataSet("OLEDB", dsRptRights, query, conStr, "UserReportRights");

                }

                // Columns.Add throws on a duplicate name, so dtRptRights must not already have
                // these five columns; in practice, a fresh table is passed in.
                dtRptRights.Columns.Add("UserName", typeof(string));
                dtRptRights.Columns.Add("UserID", typeof(int));
                dtRptRights.Columns.Add("ReportID", typeof(string));
                dtRptRights.Columns.Add("ReportName", typeof(string));
                dtRptRights.Columns.Add("ReportType", typeof(string));

            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Returns the date and the time the user has logged in.
        /// Reads the last date stored against the UserID and returns
        /// this value.
        /// </summary>
        /// <param name="connStr">stores Connection String</param>
        /// <param name="dsUser">stores user information</param>
        /// <param name="userID">UserID of the user</param>
        public static DateTime DisplayLastLogin(string connStr, DataSet dsUser, int userID)
        {
            DateTime dt = new DateTime();

            try
            {
                // Every login row for the user is loaded into LastLoginDetails, and the last row
                // in the table is the one read.
                clsData.GetDataSet("OLEDB", dsUser, "select * from UserLoginDetails where UserID=" + userID, connStr, "LastLoginDetails");
                DataRow drLastLogin = null;
                if (dsUser.Tables.Contains("LastLoginDetails") == true)
                {
                    if (dsUser.Tables["LastLoginDetails"].Rows.Count > 0)
                    {
                        drLastLogin = dsUser.Tables["LastLoginDetails"].Rows[dsUser.Tables["LastLoginDetails"].Rows.Count - 1];
                        if (drLastLogin != null)
                        {
                            // With no rows, the result stays as new DateTime(), which is
                            // DateTime.MinValue. A DBNull LoginDateTime throws here and is caught
                            // below.
                            dt = Convert.ToDateTime(drLastLogin["LoginDateTime"]);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Errors are shown to the user, and the default date is returned instead of
                // throwing.
                MessageBox.Show(ex.Message);
            }
            return dt;
        }

        /// <summary>
        /// Function is used to check the table existance
        /// </summary>
        /// <param name="connStr"></param>
        /// <param name="tableName"></param>
        /// <returns></returns>
        public static int IsTableExists(string connStr, string tableName)
        {
            int result = 0;
            try
            {
                // The (int) cast unboxes the scalar, so it works only when the count comes back as
                // a boxed int. On any error, a message is shown and 0 is returned.
                result =
                    (int)clsData.ExecuteCmdScalar("OLEDB", @"select COUNT(*) from INFORMATION_SCHEMA.TABLES where Table_Name = '" + EscapeQuotes(tableName) + "'", connStr);
            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
            }
            return result;
        }

        public static void GetUserRoles(DataSet ds, string conStr, int RoleType)  //For CopyUserRights
        {
            string Query = "";
            try
            {
                Query = "select RoleId,RoleFlag,RoleName from UserRoles where RoleType=" + RoleType;
                if (ds.Tables.Contains("UserRoles"))
                {
                    ds.Tables["UserRoles"].Clear();
                }
                clsData.GetDataSet("OLEDB", ds, Query, conStr, "UserRoles");
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// This function checks whether report rights are already assigned for a user then return 1 else returns 0
        /// </summary>
        /// <param name="conStr"></param>
        /// <param name="userId">Selected User Id</param>
        /// <param name="RptId">Selected Report Id</param>
        /// <returns>int</returns>
        public static int CheckURptRightsExists(string conStr, int userId, object RptId)
        {
            string query = "";
            int result = 0;
            try
            {
                clsData.OpenConnection("OLEDB", conStr);
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    // RptId is concatenated without quotes, so its ToString must form a valid SQL
                    // value on its own.
                    query = "select count(*) from UserReportRights where UserID = " + userId + " and RptID = " + RptId + "";
                    // Unlike the insert and update helpers, this check opens the shared connection
                    // itself and closes it in the finally block.
                    result = (int)clsData.ExecuteCmdScalar("OLEDB", query, conStr);
                }
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    clsData.CloseConnection("OLEDB");
                }
            }
            return result;
        }

        /// <summary>
        /// This function inserts report rights of a selected user into userreportrights.
        /// </summary>
        /// <param name="conStr"></param>
        /// <param name="RptId">Selected Report Id</param>
        /// <param name="reportURights">Report Rights</param>
        /// <param name="userID">SelectedUser Id</param>
        /// <param name="OwnerUserID">OnwerUser Id</param>
        /// <param name="Backend">Backend</param>
        public static void InsertURptRights(string conStr, string RptId, string reportURights, int userID, int OwnerUserID, int Backend)
        {
            string query = "";
            try
            {
                // The two checks are independent. Code 9 uses quoted date strings, code 3 uses
                // TIMESTAMP literals, and any other code leaves query empty.
                if (Backend == 9)
                {
                    // Now is read separately for CreatedDateTime and LastModifiedDateTime.
                    query = "insert into UserReportRights(RptID, UserID, RptRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values ('" + EscapeQuotes(RptId) + "'," + userID + ",'" + EscapeQuotes(reportURights) + "'," + OwnerUserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + OwnerUserID + ",'" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                }
if (Backend == 3)
                {
                    query = "insert into UserReportRights(RptID, UserID, RptRights, OwnerUser,CreatedDateTime,LastModifiedUserID,LastModifiedDateTime) values ('" + EscapeQuotes(RptId) + "'," + userID + ",'" + EscapeQuotes(reportURights) + "'," + OwnerUserID + ",TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "'," + OwnerUserID + ",TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "')";
                }
                clsData.ExecuteCommand("OLEDB", query, conStr);


            }
            catch (Exception)
            {
                throw;
            }

        }
        /// <summary>
        /// This function updates the report rights into UserReportRights.
        /// </summary>
        /// <param name="conStr"></param>
        /// <param name="RptId"></param>
        /// <param name="reportURights"></param>
        /// <param name="userID"></param>
        /// <param name="OwnerUserId"></param>
        /// <param name="Backend"></param>
        /// 
        public static void UpdateUserReportRights(string conStr, string RptId, string reportURights, int userID, int OwnerUserId, int Backend)
        {
            string query = "";
            try
            {
                if (Backend == 9)
                {
                    // Updates one user's rights on one report. OwnerUserId is recorded only as the
                    // last modifier.
                    query = "update UserReportRights set RptRights = '" + EscapeQuotes(reportURights) + "',LastModifiedUserID = " + OwnerUserId + ",LastModifiedDateTime = '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where RptID = '" + EscapeQuotes(RptId) + "' and UserID = " + userID;
                }
                if (Backend == 3)
                {
                    query = "update UserReportRights set RptRights = '" + EscapeQuotes(reportURights) + "',LastModifiedUserID = " + OwnerUserId + ",LastModifiedDateTime = TIMESTAMP '" + DateTime.Now.ToString("yyyy-MM-dd HH:mm:ss") + "' where RptID = '" + EscapeQuotes(RptId) + "' and UserID = " + userID;
                }
                clsData.ExecuteCommand("OLEDB", query, conStr);


            }
            catch (Exception)
            {
                throw;
            }

        }
    }
}
