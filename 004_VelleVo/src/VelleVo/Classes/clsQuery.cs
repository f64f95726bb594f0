/*
 * Builds SQL text for the domain, user group, parameter and static layout admin screens and runs
 * it through clsData over an "OLEDB" connection string. Most read methods first clear a named
 * table in a DataSet (passed in, or the class-level static ds) and then fill it. The scalar
 * methods return counts, max ids or single lookups, and the write methods run delete, update or
 * alter statements. The static string members are rebuilt on every call, so their value is only
 * the text of the most recent query. UserId 1 gets the unfiltered branch wherever a method has
 * one.
 */
using System;
using System.Windows.Forms;
using System.Data;

using VelleVo.Classes;

namespace VelleVo.Classes
{
	public static partial class clsQuery
	{
		/// <summary>
		/// Holds the SQL built by the domain methods. GetDomainMasterStr returns it, and most
		/// domain methods overwrite it, so it only reflects the last call.
		/// </summary>
		public static string StrDomain;
		/// <summary>
		/// Set by DeleteDomain from its child-domain check. Zero means the delete statements ran;
		/// nonzero means nothing was deleted.
		/// </summary>
		public static int Isparent;
		public static DataSet dsStatic;
	
		/// <summary>
		/// Returns SQL text only and runs nothing. User 1 gets every domain. Any other user gets
		/// only domains reached through a UserRights row with that user's id. Both variants join
		/// UserMaster twice, so OwnerUser and LastModifiedUserID come back as user names aliased to
		/// the original column names.
		/// </summary>
		public static string GetDomainMasterStr(int UserId)
		{
            try
            {
                //To Load all the Domains if the User is 1
                if (UserId == 1)
                {
                    // The joins are inner joins, so a domain whose owner or last modifier id has
                    // no UserMaster row is left out. The '"' chars concatenate into the text as
                    // double-quoted alias names.
                    StrDomain = "Select DM.DomainID,DM.DomainName,DM.DomainParentID,DM.DomainDescription,DM.CompanyName,DM.DomainType,DM.DomainLogo, DM.RecStat,UM.UserName " + '"' + "OwnerUser" + '"' + ",DM.CreatedDateTime as CreatedDate,UMas.UserName " + '"' + "LastModifiedUserID" + '"' + " , DM.LastModifiedDateTime as LastModifiedDate from Domainmaster DM inner join UserMaster UM on UM.UserId=DM.OwnerUser inner join UserMaster UMas on UMas.UserId=DM.LastModifiedUserID order by DomainID asc";
                }
                else
                {
                    StrDomain = "Select DM.DomainID,DM.DomainName,DM.DomainParentID,DM.DomainDescription,DM.CompanyName,DM.DomainType,DM.DomainLogo, DM.RecStat,UM.UserName " + '"' + "OwnerUser" + '"' + ",DM.CreatedDateTime as CreatedDate,UMas.UserName " + '"' + "LastModifiedUserID" + '"' + ", DM.LastModifiedDateTime as LastModifiedDate from Domainmaster DM inner join UserRights UR on DM.DomainID=UR.DomainID inner join UserMaster UM on UM.UserId=DM.OwnerUser inner join UserMaster UMas on UMas.UserId=DM.LastModifiedUserID where UR.Userid=" + UserId + " order by DomainID asc";
                }
            }
            catch (Exception ex)
            {
                throw;
                
            }
            return StrDomain;

		}
        /// <summary>
        /// Counts users whose DefaultDomainID is this domain. A nonzero result tells the caller the
        /// domain is still someone's default. The (int) cast unboxes the scalar, so the provider
        /// must return an Int32 count.
        /// </summary>
        public static int CheckIsDefaultDomain(int DomainId,string conStr)
        {
            int result = 0;
            try
            {
                StrDomain = "Select count(*) From UserMaster Where DefaultDomainID=" + DomainId;
                result = (int)clsData.ExecuteCmdScalar("OLEDB", StrDomain, conStr);
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return result;
        }
		/// <summary>
		/// Checks for child domains first and deletes only a leaf domain. The local StrDomain
		/// shadows the static field, so this method leaves the field unchanged. Example: if domain
		/// 5 appears as DomainParentId in any row, Isparent is nonzero, no delete runs, and that
		/// value is returned.
		/// </summary>
		public static int DeleteDomain(int DomainId,int UserID,string conStr)
		{
            string StrDomain;
            //Check whether this Domain has any Child Domain
            StrDomain = "";
            try
            {
                StrDomain = "Select * From DomainMaster Where DomainParentId=" + DomainId;
                // The value from clsData.GetDataTable over the child rows is converted to int. Any
                // nonzero value blocks both deletes below.
                Isparent = Convert.ToInt32(clsData.GetDataTable("OLEDB", new DataTable(), StrDomain, conStr, "DomainMaster"));
                if (Isparent == 0)
                {
                    //Don't delete the UserRights if the Login user is Administrator
                    if (UserID != 1)
                    {
                        // Removes only the calling user's rights row for this domain, and it runs
                        // before the DomainMaster row is deleted. Rows for other users are not
                        // matched by this statement.
                        StrDomain = "Delete From UserRights Where UserID=" + UserID + " and DomainID= " + DomainId + " ";
                        clsData.ExecuteCommand("OLEDB", StrDomain, conStr);
                    }
                    StrDomain = "Delete From DomainMaster Where DomainID= " + DomainId + " ";
                    clsData.ExecuteCommand("OLEDB", StrDomain, conStr);
                }
            }
            catch (Exception ex)
            {
                throw;
            }
			return Isparent;
		}

        /// <summary>
        /// Counts RptMain rows that point at the domain, so the caller can tell whether reports
        /// still use it before deleting.
        /// </summary>
        public static int ChkDomainInRptMainFrDelete(int DomainId,string conStr)
        {
            int result = 0;
            try
            {
                StrDomain = "select COUNT(*) from RptMain where DomainID=" + DomainId;
                result = (int)clsData.ExecuteCmdScalar("OLEDB", StrDomain, conStr);
            }
            catch (Exception ex)
            {
                throw;
            }
            return result;
        }

        /// <summary>
        /// For a nonzero Appmode, the same select fills ds twice: once into ParentWiseDomainList,
        /// then into DomainMaster. The result is the shared static ds, not a new DataSet.
        /// </summary>
        public static DataSet LoadAddDomain(int Appmode, string conStr)
        {
            try
            {
                if (Appmode == 0)
                {
                    StrDomain = "SELECT * FROM DomainMaster WHERE 1=2";
                }
                else
                {
                    StrDomain = "Select * From DomainMaster";  

                    clsData.GetDataSet("OLEDB", ds, StrDomain, conStr, "ParentWiseDomainList");
                    // DomainMaster may already hold rows from an earlier call on the shared ds.
                    // Clearing it before the refill keeps the rows from repeating.
                    if (ds.Tables.Contains("DomainMaster"))
                    {
                        ds.Tables["DomainMaster"].Clear();
                    }
                    clsData.GetDataSet("OLEDB", ds, StrDomain, conStr, "DomainMaster");
                }
            }
            catch (Exception ex)
            {
                throw;
            }

            return ds;

        }

        /// <summary>
        /// Reuses the MenuRights variable, first for the SQL text and then for the scalar result.
        /// The result is the MenuRights value of the single user/domain pair.
        /// </summary>
        public static string GetMenuRights(int UserId, int DomainId,string conStr)
        {
            string MenuRights;
            try
            {
                MenuRights = "Select MenuRights from UserRights Where UserID=" + UserId + " and DomainID=" + DomainId;
                MenuRights = (string)clsData.ExecuteCmdScalar("OLEDB", MenuRights, conStr);
            }
            catch (Exception ex)
            {
                throw;
            }
            return MenuRights;
        }

        /// <summary>
        /// Only top-level domains (DomainParentId=0) are counted. A name that exists only under a
        /// parent domain gives 0 here.
        /// </summary>
        public static int chkIsDuplicateDomain(string DomainName,string conStr)
        {
            int result=0;
            try
            {
                StrDomain = "select count(*) from DomainMaster where DomainName = '" + SqlText(DomainName) + "' and DomainParentId=0"; 
                result = (int)clsData.ExecuteCmdScalar("OLEDB", StrDomain, conStr);
            }
            catch (Exception ex)
            {
                throw;
            }
            return result;
        }

        /// <summary>
        /// Fills ds1's UserDomainRights table with every rights row of the user. The table is not
        /// cleared first.
        /// </summary>
        public static void ChkSetUserRights(DataSet ds1,  int UserId, string UserName,string conStr)
        {
            try
            {
                string SysQry = "";
                SysQry = "Select * From UserRights Where UserID=" + UserId;
                clsData.GetDataSet("OLEDB", ds1, SysQry, conStr, "UserDomainRights");
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Passes the DomainMaster select, the caller's DataSet and the table name to
        /// clsData.dbUpdate. The DomainMaster table is fixed here, whatever TableName is.
        /// </summary>
        public static void UpdateDomainDetails(string conStr, DataSet ds, string TableName)
        {
            try
            {
                StrDomain = "Select * From DomainMaster";
                clsData.dbUpdate("OLEDB", ds, StrDomain, conStr, TableName);
            }
            catch (Exception ex)
            {
                throw;
            }

        }

        /// <summary>
        /// Generic form of UpdateDomainDetails. The table name is bracketed through SqlName, and
        /// the same DataSet is returned.
        /// </summary>
        public static DataSet UpdateData(string conStr, DataSet ds, string TableName)
        {
            try
            {

                StrDomain = "Select * From " + SqlName(TableName);
                clsData.dbUpdate("OLEDB", ds, StrDomain, conStr, TableName);
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Returns the highest DomainID. The (int) cast requires the scalar to be a boxed Int32.
        /// </summary>
        public static int GetMaxDomainId(string conStr)
        {
            int MaxID;
            try
            {
                StrDomain = "select max(domainid) from DomainMaster ";
                MaxID = (int)clsData.ExecuteCmdScalar("OLEDB", StrDomain, conStr);
            }
            catch (Exception ex)
            {
                throw;
            }
            return MaxID;
        }

        /// <summary>
        /// Always clears the DomainMaster table but fills TableName. The clear prevents repeated
        /// rows only when TableName is "DomainMaster".
        /// </summary>
        public static DataSet GetDomainData(string conStr, string TableName)
        {
            try
            {
                if (ds.Tables.Contains("DomainMaster"))
                {
                    ds.Tables["DomainMaster"].Clear();
                }
                StrDomain = "Select * From DomainMaster";
                clsData.GetDataSet("OLEDB", ds, StrDomain, conStr, TableName);
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }
        /// <summary>
        /// Finds a domain with the given name whose id is greater than ParentDomainId. Example:
        /// parent 3 and a row "Sales" with id 7 gives 7. Convert.ToInt32 turns a null scalar into
        /// 0.
        /// </summary>
        public static int chkDomainId(int ParentDomainId, string DomainName,string conStr)
        {
            int MaxDomainID = 0; ;
            try
            {
                MaxDomainID = Convert.ToInt32(clsData.ExecuteCmdScalar("OLEDB", "Select DomainId from DomainMaster Where DomainId>" + ParentDomainId + " and domainName='" + SqlText(DomainName) + "'", conStr));
            }
            catch (Exception ex)
            {
                throw;
            }
            return MaxDomainID;
        }

        /// <summary>
        /// Converts the value clsData.GetDataTable returns for the domain's UserRights rows into an
        /// int. Callers use it to see whether any user still has rights on the domain.
        /// </summary>
        public static int GetDomainUserRights(int DomainId,string conStr)
        {
            int RecCount;
            try
            {
                RecCount = Convert.ToInt32(clsData.GetDataTable("OLEDB", new DataTable(), "Select * from UserRights Where DomainID=" + DomainId, conStr, "UserRights"));
			}
            catch (Exception ex)
            {
                throw;
            }
            return RecCount;
        }

        /// <summary>
        /// Returns SQL for one domain row without running it. The local StrDomain shadows the
        /// static field.
        /// </summary>
        public static string GetDomainString(int DomainId)
        {
            string StrDomain = "";
            try
            {
                StrDomain = "Select * From DomainMaster Where DomainID=" + DomainId;
            }
            catch(Exception ex)
            {
                throw;
            }
            return StrDomain;
	
		}

        /// <summary>
        /// Replaces the static ds with a new DataSet, so a caller still holding the previous
        /// reference keeps the old object. The connection is opened through clsData before the
        /// fill. The two UserMaster joins turn the owner and last modifier ids into user names.
        /// </summary>
        public static DataSet GetUserGroupDetails(string conStr)
        {
            try
            {
                ds = new DataSet();
                clsData.OpenConnection("OLEDB", conStr);
                if (ds.Tables.Contains("UserGroupDetails"))
                {
                    ds.Tables["UserGroupDetails"].Clear();
                }
                string strGroupDetailsQuery = "Select UGM.UserGroupId,UGM.UserGroupName,UGM.UserGroupDescription,UGM.Users,UM.UserName " + '"' + "OwnerUser" + '"' + ",UGM.CreatedDateTime,UML.UserName " + '"' + "LastModifiedUser" + '"' + " ,UGM.LastModifiedDateTime,UGM.ProductID,UGM.MenuAppId From UserGroupMaster UGM inner join UserMaster UM on UGM.ownerUser=UM.UserID inner Join UserMaster UML on UML.UserId=UGM.LastModifiedUserId";
                clsData.GetDataSet("OLEDB", ds, strGroupDetailsQuery, conStr, "UserGroupDetails");		
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
		}
        /// <summary>
        /// Clears UserGroupRights in the caller's DataSet and reloads it with the rights rows of
        /// one group.
        /// </summary>
        public static DataSet GetUserGroupRights(int UserGroupId,DataSet ds,string conStr)
        {
            try
            {
                if (ds.Tables.Contains("UserGroupRights"))
                {
                    ds.Tables["UserGroupRights"].Clear();
                }
                strUserGroup = "Select * From UserGroupRights Where UserGroupId=" + UserGroupId;
                clsData.GetDataSet("OLEDB", ds, strUserGroup , conStr, "UserGroupRights");
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
		}

        /// <summary>
        /// Returns the raw scalar with no conversion, so the caller must handle whatever
        /// ExecuteCmdScalar returns when no user has that name.
        /// </summary>
        public static object GetUserIdByName(string UserName, string conStr)
        {
            Object userId = null;
            try
            {
                strUserGroup = "Select UserId From UserMaster Where UserName='" + SqlText(UserName) + "'";
                userId =  clsData.ExecuteCmdScalar("OLEDB", strUserGroup, conStr);
            }
            catch (Exception ex)
            {
                throw;
            }
            return userId;
        }

        /// <summary>
        /// Deletes the group row first and then its rights rows, as two separate commands.
        /// UserMaster.UserGroupID values pointing at the group are not changed here;
        /// UpdateNullUserGrpIdInUserMaster resets them one user at a time.
        /// </summary>
        public static void DeleteUserGroup(string conStr, int SelectedUsergrpId)
        {
            try
            {
                strUserGroup = "Delete From UserGroupMaster Where UserGroupId=" + SelectedUsergrpId.ToString() + " ";
                clsData.ExecuteCommand("OLEDB", strUserGroup, conStr);

                strUserGroup = "Delete From UserGroupRights Where UserGroupId=" + SelectedUsergrpId.ToString() + " ";
                clsData.ExecuteCommand("OLEDB", strUserGroup, conStr);
            }
            catch (Exception ex)
            {
                throw ex;
            }
        }

        /// <summary>
        /// Fills DisplayUserList in the static ds without clearing it first. The id is compared as
        /// a quoted text literal after SqlText.
        /// </summary>
        public static DataSet GetUserName(string UserId,string conStr)
        {
            try
            {
                strUserGroup = "Select UserName From UserMaster Where UserId='" + SqlText(UserId) + "' order by UserName asc";
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "DisplayUserList");
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Same pattern as GetUserName, using ProductMaster and the DisplayProductList table.
        /// </summary>
        public static DataSet GetProductName(string ProductId, string conStr)
        {
            try
            {
                strUserGroup = "Select ProductName From ProductMaster Where ProductID='" + SqlText(ProductId) + "' order by ProductName asc";
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "DisplayProductList");
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Same pattern as GetUserName, using MenuAppType and the DisplayApplicationList table.
        /// </summary>
        public static DataSet GetApplicationName(string MenuAppId, string conStr)
        {
            try
            {
                strUserGroup = "Select MenuAppName From MenuAppType Where MenuAppId='" + SqlText(MenuAppId) + "' order by MenuAppName asc";
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "DisplayApplicationList");
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Lists users that belong to no group: UserGroupID is NULL or 0, and user 1 is always
        /// excluded. Both the rows and the columns are cleared because GetGroupUserList loads the
        /// same UserMaster table with an extra UserGroupID column, so the schema follows whichever
        /// query ran last.
        /// </summary>
        public static void GetUserList(DataSet ds,string conStr)
        {
            try
            {               
                if (ds.Tables.Contains("UserMaster"))
                {
                    ds.Tables["UserMaster"].Clear();
                    ds.Tables["UserMaster"].Columns.Clear();
                }
                strUserGroup = "Select UserID,UserName,ProductID,MenuAppId From UserMaster Where UserId!=1 and (UserGroupID is null or UserGroupID=0) order by UserName asc";
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "UserMaster");
            }
            catch (Exception ex)
            {
                throw;
            }
        }
        /// <summary>
        /// Returns ungrouped users plus the members of UserGroupId, including UserGroupID so the
        /// caller can tell members from candidates. User 1 is excluded.
        /// </summary>
        public static void GetGroupUserList(int UserGroupId,DataSet ds,string conStr)
        {
            try
            {
                if (ds.Tables.Contains("UserMaster"))
                {
                    ds.Tables["UserMaster"].Clear();
                    ds.Tables["UserMaster"].Columns.Clear();
                }
                strUserGroup = "Select UserID,UserName,ProductID,MenuAppId,UserGroupID From UserMaster Where UserId!=1 and (UserGroupID Is NULL  OR UserGroupID =" + UserGroupId + " or UserGroupID=0)  order by UserName asc";
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "UserMaster");
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Counts users assigned to the group. Convert.ToInt32 accepts whichever numeric type the
        /// provider returns for COUNT.
        /// </summary>
        public static int GetGroupUserCount(int UserGrpId, string conStr)
        {
            int GrpUserCount = 0;
            try
            {
                strUserGroup = "Select Count(*) From UserMaster Where UserGroupId=" + UserGrpId;
                GrpUserCount = Convert.ToInt32(clsData.ExecuteCmdScalar("OLEDB", strUserGroup, conStr));
            }
            catch (Exception ex)
            {
                throw;
            }
            return GrpUserCount;
        }

        /// <summary>
        /// Clears UserGroupMaster and reloads it with only the selected group's row.
        /// </summary>
        public static void GetSelectedUserGroupDetails(DataSet ds,int SelectedUserGroupId,string conStr)
        {
            try
            {
                if (ds.Tables.Contains("UserGroupMaster"))
                {
                    ds.Tables["UserGroupMaster"].Clear();
                }
                strUserGroup = "Select * From UserGroupMaster Where UserGroupId=" + SelectedUserGroupId;
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "UserGroupMaster");
            }
            catch (Exception ex)
            {
                throw;
            }
        }
        /// <summary>
        /// Assigns the user to the group and sets MenuAppId in the same update.
        /// </summary>
        public static void UpdateUserGrpIdInUserMaster(int UserGrpId,string ProductId,string MenuAppId, int Userid,string conStr)
        {
            try
            {
                strUserGroup = "Update UserMaster Set UserGroupID=" + UserGrpId.ToString() + ",MenuAppId='" + SqlText(MenuAppId) + "' Where UserId=" + Userid;
                clsData.ExecuteCommand("OLEDB", strUserGroup, conStr);
               
            }
            catch (Exception ex)
            {
                throw;
            }
           
        }
        /// <summary>
        /// Sets UserGroupID to NULL, which GetUserList and GetGroupUserList treat as ungrouped.
        /// </summary>
        public static void UpdateNullUserGrpIdInUserMaster(int Userid, string conStr)
        {
            try
            {
                strUserGroup = "Update UserMaster Set UserGroupID= NULL Where UserId=" + Userid;
                clsData.ExecuteCommand("OLEDB", strUserGroup, conStr);
            }
            catch (Exception ex)
            {
                throw;
            }

        }

        /// <summary>
        /// MAX over an empty table is NULL, which arrives as DBNull.Value and is mapped to 0.
        /// Example: group ids 1, 2 and 5 give 5; no rows give 0.
        /// </summary>
        public static int GetMaxUserGroupId(string conStr)
        {
            int MaxID;
            try
            {
                strUserGroup = "select Max(UserGroupId) from UserGroupMaster";
                object result = clsData.ExecuteCmdScalar("OLEDB", strUserGroup, conStr);
                MaxID = result == System.DBNull.Value ? 0 : (int)result;
            }
            catch (Exception ex)
            {
                throw;
            }
            return MaxID;
        }

        /// <summary>
        /// Clears UserMaster and reloads it with every column of the group's members.
        /// </summary>
        public static DataSet UserList(DataSet ds,int UserGroupId,string conStr)
        {
            try
            {
                if (ds.Tables.Contains("UserMaster"))
                {
                    ds.Tables["UserMaster"].Clear();
                }
                strUserGroup = "Select * From UserMaster Where USerGroupId=" + UserGroupId;
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "UserMaster");		
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;

        }

        /// <summary>
        /// Clears UserGroupList and reloads it with every group's id, name, ProductID and
        /// MenuAppId.
        /// </summary>
        public static DataSet GetUserGroupList(DataSet ds,string conStr)
        {
            try
            {
                if (ds.Tables.Contains("UserGroupList"))
                {
                    ds.Tables["UserGroupList"].Clear();
                }
                strUserGroup = "Select UserGroupId,USerGroupName,ProductID,MenuAppId From UserGroupMaster";
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "UserGroupList");
            }
            catch(Exception ex)
            {
                throw ex;
            }
            return ds;
        }

        /// <summary>
        /// Same as GetUserGroupList but leaves out UserGroupId, into its own table, giving the
        /// groups that rights can be copied from.
        /// </summary>
        public static DataSet GetUserGroupListForCopyGrpRights(int UserGrpId,DataSet ds, string conStr)
        {
            try
            {
                if (ds.Tables.Contains("UserGroupListForCopyGrpRights"))
                {
                    ds.Tables["UserGroupListForCopyGrpRights"].Clear();
                }
                strUserGroup = "Select UserGroupId,USerGroupName,ProductID,MenuAppId From UserGroupMaster Where UserGroupId!="+ UserGrpId;
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "UserGroupListForCopyGrpRights");
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return ds;
        }

        /// <summary>
        /// Loads every user's id and name into its own table, with no filter on user 1 or group.
        /// </summary>
        public static DataSet GetUserListForCopyGrpRights(DataSet ds, string conStr)
        {
            try
            {
                if (ds.Tables.Contains("UserListForCopyGrpRights"))
                {
                    ds.Tables["UserListForCopyGrpRights"].Clear();
                }
                strUserGroup = "Select UserID,USerName From UserMaster";
                clsData.GetDataSet("OLEDB", ds, strUserGroup, conStr, "UserListForCopyGrpRights");
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return ds;
        }


        /// <summary>
        /// The CASE expressions turn codes into labels: ParaType 0/1/2 become
        /// String/Numeric/DateTime, and ParaBaseType 0/1 become General/User. Any other code yields
        /// NULL because there is no ELSE. Rows come highest ParaID first, and owner and modifier
        /// ids become user names.
        /// </summary>
        public static DataSet GetParameterDetails(DataSet ds,string conStr)
        {
            try
            {
                if (ds.Tables.Contains("ParameterDetails"))
                {
                    ds.Tables["ParameterDetails"].Clear();
                }
                strParamQuery = "Select PM.ParaID as 'ParameterId',PM.ParaName as 'Parameter Name',PM.ParaCaption as 'Parameter Caption',PM.ParaDescription as 'Parameter Description','Parameter Type' =case When PM.ParaType=0 Then 'String' When PM.ParaType=1 Then 'Numeric' When PM.ParaType=2 Then 'DateTime' End, 'Parameter Base Type'=case When PM.ParaBaseType=0 Then 'General' When PM.ParaBaseType=1 Then 'User' End, PM.ParaValue as 'Parameter Value',PM.IsDefaultDate,PM.IsQuery,PM.QueryID,PM.IsEditable,PM.IsMultiSelected,PM.IsRange,UM.UserName as 'OwnerUser',PM.CreatedDateTime,UMM.UserName as 'LastModifiedUser',PM.LastModifiedDateTime From ParameterMaster PM inner join UserMaster UM On PM.OwnerUser=Um.UserId inner join UserMaster UMM On PM.LastModifiedUserID = UMM.UserID Order by Parameterid desc";

                clsData.GetDataSet("OLEDB", ds, strParamQuery, conStr, "ParameterDetails");
            }
            catch 
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Joins each query to its server and leaves out servers whose ConnectionType is 3 or 5.
        /// </summary>
        public static DataSet GetQueryMaster(DataSet ds,string conStr)
        {
            try
            {
                if (ds.Tables.Contains("QueryMasterDetails"))
                {
                    ds.Tables["QueryMasterDetails"].Clear();
                }
                strParamQuery = "Select QM.QueryID,QM.ServerID,QM.QueryName,QM.Query,DS.ServerName From QueryMaster QM inner join Dataserver DS on QM.ServerID=DS.ServerID Where ConnectionType not in(3,5)";
                clsData.GetDataSet("OLEDB", ds, strParamQuery, conStr, "QueryMasterDetails");
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Same filter as GetQueryMaster, narrowed to one server. It loads the same table name, so
        /// it replaces that list.
        /// </summary>
        public static DataSet GetServerWiseQueryList(int ServerId, DataSet ds, string conStr)
        {
            try
            {
                if (ds.Tables.Contains("QueryMasterDetails"))
                {
                    ds.Tables["QueryMasterDetails"].Clear();
                }
                strParamQuery = "Select QM.QueryID,QM.ServerID,QM.QueryName,QM.Query,DS.ServerName From QueryMaster QM inner join Dataserver DS on QM.ServerID=DS.ServerID Where ConnectionType not in(3,5) and ds.ServerID=" + ServerId;
                clsData.GetDataSet("OLEDB", ds, strParamQuery, conStr, "QueryMasterDetails");
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// WHERE 1=2 matches no row, so the fill brings back the table's columns with no data. The
        /// table name is bracketed through SqlName.
        /// </summary>
        public static DataSet GetTableSchema(DataSet ds, string conStr,string TableName)
        {
            try
            {
                if (ds.Tables.Contains(TableName))
                {
                    ds.Tables[TableName].Clear();
                }
                strParamQuery = "Select * From " + SqlName(TableName) + " Where 1=2";
                clsData.GetDataSet("OLEDB", ds, strParamQuery, conStr, TableName);
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }
        
        /// <summary>
        /// Returns 0 when ParameterMaster is empty, because MAX then gives DBNull.Value.
        /// </summary>
        public static int GetMaxParameterId(string conStr)
        {
            int MaxParameterId=0;
            object result;
            try
            {
                strParamQuery = "Select MAX(ParaID) From ParameterMaster";
                result=clsData.ExecuteCmdScalar("OLEDB", strParamQuery, conStr);
                if(result!=System.DBNull.Value)
                {
                    MaxParameterId = (int)result;
                }
            }
            catch (Exception ex)
            {
                throw;
            }
            return MaxParameterId;
        }

        /// <summary>
        /// Clears ParaListofValue and reloads it with the value rows of one parameter.
        /// </summary>
        public static DataSet GetListofValuesData(DataSet ds ,int ParaId,string conStr)
        {            
            try
            {
                if (ds.Tables.Contains("ParaListofValue"))
                {
                    ds.Tables["ParaListofValue"].Clear();
                }
                strParamQuery = "Select * From ParaListofValue Where ParaID=" + ParaId;
                clsData.GetDataSet("OLEDB", ds, strParamQuery, conStr, "ParaListofValue");
            }
            catch(Exception ex)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Deletes the parameter's list values before its master row. RecStatus starts at 0, so the
        /// block always runs and returns the second ExecuteCommand's result cast to int. For a
        /// "User" type parameter, the matching UserMaster column is also dropped.
        /// </summary>
        public static int DeleteParameter(int paramId, string ParamType, string ParamName,string conStr)
        {
            int RecStatus = 0;
            double i;
            try
            {
                if (RecStatus == 0)
                {
                    strParamQuery = "Delete From ParaListofValue Where ParaID="+paramId;
                    RecStatus = (int)clsData.ExecuteCommand("OLEDB", strParamQuery, conStr);
                    strParamQuery = "Delete From ParameterMaster Where ParaID=" + paramId;
                    RecStatus = (int)clsData.ExecuteCommand("OLEDB", strParamQuery, conStr);
                    if (ParamType == "User")
                    {
                        i=ParamName.Length;
                        //Enclose the ParaName as a column identifier
                        ParamName = SqlName(ParamName);
                        // The column name comes from SqlName, so a name like "Region Code" becomes
                        // [Region Code].
                        strParamQuery = "Alter table UserMaster Drop Column " + ParamName;
                        clsData.ExecuteCommand("OLEDB", strParamQuery, conStr);                        
                    }
                }
            }
            catch(Exception ex)
            {
                throw;
            }
            return RecStatus;
        }

        /// <summary>
        /// Clears ParaQueryMaster and reloads every row.
        /// </summary>
        public static DataSet GetParaQueryMasterData(DataSet ds, string conStr)
        {
            try
            {
                if (ds.Tables.Contains("ParaQueryMaster"))
                {
                    ds.Tables["ParaQueryMaster"].Clear();
                }
                strParamQuery = "Select * From ParaQueryMaster";
                clsData.GetDataSet("OLEDB", ds, strParamQuery, conStr, "ParaQueryMaster");
            }
            catch
            {
                throw;
            }
            return ds;
        }
        /// <summary>
        /// Clears ParameterMaster and reloads it with only the selected parameter's row.
        /// </summary>
        public static DataSet GetSelectedParamDetails(int paramId, DataSet ds, string conStr)
        {
            try
            {
                if (ds.Tables.Contains("ParameterMaster"))
                {
                    ds.Tables["ParameterMaster"].Clear();
                }
                strParamQuery = "Select * From ParameterMaster Where ParaID=" + paramId;
                clsData.GetDataSet("OLEDB", ds, strParamQuery, conStr, "ParameterMaster");
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }
        
        /// <summary>
        /// Removes one list-of-values row by its AutoId. DeleteParaListofValue removes every row of
        /// a parameter instead.
        /// </summary>
        public static void DeleteSelctedParaListofValue(int SelId, string conStr)
        {
            try
            {
                strParamQuery = "Delete From ParaListofValue Where AutoId=" + SelId;
                clsData.ExecuteCommand("OLEDB", strParamQuery, conStr);
            }
            catch (Exception ex)
            {
                throw;
            }
        }
        
        /// <summary>
        /// Same empty-table rule as GetMaxParameterId: a NULL MAX gives 0.
        /// </summary>
        public static int GetMaxAutoId(string conStr)
        {
            int MaxAutoId = 0;
            object result;
            try
            {
                strParamQuery = "Select MAX(AutoId) From ParaListofValue";
                result = clsData.ExecuteCmdScalar("OLEDB", strParamQuery, conStr);
                if (result != System.DBNull.Value)
                {
                    MaxAutoId = (int)result;
                }
            }
            catch (Exception ex)
            {
                throw;
            }
            return MaxAutoId;
        }

        /// <summary>
        /// Counts parameters with this exact name. A nonzero result means the name is taken.
        /// </summary>
        public static int IsDuplicateParameter(string ParaName, string conStr)
        {
            int result = 0;
            try
            {
                strParamQuery = "Select count(*) From ParameterMaster Where ParaName='" + SqlText(ParaName) + "'";
                result = (int)clsData.ExecuteCmdScalar("OLEDB", strParamQuery, conStr);
            }
            catch (Exception ex)
            {
                 throw;
            }
            return result;
        }

        /// <summary>
        /// Removes all list values of a parameter and leaves ParameterMaster unchanged.
        /// </summary>
        public static void DeleteParaListofValue(int SelParaId,string conStr)
        {
            try
            {
                strParamQuery = "Delete From ParaListofValue Where ParaID=" + SelParaId;
                clsData.ExecuteCommand("OLEDB", strParamQuery, conStr);
            }
            catch (Exception ex)
            {
                throw;
            }
        }

        /// <summary>
        /// Users other than 1 get only domains joined through their UserRights rows; user 1 gets
        /// every domain. Unlike most methods here, an exception is not rethrown, so ds comes back
        /// in whatever state it reached.
        /// </summary>
        public static DataSet GetDomainList(int Userid,DataSet ds, string conStr)
        {            
            try
            {
                if (ds.Tables.Contains("DomainMaster"))
                {
                    ds.Tables["DomainMaster"].Clear();
                }

                if (Userid != 1)
                {
                    strStaticQuery = "Select DM.DomainID,DM.DomainName,DM.DomainParentID From DomainMaster DM Inner join UserRights UR on DM.Domainid=UR.Domainid where UR.UserId=" + Userid;
                }
                else
                {
                    strStaticQuery = "Select DomainID,DomainName,DomainParentID From DomainMaster";
                }
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, conStr, "DomainMaster");
            }
            catch (Exception ex)
            {

            }
            return ds;
        }

        /// <summary>
        /// Looks up a domain id by name. An exception is swallowed and 0 is returned.
        /// </summary>
        public static int GetDomainId(string DomName, string conStr)
        {
            int DomId=0;
            try
            {
                strStaticQuery = "Select DomainId From DomainMaster Where DomainName='" + SqlText(DomName) + "'";
                DomId = Convert.ToInt32(clsData.ExecuteCmdScalar("OLEDB", strStaticQuery, conStr));
            }
            catch (Exception ex)
            {
            }
            return DomId;
        }

        /// <summary>
        /// Users other than 1 only see servers whose ServerRights is non-empty and starts with '1';
        /// for example "10" passes and "01" does not. User 1 gets every server but no ServerRights
        /// column, so the ServerList schema differs between the two branches.
        /// </summary>
        public static DataSet GetUSerWiseServerList(int UserId, DataSet ds, string ConStr)
        {            
            try
            {
                if (ds.Tables.Contains("ServerList"))
                {
                    ds.Tables["ServerList"].Clear();
                }
                if (UserId != 1)
                {
                    strStaticQuery = "Select ds.ServerID,ds.ServerName,ds.ServerConnStr,ds.ConnectionType,usr.ServerRights  From DataServer ds inner Join UserServerRights usr On ds.ServerId=usr.serverid Where UserID=" + UserId + " And usr.ServerRights!=''and usr.ServerRights like '1%' order By ds.ServerName asc";
                }
                else
                {
                    strStaticQuery = "Select ServerID,ServerName,ServerConnStr,ConnectionType From DataServer order By ServerName asc";
                }
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, ConStr, "ServerList");
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return ds;
        }

        /// <summary>
        /// Users other than 1 see queries on the server that they own, or that have a
        /// UserQueryRights row starting with '1'; the id is compared as a quoted literal. Only user
        /// 1's branch leaves out ConnectionType 3 and 5.
        /// </summary>
        public static DataSet GetUserWiseQueryList(int UserId, int ServerId, DataSet ds, string ConStr)
        {
            try
            {
                if (ds.Tables.Contains("QueryMasterDetails"))
                {
                    ds.Tables["QueryMasterDetails"].Clear();
                }

                if (UserId != 1)
                {
                    strStaticQuery = "select QM.QueryID , QM.ServerID, QM.QueryName, QM.Query as Query,DS.ServerName FROM QueryMaster QM inner join Dataserver DS  on QM.ServerID=DS.ServerID Where (QM.OwnerUser = '" + UserId + "' or QM.QueryID in  (select QueryID from UserQueryRights us where us.UserID = '" + UserId + "' And  us.QueryRights <> ''  And QueryRights like '1%'))  and QM.ServerID=" + ServerId + " Order By Qm.QueryName";
                }
                else
                {
                    strStaticQuery = "Select QM.QueryID,QM.ServerID,QM.QueryName,QM.Query,DS.ServerName From QueryMaster QM inner join Dataserver DS on QM.ServerID=DS.ServerID Where ConnectionType not in(3,5) and DS.ServerID=" + ServerId;
                }
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, ConStr, "QueryMasterDetails");
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return ds;
        }

        /// <summary>
        /// Loads static layouts with the domain name and the owner and last modifier names. The
        /// joins are inner, so a layout missing any of those rows is left out.
        /// </summary>
        public static DataSet GetstaticLayout(DataSet ds, string conStr)
        {            
            try
            {
                if (ds.Tables.Contains("StaticLayoutData"))
                {
                    ds.Tables["StaticLayoutData"].Clear();
                }
                strStaticQuery = "select LS.RptId,LS.LayoutName,LS.Layout,LS.DomainId,DM.DomainName,UM.UserName as 'OwnerUser',LS.CreatedDateTime,UM1.UserName as 'LastModifiedUser',LS.LastModifiedDateTime from Layout_static LS inner join DomainMaster DM on LS.DomainID=DM.DomainId inner join UserMaster UM on UM.UserID=LS.OwnerUser inner join UserMaster UM1 on UM1.UserId= LS.LastModifiedUserId";
                clsData.GetDataSet("OLEDB", ds, strStaticQuery, conStr, "StaticLayoutData");
            }
            catch (Exception ex)
            {
                throw;
            }
            return ds;
        }

        /// <summary>
        /// Wraps a name in brackets and doubles any ']' inside it. Example: "a]b" becomes "[a]]b]".
        /// </summary>
        private static string SqlName(string name)
        {
            return "[" + name.Replace("]", "]]") + "]";
        }
      
    }
}
