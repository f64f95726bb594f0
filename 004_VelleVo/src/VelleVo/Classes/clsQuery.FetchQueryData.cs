/*
 * Runs a stored report query against whichever data server it is configured for and leaves the
 * rows in a named table of the caller's DataSet. FetchQueryData first reads the query definition,
 * its parameters, its server record and, for user-based parameters, a user record from the
 * configuration database through clsData.GetDataSet. It then branches on the server's
 * ConnectionType to OLE DB, MySQL, ODBC, SQL Server, an Oracle stored procedure, or code run
 * through clsCommon.ExecuteCode or a proxy web service. Connections and some commands live in
 * shared static fields of clsConstants and clsData, so each branch checks the shared connection
 * opened for it and closes it after filling. Before execution, placeholders in the query text are
 * filled from parameter rows, user columns, the report name and the user id.
 */
using System;
using System.Linq;
using System.Data;
using System.Windows.Forms;
using Microsoft.Win32;
using System.Data.OleDb;
using System.Data.Odbc;
using System.Data.OracleClient;
using System.Data.SqlClient;
using VelleVo;
using MySql.Data.MySqlClient;
using System.Web.Services.Protocols;
using VelleVo.ProxyExecutionServiceRef;

namespace VelleVo.Classes
{
    public static partial class clsQuery
    {
        /// <summary>
        /// Returns 0 on every path, including the early exits after a connection failure message,
        /// so callers read the result from ds.Tables[TableName] rather than from the return value.
        /// TopRow is passed as maxRecords to each adapter Fill, where 0 reads all rows.
        /// paraBaseType selects where parameter values come from: 0 uses the stored ParaValue, and
        /// 1 prefers the matching column of the UserMaster row for selUserID. UseWebSerivce,
        /// ProxyWSPath and WSTO are only read for ConnectionType 7.
        /// </summary>
        public static object FetchQueryData(DataSet ds, int QueryId, string ConStr,int TopRow,string UserId,bool UseWebSerivce,
            string SAPWSPath,string ProxyWSPath,int WSTO,string TableName,int paraBaseType,int selUserID)
        {
            // Qstr is reused for every SQL text the method builds: first the configuration
            // lookups, then the query to execute, and in the Oracle branch the catalog lookups.
            string Qstr = "";
            // StrOpt holds the decrypted connection string of the target server once a branch sets
            // it; the MySqlProv test in the execution dispatch reads it again to choose the path.
            string StrOpt = "";
            string MySQLConnectionString = "";
            try
            {

                // Clearing the target table up front means a failure or early return later in the
                // method leaves it empty rather than holding the previous query's rows.
                if (ds.Tables.Contains(TableName) == true)
                    ds.Tables[TableName].Clear();

                // The configuration database connection is opened from ConStr before the lookups
                // below, which all read with the OLEDB provider name and the same ConStr.
                clsData.OpenConnection("OLEDB", ConStr);

                if (ds.Tables.Contains("QueryMaster") == true)
                    ds.Tables["QueryMaster"].Clear();

                // The row loaded here supplies ServerID, Query, IsORAClient and qi_connection for
                // the rest of the method; with no matching row the Rows[0] accesses below throw,
                // and the exception is rethrown to the caller.
                Qstr = "select * from QueryMaster where QueryID = " + QueryId;
                clsData.GetDataSet("OLEDB", ds, Qstr, ConStr, "QueryMaster");


                if (ds.Tables.Contains("ParaQueryMaster") == true)
                    ds.Tables["ParaQueryMaster"].Clear();

                // Each row pairs a parameter's name, type and caption from ParameterMaster with
                // the value stored for this query in ParaQueryMaster; the substitution loops below
                // read ParaName, ParaType and ParaValue from these rows.
                Qstr = @"select PM.ParaID,PM.ParaName, PM.ParaType, PQM.QueryID, PQM.ParaValue, PM.ParaCaption FROM " +
                " ParameterMaster AS PM INNER JOIN ParaQueryMaster AS PQM " +
                " ON PM.ParaID = PQM.ParaID WHERE PQM.QueryID = " + QueryId;

                clsData.GetDataSet("OLEDB", ds, Qstr, ConStr, "ParaQueryMaster");

                if (ds.Tables.Contains("DataServer") == true)
                    ds.Tables["DataServer"].Clear();

                // Only the first QueryMaster row is used; its ServerID selects the DataServer row
                // whose ConnectionType and ServerConnStr drive every branch below.
                Qstr = "select * from DataServer where ServerID = " + ds.Tables["QueryMaster"].Rows[0]["ServerID"];
                clsData.GetDataSet("OLEDB", ds, Qstr, ConStr, "DataServer");

                // The UserMaster row is only loaded for user-based parameters; the substitution
                // loops look up a column named after each parameter in it.
                if (paraBaseType == 1)
                {
                    if (ds.Tables.Contains("UserMaster") == true)
                        ds.Tables["UserMaster"].Clear();

                    Qstr = "select * from UserMaster where UserID = " + selUserID;
                    clsData.GetDataSet("OLEDB", ds, Qstr, ConStr, "UserMaster");
                }

                // ConnectionType 0 and 8 share the OLE DB path and 1 is ODBC; types 20 and 6 open
                // their own connections further down, so nothing is opened here for them.
                if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 0 ||
                    Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 8)
                {
                    StrOpt = ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString();
                    // The stored ServerConnStr goes through clsData.DecConnStr before use; the
                    // result is what every later StrOpt test reads.
                    StrOpt = clsData.DecConnStr(StrOpt);

                    // An OLE DB string naming the MySqlProv provider is translated into MySQL
                    // connector keys. For example, Provider=MySqlProv;Data Source=sales;User
                    // ID=rep;Password=pw;Location=db1 yields DataBase= sales;User Id=
                    // rep;Password= pw;Server= db1; keys are trimmed before matching and any other
                    // key is dropped.
                    if (StrOpt.Contains("MySqlProv") == true)
                    {

                        foreach (var item in StrOpt.Split(';'))
                        {
                            if (item.Split('=')[0].Trim() == "Data Source")
                                MySQLConnectionString = "DataBase= " + item.Split('=')[1].ToString() + ";";
                            if (item.Split('=')[0].Trim() == "User ID")
                                MySQLConnectionString += "User Id= " + item.Split('=')[1].ToString() + ";";
                            if (item.Split('=')[0].Trim() == "Password")
                                MySQLConnectionString += "Password= " + item.Split('=')[1].ToString() + ";";
                            if (item.Split('=')[0].Trim() == "Location")
                                MySQLConnectionString += "Server= " + item.Split('=')[1].ToString() + ";";
                        }

                        // The MySqlProv execution branch later checks clsConstants.MySqlcon.State,
                        // so this open has to come before it.
                        clsData.OpenConnection("MYSQL", MySQLConnectionString);
                    }
                    else
                        clsData.OpenConnection("OLEDB", StrOpt);
                }
                else if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 1)
                {
                    StrOpt = ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString();
                    StrOpt = clsData.DecConnStr(StrOpt);
                    // Same decryption as above, opened with the ODBC provider; the ODBC execution
                    // branch checks clsConstants.ODBCcon before running.
                    clsData.OpenConnection("ODBC", StrOpt);
                }

