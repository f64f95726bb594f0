/*
 * Uses xUnit to check the rules behind the report forms: mapping query column types to report
 * column letters, reading bracketed command-line parameters, filling clsConstants from a command
 * line, building query arguments, splitting key lists, and encrypting passwords. Much of this
 * rests on static state, such as FrmServerConnectivity.ds, frmRptLevel.ColDataType, clsConstants
 * and clsCommon.Keycnt. Each test therefore sets that state before the call that reads it; for
 * example, ReadEXECommand must run before Build_Args.
 */
using System;
using System.Data;
using DataServer.Forms;
using VelleVo.Classes;
using Xunit;

namespace VelleVo.Tests
{
    /// <summary>The rules the forms rest on: column types, command-line reading, key lists, password encryption.</summary>
    public class RulesTests
    {
        /// <summary>
        /// Each row pairs a column type with its expected letter. Guid shows that a type with no
        /// letter of its own falls back to "C".
        /// </summary>
        [Theory]
        [InlineData(typeof(string), "C")]
        [InlineData(typeof(int), "N")]
        [InlineData(typeof(decimal), "N")]
        [InlineData(typeof(double), "N")]
        [InlineData(typeof(bool), "L")]
        [InlineData(typeof(DateTime), "D")]
        [InlineData(typeof(byte[]), "I")]
        [InlineData(typeof(Guid), "C")]
        public void RetColumnType_GivesTheReportColumnTypeOfTheQueryColumn(Type type, string expected)
        {
            // The designer reads column types from the static FrmServerConnectivity.ds, so the
            // table must be placed there before RetColumnType is called.
            var ds = new DataSet();
            ds.Tables.Add("TestData").Columns.Add("Field", type);
            FrmServerConnectivity.ds = ds;
            using (var designer = new frmRptLevel("", 1, 0, ""))
            {
                // ColDataType is static, so it is cleared for each row; otherwise a value left by
                // an earlier row could satisfy the check.
                frmRptLevel.ColDataType = "";
                Assert.Equal(expected, designer.RetColumnType("Field"));
                // Worked cases: int gives "N" and "System.Int32"; string gives "C" and
                // "System.String"; Guid gives "C" with ColDataType left empty.
                Assert.Equal(expected == "C" && type != typeof(string) ? "" : type.ToString(), frmRptLevel.ColDataType);
            }
        }

        [Fact]
        public void ReadCommandParameter_FindsTheBracketedValueWhateverItsCase()
        {
            // Both the line and the lookup vary in case, so "AppMode" must match "appmode". A name
            // not on the line, such as RptId, yields an empty string.
            string line = "Cube.exe [RptType=Excel] [appmode=2]";
            Assert.Equal("Excel", clsCommon.ReadCommandParameter(line, "RptType"));
            Assert.Equal("2", clsCommon.ReadCommandParameter(line, "AppMode"));
            Assert.Equal("", clsCommon.ReadCommandParameter(line, "RptId"));
        }

        [Fact]
        public void ReadCommandParameter_BothReadersTurnAppPathIntoTheProgramsFolder()
        {
            // The App.Path prefix is replaced by the program's startup folder, and both readers
            // must agree on the result.
            string line = @"[Path=App.Path\r.xml]";
            string expected = System.Windows.Forms.Application.StartupPath + @"\r.xml";
            Assert.Equal(expected, clsCommon.ReadCommandParameter(line, "Path"));
            Assert.Equal(expected, clsCommon.ReadCommandParameter_Static(line, "Path"));
        }

        [Fact]
        public void ReadCommandParameter_TakesAParameterAtTheVeryStartAsTheStaticReaderDoes()
        {
            // The first parameter starts at index 0 with no space before it.
            string line = "[RptType=Text] [AppMode=1]";
            Assert.Equal("Text", clsCommon.ReadCommandParameter(line, "RptType"));
            Assert.Equal("Text", clsCommon.ReadCommandParameter_Static(line, "RptType"));
            Assert.Equal("1", clsCommon.ReadCommandParameter_Static(line, "AppMode"));
        }

