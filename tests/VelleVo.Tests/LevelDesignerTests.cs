/*
 * Drives the report-level designer, frmRptLevel, through its own controls. Each test queues acts
 * for the designer on a Person, opens the form modally, and afterwards checks the box texts Person
 * answered and what the static FrmServerConnectivity.ds holds. The designer is opened in two ways.
 * Designer.OpenDefinition runs the connection form on a saved two-level definition, Customers and
 * then Orders keyed by CustID. NewReport opens the designer directly on freshly made empty tables.
 * The data set, RptName and the other values read are static, so the tests rely on running one
 * after another, which Person's assembly attribute sets.
 */
using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DataServer.Forms;
using DevExpress.XtraEditors;
using Xunit;

namespace VelleVo.Tests
{
    /// <summary>A saved definition reopened, and the level designer, driven through the forms.</summary>
    public class LevelDesignerTests
    {
        /// <summary>
        /// This string adds Persist Security Info and Initial Catalog to the one OpenDefinition
        /// uses, so the ServerConnStr assertion shows the whole saved string coming back from the
        /// file unchanged.
        /// </summary>
        const string SavedConnection = "Provider=SQLOLEDB.1;Password=s3cret;Persist Security Info=True;User ID=reporter;Initial Catalog=Sales;Data Source=reports-server";

        [Fact]
        public void ExistingDefinition_AsCubeCallsIt_OpensTheDesignerAndOkReturnsItFilled()
        {
            string path = Designer.SaveDefinition(SavedConnection);
            string title = null;
            string[] levels = null;
            // Person types the saved file's path into the open dialog, then records the designer's
            // title and level tree and presses OK; the save prompt that follows gets Yes, since
            // Person picks Yes wherever a box offers it.
            using (var person = new Person())
            {
                person.FilesToOpen.Enqueue(path);
                person.On("frmRptLevel", f =>
                {
                    title = f.Text;
                    levels = Designer.Levels(f);
                    Designer.Click(f, "btnOK");
                });
                // ShowDialog returns only once every form has closed, so by the next line all acts
                // have run and all boxes have been answered.
                using (var form = new FrmServerConnectivity(1, 1)) form.ShowDialog();
                Assert.Equal("Do you want to save the changes... ", person.Messages.Last());
            }
            File.Delete(path);
            // The title joins a fixed caption with the saved RptName, Sales, and has two spaces
            // after the colon.
            Assert.Equal("Editing Report :  Sales", title);
            Assert.Equal(new[] { "Customers", "Orders" }, levels);
            Assert.Equal(SavedConnection, FrmServerConnectivity.ServerConnStr);
            // These counts equal the two RptLevel and five RptColumn rows SaveDefinition wrote, so
            // going through OK added or lost none.
            Assert.Equal(2, FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Count);
            Assert.Equal(5, FrmServerConnectivity.ds.Tables["RptColumn"].Rows.Count);
        }

        /// <summary>Opens the designer on a new report, as the connection form does after a connection, and acts on it.</summary>
        static Person NewReport(int rptType, params System.Action<Form>[] acts)
        {
            // This call is made for its side effect: the connection form, closed as soon as it
            // shows, leaves its empty report tables in the static ds for the designer to fill.
            Designer.NewReportTables(rptType);
            var person = new Person();
            foreach (var act in acts) person.On("frmRptLevel", act);
            // ShowDialog returns only when an act closes the designer, so the acts are queued
            // beforehand, and Person's timers run them inside its modal loop.
            using (var form = new frmRptLevel("", 0, rptType, "")) form.ShowDialog();
            return person;
        }

        [Fact]
        public void NewReport_LevelIsAddedNamedAndTheReportSaved()
        {
            // The flags start as the opposite of what is expected, so if the act never ran, both
            // assertions below fail.
            bool editableBefore = true, editableAfter = false;
            using (Person person = NewReport(0,
                f =>
                {
                    editableBefore = Person.Find<TextEdit>(f, "txtLevNm").Enabled;
                    // With no level yet the name box is disabled; adding one through the tree's
                    // menu enables it and OK.
                    Designer.TreeMenu(f, "btnAddLevel");
                    editableAfter = Person.Find<TextEdit>(f, "txtLevNm").Enabled && Person.Find<SimpleButton>(f, "btnOK").Enabled;
                    Designer.Type(f, "txtLevNm", "Customers");
                    Designer.Type(f, "txtRptName", "Sales 2024");
                    // Leaving the report-name box runs its validation before OK is pressed.
                    Designer.Leave(f, "txtRptName", "txtQuery");
                    Designer.Click(f, "btnOK");
                }))
            {
                Assert.Equal("Do you want to save the changes... ", person.Messages.Last());
            }
            Assert.False(editableBefore);
            Assert.True(editableAfter);
            DataRow level = FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Cast<DataRow>().Single();
            // The first level of a new report gets ID 000001 and names itself as its parent, like
            // the Customers row in the saved definition.
            Assert.Equal("000001", level["RptLevelId"]);
            Assert.Equal("000001", level["ParentLevelID"]);
            Assert.Equal("Customers", level["LevelHead"]);
            Assert.Equal("Sales 2024", level["RptName"]);
            Assert.Equal("Sales 2024", frmRptLevel.RptName);
        }

