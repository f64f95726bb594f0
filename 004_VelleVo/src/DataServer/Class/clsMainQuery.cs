/*
 * Builds empty DataTable layouts for report metadata inside a DataSet the caller supplies. Each of
 * the three static methods works the same way: it removes any table with its name (DataServer,
 * RptLevel or RptColumn) and that table's rows, adds a new empty table with a fixed list of
 * columns, and returns the same DataSet object it was given. The methods share no state and can be
 * called in any order.
 */
using System;
using System.Collections.Generic;
using System.Data;

namespace DataServer.Class
{
    class clsMainQuery
    {
        public string StrQry = "";

        /// <summary>
        /// Add New Table for the Dataserver details and validity..
        /// </summary>
        public static DataSet getDataServerConn(DataSet ds)
        {
            DataTable dt;
            DataSet objdsDs;
            try
            {
                // The old table is removed first so that adding the new one does not fail on a
                // duplicate name. As a result, a second call throws away any rows loaded earlier
                // and leaves an empty table.
                if (ds.Tables.Contains("DataServer"))
                {
                    ds.Tables.Remove("DataServer");
                }
                dt = new DataTable("DataServer");
                // A column added by name alone gets the type string, so these date columns hold
                // text rather than DateTime values.
                dt.Columns.Add("ConnectionString");
                dt.Columns.Add("Provider");
                dt.Columns.Add("LastModifiedDateTime");
                dt.Columns.Add("CreatedDateTime");
                
                ds.Tables.Add(dt);
            }
            catch(Exception)
            {
                throw;
            }
            // This copies the reference, not the data, so the returned DataSet is the argument
            // itself, changed in place.
            objdsDs= ds;
            return objdsDs;
            
        }


        /// <summary>
        /// Add New Table for the Reporting level rows data details and validity..
        /// </summary>
        public static DataSet getRptLvlTable(DataSet ds)
        {
            DataTable dt;
            DataSet objdsDs;
            try
            {
                // If ds is null, the first access to ds.Tables throws a NullReferenceException,
                // and the catch block rethrows it unchanged.
                if (ds.Tables.Contains("RptLevel"))
                {
                    ds.Tables.Remove("RptLevel");
                }
                dt = new DataTable("RptLevel");
                dt.Columns.Add("RptID");
                dt.Columns.Add("RptName");
                dt.Columns.Add("RptLevelId");
                dt.Columns.Add("RptLevelNm");
                dt.Columns.Add("LevelHead");
                dt.Columns.Add("ParentLevelId");
                dt.Columns.Add("ParentKeys");
                dt.Columns.Add("ChildKeys");
                dt.Columns.Add("OwnerUser");
                // IsWrap is the only column in RptLevel with an explicit type. Every other column
                // is a string, so values such as RptLevelId and ParentLevelId compare as text.
                dt.Columns.Add("IsWrap",typeof(Boolean));
                dt.Columns.Add("Col_HeaderHeight");
                dt.Columns.Add("Query");
                dt.Columns.Add("FilterString");
                dt.Columns.Add("LastModifiedDateTime");
                dt.Columns.Add("CreatedDateTime");
                ds.Tables.Add(dt);
            }
            catch (Exception)
            {
                throw;
            }
            
            objdsDs = ds;
            return objdsDs;
        }


        /// <summary>
        /// Add New Table for the Reporting column rows data details and validity..
        /// </summary>
        public static DataSet getRptColTable(DataSet ds)
        {
            DataTable dt;
            DataSet objdsDs;
            try
            {
                if (ds.Tables.Contains("RptColumn"))
                {
                    ds.Tables.Remove("RptColumn");
                }
                dt = new DataTable("RptColumn");
                dt.Columns.Add("RptID");
                dt.Columns.Add("RptLevelId");
                dt.Columns.Add("RptColID");
                dt.Columns.Add("ColName");
                dt.Columns.Add("ColCaption");
                dt.Columns.Add("FieldName");
                dt.Columns.Add("ColumnType");
                // ColOrder is a string column, so sorting on it puts "10" before "2".
                // PivotAreaIndex, further down, is the numeric column.
                dt.Columns.Add("ColOrder");
                dt.Columns.Add("IsZeroToNull");
                dt.Columns.Add("IsPivot");
                dt.Columns.Add("PivotArea");
                dt.Columns.Add("GroupInterval");
                dt.Columns.Add("Interval");
                dt.Columns.Add("SummaryVariationType");
                dt.Columns.Add("FilterString");
                dt.Columns.Add("DisplayFmt");
                // From here on, columns carry explicit types. The Boolean flags take true, false
                // or DBNull, and PivotAreaIndex takes Int32 values.
                dt.Columns.Add("IsPercentage",typeof(Boolean));
                dt.Columns.Add("SummaryType",typeof(string));
                dt.Columns.Add("MultipleTotal",typeof(Boolean));
                dt.Columns.Add("SummaryVariation",typeof(string));
                dt.Columns.Add("IntervalGrouping",typeof(string));
                dt.Columns.Add("ActualData",typeof(Boolean));
                dt.Columns.Add("PivotAreaIndex",typeof(Int32));
                dt.Columns.Add("OwnerUser");
                dt.Columns.Add("CreatedDateTime");
                dt.Columns.Add("LastModifiedUserID");
                dt.Columns.Add("LastModifiedDateTime");
                ds.Tables.Add(dt);
            }
            catch (Exception)
            {
                throw;
            }
            objdsDs = ds;
            return objdsDs;
        }
    }

}