        [Fact]
        public void ReadEXECommand_SetsTheValuesTheirAppTwinsAndTheNamedParameters()
        {
            // The quotes around CON1KEY are stripped, while the ";" and "=" inside are kept.
            // NC_CountS and NC_ParaS name two string parameters, whose values are trimmed, so "
            // Pune " becomes "Pune".
            clsCommon.ReadEXECommand("View.exe [RptId=000007] [DomainID=3] [CON1KEY='Provider=SQLOLEDB;Data Source=srv'] "
                + "[NC_CountS=2] [NC_ParaS=Region,City] [Region=North] [City= Pune ] [SDate=2024-01-31]");
            Assert.Equal("000007", clsConstants.RptId);
            Assert.Equal("000007", clsConstants.AppRptId);
            Assert.Equal("Provider=SQLOLEDB;Data Source=srv", clsConstants.CON1KEY);
            Assert.Equal(new[] { "Region", "City" }, clsConstants.ParaS);
            Assert.Equal(new[] { "North", "Pune" }, clsConstants.ParaValS);
            Assert.Equal(new[] { "North", "Pune" }, clsConstants.AppParaValS);
            Assert.Equal(new DateTime(2024, 1, 31), clsConstants.sDate);
            // With no DataServerName on the line the name reads XYZNT; the next call shows that a
            // given value is trimmed.
            Assert.Equal("XYZNT", clsConstants.DataServerName);

            clsCommon.ReadEXECommand("View.exe [DataServerName= SRV1 ]");
            Assert.Equal("SRV1", clsConstants.DataServerName);
        }

        [Fact]
        public void BuildArgs_TakesEachQueryParameterFromTheCommandLine_SkipsOthers_AndFailsOnABadValue()
        {
            // ParamType 1 marks Year as numeric, so it comes back as the double 2024. Region, with
            // type 0, stays a string. Month is on the line but not in the table, so it is skipped,
            // and the arguments follow the table's row order.
            DataSet ds = new DataSet();
            DataTable para = ds.Tables.Add("ParaQueryMaster");
            para.Columns.Add("ParameterID", typeof(int));
            para.Columns.Add("ParamType", typeof(int));
            para.Columns.Add("paramname");
            para.Rows.Add(1, 1, "Year");
            para.Rows.Add(2, 0, "Region");
            clsCommon.ReadEXECommand("Cube.exe [NC_CountN=2] [NC_ParaN=Month,Year] [Month=5] [Year=2024] [NC_CountS=1] [NC_ParaS=Region] [Region=North]");
            object[] args = null;
            clsCommon.Build_Args(ref args, ds);
            Assert.Equal(new object[] { 2024d, "North" }, args);

            // Year is still listed as numeric here, so the value "last" cannot be parsed.
            clsCommon.ReadEXECommand("Cube.exe [NC_CountN=2] [NC_ParaN=Month,Year] [Month=5] [Year=last]");
            Assert.Throws<FormatException>(() => clsCommon.Build_Args(ref args, ds));
        }

        [Fact]
        public void KeyMaker_SplitsTheKeyListAndCountsIt()
        {
            // The list is split on commas and trimmed. The array is longer than the key count,
            // leaving a null after the last key.
            string[] keys = clsCommon.KeyMaker("CustID, Region,Year");
            Assert.Equal(new[] { "CustID", "Region", "Year" }, new[] { keys[0], keys[1], keys[2] });
            Assert.Null(keys[3]);
            Assert.Equal(3, clsCommon.Keycnt);
        }

        [Fact]
        public void EncPass_DecPass_GiveThePasswordBackWithTheSameKeyOnly()
        {
            // The password holds ";" and "=", as a connection string might. Encryption must give
            // the same output for the same key and different output for another key.
            string cipher = clsCommon.EncPass("s3cret;=x", "key-one");
            Assert.NotEqual("s3cret;=x", cipher);
            Assert.Equal(cipher, clsCommon.EncPass("s3cret;=x", "key-one"));
            Assert.NotEqual(cipher, clsCommon.EncPass("s3cret;=x", "key-two"));
            Assert.Equal("s3cret;=x", clsCommon.DecPass(cipher, "key-one"));
            // A wrong key may either throw or return other text; if it throws, wrongKey stays
            // null, and both outcomes pass.
            string wrongKey = null;
            try { wrongKey = clsCommon.DecPass(cipher, "key-two"); }
            catch (System.Security.Cryptography.CryptographicException) { }
            Assert.NotEqual("s3cret;=x", wrongKey);
        }

        [Fact]
        public void EncConnStr_DecConnStr_HideOnlyThePasswordAndGiveItBack()
        {
            // Only the Password value changes, so the text before and after it must survive
            // unchanged.
            string plain = "Provider=SQLOLEDB.1;Password=s3cret;User ID=reporter;Data Source=srv";
            string hidden = clsData.EncConnStr(plain);
            Assert.DoesNotContain("s3cret", hidden);
            Assert.StartsWith("Provider=SQLOLEDB.1;Password=", hidden);
            Assert.EndsWith(";User ID=reporter;Data Source=srv", hidden);
            Assert.Equal(plain, clsData.DecConnStr(hidden));
        }
    }
}
