/*
 * Reads named values out of a single command-line string into static fields of clsConstants, and
 * declares static state shared by other clsCommon members. ReadEXECommand asks
 * ReadCommandParameter for each key in a fixed order. When a value comes back non-empty, it stores
 * it, usually in a working field and also in an App-prefixed copy. A key that is not passed leaves
 * the earlier value in place; only DataServerName falls back to a default. Three parameter lists
 * (string, numeric and date) are read in steps: first a count, then a comma-separated list of
 * names, then one lookup per name. Their counts and names must therefore be set before their
 * values can be read.
 */
using System;
using System.Web.Services.Description;
using System.Web.Services;
using System.Configuration;
using System.Data.OleDb;
using System.Windows.Forms;
using System.IO;
using DataServer;
using Microsoft.VisualBasic;
using System.Text;
using DataServer.Properties;
using System.Resources;

namespace VelleVo.Classes
{
    public static partial class clsCommon
    {
        /// <summary>
        /// Keys are read one at a time, and fields are assigned as each one is parsed. A malformed
        /// value, such as a non-numeric ScheduleID or a non-boolean IsZip, makes its Convert call
        /// throw out of this method, and every field parsed before it stays set.
        /// </summary>
        public static void ReadEXECommand(string CommandLineParameter)
        {
            string _sData = null;
            string _sCommandLinData = null;
            int i = 0;
            //***********************************************************
            //Function Name : ReadEXECommand
            //Description   :
            //            1. Read the paramanets sent from the Main project.
            //Input Parameters
            //CommandLineParmanet  String   Command Line Paramter String.
            //************************************************************

            _sCommandLinData = CommandLineParameter;
            _sData = ReadCommandParameter(_sCommandLinData, "RptId");
            // The first four keys are only compared with the empty string; from Query on,
            // IsNullOrEmpty is used, which also skips a null result.
            if (_sData != "") {
                clsConstants.RptId = _sData;
                clsConstants.AppRptId = _sData;
            }

            ////StartDate
            _sData = ReadCommandParameter(_sCommandLinData, "SDate");
            if (_sData != "") {
                // Convert.ToDateTime parses with the current culture, so the same text can give
                // different dates under different regional settings.
                clsConstants.sDate = Convert.ToDateTime(_sData);
                clsConstants.AppSDate = Convert.ToDateTime(_sData);
            }

            ////Enddate
            _sData = ReadCommandParameter(_sCommandLinData, "EDate");
            if (_sData != "") {
                clsConstants.EDate = Convert.ToDateTime(_sData);
                clsConstants.AppEDate = Convert.ToDateTime(_sData);
            }

            ////DataPath
            _sData = ReadCommandParameter(_sCommandLinData, "DataPath");
            if (_sData != "") {
                clsConstants.DataPath = _sData;
                clsConstants.AppDataPath = _sData;
            }

            _sData = ReadCommandParameter(_sCommandLinData, "Query");
            if (!string.IsNullOrEmpty(_sData)) {
                clsConstants.Query = _sData;
                clsConstants.AppQuery = _sData;
            }

            _sData = ReadCommandParameter(_sCommandLinData, "File");
            if (!string.IsNullOrEmpty(_sData)) {
                clsConstants.File = _sData;
                clsConstants.AppFile = _sData;
            }
            //'DataServerName
            _sData = ReadCommandParameter(_sCommandLinData, "DataServerName");
            if ((!string.IsNullOrEmpty(_sData))) {
                // The value is trimmed. When no value is passed, the field is reset to the fixed
                // default name, so a value from an earlier call does not survive.
                clsConstants.DataServerName = Strings.Trim(_sData);
            } else {
                clsConstants.DataServerName = "XYZNT";
            }

            //'Exchange Format Typ
            _sData = ReadCommandParameter(_sCommandLinData, "FormatTyp");

            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.FormatTyp = _sData;
                clsConstants.AppFormatTyp = _sData;
            }



            //'Exchange Email Typ
            _sData = ReadCommandParameter(_sCommandLinData, "EmailTyp");

            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.EmailTyp = _sData;
                clsConstants.AppEmailTyp = _sData;
            }


