/*
 * Fills the shared static settings in clsConstants from key-value parameters, read either from the
 * process command line or from a string the caller passes in. Each key is looked up with
 * ReadCommandParameter, or with ReadCommandParameter_Static for the counted groups in the string
 * version. The value is converted where needed and stored, usually into a working field and a
 * matching App-prefixed field. A key that comes back empty leaves its fields untouched, so values
 * from an earlier call survive a later one; the server name and the per-group value arrays are the
 * exceptions. Three parameter groups, S, N and D, each pass a count and a comma list of names, and
 * the value of each named key is then read in turn, so the count and the name list must be stored
 * before their loops run.
 */
using System;
using System.Data.OleDb;
using System.Windows.Forms;
using System.Data.SqlClient;
using DevExpress.XtraEditors;
using MySql.Data.MySqlClient;
using System.IO;
using VelleVo;
using System.Data.OracleClient;
using DevExpress.XtraBars;
using DevExpress.Utils;
using DevExpress.XtraGrid;
using DevExpress.XtraGrid.Columns;
using DevExpress.XtraGrid.Views.Grid;
using Microsoft.VisualBasic;
namespace VelleVo.Classes
{
	public static partial class clsCommon
	{
		//Processing the parameteres passed into the Program
        public static void ReadEXECommand()
        {
            // commandParameter holds each lookup result in turn and is reused for every key.
            // strCommandLine is the text searched, here the whole command line as
            // Environment.CommandLine returns it, including the executable path.
            string commandParameter;
            string strCommandLine;
            string strFileNamePart;
            byte myCount;
            
            //I.Executable Name
            strCommandLine = Environment.CommandLine;

            //a.RptId=
            commandParameter = ReadCommandParameter(strCommandLine, "RptId");
            // Only a non-empty result is stored, so when RptId is absent both fields keep their
            // earlier values; each key below follows the same rule unless noted otherwise.
            if (commandParameter != "")
            {
                clsConstants.RptId = commandParameter;
                clsConstants.AppRptId = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "SDate");
            if (commandParameter != "")
            {
                // Convert.ToDateTime parses with the current culture, so the accepted date layout
                // depends on the machine's regional settings. Text it cannot parse throws
                // FormatException out of this method, leaving every key after this one unread.
                clsConstants.sDate = Convert.ToDateTime(commandParameter);
                clsConstants.AppSDate = Convert.ToDateTime(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "EDate");
            if (commandParameter != "")
            {
                // EDate is parsed the same way as SDate and is stored independently of it.
                clsConstants.EDate = Convert.ToDateTime(commandParameter);
                clsConstants.AppEDate = Convert.ToDateTime(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "DataPath");
            if (commandParameter != "")
            {
                // DataPath is stored exactly as returned, with no trimming, unlike DataServerName
                // and the group lists below.
                clsConstants.DataPath = commandParameter;
                clsConstants.AppDataPath = commandParameter;
            }
       
            commandParameter = ReadCommandParameter(strCommandLine, "Query");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // From here on the checks use IsNullOrEmpty, so a null lookup result is treated
                // the same as an absent key.
                clsConstants.Query = commandParameter;
                clsConstants.AppQuery = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "File");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.File = commandParameter;
                clsConstants.AppFile = commandParameter;
            }


            commandParameter = ReadCommandParameter(strCommandLine, "DataServerName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.DataServerName = Strings.Trim(commandParameter);
            }
            else
            {
                // Unlike the other keys, a missing server name resets the field to this fixed
                // default instead of leaving it alone, so every call overwrites it.
                clsConstants.DataServerName = "XYZNT";
            }

            commandParameter = ReadCommandParameter(strCommandLine, "FormatTyp");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.FormatTyp = commandParameter;
                clsConstants.AppFormatTyp = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "EmailTyp");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.EmailTyp = commandParameter;
                clsConstants.AppEmailTyp = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ExName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.Exname = commandParameter;
                clsConstants.AppExname = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "UserName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.Usernm = commandParameter;
                clsConstants.AppUsernm = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "Company");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.Company = commandParameter;
                clsConstants.AppCompany = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ExSvrName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.ExServerName = commandParameter;
                clsConstants.AppExServerName = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ExSvrPort");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.SvrPort = commandParameter;
                clsConstants.AppSvrPort = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ScheduleID");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // Convert.ToInt32 throws FormatException for non-numeric text and
                // OverflowException for values outside the Int32 range, for example 3000000000;
                // either one stops the rest of the method.
                clsConstants.ScheduleID = Convert.ToInt32(commandParameter);
                clsConstants.AppScheduleID = Convert.ToInt32(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "IsMassMail");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // Convert.ToBoolean accepts only True or False, in any letter case, so values such
                // as 1 or yes throw FormatException.
                clsConstants.IsMassMail = Convert.ToBoolean(commandParameter);
                clsConstants.AppIsMassMail = Convert.ToBoolean(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "LayoutID");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.LayoutID = Convert.ToInt32(commandParameter);
                clsConstants.AppLayoutID = Convert.ToInt32(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "CON1KEY");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.CON1KEY = commandParameter;
                clsConstants.AppCON1KEY = commandParameter;
                // The stored key has its first and last characters cut off. For example, a
                // 5-character value made of abc wrapped in quotes becomes abc. A 2-character value
                // becomes empty, and a 1-character value makes Substring throw
                // ArgumentOutOfRangeException.
                clsConstants.CON1KEY = clsConstants.CON1KEY.Substring(1,clsConstants.CON1KEY.Length-2);
                // The App copy is cut separately from its own stored value, which came from the
                // same input, so both fields end with the same text.
                clsConstants.AppCON1KEY = clsConstants.AppCON1KEY.Substring(1, clsConstants.AppCON1KEY.Length - 2);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "TaskType");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.TaskType = commandParameter;
                clsConstants.AppTaskType = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "IsZip");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.IsZip = Convert.ToBoolean(commandParameter);
                clsConstants.AppIsZip = Convert.ToBoolean(commandParameter);
            }
        
            commandParameter = ReadCommandParameter(strCommandLine, "RptType");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.RptType = commandParameter;
                clsConstants.AppRptType = commandParameter;
            }
        
            commandParameter = ReadCommandParameter(strCommandLine, "DomainID");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // The value is parsed three times into three fields; a bad value throws on the
                // first conversion, before any of them is assigned.
                clsConstants.DomainId = Convert.ToInt32(commandParameter);
                clsConstants.DomainID = Convert.ToInt32(commandParameter);
                clsConstants.AppDomainId = Convert.ToInt32(commandParameter);
            }

            //p.NC_CountS
            commandParameter = ReadCommandParameter(strCommandLine, "NC_CountS");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // This count sets how many named S parameters the loop below reads, so it has to
                // be stored before that loop. The array sizes and the loop bound come from the App
                // copy.
                clsConstants.NPCountS = Convert.ToInt32(commandParameter);
                clsConstants.AppNPCountS = Convert.ToInt32(commandParameter);
            }

            //q.NC_ParaS
            commandParameter = ReadCommandParameter(strCommandLine, "NC_ParaS");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // The list is trimmed only as a whole, so ' Region,Branch ' becomes
                // 'Region,Branch'.
                clsConstants.NC_ParaS = Strings.Trim(commandParameter);
                clsConstants.NParaS = Strings.Trim(commandParameter);
                clsConstants.AppNParaS = Strings.Trim(commandParameter);
            }
            // The test reads the stored field rather than this call's result, so a list kept from
            // an earlier call is split again even when NC_ParaS is absent now.
            if (!string.IsNullOrEmpty(clsConstants.NC_ParaS))
            {
                // Strings.Split on a comma gives one name per item without trimming each one, so
                // 'Region, Branch' yields ' Branch', with its leading space, as the second name
                // passed to the lookup.
                clsConstants.ParaS = Strings.Split(Strings.Trim(clsConstants.NParaS), ",");
                clsConstants.AppParaS = Strings.Split(Strings.Trim(clsConstants.AppNParaS), ",");
            }
            // Both value arrays are replaced on every call and sized by the count, so old values
            // are dropped even when no group keys were given. A negative count makes the
            // allocation throw OverflowException.
            clsConstants.ParaValS = new string[clsConstants.AppNPCountS];
            clsConstants.AppParaValS = new string[clsConstants.AppNPCountS];
            // Each name in slots 0 to count-1 is looked up as a key in its own right. For example,
            // NC_CountS=2 with NC_ParaS=Region,Branch reads the Region and Branch keys into slots
            // 0 and 1. A count above the number of names throws IndexOutOfRangeException, and a
            // lower count ignores the extra names.
            for (int count = 0; count <= (clsConstants.AppNPCountS - 1); count++)
            {
                // Names for the S lookups come from AppParaS, while the N and D loops below take
                // theirs from ParaN and ParaD.
                commandParameter = ReadCommandParameter(strCommandLine, Convert.ToString(clsConstants.AppParaS[count]));
                // Slot i of both value arrays always pairs with name i, whether or not that key
                // was found, so positions in the value arrays line up with positions in the name
                // list.
                clsConstants.ParaValS[count] = Strings.Trim(commandParameter);
                clsConstants.AppParaValS[count] = Strings.Trim(commandParameter);
            }

            //r.P3.NC_CountN -Number of Normal Params with Value 
            commandParameter = ReadCommandParameter(strCommandLine, "NC_CountN");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // The N count is parsed into three fields, but only AppNPCountN sizes the arrays
                // and bounds the loop below.
                clsConstants.NC_CountN = Convert.ToInt32(commandParameter);
                clsConstants.NPCountN = Convert.ToInt32(commandParameter);
                clsConstants.AppNPCountN = Convert.ToInt32(commandParameter);
            }

            //s.P4.NC_ParaN
            commandParameter = ReadCommandParameter(strCommandLine, "NC_ParaN");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.NC_ParaN = Strings.Trim(commandParameter);
                clsConstants.NParaN = Strings.Trim(commandParameter);
                clsConstants.AppNParaN = Strings.Trim(commandParameter);
            }
            if (!string.IsNullOrEmpty(clsConstants.NC_ParaN))
            {
                // ParaN is assigned twice from the same trimmed list, so it ends up holding the
                // split of NParaN.
                clsConstants.ParaN = Strings.Split(Strings.Trim(clsConstants.NC_ParaN), ",");
                clsConstants.ParaN = Strings.Split(Strings.Trim(clsConstants.NParaN), ",");
                clsConstants.AppParaN = Strings.Split(Strings.Trim(clsConstants.AppNParaN), ",");
            }
            // As with the S group, the N value arrays are rebuilt on each call with the current
            // count.
            clsConstants.ParaValN = new string[clsConstants.AppNPCountN];
            clsConstants.AppParaValN = new string[clsConstants.AppNPCountN];
            for (int count = 0; count <= (clsConstants.AppNPCountN - 1); count++)
            {
                // The names come from ParaN. When NC_ParaN was absent in this call, ParaN still
                // holds the list stored by an earlier call, and the loop indexes that list.
                commandParameter = ReadCommandParameter(strCommandLine, clsConstants.ParaN[count]);
                clsConstants.ParaValN[count] = Strings.Trim(commandParameter);
                clsConstants.AppParaValN[count] = Strings.Trim(commandParameter);
            }




            // The D count goes into NC_CountD and AppNPCountD; only the App field sets the array
            // size and loop bound below.
            commandParameter = ReadCommandParameter(strCommandLine, "NC_CountD");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.NC_CountD = Convert.ToInt32(commandParameter);
                clsConstants.AppNPCountD = Convert.ToInt32(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "NC_ParaD");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.NC_ParaD = Strings.Trim(commandParameter);
                clsConstants.NParaD = Strings.Trim(commandParameter);
                clsConstants.AppNParaD = Strings.Trim(commandParameter);
            }
            // Same re-split rule as the S group: the stored NC_ParaD, not this call's result,
            // decides whether ParaD and AppParaD are rebuilt.
            if (!string.IsNullOrEmpty(clsConstants.NC_ParaD))
            {
                clsConstants.ParaD = Strings.Split(Strings.Trim(clsConstants.NParaD), ",");
                clsConstants.AppParaD = Strings.Split(Strings.Trim(clsConstants.AppNParaD), ",");
            }



            clsConstants.ParaValD = new string[clsConstants.AppNPCountD];
            clsConstants.AppParaValD = new string[clsConstants.AppNPCountD];
            // A count of zero yields empty arrays and no lookups; a count larger than the ParaD
            // list throws IndexOutOfRangeException.
            for (int count = 0; count <= (clsConstants.AppNPCountD - 1); count++)
            {
                commandParameter = ReadCommandParameter(strCommandLine, clsConstants.ParaD[count]);
                clsConstants.ParaValD[count] = Strings.Trim(commandParameter);
                clsConstants.AppParaValD[count] = Strings.Trim(commandParameter);
            }

            // These keys are read only after the three groups, so a conversion failure inside a
            // group leaves them unread.
            commandParameter = ReadCommandParameter(strCommandLine, "IsImported");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.IsImported = Convert.ToBoolean(commandParameter);
                clsConstants.AppIsImported = Convert.ToBoolean(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ImportedData");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.ImportedData = commandParameter;
                clsConstants.AppImportedData = commandParameter;
            }

            // FileName is looked up as its own key, separately from File above.
            commandParameter = ReadCommandParameter(strCommandLine, "FileName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.FileName = commandParameter;
                clsConstants.AppFileName = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "IsRolap");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // IsRolap, RowArea, DataFunctions, IsDrillDown, SnapShotID and IsDefault set only
                // the working field, with no App copy. Like the others, they keep their prior
                // values when absent.
                clsConstants.isRolap = Convert.ToBoolean(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "RowArea");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.RowArea = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "DataFunctions");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.DataFunctions = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "IsDrillDown");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.IsDrillDown = Convert.ToBoolean(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "SkinName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.SkinName = commandParameter;
                clsConstants.AppSkinName = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "SnapShotID");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // SnapShotID is parsed with Convert.ToInt32 under the same exception rules as
                // ScheduleID.
                clsConstants.SnapShotId = Convert.ToInt32(commandParameter);
            }


            commandParameter = ReadCommandParameter(strCommandLine, "IsDefault");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.IsDefault = Convert.ToBoolean(commandParameter);
            }

           }

		//Used when the parameters are passed in as a string
        public static void ReadEXECommand_Static(string Params)
        {
            // Runs the same sequence of keys as ReadEXECommand but searches the caller's Params
            // text instead of the process command line. Calling it after ReadEXECommand overlays
            // only the keys present in Params; the server name and the group value arrays are
            // reset instead.
            string commandParameter;
            string strCommandLine;
            string strFileNamePart;
            byte myCount;

            // Params must use the same key layout as the command line, because the same lookup
            // reads all the non-group keys.
            strCommandLine = Params;

            //a.RptId=
            commandParameter = ReadCommandParameter(strCommandLine, "RptId");
            if (commandParameter != "")
            {
                clsConstants.RptId = commandParameter;
                clsConstants.AppRptId = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "SDate");
            if (commandParameter != "")
            {
                // Date parsing follows the same culture and exception rules as in ReadEXECommand.
                clsConstants.sDate = Convert.ToDateTime(commandParameter);
                clsConstants.AppSDate = Convert.ToDateTime(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "EDate");
            if (commandParameter != "")
            {
                clsConstants.EDate = Convert.ToDateTime(commandParameter);
                clsConstants.AppEDate = Convert.ToDateTime(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "DataPath");
            if (commandParameter != "")
            {
                clsConstants.DataPath = commandParameter;
                clsConstants.AppDataPath = commandParameter;
            }


            commandParameter = ReadCommandParameter(strCommandLine, "Query");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.Query = commandParameter;
                clsConstants.AppQuery = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "File");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.File = commandParameter;
                clsConstants.AppFile = commandParameter;
            }


            commandParameter = ReadCommandParameter(strCommandLine, "DataServerName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.DataServerName = Strings.Trim(commandParameter);
            }
            else
            {
                // When the key is absent from Params, the server name falls back to the default
                // even if ReadEXECommand had set it from the command line.
                clsConstants.DataServerName = "XYZNT";
            }

            commandParameter = ReadCommandParameter(strCommandLine, "FormatTyp");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.FormatTyp = commandParameter;
                clsConstants.AppFormatTyp = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "EmailTyp");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.EmailTyp = commandParameter;
                clsConstants.AppEmailTyp = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ExName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.Exname = commandParameter;
                clsConstants.AppExname = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "UserName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.Usernm = commandParameter;
                clsConstants.AppUsernm = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "Company");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.Company = commandParameter;
                clsConstants.AppCompany = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ExSvrName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.ExServerName = commandParameter;
                clsConstants.AppExServerName = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ExSvrPort");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.SvrPort = commandParameter;
                clsConstants.AppSvrPort = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ScheduleID");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.ScheduleID = Convert.ToInt32(commandParameter);
                clsConstants.AppScheduleID = Convert.ToInt32(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "IsMassMail");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.IsMassMail = Convert.ToBoolean(commandParameter);
                clsConstants.AppIsMassMail = Convert.ToBoolean(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "LayoutID");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.LayoutID = Convert.ToInt32(commandParameter);
                clsConstants.AppLayoutID = Convert.ToInt32(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "CON1KEY");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.CON1KEY = commandParameter;
                clsConstants.AppCON1KEY = commandParameter;
                // The same first-and-last-character removal applies here, so Params has to carry
                // this key with its wrapping characters included.
                clsConstants.CON1KEY = clsConstants.CON1KEY.Substring(1, clsConstants.CON1KEY.Length - 2);
                clsConstants.AppCON1KEY = clsConstants.AppCON1KEY.Substring(1, clsConstants.AppCON1KEY.Length - 2);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "TaskType");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.TaskType = commandParameter;
                clsConstants.AppTaskType = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "IsZip");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.IsZip = Convert.ToBoolean(commandParameter);
                clsConstants.AppIsZip = Convert.ToBoolean(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "RptType");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.RptType = commandParameter;
                clsConstants.AppRptType = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "DomainID");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.DomainId = Convert.ToInt32(commandParameter);
                clsConstants.DomainID = Convert.ToInt32(commandParameter);
                clsConstants.AppDomainId = Convert.ToInt32(commandParameter);
            }

            //p.NC_CountS
            commandParameter = ReadCommandParameter_Static(strCommandLine, "NC_CountS");
            // From the S count through the D values the lookups switch to
            // ReadCommandParameter_Static. Every key before and after still uses
            // ReadCommandParameter on the same Params text.
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.NPCountS = Convert.ToInt32(commandParameter);
                clsConstants.AppNPCountS = Convert.ToInt32(commandParameter);
            }

            //q.NC_ParaS
            commandParameter = ReadCommandParameter_Static(strCommandLine, "NC_ParaS");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.NC_ParaS = Strings.Trim(commandParameter);
                clsConstants.NParaS = Strings.Trim(commandParameter);
                clsConstants.AppNParaS = Strings.Trim(commandParameter);
            }
            if (!string.IsNullOrEmpty(clsConstants.NC_ParaS))
            {
                clsConstants.ParaS = Strings.Split(Strings.Trim(clsConstants.NParaS), ",");
                // The name list is split under the same rules as before, so spaces after commas
                // stay part of the names.
                clsConstants.AppParaS = Strings.Split(Strings.Trim(clsConstants.AppNParaS), ",");
            }
            clsConstants.ParaValS = new string[clsConstants.AppNPCountS];
            clsConstants.AppParaValS = new string[clsConstants.AppNPCountS];
            // Slot i of the S value arrays pairs with name i from AppParaS, read through
            // ReadCommandParameter_Static.
            for (int count = 0; count <= (clsConstants.AppNPCountS - 1); count++)
            {
                commandParameter = ReadCommandParameter_Static(strCommandLine, Convert.ToString(clsConstants.AppParaS[count]));
                clsConstants.ParaValS[count] = Strings.Trim(commandParameter);
                clsConstants.AppParaValS[count] = Strings.Trim(commandParameter);
            }

            //r.P3.NC_CountN -Number of Normal Params with Value 
            commandParameter = ReadCommandParameter_Static(strCommandLine, "NC_CountN");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.NC_CountN = Convert.ToInt32(commandParameter);
                clsConstants.NPCountN = Convert.ToInt32(commandParameter);
                // If NC_CountN is absent from Params, the count kept from an earlier call still
                // sizes the N arrays below.
                clsConstants.AppNPCountN = Convert.ToInt32(commandParameter);
            }

            //s.P4.NC_ParaN
            commandParameter = ReadCommandParameter_Static(strCommandLine, "NC_ParaN");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.NC_ParaN = Strings.Trim(commandParameter);
                clsConstants.NParaN = Strings.Trim(commandParameter);
                clsConstants.AppNParaN = Strings.Trim(commandParameter);
            }
            if (!string.IsNullOrEmpty(clsConstants.NC_ParaN))
            {
                clsConstants.ParaN = Strings.Split(Strings.Trim(clsConstants.NC_ParaN), ",");
                clsConstants.ParaN = Strings.Split(Strings.Trim(clsConstants.NParaN), ",");
                clsConstants.AppParaN = Strings.Split(Strings.Trim(clsConstants.AppNParaN), ",");
            }
            clsConstants.ParaValN = new string[clsConstants.AppNPCountN];
            clsConstants.AppParaValN = new string[clsConstants.AppNPCountN];
            for (int count = 0; count <= (clsConstants.AppNPCountN - 1); count++)
            {
                // Lookup names come from ParaN, which holds the list from Params when NC_ParaN was
                // given and otherwise the list kept from an earlier call.
                commandParameter = ReadCommandParameter_Static(strCommandLine, clsConstants.ParaN[count]);
                clsConstants.ParaValN[count] = Strings.Trim(commandParameter);
                clsConstants.AppParaValN[count] = Strings.Trim(commandParameter);
            }




            commandParameter = ReadCommandParameter_Static(strCommandLine, "NC_CountD");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.NC_CountD = Convert.ToInt32(commandParameter);
                clsConstants.AppNPCountD = Convert.ToInt32(commandParameter);
            }

            commandParameter = ReadCommandParameter_Static(strCommandLine, "NC_ParaD");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.NC_ParaD = Strings.Trim(commandParameter);
                clsConstants.NParaD = Strings.Trim(commandParameter);
                clsConstants.AppNParaD = Strings.Trim(commandParameter);
            }
            if (!string.IsNullOrEmpty(clsConstants.NC_ParaD))
            {
                clsConstants.ParaD = Strings.Split(Strings.Trim(clsConstants.NParaD), ",");
                clsConstants.AppParaD = Strings.Split(Strings.Trim(clsConstants.AppNParaD), ",");
            }



            // The D arrays are rebuilt with AppNPCountD, which may be a count kept from an earlier
            // call if NC_CountD is absent from Params.
            clsConstants.ParaValD = new string[clsConstants.AppNPCountD];
            clsConstants.AppParaValD = new string[clsConstants.AppNPCountD];
            for (int count = 0; count <= (clsConstants.AppNPCountD - 1); count++)
            {
                commandParameter = ReadCommandParameter_Static(strCommandLine, clsConstants.ParaD[count]);
                clsConstants.ParaValD[count] = Strings.Trim(commandParameter);
                clsConstants.AppParaValD[count] = Strings.Trim(commandParameter);
            }

            // The remaining keys go back to ReadCommandParameter and follow the same
            // keep-if-absent rule.
            commandParameter = ReadCommandParameter(strCommandLine, "IsImported");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.IsImported = Convert.ToBoolean(commandParameter);
                clsConstants.AppIsImported = Convert.ToBoolean(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "ImportedData");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.ImportedData = commandParameter;
                clsConstants.AppImportedData = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "FileName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.FileName = commandParameter;
                clsConstants.AppFileName = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "IsRolap");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                // As in ReadEXECommand, this key and the five after it set only the working field.
                clsConstants.isRolap = Convert.ToBoolean(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "RowArea");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.RowArea = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "DataFunctions");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.DataFunctions = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "IsDrillDown");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.IsDrillDown = Convert.ToBoolean(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "SkinName");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.SkinName = commandParameter;
                clsConstants.AppSkinName = commandParameter;
            }

            commandParameter = ReadCommandParameter(strCommandLine, "SnapShotID");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.SnapShotId = Convert.ToInt32(commandParameter);
            }

            commandParameter = ReadCommandParameter(strCommandLine, "IsDefault");
            if (!string.IsNullOrEmpty(commandParameter))
            {
                clsConstants.IsDefault = Convert.ToBoolean(commandParameter);
            }

        }
	}
}
