using System;
using System.Data;
using System.Data.OleDb;
using System.Data.SqlClient;

using MySql.Data.MySqlClient;

namespace VelleVo.Classes
{
    public static class dbDRATANIX
    {
         
        #region Variables

        public static string ConnstrP = "";

        #endregion
        #region Properties

        /// <summary>
        /// Main Connection String Property
        /// </summary>
        public static String PConStr
        {
            set { ConnstrP = value; }
            get
            {
                string uniVar;
                uniVar = ConnstrP;
                return uniVar;
            }
        }

        #endregion

        #region Routines to Open the Connection string and Close it

        /// <summary>
        /// Overloaded Function to Open A Connection using the main connection string
        /// </summary>
        /// <param name="Mscon"> Mysql Connection Variable</param>
        public static void OpenConnection(MySqlConnection Mscon)
        {
            try
            {
                Mscon.ConnectionString = dbDRATANIX.PConStr;
                Mscon.Open();
            }
            catch (Exception ex)
            {
                throw (ex);
            }
        }


        /// <summary>
        /// Overloaded Funtion to Open a Connection Using Connection String
        /// </summary>
        /// <param name="MsConn">Mysql Connection</param>
        /// <param name="conStr">Connection String</param>
        public static void OpenConnection(MySqlConnection MsConn, string conStr)
        {
            try
            {
                MsConn.ConnectionString = conStr;
                MsConn.Open();
            }
            catch (Exception ex)
            {
                throw (ex);
            }
        }


        /// <summary>
        /// Overloaded Odbc Function to Open Connection using the main connection string
        /// </summary>
        /// <param name="odbcConn">Odbc Connection</param>
        public static void OpenConnection(System.Data.Odbc.OdbcConnection odbcConn)
        {
            try
            {
                odbcConn.ConnectionString = dbDRATANIX.PConStr;
                odbcConn.ConnectionTimeout = 0;
                odbcConn.Open();
            }
            catch (Exception ex)
            {
                throw (ex);
            }
        }


        /// <summary>
        /// Overloaded Odbc Function to Open Connection using Connection String
        /// </summary>
        /// <param name="odbcConn">Odbc Connection</param>
        /// <param name="conStr">Connection String</param>
        public static void OpenConnection(System.Data.Odbc.OdbcConnection odbcConn, string conStr)
        {
            try
            {
                odbcConn.ConnectionString = conStr;
                odbcConn.ConnectionTimeout = 0;
                odbcConn.Open();
            }
            catch (Exception ex)
            {
                throw (ex);
            }
        }


        /// <summary>
        /// Overloaded OLEDB Function to Open a Connection
        /// </summary>
        /// <param name="OLEDBConn">OLEDB Connecton</param>
        public static void OpenConnection(System.Data.OleDb.OleDbConnection OLEDBConn)
        {
            try
            {
                OLEDBConn.Open();
            }
            catch (Exception)
            {
                throw;
            }
        }


        /// <summary>
        /// Overloaded Oledb Fcuntion to Open a Connection using Connection String
        /// </summary>
        /// <param name="OLEDBConn">OLEDB Connection</param>
        /// <param name="conStr">Connection String</param>
        public static void OpenConnection(System.Data.OleDb.OleDbConnection OLEDBConn, string conStr)
        {
            try
            {
                conStr += ";Connect Timeout=0";
                OLEDBConn.ConnectionString = conStr;
                OLEDBConn.Open();
            }
            catch (Exception ex)
            {
                throw (ex);
            }
        }


        /// <summary>
        /// Mysql Function to Close the Open Connection
        /// </summary>
        /// <param name="MsConn"> Mysql Connection Variable</param>
        public static Boolean CloseConnection(MySqlConnection MsConn)
        {
            Boolean CloseConnection;
            try
            {
                if (MsConn.State != ConnectionState.Closed)
                {
                    MsConn.Close();
                }
                CloseConnection = true;
            }
            catch (Exception)
            {
                CloseConnection = false;
            }
            return CloseConnection;
        }


        /// <summary>
        /// Routine for Closing an Open Odbc Connection
        /// </summary>
        /// <param name="odbcConn">Odbc Connection Variable</param>
        public static Boolean CloseConnection(System.Data.Odbc.OdbcConnection odbcConn)
        {
            Boolean CloseConnection;
            try
            {
                if (odbcConn.State != ConnectionState.Closed)
                {
                    odbcConn.Close();
                }
                CloseConnection = true;
            }
            catch (Exception)
            {
                CloseConnection = false;
            }
            return CloseConnection;
        }


