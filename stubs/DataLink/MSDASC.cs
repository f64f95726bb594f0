// Stand-in for MSDASC, the Data Link dialog (a Windows component these machines lack): a small form where a
// person enters the provider and the connection properties, password included, and gets back an ADODB.Connection.
using System;
using System.Data.Common;
using System.Drawing;
using System.Windows.Forms;

namespace MSDASC
{
    /// <summary>The Data Link prompts: PromptNew asks for a new connection, PromptEdit edits a given one.</summary>
    public class DataLinks
    {
        /// <summary>Shows the dialog empty; gives back the ADODB.Connection, or null when cancelled.</summary>
        public object PromptNew()
        {
            using (var f = new DataLinkForm(""))
            {
                if (f.ShowDialog() != DialogResult.OK) return null;
                return new ADODB.Connection { ConnectionString = f.ConnectionString };
            }
        }

        /// <summary>Shows the dialog filled from the connection's string; on OK the connection gets the new one.</summary>
        public bool PromptEdit(ref object connection)
        {
            var con = (ADODB.Connection)connection;
            using (var f = new DataLinkForm(con.ConnectionString))
            {
                if (f.ShowDialog() != DialogResult.OK) return false;
                con.ConnectionString = f.ConnectionString;
                return true;
            }
        }
    }

    /// <summary>The dialog: provider, data source, catalog, user, password and whether the password is saved.</summary>
    public class DataLinkForm : Form
    {
        readonly ComboBox cboProvider = new ComboBox { Name = "cboProvider" };
        readonly TextBox txtDataSource = new TextBox { Name = "txtDataSource" };
        readonly TextBox txtCatalog = new TextBox { Name = "txtCatalog" };
        readonly TextBox txtUser = new TextBox { Name = "txtUser" };
        readonly TextBox txtPassword = new TextBox { Name = "txtPassword", PasswordChar = '*' };
        readonly CheckBox chkSavePassword = new CheckBox { Name = "chkSavePassword", Text = "Allow saving password", AutoSize = true };
        readonly TextBox txtExtended = new TextBox { Name = "txtExtended" };
        readonly Button btnOK = new Button { Name = "btnOK", Text = "OK", DialogResult = DialogResult.OK };
        readonly Button btnCancel = new Button { Name = "btnCancel", Text = "Cancel", DialogResult = DialogResult.Cancel };

        public DataLinkForm(string connectionString)
        {
            Text = "Data Link Properties";
            FormBorderStyle = FormBorderStyle.FixedDialog;
            MaximizeBox = MinimizeBox = false;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(380, 260);
            cboProvider.Items.AddRange(new object[] { "SQLOLEDB.1", "MSOLEDBSQL", "Microsoft.ACE.OLEDB.12.0", "Microsoft.Jet.OLEDB.4.0", "OraOLEDB.Oracle.1", "MSDAORA.1", "MSDASQL.1" });
            int y = 12;
            AddRow("Provider:", cboProvider, ref y);
            AddRow("Data source:", txtDataSource, ref y);
            AddRow("Initial catalog:", txtCatalog, ref y);
            AddRow("User name:", txtUser, ref y);
            AddRow("Password:", txtPassword, ref y);
            chkSavePassword.Location = new Point(135, y); Controls.Add(chkSavePassword); y += 30;
            AddRow("Extended properties:", txtExtended, ref y);
            btnOK.Location = new Point(200, y + 10); btnCancel.Location = new Point(290, y + 10);
            Controls.Add(btnOK); Controls.Add(btnCancel);
            AcceptButton = btnOK; CancelButton = btnCancel;
            Fill(connectionString);
        }

        void AddRow(string caption, Control editor, ref int y)
        {
            Controls.Add(new Label { Text = caption, Location = new Point(12, y + 3), AutoSize = true });
            editor.Location = new Point(135, y);
            editor.Width = 230;
            Controls.Add(editor);
            y += 30;
        }

        void Fill(string connectionString)
        {
            if (string.IsNullOrEmpty(connectionString)) return;
            cboProvider.Text = ReadProperty(connectionString, "Provider");
            txtDataSource.Text = ReadProperty(connectionString, "Data Source");
            txtCatalog.Text = ReadProperty(connectionString, "Initial Catalog");
            txtUser.Text = ReadProperty(connectionString, "User ID");
            txtPassword.Text = ReadProperty(connectionString, "Password");
            chkSavePassword.Checked = txtPassword.Text != "";
            txtExtended.Text = ReadProperty(connectionString, "Extended Properties");
        }

        /// <summary>The connection string as the entries give it; the password only when saving it is allowed.</summary>
        public string ConnectionString
        {
            get
            {
                var b = new DbConnectionStringBuilder();
                Add(b, "Provider", cboProvider.Text);
                if (chkSavePassword.Checked) Add(b, "Password", txtPassword.Text);
                b["Persist Security Info"] = chkSavePassword.Checked ? "True" : "False";
                Add(b, "User ID", txtUser.Text);
                Add(b, "Initial Catalog", txtCatalog.Text);
                Add(b, "Data Source", txtDataSource.Text);
                Add(b, "Extended Properties", txtExtended.Text);
                return b.ConnectionString;
            }
        }

        static void Add(DbConnectionStringBuilder b, string key, string value)
        {
            if (!string.IsNullOrEmpty(value)) b[key] = value.Trim();
        }

        /// <summary>One property of a connection string, "" when it is absent or the string cannot be read.</summary>
        public static string ReadProperty(string connectionString, string key)
        {
            try
            {
                var b = new DbConnectionStringBuilder { ConnectionString = connectionString };
                return b.TryGetValue(key, out object v) ? Convert.ToString(v) : "";
            }
            catch (ArgumentException)
            {
                return "";
            }
        }
    }
}
