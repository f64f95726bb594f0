/*
 * Shared static helpers for a WinForms reporting tool: reading bracketed [NAME=value] parameters
 * out of a command string, substituting them into SQL text or an SAP option table, building OLE DB
 * connection strings, formatting database values, generating report IDs and encoding user company
 * and rights strings. ReadParams fills the parameter name and value arrays in clsConstants, and
 * FormatQuery_OLd and FormatQuerySAP read those same arrays, so ReadParams must run before either
 * for its values to apply. ConString rebuilds the shared StrCon buffer through BuildString on each
 * call. EncComp/DecComp and EncRight/DecRight are paired character-shifting encodings, and
 * HasCoRights and HasRights decode with them before checking access.
 */
using System; 
using System.Collections.Generic; 
using System.Linq; 
using System.Data; 
using System.Data.OleDb; 
using Microsoft.VisualBasic; 
using System.Data.OracleClient; 
using System.Windows.Forms; 
using DevExpress.XtraEditors; 
using DevExpress.XtraTreeList;
using System.Net.Mail;
using System.Security.Cryptography;
using System.Data.Common;
using System.IO;

namespace VelleVo.Classes
{
    public static partial class clsCommon
    {
        #region Variable Declaration
        public static DataTable dtErrors;
        public static byte[] md5IV;
        public static byte[] md5Key;
        public static string password;
        public static byte[] signature;
        public static string username;
        public static bool validParameters;

        public static System.IO.FileStream fseAttachment = null;
        public static string eBcc = null;
        public static string eBody = null;
        public static string eCc = null;
        public static string eDisplayName = null;
        private static int eDisplayType = 0;
        public static string eFrom = null;
        public static string EmailPassword = null;
        public static string EmailUserName = null;
        public static string eSubject = null;
        public static string eTO = null;
        private static string FileName = null;
        public static string Host = null;
        public static bool IsSSL = false;
        private static int port = 0;

        public static string[] LevelQueryArray;
        public static string[,] RelationNames;
        public static string[] strid;
        public static string sStr;
        public static int Keycnt;
        public static short RelationCnt;
        public static short layoutquery;
        #endregion

        #region CREATE AN ARGS ARRAY FOR PARAMETERIZED QUERIES
        /// <summary>
        /// Sizes a new array from the count of current (non-deleted) ParaQueryMaster rows. It then
        /// walks the table in row order, skips deleted rows, and stores each row's ParamValue
        /// converted by ParamType: 1 as double, 2 as DateTime, 0 as string. Any other ParamType
        /// leaves that slot null, but the index still advances, so slot positions follow the order
        /// of non-deleted rows. The casts are unboxing casts, so ParamType must be stored as int
        /// and ParamValue as exactly double or DateTime, or an InvalidCastException is rethrown.
        /// </summary>
        public static void Build_Args(object[] Args, DataSet ds)
        {
            try
            {
                // The DataView with an empty filter and CurrentRows state counts only rows that
                // are not deleted, matching the rows the loop below keeps.
                DataView dv = new DataView(ds.Tables["ParaQueryMaster"], "", "", DataViewRowState.CurrentRows);
                Args = new object[dv.ToTable().Rows.Count];

                int i = 0;

                foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                {
                    // Skip all deleted rows
                    if (dr.RowState != DataRowState.Deleted)
                    {
                        // The ID is concatenated unquoted into the filter, so ParameterID must be
                        // numeric; the first row with that ID supplies the type and value.
                        DataRow[] ParaRows = ds.Tables["ParaQueryMaster"].Select("ParameterID = " + dr["ParameterID"]);

                        if (ParaRows != null)
                        {
                            if ((int)ParaRows[0]["ParamType"] == 1)
                            {
                                double val = (double)ParaRows[0]["ParamValue"];
                                Args[i] = val;
                            }
                            else if ((int)ParaRows[0]["ParamType"] == 2)
                            {
                                DateTime val = (DateTime)ParaRows[0]["ParamValue"];
                                Args[i] = val;
                            }

                            else if ((int)ParaRows[0]["ParamType"] == 0)
                            {
                                string val = ParaRows[0]["ParamValue"].ToString();
                                Args[i] = val;
                            }
                        }
                        i = i + 1;
                    }
                }
            }
            catch (Exception)
            {
                throw;
            }
        }
        #endregion

        #region INSERT SAP DATE FORMAT
        /// <summary>
        /// Formats a date as the year, a two-digit month and a two-digit day with no separators;
        /// for example, month 3 and day 9 become "03" and "09" after the year. The year is not
        /// padded, so a year below 1000 yields fewer than eight characters.
        /// </summary>
        public static string ConvertInSAPDate(DateTime Sdate)
        {
            string iYear;
            string iMonth;
            string iDay;
            string sDate;
            string retDate;

            int iTemp = Sdate.Year;
            iYear = iTemp.ToString().Trim();
            iTemp = Sdate.Month;
            iMonth = iTemp.ToString();

            if (iMonth.Length == 1)
            {
                iMonth = "0" + iMonth.Trim();
            }

            iTemp = Sdate.Day;
            iDay = iTemp.ToString();

            if (iDay.Length == 1)
            {
                iDay = "0" + iDay.Trim();
            }

            sDate = iYear + iMonth + iDay;
            retDate = sDate;
            return retDate;
        }
        #endregion
				
