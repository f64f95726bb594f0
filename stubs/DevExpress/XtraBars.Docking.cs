// Stand-in for DevExpress's dock panels and navigation bar (no registry serves DevExpress): a dock panel is a
// Windows Forms panel docked to its side with a caption strip and a close button (closing raises ClosedPanel);
// a NavBarControl stacks its groups, each a header button over its control container, so that the controls on
// them can be reached.
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraBars.Docking
{
    public enum DockingStyle { Float, Top, Bottom, Left, Right, Fill }
    public enum DockVisibility { Visible, Hidden, AutoHide }
    public enum TabsPosition { Bottom, Top, Left, Right }

    public class DockPanelEventArgs : EventArgs
    {
        public DockPanelEventArgs(DockPanel panel) { Panel = panel; }
        public DockPanel Panel { get; }
    }

    public delegate void DockPanelEventHandler(object sender, DockPanelEventArgs e);

    public class ControlContainer : Panel
    {
        public ControlContainer() { base.Dock = System.Windows.Forms.DockStyle.Fill; }
    }

    public class AutoHideContainer : Panel { }

    public class DockPanel : Panel
    {
        readonly Panel header = new Panel { Dock = System.Windows.Forms.DockStyle.Top, Height = 20, BackColor = SystemColors.ActiveCaption };
        readonly Label title = new Label { Dock = System.Windows.Forms.DockStyle.Fill, ForeColor = SystemColors.ActiveCaptionText, TextAlign = ContentAlignment.MiddleLeft };
        readonly Button close = new Button { Dock = System.Windows.Forms.DockStyle.Right, Width = 22, Text = "x", FlatStyle = FlatStyle.Flat, BackColor = SystemColors.Control, ForeColor = SystemColors.ControlText };
        DockingStyle dock;
        DockVisibility visibility;

        public DockPanel()
        {
            header.Controls.Add(title);
            header.Controls.Add(close);
            Controls.Add(header);
            close.Click += (o, e) => Close();
        }

        public new DockingStyle Dock
        {
            get { return dock; }
            set
            {
                dock = value;
                // DockingStyle.Float only undocks the panel where it stands in this stub, unlike
                // DevExpress, where a floating panel moves into its own floating window.
                base.Dock = value == DockingStyle.Left ? System.Windows.Forms.DockStyle.Left : value == DockingStyle.Right ? System.Windows.Forms.DockStyle.Right
                    : value == DockingStyle.Top ? System.Windows.Forms.DockStyle.Top : value == DockingStyle.Bottom ? System.Windows.Forms.DockStyle.Bottom
                    : value == DockingStyle.Fill ? System.Windows.Forms.DockStyle.Fill : System.Windows.Forms.DockStyle.None;
            }
        }
        public override string Text { get { return base.Text; } set { base.Text = value; title.Text = value; } }
        public Guid ID { get; set; }
        public Size OriginalSize { get; set; }
        public DockingStyle SavedDock { get; set; }
        public int SavedIndex { get; set; }
        public string TabText { get; set; }
        public TabsPosition TabsPosition { get; set; }
        public DockVisibility Visibility
        {
            get { return visibility; }
            // AutoHide leaves the panel plainly visible in this stub, unlike DevExpress, where an
            // auto-hidden panel collapses to a tab at the side of its form.
            set { visibility = value; Visible = value != DockVisibility.Hidden; }
        }
        public event DockPanelEventHandler ClosedPanel;

        protected override void OnControlAdded(ControlEventArgs e)
        {
            base.OnControlAdded(e);
            if (e.Control != header) header.SendToBack();
        }

        /// <summary>A person's close: the panel hides and ClosedPanel is raised.</summary>
        public void Close()
        {
            Visibility = DockVisibility.Hidden;
            ClosedPanel?.Invoke(this, new DockPanelEventArgs(this));
        }
    }

    public class DockPanels : CollectionBase
    {
        public DockPanel this[int index] => (DockPanel)List[index];
        public void AddRange(DockPanel[] panels) { foreach (var p in panels) List.Add(p); }
    }

    public class AutoHideContainers : CollectionBase
    {
        public void AddRange(AutoHideContainer[] containers) { foreach (var c in containers) List.Add(c); }
    }

    public class DockManager : Component, ISupportInitialize
    {
        public DockManager() { }
        public DockManager(IContainer container) { container.Add(this); }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public AutoHideContainers AutoHideContainers { get; } = new AutoHideContainers();
        public ContainerControl Form { get; set; }
        public DockPanels HiddenPanels { get; } = new DockPanels();
        public DockPanels RootPanels { get; } = new DockPanels();
        public object MenuManager { get; set; }
        public System.Collections.Specialized.StringCollection TopZIndexControls { get; } = new System.Collections.Specialized.StringCollection();
    }
}

