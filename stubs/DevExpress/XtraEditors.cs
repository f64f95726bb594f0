// Stand-in for the DevExpress editors (no registry serves them): each editor is the nearest
// Windows Forms control, with the members this program calls. Looks-only settings keep their value.
using System;
using System.Collections;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.Utils
{
    /// <summary>
    /// Imitates the DevExpress editor library on Windows Forms. Each editor derives from the
    /// nearest standard control. Its Properties object, a RepositoryItem, reaches that control
    /// through OwnerEdit to pass on settings such as read-only state, maximum length, items or the
    /// spin range. Many looks-only settings, skins and hints are only stored. ComboBoxEdit and
    /// ComboBoxItemCollection share PendingValue and Quiet, so a value set before the items are
    /// filled, or kept across a refill, is restored without raising change events.
    /// </summary>
    public enum DefaultBoolean { True, False, Default }
    public enum HorzAlignment { Default, Near, Center, Far }
    public enum WordWrap { Default, NoWrap, Wrap }
    public enum Trimming { Default, None, Character, Word, EllipsisCharacter, EllipsisWord, EllipsisPath }
    public enum FormatType { None, Numeric, DateTime, Custom }

    public class AppearanceOptions
    {
        public bool UseFont { get; set; }
        public bool UseForeColor { get; set; }
        public bool UseBackColor { get; set; }
    }

    public class TextOptions
    {
        public WordWrap WordWrap { get; set; }
        public Trimming Trimming { get; set; }
    }

    /// <summary>Looks of a control or element: the values are kept and, where a control is known, applied.</summary>
    public class AppearanceObject
    {
        readonly Control owner;
        Font font;
        Color foreColor, backColor;
        public AppearanceObject() { }
        public AppearanceObject(Control owner) { this.owner = owner; }
        public Font Font { get { return font ?? owner?.Font ?? Control.DefaultFont; } set { font = value; Options.UseFont = true; if (owner != null) owner.Font = value; } }
        public Color ForeColor { get { return foreColor; } set { foreColor = value; Options.UseForeColor = true; if (owner != null) owner.ForeColor = value; } }
        public Color BackColor { get { return backColor; } set { backColor = value; Options.UseBackColor = true; if (owner != null) owner.BackColor = value; } }
        public AppearanceOptions Options { get; } = new AppearanceOptions();
        public TextOptions TextOptions { get; } = new TextOptions();
        public void Reset() { font = null; foreColor = backColor = Color.Empty; }
    }

    public class ToolTipController : Component
    {
        public ToolTipController() { }
        /// <summary>
        /// This controller shows no hints in this stub, and the editors' ToolTip properties are
        /// only stored, whereas DevExpress shows those hints when the pointer rests on the control.
        /// </summary>
        public ToolTipController(IContainer container) { container.Add(this); }
    }
}

namespace DevExpress.LookAndFeel
{
    public enum LookAndFeelStyle { Flat, UltraFlat, Style3D, Office2003, Skin }

    public class UserLookAndFeel
    {
        public static UserLookAndFeel Default { get; } = new UserLookAndFeel();
        public string SkinName { get; set; } = "";
        public LookAndFeelStyle Style { get; set; }
        /// <summary>
        /// This stub only records the skin name, whereas DevExpress applies the named skin and
        /// repaints the controls that use the default look and feel.
        /// </summary>
        public void SetSkinStyle(string skinName) { SkinName = skinName; }
    }

    public class DefaultLookAndFeel : Component
    {
        public DefaultLookAndFeel() { }
        public DefaultLookAndFeel(IContainer container) { container.Add(this); }
        public UserLookAndFeel LookAndFeel { get; } = UserLookAndFeel.Default;
    }
}

namespace DevExpress.Skins
{
    public static class SkinManager
    {
        /// <summary>
        /// The body is empty here, whereas in DevExpress this call lets forms draw skinned title
        /// bars and borders.
        /// </summary>
        public static void EnableFormSkins() { }
    }
}

namespace DevExpress.UserSkins
{
    public static class BonusSkins
    {
        /// <summary>
        /// The body is empty here, whereas DevExpress registers its bonus skins so that their names
        /// can be chosen.
        /// </summary>
        public static void Register() { }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum ButtonPredefines { Glyph, Combo, Ellipsis, Close, Delete, DropDown, OK, Plus, Minus, Redo, Undo, Search, Clear, SpinUp, SpinDown }

