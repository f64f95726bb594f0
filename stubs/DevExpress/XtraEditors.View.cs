// Stand-in for the DevExpress editors the viewer's forms add (no registry serves DevExpress): a color editor (a
// button showing its color that opens the color dialog; EditValue is the Color), a splitter, the filter control
// (a hidden panel in the viewer), the picture and calculator repository items, and the grid's style designer.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Repository
{
    public class RepositoryItemColorEdit : RepositoryItemButtonEdit { }
    public class RepositoryItemPictureEdit : RepositoryItem { }
    public class RepositoryItemCalcEdit : RepositoryItemButtonEdit { }
    public class RepositoryItemDateEdit : RepositoryItemButtonEdit { }
    public class RepositoryItemMemoExEdit : RepositoryItemButtonEdit { }
    public class RepositoryItemHyperLinkEdit : RepositoryItemButtonEdit { }
    public class RepositoryItemProgressBar : RepositoryItem
    {
        public Controls.ProgressViewStyle ProgressViewStyle { get; set; }
        public bool ShowTitle { get; set; }
        public bool PercentView { get; set; } = true;
    }

    public partial class RepositoryItemImageComboBox
    {
        public int DropDownRows { get; set; } = 7;
    }

    public partial class RepositoryItemCheckEdit
    {
        /// <summary>Whether the check box takes a third, grayed state.</summary>
        public bool AllowGrayed { get { return ((CheckBox)OwnerEdit).ThreeState; } set { ((CheckBox)OwnerEdit).ThreeState = value; } }
    }
}

namespace DevExpress.XtraEditors.Controls
{
    public enum ProgressViewStyle { Solid, Broken }
}

namespace DevExpress.XtraEditors
{
    public enum ImageLocation { Default, TopCenter, TopLeft, TopRight, MiddleCenter, MiddleLeft, MiddleRight, BottomCenter, BottomLeft, BottomRight }

    /// <summary>A color editor: a click opens the color dialog; EditValueChanged is raised when the color changes.</summary>
    public class ColorEdit : Button
    {
        Color color = Color.Empty;
        public ColorEdit() { Properties = new RepositoryItemColorEdit(); TextAlign = ContentAlignment.MiddleLeft; }
        public RepositoryItemColorEdit Properties { get; }
        public Color Color { get { return color; } set { EditValue = value; } }
        public object EditValue
        {
            get { return color; }
            set
            {
                Color c = value is Color v ? v : value == null || value is DBNull ? Color.Empty : Color.FromName(Convert.ToString(value));
                if (c == color) return;
                color = c;
                BackColor = c.IsEmpty || c.A == 0 ? SystemColors.Window : c;
                ForeColor = c.GetBrightness() < 0.5f && !c.IsEmpty ? Color.White : Color.Black;
                Text = c.IsEmpty ? "" : c.IsNamedColor ? c.Name : "#" + c.ToArgb().ToString("X8");
                EditValueChanged?.Invoke(this, EventArgs.Empty);
            }
        }
        public event EventHandler EditValueChanged;
        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            using (var dlg = new ColorDialog { Color = color, FullOpen = true })
                if (dlg.ShowDialog(FindForm()) == DialogResult.OK) EditValue = dlg.Color;
        }
    }

    public class SplitterControl : Splitter { }

    public partial class SimpleButton
    {
        public ImageLocation ImageLocation { get; set; }
    }

    public partial class ComboBoxEdit
    {
        public object MenuManager { get; set; }
        /// <summary>An index past the items selects nothing.</summary>
        public new int SelectedIndex { get { return base.SelectedIndex; } set { base.SelectedIndex = value >= 0 && value < Items.Count ? value : -1; } }
        /// <summary>The selected item; for an image combo item, the value it carries (so EditValue is that value);
        /// with nothing selected, a value given that is not in the list (EditValue keeps it, as a fixed list shows no free text).</summary>
        public new object SelectedItem
        {
            get { object i = base.SelectedItem; return i == null ? PendingValue : i is Controls.ImageComboBoxItem ic ? ic.Value : i; }
            set
            {
                for (int k = 0; k < Items.Count; k++)
                    if (Equals(Items[k], value) || (Items[k] is Controls.ImageComboBoxItem ic && Equals(ic.Value, value))) { SelectedIndex = k; return; }
                SelectedIndex = -1;
            }
        }
    }

    public partial class CheckEdit
    {
        public object MenuManager { get; set; }
    }


    public partial class ProgressBarControl
    {
        public int Position { get { return Value; } set { Value = value; } }
    }

    public partial class BaseEdit
    {
        /// <summary>Here the check and spin editors are no text editors, so no text editor is one of them.</summary>
        public static explicit operator CheckEdit(BaseEdit edit) { if (edit == null) return null; throw new InvalidCastException("The editor is not a CheckEdit."); }
        public static explicit operator SpinEdit(BaseEdit edit) { if (edit == null) return null; throw new InvalidCastException("The editor is not a SpinEdit."); }
    }

    /// <summary>A list's items: updates show at once, so a batch needs no bracket.</summary>
    public static class ListItemsUpdate
    {
        public static void BeginUpdate(this ListBox.ObjectCollection items) { }
        public static void EndUpdate(this ListBox.ObjectCollection items) { }
    }

    /// <summary>The filter builder: a panel showing the filter text it is given.</summary>
    public class FilterControl : Panel
    {
        public string FilterString { get; set; } = "";
    }
}

namespace DevExpress.XtraGrid.Design
{
    public class XStyles { }
}
