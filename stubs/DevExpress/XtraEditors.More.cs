// Stand-in for more DevExpress editors (no registry serves DevExpress): the split container, the popup editor
// with its container, the lookup and image combo editors, the checked list, the progress bar and the wait form,
// each the nearest Windows Forms control with the members this program calls.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Controls
{
    public class QueryResultValueEventArgs : EventArgs
    {
        public QueryResultValueEventArgs(object value) { Value = value; }
        public object Value { get; set; }
    }
    public delegate void QueryResultValueEventHandler(object sender, QueryResultValueEventArgs e);

    public class ItemCheckEventArgs : EventArgs
    {
        public ItemCheckEventArgs(int index, CheckState state) { Index = index; State = state; }
        public int Index { get; }
        public CheckState State { get; }
    }
    public delegate void ItemCheckEventHandler(object sender, ItemCheckEventArgs e);

    public class ListBoxItem
    {
        public ListBoxItem(object value) { Value = value; }
        public object Value { get; set; }
        public override string ToString() { return Convert.ToString(Value); }
    }

    /// <summary>An item of a checked list: its value and, once in a list, the check state the list shows.</summary>
    public class CheckedListBoxItem : ListBoxItem
    {
        CheckState state;
        internal CheckedListBoxControl Owner;
        public CheckedListBoxItem(object value) : base(value) { }
        public CheckedListBoxItem(object value, bool isChecked) : base(value) { state = isChecked ? CheckState.Checked : CheckState.Unchecked; }
        public CheckState CheckState
        {
            get { int i = Owner?.Items.IndexOf(this) ?? -1; return i >= 0 ? Owner.GetItemCheckState(i) : state; }
            set { state = value; int i = Owner?.Items.IndexOf(this) ?? -1; if (i >= 0) Owner.SetItemCheckState(i, value); }
        }
    }

    public class LookUpColumnInfo
    {
        public LookUpColumnInfo(string fieldName, string caption) : this(fieldName, caption, 20, FormatType.None, "", true, HorzAlignment.Default) { }
        public LookUpColumnInfo(string fieldName, string caption, int width, FormatType formatType, string formatString, bool visible, HorzAlignment alignment)
        {
            FieldName = fieldName; Caption = caption; Width = width; FormatType = formatType; FormatString = formatString; Visible = visible;
        }
        public string FieldName { get; set; }
        public string Caption { get; set; }
        public int Width { get; set; }
        public FormatType FormatType { get; set; }
        public string FormatString { get; set; }
        public bool Visible { get; set; }
    }

    public class LookUpColumnInfoCollection : CollectionBase
    {
        public LookUpColumnInfo this[int index] => (LookUpColumnInfo)List[index];
        public void AddRange(LookUpColumnInfo[] columns) { foreach (var c in columns) List.Add(c); }
    }

    public partial class ImageComboBoxItem
    {
        public ImageComboBoxItem(string description, object value, int imageIndex) { Description = description; Value = value; ImageIndex = imageIndex; }
        public string Description { get; set; }
        public object Value { get; set; }
        public int ImageIndex { get; set; }
        public override string ToString() { return Description; }
    }

    public class ImageComboBoxItemCollection
    {
        readonly ComboBox combo;
        internal ImageComboBoxItemCollection(ComboBox combo) { this.combo = combo; }
        public int Count => combo.Items.Count;
        public ImageComboBoxItem this[int index] => (ImageComboBoxItem)combo.Items[index];
        public void Add(ImageComboBoxItem item) { combo.Items.Add(item); }
        public void AddRange(ImageComboBoxItem[] items) { foreach (var i in items) combo.Items.Add(i); }
        public void Clear() { combo.Items.Clear(); }
    }
}

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemPopupContainerEdit : RepositoryItemButtonEdit
    {
        public PopupContainerControl PopupControl { get; set; }
    }

    public class RepositoryItemLookUpEdit : RepositoryItemButtonEdit
    {
        public LookUpColumnInfoCollection Columns { get; } = new LookUpColumnInfoCollection();
    }

    public partial class RepositoryItemImageComboBox : RepositoryItemButtonEdit
    {
        ImageComboBoxItemCollection items;
        /// <summary>
        /// Items are kept in the combo box of the owning editor here, so they need an OwnerEdit
        /// that is a ComboBox. DevExpress is unlike this: there the repository item holds its own
        /// items and can serve an editor in a grid column.
        /// </summary>
        public ImageComboBoxItemCollection Items => items ?? (items = new ImageComboBoxItemCollection((ComboBox)OwnerEdit));
    }
}

