/*
 * Reads the report XML stored in the first row of SystemReport and parses it into a new DataSet
 * whose tables are built from that XML. The shared OLEDB connection is opened here and is closed
 * in the finally block whether parsing succeeds or throws.
 */
#region "Using"
using System;
using System.Xml;
using System.Data;
using System.Windows.Forms;
#endregion

namespace VelleVo.Classes
{
    public static partial class clsQuery
    {
        private static string cmdStr = "";
        /// <summary>
        /// One DataSet shared by the static query methods of this class; they read, drop and refill
        /// named tables in it, and two of them return it.
        /// </summary>
        private static DataSet ds = new DataSet();

        public static string strDomainconst = "Select * From DomainMaster";
        public static string StrDomUserRights = "Select * From UserRights Where 1=2";
        private static string showConnstr = "";
        public static string strUserGroup = "";
        public static string strUserGroupSchema = "Select * From UserGroupMaster Where 1=2";
        private static string strParamQuery = "";

        public static string strStaticQuery = "";

        #region "public static DataSet LoadXML(string conStr)"
        public static DataSet LoadXML(string conStr)
        {
            DataSet u_dDataSet;
            DataSet dDataSet;
            XmlDocument doc;
            string mCaption;
            string cmdText;
            System.Xml.XmlTextReader XMLReader;

            try
            {
                u_dDataSet = new DataSet();
                dDataSet = new DataSet();
                doc = new XmlDocument();

                clsData.ConnectionType("OLEDB", conStr);
                clsConstants.OLEDBcon.Open();

                if (clsConstants.OLEDBcon.State == ConnectionState.Open)
                {
                    clsData.OpenConnection("OLEDB",conStr);

                    cmdText = "SELECT [RptXml] FROM SystemReport";
                    clsData.GetDataSet("OLEDB", u_dDataSet, cmdText, conStr, "SystemReport");

                    mCaption = null;
                    // A DBNull cell leaves mCaption null; an empty result table makes Rows[0]
                    // throw before this check runs.
                    if (!Convert.IsDBNull(u_dDataSet.Tables[0].Rows[0]["RptXml"]))
                    {
                        mCaption = u_dDataSet.Tables[0].Rows[0]["RptXml"].ToString().Trim();
                    }

                    XMLReader = new System.Xml.XmlTextReader(mCaption, System.Xml.XmlNodeType.Document, null);
                    // With no resolver, external DTDs and entities named in the stored XML are not
                    // fetched.
                    XMLReader.XmlResolver = null;

                    dDataSet.ReadXml(XMLReader);
                }
                // If the connection did not reach Open, the DataSet returned is empty.
                return dDataSet;
            }
            catch (Exception)
            {
                throw;
            }
            finally
            {
                if (clsConstants.OLEDBcon != null)
                {
                    clsConstants.OLEDBcon.Close();
                }
            }
        }
        #endregion
    }
}