        #region READ THE SYSTEM COMMAND FOR ONE PARAM
        /// <summary>
        /// Finds a [KEY=value] token in sCommand, matching the key case-insensitively, and returns
        /// its trimmed value with its original casing, or an empty string if the key is absent.
        /// Trace: for sSearch "db" and a command starting "[DB=App.Path\data.mdb]", the search text
        /// is "[DB=" and the value between '=' and ']' is "App.Path\data.mdb". The leading App.Path
        /// is then replaced by Application.StartupPath, giving the startup folder followed by
        /// "\data.mdb". Behaves the same as ReadCommandParameter.
        /// </summary>
        public static string ReadCommandParameter_Static(string sCommand, string sSearch)
        {
            string sStr;
            int sLen;
            string Rpath;

            try
            {
                sStr = null;
                sLen = 0;

                // Wrapping the key as "[KEY=" stops a key from matching the tail of a longer key
                // name, such as "ID" inside "[USERID=".
                sSearch = "[" + sSearch + "=";

                sSearch = sSearch.ToUpper();
                sStr = sCommand;
                // The position is found in an uppercased copy but used on the original string,
                // which relies on uppercasing keeping the string's length.
                sLen = sStr.ToUpper().IndexOf(sSearch);

                if (sLen >= 0)
                {
                    // sLen becomes one past the index of the first character after '='; the
                    // Substring below subtracts that one back, so the value starts right after the
                    // '='.
                    sLen = sLen + (sSearch.Length + 1);
                    sStr = sStr.Substring((sLen - 1), sStr.Length - sLen + 1);
                    // If no ']' follows, IndexOf gives -1, sLen becomes 0 and the rest of the
                    // command is kept as the value.
                    sLen = sStr.IndexOf("]") + 1;

                    if (sLen > 0)
                    {
                        sStr = sStr.Substring(0, sLen - 1);
                    }

                    // Only the first App.Path marker, in any casing, is replaced, and any text
                    // before it is dropped, because the result is StartupPath plus whatever
                    // follows the marker.
                    sLen = sStr.ToUpper().IndexOf("App.Path".ToUpper()) + 1;

                    if (sLen > 0)
                    {
                        sLen = sLen + "App.Path".Length;
                        sStr = Application.StartupPath + sStr.Substring(sLen - 1, sStr.Length - sLen + 1);
                    }

                }
                else
                {
                    sStr = "";
                }
                Rpath = (sStr.Trim());
            }
            catch (Exception e)
            {
                throw e;
            }
            return Rpath;
        }
        #endregion

        #region READ THE SYSTEM COMMAND FOR ONE PARAM
        /// <summary>
        /// Uses the same parsing as ReadCommandParameter_Static; ReadParams calls this version. A
        /// null sCommand throws NullReferenceException, which is rethrown to the caller.
        /// </summary>
        public static string ReadCommandParameter(string sCommand, string sSearch)
        {
            string sStr;
            int sLen;
            string Rpath;

            try
            {
                sStr = null;
                sLen = 0;

                sSearch = "[" + sSearch + "=";

                sSearch = sSearch.ToUpper();
                sStr = sCommand;
                sLen = sStr.ToUpper().IndexOf(sSearch);

                if (sLen >= 0)
                {
                    sLen = sLen + (sSearch.Length + 1);
                    sStr = sStr.Substring((sLen - 1), sStr.Length - sLen + 1);
                    sLen = sStr.IndexOf("]") + 1;

                    if (sLen > 0)
                    {
                        sStr = sStr.Substring(0, sLen - 1);
                    }

                    sLen = (sStr.ToUpper().IndexOf("App.Path".ToUpper()) + 1);

                    if (sLen > 0)
                    {
                        sLen = sLen + "App.Path".Length;
                        sStr = Application.StartupPath + sStr.Substring(sLen - 1, sStr.Length - sLen + 1);
                    }

                }
                else
                {
                    sStr = "";
                }
                Rpath = sStr.Trim();
            }
            catch (Exception e)
            {
                throw e;
            }
            return Rpath;
        }
        #endregion

