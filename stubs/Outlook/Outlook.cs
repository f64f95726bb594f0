// Stand-in for Microsoft.Office.Interop.Outlook (the mail client, which these machines lack): the application,
// its MAPI namespace, the Outbox folder and a mail item with recipients and attachments. Send writes the message
// (recipients, subject, body, attachments) as an .eml file into the outbox folder: the folder the setting
// VELLEVO_OUTBOX (environment) names, by default "Outbox" under the user's temp folder.
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Text;

namespace Microsoft.Office.Interop.Outlook
{
    public enum OlDefaultFolders { olFolderDeletedItems = 3, olFolderOutbox = 4, olFolderSentMail = 5, olFolderInbox = 6, olFolderDrafts = 16 }
    public enum OlItemType { olMailItem = 0 }
    public enum OlImportance { olImportanceLow = 0, olImportanceNormal = 1, olImportanceHigh = 2 }
    public enum OlMailRecipientType { olOriginator = 0, olTo = 1, olCC = 2, olBCC = 3 }

    public class Application
    {
        public NameSpace GetNamespace(string type)
        {
            if (type != "MAPI") throw new ArgumentException("Unknown namespace type: " + type);
            return new NameSpace();
        }
    }

    public class NameSpace
    {
        /// <summary>
        /// Every argument is ignored and nothing happens here, whereas Outlook's Logon signs in to
        /// the given profile.
        /// </summary>
        public void Logon(object Profile = null, object Password = null, object ShowDialog = null, object NewSession = null) { }
        public MAPIFolder GetDefaultFolder(OlDefaultFolders folder)
        {
            // Any folder but the Outbox throws in this stub; Outlook hands back each of its
            // default folders.
            if (folder != OlDefaultFolders.olFolderOutbox) throw new NotSupportedException("Only the Outbox is kept: " + folder);
            return new MAPIFolder(OutboxPath);
        }

        /// <summary>The outbox folder: the setting VELLEVO_OUTBOX, or Outbox under the temp folder.</summary>
        public static string OutboxPath
        {
            get
            {
                string set = Environment.GetEnvironmentVariable("VELLEVO_OUTBOX");
                return string.IsNullOrEmpty(set) ? Path.Combine(Path.GetTempPath(), "Outbox") : set;
            }
        }
    }

    public class MAPIFolder
    {
        internal MAPIFolder(string path) { FolderPath = path; Items = new Items(this); }
        public string FolderPath { get; }
        public Items Items { get; }
    }

    public class Items
    {
        readonly MAPIFolder folder;
        internal Items(MAPIFolder folder) { this.folder = folder; }
        /// <summary>
        /// The Type argument is ignored and a mail item always comes back, while Outlook's
        /// Items.Add creates an item of the type it is given.
        /// </summary>
        public MailItem Add(object Type = null) { return new MailItem(folder); }
    }

    public class Recipient
    {
        internal Recipient(string address) { Address = address.Trim(); Name = Address; }
        public string Address { get; }
        public string Name { get; }
        /// <summary>To, CC or BCC (an OlMailRecipientType value).</summary>
        public int Type { get; set; } = (int)OlMailRecipientType.olTo;
        public bool Resolved { get; internal set; }
    }

    /// <summary>
    /// Being a List, this collection is indexed from 0, unlike Outlook's Recipients, which counts
    /// from 1.
    /// </summary>
    public class Recipients : List<Recipient>
    {
        public Recipient Add(string Name) { var r = new Recipient(Name); base.Add(r); return r; }
        /// <summary>Every recipient is resolved when it holds an address.</summary>
        public bool ResolveAll()
        {
            // A recipient counts as resolved here just when its address contains an @, without the
            // address book lookup Outlook does.
            foreach (var r in this) r.Resolved = r.Address.Contains("@");
            return this.All(r => r.Resolved);
        }
    }

    public class Attachment
    {
        internal Attachment(string path, string displayName) { PathName = path; DisplayName = displayName; }
        public string PathName { get; }
        public string DisplayName { get; }
        public string FileName => Path.GetFileName(PathName.Replace('\\', Path.DirectorySeparatorChar));
    }