        /// <summary>
        /// Routine for Closing an OLEDB connection
        /// </summary>
        /// <param name="OLEDBConn">OLEDB Connection Variable</param>
        public static Boolean CloseConnection(System.Data.OleDb.OleDbConnection OLEDBConn)
        {
            Boolean CloseConnection;
            try
            {
                if (OLEDBConn.State != ConnectionState.Closed)
                {
                    OLEDBConn.Close();
                }
                CloseConnection = true;
            }
            catch (Exception)
            {
                CloseConnection = false;
            }
            return CloseConnection;
        }

        #endregion

        #region Routines to Open a Dataset from a Passed DataSource

        /// <summary>
        /// Routine to start a dataset
        /// </summary>
        /// <param name="ds">Dataset to be filled</param>
        /// <param name="sqlSource">Sql Statement</param>
        /// <param name="Mscon">MySQL Connection variable</param>
        /// <param name="Rows">Number of Rows to be read to the dataset. Start value will automatically be 0</param>
        /// <param name="tblNm">Table name in the dataset.</param>
        public static object OpenDataset(DataSet ds, string sqlSource, MySqlConnection Mscon, int Rows, string tblNm)
        {
            Double rec;

            dynamic msSQlCmd = new MySqlCommand(sqlSource, Mscon);
            msSQlCmd.CommandTimeout = 0;
            MySqlDataAdapter Adptr = new MySqlDataAdapter(msSQlCmd);
            if (string.IsNullOrEmpty(tblNm))
            {
                rec = Adptr.Fill(ds, 0, Rows, System.Data.Common.DbDataAdapter.DefaultSourceTableName);
            }
            else
            {
                rec = Adptr.Fill(ds, 0, Rows, tblNm);
            }
            return rec;

        }


        /// <summary>
        /// Routine to start a dataset
        /// </summary>
        /// <param name="ds">Dataset to be filled</param>
        /// <param name="sqlSource">Sql Statement</param>
        /// <param name="Mscon">MySQL Connection variable</param>
        /// <param name="tblNm">Table name in the dataset. If empty, the default table is filled.</param>
        public static object OpenDataset(DataSet ds, string sqlSource, MySqlConnection Mscon, string tblNm)
        {
            Double rec = 0;
            dynamic msSQlCmd = new MySqlCommand(sqlSource, Mscon);
            msSQlCmd.CommandTimeout = 0;
            MySqlDataAdapter Adptr = new MySqlDataAdapter(msSQlCmd);
            if (string.IsNullOrEmpty(tblNm))
            {
                rec = Adptr.Fill(ds);
            }
            else
            {
                rec = Adptr.Fill(ds, tblNm);
            }
            return rec;
        }


        /// <summary>
        /// Routine to open a Dataset from a Odbc Connect with connection string as parameter
        /// </summary>
        public static object OpenDataset(DataSet ds, string sqlSource, string conStr, int Rows, string tblNm)
        {
            object Adptr = null;
            Adptr = new object();
            Double rec = 0;
            try
            {
                System.Data.Odbc.OdbcDataAdapter Adptr1 = new System.Data.Odbc.OdbcDataAdapter(sqlSource, conStr);
                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr1.Fill(ds);
                }
                else
                {
                    rec = Adptr1.Fill(ds, 0, Rows, tblNm);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return rec;
        }


        /// <summary>
        /// Routine to open a Dataset from a Odbc Connect with connection string as parameter
        /// </summary>
        public static object OpenDataset(DataSet ds, string sqlSource, string conStr, string tblNm)
        {
            Double rec = 0;

            try
            {
                System.Data.Odbc.OdbcDataAdapter Adptr = new System.Data.Odbc.OdbcDataAdapter(sqlSource, conStr);
                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Fill(ds);
                }
                else
                {
                    rec = Adptr.Fill(ds, tblNm);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return rec;
        }


        /// <summary>
        /// Routine to open a Dataset from a OPen Odbc Connection with Number of rows to be read as Parameter
        /// </summary>
        public static object OpenDataset(DataSet ds, string sqlSource, System.Data.Odbc.OdbcConnection mCn, int Rows, string tblNm)
        {
            Double rec = 0;