namespace DevExpress.XtraNavBar
{
    public enum NavBarGroupStyle { Default, LargeIconsText, SmallIconsText, LargeIconsList, SmallIconsList, ControlContainer }

    public class NavBarGroupControlContainer : Panel { }

    /// <summary>A group: its header button expands or collapses its control container.</summary>
    public class NavBarGroup : Component
    {
        internal readonly Button Header = new Button { Dock = DockStyle.Top, Height = 24, TextAlign = ContentAlignment.MiddleLeft, FlatStyle = FlatStyle.Flat };
        bool visible = true, expanded;
        NavBarGroupControlContainer container;
        internal NavBarControl Owner;

        public NavBarGroup() { Header.Click += (o, e) => Expanded = !expanded; }
        public string Caption { get { return Header.Text; } set { Header.Text = value; } }
        public string Name { get; set; } = "";
        public int GroupClientHeight { get; set; } = 100;
        public NavBarGroupStyle GroupStyle { get; set; }
        public Image SmallImage { get; set; }
        public object Tag { get; set; }
        public NavBarGroupControlContainer ControlContainer { get { return container; } set { container = value; Owner?.Arrange(); } }
        public bool Expanded { get { return expanded; } set { expanded = value; Owner?.Arrange(); } }
        public bool Visible { get { return visible; } set { visible = value; Owner?.Arrange(); } }
    }

    public class NavBarGroupCollection : CollectionBase
    {
        readonly NavBarControl owner;
        internal NavBarGroupCollection(NavBarControl owner) { this.owner = owner; }
        public NavBarGroup this[int index] => (NavBarGroup)List[index];
        public void AddRange(NavBarGroup[] groups) { foreach (var g in groups) { g.Owner = owner; List.Add(g); } owner.Arrange(); }
    }

    public class NavPaneOptions
    {
        public int ExpandedWidth { get; set; }
    }

    /// <summary>The groups one under another, in a scrolling panel.</summary>
    public class NavBarControl : Panel, ISupportInitialize
    {
        NavBarGroup activeGroup;
        public NavBarControl() { AutoScroll = true; Groups = new NavBarGroupCollection(this); }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { Arrange(); }
        public NavBarGroupCollection Groups { get; }
        public NavPaneOptions OptionsNavPane { get; } = new NavPaneOptions();
        public NavBarGroup ActiveGroup { get { return activeGroup; } set { activeGroup = value; if (value != null && !value.Expanded) value.Expanded = true; } }

        internal void Arrange()
        {
            SuspendLayout();
            int top = AutoScrollPosition.Y;
            foreach (NavBarGroup g in Groups)
            {
                if (g.Header.Parent != this) Controls.Add(g.Header);
                g.Header.Dock = DockStyle.None;
                g.Header.SetBounds(0, top, ClientSize.Width, 24);
                g.Header.Visible = g.Visible;
                if (g.Visible) top += 24;
                var c = g.ControlContainer;
                if (c == null) continue;
                if (c.Parent != this) Controls.Add(c);
                c.Visible = g.Visible && g.Expanded;
                if (c.Visible) { c.SetBounds(0, top, ClientSize.Width, g.GroupClientHeight); top += g.GroupClientHeight; }
            }
            ResumeLayout();
        }

        protected override void OnSizeChanged(EventArgs e) { base.OnSizeChanged(e); Arrange(); }
    }
}