namespace DevExpress.Utils
{
    /// <summary>A small form that shows a caption while work goes on; it stays until closed.</summary>
    public partial class WaitDialogForm : Form
    {
        readonly Label label = new Label { Dock = DockStyle.Fill, TextAlign = ContentAlignment.MiddleCenter };
        public WaitDialogForm() : this("Loading Data. Please Wait.", "") { }
        public WaitDialogForm(string caption, string title)
        {
            Text = title;
            FormBorderStyle = FormBorderStyle.FixedToolWindow;
            StartPosition = FormStartPosition.CenterScreen;
            ClientSize = new Size(260, 60);
            ShowInTaskbar = false;
            Controls.Add(label);
            Caption = caption;
            Show();
            Refresh();
        }
        public string Caption { get { return label.Text; } set { label.Text = value; Refresh(); } }
    }
}

namespace DevExpress.XtraSplashScreen
{
    public partial class SplashScreenManager : Component
    {
    }
}

namespace DevExpress.XtraEditors
{
    public partial class TextEdit
    {
        public object MenuManager { get; set; }
        /// <summary>Whether a person changed the text since it was last set by code.</summary>
        public bool IsModified { get { return Modified; } set { Modified = value; } }
    }

    /// <summary>A text box panel split in two: Panel1 and Panel2; SplitterPosition is the splitter's distance.</summary>
    public partial class SplitContainerControl : SplitContainer, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        int position = 100;
        public int SplitterPosition
        {
            get { return SplitterDistance; }
            set { position = value; ApplyPosition(); }
        }
        void ApplyPosition()
        {
            int max = (Orientation == Orientation.Vertical ? Width : Height) - Panel2MinSize - SplitterWidth;
            if (max > Panel1MinSize) SplitterDistance = Math.Max(Panel1MinSize, Math.Min(position, max));
        }
        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); ApplyPosition(); }
        [Browsable(true), EditorBrowsable(EditorBrowsableState.Always)]
        public override string Text { get { return base.Text; } set { base.Text = value; } }
    }

    /// <summary>An editor with a value: a text box whose EditValue is its text unless a value was given.</summary>
    public partial class BaseEdit : TextBox
    {
        object editValue;
        public virtual object EditValue
        {
            get { return editValue ?? Text; }
            set { editValue = value; Text = value == null || value is DBNull ? "" : Convert.ToString(value); }
        }
        public string ToolTip { get; set; }
        public object MenuManager { get; set; }
        public event EventHandler EditValueChanged;
        protected override void OnTextChanged(EventArgs e)
        {
            base.OnTextChanged(e);
            if (editValue != null && Convert.ToString(editValue) != Text) editValue = null;
            EditValueChanged?.Invoke(this, EventArgs.Empty);
        }
    }

    /// <summary>The panel a popup editor drops down.</summary>
    public partial class PopupContainerControl : Panel
    {
        public PopupContainerControl() { Size = new Size(200, 150); BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle; }
    }

    /// <summary>
    /// A text editor with a drop-down button. Pressing it raises QueryPopUp (which may cancel) and drops down
    /// Properties.PopupControl; when the popup closes, QueryResultValue gives the editor its new value.
    /// </summary>
    public partial class PopupContainerEdit : BaseEdit
    {
        readonly Button dropButton = new Button { Text = "v", Dock = DockStyle.Right, Width = 20, Cursor = Cursors.Default, TabStop = false };
        ToolStripDropDown dropDown;

        public PopupContainerEdit()
        {
            Properties = new RepositoryItemPopupContainerEdit();
            Properties.OwnerEdit = this;
            Controls.Add(dropButton);
            dropButton.Click += (s, e) => ShowPopup();
        }

        public RepositoryItemPopupContainerEdit Properties { get; }
        public event CancelEventHandler QueryPopUp;
        public event QueryResultValueEventHandler QueryResultValue;

        public void ShowPopup()
        {
            var args = new CancelEventArgs();
            QueryPopUp?.Invoke(this, args);
            PopupContainerControl popup = Properties.PopupControl;
            if (args.Cancel || popup == null) return;
            dropDown = new ToolStripDropDown { AutoSize = false, Padding = Padding.Empty };
            popup.Width = Math.Max(popup.Width, Width);
            var host = new ToolStripControlHost(popup) { AutoSize = false, Size = popup.Size, Margin = Padding.Empty, Padding = Padding.Empty };
            dropDown.Size = popup.Size;
            dropDown.Items.Add(host);
            dropDown.Closed += (s, e) => TakeResult();
            if (IsHandleCreated) dropDown.Show(this, new Point(0, Height)); else TakeResult();
        }

        public void ClosePopup()
        {
            if (dropDown != null && dropDown.Visible) dropDown.Close(); else TakeResult();
        }

        void TakeResult()
        {
            if (dropDown == null) return;
            dropDown = null;
            var args = new QueryResultValueEventArgs(EditValue);
            QueryResultValue?.Invoke(this, args);
            EditValue = args.Value;
        }
    }

    /// <summary>A list whose items carry a check box; Items are CheckedListBoxItems.</summary>
    public partial class CheckedListBoxControl : CheckedListBox, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public CheckedListBoxControl() { CheckOnClick = true; Items = new CheckedListBoxItemCollection(this); }
        public new CheckedListBoxItemCollection Items { get; }

        public class CheckedListBoxItemCollection : IEnumerable
        {
            readonly CheckedListBoxControl owner;
            internal CheckedListBoxItemCollection(CheckedListBoxControl owner) { this.owner = owner; }
            ObjectCollection Shown => ((CheckedListBox)owner).Items;
            public int Count => Shown.Count;
            public CheckedListBoxItem this[int index] => (CheckedListBoxItem)Shown[index];
            public int IndexOf(CheckedListBoxItem item) { return Shown.IndexOf(item); }
            public int Add(CheckedListBoxItem item)
            {
                CheckState state = item.CheckState;
                item.Owner = owner;
                int i = Shown.Add(item);
                owner.SetItemCheckState(i, state);
                return i;
            }
            public void Clear() { foreach (CheckedListBoxItem i in Shown) i.Owner = null; Shown.Clear(); }
            public IEnumerator GetEnumerator() { return Shown.GetEnumerator(); }
        }
    }

    /// <summary>A drop-down list over Properties.DataSource rows: EditValue is the chosen row's ValueMember.</summary>
    public partial class LookUpEdit : ComboBox
    {
        object editValue;
        public LookUpEdit() { Properties = new RepositoryItemLookUpEdit(); Properties.OwnerEdit = this; DropDownStyle = ComboBoxStyle.DropDownList; }
        public RepositoryItemLookUpEdit Properties { get; }
        public object MenuManager { get; set; }
        public string ToolTip { get; set; }
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get { return editValue; }
            set
            {
                // Setting the value here does not select the row whose value member equals it, so
                // the list keeps showing what it showed before. DevExpress is unlike this: its
                // LookUpEdit displays the row that matches the new EditValue.
                if (Equals(editValue, value)) return;
                editValue = value;
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        protected override void OnSelectedIndexChanged(EventArgs e)
        {
            base.OnSelectedIndexChanged(e);
            if (SelectedIndex >= 0) EditValue = ValueMember != "" ? SelectedValue : SelectedItem;
        }
    }

    /// <summary>A drop-down list of ImageComboBoxItems: EditValue is the chosen item's Value.</summary>
    public partial class ImageComboBoxEdit : ComboBox
    {
        public ImageComboBoxEdit() { Properties = new RepositoryItemImageComboBox(); Properties.OwnerEdit = this; DropDownStyle = ComboBoxStyle.DropDownList; }
        public RepositoryItemImageComboBox Properties { get; }
        public object MenuManager { get; set; }
        public event EventHandler EditValueChanged;
        /// <summary>A value that no item holds is kept as it is, as the editor keeps it.</summary>
        object otherValue;
        public object EditValue
        {
            get { return SelectedItem is ImageComboBoxItem item ? item.Value : otherValue; }
            set
            {
                for (int i = 0; i < Items.Count; i++) if (Equals(((ImageComboBoxItem)Items[i]).Value, value)) { otherValue = null; SelectedIndex = i; return; }
                // Here EditValueChanged comes only from a change of SelectedIndex. So a value that
                // no item holds, set while nothing was selected, changes EditValue without raising
                // the event. DevExpress is unlike this: it raises EditValueChanged on any change
                // of EditValue.
                otherValue = value;
                SelectedIndex = -1;
            }
        }
        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); }
    }

    public partial class ProgressBarControl : ProgressBar
    {
    }
}

namespace DevExpress.XtraEditors
{
    public partial class BaseListBoxControl
    {
        public bool IncrementalSearch { get; set; }
        /// <summary>Ascending keeps the items sorted.</summary>
        public SortOrder SortOrder { get { return Sorted ? SortOrder.Ascending : SortOrder.None; } set { Sorted = value != SortOrder.None; } }
    }
}
