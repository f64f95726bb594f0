using System.Data;
using System.Windows.Forms;
using DataServer.Forms;
using VelleVo.Classes;
using Xunit;

namespace VelleVo.Tests
{
    /// <summary>A new connection through the Data Link dialog, as Cube and View ask for it.</summary>
    public class ServerConnectivityTests
    {
        /// <summary>A person fills the Data Link dialog and presses OK.</summary>
        internal static void FillDataLink(Form dialog, bool savePassword)
        {
            Person.Find<ComboBox>(dialog, "cboProvider").Text = "SQLOLEDB.1";
            Person.Find<TextBox>(dialog, "txtDataSource").Text = "reports-server";
            Person.Find<TextBox>(dialog, "txtCatalog").Text = "Sales";
            Person.Find<TextBox>(dialog, "txtUser").Text = "reporter";
            Person.Find<TextBox>(dialog, "txtPassword").Text = "s3cret";
            Person.Find<CheckBox>(dialog, "chkSavePassword").Checked = savePassword;
            Person.Find<Button>(dialog, "btnOK").PerformClick();
        }

        [Fact]
        public void NewConnection_AsCubeCallsIt_BuildsTheTablesAndStopsAtTheOleDbConnection()
        {
            FrmServerConnectivity.ServerConnStr = "";
            using (var person = new Person())
            {
                person.On("FrmServerConnectivity", f => f.Close());
                using (var form = new FrmServerConnectivity(1, 0))
                {
                    form.ShowDialog();
                }
                // The form makes its OleDb connection before the Data Link: Mono has no OleDb, and the form says so.
                Assert.Equal(new[] { "OleDb is not implemented." }, person.Messages);
            }
            Assert.Equal(0, FrmServerConnectivity.AppMode);
            Assert.Equal(1, FrmServerConnectivity.RptType);
            Assert.Equal("", FrmServerConnectivity.ServerConnStr);
            DataSet ds = FrmServerConnectivity.ds;
            Assert.True(ds.Tables.Contains("DataServer") && ds.Tables.Contains("RptLevel") && ds.Tables.Contains("RptColumn"));
            Assert.True(ds.Tables["RptColumn"].Columns.Contains("PivotArea"));
        }

        [Fact]
        public void DataLink_ConnectionWithoutSavedPassword_IsRefusedWithItsMessage()
        {
            string result;
            using (var person = new Person())
            {
                person.On("DataLinkForm", f => FillDataLink(f, false));
                result = clsData.UDLConn_Str("0", 0, new DataSet(), "");
                Assert.Equal(new[] { "Please Allow to Save Password " }, person.Messages);
            }
            // Without a saved password the string has none: the connection form closes on such a string.
            Assert.DoesNotContain("Pass", result);
            Assert.StartsWith("Provider=SQLOLEDB.1;", result);
            Assert.Equal("SQLOLEDB.1", FrmServerConnectivity.Provider);
        }

        [Fact]
        public void DataLink_ConnectionWithSavedPassword_IsAcceptedAndGoesOnToCloseTheOleDbConnection()
        {
            System.Exception stop;
            using (var person = new Person())
            {
                person.On("DataLinkForm", f => FillDataLink(f, true));
                stop = Record.Exception(() => clsData.UDLConn_Str("0", 0, new DataSet(), ""));
                Assert.Empty(person.Messages);
            }
            Assert.Equal("SQLOLEDB.1", FrmServerConnectivity.Provider);
            // Accepted: the next step closes the OleDb connection, which Mono could not make, so none is there to close.
            Assert.Null(clsConstants.OLEDBcon);
            Assert.IsType<System.NullReferenceException>(stop);
            Assert.Contains("CloseConnection", stop.StackTrace);
        }

        [Fact]
        public void DataLink_Cancelled_GivesNoConnection()
        {
            string result;
            using (var person = new Person())
            {
                person.On("DataLinkForm", f => Person.Find<Button>(f, "btnCancel").PerformClick());
                result = clsData.UDLConn_Str("0", 0, new DataSet(), "");
                Assert.Empty(person.Messages);
            }
            Assert.Equal("", result);
        }
    }
}