        [Fact]
        public void NewReport_ExecuteQuery_RunsToTheOleDbCallAndShowsItsError()
        {
            using (Person person = NewReport(0,
                f =>
                {
                    Designer.Type(f, "txtRptName", "Sales");
                    Designer.TreeMenu(f, "btnAddLevel");
                    // The query is set directly rather than with Type, so the editor is not marked
                    // modified.
                    Person.Find<MemoEdit>(f, "txtQuery").Text = "select * from Customers";
                    Designer.Click(f, "simpleButton2");
                    Designer.Click(f, "btnClose");
                }))
            {
                // The query goes to clsData.GetDataSet, whose OleDb connection Mono cannot make: the connection is left
                // unset and its Open fails; the designer shows that error.
                Assert.Equal("Object reference not set to an instance of an object", person.Messages.Last());
            }
            // After the failed run and Close, the level row holds no query and no columns were
            // added.
            Assert.Equal("", FrmServerConnectivity.ds.Tables["RptLevel"].Rows[0]["Query"].ToString());
            Assert.Equal(0, FrmServerConnectivity.ds.Tables["RptColumn"].Rows.Count);
        }
    

        [Fact]
        public void Levels_AreAddedUnderTheFocusedOne_RenamedWithoutDuplicates_AndRemovedChildFirst()
        {
            string[] added = null, renamed = null, removed = null;
            // Expected trace: the add gives Level000003, the third level ID. Renaming it to
            // Customers is refused as a duplicate, an empty name is refused as invalid, and Lines
            // is accepted. Orders cannot be removed while Lines sits under it, and removing Lines
            // is confirmed with Yes.
            using (Person person = Designer.OpenDefinition(true, f =>
                {
                    Designer.TreeMenu(f, "btnAddLevel");
                    added = Designer.Levels(f);
                    Designer.Type(f, "txtLevNm", "Customers");
                    Designer.Type(f, "txtLevNm", "");
                    Designer.Type(f, "txtLevNm", "Lines");
                    renamed = Designer.Levels(f);
                    Designer.Focus(f, "Orders");
                    Designer.TreeMenu(f, "btnRemoveLevel");
                    Designer.Focus(f, "Lines");
                    Designer.TreeMenu(f, "btnRemoveLevel");
                    removed = Designer.Levels(f);
                    Designer.Click(f, "btnClose");
                }))
            {
                // The first four box texts are not checked; exactly these four must follow, in
                // this order.
                Assert.Equal(new[]
                {
                    "Duplicate Level Name can't be entered!",
                    "Please enter a valid Level Name!",
                    "Please delete child level's first!",
                    "Are you sure,you want to remove this level?"
                }, person.Messages.Skip(4));
            }
            Assert.Equal(new[] { "Customers", "Orders", "Level000003" }, added);
            Assert.Equal(new[] { "Customers", "Orders", "Lines" }, renamed);
            Assert.Equal(new[] { "Customers", "Orders" }, removed);
            // Closing leaves the table with the two saved levels and without the removed Lines.
            Assert.Equal(2, FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Count);
        }
    

        [Fact]
        public void Keys_ParentKeysOfferTheParentLevelsFields_ChildKeysItsOwn_AndTheLevelKeepsThePicks()
        {
            string[] parentOffered = null, childOffered = null;
            using (Designer.OpenDefinition(true, f =>
                {
                    Designer.Focus(f, "Orders");
                    // PickKeys returns what the list offered before any check is set: for
                    // ChildKeys that is the focused Orders level's own columns, for ParentKeys the
                    // Customers level's columns.
                    childOffered = Designer.PickKeys(f, "ChildKeys", "CustID", "Amount");
                    parentOffered = Designer.PickKeys(f, "ParentKeys", "CustID", "Name");
                    // Leaving ParentKeys lets its validation run before the designer closes.
                    Designer.Leave(f, "ParentKeys", "txtQuery");
                    Designer.Click(f, "btnClose");
                }))
            {
            }
            Assert.Equal(new[] { "OrderID", "CustID", "Amount" }, childOffered);
            Assert.Equal(new[] { "CustID", "Name" }, parentOffered);
            // The checked fields are stored joined by commas with no spaces.
            Assert.Equal("CustID,Amount", Designer.Level("Orders")["ChildKeys"]);
            Assert.Equal("CustID,Name", Designer.Level("Orders")["ParentKeys"]);
        }