        #region READ ALL SYSTEM COMMAND PARAMETERS
        /// <summary>
        /// Loads three parameter groups (S, N and D) from sCommand into clsConstants. For each
        /// group it reads a count key (NC_CountX), then a comma-separated name list (NC_ParaX),
        /// then the value of each named key. Example:
        /// "[NC_CountS=2][NC_ParaS=Plant,Mat][Plant=10][Mat=AB]" gives ParaS {"Plant","Mat"} and
        /// ParaValS {"10","AB"}. A missing count or name list leaves the earlier clsConstants value
        /// in place, so values carry over between calls.
        /// </summary>
        public static void ReadParams(byte mySvr, string sCommand)
        {
            try
            {
                byte ConnType = 0;
                string temp = null;
                ConnType = mySvr;

                // A non-numeric count makes Convert.ToInt32 throw FormatException, which is
                // rethrown.
                temp = ReadCommandParameter(sCommand, "NC_CountS");
                if (!string.IsNullOrEmpty(temp))
                {
                    clsConstants.NC_CountS = Convert.ToInt32(temp);
                }

                temp = ReadCommandParameter(sCommand, "NC_ParaS");

                if (!string.IsNullOrEmpty(temp))
                {
                    clsConstants.NC_ParaS = temp.Trim();
                }

                if (!string.IsNullOrEmpty(clsConstants.NC_ParaS))
                {
                    // Split does not trim the individual names, so "A, B" yields " B", which makes
                    // the lookup search for the key "[ B=".
                    clsConstants.ParaS = clsConstants.NC_ParaS.Trim().Split(',');
                }
                int iCount;
                // The count must not exceed the number of listed names, and ParaValS must already
                // have at least that many slots, or indexing throws IndexOutOfRangeException. A
                // value key that is absent from the command is stored as an empty string.
                for (iCount = 0; iCount <= (clsConstants.NC_CountS - 1); iCount++)
                {
                    temp = ReadCommandParameter(sCommand, clsConstants.ParaS[iCount]);
                    clsConstants.ParaValS[iCount] = temp.Trim();
                }

                // The N and D groups below repeat the S steps with their own count, name and value
                // arrays.
                temp = ReadCommandParameter(sCommand, "NC_CountN");

                if (!string.IsNullOrEmpty(temp))
                {
                    clsConstants.NC_CountN = Convert.ToInt32(temp);
                }

                temp = ReadCommandParameter(sCommand, "NC_ParaN");

                if (!string.IsNullOrEmpty(temp))
                {
                    clsConstants.NC_ParaN = temp.Trim();
                }

                if (!string.IsNullOrEmpty(clsConstants.NC_ParaN))
                {
                    clsConstants.ParaN = clsConstants.NC_ParaN.Trim().Split(',');
                }

                int iCountN;
                for (iCountN = 0; iCountN <= (clsConstants.NC_CountN - 1); iCountN++)
                {
                    temp = ReadCommandParameter(sCommand, clsConstants.ParaN[iCountN]);
                    clsConstants.ParaValN[iCountN] = temp.Trim();
                }

                temp = ReadCommandParameter(sCommand, "NC_CountD");

                if (!string.IsNullOrEmpty(temp))
                {
                    clsConstants.NC_CountD = Convert.ToInt32(temp);
                }

                temp = ReadCommandParameter(sCommand, "NC_ParaD");

                if (!string.IsNullOrEmpty(temp))
                {
                    clsConstants.NC_ParaD = temp.Trim();
                }

                if (!string.IsNullOrEmpty(clsConstants.NC_ParaD))
                {
                    clsConstants.ParaD = clsConstants.NC_ParaD.Trim().Split(',');
                }

                int iCountD;
                for (iCountD = 0; iCountD <= (clsConstants.NC_CountD - 1); iCountD++)
                {
                    temp = ReadCommandParameter(sCommand, clsConstants.ParaD[iCountD]);
                    clsConstants.ParaValD[iCountD] = temp.Trim();
                }
            }
            catch (Exception e)
            {
                throw e;
            }
        }
        #endregion

        #region FORMAT THE SAP QUERY AND ASSIGN PROPER PARAMETERS
        /// <summary>
        /// Updates the SAP option table: any row whose Value equals a parameter name from ParaS,
        /// ParaD or ParaN is overwritten with that parameter's value, in the order S, D, N.
        /// Example: with ParaS[0] "Plant" and ParaValS[0] "10", a row with Value "Plant" becomes
        /// "10".
        /// </summary>
        public static void FormatQuerySAP(DataTable dtOpt)
        {
            DataRow DataRow1 = null;
            // Both sides of the | test the same count, so a group is processed exactly when its
            // count is nonzero.
            if (!(clsConstants.NC_CountS == 0 | clsConstants.NC_CountS == 0))
            {
                int iCount;
                for (iCount = 0; iCount <= (clsConstants.NC_CountS - 1); iCount++)
                {
                    // FirstOrDefault lets a name with no matching row be skipped; only the first
                    // matching row is changed.
                    DataRow1 = dtOpt.Select("Value='" + clsConstants.ParaS[iCount] + "'").FirstOrDefault();
                    if (DataRow1 != null)
                    {
                        DataRow1["Value"] = clsConstants.ParaValS[iCount];
                    }
                }
            }

            if (!(clsConstants.NC_CountD == 0 | clsConstants.NC_CountD == 0))
            {
                int iCount;
                for (iCount = 0; iCount <= (clsConstants.NC_CountD - 1); iCount++)
                {
                    // Indexing [0] requires each D name to match a row; with no match Select
                    // returns an empty array and this throws IndexOutOfRangeException, which is
                    // not caught here. The N loop below has the same requirement.
                    DataRow1 = dtOpt.Select("Value='" + clsConstants.ParaD[iCount] + "'")[0];
                    if (DataRow1 != null)
                    {
                        DataRow1["Value"] = clsConstants.ParaValD[iCount];
                    }
                }

            }

            if (!(clsConstants.NC_CountN == 0 | clsConstants.NC_CountN == 0))
            {
                int iCount;
                for (iCount = 0; iCount <= (clsConstants.NC_CountN - 1); iCount++)
                {
                    DataRow1 = dtOpt.Select("Value='" + clsConstants.ParaN[iCount] + "'")[0];
                    if (DataRow1 != null)
                    {
                        DataRow1["Value"] = clsConstants.ParaValN[iCount];
                    }
                }
            }
        }
        #endregion

