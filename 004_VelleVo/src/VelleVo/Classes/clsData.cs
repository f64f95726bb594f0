/*
 * Gives the program one static gateway to its databases. The string codes MYSQL, ODBC, OLEDB and
 * SQL choose which shared connection object in clsConstants is built, opened, closed or read
 * through, so methods that call one another meet on the same static connection instead of passing
 * it along. A metadata store reached over OLE DB holds report, query, parameter and server rows.
 * GetQueryData, GetReport_Data and GetQueryFieldColumns read those rows, open the target server by
 * its numeric ConnectionType, put parameter values into the stored query text and load the results
 * into a DataSet. Cursor-returning stored procedures run over an Oracle connection whose cursor
 * argument is looked up in sys.all_objects and sys.all_arguments. Passwords inside stored
 * connection strings go through EncConnStr and DecConnStr.
 */
using System;
using System.Data;
using System.Data.Odbc;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Windows.Forms;
using MySql.Data.MySqlClient;
using ADODB;
using DevExpress.XtraEditors;
using MSDASC;
using System.Data.OracleClient;
using VelleVo.ProxyExecutionServiceRef;

namespace VelleVo.Classes
{
    public static class clsData
    {
        //*****Connection OBjects****
        public static MySqlCommand MySqlcmd;
        public static MySqlDataAdapter MySqlda;
        /// <summary>
        /// Set by UDLConn_Str from its ConStr argument and read by IsValidTallyDB to reopen the
        /// shared OLE DB connection, so it holds whatever string the most recent UDLConn_Str call
        /// passed in.
        /// </summary>
        public static string serverconstr;
        /// <summary>
        /// Result of the last db_Diagnos run. It is true only when the shared OLE DB connection
        /// opened and no checked table was reported missing, and false after a missing table, an
        /// unopened connection or any exception.
        /// </summary>
        public static bool dbStat; //For Database Diagnostic
        // Table Data table
        public static DataTable dbTable = new DataTable("dbTables");

        #region Connection

        //Creates the Connection Object for the given connection strings and connection type
        public static void ConnectionType(string ConnType,string ConnectionString)
        {
            try
            {
                // Only the connection object for the matching code is replaced; the other three
                // shared connections keep what they held. An unrecognised code changes nothing. An
                // exception from a constructor, such as one raised for a malformed connection
                // string, is caught and dropped, which leaves the earlier object in place.
                switch (ConnType)
                {
                    case ("MYSQL"):
                        clsConstants.MySqlcon = new MySqlConnection(ConnectionString);
                        break;
                    case ("ODBC"):
                        clsConstants.ODBCcon = new OdbcConnection(ConnectionString);
                        break;
                    case ("OLEDB"):
                        clsConstants.OLEDBcon = new System.Data.OleDb.OleDbConnection(ConnectionString);
                        break;
                    case ("SQL"):
                        clsConstants.Sqlcon = new SqlConnection(ConnectionString);
                        break;

                }

            }
            catch (Exception)
            {

                
            }
        }

        //Opens the Connection
        public static void  OpenConnection(string ConnType, string ConStr)
        {
            try
            {
                // Builds a new connection object from ConStr first, so Open normally acts on a
                // fresh, closed instance. If that construction failed and was swallowed, Open runs
                // on the previous object instead, and opening an object that is already open
                // throws; the exception then reaches the catch below.
                ConnectionType(ConnType,ConStr);
                switch (ConnType)
                {
                    case ("MYSQL"):
                        clsConstants.MySqlcon.Open();
                        break;
                    case ("ODBC"):
                        clsConstants.ODBCcon.Open();
                        break;
                    case ("OLEDB"):
                        clsConstants.OLEDBcon.Open();
                        break;
                    case ("SQL"):
                        clsConstants.Sqlcon.Open();
                        break;

                }
                
            }
            catch(Exception e)
            {
                // Rethrowing the caught variable keeps the exception type and message for callers,
                // but its stack trace restarts at this line.
                throw e;
               
            }
        }

        //Closes the Connection
        public static bool CloseConnection(string ConnType)
        {
            try
            {
               
                // Closes the shared object of the given type without disposing or replacing it;
                // the next OpenConnection builds a new one anyway. An unknown code falls through
                // and still returns true. A type whose connection was never created raises
                // NullReferenceException, which is rethrown. Closing a connection that is already
                // closed does not throw.
                switch (ConnType)
                {
                    case ("MYSQL"):
                        clsConstants.MySqlcon.Close();
                        break;
                    case ("ODBC"):
                        clsConstants.ODBCcon.Close();
                        break;
                    case ("OLEDB"):
                        clsConstants.OLEDBcon.Close();
                        break;
                    case ("SQL"):
                        clsConstants.Sqlcon.Close();
                        break;

                }

                return true;
                
            }
            catch (Exception)
            {
                throw;
              
            }
        }

        #endregion