            try
            {
                dynamic msSQlCmd = new System.Data.Odbc.OdbcCommand(sqlSource, mCn);
                msSQlCmd.CommandTimeout = 0;
                System.Data.Odbc.OdbcDataAdapter Adptr = new System.Data.Odbc.OdbcDataAdapter(msSQlCmd);
                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Fill(ds);
                }
                else
                {
                    rec = Adptr.Fill(ds, 0, Rows, tblNm);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return rec;
        }


        /// <summary>
        /// Routine to open a Dataset from a OPen Odbc Connection without Number of rows to be read as Parameter
        /// </summary>
        public static object OpenDataset(DataSet ds, string sqlSource, System.Data.Odbc.OdbcConnection mCn, string tblNm)
        {
            Double rec = 0;
            try
            {
                dynamic msSQlCmd = new System.Data.Odbc.OdbcCommand(sqlSource, mCn);
                msSQlCmd.CommandTimeout = 0;
                System.Data.Odbc.OdbcDataAdapter Adptr = new System.Data.Odbc.OdbcDataAdapter(msSQlCmd);
                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Fill(ds);
                }
                else
                {
                    rec = Adptr.Fill(ds, tblNm);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return rec;
        }


        /// <summary>
        /// Routine to Open a DataSet from a Open OLEDB connection
        /// </summary>
        public static object OpenDataset(DataSet ds, string sqlSource, System.Data.OleDb.OleDbConnection mCn, int Rows, string tblNm)
        {
            Double rec = 0;
            try
            {
                dynamic msSQlCmd = new System.Data.OleDb.OleDbCommand(sqlSource, mCn);
                msSQlCmd.CommandTimeout = 0;
                System.Data.OleDb.OleDbDataAdapter Adptr = new System.Data.OleDb.OleDbDataAdapter(msSQlCmd);

                if (tblNm == "")
                {
                    rec = Adptr.Fill(ds);
                }
                else
                {
                    rec = Adptr.Fill(ds, 0, Rows, tblNm);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return rec;
        }


        /// <summary>
        /// Routine to Open a DataSet from a Open OLEDB connection
        /// </summary>
        public static object OpenDataset(DataSet ds, string sqlSource, System.Data.OleDb.OleDbConnection mCn, string tblNm)
        {
            Double rec = 0;

            try
            {
                dynamic msSQlCmd = new System.Data.OleDb.OleDbCommand(sqlSource, mCn);
                msSQlCmd.CommandTimeout = 0;
                System.Data.OleDb.OleDbDataAdapter Adptr = new System.Data.OleDb.OleDbDataAdapter(msSQlCmd);
                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Fill(ds);
                }
                else
                {
                    rec = Adptr.Fill(ds, tblNm);
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return rec;
        }

        #endregion

        #region Routines to Update a dataset/table

        public static int dbUpdate(DataSet ds, MySqlConnection Mscon, string sqlSource, string tblNm)
        {
            int rec = 0;
            MySqlDataAdapter Adptr = new MySqlDataAdapter();

            try
            {
                Adptr = new MySqlDataAdapter(sqlSource, Mscon);
                MySqlCommandBuilder Cb = new MySqlCommandBuilder(Adptr);

                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Update(ds);
                }
                else
                {
                    rec = Adptr.Update(ds, tblNm);
                }

            }
            catch (Exception ex)
            {
                throw ex;
            }

            return rec;

        }


        /// <summary>
        /// Routine to Update database using the dataset with Dynamic SQL Generation
        /// </summary>
        /// <param name="ds">Dataset which has the Updated Records</param>
        /// <param name="cn">Open Odbc Connegction</param>
        /// <param name="sqlSource">Sql Source to the Dataset</param>
        /// <param name="tblNm">Table to be Stored in the Dataset</param>
        public static int dbUpdate(DataSet ds, System.Data.Odbc.OdbcConnection cn, string sqlSource, string tblNm)
        {
            int rec = 0;
            System.Data.Odbc.OdbcDataAdapter Adptr = new System.Data.Odbc.OdbcDataAdapter();
            try
            {
                Adptr = new System.Data.Odbc.OdbcDataAdapter(sqlSource, cn);
                System.Data.Odbc.OdbcCommandBuilder Cb = new System.Data.Odbc.OdbcCommandBuilder(Adptr);

                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Update(ds);
                }
                else
                {
                    rec = Adptr.Update(ds, tblNm);
                }

            }
            catch (Exception ex)
            {
                throw ex;
            }

            return rec;

        }


