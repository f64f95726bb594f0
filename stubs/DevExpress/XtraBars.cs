// Stand-in for DevExpress's bar manager (no registry serves DevExpress): the dock areas are panels on the form;
// a control's popup menu is kept for it.
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public partial class BarDockControl : Panel
    {
        public BarDockControl() { Size = new System.Drawing.Size(0, 0); }
    }

    public partial class BarDockControls : CollectionBase
    {
        public BarDockControl this[int index] => (BarDockControl)List[index];
        public int Add(BarDockControl control) { return List.Add(control); }
    }

    public partial class BarManager : Component, ISupportInitialize
    {
        readonly Dictionary<Control, PopupMenu> popupMenus = new Dictionary<Control, PopupMenu>();
        public BarManager() { }
        public BarManager(IContainer container) { container.Add(this); }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public BarDockControls DockControls { get; } = new BarDockControls();
        public Control Form { get; set; }
        public int MaxItemId { get; set; }
        /// <summary>
        /// This stub only stores the menu for the control and never shows it, unlike DevExpress,
        /// where a right-click on the control opens that menu.
        /// </summary>
        public void SetPopupContextMenu(Control control, PopupMenu menu) { popupMenus[control] = menu; }
    }

    public partial class PopupMenu : Component, ISupportInitialize
    {
        public PopupMenu() { }
        public PopupMenu(IContainer container) { container.Add(this); }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public BarManager Manager { get; set; }
        public string Name { get; set; } = "";
    }
}