        #region FORMAT THE QUERY AND ASSIGN PROPER PARAMETERS
        /// <summary>
        /// Substitutes the loaded parameters into SQL text by replacing each {Name} placeholder, in
        /// the order D, S, N. For each parameter it appends "Name = value " to
        /// clsConstants.Parastr, which is not reset here and so accumulates across calls. Every
        /// BackEnd branch of the D loop performs the same replacement, so BackEnd does not change
        /// the result; qType only affects how S values are inserted.
        /// </summary>
        public static string FormatQuery_OLd(string Query, int qType, byte BackEnd)
        {
            string strMultiVal;

            int iCount;
            string RTNquery;
            string[] ArrVal;
            string tempGivenData;
            strMultiVal = "";
            iCount = 0;
            RTNquery = "";
            tempGivenData = "";

            try
            {
                if (!((clsConstants.NC_CountD == 0 | clsConstants.NC_CountD == 0)))
                {

                    for (iCount = 0; iCount <= (clsConstants.NC_CountD - 1); iCount++)
                    {
                        clsConstants.Parastr = clsConstants.Parastr + clsConstants.ParaD[iCount].Trim() + " = " + clsConstants.ParaValD[iCount].Trim() + " ";
                        if (BackEnd == 0)
                        {
                            Query = Query.Replace("{" + clsConstants.ParaD[iCount].Trim() + "}", clsConstants.ParaValD[iCount].Trim());
                        }
                        else if (BackEnd == 4)
                        {
                            Query = Query.Replace("{" + clsConstants.ParaD[iCount].Trim() + "}", clsConstants.ParaValD[iCount].Trim());
                        }
                        else if (BackEnd == 1)
                        {
                            Query = Query.Replace("{" + clsConstants.ParaD[iCount].Trim() + "}", clsConstants.ParaValD[iCount].Trim());
                        }
                        else if (BackEnd == 3)
                        {
                            Query = Query.Replace("{" + clsConstants.ParaD[iCount].Trim() + "}", clsConstants.ParaValD[iCount].Trim());
                        }
                        else
                        {
                            Query = Query.Replace("{" + clsConstants.ParaD[iCount].Trim() + "}", clsConstants.ParaValD[iCount].Trim());
                        }
                    }
                }

                if (!((clsConstants.NC_CountS == 0 | clsConstants.NC_CountS == 0)))
                {
                    for (iCount = 0; iCount <= (clsConstants.NC_CountS - 1); iCount++)
                    {
                        //For MultiSelect
                        strMultiVal = clsConstants.ParaValS[iCount].Trim().Replace("##M##", "[");
                        // Together with the line above, this turns the ##M## and @@M@@ markers
                        // back into '[' and ']', which a value cannot hold literally because
                        // ReadCommandParameter ends a value at the first ']'. The restored text is
                        // written back into ParaValS.
                        strMultiVal = strMultiVal.Replace("@@M@@", "]");
                        clsConstants.ParaValS[iCount] = strMultiVal;
                        clsConstants.Parastr = clsConstants.Parastr + clsConstants.ParaS[iCount].Trim() + " = " + strMultiVal + " ";
                        ArrVal = clsConstants.ParaValS[iCount].Split(',');
                        tempGivenData = "";
                        if (ArrVal.Length > 0)
                        {
                            if ((qType == 0))
                            {
                                // For qType 0 each comma becomes ',' so a quoted placeholder
                                // expands into a list: with the value "A,B", '{Plant}' in the
                                // query becomes 'A','B'.
                                tempGivenData = strMultiVal.Replace(",", "','");
                            }
                        }
                        if ((qType == 0))
                        {
                            Query = Query.Replace("{" + clsConstants.ParaS[iCount].Trim() + "}", tempGivenData ?? "");
                        }
                        else
                        {
                            Query = Query.Replace("{" + clsConstants.ParaS[iCount].Trim() + "}", clsConstants.ParaValS[iCount].Trim() ?? "");

                        }
                    }
                }

                if (!(clsConstants.NC_CountN == 0 | clsConstants.NC_CountN == 0))
                {
                    for (iCount = 0; iCount <= (clsConstants.NC_CountN - 1); iCount++)
                    {
                        // A null N value defaults to "0" and is stored back into ParaValN before
                        // use.
                        if (clsConstants.ParaValN[iCount] == null)
                        {
                            clsConstants.ParaValN[iCount] = "0";
                        }
                        clsConstants.Parastr = clsConstants.Parastr + clsConstants.ParaN[iCount].Trim() + " = " + clsConstants.ParaValN[iCount].Trim() + " ";
                        // Unlike the S and D loops, this loop does not trim the N name when
                        // building the placeholder, so a name with surrounding spaces must appear
                        // with those spaces inside the braces.
                        Query = Query.Replace("{" + clsConstants.ParaN[iCount] + "}", clsConstants.ParaValN[iCount].Trim());
                    }
                }

                RTNquery = Query;
            }
            catch (Exception e)
            {
                throw e;
            }
            return RTNquery;
        }
        #endregion

        #region Generate query without Parameter value
        /// <summary>
        /// Loads parameters from the Params command string into clsConstants with ReadParams, then
        /// formats sqlSource through FormatQuery with qType 0 and BackEnd 0. ReadParams keeps
        /// earlier values for groups missing from Params, so values from a previous call can still
        /// be present.
        /// </summary>
        public static string Generate_Exact_Query(string sqlSource, string Params)
        {
            string RTNStr = "";
            byte CurrServer;

            try
            {
                CurrServer = 0;

                ReadParams(CurrServer, Params);

                RTNStr = FormatQuery(sqlSource, 0, 0);

            }
            catch (Exception e)
            {
                throw e;
            }

            return RTNStr;
        }
        #endregion

