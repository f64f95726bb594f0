/*
 * Builds report headings and links the per-level result tables, and fills query placeholders from
 * the shared parameter arrays in clsConstants. CreateRelation reads the level table of
 * clsCommonReportFun.dsRpt and uses FindParentId to skip the root level. It calls KeyMaker to
 * split each level's key lists, and KeyMaker reports how many keys it found through the shared
 * Keycnt field. CreateRelation also depends on strid, which must already hold one level id per
 * level row before it is called. FormatQuery rewrites a query for a backend code and also appends
 * to clsConstants.Parastr. PagingSet sets the shared maxRecord page size.
 */
using System;

using System.Data;
using System.Text.RegularExpressions;
using System.Windows.Forms;
using Microsoft.VisualBasic;
namespace VelleVo.Classes
{
    public static partial class clsCommon
    {
        #region Report Head

        /// <summary>
        /// Reads RptHead from the first RptMain row of clsCommonReportFun.dsRpt, so that table must
        /// hold at least one row or Rows[0] throws. For example, RptHead "Sales", dates
        /// "MM/DD/YYYY" and a company name "Co" give "Sales From  DD/MM/YYYY to DD/MM/YYYY - Co",
        /// with two spaces after From. The result is "" when the outer check is not entered.
        /// </summary>
        public static string setReportHeading(System.Data.DataSet dsRpt, string S_Date, string E_Date)
        {
            string strheading = "";
            string strsdate, strEdate;

            // The test runs on the string produced by Convert.ToString, so a DBNull RptHead
            // arrives here as an empty string rather than DBNull.
            if ((Information.IsDBNull(Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["RptHead"]).Trim())) == false)
            {
                // A non-empty start date selects the dated heading, and E_Date is then converted
                // as well. Both strings must contain two '/' or two '-' separators for
                // ConvertDateFmt to split them.
                if (S_Date != "")
                {
                    strsdate = ConvertDateFmt(S_Date);
                    strEdate = ConvertDateFmt(E_Date);
                    // In the dated branch the company name is appended whenever RptCoName is not
                    // null.
                    if (clsConstants.RptCoName != null)
                    {
                        strheading = Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["RptHead"]).Trim() + " From  " + strsdate + " to " + strEdate + " - " + clsConstants.RptCoName;
                    }
                    else
                    {
                        strheading = Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["RptHead"]).Trim() + " From  " + strsdate + " to " + strEdate;
                    }
                     // clsConstants.reporthead keeps the same heading without the company suffix,
                     // so other code can read the bare title and date range.
                     clsConstants.reporthead = Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["RptHead"]).Trim() + " From  " + strsdate + " to " + strEdate;
                    
