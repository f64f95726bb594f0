/*
 * Loads report definitions and runs Oracle stored procedures that return a cursor. Report metadata
 * such as levels, columns, layouts, queries, servers and parameters is read with OLEDB queries
 * through clsData.GetDataSet into the shared dataset clsCommonReportFun.dsRpt, and the loaders
 * return that same dataset. CreateView is the entry path: it calls ReadEXECommand, opens
 * clsConstants.mCn unless the report is imported, and then calls CreateReport. Parameter names and
 * values sit in parallel string, number and date arrays on clsConstants; ExecureOraCursor binds
 * them to a procedure call, and Build_Args orders them to match ParaQueryMaster rows. Several
 * methods show errors only when no schedule ID is set.
 */
using System;
using System.Data;
using System.Data.Odbc;
using System.Data.OleDb;
using System.Data.OracleClient;
using System.Linq;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraTreeList.Nodes;
using Microsoft.VisualBasic;

namespace VelleVo.Classes
{
    public static partial class clsCommon
    {
        #region ORCL connection string
        /// <summary>
        /// Rebuilds an Oracle-style connection string into a Server/Uid/Pwd form. For example,
        /// "Data Source=ORCL;User ID=usr;Password=pw" becomes "Server=ORCL;Uid=usr;Pwd=pw". A key
        /// that is absent leaves its value null, and the concatenation then writes it as empty, as
        /// in "Server=;Uid=usr;Pwd=pw".
        /// </summary>
        public static string OraConStr(string strCon)
        {
            

            string connectstr = "";
            string[] para = null;
            string pwd = null;
            string server = null;
            string uid = null;

            string constr = strCon;
            int i;
            
            string[] SubSearchText;

            // Each segment is tested with a case-sensitive substring match, and its value is
            // whatever follows the first '='. A value that itself contains '=' is cut at that
            // second '='.
            para = constr.Split(';');
            for( i = 0 ; i <= ((para).Length )- 1  ; i++)
            {
                
                if (para[i].Contains("Password"))
                {
                    SubSearchText = null;
                    SubSearchText = para[i].Split('=');
                      pwd = SubSearchText[1];

                }
                if (para[i].Contains("User ID"))
                {
                    SubSearchText = null;
                    SubSearchText = para[i].Split('=');
                      uid = SubSearchText[1];


                }
                if (para[i].Contains("Data Source"))
                {
                    SubSearchText = null;
                    SubSearchText = para[i].Split('=');
                  server = SubSearchText[1];

                }



            }
            // Segments with other keys, such as Provider, are dropped and do not appear in the
            // result.
            connectstr = "Server=" + server + ";Uid=" + uid + ";Pwd=" + pwd + "";

            return connectstr;


        }
        #endregion