        #region DataTable
        //Fills the given datatable with the data from source 
        public static object GetDataTable(string ConnType, DataTable dt, string sqlSource, string ConStr,string TblName)
        {
            // The Fill count is kept as a double and returned boxed as object, so a caller that
            // needs the number must unbox it to double, not int.
            double RecordCount = 0;
            // The table is renamed before any query runs, so even if the fill fails the caller's
            // table is named TblName.
            dt.TableName = TblName;
            try
            {
                switch (ConnType)
                {
                    case ("MYSQL"):
                        MySqlDataAdapter dadapter = new MySqlDataAdapter(sqlSource, ConStr);
                        // Either branch fills dt the same way. Because the name was set above,
                        // rows land in dt whatever TblName holds, including an empty string.
                        if (TblName == "")
                        {
                            RecordCount = dadapter.Fill(dt);
                        }
                        else
                        {
                            RecordCount = dadapter.Fill(dt);
                        }
                        break;
                    case ("ODBC"):
                        OdbcDataAdapter dadaptero = new OdbcDataAdapter(sqlSource, ConStr);
                        if (TblName == "")
                        {
                            RecordCount = dadaptero.Fill(dt);

                        }
                        else
                        {
                            RecordCount = dadaptero.Fill(dt);
                        }
                        break;
                    case ("OLEDB"):
                        OleDbDataAdapter dadaptero1 = new OleDbDataAdapter(sqlSource, ConStr);
                        if (TblName == "")
                        {
                            RecordCount = dadaptero1.Fill(dt);
                        }
                        else
                        {
                            RecordCount = dadaptero1.Fill(dt);
                        }
                        break;
                    case ("SQL"):
                        // Only the SQL branch reads through the shared clsConstants.Sqlcon and
                        // ignores ConStr, so that connection must have been created earlier. It is
                        // opened only when Closed; any other non-open state fails the next test,
                        // leaves dt unfilled and returns 0. Because the connection is open before
                        // Fill, Fill leaves it open after this method returns.
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.Sqlcon.Open();
                        }
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Open)
                        {
                            SqlDataAdapter sqldadapter = new SqlDataAdapter(sqlSource, clsConstants.Sqlcon);
                            if (TblName == "")
                            {
                                RecordCount = sqldadapter.Fill(dt);
                            }
                            else
                            {
                                RecordCount = sqldadapter.Fill(dt);
                            }
                        }
                        break;


                }
                
            }
            catch (Exception)
            {
                throw;
            }
            // Returns the number of rows Fill added or refreshed in this call only. Calling again
            // on the same table appends, so the table can hold more rows than this count.
            return RecordCount;
        }


        /// <summary>
        /// Selects every column and row of TblName into a new table of the same name through
        /// GetDataTable and discards the row count. TblName goes into the SQL text exactly as
        /// given, so it must be a name the source accepts as written.
        /// </summary>
        public static DataTable GetDataFromTable(string ConnType, string TblName,string constr)
        {
            DataTable dt = new DataTable();
            dt.TableName = TblName;
            try
            {
                string StrSql;
                StrSql = "SELECT * FROM " + TblName;
                GetDataTable(ConnType, dt, StrSql, constr, TblName);
                return dt;
            }
            catch (Exception)
            {
                throw;
            }
          
        }
        #endregion

        #region DataSet
        //Fills the given dataset with the data from source
        public static object GetDataSet(string ConnType, DataSet ds, string sqlSource, string ConStr, string TblName)
        {
            // Same dispatch as GetDataTable but into a DataSet. An empty TblName lets the adapter
            // use its default table name, Table. Otherwise rows go into the named table, which the
            // first fill creates and later fills append to. The MYSQL and ODBC adapters open and
            // close their own connections from ConStr.
            double RecordCount = 0;
            try
            {
                switch (ConnType)
                {
                    case ("MYSQL"):
                        MySqlDataAdapter dadapter = new MySqlDataAdapter(sqlSource, ConStr);
                        if (TblName == "")
                            RecordCount = dadapter.Fill(ds);
                        else
                            RecordCount = dadapter.Fill(ds, TblName);
                        break;
                    case ("ODBC"):
                        OdbcDataAdapter dadaptero = new OdbcDataAdapter(sqlSource, ConStr);
                        if (TblName == "")
                            RecordCount = dadaptero.Fill(ds);
                        else
                            RecordCount = dadaptero.Fill(ds, TblName);
                        break;
                    case ("OLEDB"):
                        // This branch opens the shared clsConstants.OLEDBcon from ConStr,
                        // replacing whatever it held, so that the command can run with
                        // CommandTimeout 0, which means no time limit. Fill finds the connection
                        // already open and leaves it open, so callers close it with
                        // CloseConnection("OLEDB").
                        OpenConnection("OLEDB", ConStr);
                        OleDbCommand dadapteroCmd = new OleDbCommand(sqlSource, clsConstants.OLEDBcon);
                        dadapteroCmd.CommandTimeout = 0;
                        OleDbDataAdapter dadaptero1 = new OleDbDataAdapter(dadapteroCmd);

                        if (TblName == "")
                            RecordCount = dadaptero1.Fill(ds);
                        else
                            RecordCount = dadaptero1.Fill(ds, TblName);
                        break;
                    case ("SQL"):
                        // As in GetDataTable, the SQL branch uses the shared connection, ignores
                        // ConStr and skips the fill when the connection cannot be brought to Open.
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.Sqlcon.Open();
                        }
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Open)
                        {
                            SqlDataAdapter sqldadapter = new SqlDataAdapter(sqlSource, clsConstants.Sqlcon);
                            if (TblName == "")
                                RecordCount = sqldadapter.Fill(ds);
                            else
                                RecordCount = sqldadapter.Fill(ds, TblName);
                        }
                        break;


                }

            }
            catch (Exception)
            {
                throw;
            }
            return RecordCount;
        }

        /// <summary>
        /// Caps the fill at Rows records from record 0 when a table name is given. With an empty
        /// TblName the whole result loads and Rows is ignored. Unlike the other overloads, this one
        /// swallows every exception, so a failure returns the count reached so far, normally 0, as
        /// a boxed double.
        /// </summary>
        public static object GetDataSet(string ConnType, DataSet ds, string sqlSource, string ConStr,int Rows, string TblName)
        {
            double RecordCount = 0;
            try
            {
                switch (ConnType)
                {
                    case ("MYSQL"):
                        MySqlDataAdapter dadapter = new MySqlDataAdapter(sqlSource, ConStr);
                        if (TblName == "")
                            RecordCount = dadapter.Fill(ds);
                        else
                            RecordCount = dadapter.Fill(ds, 0, Rows, TblName);
                        break;
                    case ("ODBC"):
                        OdbcDataAdapter dadaptero = new OdbcDataAdapter(sqlSource, ConStr);
                        if (TblName == "")
                            RecordCount = dadaptero.Fill(ds);
                        else
                            RecordCount = dadaptero.Fill(ds, 0, Rows, TblName);
                        break;
                    case ("OLEDB"):
                        // As in the five-argument overload, the OLEDB branch opens the shared OLE
                        // DB connection from ConStr and fills through it, leaving it open for the
                        // caller to close.
                        OpenConnection("OLEDB", ConStr);
                        OleDbCommand dadapteroCmd = new OleDbCommand(sqlSource, clsConstants.OLEDBcon);
                        dadapteroCmd.Connection = clsConstants.OLEDBcon;
                        dadapteroCmd.CommandTimeout = 0;
                        OleDbDataAdapter dadaptero1 = new OleDbDataAdapter(sqlSource, clsConstants.OLEDBcon);
     
                        if (TblName == "")
                            RecordCount = dadaptero1.Fill(ds);
                        else
                            RecordCount = dadaptero1.Fill(ds,0, Rows, TblName);
                        break;
                    case ("SQL"):
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.Sqlcon.Open();
                        }
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Open)
                        {
                            SqlDataAdapter sqldadapter = new SqlDataAdapter(sqlSource, clsConstants.Sqlcon);
                            if (TblName == "")
                                RecordCount = sqldadapter.Fill(ds);
                            else
                                RecordCount = sqldadapter.Fill(ds,0, Rows, TblName);
                        }
                        break;
                }

            }
            catch (Exception )
            {
               
            }
            return RecordCount;
        }
        #endregion

        //Updates the Source with the new Schema and Data 
        public static int dbUpdate(string ConnType, DataSet ds, string sqlSource, string ConStr, string TblName)
        {
            // Writes changes held in ds back to the source. Each branch builds an adapter whose
            // select text is sqlSource, plus a command builder that derives INSERT, UPDATE and
            // DELETE from that select, so sqlSource must read one table and include its key or a
            // unique column. Update sends only rows whose state is Added, Modified or Deleted and
            // returns the number of rows affected. An empty TblName updates the table named Table.
            int RecordCount = 0;
            try
            {
                
                switch (ConnType)
                {
                    case ("MYSQL"):
                        MySqlDataAdapter dadapter = new MySqlDataAdapter(sqlSource, ConStr);
                        // The builder variable is not read again. Creating it attaches it to the
                        // adapter, and that attachment is what gives Update its generated
                        // commands.
                        MySqlCommandBuilder sqbuilder = new MySqlCommandBuilder(dadapter);
                        if (TblName == "")
                            RecordCount = dadapter.Update(ds);
                        else
                            RecordCount = dadapter.Update(ds, TblName);
                        break;
                    case ("ODBC"):
                        OdbcDataAdapter dadaptero = new OdbcDataAdapter(sqlSource, ConStr);
                        OdbcCommandBuilder sqboluilder = new OdbcCommandBuilder(dadaptero);
                        if (TblName == "")
                            RecordCount = dadaptero.Update(ds);
                        else
                            RecordCount = dadaptero.Update(ds, TblName);
                        break;
                    case ("OLEDB"):
                        OleDbDataAdapter dadaptero1 = new OleDbDataAdapter(sqlSource, ConStr);
                        OleDbCommandBuilder sqboluilder1 = new OleDbCommandBuilder(dadaptero1);
                        if (TblName == "")
                            RecordCount = dadaptero1.Update(ds);
                        else
                            RecordCount = dadaptero1.Update(ds, TblName);
                        break;
                    case ("SQL"):
                        // Unlike the SQL branches of the fill methods, this one connects through
                        // ConStr and not through the shared clsConstants.Sqlcon.
                        SqlDataAdapter adapter = new SqlDataAdapter(sqlSource, ConStr);
                        SqlCommandBuilder sqbuilder1 = new SqlCommandBuilder(adapter);
                        if (TblName == "")
                            RecordCount = adapter.Update(ds);
                        else
                            RecordCount = adapter.Update(ds, TblName);
                        break;


                }
                return RecordCount;
            }
            catch (Exception)
            {
                throw;
            }


        }

        //Executes a Command to the specified DataSource
        public static object ExecuteCommand(string ConnType, string sqlSource, string ConStr)
        {
            // Runs sqlSource as a non-query and returns the affected row count boxed as int, or
            // null when ConnType matches no branch. Each branch rebuilds the shared connection
            // from ConStr, opens it if it is Closed, removes the time limit and executes. The
            // connection is left open afterwards, and a later OpenConnection or ConnectionType
            // call replaces it.
            object RecordCount = null;
            try
            {
                switch (ConnType)
                {
                    case ("MYSQL"):
                        // After the rebuild the Closed test normally sees a new, closed
                        // connection. The explicit throw below covers any case where the
                        // connection is still not Open after that step.
                        ConnectionType(ConnType, ConStr);
                        if (clsConstants.MySqlcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.MySqlcon.Open();
                        }
                        if (clsConstants.MySqlcon.State == System.Data.ConnectionState.Open)
                        {
                            MySqlCommand dadapter = new MySqlCommand(sqlSource, clsConstants.MySqlcon);
                            dadapter.CommandTimeout = 0;
                            RecordCount = dadapter.ExecuteNonQuery();
                        }
                        else
                        {
                            throw new Exception("Command Can't Be Executed");
                        }
                        break;
                    case ("ODBC"):
                        ConnectionType(ConnType, ConStr);
                        if (clsConstants.ODBCcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.ODBCcon.Open();
                        }
                        if (clsConstants.ODBCcon.State == System.Data.ConnectionState.Open)
                        {
                            OdbcCommand dadaptero = new OdbcCommand(sqlSource, clsConstants.ODBCcon);
                            dadaptero.CommandTimeout = 0;
                            RecordCount = dadaptero.ExecuteNonQuery();
                        }
                        else
                        {
                            throw new Exception("Command Can't Be Executed");
                        }
                        break;
                    case ("OLEDB"):
                        ConnectionType(ConnType, ConStr);
                        if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.OLEDBcon.Open();
                        }
                        if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                        {
                            OleDbCommand dadaptero1 = new OleDbCommand(sqlSource, clsConstants.OLEDBcon);
                            dadaptero1.CommandTimeout = 0;
                            RecordCount = dadaptero1.ExecuteNonQuery();
                        }
                        else
                        {
                            throw new Exception("Command Can't Be Executed");
                        }
                        break;
                    case ("SQL"):
                        ConnectionType(ConnType, ConStr);
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.Sqlcon.Open();
                        }
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Open)
                        {
                            SqlCommand adapter = new SqlCommand(sqlSource, clsConstants.Sqlcon);
                            adapter.CommandTimeout = 0;
                            RecordCount = adapter.ExecuteNonQuery();
                        }
                        else
                        {
                            throw new Exception("Command Can't Be Executed");
                        }
                        break;


                }

            }
            catch (Exception)
            {
              
                throw;
            }
            return RecordCount;
        }

        public static object ExecuteCmdScalar(string ConnType, string sqlSource, string ConStr)
        {
            // Uses the same connection handling as ExecuteCommand but returns the first column of
            // the first row, or null when the result has no rows. A database NULL comes back as
            // DBNull.Value. A caller that unboxes the result, as Check_Db does with int, needs the
            // query to yield a non-null value of exactly that type.
            object RecordCount = null;
            try
            {
                switch (ConnType)
                {
                    case ("MYSQL"):
                        ConnectionType(ConnType, ConStr);
                        if (clsConstants.MySqlcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.MySqlcon.Open();
                        }
                        if (clsConstants.MySqlcon.State == System.Data.ConnectionState.Open)
                        {
                            MySqlCommand dadapter = new MySqlCommand(sqlSource, clsConstants.MySqlcon);
                            dadapter.CommandTimeout = 0;
                            RecordCount = dadapter.ExecuteScalar();
                        }
                        else
                        {
                            throw new Exception("Command Can't Be Executed");
                        }
                        break;
                    case ("ODBC"):
                        ConnectionType(ConnType, ConStr);
                        if (clsConstants.ODBCcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.ODBCcon.Open();
                        }
                        if (clsConstants.ODBCcon.State == System.Data.ConnectionState.Open)
                        {
                            OdbcCommand dadaptero = new OdbcCommand(sqlSource, clsConstants.ODBCcon);
                            dadaptero.CommandTimeout = 0;
                            RecordCount = dadaptero.ExecuteScalar();
                        }
                        else
                        {
                            throw new Exception("Command Can't Be Executed");
                        }
                        break;
                    case ("OLEDB"):
                        ConnectionType(ConnType, ConStr);
                        if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.OLEDBcon.Open();
                        }
                        if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                        {
                            OleDbCommand dadaptero1 = new OleDbCommand(sqlSource, clsConstants.OLEDBcon);
                            dadaptero1.CommandTimeout = 0;
                            RecordCount = dadaptero1.ExecuteScalar();
                        }
                        else
                        {
                            throw new Exception("Command Can't Be Executed");
                        }
                        break;
                    case ("SQL"):
                        ConnectionType(ConnType, ConStr);
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.Sqlcon.Open();
                        }
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Open)
                        {
                            SqlCommand adapter = new SqlCommand(sqlSource, clsConstants.Sqlcon);
                            adapter.CommandTimeout = 0;
                            RecordCount = adapter.ExecuteScalar();
                        }
                        else
                        {
                            throw new Exception("Command Can't Be Executed");
                        }
                        break;


                }

            }
            catch (Exception)
            {

                throw;
            }
            return RecordCount;
        }

        //Used to Check the Connectivity of the Given Server
        public static bool TestServer(int  ServerID,int ConnType,string ConStr, bool UseWebService,string SAPWebService)
        {
          
            bool Value=false;
            try
            {
                // The codes here are the numeric server types stored in DataServer rows: 0, 2, 5,
                // 8 and 9 are tried over OLE DB, 1 over ODBC, 4, 6 and 7 over MySQL, and 20 over
                // SQL Server. Type 3 and any unlisted value return false without trying. ServerID,
                // UseWebService and SAPWebService are not read.
                switch (ConnType)
                {
                   
                    case (0):
                    case (2):
                    case (5):
                    case (8):
                    case (9):
                        // OpenConnection throws when the server cannot be reached or the string is
                        // invalid. The catch below swallows that and the method returns false, so
                        // false stands for a refused connection, a bad string and an unsupported
                        // type alike.
                        OpenConnection("OLEDB", ConStr);
                        if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                        {
                            // The test connection is closed straight away, so a successful check
                            // leaves the shared connection of that type closed.
                            CloseConnection("OLEDB");
                            Value= true;
                        }
                        else
                        {
                            Value= false;
                        }
                        break;
                    case (1):
                        OpenConnection("ODBC", ConStr);
                        if (clsConstants.ODBCcon.State == System.Data.ConnectionState.Open)
                        {
                            CloseConnection("ODBC");
                            Value = true;
                        }
                        else
                        {
                            Value = false;
                        }
                        break;
                    case (3):
                        break;
                    case (4):
                    case (6):
                    case (7):
                        OpenConnection("MYSQL", ConStr);
                        if (clsConstants.MySqlcon.State == System.Data.ConnectionState.Open)
                        {
                            CloseConnection("MYSQL");
                            Value = true;
                        }
                        else
                        {
                            Value = false;
                        }
                        break;
                    case (20):
                        OpenConnection("SQL", ConStr);
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Open)
                        {
                            CloseConnection("SQL");
                            Value = true;
                        }
                        else
                        {
                            Value = false;
                        }
                        break;
                }
            }
            catch (Exception)
            {

            }
            return Value;
        }

        //Get All Fields in a Query
        public static DataTable GetQueryFieldColumns(int QueryId,string ConStr)
        {
            // Works out the columns a stored query would return without fetching rows. It reads
            // the query, its parameters and its server from the metadata store, puts parameter
            // values into the text, wraps it in a select whose filter is 1=2, and fills TestData
            // so that only the schema arrives. Cursor procedures on an Oracle connection are
            // instead executed, and the columns of their result are taken. The columns of TestData
            // are then copied into a two-column description table.
            DataSet ds = new DataSet();
            string strQuery = "";
            DataTable dtCols;
            // The result table has the columns ColumnName and DataType, both created with the
            // default string type. Each row describes one column of the stored query's result.
            dtCols = new DataTable("Fields");
            dtCols.Columns.Add("ColumnName");
            dtCols.Columns.Add("DataType");

            try
            {
                //Openning the Database to Query Query
                OpenConnection("OLEDB", ConStr);

                //Checking Wether Query Exits or Not
                strQuery = "select * from QueryMaster where QueryID = " + QueryId;
                // When QueryId has no QueryMaster row, the block below is skipped and TestData is
                // never created, so reading its columns at the end raises NullReferenceException,
                // which is rethrown.
                GetDataSet("OLEDB", ds, strQuery, ConStr, "QueryMaster");

                if (ds.Tables["QueryMaster"].Rows.Count != 0)
                {
                    //Query Exits
                    strQuery = "select PM.ParameterID,PM.ParamName, PM.ParamType, PQM.QueryID, PQM.ParamValue, PM.ParaCaption FROM  ParameterMaster AS PM INNER JOIN Para_Query_Master AS PQM  ON PM.ParameterID = PQM.ParameterID WHERE PQM.QueryID = " + QueryId;
                    // Each parameter row carries a ParamName, whose {ParamName} placeholder
                    // appears in the stored text, and the ParamValue that replaces it.
                    GetDataSet("OLEDB", ds, strQuery, ConStr, "ParaQueryMaster");

                    //Selecting the Server to Which the Querry id to be Executed
                    if (ds.Tables.Contains("DataServer")) { ds.Tables["DataServer"].Clear(); }
                    // The server is taken from the first QueryMaster row. If the DataServer lookup
                    // finds no row, the Rows[0] reads below throw.
                    strQuery = "select * from DataServer where serverid = " + ds.Tables["QueryMaster"].Rows[0]["ServerId"];
                    GetDataSet("OLEDB", ds, strQuery, ConStr, "DataServer");

                    // Types 0 and 8 are opened over OLE DB and every other type over ODBC, using
                    // the server's stored ServerConnStr. Of these, only type 0 and type 1 go on to
                    // fill TestData below.
                    if (((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 0) || ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 8))
                    {
                        //Server is OLEDB,SAPB1plus
                        //Openning Database connection
                        OpenConnection("OLEDB", ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString());
                    }
                    else
                    {
                        //Server is ODBC
                        //Openning the connections
                        OpenConnection("ODBC", ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString());
                    }



                    if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 0)
                    {
                        //Server is OLEDB
                        if (clsConstants.OLEDBcon.State != System.Data.ConnectionState.Open)
                        {
                            // A failed open only shows a message box. Execution continues,
                            // TestData stays unfilled and the final loop throws.
                            MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);

                        }
                        else
                        {
                            if (!(bool)ds.Tables["QueryMaster"].Rows[0]["IsOraClient"])
                            {
                                strQuery = ds.Tables["QueryMaster"].Rows[0]["qi_Query"].ToString().Trim();

                                // Replacing Parameters in Query String
                                if (ds.Tables["ParaQueryMaster"].Rows.Count != 0)
                                {
                                    foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                    {
                                        // Every occurrence of {ParamName} in the stored text is
                                        // replaced by the trimmed ParamValue, verbatim and without
                                        // quoting. For example, select * from t where id = {Id}
                                        // with Id = 7 becomes select * from t where id = 7.
                                        strQuery = strQuery.Replace("{" + dr["ParamName"].ToString().Trim() + "}", dr["ParamValue"].ToString().Trim());
                                    }
                                }

                                //Atlering the Query
                                strQuery = "select * from (" + strQuery + ") fld1 where 1=2";

                                // Fill opens the connection
                                if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 0)
                                {
                                    // creating command object
                                    OleDbCommand objCommand = new OleDbCommand(strQuery, clsConstants.OLEDBcon);
                                    // The text has been wrapped as a derived table named fld1 with
                                    // the false filter 1=2, so the server returns the column set
                                    // and no rows. For example, select a, b from t becomes select
                                    // * from (select a, b from t) fld1 where 1=2. A timeout of 0
                                    // removes the time limit.
                                    objCommand.CommandTimeout = 0;

                                    /* creating data adapter Object */
                                    OleDbDataAdapter da = new OleDbDataAdapter(objCommand);

                                    //Remove the TestData Tbl From dataset 
                                    if (ds.Tables.Contains("TestData")) { ds.Tables["TestData"].Clear(); }

                                    //filling dataset
                                    da.Fill(ds, 0, 0, "TestData");
                                    // The fill created TestData with the query's columns and no
                                    // rows. The shared OLE DB connection is closed once the schema
                                    // has been read.
                                    CloseConnection("OLEDB");
                                }


                            }
                            else //When the IsORAClient Checkbox is Checked means Query is a Cursor
                            {
                                // Oracle path: OraConStr turns the OLE DB connection string into
                                // an Oracle one, keeping only Data Source, User ID and Password.
                                // The new connection is stored in clsConstants.ORACLEcon and this
                                // method does not close it.
                                clsConstants.ORACLEcon = new OracleConnection(OraConStr(clsConstants.OLEDBcon.ConnectionString));
                                clsConstants.ORACLEcon.Open();

                                strQuery = ds.Tables["QueryMaster"].Rows[0]["qi_Query"].ToString().Trim();

                                string[] cmdStr = strQuery.Split(' ');
                                // The procedure name is the first space-separated word of the
                                // stored text, with its first five characters dropped
                                // unconditionally; ORCL_PKG.PROC p1 gives PKG.PROC. A first word
                                // shorter than five characters makes Substring throw.
                                cmdStr[0] = cmdStr[0].Substring(5);
                                strQuery = cmdStr[0].ToString();

                                // creating command object
                                OracleCommand objCommand = new OracleCommand(strQuery, clsConstants.ORACLEcon);
                                // StoredProcedure makes the provider call CommandText by name with
                                // the parameters added to the command below.
                                objCommand.CommandType = CommandType.StoredProcedure;

                                //Supplies the Varchar Parameters and reads the schema of the cursor
                                if (ds.Tables["ParaQueryMaster"].Rows.Count != 0)
                                {
                                    foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                    {
                                        // Only rows with ParamType 1 are handled, and the cursor
                                        // lookup and the fill run inside the loop, once for each
                                        // such row. With no type 1 row the procedure never runs
                                        // and TestData is not created.
                                        if ((int)dr["ParamType"] == 1)
                                        {
                                            //Varchar
                                            OracleParameter prmInParam = new OracleParameter();
                                            prmInParam.ParameterName = "ParamName";
                                            prmInParam.Value = dr["ParamValue"];
                                            objCommand.Parameters.Add(prmInParam);

                                            //Finds the REF CURSOR output argument of the stored procedure through sys.all_objects and sys.all_arguments
                                            string StoredProcname = objCommand.CommandText;

                                            string[] SplitString = null;
                                            // CommandText is split on dots and tabs. Two parts are
                                            // read as container and argument object, as in
                                            // PKG.GETDATA; three parts as owner, container and
                                            // object. A name without a dot gives one part, so the
                                            // else branch reads index 1 and throws. all_objects is
                                            // searched for the container and all_arguments for the
                                            // object under the container's ids.
                                            SplitString = StoredProcname.Split('.', '\t');

                                            string SqlStrORCL, SProcname, Ownername, ArgObjectName;

                                            if (SplitString.Length == 2)
                                            {
                                                SProcname = SplitString[0].ToString();
                                                ArgObjectName = SplitString[1].ToString();

                                                SqlStrORCL = "select * from sys.all_objects where object_name = '" + SProcname.ToUpper() + "'";
                                            }
                                            else
                                            {
                                                Ownername = SplitString[0].ToString();
                                                SProcname = SplitString[1].ToString();
                                                ArgObjectName = SplitString[2].ToString();
                                                SqlStrORCL = "select * from sys.all_objects where object_name = '" + SProcname.ToUpper() + "' and owner = '" + Ownername.ToUpper() + "'";
                                            }

                                            //Created New Dataset
                                            DataSet ds1 = new DataSet();

                                            OracleCommand cmdOraCr = new OracleCommand(SqlStrORCL, clsConstants.ORACLEcon);
                                            OracleDataAdapter OraAdp1 = new OracleDataAdapter(cmdOraCr);

                                            //Remove the ORCL Tbl From dataset 
                                            if (ds1.Tables.Contains("ORCL")) { ds1.Tables["ORCL"].Clear(); }

                                            // Fill creates ORCL with one row for each catalogue
                                            // object named like the container; a package can
                                            // appear once as its specification and once as its
                                            // body, each with its own OBJECT_ID.
                                            OraAdp1.Fill(ds1, "ORCL");
                                            DataRow dr1 = null;

                                            string objectid = "";

                                            foreach (DataRow drR in ds1.Tables["ORCL"].Rows)
                                            {
                                                dr1 = drR;
                                                objectid = objectid + "," + dr1["OBJECT_ID"].ToString();
                                            }
                                            // Object ids are joined with a leading comma that
                                            // Substring(1) removes; ids 101 and 102 build
                                            // ,101,102, which becomes 101,102. With no matching
                                            // object the string is empty and Substring(1) throws
                                            // ArgumentOutOfRangeException.
                                            SqlStrORCL = "Select * From sys.all_arguments Where sys.all_arguments.OBJECT_ID In (" + objectid.Substring(1) + ") and object_name = '" + ArgObjectName.ToUpper() + "'";

                                            ds1 = new DataSet();
                                            cmdOraCr = new OracleCommand(SqlStrORCL, clsConstants.ORACLEcon);
                                            OraAdp1 = new OracleDataAdapter(cmdOraCr);
                                            if (ds1.Tables.Contains("test")) { ds1.Tables["test"].Clear(); }
                                            OraAdp1.Fill(ds1, "test");

                                            dr1 = null;
                                            string PutCursorName = null;

                                            foreach (DataRow drR in ds1.Tables["test"].Rows)
                                            {
                                                dr1 = drR;

                                                // The first argument whose DATA_TYPE is REF CURSOR
                                                // and whose IN_OUT is OUT or IN/OUT is taken as the
                                                // result cursor. If none matches, PutCursorName
                                                // stays null and ToLower below throws.
                                                if (dr1["DATA_TYPE"].ToString() == "REF CURSOR" && (dr1["IN_OUT"].ToString() == "IN/OUT" || dr1["IN_OUT"].ToString() == "OUT"))
                                                {
                                                    PutCursorName = dr1["ARGUMENT_NAME"].ToString();
                                                    break;
                                                }
                                            }

                                            // The cursor is bound as an output parameter under the
                                            // lower-cased argument name. Fill then reads the rows
                                            // the procedure returns on that cursor into TestData,
                                            // which creates its columns.
                                            objCommand.Parameters.Add(new OracleParameter(PutCursorName.ToLower(), OracleType.Cursor)).Direction = ParameterDirection.Output;
                                            OracleDataAdapter dataAdapter = new OracleDataAdapter(objCommand);

                                            dataAdapter.Fill(ds, "TestData");
                                        }
                                    }
                                    //foreach
                                }
                            }
                        }

                    }
                    else
                    {
                        if (clsConstants.ODBCcon.State != System.Data.ConnectionState.Open)
                        {
                            MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);

                        }
                        else
                        {
                            strQuery = ds.Tables["QueryMaster"].Rows[0]["qi_Query"].ToString().Trim();

                            // Replacing Parameters in Query String
                            if (ds.Tables["ParaQueryMaster"].Rows.Count != 0)
                            {
                                foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                {
                                    strQuery = strQuery.Replace("{" + dr["ParamName"].ToString().Trim() + "}", dr["ParamValue"].ToString().Trim());
                                }
                            }

                            //Atlering the Query
                            strQuery = "select * from (" + strQuery + ") fld1 where 1=2";
                            // Only server type 1 reads the schema here, using the same 1=2 wrapper
                            // and a fill of TestData that returns columns only. The ODBC
                            // connection is closed afterwards.
                            if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 1)
                            {

                                /* creating command object */
                                OdbcCommand objCommand = new OdbcCommand(strQuery, clsConstants.ODBCcon);
                                objCommand.CommandTimeout = 0;

                                /* creating data adapter Object */
                                OdbcDataAdapter da = new OdbcDataAdapter(objCommand);

                                //Remove the TestData Tbl From dataset 
                                if (ds.Tables.Contains("TestData")) { ds.Tables["TestData"].Clear(); }

                                //filling dataset
                                da.Fill(ds, 0, 0, "TestData");
                                CloseConnection("ODBC");
                            }

                        }
                    }


                }

                // Every column of TestData becomes one row of dtCols. A query returning Id as int
                // and Name as string gives two rows, Id with its Int32 type and Name with its
                // String type.
                foreach (DataColumn dc in ds.Tables["TestData"].Columns)
                {
                    DataRow dr = dtCols.NewRow();
                    dr[0] = dc.ColumnName;
                    dr[1] = dc.DataType;
                    dtCols.Rows.Add(dr);
                }

                return dtCols;
            }
            catch (Exception)
            {
              
                throw;
            }
        }

        public static string OraConStr(string strCon)
        {
            try
            {
                string _ret;
                string[] SplitStr;
                SplitStr = null;
                string _pass, _user, _db;
                _pass = ""; _user = ""; _db = "";

                // Splits on semicolons and keeps the text after the first = of any segment
                // containing Password, User ID or Data Source. A later match overwrites an earlier
                // one, and missing keys stay empty. A value holding an = is cut there, so
                // Password=a=b gives a.
                SplitStr = strCon.Split(';');
                for (int i = 0; i <= SplitStr.Length - 1; i++)
                {
                    if (SplitStr[i].Contains("Password"))
                    {
                        _pass = SplitStr[i].Split('=')[1];
                    }
                    if (SplitStr[i].Contains("User ID"))
                    {
                        _user = SplitStr[i].Split('=')[1];
                    }
                    if (SplitStr[i].Contains("Data Source"))
                    {
                        _db = SplitStr[i].Split('=')[1];
                    }
                }

                // For Provider=X;Data Source=ORA1;User ID=u1;Password=pw the result is
                // Server=ORA1;Uid=u1;Pwd=pw. Every other setting of the input is dropped.
                _ret = "Server=" + _db + ";Uid=" + _user + ";Pwd=" + _pass;

                return _ret;
            }
            catch (Exception)
            {

                throw;
            }

        }

        /// <summary>
        /// Loads every RptMain row into a new table named RptMain. GetDataTable's OLEDB branch
        /// fills through an adapter built from ConStr, and the shared OLE DB connection opened here
        /// is closed afterwards.
        /// </summary>
        public static DataTable GetRptMain(string ConStr)
        {
            DataTable dtRpt;

            dtRpt = new DataTable("RptMain");

            try
            {
                OpenConnection("OLEDB", ConStr);

                string StrSql = "select * from RptMain";
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");
                CloseConnection("OLEDB");

                return dtRpt;
            }
            catch (Exception exc)
            {
                throw exc;
            }
        }

        /// <summary>
        /// Restricted to one domain. DomainId is an int, so its text in the query is a plain
        /// number, for example domainid = 3.
        /// </summary>
        public static DataTable GetRptMain(int DomainId, string ConStr)
        {
            DataTable dtRpt;

            dtRpt = new DataTable("RptMain");

            try
            {
                OpenConnection("OLEDB", ConStr);

                string StrSql = "select * from RptMain where domainid = " + DomainId;
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");
                CloseConnection("OLEDB");

                return dtRpt;
            }
            catch (Exception exc)
            {
                throw exc;
            }
        }

        /// <summary>
        /// Rows of one domain owned by one user. Both ids are ints, so for DomainId 3 and UserId 12
        /// the filter reads domainid = 3 and owneruser = 12.
        /// </summary>
        public static DataTable GetRptMain(int UserId, int DomainId, string ConStr)
        {
            DataTable dtRpt;

            dtRpt = new DataTable("RptMain");

            try
            {
                OpenConnection("OLEDB", ConStr);

                string StrSql = "select * from RptMain where domainid = " + DomainId + " and owneruser = " + UserId;
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");
                CloseConnection("OLEDB");

                return dtRpt;
            }
            catch (Exception exc)
            {
                throw exc;
            }
        }
        
        public static DataTable GetRptMain(bool IsPublic, int DomainId, string ConStr, bool IsRSS)
        {
            DataTable dtRpt;

            dtRpt = new DataTable("RptMain");

            try
            {
                OpenConnection("OLEDB", ConStr);

                string StrSql = "";

                // IsPublic chooses public (1) or private (0) rows of the domain. For DomainId 3,
                // IsPublic true and IsRSS false, the text becomes select * from RptMain where
                // domainid = 3 and IsPublic = 1 and RptType <> 6.
                if (IsPublic)
                {
                    StrSql = "select * from RptMain where domainid = " + DomainId + " and IsPublic = 1";
                }
                else
                {
                    StrSql = "select * from RptMain where domainid = " + DomainId + " and IsPublic = 0";
                }

                // Unless IsRSS is true, reports of RptType 6 are left out by appending a further
                // condition to whichever text was chosen above.
                if (IsRSS == false)
                {
                    StrSql = StrSql + " and RptType <> 6";
                }
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");
                CloseConnection("OLEDB");

                return dtRpt;
            }
            catch (Exception exc)
            {
                throw exc;
            }
        }

        /// <summary>
        /// Builds the list of reports a user may see by filling the same table three times, each
        /// fill appending rows. It adds every public report, then the user's own private reports,
        /// then private reports owned by others that UserReportRights grants to the user.
        /// </summary>
        public static DataTable GetUserRptMain(string UserId, string ConStr)
        {
            DataTable dtRpt;
            dtRpt = new DataTable("RptMain");
            try
            {
                OpenConnection("OLEDB", ConStr);

                // UserId is wrapped in single quotes with each embedded quote doubled, so ab'c
                // becomes 'ab''c' and is compared as a text literal. A null UserId becomes ''.
                string safeUserId = "'" + (UserId ?? "").Replace("'", "''") + "'";

                // This query reads public reports from every domain, since it has no domain
                // filter.
                string StrSql = "select * from RptMain where IsPublic = 1";
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");

                StrSql = "select * from RptMain where owneruser = " + safeUserId + " and IsPublic = 0";
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");

                // The OwnerUSer <> condition keeps out the user's own private reports, which the
                // previous query has already added.
                StrSql = "select * from RptMain where rptid in (select rptid from UserReportRights where userid = " + safeUserId + ") and IsPublic = 0 and OwnerUSer <> " + safeUserId;
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");

                CloseConnection("OLEDB");

                return dtRpt;
            }
            catch (Exception exc)
            {
                throw exc;
            }
        }
        
        /// <summary>
        /// Appends two result sets to one table: public reports of the domain, then private reports
        /// for which the user holds rights whose text contains VRP. Each set is ordered by RptID
        /// within its own query, and the combined table is not sorted again.
        /// </summary>
        public static DataTable GetUserRptMain(string UserId, int DomainId, string ConStr)
        {
            DataTable dtRpt;
            dtRpt = new DataTable("RptMain");
            try
            {
                OpenConnection("OLEDB", ConStr);

                string safeUserId = "'" + (UserId ?? "").Replace("'", "''") + "'";

                string StrSql;
                StrSql = "select * from RptMain where  IsPublic = 1 and DomainID = " + DomainId + " order by RptID";
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");

                // Rights like ('%VRP%') matches VRP anywhere in the stored rights text. The domain
                // filter applies inside the rights subquery, to UserReportRights.
                StrSql = "select * from RptMain where IsPublic = 0 and rptid in (select rptid from UserReportRights where userid = " + safeUserId + " and Rights like ('%VRP%') and DomainID = " + DomainId + ") order by RptID";
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");

                CloseConnection("OLEDB");

                return dtRpt;
            }
            catch (Exception exc)
            {
                throw exc;
            }
        }

        public static DataTable GetUserRptMain(string UserId, int DomainId, string ConStr, string Rpts)
        {
            DataTable dtRpt;
            dtRpt = new DataTable("RptMain");
            try
            {
                OpenConnection("OLEDB", ConStr);

                string safeUserId = "'" + (UserId ?? "").Replace("'", "''") + "'";

                string StrSql;
                // Rpts must be a comma-separated list of integers. NumericList prints each one
                // again as a number, so ' 1, 4 ,6' becomes 1,4,6. Anything non-numeric throws
                // FormatException before either report query runs; the shared connection is
                // already open by then.
                string rptTypes = NumericList(Rpts);
                StrSql = "select * from RptMain where RptType in (" + rptTypes + ") AND IsPublic = 1 and DomainID = " + DomainId + " order by RptID";
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");


                StrSql = "select * from RptMain where RptType in (" + rptTypes + ") AND IsPublic = 0 and rptid in (select rptid from UserReportRights where userid = " + safeUserId + " and Rights like ('%VRP%') and DomainID = " + DomainId + ") order by RptID";
                GetDataTable("OLEDB", dtRpt, StrSql, ConStr, "RptMain");
                CloseConnection("OLEDB");
                return dtRpt;
            }
            catch (Exception exc)
            {
                throw exc;
            }
        }

        //Rebuilds a comma separated list of numbers
        private static string NumericList(string values)
        {
            // A null input becomes an empty string whose single empty part makes int.Parse throw.
            // Empty items, as in 1,,2, also throw, and numbers outside the int range throw
            // OverflowException.
            string[] parts = (values ?? "").Split(',');
            for (int i = 0; i < parts.Length; i++)
            {
                // Parsing and printing again also normalises forms like 007 to 7 and +5 to 5, so
                // only digits, a possible minus sign and commas reach the SQL text.
                parts[i] = int.Parse(parts[i].Trim()).ToString();
            }
            return string.Join(",", parts);
        }

        //Doubles the quotes of a value placed inside a quoted SQL literal
        private static string SqlText(string value)
        {
            // Null gives an empty string. For it's the result is it''s, which a quoted SQL literal
            // reads back as it's.
            return (value ?? "").Replace("'", "''");
        }

        //Gets the data of every level of a report
        public static DataSet GetReport_Data(string RptID, string ConStr, string Params, bool UseWebService, int minRecords, int maxRecords, string SAPWSPath, string ProxyWSPath, int WSTO)
        {
            // Collects one table per report level into dsData. It reads the report's RptMain row;
            // unless DRATANIXCubeModelName is set, each RptLevel row leads to its QueryMaster row
            // and then the DataServer row of that query. The query runs on that server according
            // to its connection type, and its rows go into a table named after the level's
            // RptLevelId. Working rows are kept in ds; only dsData is returned.
            DataSet dsData = new DataSet();
            DataSet ds = new DataSet();
            OleDbConnection objCon = new OleDbConnection();

            try
            {
                OpenConnection("OLEDB", ConStr);

                // RptID is compared as a quoted text value. Doubling the quotes keeps a quote
                // inside the id from ending the literal early.
                string safeRptID = (RptID ?? "").Replace("'", "''");

                string StrSql = "select * from RptMain where RptID = '" + safeRptID + "'";
                GetDataSet("OLEDB", ds, StrSql, ConStr, "RptMain");

                // A RptID with no RptMain row makes Rows[0] throw, and the exception is rethrown.
                // A report whose DRATANIXCubeModelName is non-blank skips all levels and returns
                // an empty dsData.
                if (string.IsNullOrEmpty(ds.Tables["RptMain"].Rows[0]["DRATANIXCubeModelName"].ToString().TrimEnd()))
                {
                    StrSql = "select * from RptLevel where RptID = '" + safeRptID + "'";
                    GetDataSet("OLEDB", ds, StrSql, ConStr, "RptLevel");
                    DataRow dr = null;
                    foreach (DataRow drR in ds.Tables["RptLevel"].Rows)
                    {
                        dr = drR;
                        StrSql = "select * from QueryMaster where QueryID = " + dr["QueryID"];
                        // QueryMaster is cleared before each level so that Rows[0] below is this
                        // level's query and not one left by an earlier level.
                        if (ds.Tables.Contains("QueryMaster")) { ds.Tables["QueryMaster"].Clear(); }
                        GetDataSet("OLEDB", ds, StrSql, ConStr, "QueryMaster");


                        if (ds.Tables["QueryMaster"].Rows.Count > 0)
                        {
                            //Getting the Server that is to be used in the Query definition
                            StrSql = "select * from DataServer where ServerID = " + ds.Tables["QueryMaster"].Rows[0]["ServerID"];
                            if (ds.Tables.Contains("DataServer"))
                            {
                                if (ds.Tables["DataServer"].Rows[0]["ServerID"] != dr["ServerID"])
                                {
                                    ds.Tables["DataServer"].Clear();
                                    GetDataSet("OLEDB", ds, StrSql, ConStr, "DataServer");
                                }
                                else
                                {
                                    GetDataSet("OLEDB", ds, StrSql, ConStr, "DataServer");
                                }

                            }
                            else
                            {
                                GetDataSet("OLEDB", ds, StrSql, ConStr, "DataServer");
                            }
                            // When no server row is found, this level only shows a message and
                            // adds no table; the remaining levels still run.
                            if (ds.Tables["DataServer"].Rows.Count == 0)
                            {
                                MessageBox.Show("Server not avilable", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);
                            }
                            else
                            {
                                // The server's numeric ConnectionType decides how the level runs.
                                // Types 0 and 8 go over OLE DB, or through an Oracle cursor when
                                // IsOraClient is set; 1 goes over ODBC; 4, 5 and 7 go through
                                // clsCommon.ExecuteCode locally or through the proxy web service.
                                // Types 2, 3, 6, 9, 10 and unknown values add no table.
                                int MyCnType = (int)ds.Tables["DataServer"].Rows[0]["ConnectionType"];
                                string TmpSql = null;

                                switch (MyCnType)
                                {
                                    case (0):
                                    case (8):
                                        if (!(bool)ds.Tables["QueryMaster"].Rows[0]["IsOraClient"])
                                        {

                                            OpenConnection("OLEDB", ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString());
                                            if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                                            {
                                                // Generate_Exact_Query receives the stored query
                                                // text and the Params string, and its result is the
                                                // text that runs. The level's rows land in a table
                                                // named after RptLevelId, so each level keeps its
                                                // own table in dsData.
                                                TmpSql = clsCommon.Generate_Exact_Query(ds.Tables["QueryMaster"].Rows[0]["query"].ToString(), Params);
                                                GetDataSet("OLEDB", dsData, TmpSql, ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString(), dr["RptLevelId"].ToString());
                                            }

                                            CloseConnection("OLEDB");
                                        }
                                        else
                                        {
                                            byte minCount = 0;

                                            // ExecureOraCursor takes its parameter names, values
                                            // and counts from the clsConstants arrays, not from
                                            // Params. ReadParams is called with a zero minimum and
                                            // Params before it.
                                            clsCommon.ReadParams(minCount, Params);

                                            // A separate Oracle connection is opened for this
                                            // level and closed after the cursor has been read. The
                                            // catalogue lookups inside ExecureOraCursor run on
                                            // clsConstants.ORACLEcon; only the procedure call
                                            // itself uses this connection.
                                            OracleConnection oraCon = new OracleConnection(OraConStr(ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString()));
                                            oraCon.Open();

                                            ExecureOraCursor(oraCon, ds.Tables["QueryMaster"].Rows[0]["qi_query"].ToString(), dsData, dr["RptLevelId"].ToString(), minRecords, maxRecords);
                                            oraCon.Close();
                                        }

                                        break;
                                    case (1):
                                        OpenConnection("ODBC", ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString());

                                        if (clsConstants.ODBCcon.State == System.Data.ConnectionState.Open)
                                        {
                                            TmpSql = clsCommon.Generate_Exact_Query(ds.Tables["QueryMaster"].Rows[0]["qi_query"].ToString(), Params);
                                            GetDataSet("OLEDB", dsData, TmpSql, clsConstants.ODBCcon.ConnectionString, "DataServer");
                                        }
                                        CloseConnection("ODBC");
                                        break;
                                    case (2):
                                        break;
                                    case (3):
                                        break;
                                    case (4):
                                    case (5):
                                    case (7):
                                        // Without the web service, the stored code text runs
                                        // in-process through clsCommon.ExecuteCode with arguments
                                        // built from the query's parameter rows. With it, the
                                        // parameter table, the code text and the server string are
                                        // sent to ProxyExecutionServices instead.
                                        if (!UseWebService)
                                        {
                                            DataSet ds2 = new DataSet();

                                            // Parameter rows are read into a separate DataSet,
                                            // ds2, so they do not mix with the working tables in
                                            // ds. Build_Args is then handed ds2 and fills Args by
                                            // reference.
                                            GetDataSet("OLEDB", ds2, "select pqm.*, pm.paramname, pm.paramtype from  para_query_master pqm, ParameterMaster pm where pqm.queryid = " + ds.Tables["QueryMaster"].Rows[0]["QueryID"] + " AND pqm.parameterid = pm.parameterid", ConStr, "ParaQueryMaster");

                                            object[] Args = null;
                                            clsCommon.Build_Args(ref Args, ds2);
                                            TmpSql = ds.Tables["QueryMaster"].Rows[0]["qi_Query"].ToString();

                                            DataTable dt3 = new DataTable(dr["RptLevelId"].ToString());
                                            // Server type 5 passes 5 to ExecuteCode, while types 4
                                            // and 7 both pass 7. The code text is run as C# in
                                            // both cases.
                                            if (MyCnType == 5)
                                            {
                                                dt3 = clsCommon.ExecuteCode(Args, "C#", TmpSql, ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString(), 5, "");
                                            }
                                            else
                                            {
                                                dt3 = clsCommon.ExecuteCode(Args, "C#", TmpSql, ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString(), 7, "");
                                            }
                                            // The returned table is renamed to the level id and
                                            // replaces any table of that name already in dsData,
                                            // because adding a second table with the same name
                                            // would throw DuplicateNameException.
                                            dt3.TableName = dr["RptLevelId"].ToString();

                                            if (dsData.Tables.Contains(dr["RptLevelId"].ToString())) { dsData.Tables.Remove(dr["RptLevelId"].ToString()); }
                                            dsData.Tables.Add(dt3);
                                        }
                                        else
                                        {
                                            //Using WebService
                                            ProxyExecutionServices objPES = new ProxyExecutionServices();
                                            // WSTO and ProxyWSPath set the timeout and address of
                                            // the proxy call, and the same type split of 5 against
                                            // 7 applies as in the local branch.
                                            objPES.Timeout = WSTO;
                                            objPES.Url = ProxyWSPath;

                                            DataSet ds2 = new DataSet();

                                            GetDataSet("OLEDB", ds2, "select pqm.*, pm.paramname, pm.paramtype from  para_query_master pqm, ParameterMaster pm where pqm.queryid = " + ds.Tables["QueryMaster"].Rows[0]["QueryID"] + " AND pqm.parameterid = pm.parameterid", ConStr, "ParaQueryMaster");

                                            DataTable dt5 = new DataTable(dr["RptLevelId"].ToString());
                                            if (MyCnType == 5)
                                            {
                                                dt5 = objPES.ExecuteCode(ds2.Tables["ParaQueryMaster"], "C#", ds.Tables["QueryMaster"].Rows[0]["qi_Query"].ToString(), ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString(), 5, "");
                                            }
                                            else
                                            {
                                                dt5 = objPES.ExecuteCode(ds2.Tables["ParaQueryMaster"], "C#", ds.Tables["QueryMaster"].Rows[0]["qi_Query"].ToString(), ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString(), 7, "");
                                            }
                                            dt5.TableName = dr["RptLevelId"].ToString();
                                            if (dsData.Tables.Contains(dr["RptLevelId"].ToString())) { dsData.Tables.Remove(dr["RptLevelId"].ToString()); }
                                            dsData.Tables.Add(dt5);
                                            objPES = null;
                                        }

                                        break;
                                    case (6):
                                        break;
                                    case (9):
                                        break;
                                    case (10):
                                        break;


                                }

                            }

                        }

                    } //foreach Rptlevel


                }
                // The shared OLE DB connection opened at the start is closed before returning. An
                // exception skips this line and is rethrown from the catch.
                CloseConnection("OLEDB");
                return dsData;
            }
            catch (Exception ex)
            {
                throw ex;

            }
        }

        public static void ExecureOraCursor(OracleConnection oraConnection, string cmdQry, DataSet dsdata, string tablename, int minRecord, int maxRecord)
        {
            try
            {
                string[] strPart1 = null;
                strPart1 = cmdQry.Split(' ');

                // Only the first space-separated word of cmdQry is kept as the procedure name, so
                // any text after it is dropped. No prefix is stripped here.
                cmdQry = strPart1[0];

                // creating command object
                OracleCommand cmdCursorQry = new OracleCommand(cmdQry, oraConnection);
                cmdCursorQry.CommandType = CommandType.StoredProcedure;

                // String parameters come from ParaS and ParaValS, with NC_CountS entries. With a
                // count of zero the upper bound is -1 and the loop body does not run.
                if (!(clsConstants.NC_CountS == 0) | clsConstants.NC_CountS == 0)
                {
                    int i;
                    int lastloopvalue;
                    lastloopvalue = clsConstants.NC_CountS - 1;
                    for (i = 0; i <= lastloopvalue; i++)
                    {
                        string tmp = null;
                        // The markers ##M## and @@M@@ in a value are turned back into [ and ]; for
                        // example, a##M##1@@M@@ becomes a[1]. The cleaned value is written back
                        // into ParaValS.
                        tmp = clsConstants.ParaValS[i].Trim().Replace("##M##", "[");
                        tmp = tmp.Replace("@@M@@", "]");
                        clsConstants.ParaValS[i] = tmp;
                        // Parastr collects name = value pairs for display. It is not reset here,
                        // so repeated calls keep appending to it.
                        clsConstants.Parastr = clsConstants.Parastr + clsConstants.ParaS[i].Trim() + " = " + tmp + " ";
                        string[] multivalue = clsConstants.ParaValS[i].Split(',');
                        if (multivalue.Length > 0)
                        {
                            // The value sent to Oracle has each comma replaced by a
                            // quote-comma-quote sequence, so x,y becomes x','y. Split returns at
                            // least one element, so this replacement runs for every value.
                            clsConstants.ParaValS[i] = tmp.Replace(",", "','");
                        }
                        OracleParameter prmInParams = new OracleParameter();
                        prmInParams.ParameterName = clsConstants.ParaS[i].Trim();
                        prmInParams.Value = clsConstants.ParaValS[i].Trim();
                        cmdCursorQry.Parameters.Add(prmInParams);
                    }
                }
                if (!(clsConstants.NC_CountN == 0) | clsConstants.NC_CountN == 0)
                {
                    int i;
                    int lastloopvalue;
                    lastloopvalue = clsConstants.NC_CountN - 1;
                    for (i = 0; i <= lastloopvalue; i++)
                    {
                        // A null numeric value is stored back and sent as the text 0. Numeric
                        // parameters come from ParaN and ParaValN, with NC_CountN entries.
                        if (clsConstants.ParaValN[i] == null || clsConstants.ParaValN[i] == null)
                        {
                            clsConstants.ParaValN[i] = "0";
                        }
                        OracleParameter prmInParams = new OracleParameter();
                        prmInParams.ParameterName = clsConstants.ParaN[i].Trim();
                        prmInParams.Value = clsConstants.ParaValN[i].Trim();
                        cmdCursorQry.Parameters.Add(prmInParams);
                    }
                }
                if (!(clsConstants.NC_CountD == 0) | clsConstants.NC_CountD == 0)
                {
                    int i;
                    int lastloopvalue;
                    lastloopvalue = clsConstants.NC_CountD - 1;
                    for (i = 0; i <= lastloopvalue; i++)
                    {
                        OracleParameter prmInParams = new OracleParameter();
                        prmInParams.ParameterName = clsConstants.ParaD[i].Trim();
                        // Date parameters are bound as their trimmed text from ParaValD, without
                        // an explicit Oracle type.
                        prmInParams.Value = clsConstants.ParaValD[i].Trim();
                        cmdCursorQry.Parameters.Add(prmInParams);
                    }
                }

                //Finds the REF CURSOR output argument of the stored procedure through sys.all_objects and sys.all_arguments
                string StoredProcname = cmdCursorQry.CommandText;

                string[] SplitString = null;
                SplitString = StoredProcname.Split('.', '\t');

                string SqlStrORCL, SProcname, Ownername, ArgObjectName;

                if (SplitString.Length == 2)
                {
                    SProcname = SplitString[0].ToString();
                    ArgObjectName = SplitString[1].ToString();
                    SqlStrORCL = "select * from sys.all_objects where object_name = '" + SProcname.ToUpper() + "'";
                }
                else
                {
                    Ownername = SplitString[0].ToString();
                    SProcname = SplitString[1].ToString();
                    ArgObjectName = SplitString[2].ToString();
                    SqlStrORCL = "select * from sys.all_objects where object_name = '" + SProcname.ToUpper() + "' and owner = '" + Ownername.ToUpper() + "'";
                }

                //Created New Dataset for ORCL
                DataSet ds1 = new DataSet();

                // The catalogue queries run on clsConstants.ORACLEcon, which must already be open.
                // Only the procedure call uses oraConnection.
                OracleCommand cmdOraCr = new OracleCommand(SqlStrORCL, clsConstants.ORACLEcon);
                OracleDataAdapter OraAdp1 = new OracleDataAdapter(cmdOraCr);

                //Remove the 'ORCL' Tbl From dataset 
                if (ds1.Tables.Contains("ORCL")) { ds1.Tables["ORCL"].Clear(); }

                OraAdp1.Fill(ds1, "ORCL");

                DataRow dr1 = null;

                string objectid = "";

                foreach (DataRow drR in ds1.Tables["ORCL"].Rows)
                {
                    dr1 = drR;
                    objectid = objectid + "," + dr1["OBJECT_ID"].ToString();
                }
                // As in GetQueryFieldColumns, the ids are joined and the leading comma removed;
                // ids 7 and 9 give 7,9. An empty id list makes Substring(1) throw, which ends in
                // the message box below.
                SqlStrORCL = "Select * From sys.all_arguments Where sys.all_arguments.OBJECT_ID In (" + objectid.Substring(1) + ") and object_name = '" + ArgObjectName.ToUpper() + "'";

                //For New Dataset to Find Put Cursor
                ds1 = new DataSet();
                cmdOraCr = new OracleCommand(SqlStrORCL, clsConstants.ORACLEcon);
                OraAdp1 = new OracleDataAdapter(cmdOraCr);
                if (ds1.Tables.Contains("test")) { ds1.Tables["test"].Clear(); }
                OraAdp1.Fill(ds1, "test");

                dr1 = null;
                string PutCursorName = null;

                foreach (DataRow drR in ds1.Tables["test"].Rows)
                {
                    dr1 = drR;

                    // The first REF CURSOR argument with direction OUT or IN/OUT is the result. If
                    // there is none, the name stays null and ToLower below throws.
                    if (dr1["DATA_TYPE"].ToString() == "REF CURSOR" && (dr1["IN_OUT"].ToString() == "IN/OUT" || dr1["IN_OUT"].ToString() == "OUT"))
                    {
                        PutCursorName = dr1["ARGUMENT_NAME"].ToString();
                        break;
                    }
                }

                // The cursor is bound as an output parameter under the lower-cased argument name,
                // and the procedure's rows come back through it.
                cmdCursorQry.Parameters.Add(new OracleParameter(PutCursorName.ToLower(), OracleType.Cursor)).Direction = ParameterDirection.Output;
                OracleDataAdapter dataAdapter = new OracleDataAdapter(cmdCursorQry);
                // Rows are added to dsdata under tablename, creating the table on first use. Any
                // failure in this method shows a message box and returns normally, so the caller
                // gets no table for that level.
                dataAdapter.Fill(dsdata, tablename);
            }
            catch (Exception exp)
            {
                MessageBox.Show(exp.Message, "1KEY");
            }
        }

        
        //Checks the database Diagnostics
        public static DataTable db_Diagnos(string ConStr)
        {
            try
            {
              
                // The two result columns are added to the shared static dbTable. The rows from the
                // checks below accumulate in that same table, which the caller also receives.
                dbTable.Columns.Add("TableName");
                dbTable.Columns.Add("Status");
                OpenConnection("OLEDB", ConStr);
                if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                {
                    int Value;
                    // Walks every number from TableId.RptMain to TableId.PrefsMaster and skips
                    // ECEReason and SqlDefaultReportId; Enum.GetName gives the table name to look
                    // up. A number in that range with no enum member gives a null name, ToString
                    // throws, and the catch returns the table with dbStat false.
                    for (Value = (int)clsConstants.TableId.RptMain; Value <= (int)clsConstants.TableId.PrefsMaster; Value++)
                    {
                        switch (Value)
                        {
                            case (int)clsConstants.TableId.ECEReason:
                            case (int)clsConstants.TableId.SqlDefaultReportId:
                               //not in dbDiag
                                break;
                            default:
                                {
                                    DataRow dtRow = null;
                                    dtRow = dbTable.NewRow();
                                    string strName = Enum.GetName(typeof(clsConstants.TableId), Value).ToString();
                                    // A name gets status A when Check_Db finds exactly one user
                                    // table with that name in sysobjects, and NA otherwise.
                                    if (!Check_Db(ConStr, strName))
                                    {
                                        dtRow[0] = strName;
                                        dtRow[1] = "NA";
                                    }
                                    else
                                    {
                                        dtRow[0] = strName;
                                        dtRow[1] = "A";
                                    }
                                    dbTable.Rows.Add(dtRow);
                                    break;
                                }
                        }
                    }

                    // A view filtered on Status='NA' decides the result. With no missing tables,
                    // dbStat is true and the full table is returned; otherwise dbStat is false and
                    // only the rows of the missing tables are returned.
                    DataView dv = new DataView(dbTable, "Status='NA'", "", DataViewRowState.CurrentRows);
                    if (dv.ToTable().Rows.Count == 0)
                    {
                        dbStat = true;
                        return dbTable;
                    }
                    else
                    {
                        dbStat = false;
                        return dv.ToTable();
                    }
                }
                else
                {
                    dbStat = false;
                    return dbTable;
                }
            }
            catch (Exception)
            {
                dbStat = false;
                return dbTable;
            }
            finally
            {
                // The finally block closes the shared OLE DB connection on every exit, including
                // the early returns and the catch.
                CloseConnection("OLEDB");
            }
        }

        public static bool Check_Db(string ConStr, string TblName)
        {
            try
            {
                if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                {
                    int count = 0;
                    // Counts rows in sysobjects with this name and type U, where U marks a user
                    // table; exactly one match means the table exists. ExecuteCmdScalar rebuilds
                    // and reopens the shared connection from ConStr, so the state test above only
                    // checks that the caller had it open. The count must arrive as a boxed Int32
                    // for the cast to succeed.
                    count = (int)ExecuteCmdScalar("OLEDB", "select count(*) from sysobjects where name='" + TblName + "' and type ='U'", ConStr);
                    if (count == 1)
                    {
                        return true;
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    return false;
                }
            }
            catch (Exception)
            {
                throw;
            }
        }


        //Create a connection string using Data Link
        public static string UDLConn_Str(string ConnType,int Appmode,DataSet ds,string ConStr)
        {
            // Shows the OLE DB Data Link dialog and returns the connection string the user built
            // or edited. ConStr is stored first in serverconstr because IsValidTallyDB reopens the
            // connection from that field.
            serverconstr = ConStr;
            bool _tallyDb = false;
            string _ret = "";
            //To Create a Datalink and Embed in the Application
            ADODB.Connection objADOConnection;
         
            try
            {

                // create the ADO Connection object
                objADOConnection = new ADODB.Connection();
                DataLinks dlLink = new DataLinks();
                
                //If Mode is Add i.e 0 then Prompts Data Link else Edit Datalink Connection
                if (Appmode == 0)
                {
                    // Appmode 0 prompts for a new link. When the prompt yields null, no provider
                    // is recorded, nothing below runs, and the method returns an empty string.
                    objADOConnection = (ADODB.Connection)dlLink.PromptNew();

                    if (objADOConnection != null)
                    {
                       
                        // The chosen provider is written to a static property of
                        // FrmServerConnectivity, where that form reads it.
                        DataServer.Forms.FrmServerConnectivity.Provider = objADOConnection.Provider;
                    }
                }
                else
                {
                    // In edit mode the first DataServer row's ServerConnStr is loaded into the ADO
                    // connection, and PromptEdit lets the user change it in place through the
                    // object reference.
                    objADOConnection.ConnectionString = ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString();
                    object connectionObject = objADOConnection;

                    // pop up the edit link dialog for the ADO object
                    dlLink.PromptEdit(ref connectionObject);
                }
                if (objADOConnection != null)
                {
                    if (objADOConnection.ConnectionString != "")
                    {
                        _ret = objADOConnection.ConnectionString;

                        // A string is only accepted when it contains Pass, meaning a saved
                        // password. Otherwise a message asks the user to allow saving the
                        // password, and the empty result is returned.
                        if (_ret.Contains("Pass"))
                        {
                            // For ConnType 18, the literal text True is returned when
                            // IsValidTallyDB confirms the database; otherwise the connection
                            // string itself is returned. Other types return the connection string.
                            // Both paths close the shared OLE DB connection.
                            if (ConnType.ToString() == "18")
                            {
                                if (IsValidTallyDB(clsConstants.OLEDBcon)) { _ret = "True"; CloseConnection("OLEDB"); }

                                else
                                    CloseConnection("OLEDB");
                            }
                            else
                            {
                                _tallyDb = true;
                                _ret = objADOConnection.ConnectionString;
                                CloseConnection("OLEDB");
                            }
                        }

                        else
                        {
                            DevExpress.XtraEditors.XtraMessageBox.Show("Please Allow to Save Password ", "1Key", System.Windows.Forms.MessageBoxButtons.OK, MessageBoxIcon.Information);

                        }


                    }

                }
             }
            catch (Exception)
            {
               
                throw;
            }
            return _ret;


        }

        private static bool IsValidTallyDB(OleDbConnection oledbConn)
        {
            // Opens the shared OLE DB connection from serverconstr, so UDLConn_Str must have set
            // that field first. The method rethrows any failure.
            OpenConnection("OLEDB", serverconstr);

         
            bool _tallyDb=false;
            try
            {
                if (clsConstants.OLEDBcon.State == System.Data.ConnectionState.Open)
                {
                    
                    if (oledbConn.Database == "Tally_Rep")
                    {
                        // The check passes only when oledbConn reports the database Tally_Rep and
                        // the EncPass result of two fixed arguments equals the trimmed first value
                        // returned by select * from syscon. An empty syscon gives a null scalar,
                        // and ToString then throws.
                        if (clsCommon.EncPass("<tally-check-value>", "<tally-key>") == ExecuteCmdScalar("OLEDB", "select * from syscon", serverconstr).ToString().Trim())
                        {
                            _tallyDb = true;
                        }
                        else
                        {
                            _tallyDb = false;
                        }

                    }
                    else
                    {
                        _tallyDb = false;
                    }

                }
                return _tallyDb;
            }
            catch (Exception)
            {
                
                throw;
            }
            
        }

        //Full Qulified Data Extraction Process
        public static object GetQueryData(DataSet ds, int QueryId, string ConStr, int TopRow, string UserId, bool UseWebSerivce,string SAPWSPath,string ProxyWSPath,int WSTO, string TableName)
        {

            // Runs one stored query from start to finish. It reads the query's QueryMaster,
            // parameter and DataServer rows into ds, decrypts the server's connection string and
            // opens the server by numeric type. It then puts parameter values into the text and
            // loads at most TopRow rows into ds under TableName, replacing any older table of that
            // name. It returns 0 when it completes and -1 on any exception; message boxes for
            // unopened servers do not change the result.
            string strQuery = "";
            string connstr = "";
            string strTlyWPConStr = "";

            try
            {
              
                // Clearing the target first means a failed load leaves an empty table rather than
                // rows from an earlier call.
                if (ds.Tables.Contains(TableName)) { ds.Tables[TableName].Clear(); }
                //Openning the Database to Query Query
                OpenConnection("OLEDB", ConStr);

                //Checking Wether Query Exits or Not
                if (ds.Tables.Contains("QueryMaster")) { ds.Tables["QueryMaster"].Clear(); }
                strQuery = "select * from QueryMaster where QueryID = " + QueryId;
                // QueryMaster, ParaQueryMaster and DataServer are each cleared before being filled
                // again, so Rows[0] below is this query's row. A QueryId without a row makes
                // Rows[0] throw, and the method returns -1.
                GetDataSet("OLEDB", ds, strQuery, ConStr, "QueryMaster");

                if (ds.Tables.Contains("ParaQueryMaster")) { ds.Tables["ParaQueryMaster"].Clear(); }
                // This join supplies ParaName, ParaType and ParaValue, which the substitution
                // loops and the Oracle parameter binding below read.
                strQuery = "select PM.ParaID,PM.ParaName, PM.ParaType, PQM.QueryID, PQM.ParaValue, PM.ParaCaption FROM  ParameterMaster AS PM INNER JOIN ParaQueryMaster AS PQM  ON PM.ParaID = PQM.ParaID WHERE PQM.QueryID = " + QueryId;
                GetDataSet("OLEDB", ds, strQuery, ConStr, "ParaQueryMaster");

                //Selecting the Server to Which the Query id to be Executed
                if (ds.Tables.Contains("DataServer")) { ds.Tables["DataServer"].Clear(); }
                strQuery = "select * from DataServer where ServerID = " + ds.Tables["QueryMaster"].Rows[0]["ServerID"];
                GetDataSet("OLEDB", ds, strQuery, ConStr, "DataServer");


                // Types 0 and 8 hold an OLE DB string. When its decrypted text contains MySqlProv,
                // it is rebuilt below as a MySQL connection string and opened over MySQL instead.
                if (((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 0) || ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 8))
                {
                    //Server is OLEDB,SAPB1plus
                    strTlyWPConStr = ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString();
                    strTlyWPConStr = DecConnStr(strTlyWPConStr);
                    if (strTlyWPConStr.Contains("MySqlProv"))
                    {
                        connstr = "";
                        string[] ServBreakPoints = strTlyWPConStr.Split(';');
                        for (int i = 0; i <= ServBreakPoints.Length - 1; i++)
                        {
                            // Keys map as Data Source to DataBase, User ID to User Id, Password to
                            // Password and Location to Server, each written with a space after =
                            // and ending in a semicolon. Provider=MySqlProv;Data Source=db1;User
                            // ID=u1;Password=p;Location=h1 gives DataBase= db1;User Id=
                            // u1;Password= p;Server= h1;. The Data Source branch assigns rather
                            // than appends, so keys that come before it are dropped.
                            if (ServBreakPoints[i].Split('=')[0].ToString() == "Data Source")
                            {
                                connstr = "DataBase= " + ServBreakPoints[i].Split('=')[1].ToString() + ";";
                            }
                            if (ServBreakPoints[i].Split('=')[0].ToString() == "User ID")
                            {
                                connstr = connstr + "User Id= " + ServBreakPoints[i].Split('=')[1].ToString() + ";";
                            }
                            if (ServBreakPoints[i].Split('=')[0].ToString() == "Password")
                            {
                                connstr = connstr + "Password= " + ServBreakPoints[i].Split('=')[1].ToString() + ";";

                            }
                            if (ServBreakPoints[i].Split('=')[0].ToString() == "Location")
                            {
                                connstr = connstr + "Server= " + ServBreakPoints[i].Split('=')[1].ToString() + ";";
                            }
                        }

                        OpenConnection("MYSQL", connstr);
                    }
                    else
                    {
                        OpenConnection("OLEDB", strTlyWPConStr);
                    }
                    

                }
                else   if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 1)
                {
                    //Server is ODBC 
                    strTlyWPConStr = ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString();
                    strTlyWPConStr = DecConnStr(strTlyWPConStr);

                    //Openning the connections
                    OpenConnection("ODBC", strTlyWPConStr);
                }

                //Checking if Tbale Contains No Records as it will not be cleared if there is no Records Added
                if (ds.Tables.Contains(TableName)) { ds.Tables[TableName].Clear(); }
                DataSet ds2 = new DataSet();
                // After this assignment ds2 refers to the same DataSet as ds, not to a copy.
                ds2 = ds;

                if (((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 0) || ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 8))
                {
                    //Server is OLEDB,SAPB1plus
                    if (!strTlyWPConStr.Contains("MySqlProv"))
                    {

                        if (clsConstants.OLEDBcon.State != System.Data.ConnectionState.Open)
                        {
                            MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);

                        }
                        else
                        {
                            if (!(bool)ds.Tables["QueryMaster"].Rows[0]["IsORAClient"]) //When the IsORAClient Checkbox is Not Checked means Query is not a Stored Procedure
                            {
                                strQuery = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString().Trim();
                                // Replacing Parameters in Query String
                                if (ds.Tables["ParaQueryMaster"].Rows.Count != 0)
                                {
                                    foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                    {
                                        // Types other than 2 go through ReplaceParamwithvalue,
                                        // which quotes non-type-1 values. Type 2, which the Oracle
                                        // path below treats as a date, has its ParaValue placed
                                        // raw into {ParaName}.
                                        if ((int)dr["ParaType"] != 2)
                                        {
                                            strQuery = ReplaceParamwithvalue(strQuery, dr["ParaName"].ToString().Trim(), dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                        }
                                        else
                                        {
                                            if (dr["ParaType"] == null)
                                                strQuery = strQuery.Replace("{" + dr["ParaName"].ToString().Trim() + "}", DateTime.Now.ToString());
                                            else
                                                strQuery = strQuery.Replace("{" + dr["ParaName"].ToString().Trim() + "}", dr["ParaValue"].ToString().Trim());
                                        }
                                    }
                                    //replace if ReportID In Qry
                                    if (strQuery.Contains("'{ReportID}'")) { strQuery = strQuery.Replace("'{ReportID}'", "'Default'"); }
                                    // '{ReportID}' becomes 'Default', and '{UserID}' becomes the
                                    // caller's UserId quoted with its quotes doubled. Both
                                    // replacements run only when the query has parameter rows.
                                    if (strQuery.Contains("'{UserID}'")) { strQuery = strQuery.Replace("'{UserID}'", "'" + SqlText(UserId) + "'"); }
                                }

                                // Fill opens the connection
                                if (((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 0) || ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 8))
                                {

                                    if (ds.Tables.Contains(TableName)) { ds.Tables[TableName].Clear(); }
                                    string[] ServBreakPoints = strTlyWPConStr.Split(';');
                                    DataTable tbl = null;
                                    // The loop body breaks after its first pass, so exactly one
                                    // table is loaded, whatever the number of segments.
                                    for (int i = 0; i <= ServBreakPoints.Length - 1; i++)
                                    {
                                        if (strTlyWPConStr.Contains("MySqlProv"))
                                        {
                                            connstr = ds.Tables["QueryMaster"].Rows[0]["qi_connection"].ToString();
                                            connstr = DecConnStr(connstr);
                                            clsConstants.MySqlcon.ConnectionString = connstr;
                                            tbl = CreateTableFromDataReader(TopRow, "MYSQL", connstr, strQuery, TableName);
                                        }
                                        else
                                        {
                                            // CreateTableFromDataReader rebuilds and opens the
                                            // shared OLE DB connection from the server string,
                                            // reads at most TopRow rows, or all rows when TopRow
                                            // is 0, and closes it. If it fails it shows the error
                                            // and returns null; adding null below throws, and the
                                            // method returns -1.
                                            tbl = CreateTableFromDataReader(TopRow, "OLEDB", strTlyWPConStr, strQuery, TableName);
                                        }
                                        if (ds.Tables.Contains(TableName)) ds.Tables.Remove(TableName);
                                        ds.Tables.Add(tbl);
                                        break;

                                    }

                                }

                            }
                            else //When the IsORAClient Checkbox is Checked means Query is a Cursor
                            {
                                clsConstants.ORACLEcon = new OracleConnection(OraConStr(clsConstants.OLEDBcon.ConnectionString));
                                clsConstants.ORACLEcon.Open();

                                strQuery = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString().Trim();

                                string[] cmdStr = strQuery.Split(' ');
                                // An ORCL_ prefix on the first word is removed to get the
                                // procedure name, so ORCL_PKG.GETDATA becomes PKG.GETDATA. A name
                                // without the prefix is used as it is.
                                if (cmdStr[0].IndexOf("ORCL_") == 0) { cmdStr[0] = cmdStr[0].Substring(5); }
                                strQuery = cmdStr[0].ToString();

                                // creating command object
                                OracleCommand objCommand = new OracleCommand(strQuery, clsConstants.ORACLEcon);
                                objCommand.CommandType = CommandType.StoredProcedure;

                                //Gets and Supplies the Parameters for the Query id
                                if (ds.Tables["ParaQueryMaster"].Rows.Count != 0)
                                {
                                    foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                    {
                                        // ParaType 1 is bound as text, 2 as OracleType.DateTime
                                        // and 0 as VarChar. Rows of any other type are not bound.
                                        if ((int)dr["ParaType"] == 1)
                                        {
                                            //Varchar
                                            OracleParameter prmInParam = new OracleParameter();
                                            prmInParam.ParameterName = dr["ParaName"].ToString().Trim();
                                            prmInParam.Value = dr["ParaValue"];
                                            objCommand.Parameters.Add(prmInParam);
                                        }
                                        else if ((int)dr["ParaType"] == 2)
                                        {
                                            //Date
                                            OracleParameter prmInParam = new OracleParameter();
                                            prmInParam.OracleType = OracleType.DateTime;
                                            prmInParam.ParameterName = dr["ParaName"].ToString().Trim();
                                            if (dr["ParaValue"] == null)
                                                prmInParam.Value = DateTime.Now.ToString();
                                            else
                                                prmInParam.Value = dr["ParaValue"];
                                            objCommand.Parameters.Add(prmInParam);
                                        }
                                        else if ((int)dr["ParaType"] == 0)
                                        {
                                            //Numbers
                                            OracleParameter prmInParam = new OracleParameter();
                                            prmInParam.OracleType = OracleType.VarChar;
                                            prmInParam.ParameterName = dr["ParaName"].ToString().Trim();
                                            prmInParam.Value = dr["ParaValue"];
                                            objCommand.Parameters.Add(prmInParam);
                                        }
                                    }
                                    //foreach
                                }

                                //Finds the REF CURSOR output argument of the stored procedure through sys.all_objects and sys.all_arguments
                                string StoredProcname = objCommand.CommandText;

                                string[] SplitString = null;
                                SplitString = StoredProcname.Split('.', '\t');

                                string SqlStrORCL, SProcname, Ownername, ArgObjectName;

                                if (SplitString.Length == 2)
                                {
                                    SProcname = SplitString[0].ToString();
                                    ArgObjectName = SplitString[1].ToString();

                                    SqlStrORCL = "select * from sys.all_objects where object_name = '" + SProcname.ToUpper() + "'";
                                }
                                else
                                {
                                    Ownername = SplitString[0].ToString();
                                    SProcname = SplitString[1].ToString();
                                    ArgObjectName = SplitString[2].ToString();

                                    SqlStrORCL = "select * from sys.all_objects where object_name = '" + SProcname.ToUpper() + "' and owner = '" + Ownername.ToUpper() + "'";
                                }

                                //Created New Dataset
                                DataSet ds1 = new DataSet();

                                OracleCommand cmdOraCr = new OracleCommand(SqlStrORCL, clsConstants.ORACLEcon);
                                OracleDataAdapter OraAdp1 = new OracleDataAdapter(cmdOraCr);

                                //Remove the ORCL Tbl From dataset 
                                if (ds1.Tables.Contains("ORCL")) { ds1.Tables["ORCL"].Clear(); }

                                // Fill with 0 and TopRow caps these catalogue rows as well, so a
                                // positive TopRow smaller than the number of matching objects
                                // leaves some ids out of the second lookup.
                                OraAdp1.Fill(ds1, 0, TopRow, "ORCL");

                                DataRow dr1 = null;

                                string objectid = "";

                                foreach (DataRow drR in ds1.Tables["ORCL"].Rows)
                                {
                                    dr1 = drR;
                                    objectid = objectid + "," + dr1["OBJECT_ID"].ToString();
                                }
                                SqlStrORCL = "Select * From sys.all_arguments Where sys.all_arguments.OBJECT_ID In (" + objectid.Substring(1) + ") and object_name = '" + ArgObjectName.ToUpper() + "'";

                                ds1 = new DataSet();
                                cmdOraCr = new OracleCommand(SqlStrORCL, clsConstants.ORACLEcon);
                                OraAdp1 = new OracleDataAdapter(cmdOraCr);
                                if (ds1.Tables.Contains("test")) { ds1.Tables["test"].Clear(); }
                                OraAdp1.Fill(ds1, 0, TopRow, "test");

                                dr1 = null;
                                string PutCursorName = null;

                                foreach (DataRow drR in ds1.Tables["test"].Rows)
                                {
                                    dr1 = drR;

                                    if (dr1["DATA_TYPE"].ToString() == "REF CURSOR" && (dr1["IN_OUT"].ToString() == "IN/OUT" || dr1["IN_OUT"].ToString() == "OUT"))
                                    {
                                        PutCursorName = dr1["ARGUMENT_NAME"].ToString();
                                        break;
                                    }
                                }

                                objCommand.Parameters.Add(new OracleParameter(PutCursorName.ToLower(), OracleType.Cursor)).Direction = ParameterDirection.Output;
                                OracleDataAdapter dataAdapter = new OracleDataAdapter(objCommand);

                                // The cursor rows go into ds under TableName, from record 0 and
                                // capped at TopRow. The Oracle connection stays open in
                                // clsConstants.ORACLEcon after this method.
                                dataAdapter.Fill(ds, 0, TopRow, TableName);
                            }

                        }
                    }
                    else
                    {
                        if (clsConstants.MySqlcon.State != System.Data.ConnectionState.Open)
                        {
                            MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);

                        }
                        else
                        {
                            connstr = DecConnStr(connstr);
                            DataTable tbl = CreateTableFromDataReader(TopRow, "MYSQL", connstr, strQuery, TableName);
                            if (ds.Tables.Contains(TableName)) ds.Tables.Remove(TableName);
                            ds.Tables.Add(tbl);
                        }
                    }

                }
                else
                {
                    if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 1)
                    {
                        if (clsConstants.ODBCcon.State != System.Data.ConnectionState.Open)
                        {
                            MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);

                        }
                        else
                        {
                            strQuery = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString();

                            // Replacing Parameters in Query String
                            if (ds.Tables["ParaQueryMaster"].Rows.Count != 0)
                            {
                                foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                {
                                    if ((int)dr["ParaType"] != 2)
                                    {
                                        strQuery = ReplaceParamwithvalue(strQuery, dr["ParaName"].ToString().Trim(), dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                    }
                                    else
                                    {
                                        if (dr["ParaType"] == null)
                                            strQuery = strQuery.Replace("{" + dr["ParaName"].ToString().Trim() + "}", DateTime.Now.ToString());
                                        else
                                            strQuery = strQuery.Replace("{" + dr["ParaName"].ToString().Trim() + "}", dr["ParaValue"].ToString().Trim());
                                    }
                                }
                                //replace if ReportID In Qry
                                if (strQuery.Contains("'{ReportID}'")) { strQuery = strQuery.Replace("'{ReportID}'", "'Default'"); }
                                if (strQuery.Contains("'{UserID}'")) { strQuery = strQuery.Replace("'{UserID}'", "'" + SqlText(UserId) + "'"); }
                            }

                            if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 1)
                            {
                                DataTable tbl = CreateTableFromDataReader(TopRow, "MYSQL", strTlyWPConStr, strQuery, TableName);
                                if (ds.Tables.Contains(TableName)) ds.Tables.Remove(TableName);
                                ds.Tables.Add(tbl);
                            }

                        }
                    }
                    else
                    {
                        // For type 20 the decrypted string opens the shared SQL Server connection
                        // to check that the server is reachable. CreateTableFromDataReader then
                        // builds its own replacement connection from the same string to read the
                        // rows.
                        if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 20)
                        {
                            strTlyWPConStr = ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString();
                            strTlyWPConStr = DecConnStr(strTlyWPConStr);
                            OpenConnection("SQL", strTlyWPConStr);

                            if (clsConstants.Sqlcon.State != System.Data.ConnectionState.Open)
                            {
                                MessageBox.Show("Failed to Initialize Server", "1KEY", MessageBoxButtons.OK, MessageBoxIcon.Error);

                            }
                            else
                            {
                                strQuery = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString();

                                // Replacing Parameters in Query String
                                if (ds.Tables["ParaQueryMaster"].Rows.Count != 0)
                                {
                                    foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                    {
                                        if ((int)dr["ParaType"] != 2)
                                        {
                                            strQuery = ReplaceParamwithvalue(strQuery, dr["ParaName"].ToString().Trim(), dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                        }
                                        else
                                        {
                                            if (dr["ParaType"] == null)
                                                strQuery = strQuery.Replace("{" + dr["ParaName"].ToString().Trim() + "}", DateTime.Now.ToString());
                                            else
                                                strQuery = strQuery.Replace("{" + dr["ParaName"].ToString().Trim() + "}", dr["ParaValue"].ToString().Trim());
                                        }
                                    }
                                    //replace if ReportID In Qry
                                    if (strQuery.Contains("'{ReportID}'")) { strQuery = strQuery.Replace("'{ReportID}'", "'Default'"); }
                                    if (strQuery.Contains("'{UserID}'")) { strQuery = strQuery.Replace("'{UserID}'", "'" + SqlText(UserId) + "'"); }
                                }

                                DataTable tbl = CreateTableFromDataReader(TopRow, "SQL", strTlyWPConStr, strQuery, TableName);
                                if (ds.Tables.Contains(TableName)) ds.Tables.Remove(TableName);
                                ds.Tables.Add(tbl);

                            }

                        }
                        else
                        {
                            if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 5)
                            {
                                /* creating command object */
                                object[] Args;
                                Args = null;
                                // Build_Args is handed the whole working ds, including
                                // ParaQueryMaster, to produce Args. ExecuteCode runs the stored
                                // text as VB with the application's start-up folder.
                                clsCommon.Build_Args(ref Args, ds);

                                DataTable dt = new DataTable(TableName);
                                dt = clsCommon.ExecuteCode(Args, "VB", ds.Tables["QueryMaster"].Rows[0]["Query"].ToString(), strTlyWPConStr, 5, Application.StartupPath);
                                // Rows that ExecuteCode leaves in clsCommon.dtErrors are shown one
                                // message box each. The returned table is still added under
                                // TableName afterwards.
                                if (clsCommon.dtErrors.Rows.Count != 0)
                                {
                                    foreach (DataRow dr in clsCommon.dtErrors.Rows)
                                    {
                                        MessageBox.Show(dr[0].ToString());
                                    }
                                }
                                dt.TableName = TableName;
                                if (ds.Tables.Contains(TableName)) { ds.Tables.Remove(TableName); }

                                ds.Tables.Add(dt);
                            }
                            else
                            {
                                if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 7)
                                {
                                    if (!UseWebSerivce)
                                    {
                                        /* creating command object */
                                        object[] Args;
                                        Args = null;
                                        clsCommon.Build_Args(ref Args, ds);

                                        DataTable dt = new DataTable(TableName);
                                        // Without the web service, type 7 makes the same local
                                        // call as type 5, including the type argument 5.
                                        dt = clsCommon.ExecuteCode(Args, "VB", ds.Tables["QueryMaster"].Rows[0]["Query"].ToString(), strTlyWPConStr, 5, Application.StartupPath);
                                        if (clsCommon.dtErrors.Rows.Count != 0)
                                        {
                                            foreach (DataRow dr in clsCommon.dtErrors.Rows)
                                            {
                                                MessageBox.Show(dr[0].ToString());
                                            }
                                        }
                                        dt.TableName = TableName;
                                        if (ds.Tables.Contains(TableName)) { ds.Tables.Remove(TableName); }

                                        ds.Tables.Add(dt);
                                    }
                                    else
                                    {
                                        //Using WebService
                                        ProxyExecutionServices objPES = new ProxyExecutionServices();
                                        objPES.Timeout = WSTO;
                                        objPES.Url = ProxyWSPath;

                                        object[] Args;
                                        Args = null;
                                        DataTable dt = new DataTable(TableName);
                                        // The proxy receives the ParaQueryMaster table itself
                                        // rather than an argument array, along with type 7 and no
                                        // start-up path. The Args variable declared above is not
                                        // used on this path.
                                        dt = objPES.ExecuteCode(ds.Tables["ParaQueryMaster"], "VB", ds.Tables["QueryMaster"].Rows[0]["Query"].ToString(), strTlyWPConStr, 7, "");
                                        dt.TableName = TableName;
                                        if (ds.Tables.Contains(TableName)) { ds.Tables.Remove(TableName); }

                                        ds.Tables.Add(dt);
                                        objPES = null;
                                    }

                                }
                                else
                                {
                                    if ((int)ds.Tables["DataServer"].Rows[0]["ConnectionType"] == 6)
                                    {
                                        strTlyWPConStr = ds.Tables["DataServer"].Rows[0]["ServerConnStr"].ToString();
                                        strTlyWPConStr = DecConnStr(strTlyWPConStr);
                                        OpenConnection("MYSQL", strTlyWPConStr);

                                        //Query
                                        strQuery = ds.Tables["QueryMaster"].Rows[0]["Query"].ToString();

                                        // Replacing Parameters in Query String
                                        if (ds.Tables["ParaQueryMaster"].Rows.Count != 0)
                                        {
                                            // For type 6, doubled quotes in the stored text are
                                            // collapsed to single quotes before substitution, and
                                            // only when the query has parameter rows; for example,
                                            // ''{P}'' becomes '{P}' and can then be matched.
                                            if (strQuery.Contains("''")) { strQuery = strQuery.Replace("''", "'"); }
                                            foreach (DataRow dr in ds.Tables["ParaQueryMaster"].Rows)
                                            {
                                                if ((int)dr["ParaType"] != 2)
                                                {
                                                    strQuery = ReplaceParamwithvalue(strQuery, dr["ParaName"].ToString().Trim(), dr["ParaValue"].ToString().Trim(), (int)dr["ParaType"]);
                                                }
                                                else
                                                {
                                                    if (dr["ParaType"] == null)
                                                        strQuery = strQuery.Replace("{" + dr["ParaName"].ToString().Trim() + "}", DateTime.Now.ToString());
                                                    else
                                                        strQuery = strQuery.Replace("{" + dr["ParaName"].ToString().Trim() + "}", dr["ParaValue"].ToString().Trim());
                                                }
                                            }

                                            if (strQuery.Contains("'{ReportID}'")) { strQuery = strQuery.Replace("'{ReportID}'", "'Default'"); }
                                            if (strQuery.Contains("'{UserID}'")) { strQuery = strQuery.Replace("'{UserID}'", "'" + SqlText(UserId) + "'"); }
                                        }


                                        DataTable tbl = CreateTableFromDataReader(TopRow, "MYSQL", strTlyWPConStr, strQuery, TableName);
                                        if (ds.Tables.Contains(TableName)) ds.Tables.Remove(TableName);
                                        ds.Tables.Add(tbl);


                                    }
                                }
                            }
                        }//SQL OLEDP
                    }//ODBC
                }//OLEDB
                
                // 0 means the method ran to the end, even when a server failed to open and only a
                // message was shown.
                return 0;
            }
            catch (Exception )
            {
                // A failed query answers -1, which the caller reads as no data
                return -1;
            }
            return 0;
        }

        //Replace Param in CmdStr
        public static string ReplaceParamwithvalue(string CmdStr, string ParaName, string ParaValue, int ParaType)
        {
            // Type 1 values go in bare at {ParaName}. Every other type replaces the quoted
            // placeholder '{ParaName}' with a quoted value whose quotes are doubled. A value
            // containing commas is split, and each item is handled the same way and joined with
            // commas.
            string[] MultiArray;
            string str3;
            if (ParaValue.Trim().Contains(","))
            {
                MultiArray = ParaValue.Trim().Split(',');
                str3 = "";

                if (MultiArray.Length != 0)
                {
                    if (ParaType != 1)
                    {
                        for (int i = 0; i <= MultiArray.Length - 1; i++)
                        {
                            str3 = str3 + "'" + SqlText(MultiArray[i].ToString().Trim()) + "',";
                        }
                        // For type 0 with the value a, b'c, the items build 'a','b''c', and
                        // Substring drops the trailing comma. WHERE x IN ('{P}') then becomes
                        // WHERE x IN ('a','b''c').
                        CmdStr = CmdStr.Replace("'{" + ParaName.Trim() + "}'", str3.Substring(0, str3.Length - 1));
                    }
                    else
                    {
                        for (int i = 0; i <= MultiArray.Length - 1; i++)
                        {
                            str3 = str3 + MultiArray[i].ToString().Trim() + ",";
                        }
                        // For type 1 with the value 1, 2,3, the trimmed items give 1,2,3 in place
                        // of {P}, with no quotes added.
                        CmdStr = CmdStr.Replace("{" + ParaName.Trim() + "}", str3.Substring(0, str3.Length - 1));

                    }

                }
            }
            else
            {
                if (ParaType == 1)
                {
                    CmdStr = CmdStr.Replace("{" + ParaName.Trim() + "}", ParaValue.Trim());
                }
                else
                {
                    // For types other than 1 only the quoted form '{P}' is replaced; a bare {P} in
                    // the text stays as it is.
                    CmdStr = CmdStr.Replace("'{" + ParaName.Trim() + "}'", "'" + SqlText(ParaValue.Trim()) + "'");
                }
            }
            return CmdStr;
        }

        //Populates the table using the data reader 
        public static DataTable CreateTableFromDataReader(int topRecord, string Type,string ServerConnstr, string Query,string TblName)
        {
            // Builds the table by hand from a data reader. The reader's schema rows give each
            // column's name, type, uniqueness, nullability and auto-increment; rows are then
            // copied one at a time with LoadDataRow until topRecord rows are loaded, and 0 means
            // no limit. Each branch replaces the shared connection of its type with one built from
            // ServerConnstr and closes it at the end.
            DataTable tbl = null;
            int i = 0;
            DataTable schemaTable = new DataTable();
            object[] values = null;

            try
            {
                switch (Type)
                {
                    case ("OLEDB"):
                        clsConstants.OLEDBcon = new OleDbConnection(ServerConnstr);
                        OpenConnection("OLEDB", ServerConnstr);

                        OleDbCommand cmd = new OleDbCommand(Query, clsConstants.OLEDBcon);
                        // With CommandBehavior.CloseConnection, closing the reader would also
                        // close its connection. The connection is closed explicitly through
                        // CloseConnection after the loop.
                        OleDbDataReader reader = cmd.ExecuteReader(CommandBehavior.CloseConnection);

                        tbl = new DataTable();
                        tbl.TableName = TblName;
                        schemaTable = reader.GetSchemaTable();
                        if (schemaTable != null)
                        {
                            foreach (DataRow dataRow in schemaTable.Rows)
                            {
                                string columnName = Convert.ToString(dataRow["ColumnName"]);
                                DataColumn column = new DataColumn(columnName, (Type)(dataRow["DataType"]));
                                // Taking Unique from IsUnique means LoadDataRow throws
                                // ConstraintException if the data repeats a value in such a
                                // column. AllowDBNull false likewise rejects nulls in that column.
                                // The schema fields must hold booleans for these casts.
                                column.Unique = (bool)(dataRow["IsUnique"]);
                                column.AllowDBNull = (bool)(dataRow["AllowDBNull"]);
                                column.AutoIncrement = (bool)(dataRow["IsAutoIncrement"]);
                                tbl.Columns.Add(column);
                            }
                        }

                        i = 0;
                        values = new object[reader.FieldCount];

                        while (reader.Read())
                        {
                            // For topRecord 3, the fourth Read succeeds, i is then 3 and the loop
                            // stops, so three rows are loaded and one further row has been read
                            // from the reader.
                            if (topRecord != 0)
                            {
                                if (i == topRecord)
                                {
                                    break;
                                }
                            }
                            values = new object[reader.FieldCount];
                            reader.GetValues(values);
                            // LoadDataRow with true accepts the changes, so rows arrive Unchanged.
                            // With no primary key set, each call adds a new row.
                            tbl.LoadDataRow(values, true);
                            i = i + 1;
                        }

                        CloseConnection("OLEDB");
                        break ;
                        //for mysql starts here
                    case ("MYSQL"):
                        clsConstants.MySqlcon = new MySqlConnection(ServerConnstr);
                        OpenConnection("MYSQL", ServerConnstr);

                        MySqlCommand Mycmd = new MySqlCommand(Query, clsConstants.MySqlcon);
                        MySqlDataReader Myreader = Mycmd.ExecuteReader(CommandBehavior.CloseConnection);

                        tbl = new DataTable();
                        tbl.TableName = TblName;
                        schemaTable = Myreader.GetSchemaTable();
                        if (schemaTable != null)
                        {
                            foreach (DataRow dataRow in schemaTable.Rows)
                            {
                                string columnName = Convert.ToString(dataRow["ColumnName"]);
                                DataColumn column = new DataColumn(columnName, (Type)(dataRow["DataType"]));
                                column.Unique = (bool)(dataRow["IsUnique"]);
                                column.AllowDBNull = (bool)(dataRow["AllowDBNull"]);
                                column.AutoIncrement = (bool)(dataRow["IsAutoIncrement"]);
                                tbl.Columns.Add(column);
                            }
                        }

                        i = 0;
                        values = new object[Myreader.FieldCount];

                        while (Myreader.Read())
                        {
                            if (topRecord != 0)
                            {
                                if (i == topRecord)
                                {
                                    break;
                                }
                            }
                            values = new object[Myreader.FieldCount];
                            Myreader.GetValues(values);
                            tbl.LoadDataRow(values, true);
                            i = i + 1;
                        }

                        CloseConnection("MYSQL");
                        break;
                    case ("ODBC"):
                        clsConstants.ODBCcon = new OdbcConnection(ServerConnstr);
                        OpenConnection("ODBC", ServerConnstr);

                        OdbcCommand odbccmd = new OdbcCommand(Query, clsConstants.ODBCcon);
                        OdbcDataReader odbcreader = odbccmd.ExecuteReader(CommandBehavior.CloseConnection);

                        tbl = new DataTable();
                        tbl.TableName = TblName;
                        schemaTable = odbcreader.GetSchemaTable();
                        if (schemaTable != null)
                        {
                            foreach (DataRow dataRow in schemaTable.Rows)
                            {
                                string columnName = Convert.ToString(dataRow["ColumnName"]);
                                DataColumn column = new DataColumn(columnName, (Type)(dataRow["DataType"]));
                                column.Unique = (bool)(dataRow["IsUnique"]);
                                column.AllowDBNull = (bool)(dataRow["AllowDBNull"]);
                                column.AutoIncrement = (bool)(dataRow["IsAutoIncrement"]);
                                tbl.Columns.Add(column);
                            }
                        }

                        i = 0;
                        values = new object[odbcreader.FieldCount];

                        while (odbcreader.Read())
                        {
                            if (topRecord != 0)
                            {
                                if (i == topRecord)
                                {
                                    break;
                                }
                            }
                            values = new object[odbcreader.FieldCount];
                            odbcreader.GetValues(values);
                            tbl.LoadDataRow(values, true);
                            i = i + 1;
                        }

                        CloseConnection("ODBC");
                        break;
                        //for SQLSERVER
                    case ("SQL"):
                        clsConstants.Sqlcon = new SqlConnection(ServerConnstr);
                        OpenConnection("SQL", ServerConnstr);

                        SqlCommand sqlcmd = new SqlCommand(Query, clsConstants.Sqlcon);
                        SqlDataReader sqlreader = sqlcmd.ExecuteReader(CommandBehavior.CloseConnection);

                        tbl = new DataTable();
                        tbl.TableName = TblName;
                        schemaTable = sqlreader.GetSchemaTable();
                        if (schemaTable != null)
                        {
                            foreach (DataRow dataRow in schemaTable.Rows)
                            {
                                string columnName = Convert.ToString(dataRow["ColumnName"]);
                                DataColumn column = new DataColumn(columnName, (Type)(dataRow["DataType"]));
                                column.Unique = (bool)(dataRow["IsUnique"]);
                                column.AllowDBNull = (bool)(dataRow["AllowDBNull"]);
                                column.AutoIncrement = (bool)(dataRow["IsAutoIncrement"]);
                                tbl.Columns.Add(column);
                            }
                        }

                        i = 0;
                        values = new object[sqlreader.FieldCount];

                        while (sqlreader.Read())
                        {
                            if (topRecord != 0)
                            {
                                if (i == topRecord)
                                {
                                    break;
                                }
                            }
                            values = new object[sqlreader.FieldCount];
                            sqlreader.GetValues(values);
                            tbl.LoadDataRow(values, true);
                            i = i + 1;
                        }

                        CloseConnection("SQL");
                        break;


                }
            }
            catch (Exception e)
            {
                // Any failure shows the message and returns whatever tbl holds: null if the
                // failure came before the table was created, otherwise the rows loaded so far.
                MessageBox.Show(e.Message);
            }
            return tbl;
        }


        //Fills the dataset from the given OLEDB connection
        public static object OpenRecordsetEditable(DataSet ds, string Source, OleDbConnection MyCn, string tblName="", double minindex=0, double maxindex=0)
        {
            // Fills ds through the connection the caller passes in, with no command time limit. On
            // success the row count is returned boxed as int; after a caught error a new plain
            // object is returned instead.
            object dataRecordSet = new object();
            int DataAdpterreturn = 0;
            try
            {
                OleDbCommand objCommand = new OleDbCommand(Source, MyCn);
                objCommand.CommandTimeout = 0;
                //creating data adapter Object 
                OleDbDataAdapter da = new OleDbDataAdapter(objCommand);

                // With both indexes 0 the whole result is loaded. Otherwise minindex is the start
                // record and maxindex the maximum record count; Convert.ToInt32 rounds them to the
                // nearest integer, with halves going to the even one, so 2.5 gives 2 and 3.5 gives
                // 4.
                if ((minindex == 0 && maxindex == 0))
                {
                    if (String.IsNullOrEmpty(tblName))
                    {
                        DataAdpterreturn = da.Fill(ds);
                    }
                    else
                    {
                        DataAdpterreturn = da.Fill(ds, tblName);
                    }

                }
                else
                {
                    if (String.IsNullOrEmpty(tblName))
                    {
                        DataAdpterreturn = da.Fill(ds, System.Convert.ToInt32(minindex), System.Convert.ToInt32(maxindex), "");
                    }
                    else
                    {
                        DataAdpterreturn = da.Fill(ds, System.Convert.ToInt32(minindex), System.Convert.ToInt32(maxindex), tblName);
                    }

                }

                return DataAdpterreturn;
            }
            catch (SqlException exc)
            {
                MessageBox.Show(exc.Message + exc.Number);
            }
            catch (Exception exp)
            {
                // When the message reports a numerical value too large, the named table, which may
                // be partly filled, is removed from ds. Every other error is shown together with
                // the failing query text.
                if (exp.Message.Contains("The numerical value is too large"))
                {
                    string tmp = "";
                    string[] split = MyCn.ConnectionString.Split(';');
                    if (split[0].Contains("Provider"))
                    {
                        for (int i = 1; i <= split.Length - 1; i++)
                        {
                            if (String.IsNullOrEmpty(tmp.ToString())) { tmp = split[i].ToString(); }
                            else { tmp = tmp.ToString() + ";" + split[i].ToString(); }

                        }
                    }
                    else
                    {
                        for (int i = 0; i <= split.Length - 1; i++)
                        {
                            if (!split[i].Contains("Provider"))
                            {
                                if (String.IsNullOrEmpty(tmp.ToString())) { tmp = split[i].ToString(); }
                                else { tmp = tmp.ToString() + ";" + split[i].ToString(); }

                            }
                        }
                    }

                    if (ds.Tables.Contains(tblName)) { ds.Tables.Remove(tblName); }

                }
                else
                {
                    MessageBox.Show("Query :" + Source + "\n" + exp.Message, "Error : OpenRecordsetEditable");
                }




            }
            object returnObject = new object();
            return returnObject;
        }

        public static object GetDataSet(string ConnType, DataSet ds, string sqlSource, string ConStr, string TblName, int minRecord, int maxRecord)
        {
            // Paged variant. With a table name, minRecord is the zero-based start record and
            // maxRecord the most records to load, so minRecord 100 and maxRecord 50 add rows 100
            // to 149 of the result. An empty TblName ignores both and loads everything. Here the
            // OLEDB branch fills through an adapter built from ConStr rather than the shared
            // connection.
            double RecordCount = 0;
            try
            {
                switch (ConnType)
                {
                    case ("MYSQL"):
                        MySqlDataAdapter dadapter = new MySqlDataAdapter(sqlSource, ConStr);
                        if (TblName == "")
                            RecordCount = dadapter.Fill(ds);
                        else
                            RecordCount = dadapter.Fill(ds, minRecord, maxRecord, TblName);
                        break;
                    case ("ODBC"):
                        OdbcDataAdapter dadaptero = new OdbcDataAdapter(sqlSource, ConStr);
                        if (TblName == "")
                            RecordCount = dadaptero.Fill(ds);
                        else
                            RecordCount = dadaptero.Fill(ds, minRecord, maxRecord, TblName);
                        break;
                    case ("OLEDB"):
                        OleDbDataAdapter dadaptero1 = new OleDbDataAdapter(sqlSource, ConStr);
                        if (TblName == "")
                            RecordCount = dadaptero1.Fill(ds);
                        else
                            RecordCount = dadaptero1.Fill(ds, minRecord, maxRecord, TblName);
                        break;
                    case ("SQL"):
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Closed)
                        {
                            clsConstants.Sqlcon.Open();
                        }
                        if (clsConstants.Sqlcon.State == System.Data.ConnectionState.Open)
                        {
                            SqlDataAdapter sqldadapter = new SqlDataAdapter(sqlSource, clsConstants.Sqlcon);
                            if (TblName == "")
                                RecordCount = sqldadapter.Fill(ds);
                            else
                                RecordCount = sqldadapter.Fill(ds, minRecord, maxRecord, TblName);
                        }
                        break;


                }

            }
            catch (Exception exp)
            {
                throw exp;
            }
            return RecordCount;

        }

        //returns the Rights of the user for the report
        public static string GetReportRights(string strConnectionString, string reportId, int userId)
        {
            try
            {
                // Opens its own OLE DB connection from strConnectionString, independent of the
                // shared one, and does not touch clsConstants.
                string returnStr = string.Empty;

                OleDbConnection connection = null;

                // create a request object
                connection = new OleDbConnection(strConnectionString);

                if (connection.State == System.Data.ConnectionState.Closed)
                {
                    connection.Open();
                }
                OleDbCommand command = connection.CreateCommand();
                // OLE DB binds ? placeholders by position, so the names passed to AddWithValue are
                // labels only and the order of the Add calls must match the order in the text. A
                // null reportId is sent as an empty string.
                command.CommandText = "select RptRights from UserReportRights where RptId = ? and UserID = ?";
                command.Parameters.AddWithValue("@RptId", (object)reportId ?? string.Empty);
                command.Parameters.AddWithValue("@UserID", userId);
                // With no matching row ExecuteScalar gives null, and Convert.ToString turns that
                // into an empty string; a database NULL also comes back as an empty string.
                returnStr = System.Convert.ToString(command.ExecuteScalar());
               
                return returnStr;

            }
            catch (Exception exp)
            {
                throw exp;
            }
        }

        #region Encryption
        /// <summary>
        /// Get a Decrypted Connection String 
        /// </summary>
        /// <param name="SvrConStr">Connstr to Decrypt</param>
        /// <returns></returns>
        public static string DecConnStr(string SvrConStr)
        {
            // For each semicolon-separated segment containing Password, the text after Password=
            // is decrypted with clsCommon.DecPass, and every occurrence of the encrypted text in
            // the whole string is replaced by the result. Segments without Password are left as
            // they are.
            string passStr, MyConStrPass;

            try
            {
                passStr = "";
                MyConStrPass = "";
                string[] ServBreakPoint = SvrConStr.ToString().Split(';');

                for (int k = 0; k <= ServBreakPoint.Length - 1; k++)
                {
                    if (ServBreakPoint[k].ToString().Contains("Password"))
                    {
                        // Decrypt the Password
                        passStr = ServBreakPoint[k].ToString().Split(new string[] { "Password=" }, StringSplitOptions.RemoveEmptyEntries)[0].ToString();

                        passStr = clsCommon.DecPass(passStr , "<connection-key>");
                        // The replacement works on the whole string, not just the segment, so for
                        // Password=ENC every other occurrence of ENC in the string is replaced as
                        // well.
                        SvrConStr = SvrConStr.ToString().Replace(ServBreakPoint[k].ToString().Split(new string[] { "Password=" }, StringSplitOptions.RemoveEmptyEntries)[0].ToString(), passStr);
                    }

                    // An Integrated Security setting with an empty quoted value, together with its
                    // semicolon, is removed from the string.
                    if (ServBreakPoint[k].ToString().Contains("Integrated Security=\""))
                    {
                        SvrConStr = SvrConStr.ToString().Replace("Integrated Security=\"\";","");

                    }
                }
            }

            catch (Exception)
            {
                // On any failure a message is shown, and the string is returned as far as it had
                // been processed.
                DevExpress.XtraEditors.XtraMessageBox.Show("Connection string is not in correct format", "1Key", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Error);
            }
            return SvrConStr;
        }

        /// <summary>
        ///  Method to return Encry Connection String 
        /// </summary>
        /// <param name="ServerConnStr">connstr to Enc</param>
        /// <returns></returns>
        public static string EncConnStr(string ServerConnStr)
        {
            // Counterpart of DecConnStr: the value of each segment containing Password is passed
            // through clsCommon.EncPass with the same key argument, and the result is put in its
            // place.
            string passStr, MyConStrPass;

            try
            {
                passStr = "";
                MyConStrPass = "";

                string[] ServBreakPoint = ServerConnStr.ToString().Split(';');
               
                for (int k = 0; k <= ServBreakPoint.Length - 1; k++)
                {
                    if (ServBreakPoint[k].ToString().Contains("Password"))
                    {
                        // Encrypt the Connection PAssword
                        MyConStrPass = ServBreakPoint[k].ToString().Split('=')[1].ToString();
                        passStr = clsCommon.EncPass(MyConStrPass, "<connection-key>");
                        ServerConnStr = ServerConnStr.Replace(MyConStrPass, passStr);
                       
                    }
                }

            }

            catch (Exception)
            {

                DevExpress.XtraEditors.XtraMessageBox.Show("Connection string is not in correct format", "1Key", MessageBoxButtons.OK, MessageBoxIcon.Error);
            }

            return ServerConnStr;
        }
        #endregion
    }
}