        #region STRING TO CONNECT THE DLL
        /// <summary>
        /// Clears the shared StrCon buffer, appends the provider-specific OLE DB connection string
        /// parts through BuildString and returns the result. Example for svrSQLExpress with
        /// myServername "srv", ExPort "9000" and sDatabaseSource "Sales": "Provider=sqloledb;Data
        /// Source=srv,9000;Initial Catalog=Sales;User Id=...;Password=...". An unmatched type, or
        /// svrXML, returns an empty string. The inputs mean different things by type: for
        /// svrSQLServer, sDatabaseSource is the server and myDatabasename the catalog, while for
        /// svrSQLExpress, myServername is the server and sDatabaseSource the catalog.
        /// </summary>
        public static string ConString(string sDatabaseSource, clsConstants.ConnectionTypes gsvr, string uname, string pass, string myServername, string myDatabasename,string ExPort)
        {
            string sRTN = null;

            try
            {
                // StrCon is shared static state, so it is emptied first; otherwise each call would
                // append to the previous connection string.
                StrCon.Remove(0, StrCon.Length);

                switch (gsvr)
                {
                    case clsConstants.ConnectionTypes.svrAccess:  
                        BuildString("Provider=Microsoft.Jet.OLEDB.4.0");
                        BuildString(";Data Source= ");
                        BuildString(sDatabaseSource.Trim());
                        // The Access password is appended without Trim, so a null password is
                        // accepted here, whereas the .Trim() calls in other branches throw
                        // NullReferenceException on a null argument.
                        BuildString(";Jet OLEDB:Database Password=");
                        BuildString(pass);

                        break;

                    case clsConstants.ConnectionTypes.svrSQLServer:

                        
                        BuildString("Provider=sqloledb");
                        BuildString(";Data Source=");
                        BuildString(sDatabaseSource.Trim());
                        BuildString(";Initial Catalog=");
                        BuildString(myDatabasename.Trim());
                        BuildString(";User Id=");
                        BuildString(uname.Trim());
                        BuildString(";Password=");
                        BuildString(pass.Trim());
                        break;

                    case clsConstants.ConnectionTypes.svrSybase:
                        BuildString("Provider=Sybase ASE OLE DB Provider");
                        BuildString(";Data Source=");
                        BuildString(sDatabaseSource.Trim());
                        BuildString(";Server Name=");
                        BuildString(myServername.Trim());
                        BuildString(";Database=");
                        BuildString(myDatabasename.Trim());
                        BuildString(";User ID=");
                        BuildString(uname.Trim());
                        BuildString(";Password=");
                        BuildString(pass.Trim());
                        break;

                    case clsConstants.ConnectionTypes.svrOracle:
                        BuildString("Provider=OraOLEDB.Oracle");
                        BuildString(";Data Source=");
                        BuildString(sDatabaseSource.Trim());
                        BuildString(";User ID=");
                        BuildString(uname.Trim());
                        BuildString(";Password=");
                        BuildString(pass.Trim());
                        break;

                    case clsConstants.ConnectionTypes.svrVfp:
                        BuildString("Provider=VFPOLEDB.1");
                        BuildString(";Data Source =");
                        BuildString(sDatabaseSource.Trim());
                        break;
                    case clsConstants.ConnectionTypes.svrXML:
                        break;
                    case clsConstants.ConnectionTypes.svrDOSfp:
                        BuildString("Provider=VFPOLEDB.1");
                        BuildString(";Data Source =");
                        BuildString(sDatabaseSource.Trim());
                        break;
                    case clsConstants.ConnectionTypes.svrExcel:
                        BuildString("Provider=Microsoft.Jet.OLEDB.4.0");
                        BuildString(";Data Source=");
                        BuildString(sDatabaseSource.Trim());
                        BuildString(";Extended Properties=Excel 8.0;");

                        break;

                    case clsConstants.ConnectionTypes.svrSQLExpress:

                        
                        // With no port, the server name alone is the data source; a non-empty port
                        // selects one of the two branches below.
                        if (string.IsNullOrEmpty(ExPort))
                        {
                            BuildString("Provider=sqloledb");
                            BuildString(";Data Source=");
                            BuildString(myServername.Trim());

                            BuildString(";Initial Catalog=");
                            BuildString(sDatabaseSource.Trim());
                            BuildString(";User Id=");
                            BuildString(uname);
                            BuildString(";Password=");
                            BuildString(pass);
                        }
                        else
                        {
                                                        
                            // When ExPort equals this literal, the SQLNCLI.1 provider is used and
                            // the port is not added to the data source.
                            if (ExPort == "xxxx" )
                            {
                                    BuildString("Provider=SQLNCLI.1");
                                    BuildString(";Data Source=");
                                    BuildString(myServername.Trim());
                                    BuildString(";Initial Catalog=");
                                    BuildString(sDatabaseSource.Trim());
                                    BuildString(";User Id=");
                                    BuildString(uname);
                                    BuildString(";Password=");
                                    BuildString(pass);
                                
                            }
                            else
                            {
                                BuildString("Provider=sqloledb");
                                BuildString(";Data Source=");
                                // This follows SQL Server data source syntax: the server name, a
                                // comma, then the port number.
                                BuildString(myServername.Trim() + ',' + ExPort.Trim());
                                BuildString(";Initial Catalog=");
                                BuildString(sDatabaseSource.Trim());
                                BuildString(";User Id=");
                                BuildString(uname);
                                BuildString(";Password=");
                                BuildString(pass);
                            }
                        }
                        break;

                    case clsConstants.ConnectionTypes.svrDB2:
                        BuildString("Provider=IBMDADB2.1;Mode=ReadWrite;");
                        BuildString("User ID=");
                        BuildString(uname.Trim());
                        BuildString(";Password=");
                        BuildString(pass.Trim());
                        BuildString(";Data Source=");
                        BuildString(sDatabaseSource.Trim());
                        BuildString(";Persist Security Info=False;");
                        BuildString("Location=");
                        BuildString(myServername.Trim());
                        break;

                    // This type uses a fixed data source name; sDatabaseSource, myServername and
                    // myDatabasename do not enter the string.
                    case clsConstants.ConnectionTypes.svrMysql:

                        BuildString("Provider=MySQLProv");
                        BuildString(";Data Source=mySQLDB");
                        BuildString(";User Id="); 
                        BuildString(uname);
                        BuildString(";Password=");
                        BuildString(pass);
                        break;

                    case clsConstants.ConnectionTypes.svrAS400:
                        BuildString("Provider=IBMDA400;Data Source=");
                        BuildString(sDatabaseSource.Trim());
                        BuildString(";User ID=");
                        BuildString(uname.Trim());
                        BuildString(";Password=");
                        BuildString(pass.Trim());
                        break;
                }
                sRTN = StrCon.ToString();
            }
            catch (Exception)
            {
                throw;

            }

            return sRTN;
        }
        #endregion

