// Stand-in for more of DevExpress's editors (no registry serves DevExpress), as the pivot program reads them:
// an image combo item stands for its value when a list is searched for that value; a plain user control.
using DevExpress.XtraEditors.Controls;

namespace DevExpress.XtraEditors.Controls
{
    public partial class ImageComboBoxItem
    {
        public ImageComboBoxItem(string description, object value) : this(description, value, -1) { }

        /// <summary>An item equals another item with the same value, and the value itself (so Contains, IndexOf and Remove find it by its value).</summary>
        public override bool Equals(object obj)
        {
            if (ReferenceEquals(this, obj)) return true;
            object other = obj is ImageComboBoxItem i ? i.Value : obj;
            return Value != null && Value.Equals(other);
        }

        public override int GetHashCode() { return Value?.GetHashCode() ?? 0; }
    }
}


namespace DevExpress.XtraEditors
{
    /// <summary>A user control with the editors' look.</summary>
    public partial class XtraUserControl : System.Windows.Forms.UserControl { }
}

namespace DevExpress.XtraEditors
{
    public partial class BaseListBoxControl
    {
        /// <summary>The item at a position of the list.</summary>
        public object GetItem(int index) { return Items[index]; }
    }
}