    public class EditorButton
    {
        public EditorButton() : this(ButtonPredefines.Ellipsis) { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
        public string Caption { get; set; } = "";
        public bool Visible { get; set; } = true;
        public int Index { get; internal set; }
        public object Tag { get; set; }
    }

    public class EditorButtonCollection : CollectionBase
    {
        public EditorButton this[int index] => (EditorButton)List[index];
        public int Add(EditorButton button) { button.Index = List.Count; return List.Add(button); }
        public void AddRange(EditorButton[] buttons) { foreach (var b in buttons) Add(b); }
        public event EventHandler Changed;
        protected override void OnInsertComplete(int index, object value) { Changed?.Invoke(this, EventArgs.Empty); }
        protected override void OnClearComplete() { Changed?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>The items of a combo editor: a Nothing item is found nowhere, as the original list answers.</summary>
    public class ComboBoxItemCollection : IList
    {
        readonly ComboBox combo;
        readonly ComboBox.ObjectCollection list;
        internal ComboBoxItemCollection(ComboBox combo) { this.combo = combo; list = combo.Items; }
        public object this[int index] { get { return list[index]; } set { list[index] = value; } }
        public int Count => list.Count;
        /// <summary>An item equal to the value the editor keeps is selected as it comes back; the value has not changed, so nothing is raised.</summary>
        public int Add(object item)
        {
            int i = list.Add(item);
            if (combo is ComboBoxEdit edit && edit.PendingValue != null && combo.SelectedIndex < 0 && Equals(edit.PendingValue, item))
                Quietly(edit, () => { combo.SelectedIndex = i; edit.PendingValue = null; });
            return i;
        }
        public void AddRange(object[] items) { foreach (object item in items) Add(item); }
        /// <summary>Emptying the list leaves the editor's value as it was, as the original editor keeps its EditValue.</summary>
        public void Clear()
        {
            if (!(combo is ComboBoxEdit edit) || combo.SelectedIndex < 0) { list.Clear(); return; }
            object kept = list[combo.SelectedIndex];
            Quietly(edit, () => { list.Clear(); edit.PendingValue = kept; });
        }
        static void Quietly(ComboBoxEdit edit, Action change) { edit.Quiet = true; try { change(); } finally { edit.Quiet = false; } }
        public bool Contains(object item) { return item != null && list.Contains(item); }
        public int IndexOf(object item) { return item == null ? -1 : list.IndexOf(item); }
        public void Insert(int index, object item) { list.Insert(index, item); }
        public void Remove(object item) { if (item != null) list.Remove(item); }
        public void RemoveAt(int index) { list.RemoveAt(index); }
        public IEnumerator GetEnumerator() { return list.GetEnumerator(); }
        bool IList.IsReadOnly => false;
        bool IList.IsFixedSize => false;
        object ICollection.SyncRoot => this;
        bool ICollection.IsSynchronized => false;
        void ICollection.CopyTo(Array array, int index) { ((ICollection)list).CopyTo(array, index); }
    }

    public class ButtonPressedEventArgs : EventArgs
    {
        public ButtonPressedEventArgs(EditorButton button) { Button = button; }
        public EditorButton Button { get; }
    }
    public delegate void ButtonPressedEventHandler(object sender, ButtonPressedEventArgs e);
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>The settings of an editor (its Properties): kept values; those a control shows are handed to it.</summary>
    public class RepositoryItem : Component, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { OnEndInit(); }
        protected virtual void OnEndInit() { }
        protected internal Control OwnerEdit;
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public BorderStyles BorderStyle { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public bool AutoHeight { get; set; } = true;
        public string Name { get; set; }
        public virtual bool ReadOnly { get; set; }
    }

    public class RepositoryItemTextEdit : RepositoryItem
    {
        /// <summary>
        /// Here a MaxLength of 0 becomes the TextBox limit of 32767 characters, and reading it back
        /// gives that limit rather than 0, whereas in DevExpress 0 means no limit.
        /// </summary>
        public int MaxLength { get { return (OwnerEdit as TextBoxBase)?.MaxLength ?? 0; } set { if (OwnerEdit is TextBoxBase t) t.MaxLength = value == 0 ? 32767 : value; } }
        public override bool ReadOnly { get { return base.ReadOnly; } set { base.ReadOnly = value; if (OwnerEdit is TextBoxBase t) t.ReadOnly = value; } }
        /// <summary>
        /// NullText is only stored in this stub, whereas DevExpress shows this text in the editor
        /// while its value is null.
        /// </summary>
        public string NullText { get; set; } = "";
        TextEditStyles textEditStyle;
        /// <summary>Whether a person may type into the editor: a combo with no text editor is a fixed list.</summary>
        public TextEditStyles TextEditStyle
        {
            get { return textEditStyle; }
            set
            {
                textEditStyle = value;
                if (OwnerEdit is ComboBox cb) cb.DropDownStyle = value == TextEditStyles.Standard ? ComboBoxStyle.DropDown : ComboBoxStyle.DropDownList;
                else if (OwnerEdit is TextBox tb) tb.ReadOnly = value != TextEditStyles.Standard;
            }
        }
    }

    public class RepositoryItemButtonEdit : RepositoryItemTextEdit
    {
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
    }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        ComboBoxItemCollection items;
        public ComboBoxItemCollection Items => items ?? (items = new ComboBoxItemCollection((ComboBox)OwnerEdit));
        public bool Sorted { get { return ((ComboBox)OwnerEdit).Sorted; } set { ((ComboBox)OwnerEdit).Sorted = value; } }
        /// <summary>
        /// DropDownRows is stored but does not change the list's height, whereas DevExpress shows
        /// that many rows when the list drops down.
        /// </summary>
        public int DropDownRows { get; set; } = 7;
        /// <summary>A value given before the items were added is shown once they are there.</summary>
        protected override void OnEndInit() { var edit = (ComboBoxEdit)OwnerEdit; if (edit.SelectedIndex < 0 && edit.PendingValue != null) edit.EditValue = edit.PendingValue; }
    }