            //'Exchange Email Server Name
            _sData = ReadCommandParameter(_sCommandLinData, "ExName");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.Exname = _sData;
                clsConstants.AppExname = _sData;
            }


            //'Exchange Email Server User Name
            _sData = ReadCommandParameter(_sCommandLinData, "UserName");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.Usernm = _sData;
                clsConstants.AppUsernm = _sData;
            }

            ///'Company
            _sData = ReadCommandParameter(_sCommandLinData, "Company");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.Company = _sData;
                clsConstants.AppCompany = _sData;
            }

            //'Exchange Email Server Name
            _sData = ReadCommandParameter(_sCommandLinData, "ExSvrName");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.ExServerName = _sData;
                clsConstants.AppExServerName = _sData;
            }


            //'Exchange Email Server Port
            _sData = ReadCommandParameter(_sCommandLinData, "ExSvrPort");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.SvrPort = _sData;
                clsConstants.AppSvrPort = _sData;
            }

            //'to assign INT schedule id of reports
            _sData = ReadCommandParameter(_sCommandLinData, "ScheduleID");
            if ((!string.IsNullOrEmpty(_sData))) {
                // Convert.ToInt32 throws FormatException on text that is not a whole number, for
                // example "12a".
                clsConstants.ScheduleID = Convert.ToInt32(_sData);
                clsConstants.AppScheduleID = Convert.ToInt32(_sData);
            }


            //'to check BOOL is mail mass or single
            _sData = ReadCommandParameter(_sCommandLinData, "IsMassMail");
            if ((!string.IsNullOrEmpty(_sData))) {
                // Convert.ToBoolean accepts "True" or "False" in any letter case; text such as "1"
                // or "yes" throws FormatException.
                clsConstants.IsMassMail = Convert.ToBoolean(_sData);
                clsConstants.AppIsMassMail = Convert.ToBoolean(_sData);
            }


            //'to assign layoutid of report
            _sData = ReadCommandParameter(_sCommandLinData, "LayoutID");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.LayoutID = Convert.ToInt32(_sData);
                clsConstants.AppLayoutID = Convert.ToInt32(_sData);
            }

            //'to assign login key for scheduler web service
            _sData = ReadCommandParameter(_sCommandLinData, "CON1KEY");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.CON1KEY = _sData;
                clsConstants.AppCON1KEY = _sData;

                // Drops the first and last characters, so a value read as "abc" with surrounding
                // quote marks becomes abc. A value shorter than two characters makes Substring
                // throw.
                clsConstants.CON1KEY = clsConstants.CON1KEY.Substring(1, clsConstants.CON1KEY.Length - 2);

                // The App copy is cut the same way from the same raw value, so both fields end up
                // equal.
                clsConstants.AppCON1KEY = clsConstants.AppCON1KEY.Substring(1, clsConstants.AppCON1KEY.Length - 2);
            }


         
            //'to indicate the task type from schedule
            _sData = ReadCommandParameter(_sCommandLinData, "TaskType");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.TaskType = _sData;
                clsConstants.AppTaskType = _sData;
            }

            //'to indicate if output is in zip format or not
            _sData = ReadCommandParameter(_sCommandLinData, "IsZip");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.IsZip = Convert.ToBoolean(_sData);
                clsConstants.AppIsZip = Convert.ToBoolean(_sData);
            }

            //'to indicate report is DEFINITION or SNAPSHOT
            _sData = ReadCommandParameter(_sCommandLinData, "RptType");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.RptType = _sData;
                clsConstants.AppRptType = _sData;
            }



            _sData = ReadCommandParameter(_sCommandLinData, "DomainID");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.DomainId = Convert.ToInt32(_sData);
                // The same number is stored in three fields, two of them differing only in letter
                // case.
                clsConstants.DomainID = Convert.ToInt32(_sData);
                clsConstants.AppDomainId = Convert.ToInt32(_sData);
            }







            //'String Array Parameters

            _sData = ReadCommandParameter(_sCommandLinData, "NC_CountS");
            if ((!string.IsNullOrEmpty(_sData))) {
                // The string-parameter count. AppNPCountS sizes the value arrays below and bounds
                // the lookup loop.
                clsConstants.NPCountS = Convert.ToInt32(_sData);
                clsConstants.AppNPCountS = Convert.ToInt32(_sData);
            }
            _sData = ReadCommandParameter(_sCommandLinData, "NC_ParaS");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.NC_ParaS = Strings.Trim(_sData);
                clsConstants.NParaS = Strings.Trim(_sData);
                clsConstants.AppNParaS = Strings.Trim(_sData);
            }
            if ((!string.IsNullOrEmpty(clsConstants.NC_ParaS))) {
                // Strings.Split with a limit of -1 returns every piece, so "Region,Year" gives
                // {"Region","Year"}. The test reads NC_ParaS, which keeps its value from an
                // earlier call when no new list is passed.
                clsConstants.ParaS = Strings.Split(Strings.Trim(clsConstants.NParaS), ",", -1, CompareMethod.Binary);
                clsConstants.AppParaS = Strings.Split(Strings.Trim(clsConstants.AppNParaS), ",", -1, CompareMethod.Binary);
            }
            // The value arrays are rebuilt on every call, even when no count was passed, with the
            // size AppNPCountS holds at that moment. A count of 0 gives empty arrays and no
            // lookups.
            clsConstants.ParaValS = new string[clsConstants.AppNPCountS];
            clsConstants.AppParaValS = new string[clsConstants.AppNPCountS];

            for (i = 0; i <= clsConstants.AppNPCountS - 1; i++) {
                // Each name becomes a key. With NC_CountS 2 and NC_ParaS "Region,Year", the keys
                // Region and Year are read, and their trimmed values land at index 0 and 1. The
                // count must not exceed the number of names, or AppParaS[i] is out of range.
                _sData = ReadCommandParameter(_sCommandLinData, Convert.ToString(clsConstants.AppParaS[i]));
                clsConstants.ParaValS[i] = Strings.Trim(_sData);
                clsConstants.AppParaValS[i] = Strings.Trim(_sData);
            }
            //'Numeric Array Parameters
            _sData = ReadCommandParameter(_sCommandLinData, "NC_CountN");

            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.NC_CountN = Convert.ToInt32(_sData);
                clsConstants.NPCountN = Convert.ToInt32(_sData);
                clsConstants.AppNPCountN = Convert.ToInt32(_sData);
            }

            _sData = ReadCommandParameter(_sCommandLinData, "NC_ParaN");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.NC_ParaN = Strings.Trim(_sData);
                clsConstants.NParaN = Strings.Trim(_sData);
                clsConstants.AppNParaN = Strings.Trim(_sData);
            }
            // The numeric list follows the same two-step pattern as the string list.
            if ((!string.IsNullOrEmpty(clsConstants.NC_ParaN))) {
                clsConstants.ParaN = Strings.Split(Strings.Trim(clsConstants.NC_ParaN), ",", -1, CompareMethod.Binary);
                clsConstants.ParaN = Strings.Split(Strings.Trim(clsConstants.NParaN), ",", -1, CompareMethod.Binary);
                clsConstants.AppParaN = Strings.Split(Strings.Trim(clsConstants.AppNParaN), ",", -1, CompareMethod.Binary);
            }
            clsConstants.ParaValN = new string[clsConstants.AppNPCountN];
            clsConstants.AppParaValN = new string[clsConstants.AppNPCountN];

            for (i = 0; i <= clsConstants.AppNPCountN - 1; i++) {
                // Unlike the string loop, names here come from ParaN rather than its App copy, and
                // the loop is bounded by AppNPCountN.
                _sData = ReadCommandParameter(_sCommandLinData, clsConstants.ParaN[i]);
                clsConstants.ParaValN[i] = Strings.Trim(_sData);
                clsConstants.AppParaValN[i] = Strings.Trim(_sData);
            }

            //'DateTime Array Parameters
            _sData = ReadCommandParameter(_sCommandLinData, "NC_CountD");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.NC_CountD = Convert.ToInt32(_sData);
                // The date count is stored in NC_CountD and AppNPCountD only; AppNPCountD sizes
                // the arrays and bounds the loop below.
                clsConstants.AppNPCountD = Convert.ToInt32(_sData);
            }

            _sData = ReadCommandParameter(_sCommandLinData, "NC_ParaD");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.NC_ParaD = Strings.Trim(_sData);
                clsConstants.NParaD = Strings.Trim(_sData);
                clsConstants.AppNParaD = Strings.Trim(_sData);
            }
            if ((!string.IsNullOrEmpty(clsConstants.NC_ParaD))) {
                clsConstants.ParaD = Strings.Split(Strings.Trim(clsConstants.NParaD), ",", -1, CompareMethod.Binary);
                clsConstants.AppParaD = Strings.Split(Strings.Trim(clsConstants.AppNParaD), ",", -1, CompareMethod.Binary);
            }
            clsConstants.ParaValD = new string[clsConstants.AppNPCountD];
            clsConstants.AppParaValD = new string[clsConstants.AppNPCountD];

            for (i = 0; i <= clsConstants.AppNPCountD - 1; i++) {
                // Date parameter values are kept as trimmed text and are not converted to DateTime
                // here.
                _sData = ReadCommandParameter(_sCommandLinData, clsConstants.ParaD[i]);
                clsConstants.ParaValD[i] = Strings.Trim(_sData);
                clsConstants.AppParaValD[i] = Strings.Trim(_sData);
            }

            //'END OF DATETIME ARRAY PARAMS

            _sData = ReadCommandParameter(_sCommandLinData, "IsImported");
            if ((!string.IsNullOrEmpty(_sData))) {
                // IsImported decides, in the level loaders, whether data comes from a saved XML
                // file rather than a live query.
                clsConstants.IsImported = Convert.ToBoolean(_sData);
                clsConstants.AppIsImported = Convert.ToBoolean(_sData);
            }

            _sData = ReadCommandParameter(_sCommandLinData, "ImportedData");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.ImportedData = _sData;
                clsConstants.AppImportedData = _sData;
            }

            _sData = ReadCommandParameter(_sCommandLinData, "FileName");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.FileName = _sData;
                clsConstants.AppFileName = _sData;
            }
            _sData = ReadCommandParameter(_sCommandLinData, "IsRolap");
            if ((!string.IsNullOrEmpty(_sData))) {
                // From IsRolap on, several keys set only a working field, with no App-prefixed
                // copy.
                clsConstants.isRolap = Convert.ToBoolean(_sData);
            }
            _sData = ReadCommandParameter(_sCommandLinData, "RowArea");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.RowArea = _sData;
            }
            _sData = ReadCommandParameter(_sCommandLinData, "DataFunctions");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.DataFunctions = _sData;
            }
            _sData = ReadCommandParameter(_sCommandLinData, "IsDrillDown");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.IsDrillDown = Convert.ToBoolean(_sData);
            }
            _sData = ReadCommandParameter(_sCommandLinData, "SkinName");
            if ((!string.IsNullOrEmpty(_sData))) {
                clsConstants.SkinName = _sData;
                clsConstants.AppSkinName = _sData;
            }
            _sData = ReadCommandParameter(_sCommandLinData, "SnapShotID");
            if ((!string.IsNullOrEmpty(_sData))) {
                // Convert.ToInt32 here throws on non-numeric text like the other numeric keys.
                clsConstants.SnapShotId = Convert.ToInt32(_sData);
            }

            _sData = ReadCommandParameter(_sCommandLinData, "IsDefault");
            if ((!string.IsNullOrEmpty(_sData))) {
                // IsDefault is the last key read; the method returns no status, and callers see
                // only the updated clsConstants fields.
                clsConstants.IsDefault = Convert.ToBoolean(_sData);
            }


        }


        //Creating String Builder variable
        static StringBuilder StrCon = new StringBuilder();
        public static int BIN_SIZE = 4096;

        public static StringBuilder stbuild = new StringBuilder();
        public static ServiceDescription wsdl = new ServiceDescription();
        /// <summary>
        /// Read once, when the class is first used, from the WebServerRootPath app setting; it is
        /// null if the setting is missing.
        /// </summary>
        private static string WebServerPath = ConfigurationSettings.AppSettings["WebServerRootPath"];

        /// <summary>
        /// minRecord and maxRecord are the paging bounds the level loaders pass to the fetch calls.
        /// With these starting values, 1 and 0, the first-level SQL Server fetch takes the bounded
        /// overload, because only both being zero selects the plain one.
        /// </summary>
        public static int minRecord = 1;
        public static int maxRecord = 0;
        public static string str_onlyFolderName = string.Empty;
        public static string FolderName_WithPath = "";
        public static bool isRelationSet = true;
        /// <summary>
        /// Wait dialog that the level loaders close on some failures when no schedule is set. It
        /// starts null, so it must be assigned before those paths run.
        /// </summary>
        public static DevExpress.Utils.WaitDialogForm dlg = null;

    }
}