        /// <summary>
        /// Routine to Update Database using the dataset with Dynamic SQL Generation
        /// </summary>
        /// <param name="ds">Dataset which has the Updated Records</param>
        /// <param name="cn">Open OLEDB Connegction</param>
        /// <param name="sqlSource">Sql Source to the Dataset</param>
        /// <param name="tblNm">Table to be Stored in the Dataset</param>
        public static int dbUpdate(DataSet ds, System.Data.OleDb.OleDbConnection cn, string sqlSource, string tblNm)
        {
            int rec = 0;
            System.Data.OleDb.OleDbDataAdapter Adptr = new System.Data.OleDb.OleDbDataAdapter();

            try
            {
                Adptr = new System.Data.OleDb.OleDbDataAdapter(sqlSource, cn);
                System.Data.OleDb.OleDbCommandBuilder Cb = new System.Data.OleDb.OleDbCommandBuilder(Adptr);

                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Update(ds);
                }
                else
                {
                    rec = Adptr.Update(ds, tblNm);
                }

            }
            catch (Exception ex)
            {
                throw ex;
            }

            return rec;

        }


        #endregion

        #region Routines to Execute a Command
        /// <summary>
        /// Routine to Execute a command with Non Query
        /// </summary>
        public static object ExecuteCmd(string sqlSource, MySqlConnection Mscon)
        {
            object obj = null;
            try
            {
                if (Mscon.State == ConnectionState.Open)
                {
                    dynamic msSQlCmd = new MySqlCommand(sqlSource, Mscon);
                    msSQlCmd.CommandTimeout = 0;
                    obj = msSQlCmd.ExecuteNonQuery();
                }
                else
                {
                    throw new Exception("Command Can't Be Executed");
                }
            }
            catch (Exception)
            {
                throw;
            }
            return obj;
        }