    public class RepositoryItemSpinEdit : RepositoryItemButtonEdit
    {
        NumericUpDown Spin => (NumericUpDown)OwnerEdit;
        public decimal MinValue { get { return Spin.Minimum; } set { Spin.Minimum = value; } }
        public decimal MaxValue { get { return Spin.Maximum; } set { Spin.Maximum = value; } }
        /// <summary>
        /// This is only stored here, so decimals are still accepted when it is false, whereas
        /// DevExpress then limits the spin editor to whole numbers.
        /// </summary>
        public bool IsFloatValue { get; set; } = true;
    }

    public partial class RepositoryItemCheckEdit : RepositoryItem
    {
        public string Caption { get { return OwnerEdit.Text; } set { OwnerEdit.Text = value; } }
    }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit
    {
        public bool WordWrap { get { return ((TextBox)OwnerEdit).WordWrap; } set { ((TextBox)OwnerEdit).WordWrap = value; } }
    }
}

namespace DevExpress.XtraEditors
{
    public partial class XtraForm : Form
    {
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public AppearanceObject Appearance { get; }
        public XtraForm() { Appearance = new AppearanceObject(this); }
        /// <summary>Kept only: the forms are laid out in the pixels they were designed in, as the original
        /// skinned form shows them, and not scaled by the wider font of this machine.</summary>
        public new AutoScaleMode AutoScaleMode { get; set; }
    }