        #region GENERATE REPORT ID
        /// <summary>
        /// Reads every RptMain row through clsData.GetDataSet using Connect1KEY, takes Max(RptID),
        /// adds one and left-pads the result with zeros to six characters. Example: a maximum of 41
        /// gives "000042". An empty table gives a DBNull maximum, which TCN turns into "0", so the
        /// first ID is "000001". IDs longer than six digits are not truncated. Any failure is shown
        /// in a message box and an empty string is returned, so "" signals failure.
        /// </summary>
        public static string GenRptID(string Connect1KEY)
        {
            string NewSID = null;
            string sSql = null;

            DataSet dsSFCDefect = new DataSet();
            try
            {
                NewSID = "";

                if (dsSFCDefect.Tables.Contains("RptMain"))
                {
                    dsSFCDefect.Tables["RptMain"].Clear();
                }

                sSql = "SELECT * FROM RptMain";
                clsData.GetDataSet("OLEDB", dsSFCDefect, sSql, Connect1KEY, "RptMain");

                // Convert.ToInt64 needs the maximum to be an integer string; a value such as
                // "12.5" throws and ends in the catch below.
                NewSID = Convert.ToString(Convert.ToInt64(TCN(dsSFCDefect.Tables["RptMain"].Compute("Max(RptID)", ""), true)) + 1).Trim().PadLeft(6, Convert.ToChar("0"));

                if (!(dsSFCDefect.Tables["RptMain"].Rows.Count == 0))
                {
                    dsSFCDefect.Tables["RptMain"].Rows[0][0] = NewSID;
                }

                return NewSID;
            }
            catch (Exception e)
            {
                MessageBox.Show(e.Message, "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                return "";
            }
        }
        #endregion

        #region FUNCTION TO GET FORMATTED VALUES BACK FROM DATABASE
        /// <summary>
        /// Converts a database field to a string: DBNull becomes "0" when IsNumber is true and ""
        /// otherwise. A non-null number is returned through ToString. Non-null text has every
        /// single quote (character 39) replaced by a double quote (character 34), so the text
        /// cannot close a single-quoted SQL literal. A plain null is not DBNull, so it reaches
        /// Field.ToString() and throws NullReferenceException.
        /// </summary>
        public static string TCN(object Field, bool IsNumber = false)
        {
            string funReturn = null;

            if (Information.IsDBNull(Field))
            {
                if (IsNumber)
                {
                    funReturn = "0";
                }
                else
                {
                    funReturn = "";
                }
            }
            else
            {
                if (IsNumber)
                {
                    funReturn = Field.ToString();
                }
                else
                {
                    // Start 1 and count -1 make Strings.Replace change every occurrence, using
                    // binary (case-sensitive) comparison.
                    funReturn = Strings.Replace(Field.ToString(), Convert.ToString(Strings.Chr(39)), Convert.ToString(Strings.Chr(34)), 1, -1, CompareMethod.Binary);
                }
            }

            return funReturn;
        }
        #endregion

        #region APPEND THE CONNECTION STRING
        /// <summary>
        /// Appends to the shared StrCon buffer and treats null as empty, so absent connection parts
        /// add nothing.
        /// </summary>
        public static void BuildString(string sStr)
        {
            StrCon.Append(sStr == null ? "" : sStr);
        }
        #endregion

        #region *** encrypt objects ***
        /// <summary>
        /// Asks for a target file with a SaveFileDialog. On OK it calls XMLEncryptor with the
        /// credentials, then WriteEncryptedXML, and returns true. Cancelling returns false without
        /// writing. Exceptions propagate to the caller, unlike the filename overload below.
        /// </summary>
        public static bool EncryptXML(DataSet ds, string userNm, string Passwd)
        {
            bool functionReturnValue = false;
            try
            {
                string fname = null;
                SaveFileDialog blbDlg = new SaveFileDialog();
                blbDlg.Title = "Save Encrypated XML";
                if (blbDlg.ShowDialog() == DialogResult.OK)
                {
                    fname = blbDlg.FileName;
                    // XMLEncryptor runs before WriteEncryptedXML here, the same order DecryptXML
                    // follows before ReadEncryptedXML.
                    XMLEncryptor(userNm, Passwd);
                    WriteEncryptedXML(ds, fname);
                    return true;
                }

                return functionReturnValue;
            }
            catch (Exception)
            {
                throw;
            }
        }

        /// <summary>
        /// Writes to the given file without a dialog; any exception is shown in a message box and
        /// returned as false rather than thrown.
        /// </summary>
        public static bool EncryptXML(string filename, DataSet ds, string userNm, string Passwd)
        {
            try
            {

                XMLEncryptor(userNm, Passwd);
                WriteEncryptedXML(ds, filename);
                return true;

            }
            catch (Exception ex)
            {
                MessageBox.Show(ex.Message);
                return false;
            }
        }


        /// <summary>
        /// Calls XMLEncryptor with the credentials, then reads the file named by fName or, when
        /// fName is null or empty, a file chosen in an OpenFileDialog. It returns the DataSet
        /// produced by ReadEncryptedXML. Cancelling the dialog returns the ds that was passed in,
        /// unchanged.
        /// </summary>
        public static DataSet DecryptXML(DataSet ds, string userNm, string Passwd, string fName)
        {
            DataSet functionReturnValue = null;
            try
            {
                string fileName;
                XMLEncryptor(userNm, Passwd);

                if (!string.IsNullOrEmpty(fName))
                {
                    fileName = fName;
                }
                else
                {
                    OpenFileDialog blbDlg = new OpenFileDialog();
                    blbDlg.Title = "Open Encrypted XML";
                    if (blbDlg.ShowDialog() != DialogResult.OK)
                    {
                        return ds;
                    }

                    fileName = blbDlg.FileName;
                }

                if (!string.IsNullOrEmpty(fileName))
                {
                    ds = ReadEncryptedXML(fileName);
                    return ds;
                }
                return functionReturnValue;
            }
            catch (Exception)
            {
                throw;
            }
        }

        #endregion

        


        #region encrypt and decrypt company string
        /// <summary>
        /// Encodes strComp by adding, character by character, the code of a key built from strName.
        /// The key is the trimmed strName cut to strComp's length or, when it is shorter, prefixed
        /// with copies of itself until the lengths match, so the original name ends the key.
        /// Example: strComp "ABCDE" and strName "ab" give the key "abaab", and 'A' (65) plus 'a'
        /// (97) yields the character 162. Sums of zero or less are skipped. An empty strComp
        /// returns null.
        /// </summary>
        public static string EncComp(string strComp, string strName)
        {

            string strEncComp = null;
            string strTemp = null;
            int iMulti = 0;
            int iCount;
            int iSum;
            string functionReturnValue = null;

            try
            {
                strName = strName.Trim();
                strTemp = null;
                strTemp = " " + "";
                if (strComp.Length <= strName.Length)
                {
                    strTemp = strName;
                    strTemp = strName.Substring(0, strComp.Length);
                    strName = strTemp;
                }
                else
                {
                    // strTemp starts as a single space, so after Trim the loop builds from empty.
                    // It grows until it is longer than the missing length, then is cut to exactly
                    // that length. For "ABCDE" and "ab" the loop stops at "abab", which is cut to
                    // "aba".
                    while (strTemp.Trim().Length <= (strComp.Length - strName.Length))
                    {
                        strTemp = strTemp + strName;
                    }
                    strTemp = strTemp.Trim().Substring(0, strComp.Length - strName.Length);
                    strName = strTemp + strName;
                }


                for (iCount = 0; iCount <= strComp.Length-1; iCount++)
                {

                    iSum = 0;
                    // Each character is trimmed before Convert.ToChar, so a whitespace character
                    // in either string becomes an empty string and throws FormatException. The
                    // catch shows a message, and the characters encoded before that point are
                    // returned.
                    iSum = Convert.ToInt32(Convert.ToChar(strComp.Substring(iCount, 1).ToString().Trim())) + Convert.ToInt32(Convert.ToChar(strName.Substring(iCount, 1).ToString().Trim()));

                    if (iSum > 0)
                    {
                        strEncComp = strEncComp + Convert.ToChar(Convert.ToInt32(Convert.ToChar(strComp.Substring(iCount, 1).ToString().Trim())) + Convert.ToInt32(Convert.ToChar(strName.Substring(iCount, 1).ToString().Trim())));
                    }
                    else
                    {
                        iMulti = 1;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Incorrect Character" + Environment.NewLine + ex.Message, "Error Company");
            }

            functionReturnValue = strEncComp;
            return functionReturnValue;
        }
        #endregion

        #region decrypt and decrypt Company string

        /// <summary>
        /// Reverses EncComp using the same key construction, subtracting each key code from the
        /// encoded character: 162 minus 'a' (97) gives 65, which is 'A'. Differences of zero or
        /// less are dropped rather than stored. Whitespace in either string stops decoding as in
        /// EncComp, and the characters decoded so far are returned.
        /// </summary>
        public static string DecComp(string strComp, string strName)
        {
            string strDecComp = null;
            string strTemp = null;
            int iMulti = 0;
            int iCount = 0;
            int idec = 0;

            string functionReturnValue = null;

            try
            {
                strName = strName.Trim();
                strTemp = null;
                strTemp = " " + "";
                if (strComp.Length <= strName.Length)
                {
                    strTemp = strName;
                    strTemp = strName.Substring(0, strComp.Length);
                    strName = strTemp;
                }

                else
                {
                    while (strTemp.Trim().Length <= (strComp.Length - strName.Length))
                    {
                        strTemp = strTemp + strName;
                    }
                    strTemp = strTemp.Trim().Substring(0, strComp.Length - strName.Length);
                    strName = strTemp + strName;
                }

                for (iCount = 0; iCount <= strComp.Length - 1; iCount++)
                {
                    idec = 0;
                    idec = Convert.ToInt32(Convert.ToChar(strComp.Substring(iCount, 1).ToString().Trim())) - Convert.ToInt32(Convert.ToChar(strName.Substring(iCount, 1).ToString().Trim()));

                    if (idec > 0)
                    {
                        strDecComp = strDecComp + Convert.ToChar(Convert.ToInt32(Convert.ToChar(strComp.Substring(iCount, 1).ToString().Trim())) - Convert.ToInt32(Convert.ToChar(strName.Substring(iCount, 1).ToString().Trim())));
                    }
                    else
                    {
                        iMulti = 1;
                    }
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Incorrect Character" + Environment.NewLine + ex.Message, "Error Company");

            }

            functionReturnValue = strDecComp;
            return functionReturnValue;
        }
        #endregion

        #region Check logged-in User has Rigth to open company
        /// <summary>
        /// Decodes EncStr with the user name as key, splits the result on commas and returns true
        /// only when one entry exactly equals StrCompany, compared case-sensitively and without
        /// trimming. If decoding yields null, as for an empty EncStr, the Split call throws
        /// NullReferenceException.
        /// </summary>
        public static bool HasCoRights(string StrUser, string EncStr, string StrCompany)
        {
            bool functionReturnValue = false;


            string DncStr = null;
            string[] strCompany = null;

            // The user name is the decoding key, so a company string encoded under one user
            // decodes to different text for another user.
            DncStr = DecComp(EncStr, StrUser);
            strCompany = DncStr.Split(Convert.ToChar(","));
            string sCompany = null;

            if (strCompany != null)
            {
                foreach (string sCompany_loopVariable in strCompany)
                {
                    sCompany = sCompany_loopVariable;
                    if (sCompany == StrCompany)
                    {
                        functionReturnValue = true;
                        break;
                    }
                }
            }

            return functionReturnValue;
        }
        #endregion

        #region Settings Control

        /// <summary>
        /// Encodes each character by lowering its code by 4; for example 'Y' (89) becomes 'U' (85),
        /// and DecRight adds the 4 back. A whitespace character, or one whose code is below 4,
        /// throws inside the loop. The catch shows a message and returns what was encoded so far.
        /// An empty input returns null.
        /// </summary>
        public static string EncRight(string strRight)
        {
            string strEncRight = null;
            char cAsci;
            int i;

            try
            {
                for (i = 0; i <= strRight.Length - 1; i++)
                {
                    cAsci = Convert.ToChar(Convert.ToInt32(Convert.ToChar(strRight.Substring(i, 1).ToString().Trim())) - 4);
                    strEncRight = strEncRight + cAsci;
                }
            }
            catch (Exception ex)
            {
                MessageBox.Show("Incorrect Character" + Environment.NewLine + ex.Message, "Error Rights");
            }

            return strEncRight;
        }

        /// <summary>
        /// Inverse of EncRight: raises each character code by 4, and handles whitespace and empty
        /// input the same way.
        /// </summary>
        public static string DecRight(string strRight)
        {
            string strDecRight = null;
            char cAsci;
            int i;

            try
            {
                for (i = 0; i <= strRight.Length - 1; i++)
                {
                    cAsci = Convert.ToChar(Convert.ToInt32(Convert.ToChar(strRight.Substring(i, 1).ToString().Trim())) + 4);
                    strDecRight = strDecRight + cAsci;
                }


            }
            catch (Exception ex)
            {
                MessageBox.Show("Incorrect Character" + Environment.NewLine + ex.Message, "Error Rights");
            }

            return strDecRight;
        }


        /// <summary>
        /// Decodes EncStr with DecRight into comma-separated entries, each a user name followed by
        /// rights text. Only the first entry that starts with StrUser, compared case-insensitively,
        /// is examined. Its remainder is searched for StrRight, and the character one position
        /// after the start of the match must be "Y". Example: entry "USR1AYBN" and user "usr1" give
        /// the rights "AYBN". Right "A" is found at 0 and position 1 holds 'Y', so the result is
        /// true; right "B" leads to position 3, which holds 'N', so the result is false.
        /// </summary>
        public static bool HasRights(string StrUser, string EncStr, string StrRight)
        {
            bool functionReturnValue = false;
            string DncStr = null;
            string[] strUsers = null;

            DncStr = DecRight(EncStr);
            strUsers = DncStr.Split(Convert.ToChar(","));
            string sUsers = null;
            string srights = null;

            if (strUsers != null)
            {
                foreach (string sUsers_loopVariable in strUsers)
                {
                    sUsers = sUsers_loopVariable;
                    // Because this is a prefix match, a user name that is a prefix of another,
                    // such as "USR" against an entry "USR1...", also matches that entry if it
                    // comes first.
                    if (sUsers.ToUpper().StartsWith(StrUser.ToUpper(), StringComparison.Ordinal))
                    {
                        srights = sUsers.ToUpper().Substring(StrUser.Length, sUsers.Length - StrUser.Length);
                        // When StrRight is absent, IndexOf returns -1, iPos becomes 0 and the
                        // first rights character is tested instead.
                        int iPos = srights.IndexOf(StrRight.Trim().ToUpper()) + 1;
                        // The iPos < Length check keeps Substring in range when the match is the
                        // last character, and returns false in that case.
                        functionReturnValue = iPos < srights.Length && srights.Substring(iPos, 1) == "Y";
                        break;
                    }
                }
            }
            return functionReturnValue;
        }

        #endregion
    }
}