                // The target table is cleared again after the server connection is opened; each
                // execution branch also clears or replaces it right before filling.
                if (ds.Tables.Contains(TableName) == true)
                    ds.Tables[TableName].Clear();

                DataSet dsTMP = new DataSet();
                dsTMP = ds;

                // Execution dispatches on ConnectionType a second time, now that the connection
                // for types 0, 8 and 1 has been opened above.
                if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 0 ||
                   Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 8)
                {
                    if (StrOpt.Contains("MySqlProv") != true)
                    {
                        // If the open did not succeed, the user sees an error box and the method
                        // returns 0 with the target table already cleared.
                        if (clsConstants.OLEDBcon.State != ConnectionState.Open)
                        {
                            System.Windows.Forms.MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            return 0;
                        }

                        // IsORAClient chooses between running the query text directly over OLE DB
                        // and treating it as the name of an Oracle stored procedure.
                        if ((bool)ds.Tables["QueryMaster"].Rows[0]["IsORAClient"] != true)
                        {
                            Qstr = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString().Trim();

                            // All placeholder substitution, including the ReportID and UserID
                            // replacements, sits inside this check, so a query with no parameter
                            // rows runs exactly as stored.
                            if (ds.Tables["ParaQueryMaster"].Rows.Count > 0)
                            {
                                foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                {
                                    // Non-date parameters go through
                                    // clsData.ReplaceParamwithvalue, which also receives the type;
                                    // ParaType 2 is handled by plain brace replacement below. The
                                    // (int) unboxing requires ParaType to come back as a boxed
                                    // int.
                                    if ((int)dr["ParaType"] != 2)
                                    {



                                        if (paraBaseType == 0)
                                        {
                                            //DRATANIX para
                                            Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                                dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                        }
                                        else if (paraBaseType == 1)
                                        {
                                            //user para
                                            if (ds.Tables.Contains("UserMaster") == true)
                                            {
                                                // With no UserMaster row for selUserID, neither
                                                // replacement runs and the placeholder stays in the
                                                // query text.
                                                if (ds.Tables["UserMaster"].Rows.Count > 0)
                                                {
                                                    // The parameter name doubles as a UserMaster column
                                                    // name, so every user-based parameter needs a column
                                                    // of that name or the indexer throws. A blank user
                                                    // value falls back to the stored ParaValue: with
                                                    // column Region holding North the query gets North,
                                                    // with Region blank it gets the query's own value.
                                                    if (ds.Tables["UserMaster"].Rows[0][dr["ParaName"].ToString().Trim()].ToString().Trim() != "")
                                                    {
                                                        Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                                            ds.Tables["UserMaster"].Rows[0][dr["ParaName"].ToString().Trim()].ToString().Trim(),
                                                            (int)dr["ParaType"]);
                                                    }
                                                    else
                                                    {
                                                        Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                                         dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                                    }
                                                }
                                            }
                                        }
                                    }
                                    else
                                    {
                                        // ParaType 2 values are written into {ParaName} as trimmed
                                        // text without going through ReplaceParamwithvalue, so any
                                        // quoting must already surround the braces in the stored
                                        // query.
                                        if (dr["ParaType"] == null)
                                        {
                                            Qstr = Qstr.Replace("{" + dr["ParaName"].ToString().Trim() + "}",
                                             DateTime.Now.ToString());
                                        }
                                        else
                                        {
                                            Qstr = Qstr.Replace("{" + dr["ParaName"].ToString().Trim() + "}",
                                            dr["ParaValue"].ToString().Trim());
                                        }
                                    }
                                }

                                // A quoted {ReportID} placeholder becomes the literal 'Default';
                                // only the form wrapped in single quotes is matched.
                                if (Qstr.Contains("'{ReportID}'") == true)
                                {
                                    Qstr = Qstr.Replace("'{ReportID}'", "'Default'");
                                }


                                if (Qstr.Contains("'{UserID}'") == true)
                                {
                                    // UserId is inserted as a SQL string literal with each single
                                    // quote doubled, so O'Neil becomes 'O''Neil'; a null UserId is
                                    // treated as no characters.
                                    Qstr = Qstr.Replace("'{UserID}'", "'" + (UserId ?? "").Replace("'", "''") + "'");
                                }
                            }

                            if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 0 ||
                    Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 8)
                            {
                                // CommandTimeout 0 lets the command wait without a time limit, so
                                // long report queries are not cut off by the provider.
                                OleDbCommand OLEDBcmd = new OleDbCommand(Qstr, clsConstants.OLEDBcon);
                                OLEDBcmd.CommandTimeout = 0;
                                OleDbDataAdapter OLEDBda = new OleDbDataAdapter(OLEDBcmd);

                                if (ds.Tables.Contains(TableName) == true)
                                    ds.Tables[TableName].Clear();

                                // Both branches of the loop body end in break, so the body runs
                                // once, for the first segment of StrOpt, and the fill happens a
                                // single time.
                                foreach (var item in StrOpt.Split(';'))
                                {
                                    if (StrOpt.Contains("MySqlProv") == true)
                                    {
                                        MySQLConnectionString = ds.Tables["QueryMaster"].Rows[0]["qi_connection"].ToString();
                                        clsConstants.MySqlcon.ConnectionString = MySQLConnectionString;
                                        clsData.MySqlcmd = new MySqlCommand(Qstr, clsConstants.MySqlcon);
                                        clsData.MySqlda = new MySqlDataAdapter(clsData.MySqlcmd);
                                        if (ds.Tables.Contains(TableName) == true)
                                            ds.Tables[TableName].Clear();
                                        clsData.MySqlda.Fill(ds, 0, TopRow, TableName);
                                        clsData.CloseConnection("MYSQL");
                                        break;
                                    }
                                    else
                                    {
                                        if (ds.Tables.Contains(TableName) == true)
                                            ds.Tables[TableName].Clear();

                                        // Fill with start record 0 and maxRecords TopRow loads at
                                        // most TopRow rows into TableName, or all rows when TopRow
                                        // is 0; the shared OLE DB connection is closed straight
                                        // after.
                                        OLEDBda.Fill(ds, 0, TopRow, TableName);
                                        clsData.CloseConnection("OLEDB");
                                        break;
                                    }
                                }

                            }
                        }
                        else
                        {
                            // The Oracle connection string is derived by clsData.OraConStr from
                            // the string of the OLE DB connection opened above, and the new
                            // connection replaces whatever clsConstants.ORACLEcon held.
                            clsConstants.ORACLEcon = new OracleConnection(clsData.OraConStr(clsConstants.OLEDBcon.ConnectionString));
                            clsConstants.ORACLEcon.Open();


                            Qstr = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString().Trim();
                            // Only the first space-separated word of the stored query is used as
                            // the procedure name; any text after it is ignored.
                            string[] getParaNames = Qstr.Split(' ');

                            // Substring(5) drops exactly the five characters of ORCL_; for example
                            // ORCL_HR.PKG.GET_SALES becomes HR.PKG.GET_SALES.
                            if (getParaNames[0].StartsWith("ORCL_"))
                            {
                                getParaNames[0] = getParaNames[0].Substring(5);
                            }
                            Qstr = getParaNames[0].ToString();


                            OracleCommand ORACLEcmd = new OracleCommand(Qstr, clsConstants.ORACLEcon);

                            // StoredProcedure makes the provider call the named procedure with the
                            // parameters added below instead of parsing the text as SQL.
                            ORACLEcmd.CommandType = CommandType.StoredProcedure;

                            if (ds.Tables["ParaQueryMaster"].Rows.Count > 0)
                            {
                                foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                {
                                    // Parameters are bound by name rather than spliced into text:
                                    // ParaType 1 is added without an explicit Oracle type, 2 as
                                    // DateTime and 0 as VarChar; rows of any other type are not
                                    // passed.
                                    if ((int)dr["ParaType"] == 1)
                                    {
                                        OracleParameter ds1 = new OracleParameter();
                                        ds1.ParameterName = dr["ParaName"].ToString().Trim();
                                        ds1.Value = dr["ParaValue"];
                                        ORACLEcmd.Parameters.Add(ds1);

                                    }
                                    else if ((int)dr["ParaType"] == 2)
                                    {
                                        OracleParameter ds1 = new OracleParameter();
                                        ds1.OracleType = OracleType.DateTime;
                                        ds1.ParameterName = dr["ParaName"].ToString().Trim();
                                        if (dr["ParaValue"] == null)
                                            ds1.Value = DateTime.Now.ToString();
                                        else
                                            ds1.Value = dr["ParaValue"];
                                        ORACLEcmd.Parameters.Add(ds1);

                                    }
                                    else if ((int)dr["ParaType"] == 0)
                                    {
                                        OracleParameter ds1 = new OracleParameter();
                                        ds1.OracleType = OracleType.VarChar;
                                        ds1.ParameterName = dr["ParaName"].ToString().Trim();
                                        ds1.Value = dr["ParaValue"];
                                        ORACLEcmd.Parameters.Add(ds1);
                                    }
                                }
                            }

                            string ParamQuery;

                            string[] getValues = null;
                            ParamQuery = ORACLEcmd.CommandText;
                            // The dotted procedure name is split on periods and tabs to find the
                            // package and, if present, the owner. With two parts, PKG.GET_SALES
                            // gives package PKG and procedure GET_SALES; with three,
                            // HR.PKG.GET_SALES gives owner HR, package PKG and procedure
                            // GET_SALES.
                            getValues = ParamQuery.Split('.', '\t');

                            string SPName;
                            // Without an owner the catalog lookup matches the package name in
                            // every schema visible to the connection, so several object ids can
                            // come back.
                            if (getValues.Length == 2)
                            {
                                SPName = getValues[0].ToString();
                                ParamQuery = getValues[1].ToString();
                                Qstr = "select * from sys.all_objects where object_name = '" + SPName.ToUpper() + "'";
                            }
                            else
                            {
                                // Names are uppercased because the Oracle data dictionary stores
                                // unquoted identifiers in upper case; the owner filter narrows the
                                // match to one schema.
                                string OwnerName;
                                OwnerName = getValues[0].ToString();
                                SPName = getValues[1].ToString();
                                ParamQuery = getValues[2].ToString();
                                Qstr = "select * from sys.all_objects where object_name = '" + SPName.ToUpper() + "'" + " and owner = '" + OwnerName.ToUpper() + "'";
                            }


                            DataSet ORADS = new DataSet();
                            OracleCommand ORACMD = new OracleCommand(Qstr, clsConstants.ORACLEcon);
                            OracleDataAdapter ORAda = new OracleDataAdapter(ORACMD);
                            if (ORADS.Tables.Contains("ORCL") == true)
                                ORADS.Tables["ORCL"].Clear();
                            // TopRow also caps how many catalog rows are read here and in the
                            // argument lookup below.
                            ORAda.Fill(ORADS, 0, TopRow, "ORCL");

                            DataRow dr1 = null; string OIds = "";

                            // The object ids are joined with a leading comma that Substring(1)
                            // removes; ids 101 and 202 give ,101,202 and then 101,202 for the IN
                            // list.
                            foreach (DataRow dr2 in ORADS.Tables["ORCL"].Rows)
                            {
                                dr1 = dr2;
                                OIds += ","+dr1["OBJECT_ID"].ToString();
                            }
                            // sys.all_arguments lists the arguments of the procedures inside those
                            // packages; object_name here is the procedure name, not the package
                            // name.
                            Qstr = "Select * From sys.all_arguments Where sys.all_arguments.OBJECT_ID In (" + OIds.Substring(1) + ") and object_name = '" + ParamQuery.ToUpper() + "'";

                            DataSet ORADS2 = new DataSet();
                            OracleCommand ORACMD2 = new OracleCommand(Qstr, clsConstants.ORACLEcon);
                            OracleDataAdapter ORAda2 = new OracleDataAdapter(ORACMD2);
                            if (ORADS2.Tables.Contains("test") == true)
                                ORADS2.Tables["test"].Clear();
                            ORAda2.Fill(ORADS2, 0, TopRow, "test");

                            DataRow dr3 = null; string Result = null;

                            // The first argument that is a REF CURSOR with OUT or IN/OUT direction
                            // is taken as the result set; later matches are ignored.
                            foreach (DataRow dr4 in ORADS2.Tables["test"].Rows)
                            {
                                dr3 = dr4;
                                if (dr3["DATA_TYPE"].ToString() == "REF CURSOR" && (dr3["IN_OUT"].ToString() == "IN/OUT" ||
                                    dr3["IN_OUT"].ToString() == "OUT"))
                                {
                                    Result = dr3["ARGUMENT_NAME"].ToString();
                                    break;
                                }
                            }
                           
                            // The cursor argument is added as an output parameter named after it
                            // in lower case, and the adapter below reads the rows from that cursor
                            // into TableName.
                            OracleParameter ORAprm = new OracleParameter(Result.ToLower(), OracleType.Cursor);
                            
                            ORACLEcmd.Parameters.Add(ORAprm).Direction = ParameterDirection.Output;
                            OracleDataAdapter ORAda1 = new OracleDataAdapter(ORACLEcmd);
                            ORAda1.Fill(ds, 0, TopRow, TableName);
                            // ORACLEcon is closed directly here rather than through
                            // clsData.CloseConnection.
                            clsConstants.ORACLEcon.Close();
                        }
                    }

                    else
                    {
                        // This path is taken when the OLE DB string named MySqlProv, so the MySQL
                        // connection opened from the translated string is the one checked.
                        if (clsConstants.MySqlcon.State != ConnectionState.Open)
                        {
                            System.Windows.Forms.MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            return 0;
                        }

                        // Unlike the other text-query paths, this one runs the stored query
                        // without any placeholder substitution.
                        if ((bool)ds.Tables["QueryMaster"].Rows[0]["IsOraClient"] != true)
                        {
                            Qstr = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString();

                            // The connection string of the shared MySqlcon is replaced by the
                            // query's own qi_connection value before the command is built.
                            clsConstants.MySqlcon.ConnectionString = ds.Tables["QueryMaster"].Rows[0]["qi_connection"].ToString();
                            clsData.MySqlcmd = new MySqlCommand(Qstr, clsConstants.MySqlcon);
                        }
                        // The adapter wraps the shared clsData.MySqlcmd, which is only rebuilt
                        // above when IsOraClient is false.
                        clsData.MySqlda = new MySqlDataAdapter(clsData.MySqlcmd);
                        if (ds.Tables.Contains(TableName) == true)
                            ds.Tables[TableName].Clear();
                        clsData.MySqlda.Fill(ds, 0, TopRow, TableName);
                        clsData.CloseConnection("MYSQL");
                    }
                }
                else if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 1)
                {
                    // The ODBC connection was opened before this dispatch; if it is not open the
                    // method shows the error box and returns 0.
                    if (clsConstants.ODBCcon.State != ConnectionState.Open)
                    {
                        System.Windows.Forms.MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return 0;
                    }

                    // Substitution below follows the same rules as the OLE DB path:
                    // ReplaceParamwithvalue for non-date types, brace replacement for dates, then
                    // the quoted ReportID and UserID placeholders.
                    Qstr = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString();

                    if (ds.Tables["ParaQueryMaster"].Rows.Count > 0)
                    {
                        foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                        {
                            if ((int)dr["ParaType"] != 2)
                            {
                                if (paraBaseType == 0)
                                {
                                    //DRATANIX para
                                    Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                        dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                }
                                else if (paraBaseType == 1)
                                {
                                    //user para
                                    if (ds.Tables.Contains("UserMaster") == true)
                                    {
                                        if (ds.Tables["UserMaster"].Rows.Count > 0)
                                        {
                                            if (ds.Tables["UserMaster"].Rows[0][dr["ParaName"].ToString().Trim()].ToString().Trim() != "")
                                            {
                                                Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                                    ds.Tables["UserMaster"].Rows[0][dr["ParaName"].ToString().Trim()].ToString().Trim(),
                                                    (int)dr["ParaType"]);
                                            }
                                            else
                                            {
                                                Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                                 dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                            }
                                        }
                                    }
                                }
                            }
                            else
                            {
                                if (dr["ParaType"] == null)
                                {
                                    Qstr = Qstr.Replace("{" + dr["ParaName"].ToString().Trim() + "}",
                                     DateTime.Now.ToString());
                                }
                                else
                                {
                                    Qstr = Qstr.Replace("{" + dr["ParaName"].ToString().Trim() + "}",
                                   dr["ParaValue"].ToString().Trim());
                                }
                            }
                        }

                        if (Qstr.Contains("'{ReportID}'") == true)
                        {
                            Qstr = Qstr.Replace("'{ReportID}'", "'Default'");
                        }


                        if (Qstr.Contains("'{UserID}'") == true)
                        {
                            Qstr = Qstr.Replace("'{UserID}'", "'" + (UserId ?? "").Replace("'", "''") + "'");
                        }
                    }

                    // The ODBC command runs with no timeout, Fill honours TopRow as in the other
                    // branches, and the shared ODBC connection is then closed.
                    if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 1)
                    {
                        OdbcCommand ODBCcmd = new OdbcCommand(Qstr, clsConstants.ODBCcon);
                        ODBCcmd.CommandTimeout = 0;
                        OdbcDataAdapter ODBCda = new OdbcDataAdapter(ODBCcmd);

                        if (ds.Tables.Contains(TableName) == true)
                            ds.Tables[TableName].Clear();

                        ODBCda.Fill(ds, 0, TopRow, TableName);
                        clsData.CloseConnection("ODBC");
                    }
                }
                else if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 20)
                {
                    // SQL Server connections are opened here rather than in the first dispatch,
                    // from the decrypted ServerConnStr into clsConstants.Sqlcon.
                    StrOpt = ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString();
                    StrOpt = clsData.DecConnStr(StrOpt);

                    clsData.OpenConnection("SQL", StrOpt);

                    // If the open did not succeed the method shows the error box and returns 0
                    // before touching the query text.
                    if (clsConstants.Sqlcon.State != ConnectionState.Open)
                    {
                        System.Windows.Forms.MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                        return 0;
                    }

                    Qstr = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString();

                    if (ds.Tables["ParaQueryMaster"].Rows.Count > 0)
                    {
                        foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                        {
                            if ((int)dr["ParaType"] != 2)
                            {
                                if (paraBaseType == 0)
                                {
                                    //DRATANIX para
                                    Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                        dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                }
                                else if (paraBaseType == 1)
                                {
                                    //user para
                                    if (ds.Tables.Contains("UserMaster") == true)
                                    {
                                        if (ds.Tables["UserMaster"].Rows.Count > 0)
                                        {
                                            if (ds.Tables["UserMaster"].Rows[0][dr["ParaName"].ToString().Trim()].ToString().Trim() != "")
                                            {
                                                Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                                    ds.Tables["UserMaster"].Rows[0][dr["ParaName"].ToString().Trim()].ToString().Trim(),
                                                    (int)dr["ParaType"]);
                                            }
                                            else
                                            {
                                                Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                                 dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                            }
                                        }
                                    }
                                }
                            }
                            else
                            {
                                if (dr["ParaType"] == null)
                                {
                                    Qstr = Qstr.Replace("{" + dr["ParaName"].ToString().Trim() + "}",
                                     DateTime.Now.ToString());
                                }
                                else
                                {
                                    Qstr = Qstr.Replace("{" + dr["ParaName"].ToString().Trim() + "}",
                                   dr["ParaValue"].ToString().Trim());
                                }
                            }
                        }

                        if (Qstr.Contains("'{ReportID}'") == true)
                        {
                            Qstr = Qstr.Replace("'{ReportID}'", "'Default'");
                        }


                        if (Qstr.Contains("'{UserID}'") == true)
                        {
                            Qstr = Qstr.Replace("'{UserID}'", "'" + (UserId ?? "").Replace("'", "''") + "'");
                        }
                    }

                    // The substituted text runs with no command timeout and at most TopRow rows,
                    // after which the shared SQL connection is closed.
                    SqlCommand SQLcmd = new SqlCommand(Qstr, clsConstants.Sqlcon);
                    SQLcmd.CommandTimeout = 0;
                    SqlDataAdapter SQLda = new SqlDataAdapter(SQLcmd);

                    if (ds.Tables.Contains(TableName) == true)
                        ds.Tables[TableName].Clear();

                    SQLda.Fill(ds, 0, TopRow, TableName);
                    clsData.CloseConnection("SQL");
                }

                else if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 5)
                {
                    // Type 5 passes the stored Query text to clsCommon.ExecuteCode with the
                    // language argument VB; Build_Args fills objargs from the tables already
                    // loaded into ds.
                    object[] objargs = null;

                    clsCommon.Build_Args(ref objargs, ds);

                    DataTable dt = new System.Data.DataTable(TableName);

                    dt = clsCommon.ExecuteCode(objargs, "VB", ds.Tables["QueryMaster"].Rows[0]["Query"].ToString(),
                        StrOpt, 5, Application.StartupPath);

                    // Messages collected in clsCommon.dtErrors are shown one box each, and the
                    // returned table is still stored afterwards.
                    if (clsCommon.dtErrors.Rows.Count != 0)
                    {
                        foreach (DataRow dr in clsCommon.dtErrors.Rows)
                        {
                            MessageBox.Show(dr[0].ToString());
                        }
                    }

                    dt.TableName = TableName;

                    // A DataSet cannot hold two tables of the same name, so an existing TableName
                    // table is removed before the new one is added; anyone holding the old
                    // DataTable keeps a table detached from ds.
                    if (ds.Tables.Contains(TableName) == true)
                        ds.Tables.Remove(TableName);

                    ds.Tables.Add(dt);

                }

                else if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 7)
                {
                    // Without the web service, type 7 runs exactly like type 5, including passing
                    // 5 as the type argument to ExecuteCode.
                    if (UseWebSerivce == false)
                    {
                        object[] objargs = null;

                        clsCommon.Build_Args(ref objargs, ds);

                        DataTable dt = new System.Data.DataTable(TableName);

                        dt = clsCommon.ExecuteCode(objargs, "VB", ds.Tables["QueryMaster"].Rows[0]["Query"].ToString(),
                            StrOpt, 5, Application.StartupPath);

                        if (clsCommon.dtErrors.Rows.Count != 0)
                        {
                            foreach (DataRow dr in clsCommon.dtErrors.Rows)
                            {
                                MessageBox.Show(dr[0].ToString());
                            }
                        }

                        dt.TableName = TableName;

                        if (ds.Tables.Contains(TableName) == true)
                            ds.Tables.Remove(TableName);

                        ds.Tables.Add(dt);
                     
                    }
                    else
                    {
                        // The proxy service call uses the caller's timeout WSTO and URL
                        // ProxyWSPath.
                        ProxyExecutionServices proxyWS = new ProxyExecutionServices();
                       
                        proxyWS.Timeout = WSTO;
                        proxyWS.Url = ProxyWSPath;
                     

                       

                        DataTable dt = new System.Data.DataTable(TableName);
                        // The service receives the ParaQueryMaster table instead of the Build_Args
                        // array, and 7 as the type argument.
                        dt = proxyWS.ExecuteCode(ds.Tables["ParaQueryMaster"], "VB", ds.Tables["QueryMaster"].Rows[0]["Query"].ToString(),
                      StrOpt, 7, "");

                        // The returned table is renamed and swapped into ds the same way as in the
                        // local branch.
                        dt.TableName = TableName;

                        if (ds.Tables.Contains(TableName) == true)
                            ds.Tables.Remove(TableName);

                        ds.Tables.Add(dt);

                        proxyWS = null;
                    }
                }
                else if (Convert.ToInt32(ds.Tables["DataServer"].Rows[0]["ConnectionType"]) == 6)
                {
                    // Type 6 opens MySQL directly with the decrypted ServerConnStr, without the
                    // key translation used for MySqlProv strings.
                    StrOpt = ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString();
                    StrOpt = clsData.DecConnStr(StrOpt);

                    clsData.OpenConnection("MYSQL", StrOpt);

                    Qstr = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString();

                    if (ds.Tables["ParaQueryMaster"].Rows.Count > 0)
                    {
                        foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                        {
                            if ((int)dr["ParaType"] != 2)
                            {
                                if (paraBaseType == 0)
                                {
                                    //DRATANIX para
                                    Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                        dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                }
                                else if (paraBaseType == 1)
                                {
                                    //user para
                                    if (ds.Tables.Contains("UserMaster") == true)
                                    {
                                        if (ds.Tables["UserMaster"].Rows.Count > 0)
                                        {
                                            if (ds.Tables["UserMaster"].Rows[0][dr["ParaName"].ToString().Trim()].ToString().Trim() != "")
                                            {
                                                Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                                    ds.Tables["UserMaster"].Rows[0][dr["ParaName"].ToString().Trim()].ToString().Trim(),
                                                    (int)dr["ParaType"]);
                                            }
                                            else
                                            {
                                                Qstr = clsData.ReplaceParamwithvalue(Qstr, dr["ParaName"].ToString().Trim(),
                                                 dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                            }
                                        }
                                    }
                                }
                            }
                            else
                            {
                                if (dr["ParaType"] == null)
                                {
                                    Qstr = Qstr.Replace("{" + dr["ParaName"].ToString().Trim() + "}",
                                     DateTime.Now.ToString());
                                }
                                else
                                {
                                    Qstr = Qstr.Replace("{" + dr["ParaName"].ToString().Trim() + "}",
                                   dr["ParaValue"].ToString().Trim());
                                }
                            }
                        }
                        // After the parameters are filled, every doubled single quote is collapsed
                        // to one, so WHERE name = ''x'' becomes WHERE name = 'x'. This runs before
                        // the UserID step, so the quotes doubled inside UserId stay doubled.
                        if (Qstr.Contains("''") == true)
                        {
                            Qstr = Qstr.Replace("''", "'");
                        }
                        if (Qstr.Contains("'{ReportID}'") == true)
                        {
                            Qstr = Qstr.Replace("'{ReportID}'", "'Default'");
                        }


                        if (Qstr.Contains("'{UserID}'") == true)
                        {
                            Qstr = Qstr.Replace("'{UserID}'", "'" + (UserId ?? "").Replace("'", "''") + "'");
                        }
                    }

                    // The command and adapter are stored in the shared clsData fields and run with
                    // no timeout and at most TopRow rows before the MySQL connection is closed.
                    clsData.MySqlcmd = new MySqlCommand(Qstr, clsConstants.MySqlcon);
                    clsData.MySqlcmd.CommandTimeout = 0;
                    clsData.MySqlda = new MySqlDataAdapter(clsData.MySqlcmd);
                    if (ds.Tables.Contains(TableName) == true)
                        ds.Tables[TableName].Clear();
                    clsData.MySqlda.Fill(ds, 0, TopRow, TableName);
                    clsData.CloseConnection("MYSQL");
                }
            }
            catch (Exception)
            {
                // The bare throw rethrows with the original stack trace, so connection, lookup and
                // query errors reach the caller unchanged.
                throw;
            }
            // Success returns 0 as well; the fetched rows are in ds.Tables[TableName].
            return 0;
        }
    }
}