    public partial class PanelControl : Panel, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        BorderStyles borderStyle = BorderStyles.Default;
        public PanelControl() { Appearance = new AppearanceObject(this); base.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle; }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public new BorderStyles BorderStyle
        {
            get { return borderStyle; }
            set { borderStyle = value; base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
    }

    /// <summary>A panel with its caption drawn along the top.</summary>
    public partial class GroupControl : PanelControl
    {
        public GroupControl() { Padding = new Padding(2, 20, 2, 2); AppearanceCaption = new AppearanceObject(); }
        public AppearanceObject AppearanceCaption { get; }
        [Browsable(true), EditorBrowsable(EditorBrowsableState.Always)]
        public override string Text { get { return base.Text; } set { base.Text = value; Invalidate(); } }
        protected override void OnPaint(PaintEventArgs e)
        {
            base.OnPaint(e);
            using (var b = new SolidBrush(SystemColors.Control)) e.Graphics.FillRectangle(b, 0, 0, Width, 18);
            TextRenderer.DrawText(e.Graphics, Text, AppearanceCaption.Options.UseFont ? AppearanceCaption.Font : Font, new Point(4, 2), ForeColor);
        }
    }

    public partial class LabelControl : Label
    {
        public LabelControl() { Appearance = new AppearanceObject(this); AutoSize = true; }
        public AppearanceObject Appearance { get; }
        public BorderStyles BorderStyle { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public string ToolTip { get; set; }
    }

    public partial class SimpleButton : Button
    {
        public SimpleButton() { Appearance = new AppearanceObject(this); }
        public AppearanceObject Appearance { get; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        public string ToolTip { get; set; }
        public BorderStyles ButtonStyle { get; set; }
    }

    /// <summary>One-line text editor: a TextBox whose EditValue is its text.</summary>
    public partial class TextEdit : TextBox
    {
        public TextEdit() { Properties = CreateProperties(); Properties.OwnerEdit = this; }
        protected virtual RepositoryItemTextEdit CreateProperties() { return new RepositoryItemTextEdit(); }
        public RepositoryItemTextEdit Properties { get; }
        public virtual object EditValue { get { return Text; } set { Text = value == null || value is DBNull ? "" : Convert.ToString(value); } }
        public string ToolTip { get; set; }
        public event EventHandler EditValueChanged;
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); }
        /// <summary>
        /// ErrorText is only stored in this stub, whereas DevExpress marks the editor with an error
        /// icon that shows this text.
        /// </summary>
        public string ErrorText { get; set; }
    }

    /// <summary>A text editor with buttons at its right; pressing one raises ButtonClick.</summary>
    public partial class ButtonEdit : TextEdit
    {
        readonly FlowLayoutPanel strip = new FlowLayoutPanel { Dock = DockStyle.Right, AutoSize = true, AutoSizeMode = AutoSizeMode.GrowAndShrink, WrapContents = false, Margin = Padding.Empty, Padding = Padding.Empty };
        public ButtonEdit()
        {
            Controls.Add(strip);
            Properties.Buttons.Changed += (s, e) => LayoutButtons();
        }
        protected override RepositoryItemTextEdit CreateProperties() { return new RepositoryItemButtonEdit(); }
        public new RepositoryItemButtonEdit Properties => (RepositoryItemButtonEdit)base.Properties;
        public event ButtonPressedEventHandler ButtonClick;
        void LayoutButtons()
        {
            strip.Controls.Clear();
            foreach (EditorButton eb in Properties.Buttons)
            {
                if (!eb.Visible) continue;
                // Every visible button is a plain button showing its caption, or "..." when the
                // caption is empty, whatever its Kind, whereas DevExpress draws the glyph of each
                // predefined kind.
                var b = new Button { Text = eb.Caption != "" ? eb.Caption : "...", Width = 22, Height = Math.Max(14, Height - 6), Margin = Padding.Empty, Tag = eb };
                b.Click += (s, e) => PerformClick(eb);
                strip.Controls.Add(b);
            }
        }
        public void PerformClick(EditorButton button)
        {
            var args = new ButtonPressedEventArgs(button);
            ButtonClick?.Invoke(this, args);
        }
        protected override void OnReadOnlyChanged(EventArgs e) { base.OnReadOnlyChanged(e); }
    }

    /// <summary>A drop-down list: Properties.Items are the combo's items; EditValue is the selected item.</summary>
    public partial class ComboBoxEdit : ComboBox
    {
        public ComboBoxEdit() { Properties = new RepositoryItemComboBox(); Properties.OwnerEdit = this; }
        public RepositoryItemComboBox Properties { get; }
        public object EditValue
        {
            get { return SelectedItem ?? (Text == "" ? null : Text); }
            set
            {
                int i = value == null ? -1 : Items.IndexOf(value);
                if (i < 0 && value != null) for (int k = 0; k < Items.Count; k++) if (Equals(Items[k]?.ToString(), value.ToString())) i = k;
                PendingValue = i < 0 ? value : null;
                if (i >= 0) SelectedIndex = i; else { SelectedIndex = -1; Text = value == null ? "" : value.ToString(); }
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        internal object PendingValue;
        internal bool Quiet;
        public string ToolTip { get; set; }
        public event EventHandler EditValueChanged;
        /// <summary>As the original edit, a selection that changes the shown text raises TextChanged (Mono's list combo does not).</summary>
        protected override void OnSelectedIndexChanged(EventArgs e) { if (Quiet) return; base.OnSelectedIndexChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); if (Text != shown) OnTextChanged(EventArgs.Empty); }
        string shown = "";
        protected override void OnTextChanged(EventArgs e) { shown = Text; if (!Quiet) base.OnTextChanged(e); }
        public string ErrorText { get; set; }
    }

    /// <summary>Numeric editor: Value and EditValue are the number shown.</summary>
    public partial class SpinEdit : NumericUpDown
    {
        public SpinEdit() { Properties = new RepositoryItemSpinEdit(); Properties.OwnerEdit = this; Maximum = decimal.MaxValue; Minimum = decimal.MinValue; }
        public RepositoryItemSpinEdit Properties { get; }
        public object EditValue { get { return Value; } set { Value = value == null || value is DBNull ? 0m : Convert.ToDecimal(value); } }
        /// <summary>The number shown, typed text included.</summary>
        public new decimal Value { get { CommitTyped(); return base.Value; } set { base.Value = value; } }
        bool typed;
        void CommitTyped() { if (typed) { typed = false; ValidateEditText(); } }
        protected override void OnTextBoxTextChanged(object source, EventArgs e) { if (ContainsFocus) typed = true; base.OnTextBoxTextChanged(source, e); }
        protected override void OnLeave(EventArgs e) { CommitTyped(); base.OnLeave(e); }
        public string ToolTip { get; set; }
        public event EventHandler EditValueChanged;
        protected override void OnValueChanged(EventArgs e) { base.OnValueChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>A check box whose caption is Properties.Caption; EditValue is Checked.</summary>
    public partial class CheckEdit : CheckBox
    {
        public CheckEdit() { Properties = new RepositoryItemCheckEdit(); Properties.OwnerEdit = this; AutoSize = true; }
        public RepositoryItemCheckEdit Properties { get; }
        public object EditValue { get { return Checked; } set { Checked = value != null && !(value is DBNull) && Convert.ToBoolean(value); } }
        public string ToolTip { get; set; }
        public event EventHandler EditValueChanged;
        protected override void OnCheckedChanged(EventArgs e) { base.OnCheckedChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); }
    }

    public partial class MemoEdit : TextEdit
    {
        public MemoEdit() { Multiline = true; ScrollBars = ScrollBars.Both; AcceptsReturn = true; }
        protected override RepositoryItemTextEdit CreateProperties() { return new RepositoryItemMemoEdit(); }
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
    }

    public partial class BaseListBoxControl : ListBox, ISupportInitialize
    {
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public int ItemCount => Items.Count;
        /// <summary>As in the original list, a list that holds items always has one selected: the first until another is picked.</summary>
        public new int SelectedIndex
        {
            get { if (base.SelectedIndex < 0 && Items.Count > 0) base.SelectedIndex = 0; return base.SelectedIndex; }
            set { base.SelectedIndex = value; }
        }
        /// <summary>Setting an item that the list does not hold leaves the selection as it is.</summary>
        public new object SelectedItem { get { return SelectedIndex < 0 ? null : Items[SelectedIndex]; } set { int i = Items.IndexOf(value); if (i >= 0) base.SelectedIndex = i; } }
        public bool ShowToolTips { get; set; } = true;
        public string ToolTip { get; set; }
        public AppearanceObject Appearance { get; }
        public BaseListBoxControl() { Appearance = new AppearanceObject(this); }
    }

    public partial class ListBoxControl : BaseListBoxControl { }
}

namespace DevExpress.XtraEditors.DXErrorProvider
{
    public enum ErrorType { None, Default, Information, Warning, Critical, User1, User2, User3, User4, User5, User6, User7, User8, User9 }

    /// <summary>Marks a control with an error text, as the Windows Forms ErrorProvider does.</summary>
    public class DXErrorProvider : ErrorProvider
    {
        public DXErrorProvider() { }
        public DXErrorProvider(IContainer container) : base(container) { }
        readonly ArrayList marked = new ArrayList();
        /// <summary>
        /// The error type is ignored here, so every error gets the standard ErrorProvider icon,
        /// whereas DevExpress chooses the icon by the type.
        /// </summary>
        public void SetError(Control control, string errorText, ErrorType errorType) { SetError(control, errorText); }
        public new void SetError(Control control, string errorText)
        {
            base.SetError(control, errorText);
            if (string.IsNullOrEmpty(errorText)) marked.Remove(control); else if (!marked.Contains(control)) marked.Add(control);
        }
        public void ClearErrors() { foreach (Control c in marked.ToArray()) base.SetError(c, ""); marked.Clear(); }
    }
}