        [Fact]
        public void Keys_ALevelWithoutThem_StopsTheNextLevel()
        {
            // With keyed false, Orders is saved with empty ParentKeys and ChildKeys, so adding a
            // level is refused and the table keeps its two rows; Contains is used because other
            // boxes appear as well.
            using (Person person = Designer.OpenDefinition(false, f =>
                {
                    Designer.TreeMenu(f, "btnAddLevel");
                    Designer.Click(f, "btnClose");
                }))
            {
                Assert.Contains("Please Specify Parent-Child Columns", person.Messages);
            }
            Assert.Equal(2, FrmServerConnectivity.ds.Tables["RptLevel"].Rows.Count);
        }

        [Fact]
        public void Wrap_UncheckedOnANamedLevel_ClearsItsWrapAndHeaderHeight()
        {
            using (Designer.OpenDefinition(true, f =>
                {
                    Designer.Focus(f, "Orders");
                    // Wrap is switched on and a header height of 30 is set, then wrap is switched
                    // off, which must clear IsWrap and also reset the height to 0.
                    Person.Find<CheckEdit>(f, "chkIsWrap").Checked = true;
                    Person.Find<SpinEdit>(f, "spinEdit1").EditValue = 30;
                    Person.Find<CheckEdit>(f, "chkIsWrap").Checked = false;
                    Designer.Click(f, "btnClose");
                }))
            {
            }
            Assert.Equal(false, Designer.Level("Orders")["IsWrap"]);
            // The height goes through Convert.ToInt32 so the check holds whatever numeric type the
            // column keeps.
            Assert.Equal(0, Convert.ToInt32(Designer.Level("Orders")["Col_HeaderHeight"]));
        }

        [Fact]
        public void ReportName_AnInvalidOneIsRefused_AValidOneIsKeptForTheReport()
        {
            string refused = null;
            using (Person person = Designer.OpenDefinition(true, f =>
                {
                    // A slash makes the name invalid: it is refused and RptName keeps the saved
                    // Sales, while a hyphen and spaces are accepted.
                    Designer.Type(f, "txtRptName", "Sales/2024");
                    Designer.Leave(f, "txtRptName", "txtQuery");
                    refused = frmRptLevel.RptName;
                    Designer.Type(f, "txtRptName", "Sales-2024 Q1");
                    Designer.Leave(f, "txtRptName", "txtQuery");
                    Designer.Click(f, "btnClose");
                }))
            {
                Assert.Contains("Please enter valid report name!", person.Messages);
            }
            Assert.Equal("Sales", refused);
            Assert.Equal("Sales-2024 Q1", frmRptLevel.RptName);
            // The accepted name also reaches the RptName column of the first level row.
            Assert.Equal("Sales-2024 Q1", FrmServerConnectivity.ds.Tables["RptLevel"].Rows[0]["RptName"]);
        }

        [Fact]
        public void NewReport_OkWithoutAReportName_IsRefused()
        {
            using (Person person = NewReport(0,
                f =>
                {
                    // OK with no report name is refused with a box and the designer stays open;
                    // once a name is typed and validated, OK asks to save. Skip(2) passes over the
                    // first two box texts.
                    Designer.TreeMenu(f, "btnAddLevel");
                    Designer.Click(f, "btnOK");
                    Designer.Type(f, "txtRptName", "Sales");
                    Designer.Leave(f, "txtRptName", "txtQuery");
                    Designer.Click(f, "btnOK");
                }))
            {
                Assert.Equal(new[] { "Please Enter Report name before saving the report... ", "Do you want to save the changes... " }, person.Messages.Skip(2));
            }
            Assert.Equal("Sales", FrmServerConnectivity.ds.Tables["RptLevel"].Rows[0]["RptName"]);
        }

        [Fact]
        public void NewCube_HasOneLevelOnly()
        {
            bool addBefore = false, addAfter = true;
            using (NewReport(1,
                f =>
                {
                    Designer.Type(f, "txtRptName", "Cube");
                    Designer.TreeMenu(f, "btnAddLevel");
                    // Straight after the add the menu item is still enabled and only turns off
                    // later, so events are pumped for 1.5 seconds before it is read again; the
                    // result is a cube with one level.
                    addBefore = Designer.Tree(f).ContextMenuStrip.Items["btnAddLevel"].Enabled;
                    DateTime until = DateTime.Now.AddSeconds(1.5);
                    while (DateTime.Now < until) Person.Settle();
                    addAfter = Designer.Tree(f).ContextMenuStrip.Items["btnAddLevel"].Enabled;
                    Designer.Click(f, "btnClose");
                }))
            {
            }
            Assert.True(addBefore);
            Assert.False(addAfter);
        }
    }
}
