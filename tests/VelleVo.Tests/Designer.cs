using System;
using System.Data;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using DataServer.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraTreeList;

namespace VelleVo.Tests
{
    /// <summary>What the designer tests share: the report tables as the connection form makes them, a saved definition, the designer's controls.</summary>
    internal static class Designer
    {
        /// <summary>The connection form's own empty report tables: it makes them on opening, before its OleDb connection.</summary>
        public static DataSet NewReportTables(int rptType)
        {
            using (var person = new Person())
            {
                person.On("FrmServerConnectivity", f => f.Close());
                using (var form = new FrmServerConnectivity(rptType, 0)) form.ShowDialog();
            }
            return FrmServerConnectivity.ds;
        }

        /// <summary>A saved definition: the Customers level and its Orders level, keyed by CustID, with their columns.</summary>
        public static string SaveDefinition(string connectionString, bool keyed = true)
        {
            DataSet ds = NewReportTables(0);
            ds.Tables["DataServer"].Rows.Add(connectionString, "SQLOLEDB.1", "2024-01-01 10:00:00", "2024-01-01 10:00:00");
            AddLevel(ds, "000001", "Customers", "000001", "", "", "select * from Customers");
            AddLevel(ds, "000002", "Orders", "000001", keyed ? "CustID" : "", keyed ? "CustID" : "", "select * from Orders");
            AddColumn(ds, "000001", 1, "CustID", "C");
            AddColumn(ds, "000001", 2, "Name", "C");
            AddColumn(ds, "000002", 1, "OrderID", "N");
            AddColumn(ds, "000002", 2, "CustID", "C");
            AddColumn(ds, "000002", 3, "Amount", "N");
            string path = Path.Combine(Path.GetTempPath(), "velleVo-definition-" + Guid.NewGuid().ToString("N") + ".xml");
            ds.WriteXml(path, XmlWriteMode.WriteSchema);
            return path;
        }

        static void AddLevel(DataSet ds, string id, string head, string parent, string parentKeys, string childKeys, string query)
        {
            DataRow r = ds.Tables["RptLevel"].NewRow();
            r["RptID"] = "000001";
            r["RptName"] = "Sales";
            r["RptLevelId"] = id;
            r["RptLevelNm"] = head;
            r["LevelHead"] = head;
            r["ParentLevelId"] = parent;
            r["ParentKeys"] = parentKeys;
            r["ChildKeys"] = childKeys;
            r["IsWrap"] = false;
            r["Col_HeaderHeight"] = 0;
            r["Query"] = query;
            ds.Tables["RptLevel"].Rows.Add(r);
        }

        static void AddColumn(DataSet ds, string level, int order, string field, string type)
        {
            DataRow r = ds.Tables["RptColumn"].NewRow();
            r["RptID"] = "000001";
            r["RptLevelId"] = level;
            r["RptColID"] = order;
            r["ColName"] = "C" + field;
            r["ColCaption"] = field;
            r["FieldName"] = field;
            r["ColumnType"] = type;
            r["ColOrder"] = order;
            ds.Tables["RptColumn"].Rows.Add(r);
        }

        public static TreeList Tree(Form f) { return Person.Find<TreeList>(f, "treeLstLevel"); }

        public static string[] Levels(Form f)
        {
            return Nodes(Tree(f).Nodes).ToArray();
        }

        static System.Collections.Generic.IEnumerable<string> Nodes(DevExpress.XtraTreeList.Nodes.TreeListNodes nodes)
        {
            foreach (DevExpress.XtraTreeList.Nodes.TreeListNode n in nodes)
            {
                yield return n.GetDisplayText(0);
                foreach (string c in Nodes(n.Nodes)) yield return c;
            }
        }

        /// <summary>Opens the saved definition as View asks for it (a grid report, AppMode 1) and acts on the designer.</summary>
        public static Person OpenDefinition(bool keyed, params Action<Form>[] acts)
        {
            string path = SaveDefinition("Provider=SQLOLEDB.1;Password=s3cret;User ID=reporter;Data Source=reports-server", keyed);
            var person = new Person();
            person.FilesToOpen.Enqueue(path);
            foreach (var act in acts) person.On("frmRptLevel", act);
            using (var form = new FrmServerConnectivity(0, 1)) form.ShowDialog();
            File.Delete(path);
            return person;
        }

        public static DataRow Level(string head)
        {
            return FrmServerConnectivity.ds.Tables["RptLevel"].Select("LevelHead = '" + head + "'").SingleOrDefault();
        }

        /// <summary>A right click on the level tree and a click on the menu item.</summary>
        public static void TreeMenu(Form f, string item)
        {
            Tree(f).ContextMenuStrip.Items[item].PerformClick();
            Person.Settle();
        }

        /// <summary>A click on the level in the tree.</summary>
        public static void Focus(Form f, string level)
        {
            TreeList tree = Tree(f);
            tree.FocusedNode = FindNode(tree.Nodes, level);
            Person.Settle();
        }

        static DevExpress.XtraTreeList.Nodes.TreeListNode FindNode(DevExpress.XtraTreeList.Nodes.TreeListNodes nodes, string text)
        {
            foreach (DevExpress.XtraTreeList.Nodes.TreeListNode n in nodes)
            {
                if (n.GetDisplayText(0) == text) return n;
                var c = FindNode(n.Nodes, text);
                if (c != null) return c;
            }
            return null;
        }

        /// <summary>A person types the text into the editor (a keyboard edit marks it modified).</summary>
        public static void Type(Form f, string editor, string text)
        {
            TextEdit edit = Person.Find<TextEdit>(f, editor);
            edit.IsModified = true;
            edit.Text = text;
            Person.Settle();
        }

        /// <summary>The person leaves the editor for another one: the editor is validated and left.</summary>
        public static void Leave(Form f, string editor, string next)
        {
            Control from = Person.Find<Control>(f, editor);
            from.Focus();
            Person.Settle();
            Person.Find<Control>(f, next).Focus();
            Person.Settle();
        }

        public static void Click(Form f, string button)
        {
            Person.Find<SimpleButton>(f, button).PerformClick();
            Person.Settle();
        }

        /// <summary>Drops down the key editor's list, sets the checks on the named fields, and closes it.</summary>
        public static string[] PickKeys(Form f, string editor, params string[] fields)
        {
            PopupContainerEdit edit = Person.Find<PopupContainerEdit>(f, editor);
            edit.ShowPopup();
            Person.Settle();
            CheckedListBoxControl list = edit.Properties.PopupControl.Controls.OfType<CheckedListBoxControl>().Single();
            string[] offered = list.Items.Cast<DevExpress.XtraEditors.Controls.CheckedListBoxItem>().Select(i => i.ToString()).ToArray();
            foreach (DevExpress.XtraEditors.Controls.CheckedListBoxItem item in list.Items)
            {
                item.CheckState = fields.Contains(item.ToString()) ? CheckState.Checked : CheckState.Unchecked;
            }
            edit.ClosePopup();
            Person.Settle();
            return offered;
        }
    }
}