        /// <summary>
        /// Routine to Execute Command using Odbc Connection wit non query
        /// </summary>
        /// <param name="sqlSource">Sql Query to be Executed</param>
        /// <param name="conn">Odbc Connection to Execute the Command</param>
        public static object ExecuteCmd(string sqlSource, System.Data.Odbc.OdbcConnection conn)
        {
            object obj = null;
            try
            {
                if (conn.State == ConnectionState.Open)
                {
                    dynamic msSQlCmd = new System.Data.Odbc.OdbcCommand(sqlSource, conn);
                    msSQlCmd.CommandTimeout = 0;
                    obj = msSQlCmd.ExecuteNonQuery();
                }
                else
                {
                    throw new Exception("Command Can't Be Executed");
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return obj;
        }


        /// <summary>
        /// Routine to Execute Command using OLEDB Connection with non query
        /// </summary>
        /// <param name="sqlSource">Sql Query to be Executed</param>
        /// <param name="conn">OLEDB Connection to Execute the Command</param>
        public static object ExecuteCmd(string sqlSource, System.Data.OleDb.OleDbConnection conn)
        {
            object obj = null;
            try
            {
                if (conn.State == ConnectionState.Open)
                {
                    dynamic msSQlCmd = new System.Data.OleDb.OleDbCommand(sqlSource, conn);
                    msSQlCmd.CommandTimeout = 0;
                    obj = msSQlCmd.ExecuteNonQuery();
                }
                else
                {
                    throw new Exception("Command Can't Be Executed");
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return obj;
        }


        /// <summary>
        /// Routine to Execute a command with Scalar Query
        /// </summary>
        public static object ExecuteCmdScalar(string sqlSource, MySqlConnection Mscon)
        {
            object obj = null;
            try
            {
                if (Mscon.State == ConnectionState.Open)
                {
                    dynamic msSQlCmd = new MySqlCommand(sqlSource, Mscon);
                    msSQlCmd.CommandTimeout = 0;
                    obj = msSQlCmd.ExecuteScalar();
                }
                else
                {
                    throw new Exception("Command Can't Be Executed");
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return obj;
        }


        /// <summary>
        /// Routine to Execute Command using Odbc Connection with scalar query
        /// </summary>
        /// <param name="sqlSource">Sql Query to be Executed</param>
        /// <param name="conn">Odbc Connection to Execute the Command</param>
        public static object ExecuteCmdScalar(string sqlSource, System.Data.Odbc.OdbcConnection conn)
        {
            object obj = null;
            try
            {
                if (conn.State == ConnectionState.Open)
                {
                    System.Data.Odbc.OdbcCommand msSQlCmd = new System.Data.Odbc.OdbcCommand(sqlSource, conn);
                    msSQlCmd.CommandTimeout = 0;
                    obj = msSQlCmd.ExecuteScalar();
                }
                else
                {
                    throw new Exception("Command Can't Be Executed");
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return obj;
        }


        /// <summary>
        /// Routine to Execute Command using OLEDB Connection with scalar query
        /// </summary>
        /// <param name="sqlSource">Sql Query to be Executed</param>
        /// <param name="conn">OLEDB Connection to Execute the Command</param>
        public static object ExecuteCmdScalar(string sqlSource, System.Data.OleDb.OleDbConnection conn)
        {
            object obj = null;
            try
            {
                if (conn.State == ConnectionState.Open)
                {
                    dynamic msSQlCmd = new System.Data.OleDb.OleDbCommand(sqlSource, conn);
                    msSQlCmd.CommandTimeout = 0;
                    obj = msSQlCmd.ExecuteScalar();
                }
                else
                {
                    throw new Exception("Command Can't Be Executed");
                }
            }
            catch (Exception ex)
            {
                throw ex;
            }
            return obj;
        }


        #endregion

        #region Routines to Open a DataTable from a Passed DataSource

        public static object OpenDataTable(DataTable dt, string sqlSource, MySqlConnection Mscon, string tblNm)
        {
            Double rec = 0;
            dt.TableName = tblNm;
            dynamic msSQlCmd = new MySqlCommand(sqlSource, Mscon);
            msSQlCmd.CommandTimeout = 0;
            MySqlDataAdapter Adptr = new MySqlDataAdapter(msSQlCmd);

            if (string.IsNullOrEmpty(tblNm))
            {
                rec = Adptr.Fill(dt);
            }
            else
            {
                rec = Adptr.Fill(dt);
            }
            return rec;
        }


        /// <summary>
        /// Routine to open a DataTable from a Odbc Connect with connection string as parameter
        /// </summary>
        public static object OpenDataTable(DataTable dt, string sqlSource, string conStr, string tblNm)
        {
            Double rec = 0;
            dt.TableName = tblNm;

            try
            {
                System.Data.Odbc.OdbcDataAdapter Adptr = new System.Data.Odbc.OdbcDataAdapter(sqlSource, conStr);
                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Fill(dt);
                }
                else
                {
                    rec = Adptr.Fill(dt);
                }
            }
            catch (Exception)
            {
                throw;
            }
            return rec;
        }
        /// <summary>
        /// Routine to open a DataTable from a OPen Odbc Connection
        /// </summary>
        public static object OpenDataTable(DataTable dt, string sqlSource, System.Data.Odbc.OdbcConnection mCn, string tblNm)
        {
            Double rec = 0;
            dt.TableName = tblNm;
            try
            {
                dynamic msSQlCmd = new System.Data.Odbc.OdbcCommand(sqlSource, mCn);
                msSQlCmd.CommandTimeout = 0;
                System.Data.Odbc.OdbcDataAdapter Adptr = new System.Data.Odbc.OdbcDataAdapter(msSQlCmd);
                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Fill(dt);
                }
                else
                {
                    rec = Adptr.Fill(dt);
                }
            }
            catch (Exception)
            {
                throw;
            }
            return rec;
        }


        /// <summary>
        /// Routine to Open a DataTable from a Open OLEDB connection
        /// </summary>
        public static object OpenDataTable(DataTable dt, string sqlSource, System.Data.OleDb.OleDbConnection mCn, string tblNm)
        {
            Double rec = 0;
            dt.TableName = tblNm;

            try
            {
                dynamic msSQlCmd = new System.Data.OleDb.OleDbCommand(sqlSource, mCn);
                msSQlCmd.CommandTimeout = 0;
                System.Data.OleDb.OleDbDataAdapter Adptr = new System.Data.OleDb.OleDbDataAdapter(msSQlCmd);
                if (string.IsNullOrEmpty(tblNm))
                {
                    rec = Adptr.Fill(dt);
                }
                else
                {
                    rec = Adptr.Fill(dt);
                }
            }
            catch (Exception)
            {
                throw;
            }
            return rec;
        }


        #endregion

    }
}
