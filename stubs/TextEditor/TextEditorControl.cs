// Stand-in for ICSharpCode.TextEditor (no registry serves it): the text preview of the import
// wizard, a read-only multi-line text box with the members the wizard calls.
using System;
using System.Drawing;
using System.Windows.Forms;
using ICSharpCode.TextEditor.Document;

namespace ICSharpCode.TextEditor.Document
{
    public enum LineViewerStyle { None, FullRow }

    /// <summary>
    /// Each setting is only stored here and changes nothing, unlike the real editor, where these
    /// settings change how it draws and edits.
    /// </summary>
    public class TextEditorProperties
    {
        public bool AllowCaretBeyondEOL { get; set; }
        public bool AutoInsertCurlyBracket { get; set; }
        public bool ConvertTabsToSpaces { get; set; }
        public bool CreateBackupCopy { get; set; }
        public bool CutCopyWholeLine { get; set; }
        public bool IsIconBarVisible { get; set; }
        public bool ShowEOLMarker { get; set; }
        public bool ShowInvalidLines { get; set; }
        public bool ShowMatchingBracket { get; set; }
        public bool ShowSpaces { get; set; }
        public bool ShowTabs { get; set; }
        public LineViewerStyle LineViewerStyle { get; set; }
    }

    public class TextDocument
    {
        readonly TextEditorControl owner;
        internal TextDocument(TextEditorControl owner) { this.owner = owner; }
        public int TotalNumberOfLines => owner.Box.Lines.Length;
    }
}

namespace ICSharpCode.TextEditor
{
    public class TextAreaControl
    {
        readonly TextBox box;
        internal TextAreaControl(TextBox box) { this.box = box; }
        /// <summary>Scrolls to the zero-based line and puts the caret at its start.</summary>
        public void JumpTo(int line)
        {
            if (line < 0 || box.Lines.Length == 0) return;
            int index = box.GetFirstCharIndexFromLine(Math.Min(line, box.Lines.Length - 1));
            if (index < 0) return;
            box.SelectionStart = index;
            box.SelectionLength = 0;
            box.ScrollToCaret();
        }
    }

    public class TextEditorControl : UserControl
    {
        internal readonly TextBox Box = new TextBox { Multiline = true, ReadOnly = true, WordWrap = false, ScrollBars = ScrollBars.Both, Dock = DockStyle.Fill, Font = new Font(FontFamily.GenericMonospace, 9f), BackColor = SystemColors.Window };
        public TextEditorControl()
        {
            Controls.Add(Box);
            ActiveTextAreaControl = new TextAreaControl(Box);
            Document = new TextDocument(this);
        }
        public override string Text { get { return Box.Text; } set { Box.Text = (value ?? "").Replace("\r\n", "\n").Replace("\n", "\r\n"); } }
        public TextEditorProperties TextEditorProperties { get; } = new TextEditorProperties();
        public TextAreaControl ActiveTextAreaControl { get; }
        public TextDocument Document { get; }
        public bool IsReadOnly { get { return Box.ReadOnly; } set { Box.ReadOnly = value; } }
        /// <summary>
        /// These flags are only stored in this stub; in the real control they make it draw
        /// end-of-line markers, spaces, tabs and the vertical ruler.
        /// </summary>
        public bool ShowEOLMarkers { get; set; }
        public bool ShowSpaces { get; set; }
        public bool ShowTabs { get; set; }
        public bool ShowVRuler { get; set; }
    }
}