        /// <summary>
        /// Doubles single quotes so the value can sit inside a quoted SQL literal. For example,
        /// it's becomes it''s. A null value stays null.
        /// </summary>
        private static string SqlText(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        /// <summary>
        /// Returns the value as an invariant-culture integer literal, or the word NULL when it does
        /// not parse as a long. For example, " 42 " gives "42", while "4.5", "abc" and values
        /// beyond the long range all give "NULL".
        /// </summary>
        private static string SqlNumber(string value)
        {
            long number;
            return long.TryParse(Convert.ToString(value).Trim(), out number)
                ? number.ToString(System.Globalization.CultureInfo.InvariantCulture)
                : "NULL";
        }


        #region ORCL
        /// <summary>
        /// Runs a stored procedure and fills dsdata[tablename] from its REF CURSOR output. It binds
        /// the string, number and date parameters held in clsConstants. It then reads the Oracle
        /// data dictionary to find the procedure's cursor argument, so callers never pass the
        /// cursor name. The parameters minRecord and maxRecord are not read in the body.
        /// </summary>
        public static void ExecureOraCursor(OracleConnection oraConnection, string cmdQry,
            DataSet dsdata, string tablename, int minRecord = 0, int maxRecord = 0)
        {
            try
            {
                string[] str = null;
                // Only the first space-separated token is used as the procedure name. For example,
                // "PKG.GETDATA x y" runs PKG.GETDATA.
                str = cmdQry.Split(' ');

                cmdQry = str[0];
                OracleCommand oraCommand = new OracleCommand(cmdQry, oraConnection);

                oraCommand.CommandType = CommandType.StoredProcedure;


                // Whether this block runs does not depend on NC_CountS. The number of string
                // parameters bound comes from AppNPCountS, which must not exceed the lengths of
                // AppParaS and AppParaValS.
                if (!(clsConstants.NC_CountS == 0) || clsConstants.NC_CountS == 0)
                {
                    for (int para = 0; para <= clsConstants.AppNPCountS - 1; para++)
                    {
                        string value = null;
                        // The markers ##M## and @@M@@ are turned back into square brackets. The
                        // cleaned value is written back into the shared array, so later readers
                        // such as Build_Args see it as well.
                        value = Strings.Replace(Strings.Trim(clsConstants.AppParaValS[para]), "##M##", "[", 1, -1, CompareMethod.Binary);
                        value = Strings.Replace(value, "@@M@@", "]", 1, -1, CompareMethod.Binary);

                        clsConstants.AppParaValS[para] = value;

                        // Parastr accumulates "name = value" lines for display. An identical pair
                        // is appended only once, and it is recorded before commas are expanded.
                        if (!(clsConstants.Parastr.Contains((Strings.Trim(clsConstants.AppParaS[para]) + " = " + value))))
                            clsConstants.Parastr = clsConstants.Parastr + (Strings.Trim(clsConstants.AppParaS[para]) + " = " + value + " ") + Environment.NewLine;

                        string[] arrStr;
                        arrStr = Strings.Split(clsConstants.AppParaValS[para], ",", -1, CompareMethod.Binary);
                        if (arrStr.Length != 0)
                        {
                            // Each comma becomes ',' so that a list can later sit inside a quoted
                            // IN list. For example, a,b,c becomes a','b','c. This expanded value
                            // is what gets bound below and stored back into AppParaValS.
                            clsConstants.AppParaValS[para] = Strings.Replace(value, ",", "','", 1, -1, CompareMethod.Binary);
                        }

                        // Each string parameter is bound by its trimmed name as VarChar.
                        oraCommand.Parameters.Add(new OracleParameter(Strings.Trim(clsConstants.AppParaS[para]), OracleType.VarChar)).Value = Strings.Trim(clsConstants.AppParaValS[para]);
                       
                    }
                }

               

                // The number of numeric parameters comes from AppNPCountN, regardless of
                // NC_CountN.
                if (!(clsConstants.NC_CountN == 0) || clsConstants.NC_CountN == 0)
                {
                    for (int para = 0; para <= clsConstants.AppNPCountN - 1; para++)
                    {
                        // A null or empty numeric value is replaced by "0" in the shared array
                        // before binding, so the procedure receives 0 rather than an empty number.
                        if (Information.IsDBNull(clsConstants.AppParaValN[para]) || string.IsNullOrEmpty(clsConstants.AppParaValN[para]))
                            clsConstants.AppParaValN[para] = "0";
                        oraCommand.Parameters.Add(new OracleParameter(Strings.Trim(clsConstants.AppParaN[para]), OracleType.Number)).Value = Strings.Trim(clsConstants.AppParaValN[para]);
                      
                    }
                }

                // Date values are bound as trimmed strings under OracleType.DateTime, taken from
                // AppParaValD.
                if (!(clsConstants.NC_CountD == 0) || clsConstants.NC_CountD == 0)
                {
                    for (int para = 0; para <= clsConstants.AppNPCountD - 1; para++)
                    {
                        oraCommand.Parameters.Add(new OracleParameter(Strings.Trim(clsConstants.AppParaD[para]), OracleType.DateTime)).Value = Strings.Trim(clsConstants.AppParaValD[para]);
                      
                    }
                }
                string oraqry = null;

                string ownerId = null;
                string packageName = null;
                string objectName = null;
                // The procedure name is split on dots or tabs. Two parts are read as owner and
                // object, and three parts as owner, package and object.
                string[] objects = oraCommand.CommandText.Split(new char[] { '.', '\t' });
                // In the two-part case the dictionary lookup matches object_name against the first
                // part and has no owner filter. In the three-part case it matches object_name
                // against the package part and owner against the first part.
                if (objects.Length == 2)
                {
                    ownerId = objects[0].ToString();
                    objectName = objects[1].ToString();
                    oraqry = "Select * from sys.all_objects where object_name = :objname";
                }
                else
                {
                    ownerId = objects[0].ToString();
                    packageName = objects[1].ToString();
                    objectName = objects[2].ToString();
                    oraqry = "Select * from sys.all_objects where object_name = :objname and owner = :owner";
                }

                DataSet oraDS = new DataSet();
                OracleCommand oraCmd = new OracleCommand(oraqry, oraConnection);
                if (objects.Length == 2)
                {
                    // Names are upper-cased because the dictionary views store unquoted
                    // identifiers in upper case.
                    oraCmd.Parameters.Add(new OracleParameter("objname", OracleType.VarChar)).Value = ownerId.ToUpper();
                }
                else
                {
                    oraCmd.Parameters.Add(new OracleParameter("objname", OracleType.VarChar)).Value = packageName.ToUpper();
                    oraCmd.Parameters.Add(new OracleParameter("owner", OracleType.VarChar)).Value = ownerId.ToUpper();
                }
                OracleDataAdapter oraAdap = new OracleDataAdapter(oraCmd);
                if (oraDS.Tables.Contains("ORCL"))
                    oraDS.Tables["ORCL"].Clear();
                // A name can match several dictionary objects, such as a package spec and its
                // body, so every OBJECT_ID found is collected.
                oraAdap.Fill(oraDS, "ORCL");
                DataRow oraDR = null;
                string strOid = "";
                foreach (DataRow oraDR_loopVariable in oraDS.Tables["ORCL"].Rows)
                {
                    oraDR = oraDR_loopVariable;
                    // The IDs are joined with a leading comma that Substring(1) strips afterwards.
                    // For example, IDs 101 and 205 give ",101,205", which becomes "101,205". If no
                    // object matched, strOid stays empty, Substring(1) throws, and the catch below
                    // reports it.
                    strOid = strOid + "," + oraDR["OBJECT_ID"].ToString();
                }
                // The ID list is inlined into the SQL text, which is acceptable because the IDs
                // come straight from the dictionary query. The argument rows are narrowed to the
                // procedure's own object_name inside those objects.
                string qry = "Select * From sys.all_arguments Where sys.all_arguments.OBJECT_ID In (" + strOid.Substring(1) + ") and object_name = :objname";
                DataSet Ds = new DataSet();
                OracleCommand cmd = new OracleCommand(qry, oraConnection);
                cmd.Parameters.Add(new OracleParameter("objname", OracleType.VarChar)).Value = objectName.ToUpper();
                OracleDataAdapter oraDbAdp = new OracleDataAdapter(cmd);
                if (Ds.Tables.Contains("test"))
                    Ds.Tables["test"].Clear();
                oraDbAdp.Fill(Ds, "test");
                DataRow dr = null;
                string strcursor = null;
                foreach (DataRow dr_loopVariable in Ds.Tables["test"].Rows)
                {
                    dr = dr_loopVariable;
                    // The first REF CURSOR argument whose direction is OUT or IN/OUT is taken. If
                    // there is none, strcursor stays null, the ToLower call throws, and the catch
                    // handles it.
                    if (Convert.ToString(dr["DATA_TYPE"]) == "REF CURSOR" && ((Convert.ToString(dr["IN_OUT"]) == "IN/OUT") || (Convert.ToString(dr["IN_OUT"]) == "OUT")))
                    {
                        strcursor = Convert.ToString(dr["ARGUMENT_NAME"]);
                        break;
                    }
                 
                }
                // The cursor is added last, after all input parameters, as an output parameter
                // under the lower-cased argument name.
                oraCommand.Parameters.Add(new OracleParameter(strcursor.ToLower(), OracleType.Cursor)).Direction = ParameterDirection.Output;
                     
               


                OracleDataAdapter adapt = new OracleDataAdapter(oraCommand);
                // Filling through the adapter runs the procedure and loads the returned cursor
                // rows into dsdata under tablename.
                adapt.Fill(dsdata, tablename);
            }
            catch (Exception ex)
            {
                // Any failure is shown in a message box instead of being rethrown. The message is
                // lower-cased and has one word substituted. Callers receive no exception and
                // cannot tell that the fill failed.
                MessageBox.Show(ex.Message.ToLower().Replace("devexpress", "DRATANIX"), "1KEYHPC");
            }


        }
        #endregion
        #region Build_Args


        /// <summary>
        /// Builds an argument array with one slot per non-deleted ParaQueryMaster row, in table
        /// order. ParamType selects the source array and type: 1 is a number as double, 2 is a date
        /// as DateTime, and 0 is a string. A slot with no matching parameter name stays null.
        /// </summary>
        public static void Build_Args(ref object[] Args, DataSet ds)
        {
            try
            {
                DataRow ToDr = null;
                DataRow SelectDr = null;

               
                // The DataView with CurrentRows excludes deleted rows. Its count therefore equals
                // the number of times colCount is advanced below, which keeps every index in
                // range.
                DataView dv = new DataView(ds.Tables["ParaQueryMaster"], "", "", DataViewRowState.CurrentRows);
                  Args= new object[dv.ToTable().Rows.Count];
                int colCount = 0;
                foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                {
                    ToDr = dr;
                    // Deleted rows are skipped without advancing colCount, so the slot positions
                    // line up with the non-deleted rows only.
                    if (!(ToDr.RowState == DataRowState.Deleted))
                    {
                        // This looks up the row by its own ParameterID to read ParamType. Indexing
                        // with [0] assumes the ID is present, which holds because the ID comes
                        // from the same table.
                        SelectDr = ds.Tables["ParaQueryMaster"].Select("ParameterID = " + ToDr["ParameterID"])[0];
                        if (!(SelectDr == null))
                        {
                            if (Convert.ToInt32(SelectDr["ParamType"]) == 1)
                            {
                                if (!(clsConstants.NC_CountN == 0) || clsConstants.NC_CountN == 0)
                                {
                                    for (int para = 0; para <= clsConstants.AppNPCountN - 1; para++)
                                    {
                                        // A parameter is matched to the current row through its
                                        // name and then confirmed by ParameterID. If several names
                                        // resolve to the same ID, the last one wins.
                                        SelectDr = ds.Tables["ParaQueryMaster"].Select("paramname='" + clsConstants.AppParaN[para] + "'").FirstOrDefault();
                                        if (!(SelectDr == null) && Convert.ToString(SelectDr["ParameterID"]) == Convert.ToString(ToDr["ParameterID"]))
                                        {
                                            double value= Convert.ToDouble(clsConstants.AppParaValN[para]);
                                            Args[colCount] = value;  
                                        }
                                    }
                                }
                            }
                            else if (Convert.ToInt32(SelectDr["ParamType"]) == 2)
                            {
                                if (!(clsConstants.NC_CountD == 0) || clsConstants.NC_CountD == 0)
                                {
                                    for (int para = 0; para <= clsConstants.AppNPCountD - 1; para++)
                                    {
                                        SelectDr = ds.Tables["ParaQueryMaster"].Select("paramname='" + (clsConstants.AppParaD[para] + "'")).FirstOrDefault();
                                        if (!(SelectDr == null) && Convert.ToString(SelectDr["ParameterID"]) == Convert.ToString(ToDr["ParameterID"]))
                                        {
                                            // Convert.ToDateTime parses the stored text with the
                                            // current culture's date format.
                                            DateTime value = Convert.ToDateTime(clsConstants.AppParaValD[para]);
                                            Args[colCount] = value;
                                        }
                                    }
                                }
                            }
                            else if (Convert.ToInt32(SelectDr["ParamType"]) == 0)
                            {
                                if (!(clsConstants.NC_CountS == 0) || clsConstants.NC_CountS == 0)
                                {
                                    for (int para = 0; para <= clsConstants.AppNPCountS - 1; para++)
                                    {
                                        SelectDr = ds.Tables["ParaQueryMaster"].Select("paramname='" + (clsConstants.AppParaS[para] + "'")).FirstOrDefault();
                                        if (!(SelectDr == null) && Convert.ToString(SelectDr["ParameterID"]) == Convert.ToString(ToDr["ParameterID"]))
                                        {
                                            // The string is taken as already processed by
                                            // ExecureOraCursor, if that method ran first,
                                            // including the bracket restoration and the ','
                                            // expansion.
                                            string value = clsConstants.AppParaValS[para];
                                            Args[colCount] = value;
                                        }
                                    }
                                }
                            }
                        }
                        // colCount advances even when no parameter matched, which leaves a null in
                        // that slot.
                        colCount = colCount + 1;
                    }
                }
              

            }
            catch (Exception)
            {
                // The exception is rethrown unchanged, and Args may be partly filled at that
                // point.
                throw;
            }

        }
        #endregion
        #region selectDataFromDB

        /// <summary>
        /// Reloads every metadata table for one report into clsCommonReportFun.dsRpt and returns
        /// that dataset. When isDataChange is true nothing is queried and the dataset is returned
        /// as it stands. The con parameter is not used; all queries go through
        /// clsConstants.CON1KEY.
        /// </summary>
        public static DataSet selectDataFromDB(string RptId, string DomainId, string LevelId, int UserId, OleDbConnection con, bool isDataChange)
        {
            string qry;
           // Each named table is emptied before it is loaded again, so it holds only the rows for
           // the requested report.
           if (!isDataChange)
           {
            if (clsCommonReportFun.dsRpt.Tables.Contains("RptLevel"))
                {
                    clsCommonReportFun.dsRpt.Tables["RptLevel"].Clear();
                }
            // RptId is quoted through SqlText, and DomainId is inlined through SqlNumber. A
            // non-numeric DomainId therefore becomes "DomainID = NULL", which matches no rows.
            qry = " Select * From RptLevel  WHERE RptID = '" + SqlText(RptId) + "' AND DomainID = " + SqlNumber(DomainId) + "  Order By (RptLevelId)";

                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptLevel");
                if (clsCommonReportFun.dsRpt.Tables.Contains("RptColumn"))
                {
                    clsCommonReportFun.dsRpt.Tables["RptColumn"].Clear();
                }
            qry = "Select * from RptColumn  where RptId ='" + SqlText(RptId) + "' and DomainID = " + SqlNumber(DomainId) + " Order by RptLevelId";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptColumn");
                if (clsCommonReportFun.dsRpt.Tables.Contains("maincolumns"))
                {
                    clsCommonReportFun.dsRpt.Tables["maincolumns"].Clear();
                }
                // This loads the same RptColumn rows as RptColumn above but ordered by colorder,
                // which gives the display order of the columns.
                qry = "Select * from RptColumn  where RptId ='" + SqlText(RptId) + "' and DomainID = " + SqlNumber(DomainId) + "  Order by colorder";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "maincolumns");
                if (clsCommonReportFun.dsRpt.Tables.Contains("RptStyleConditions"))
                {
                    clsCommonReportFun.dsRpt.Tables["RptStyleConditions"].Clear();
                }
                qry = "Select * from  rptStyleConditions where RptID= '" + SqlText(RptId) + "'  ";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptStyleConditions");
                if (clsCommonReportFun.dsRpt.Tables.Contains("RptComments"))
                {
                    clsCommonReportFun.dsRpt.Tables["RptComments"].Clear();
                }
                qry = "Select * from RptComments where RptID = '" + SqlText(RptId) + "' and DomainID = " + SqlNumber(DomainId) + " order by CommentOrder";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptComments");
                if (clsCommonReportFun.dsRpt.Tables.Contains("SMTPSettings"))
                {
                    clsCommonReportFun.dsRpt.Tables["SMTPSettings"].Clear();
                }
                qry = "Select * from SMTPSettings";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "SMTPSettings");
                qry = "Select * from  Snapshot ";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "Snapshot");
                // Snapshot_child holds only the children of snapshots that belong to this report,
                // while Snapshot itself is loaded unfiltered.
                qry = "select * from Snapshot_child where SnapShotId IN (Select SnapShotId from  Snapshot where RptId='" + SqlText(RptId) + "') ";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "Snapshot_child");
                if (clsCommonReportFun.dsRpt.Tables.Contains("RptBand"))
                {
                    clsCommonReportFun.dsRpt.Tables["RptBand"].Clear();
                }
                qry = "Select * From RptBand  WHERE RptID='" + SqlText(RptId) + "' and DomainID=" + SqlNumber(DomainId) + "  Order By BndOrder";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptBand");
                if (clsCommonReportFun.dsRpt.Tables.Contains("RptLayouts"))
                {
                    clsCommonReportFun.dsRpt.Tables["RptLayouts"].Clear();
                }
                // Only layouts owned by UserId are loaded, and layout 0 is excluded. UserId is an
                // int, so it can be inlined without quoting.
                qry = "Select * From RptLayouts  WHERE RptID='" + SqlText(RptId) + "'  and LayoutID <> 0 and OwnerUser = " + UserId + "";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptLayouts");
                // Domain and user tables load only when DomainId is non-blank. Convert.ToInt32
                // throws if the trimmed value is not an integer.
                if (!(string.IsNullOrEmpty(Strings.Trim(DomainId))))
            {
                    qry = "Select * from DomainMaster  Where DomainID = " + Convert.ToInt32(Strings.Trim(DomainId));
                    if (clsCommonReportFun.dsRpt.Tables.Contains("DomainMaster"))
                    {
                        clsCommonReportFun.dsRpt.Tables["DomainMaster"].Clear();
                    }
                    
                    clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "DomainMaster");
                   
                   
                    qry = "Select * from UserMaster";
                    if (clsCommonReportFun.dsRpt_user.Tables.Contains("UserMaster"))
                    {
                        clsCommonReportFun.dsRpt_user.Tables["UserMaster"].Clear();
                    }
                    clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "UserMaster");
                }

                if (clsCommonReportFun.dsRpt.Tables.Contains("RptTab"))
                {
                    clsCommonReportFun.dsRpt.Tables["RptTab"].Clear();
                }
                qry = "Select * From RptTab  WHERE RptID='" + SqlText(RptId) + "'  ";                
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptTab");


                if (clsCommonReportFun.dsRpt.Tables.Contains("RptTabColumn"))
                {
                    clsCommonReportFun.dsRpt.Tables["RptTabColumn"].Clear();
                }
                // Tab columns are selected through the report's tabs, because RptTabColumn links
                // to a report only by way of RptTabAutoId.
                qry = "Select * From RptTabColumn  WHERE RptTabAutoId IN (select RptTabAutoId from RptTab WHERE RptID='" + SqlText(RptId) + "')  ";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptTabColumn");

                if (clsCommonReportFun.dsRpt.Tables.Contains("RptTab_RptTabColumn_Join"))
                {
                    clsCommonReportFun.dsRpt.Tables["RptTab_RptTabColumn_Join"].Clear();
                }

                // The join puts each tab's row beside its columns in one table. The RptId filter
                // sits in the ON clause, which for an inner join restricts the rows just as a
                // WHERE would.
                qry =   " select * from RptTab RT"
                          +" inner join RptTabColumn RTC" 
                          +" on RT.RptTabAutoId=RTC.RptTabAutoId"
                          + " and RT.RptId='"+SqlText(RptId)+"' ";

                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptTab_RptTabColumn_Join");
            }
          
            // The shared dataset is returned, so callers and later loaders all see and change the
            // same tables.
            return clsCommonReportFun.dsRpt;
        }
        #endregion

        #region CreateReport
        /// <summary>
        /// Prepares dsRpt for a report by loading RptMain, then its levels, data servers, queries
        /// and the full ParameterMaster table. An imported report reads its tables from the XML
        /// file File_Name instead of the database. It still queries the database for the tables
        /// loaded after RptMain. The connectionStr parameter is not used.
        /// </summary>
        public static DataSet CreateReport( bool AppIsImported, string RptId, string DomainId, string levelId, string ScheduleID, string connectionStr, string File_Name)
        {
           
            
            string qry;
            try
            {
                qry = "";
                // For an imported report, ReadXml loads the file's tables into dsRpt. DomainId is
                // then replaced by the DomainID of the first RptMain row, so the level query below
                // uses the file's domain.
                if (!AppIsImported)
                {
                    qry = "Select * From RptMain  Where RptID = '" + SqlText(RptId) + "'  And DomainID = " + SqlNumber(DomainId) + "";
                    clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptMain");
                }
                else
                {
                    clsCommonReportFun.dsRpt.ReadXml(File_Name,XmlReadMode.Auto);
                    DomainId = Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["DomainID"]);
                }
                // An empty RptMain only produces a prompt for an interactive run, which is one
                // with no ScheduleID. Loading then continues either way.
                if (clsCommonReportFun.dsRpt.Tables["RptMain"].Rows.Count == 0)
                {
                    if (string.IsNullOrEmpty(ScheduleID))
                    {
                        MessageBox.Show("There is no report for the display.", "No Report Found", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                    }
                    else
                    {
                    }
                }
                // A missing level defaults to "000001". The value is also stored in
                // clsConstants.LevelID so that other code sees the same default.
                if (string.IsNullOrEmpty(levelId)  || levelId == null)
                {
                    levelId = "000001";
                    clsConstants.LevelID = "000001";
                }
                if (clsCommonReportFun.dsRpt.Tables.Contains("Rptlevel"))
                {
                    clsCommonReportFun.dsRpt.Tables["Rptlevel"].Clear();
                }
                 qry = " Select * From Rptlevel  WHERE RptID = '" + SqlText(RptId) + "' AND DomainID = " + SqlNumber(DomainId) + "  Order By RptLevelId";
                 
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "Rptlevel");
                
                
                if (clsCommonReportFun.dsRpt.Tables.Contains("DataServer"))
                {
                    clsCommonReportFun.dsRpt.Tables["DataServer"].Clear();
                }
                // Data servers are reached through the nesting report, then levels, then queries,
                // then ServerID. Only the servers used by one of this report's level queries are
                // loaded.
                qry = "Select * From DataServer  Where ServerID in (Select ServerID from QueryMaster  where QueryID in(Select QueryID from RptLevel where RptID= '" + SqlText(RptId) + "')) ";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "DataServer");
             
                if (clsCommonReportFun.dsRpt.Tables.Contains("QueryMaster"))
                {
                    clsCommonReportFun.dsRpt.Tables["QueryMaster"].Clear();
                }
                qry = "Select * from QueryMaster  where QueryID in(Select QueryID from RptLevel where RptID= '" + SqlText(RptId) + "') ";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "QueryMaster");

                if (clsCommonReportFun.dsRpt.Tables.Contains("ParameterMaster"))
                {
                    clsCommonReportFun.dsRpt.Tables["ParameterMaster"].Clear();
                }

                qry = "Select * from ParameterMaster";
                clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "ParameterMaster");


            }
            catch (Exception ex)
            {
                // Errors are shown only for interactive runs. A scheduled run swallows the
                // exception and still returns dsRpt with whatever tables were loaded before the
                // failure.
                if (string.IsNullOrEmpty(ScheduleID))
                {
                    MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
                else
                {
                }
            }
            // The shared dataset is returned even when loading failed part way.
            return clsCommonReportFun.dsRpt;
        }
        #endregion


        // Created for report Creation
        public static void CreateView(string CommandLine)
        {
            // ReadEXECommand is called first; the rest of this method reads AppIsImported,
            // CON1KEY, ScheduleID, RptId, DomainId, LevelID and FileName from clsConstants.
            try
            {
                ReadEXECommand();
                #region   AppIsImported - Connect 
                if (!clsConstants.AppIsImported)
                {
                    try
                    {

                        clsConstants.mCn = new OleDbConnection();
                        // The first and last characters of CON1KEY are removed before a trusted
                        // connection is requested. For example, "[Provider=P;Data Source=S]"
                        // yields "Provider=P;Data Source=S;Trusted_Connection=True;". The length
                        // is taken after trimming, so any surrounding spaces shift which
                        // characters are cut.
                        clsConstants.mCn.ConnectionString = clsConstants.CON1KEY.Substring(1, clsConstants.CON1KEY.Trim().Length - 2) + ";Trusted_Connection=True;";

                        clsConstants.mCn.Open();
                    }
                    catch (Exception ex)
                    {
                        // The failure is shown only when ScheduleID converts to an empty string.
                        if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                        {
                            MessageBox.Show("Connection Failed to server : " + clsConstants.AppExServerName + " : " + ex.Message, "1KEY Server", MessageBoxButtons.OK, MessageBoxIcon.Hand);
                        }
                        else
                        {

                        }
                        // The method stops without calling CreateReport when the connection cannot
                        // be opened.
                        return;
                    }

                }

                #endregion

                if (!clsConstants.AppIsImported)
                {

                    // A ScheduleID of 0 marks an ordinary run and turns mass mail off. Any other
                    // ID loads that schedule's details through getInfo on the open connection.
                    if (clsConstants.ScheduleID == 0)
                    {
                        clsConstants.IsMassMail = false;
                    }
                    else
                    {
                        if (!string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                        {

                            getInfo(clsConstants.strUserName, Convert.ToInt32(clsConstants.ScheduleID), clsConstants.RptId, clsConstants.mCn);

                        }
                        if ((!string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)) & clsConstants.IsMassMail))
                        {
                        }
                    }
                }
                // CreateReport is reached for both imported and database reports. The domain and
                // schedule values are passed as strings.
                CreateReport(clsConstants.AppIsImported,clsConstants.RptId,Convert.ToString(clsConstants.DomainId), clsConstants.LevelID, Convert.ToString(clsConstants.ScheduleID), clsConstants.CON1KEY, clsConstants.FileName);
            }
            catch (Exception ex)
            {
                // Errors from any step here are shown only when ScheduleID converts to an empty
                // string, and otherwise they are swallowed.
                if (string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                {
                    MessageBox.Show(ex.Message, " 1KEY View ", MessageBoxButtons.OK, MessageBoxIcon.Exclamation);
                }
                else
                {
                }
            }
        }

        /// <summary>
        /// Loads the user row for username and then that user's rights row for rptid, both into
        /// dsRpt, and returns the dataset. The con parameter is not used.
        /// </summary>
        public static DataSet SetRights(string username, string rptid, OleDbConnection con)
        {

            DataRow[] dr = null;

            // The user row must exist. The next line indexes the first match with [0] and throws
            // when the name is not found.
            string qry = "Select * From  UserMaster  Where userName = '" + SqlText(username) + "'";
            clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "UserMaster");

            // The UserId is read back from the loaded UserMaster table and passed through
            // SqlNumber, so a non-integer ID becomes NULL and matches no rights.
            qry = "Select * From  UserReportRights  Where Rptid = '" + SqlText(rptid) + "' and UserId = " + SqlNumber(Convert.ToString(clsCommonReportFun.dsRpt.Tables["UserMaster"].Select("userName = '" + SqlText(username) + "'")[0]["UserId"]));
            clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "UserReportRights");

            dr = clsCommonReportFun.dsRpt.Tables["UserReportRights"].Select("RptId = '" + SqlText(rptid) + "'");
            // Callers read the rights from dsRpt.Tables["UserReportRights"]. The dr array selected
            // above does not leave this method.
            return clsCommonReportFun.dsRpt;

        }

        /// <summary>
        /// Returns the name of layout LayoutId in parentheses when that layout belongs to UserId
        /// for this report, or an empty string otherwise. For example, layout 3 named Monthly gives
        /// "(Monthly)". As a side effect, it reloads RptLayouts in dsRpt. The Con parameter is not
        /// used.
        /// </summary>
        public static string SetLayoutHeading(string RptId, string DomainId, string LayoutId, int UserId, OleDbConnection Con)
        {
            string LayoutName = "";
            string qry, LayoutNameValue;

            if (clsCommonReportFun.dsRpt.Tables.Contains("RptLayouts"))
            {
                clsCommonReportFun.dsRpt.Tables["RptLayouts"].Clear();
            }
            // This is the same RptLayouts filter that selectDataFromDB uses. It drops layout 0, so
            // asking for LayoutId 0 always returns an empty string.
            qry = "Select * From RptLayouts WHERE RptID='" + SqlText(RptId) + "' and LayoutID <> 0 and OwnerUser = " + UserId + "";


            clsData.GetDataSet("OLEDB", clsCommonReportFun.dsRpt, qry, clsConstants.CON1KEY, "RptLayouts");
            // LayoutId is placed raw into a DataTable filter expression. A blank or non-numeric
            // value makes the expression invalid, and Select throws.
            if (clsCommonReportFun.dsRpt.Tables["RptLayouts"].Select("LayoutID=" + LayoutId).Length > 0)
            {
                // The layout name is concatenated as an object, so a DBNull name produces "()".
                LayoutName = "(" + clsCommonReportFun.dsRpt.Tables["RptLayouts"].Select("LayoutID=" + LayoutId)[0]["LayoutName"] + ")";
            }
            else
            {
                LayoutName = "";
            }

            LayoutNameValue = LayoutName.ToString();

            return LayoutNameValue;
        }
    }
}