                    // DateRange records which form was built: true here, and false in the undated
                    // branch below.
                    clsConstants.DateRange = true;
                }
                else
                {
                    // In the undated branch the company name is appended whenever RptCoName is not
                    // the empty string, a different test from the dated branch.
                    if (clsConstants.RptCoName != string.Empty)
                    {
                        strheading = Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["RptHead"]).Trim() + " - " + clsConstants.RptCoName;
                    }
                    else
                    {
                        strheading = Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["RptHead"]).Trim();
                    }

                     // The bare heading without dates or company name.
                     clsConstants.reporthead = Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["RptHead"]).Trim();
                    clsConstants.DateRange = false;
                }
            }
            
            return strheading;
        }
        #endregion

       

        
        #region New Relationship From rptLevels
        /// <summary>
        /// Returns the RptlevelId of the first rptlevel row whose RptlevelId equals its own
        /// ParentLevelId. The table marks its root level this way, with a self-parented row. If no
        /// row matches it returns "".
        /// </summary>
        public static string FindParentId(DataSet ds)
        {

            for (int i = 0; i <= ds.Tables["rptlevel"].Rows.Count - 1; i++)
            {
                // Rows where either id is DBNull are skipped, so a level with no parent can never
                // be taken as the root.
                if ((Information.IsDBNull(ds.Tables["rptlevel"].Rows[i]["RptlevelId"]) | Information.IsDBNull(ds.Tables["rptlevel"].Rows[i]["ParentLevelId"])) == false)
                {
                    // Both ids are trimmed before comparing, so "3 " and "3" count as equal.
                    if (Convert.ToString(ds.Tables["rptlevel"].Rows[i]["RptlevelId"]).Trim() == Convert.ToString(ds.Tables["rptlevel"].Rows[i]["ParentlevelId"]).Trim())
                    {
                        return Convert.ToString(ds.Tables["rptlevel"].Rows[i]["RptlevelId"]).Trim();
                    }
                }
            }
            // Empty result when no self-parented row exists. The caller then compares each level
            // id with "" instead of skipping a root.
            return "";
        }
        /// <summary>
        /// Adds one DataRelation to dsdata for each non-root level whose parent level's table
        /// exists and whose key columns can be resolved. It returns the same dsdata on success. It
        /// needs strid filled with the level ids in row order and dsdata tables named by those ids;
        /// FillingDataInDataSetOLEDBODBC does both just before it calls this method. RelationNames
        /// and RelationCnt are left describing the relations that were added.
        /// </summary>
        public static DataSet CreateRelation(DataSet dsdata)
        {
            DataSet ds = new DataSet();
            bool IsParentTableExist = false;

            // The root level is found in the shared clsCommonReportFun.dsRpt, not in dsdata.
            string rootLevel = FindParentId(clsCommonReportFun.dsRpt);
            string[] ColumnNames = new string[11];
            
            Int16 i = 0;
            Int16 cnt = 0;
            Int16 ParentCnt = 0;
            Int16 TableCount = 0;
            Int16 relcnt = 0;
            relcnt = 1;
            try
            {
                // A square array sized by the level count. Column 0 holds the relation name
                // (LevelHead) and column 1 holds the child table name; relcnt - 1 is the row being
                // filled.
                RelationNames = new string[clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows.Count, clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows.Count];
                for (i = 0; i <= clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows.Count - 1; i++)
                {
                    // The root level has no parent table, so no relation is created for it.
                    if (Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["RptLevelId"]) == rootLevel)
                    {
                        continue;
                    }
                    else
                    {
                        if ((Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["ParentLevelid"])) == false)
                        {
                            // Scans strid for the parent's level id. Its position cnt also
                            // identifies the parent's table in dsdata, because tables are named by
                            // strid entries.
                            for (cnt = 0; cnt <= clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows.Count - 1; cnt++)
                            {
                                if ((Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["ParentLevelid"])) == false)
                                {
                                    // A match sets ParentCnt and stops the scan. Each miss sets
                                    // IsParentTableExist to false, so after a scan with no match
                                    // the flag is false.
                                    if (strid[cnt] == Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["ParentLevelid"]))
                                    {
                                        ParentCnt = cnt;
                                        IsParentTableExist = true;
                                        break;
                                    }
                                    else
                                    {
                                        IsParentTableExist = false;
                                        continue;
                                    }
                                }
                                else
                                    continue;
                            }

                            // Only levels whose parent id was found in strid get a relation.
                            if (IsParentTableExist == true)
                            {
                                if ((Information.IsDBNull(Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["ParentKeys"]).Trim())) == false && (Information.IsDBNull(Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["ChildKeys"]).Trim())) == false)
                                {
                                    RelationNames[relcnt - 1, 0] = Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["LevelHead"]);
                                    // KeyMaker returns the split names and sets Keycnt as a side
                                    // effect. Keycnt must be read before the next KeyMaker call
                                    // overwrites it.
                                    ColumnNames = KeyMaker(Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["ParentKeys"]));
                                    // The parent key array is sized by the parent key count just
                                    // reported by KeyMaker. For example, ParentKeys "A, B" gives
                                    // Keycnt 2, so the columns A and B of the parent table are
                                    // used.
                                    DataColumn[] mPKdt = new DataColumn[Keycnt];
                                    for (TableCount = 0; TableCount <= Keycnt - 1; TableCount++)
                                    {
                                        mPKdt[TableCount] = dsdata.Tables[strid[ParentCnt]].Columns[ColumnNames[TableCount].Trim()];
                                    }
                                    // Without child keys no relation is added for this level, and
                                    // relcnt does not advance.
                                    if (clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["ChildKeys"].ToString().Trim() != "")
                                    {
                                        ColumnNames = KeyMaker(Convert.ToString(clsCommonReportFun.dsRpt.Tables["RptLevel"].Rows[i]["ChildKeys"]));
                                        DataColumn[] mFKdt = new DataColumn[Keycnt];
                                        for (TableCount = 0; TableCount <= Keycnt - 1; TableCount++)
                                        {
                                            mFKdt[TableCount] = dsdata.Tables[strid[i]].Columns[ColumnNames[TableCount].Trim()];
                                        }
                                        // The child table is the one named by this level's own id,
                                        // strid[i].
                                        RelationNames[relcnt - 1, 1] = strid[i];
                                        // createConstraints is false, so no unique or foreign key
                                        // constraints are added. Child rows with no matching
                                        // parent rows therefore stay in the data. The child key
                                        // count must equal the parent key count, or the
                                        // DataRelation constructor throws and control goes to the
                                        // catch block.
                                        DataRelation drel = new DataRelation(RelationNames[relcnt - 1, 0], mPKdt, mFKdt, false);
                                        dsdata.Relations.Add(drel);
                                        // RelationCnt ends equal to the number of relations added.
                                        // For example, three relations leave RelationCnt at 3 and
                                        // relcnt at 4.
                                        RelationCnt = relcnt;
                                        relcnt = (Int16)(relcnt + 1);
                                    }
                                }
                            }
                        }
                    }
                }
                // On success the input DataSet itself is returned, now carrying the new relations.
                return dsdata;
            }
            catch (System.Exception ex)
            {
                // When ScheduleID converts to an empty string the failure is shown in a message
                // box. Otherwise it passes silently apart from isRelationSet.
                if(string.IsNullOrEmpty(Convert.ToString(clsConstants.ScheduleID)))
                Interaction.MsgBox("Relation cannot be established:" + ex.Source, MsgBoxStyle.Critical, null);
                isRelationSet = false;
            }
            // After a failure the caller gets a new empty DataSet instead of dsdata. Any relations
            // added before the exception stay on dsdata.
            return ds;
        }
        
        #endregion
    

        #region Key Maker
        /// <summary>
        /// Splits a comma-separated key list into a fixed 11-slot array and stores the number of
        /// parts in the shared Keycnt. For example, "A, B,C" yields "A", "B", "C" and Keycnt 3. The
        /// list may hold at most 11 keys.
        /// </summary>
        public static string[] KeyMaker(string ParentKey)
        {
            int p = 0;
            int i = 0;
            Int16 cnt = 0;
            // Slots beyond Keycnt stay null, so callers must loop only up to Keycnt.
            string[] strkey1 = new string[11];
            p = 0;
            cnt = 0;
            // Keycnt is reset on every call because it is static and shared with CreateRelation.
            Keycnt = 0;
            while (true)
            {
                // InStr is 1-based and returns 0 when no comma is found at or after p + 1. In "A,
                // B,C" the commas are found at 2, then 5, then 0, which ends the loop.
                i = Microsoft.VisualBasic.Strings.InStr(p + 1, ParentKey, ",", Microsoft.VisualBasic.CompareMethod.Text);
                if (i <= 0)
                {
                    break;
                }
                // Takes the text between the previous comma at p and this comma at i. With p = 2
                // and i = 5 this is Mid(s, 3, 2), which is " B"; the next line trims it to "B".
                strkey1[cnt] = Microsoft.VisualBasic.Strings.Mid(ParentKey, p + 1, i - p - 1);
                strkey1[cnt] = Microsoft.VisualBasic.Strings.Trim(strkey1[cnt]);
                Keycnt = Keycnt + 1;
                cnt = (Int16)(cnt + 1);
                p = i;
            }
            // Takes the last part after the final comma. Its length is the trimmed string length
            // minus p; in "A, B,C" that is 6 - 5 = 1, giving "C". This last part is not trimmed
            // here, so CreateRelation trims each name when it looks up columns. A string with no
            // comma gives a single part of its trimmed length.
            strkey1[cnt] = Microsoft.VisualBasic.Strings.Mid(ParentKey, p + 1, Microsoft.VisualBasic.Strings.Len(Microsoft.VisualBasic.Strings.Trim(ParentKey)) - p);
            Keycnt = Keycnt + 1;
            cnt = (Int16)(cnt + 1);
            return strkey1;
        }
        #endregion

        #region Format Query
        /// <summary>
        /// Replaces placeholders in Query in a fixed order: the fixed tokens first, then
        /// sdate/edate, then the date, string and numeric parameter arrays in clsConstants. Each
        /// parameter also adds a "caption = value" line to clsConstants.Parastr unless that text is
        /// already present. BackEnd selects how dates are wrapped. qType only matters for string
        /// parameters.
        /// </summary>
        public static String FormatQuery(string Query, Int32 qType, byte BackEnd)
        {
            string strVal;
            Int32 Cnt;

            string NCPara;
            // The fixed tokens are matched including their surrounding single quotes. DomainID is
            // inserted without quotes, while ReportID and UserID are replaced by a newly quoted
            // value.
            if (Query.Contains("'{DomainID}'"))
            {
                // Strings.Replace with start 1, count -1 and Binary compare replaces every
                // occurrence, case-sensitively.
                Query = Strings.Replace(Query, "'{DomainID}'", Convert.ToString(clsConstants.DomainID), 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
            }
            if (Query.Contains("'{ReportID}'"))
            {
                // The closing quote is concatenated inside Convert.ToString, so the result is
                // still "'" + RptId + "'".
                Query = Strings.Replace(Query, "'{ReportID}'", "'" + Convert.ToString(clsConstants.RptId + "'"), 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
                
            } 

            if (Query.Contains("'{UserID}'"))
            {
                Query = Strings.Replace(Query, "'{UserID}'", "'" + Convert.ToString(clsConstants.Usernm + "'"), 1, -1, Microsoft.VisualBasic.CompareMethod.Binary);
            } 
            
            strVal = "";
            NCPara = "";

            // The date tokens are replaced only when clsConstants.sDate converts to a non-empty
            // string, and only for backend codes 0, 1 and 4. For any other code, sdate stays in
            // the query as written.
            if (!string.IsNullOrEmpty(Convert.ToString(clsConstants.sDate)))
            {
                if (BackEnd == 0)
                {
                    // \b limits the match to the whole word sdate, so a name such as xsdate is
                    // left alone. Using a MatchEvaluator inserts the value literally, so '$'
                    // sequences in it are not read as substitution groups. Code 0 wraps the value
                    // in '#'.
                    Query = Regex.Replace(Query, @"\bsdate\b", m => "#" + clsConstants.sDate + "#");
                
                }
                else if (BackEnd == 4)
                {
                    // Code 4 wraps the value in CtoD('...'), and code 1 wraps it in single quotes.
                    Query = Regex.Replace(Query, @"\bsdate\b", m => "CtoD('" + clsConstants.sDate + "')");
                }
                else if (BackEnd == 1)
                {
                    Query = Regex.Replace(Query, @"\bsdate\b", m => "'" + clsConstants.sDate + "'");
                }
                
            }
            if (!string.IsNullOrEmpty(Convert.ToString(clsConstants.EDate)))
            {

                if (BackEnd == 0)
                {
                    Query = Regex.Replace(Query, @"\bedate\b", m => "#" + clsConstants.EDate + "#");
                }
                else if (BackEnd == 4)
                {
                    Query = Regex.Replace(Query, @"\bedate\b", m => "CtoD('" + clsConstants.EDate + "')");
                }
                else if (BackEnd == 1)
                {
                    Query = Regex.Replace(Query, @"\bedate\b", m => "'" + clsConstants.EDate + "'");
               }
            }
            
                        
                        
                        // The two halves together cover every value of NC_CountD, so this block is
                        // always entered. How many date parameters are processed depends only on
                        // AppNPCountD.
                        if ((!(clsConstants.NC_CountD == 0)) || (clsConstants.NC_CountD == 0))
                        {
                            for (Cnt = 0; Cnt <= clsConstants.AppNPCountD - 1; Cnt++)
                            {
                                // Looks up the display caption in ParameterMaster. The parameter
                                // name is placed inside quotes in the filter expression, so a name
                                // containing ' changes the expression.
                                if (clsCommonReportFun.dsRpt.Tables["ParameterMaster"].Select("ParaName='" + clsConstants.AppParaD[Cnt] + "'").Length > 0)
                                {
                                    NCPara = clsCommonReportFun.dsRpt.Tables["ParameterMaster"].Select("ParaName='" + clsConstants.AppParaD[Cnt] + "'")[0]["paracaption"].ToString();
                                    // The Contains check stops repeated calls from adding the same
                                    // "caption = value" line again. Each added line ends with a
                                    // space and CRLF.
                                    if ((!clsConstants.Parastr.Contains(Convert.ToString(NCPara).Trim() + " = " + Convert.ToString(clsConstants.AppParaValD[Cnt]).Trim())))
                                    {
                                        clsConstants.Parastr = clsConstants.Parastr + Convert.ToString(NCPara).Trim() + " = " + Convert.ToString(clsConstants.AppParaValD[Cnt]).Trim() + " " + "\r\n";
                                    }
                                   
                                }
                                else
                                {
                                    if ((!clsConstants.Parastr.Contains(Convert.ToString(clsConstants.AppParaD[Cnt]).Trim() + " = " + Convert.ToString(clsConstants.AppParaValD[Cnt]).Trim())))
                                    {
                                        clsConstants.Parastr = clsConstants.Parastr + Convert.ToString(clsConstants.AppParaD[Cnt]).Trim() + " = " + Convert.ToString(clsConstants.AppParaValD[Cnt]).Trim() + " " + "\r\n";
                                    }
                                   
                                }
                                // Date parameter values are inserted bare for codes 0, 1 and 3 and
                                // wrapped in CtoD('...') for code 4. For example, {P} with value x
                                // and code 4 becomes CtoD('x').
                                if (BackEnd == 0)
                                {
                                    Query = Strings.Replace(Query, "{" + Convert.ToString(clsConstants.AppParaD[Cnt]).Trim() + "}", Convert.ToString(clsConstants.AppParaValD[Cnt]).Trim(),1,-1,CompareMethod.Binary);
                                }
                                else if (BackEnd == 4)
                                {
                                    Query = Strings.Replace(Query, "{" + Convert.ToString(clsConstants.AppParaD[Cnt]).Trim() + "}", "CtoD('" + Convert.ToString(clsConstants.AppParaValD[Cnt]).Trim() + "')",1,-1,CompareMethod.Binary);
                               }
                                else if (BackEnd == 1)
                                {
                                    Query = Strings.Replace(Query, "{" + Convert.ToString(clsConstants.AppParaD[Cnt]).Trim() + "}", Convert.ToString(clsConstants.AppParaValD[Cnt]).Trim(),1,-1,CompareMethod.Binary);
                              }
                                else if (BackEnd == 3)
                                {
                                    Query = Strings.Replace(Query, "{" + Convert.ToString(clsConstants.AppParaD[Cnt]).Trim() + "}", Convert.ToString(clsConstants.AppParaValD[Cnt]).Trim(),1,-1,CompareMethod.Binary);
                               }
                                    
                                else
                                {
                                    // Any backend code other than 0, 1, 3 and 4 gets the date
                                    // value in single quotes.
                                    Query = Strings.Replace(Query, "{" + Convert.ToString(clsConstants.AppParaD[Cnt]).Trim() + "}", "'" + Convert.ToString(clsConstants.AppParaValD[Cnt]).Trim() + "'",1,-1,CompareMethod.Binary);
                                   }
                                    
                                }
                            }

                        
                        // Like the date block, this condition holds for any NC_CountS, so the
                        // string parameters are always processed up to AppNPCountS.
                        if ((!(clsConstants.NC_CountS == 0) || (clsConstants.NC_CountS == 0)))
                        {
                            for (Cnt = 0; Cnt <= clsConstants.AppNPCountS - 1; Cnt++)
                            {
                                // Null string values are skipped completely: nothing is
                                // substituted and nothing is added to Parastr.
                                if (clsConstants.AppParaValS[Cnt] != null)
                                {
                                    strVal = null;
                                    // "##M##" and "@@M@@" are turned back into "[" and "]" in the
                                    // trimmed value.
                                    strVal = Strings.Replace(Convert.ToString(clsConstants.AppParaValS[Cnt]).Trim(), "##M##", "[",1,-1,CompareMethod.Binary);
                                    strVal = Strings.Replace(strVal, "@@M@@", "]",1,-1,CompareMethod.Binary);
                                    // The unescaped value is written back into AppParaValS, so
                                    // later steps and later calls see the bracketed form.
                                    clsConstants.AppParaValS[Cnt] = (strVal != null ? strVal : String.Empty);

                                    if (clsCommonReportFun.dsRpt.Tables["ParameterMaster"].Select("ParaName='" + clsConstants.AppParaS[Cnt] + "'").Length > 0)
                                    {
                                        NCPara = clsCommonReportFun.dsRpt.Tables["ParameterMaster"].Select("ParaName='" + clsConstants.AppParaS[Cnt] + "'")[0]["paracaption"].ToString();
                                        if ((!clsConstants.Parastr.Contains(Convert.ToString(NCPara).Trim() + " = " + strVal)))
                                        {
                                            clsConstants.Parastr = clsConstants.Parastr + Convert.ToString(NCPara).Trim() + " = " + strVal + " " + "\r\n";
                                        }
                                       
                                    }
                                    else
                                    {
                                        if ((!clsConstants.Parastr.Contains(Convert.ToString(clsConstants.AppParaS[Cnt]).Trim() + " = " + strVal)))
                                        {
                                            clsConstants.Parastr = clsConstants.Parastr + Convert.ToString(clsConstants.AppParaS[Cnt]).Trim() + " = " + strVal + " " + "\r\n";
                                        }
                                       
                                    }

                                    // ParaData is the comma split of the value. For qType 0 a
                                    // non-empty split copies strVal, and otherwise strValQ stays
                                    // "".
                                    string[] ParaData = Strings.Split(clsConstants.AppParaValS[Cnt], ",", -1, Microsoft.VisualBasic.CompareMethod.Binary);
                                    string strValQ = "";
                                    if (ParaData.Length > 0)
                                    {
                                        if (qType == 0)
                                        {
                                            strValQ = strVal;

                                        }

                                    }
                                    // qType 0 substitutes strValQ. Any other qType substitutes the
                                    // trimmed stored value, which after the write-back above has
                                    // the same content as strVal.
                                    if (qType == 0)
                                    {
                                        if (strValQ != null)
                                        {

                                            Query = Strings.Replace(Query, "{" + Convert.ToString(clsConstants.AppParaS[Cnt]).Trim() + "}", strValQ != null ? strValQ : "",1,-1,CompareMethod.Binary);
                                        }
                                    }
                                    else
                                    {
                                        
                                        // The string value is inserted as is, without added
                                        // quotes, so the query text must supply any quoting around
                                        // {name}.
                                        Query = Strings.Replace(Query, "{" + Convert.ToString(clsConstants.AppParaS[Cnt]).Trim() + "}", Convert.ToString(clsConstants.AppParaValS[Cnt]).Trim() != null ? Convert.ToString(clsConstants.AppParaValS[Cnt]).Trim() : "",1,-1,CompareMethod.Binary);
                                   
                                    }
                                }
                            }
                        }
                        
                        // This condition also holds for any NC_CountN, so the numeric parameters
                        // are always processed up to AppNPCountN.
                        if ((!(clsConstants.NC_CountN == 0)) || (clsConstants.NC_CountN == 0))
                        {
                            for (Cnt = 0; Cnt <= clsConstants.AppNPCountN - 1; Cnt++)
                            {
                                // An empty or missing numeric value becomes "0" and is stored
                                // back, so a query like "x > {N}" still gets a number.
                                if (!((!Information.IsDBNull(clsConstants.AppParaValN[Cnt])) && (!string.IsNullOrEmpty(clsConstants.AppParaValN[Cnt]))))
                                {
                                    clsConstants.AppParaValN[Cnt] = "0";
                                }
                                if (clsCommonReportFun.dsRpt.Tables["ParameterMaster"].Select("ParaName='" + clsConstants.AppParaN[Cnt] + "'").Length > 0)
                                {
                                    NCPara = clsCommonReportFun.dsRpt.Tables["ParameterMaster"].Select("ParaName='" + clsConstants.AppParaN[Cnt] + "'")[0]["paracaption"].ToString();
                                    if ((!clsConstants.Parastr.Contains(Convert.ToString(NCPara) + " = " + Convert.ToString(clsConstants.AppParaValN[Cnt]))))
                                    {
                                       clsConstants.Parastr = clsConstants.Parastr + Convert.ToString(NCPara) + " = " + Convert.ToString(clsConstants.AppParaValN[Cnt]) + " " + "\r\n";
                                    }
                                   
                                }
                                else
                                {
                                    if ((!clsConstants.Parastr.Contains(Convert.ToString(clsConstants.AppParaN[Cnt]) + " = " + Convert.ToString(clsConstants.AppParaValN[Cnt]))))
                                    {
                                        clsConstants.Parastr = clsConstants.Parastr + Convert.ToString(clsConstants.AppParaN[Cnt]) + " = " + Convert.ToString(clsConstants.AppParaValN[Cnt]) + " " + "\r\n";
                                    }
                                   
                                }
                                // The numeric name is not trimmed here, unlike in the date and
                                // string blocks, so {name} must match the stored name exactly.
                                Query = Strings.Replace(Query, "{" + Convert.ToString(clsConstants.AppParaN[Cnt]) + "}", Convert.ToString(clsConstants.AppParaValN[Cnt]),1,-1,CompareMethod.Binary);
                            }
                        }
                
            // Placeholders with no matching parameter entry are left in the returned text
            // unchanged.
            return Query;
        }
        #endregion
       
 
        #region Paging
        /// <summary>
        /// Reads the paging settings from the first RptMain row into the shared maxRecord.
        /// FillingDataInDataSetOLEDBODBC uses that value to page only the first level's query.
        /// </summary>
        public static void PagingSet()
        {
            try
            {

                // When IsPaging is false maxRecord keeps whatever value it had before. A DBNull
                // IsPaging makes Convert.ToBoolean throw, and the exception reaches the catch
                // below.
                if (Convert.ToBoolean(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["IsPaging"]) == true)
                {
                    if (!Information.IsDBNull(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["RowInterval"]))
                    {
                        maxRecord = Convert.ToInt32(clsCommonReportFun.dsRpt.Tables["RptMain"].Rows[0]["RowInterval"]);
                    }
                    else
                    {
                        // A DBNull RowInterval gives 0. If minRecord is also 0, the first level is
                        // then fetched without paging.
                        maxRecord = 0;
                    }
                }
                
            }
            catch (System.Exception ex)
            {
                throw ex;
            }

        }
        #endregion
    }
}
