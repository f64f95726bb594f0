// Stand-in for DevExpress's bars and bar items (no registry serves DevExpress): each bar shows as a real
// Windows Forms strip in its form's bar dock control (the main menu as a MenuStrip, the status bar as a
// StatusStrip, other bars as ToolStrips), and each item as a strip item a person can click; a click raises
// ItemClick (and, for a check item, toggles Checked first).
using System;
using System.Collections;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace DevExpress.XtraBars
{
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }
    public enum BarLinkUserDefines { None, Caption, PaintStyle, Width, Glyph }
    public enum BarItemPaintStyle { Standard, Caption, CaptionInMenu, CaptionGlyph }
    public enum BarButtonStyle { Default, Check, DropDown }
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    public enum BarCanDockStyle { Floating = 1, Left = 2, Top = 4, Right = 8, Bottom = 16, Standalone = 32, All = 63 }
    public enum BarStaticItemSize { None, Content, Spring }

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item) { Item = item; }
        public BarItem Item { get; }
    }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    /// <summary>A link of an item in a bar or sub menu.</summary>
    public class LinkPersistInfo
    {
        public LinkPersistInfo(BarItem item) : this(item, false) { }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle) : this(item) { PaintStyle = paintStyle; }
        /// <summary>
        /// In this stub the caption, visibility, width and glyph given here are dropped and only
        /// the item and paint style are kept, unlike DevExpress, where the link applies the values
        /// its userDefine flags name.
        /// </summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string caption, bool beginGroup, bool visible, bool mostRecentlyUsed, int width, Image glyph, BarItemPaintStyle paintStyle)
            : this(item) { PaintStyle = paintStyle; }
        public BarItem Item { get; }
        public bool BeginGroup { get; }
        public BarItemPaintStyle PaintStyle { get; }
    }

    public class LinksInfo : CollectionBase
    {
        public LinkPersistInfo this[int index] => (LinkPersistInfo)List[index];
        public void AddRange(LinkPersistInfo[] links) { foreach (var l in links) List.Add(l); }
    }

    /// <summary>An item of a bar; each strip item made for it follows its caption, visibility and enabled state.</summary>
    public partial class BarItem : Component
    {
        internal readonly List<ToolStripItem> Shown = new List<ToolStripItem>();
        string caption = "";
        BarItemVisibility visibility;
        bool enabled = true;

        public string Caption { get { return caption; } set { caption = value ?? ""; foreach (var s in Shown) s.Text = caption; } }
        public int Id { get; set; }
        public string Name { get; set; } = "";
        public Image Glyph { get; set; }
        public string Hint { get; set; }
        public object Tag { get; set; }
        public int ImageIndex { get; set; } = -1;
        public int Width { get; set; }
        /// <summary>
        /// Only Never hides the shown items in this stub; DevExpress also hides OnlyInCustomizing
        /// items while the bars are not being customized.
        /// </summary>
        public BarItemVisibility Visibility { get { return visibility; } set { visibility = value; foreach (var s in Shown) s.Visible = value != BarItemVisibility.Never; } }
        public bool Enabled { get { return enabled; } set { enabled = value; foreach (var s in Shown) s.Enabled = value; } }
        public event ItemClickEventHandler ItemClick;

        /// <summary>What a person's click on a shown item does.</summary>
        internal virtual void OnClick() { ItemClick?.Invoke(this, new ItemClickEventArgs(this)); }
        public void PerformClick() { OnClick(); }

        /// <summary>
        /// Strip items made here show their caption only, and Glyph and ImageIndex are never drawn,
        /// unlike DevExpress, which paints an item's glyph as its paint style asks.
        /// </summary>
        internal ToolStripItem MakeShown(bool inMenu)
        {
            ToolStripItem s = Create(inMenu);
            s.Text = caption;
            s.ToolTipText = Hint;
            s.Visible = visibility != BarItemVisibility.Never;
            s.Enabled = enabled;
            Shown.Add(s);
            return s;
        }

        internal virtual ToolStripItem Create(bool inMenu)
        {
            ToolStripItem s = inMenu ? (ToolStripItem)new ToolStripMenuItem() : new ToolStripButton { DisplayStyle = ToolStripItemDisplayStyle.Text };
            s.Click += (o, e) => OnClick();
            return s;
        }
    }

    public class BarButtonItem : BarItem
    {
        bool down;
        public BarButtonStyle ButtonStyle { get; set; }
        /// <summary>A check-style button's pressed state.</summary>
        public bool Down { get { return down; } set { down = value; foreach (var s in Shown) SetChecked(s, value); } }
        internal static void SetChecked(ToolStripItem s, bool value)
        {
            if (s is ToolStripMenuItem m) m.Checked = value;
            else if (s is ToolStripButton b) b.Checked = value;
        }
        internal override void OnClick()
        {
            if (ButtonStyle == BarButtonStyle.Check) Down = !down;
            base.OnClick();
        }
        internal override ToolStripItem Create(bool inMenu) { var s = base.Create(inMenu); SetChecked(s, down); return s; }
    }

    public class BarCheckItem : BarItem
    {
        bool isChecked;
        public bool Checked
        {
            get { return isChecked; }
            set
            {
                if (isChecked == value) return;
                isChecked = value;
                foreach (var s in Shown) BarButtonItem.SetChecked(s, value);
                CheckedChanged?.Invoke(this, new ItemClickEventArgs(this));
            }
        }
        public event ItemClickEventHandler CheckedChanged;
        internal override void OnClick() { Checked = !isChecked; base.OnClick(); }
        internal override ToolStripItem Create(bool inMenu) { var s = base.Create(inMenu); BarButtonItem.SetChecked(s, isChecked); return s; }
    }

    /// <summary>A sub menu: its links drop down.</summary>
    public class BarSubItem : BarItem
    {
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        internal override ToolStripItem Create(bool inMenu)
        {
            var m = new ToolStripMenuItem();
            Bar.AddLinks(m.DropDownItems, LinksPersistInfo, true);
            m.Click += (o, e) => OnClick();
            return m;
        }
    }

    public class BarStaticItem : BarItem
    {
        public BarStaticItemSize AutoSize { get; set; }
        public StringAlignment TextAlignment { get; set; }
        internal override ToolStripItem Create(bool inMenu)
        {
            return new ToolStripStatusLabel { Spring = AutoSize == BarStaticItemSize.Spring, TextAlign = ContentAlignment.MiddleLeft };
        }
    }

    public class BarItems : CollectionBase
    {
        public BarItem this[int index] => (BarItem)List[index];
        public void AddRange(BarItem[] items) { foreach (var i in items) List.Add(i); }
    }

    public class BarOptions
    {
        public bool DrawDragBorder { get; set; } = true;
        public bool UseWholeRow { get; set; }
        public bool MultiLine { get; set; }
        public bool AllowQuickCustomization { get; set; } = true;
    }

    /// <summary>A bar: shown as a strip when its manager's dock control is placed on the form.</summary>
    public class Bar : Component
    {
        public string BarName { get; set; } = "";
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; }
        public BarCanDockStyle CanDockStyle { get; set; } = BarCanDockStyle.All;
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        public BarOptions OptionsBar { get; } = new BarOptions();
        public string Text { get; set; } = "";

        internal static void AddLinks(ToolStripItemCollection target, LinksInfo links, bool inMenu)
        {
            foreach (LinkPersistInfo l in links)
            {
                if (l.BeginGroup && target.Count > 0) target.Add(new ToolStripSeparator());
                target.Add(l.Item.MakeShown(inMenu));
            }
        }

        internal ToolStrip MakeStrip(BarManager manager)
        {
            ToolStrip strip = manager.MainMenu == this ? new MenuStrip() : manager.StatusBar == this ? new StatusStrip() : new ToolStrip();
            strip.Dock = DockStyle == BarDockStyle.Bottom ? System.Windows.Forms.DockStyle.Bottom : System.Windows.Forms.DockStyle.Top;
            strip.Text = Text;
            AddLinks(strip.Items, LinksPersistInfo, strip is MenuStrip);
            return strip;
        }
    }

    public class Bars : CollectionBase
    {
        public Bar this[int index] => (Bar)List[index];
        public void AddRange(Bar[] bars) { foreach (var b in bars) List.Add(b); }
    }

    public partial class BarManager
    {
        internal static readonly List<WeakReference> All = new List<WeakReference>();
        Bars bars;
        /// <summary>The manager's bars; a manager that has bars is known to its dock controls.</summary>
        public Bars Bars
        {
            get
            {
                if (bars == null) { bars = new Bars(); lock (All) All.Add(new WeakReference(this)); }
                return bars;
            }
        }
        public BarItems Items { get; } = new BarItems();
        public Bar MainMenu { get; set; }
        public Bar StatusBar { get; set; }
        public Docking.DockManager DockManager { get; set; }
        public object Images { get; set; }
    }

    public partial class BarDockControl
    {
        bool filled;
        /// <summary>Once placed on the form, the top and bottom dock controls show their manager's bars.</summary>
        protected override void OnParentChanged(EventArgs e)
        {
            base.OnParentChanged(e);
            // Only top and bottom dock controls are filled in this stub, so bars docked left,
            // right or floating never appear, unlike DevExpress, which shows them at their own
            // sides.
            if (filled || Parent == null || (Dock != System.Windows.Forms.DockStyle.Top && Dock != System.Windows.Forms.DockStyle.Bottom)) return;
            BarManager manager;
            lock (BarManager.All) manager = BarManager.All.Select(w => w.Target as BarManager).FirstOrDefault(m => m != null && m.DockControls.Cast<BarDockControl>().Contains(this));
            if (manager == null) return;
            filled = true;
            var side = Dock == System.Windows.Forms.DockStyle.Top ? BarDockStyle.Top : BarDockStyle.Bottom;
            // The last added strip docks outermost, so the first row is added last.
            var strips = manager.Bars.Cast<Bar>().Where(b => b.DockStyle == side).OrderByDescending(b => b.DockRow).Select(b => b.MakeStrip(manager)).ToList();
            foreach (var s in strips) Controls.Add(s);
            Height = strips.Sum(s => s.PreferredSize.Height);
        }
    }
}