    public class Attachments : List<Attachment>
    {
        /// <summary>Attaches a file; the file is read when the message is sent.</summary>
        public Attachment Add(object Source, object Type = null, object Position = null, object DisplayName = null)
        {
            string path = Convert.ToString(Source);
            if (!File.Exists(path)) throw new FileNotFoundException("Cannot find the attachment.", path);
            var a = new Attachment(path, Convert.ToString(DisplayName ?? Path.GetFileName(path)));
            base.Add(a);
            return a;
        }
    }

    public class MailItem
    {
        readonly MAPIFolder outbox;
        internal MailItem(MAPIFolder outbox) { this.outbox = outbox; }
        public string Subject { get; set; }
        public string Body { get; set; }
        /// <summary>
        /// Send never reads this folder, while Outlook puts the sent copy there.
        /// </summary>
        public MAPIFolder SaveSentMessageFolder { get; set; }
        public OlImportance Importance { get; set; } = OlImportance.olImportanceNormal;
        public Recipients Recipients { get; } = new Recipients();
        public Attachments Attachments { get; } = new Attachments();

        static string Header(string s) { return s.Any(c => c > 126) ? "=?utf-8?B?" + Convert.ToBase64String(Encoding.UTF8.GetBytes(s)) + "?=" : s; }

        string Addresses(OlMailRecipientType type) { return string.Join(", ", Recipients.Where(r => r.Type == (int)type).Select(r => r.Address)); }

        /// <summary>Writes the message as MIME (.eml) into the outbox folder.</summary>
        public void Send()
        {
            if (Recipients.Count == 0) throw new InvalidOperationException("There must be at least one name or contact group in the To, Cc, or Bcc box.");
            Directory.CreateDirectory(outbox.FolderPath);
            const string boundary = "----=_Part_Outbox";
            var sb = new StringBuilder();
            sb.Append("Date: ").Append(DateTime.Now.ToString("r")).Append("\r\n");
            foreach (var t in new[] { OlMailRecipientType.olTo, OlMailRecipientType.olCC, OlMailRecipientType.olBCC })
            {
                string list = Addresses(t);
                if (list != "") sb.Append(t == OlMailRecipientType.olTo ? "To: " : t == OlMailRecipientType.olCC ? "Cc: " : "Bcc: ").Append(list).Append("\r\n");
            }
            sb.Append("Subject: ").Append(Header(Subject ?? "")).Append("\r\n");
            if (Importance == OlImportance.olImportanceHigh) sb.Append("Importance: high\r\nX-Priority: 1\r\n");
            sb.Append("MIME-Version: 1.0\r\nContent-Type: multipart/mixed; boundary=\"").Append(boundary).Append("\"\r\n\r\n");
            sb.Append("--").Append(boundary).Append("\r\nContent-Type: text/plain; charset=utf-8\r\nContent-Transfer-Encoding: base64\r\n\r\n");
            sb.Append(Convert.ToBase64String(Encoding.UTF8.GetBytes(Body ?? ""), Base64FormattingOptions.InsertLineBreaks)).Append("\r\n");
            foreach (var a in Attachments)
            {
                sb.Append("--").Append(boundary).Append("\r\nContent-Type: application/octet-stream; name=\"").Append(a.DisplayName)
                  .Append("\"\r\nContent-Transfer-Encoding: base64\r\nContent-Disposition: attachment; filename=\"").Append(a.DisplayName).Append("\"\r\n\r\n");
                sb.Append(Convert.ToBase64String(File.ReadAllBytes(a.PathName), Base64FormattingOptions.InsertLineBreaks)).Append("\r\n");
            }
            sb.Append("--").Append(boundary).Append("--\r\n");
            string sentFile = Path.Combine(outbox.FolderPath, DateTime.Now.ToString("yyyyMMdd-HHmmss-fff") + "-" + Guid.NewGuid().ToString("N").Substring(0, 8) + ".eml");
            File.WriteAllText(sentFile, sb.ToString(), Encoding.ASCII);
        }
    }
}
