// Stand-in for DevExpress.XtraBars: a BarManager whose bars become ToolStrips in their dock controls; items become ToolStrip items firing ItemClick.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraBars
{
    public enum BarDockStyle { None, Left, Top, Right, Bottom, Standalone }
    public enum BarItemPaintStyle { Standard, Caption, CaptionInMenu, CaptionGlyph }
    public enum BarLinkUserDefines { None, Caption, Glyph, PaintStyle, Width }
    public enum BarItemVisibility { Always, Never, OnlyInCustomizing, OnlyInRuntime }

    public delegate void ItemClickEventHandler(object sender, ItemClickEventArgs e);

    public class ItemClickEventArgs : EventArgs
    {
        public ItemClickEventArgs(BarItem item, BarItemLink link) { Item = item; Link = link; }
        public BarItem Item { get; }
        public BarItemLink Link { get; }
    }

    public class BarItemLink
    {
        public BarItemLink(BarItem item) { Item = item; }
        public BarItem Item { get; }
    }

    public class BarButtonItemLink : BarItemLink
    {
        public BarButtonItemLink(BarItem item) : base(item) { }
    }

    public class BarShortcut
    {
        public BarShortcut() { }
        public BarShortcut(Keys key) { Key = key; }
        public BarShortcut(Shortcut shortcut) { Key = (Keys)shortcut; }
        public Keys Key { get; }
    }

    /// <summary>A link of an item in a bar or sub-menu, as the designer writes it.</summary>
    public class LinkPersistInfo
    {
        public LinkPersistInfo() { }
        public LinkPersistInfo(BarItem item) { Item = item; }
        public LinkPersistInfo(BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, BarItemPaintStyle paintStyle) { Item = item; PaintStyle = paintStyle; }
        /// <summary>
        /// The userDefine, visible, keyTip, mostRecentlyUsed, width and glyph arguments are dropped
        /// here, so a link marked invisible or given its own glyph still shows as its item does;
        /// DevExpress applies them to that link.
        /// </summary>
        public LinkPersistInfo(BarLinkUserDefines userDefine, bool visible, BarItem item, bool beginGroup) { Item = item; BeginGroup = beginGroup; }
        public LinkPersistInfo(BarLinkUserDefines userDefine, BarItem item, string keyTip, bool visible, bool beginGroup, bool mostRecentlyUsed,
            int width, Image glyph, BarItemPaintStyle paintStyle) { Item = item; BeginGroup = beginGroup; PaintStyle = paintStyle; }
        private BarItemLink link;
        public BarItem Item { get; set; }
        public bool BeginGroup { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
        internal BarItemLink Link
        {
            get
            {
                if (link != null) return link;
                link = Item is BarButtonItem ? new BarButtonItemLink(Item) : new BarItemLink(Item);
                Item.Links.Add(link);
                return link;
            }
        }
    }

    public class LinksInfo : List<LinkPersistInfo> { }

    public class OptionsBar
    {
        public bool AllowQuickCustomization { get; set; } = true;
        public bool DisableClose { get; set; }
        public bool DrawDragBorder { get; set; } = true;
        public bool UseWholeRow { get; set; }
        public bool MultiLine { get; set; }
    }

    /// <summary>A toolbar: shown as a ToolStrip in the manager's dock control of its side.</summary>
    public class Bar : Component
    {
        public Bar() { }
        public BarManager Manager { get; internal set; }
        public string BarName { get; set; }
        public string Text { get; set; }
        /// <summary>
        /// DockCol, DockRow, FloatSize and FloatLocation are only stored; DevExpress uses them to
        /// order docked bars and to place floating ones.
        /// </summary>
        public int DockCol { get; set; }
        public int DockRow { get; set; }
        public BarDockStyle DockStyle { get; set; }
        public Size FloatSize { get; set; }
        public Point FloatLocation { get; set; }
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        /// <summary>
        /// OptionsBar is not read here: each ToolStrip is built with its grip hidden and stretched,
        /// whatever DrawDragBorder, UseWholeRow or MultiLine say.
        /// </summary>
        public OptionsBar OptionsBar { get; } = new OptionsBar();
        public ToolStrip ToolStrip { get; private set; }
        private bool visible = true;
        private int updating;
        public bool Visible { get => visible; set { visible = value; if (ToolStrip != null) ToolStrip.Visible = value; } }

        /// <summary>The links of the bar, in order.</summary>
        public BarItemLinks ItemLinks => new BarItemLinks(this);

        public BarItemLink AddItem(BarItem item) => ItemLinks.Add(item);

        public void BeginUpdate() => updating++;
        public void EndUpdate() { if (--updating <= 0) { updating = 0; Refresh(); } }

        internal void Refresh()
        {
            if (ToolStrip == null || updating > 0) return;
            ToolStrip.Items.Clear();
            Fill();
        }

        private void Fill()
        {
            foreach (var l in LinksPersistInfo.Where(l => l.Item != null))
            {
                if (l.BeginGroup && ToolStrip.Items.Count > 0) ToolStrip.Items.Add(new ToolStripSeparator());
                ToolStrip.Items.Add(l.Item.CreateToolStripItem(false));
            }
        }

        internal ToolStrip Build()
        {
            ToolStrip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Name = BarName, Text = Text, Visible = visible, Stretch = true };
            Fill();
            return ToolStrip;
        }
    }

    public class Bars : List<Bar> { }

    public class BarItemLinks : IEnumerable<BarItemLink>
    {
        private readonly Bar bar;
        internal BarItemLinks(Bar bar) { this.bar = bar; }
        private IEnumerable<BarItemLink> Links => bar.LinksPersistInfo.Where(l => l.Item != null).Select(l => l.Link);
        public int Count => Links.Count();
        public BarItemLink this[int index] => Links.ElementAt(index);
        public IEnumerator<BarItemLink> GetEnumerator() => Links.GetEnumerator();
        System.Collections.IEnumerator System.Collections.IEnumerable.GetEnumerator() => GetEnumerator();

        public BarItemLink Add(BarItem item)
        {
            var l = new LinkPersistInfo(item);
            bar.LinksPersistInfo.Add(l);
            bar.Refresh();
            return l.Link;
        }

        /// <summary>Puts item before the given link.</summary>
        public BarItemLink Insert(BarItemLink before, BarItem item)
        {
            var l = new LinkPersistInfo(item);
            var i = bar.LinksPersistInfo.FindIndex(x => x.Item != null && x.Link == before);
            bar.LinksPersistInfo.Insert(i < 0 ? bar.LinksPersistInfo.Count : i, l);
            bar.Refresh();
            return l.Link;
        }
    }

    /// <summary>Owns the bars and items of a form; at EndInit it puts each bar's ToolStrip into its dock control and serves the shortcuts.</summary>
    public class BarManager : Component, ISupportInitialize
    {
        private Control form;
        public BarManager() { }
        public BarManager(IContainer container) { container?.Add(this); }
        public Bars Bars { get; } = new Bars();
        public List<BarItem> Items { get; } = new List<BarItem>();
        public List<BarDockControl> DockControls { get; } = new List<BarDockControl>();
        public RepositoryItemCollection RepositoryItems { get; } = new RepositoryItemCollection();
        public bool AllowCustomization { get; set; }
        public bool AllowQuickCustomization { get; set; }
        public bool AllowShowToolbarsPopup { get; set; }
        public int MaxItemId { get; set; }
        public object Images { get; set; }
        public event ItemClickEventHandler ItemClick;

        public Control Form
        {
            get => form;
            set
            {
                form = value;
                if (form is Form f) { f.KeyPreview = true; f.KeyDown += OnFormKeyDown; }
            }
        }

        public void BeginInit() { }

        /// <summary>The sides of the dock controls in the order the designer adds them, for those it gives no Dock.</summary>
        private static readonly DockStyle[] Sides = { DockStyle.Top, DockStyle.Bottom, DockStyle.Left, DockStyle.Right };

        public void EndInit()
        {
            foreach (var i in Items) i.Manager = this;
            for (var n = 0; n < DockControls.Count; n++)
            {
                var d = DockControls[n];
                if (d.Dock == DockStyle.None && n < Sides.Length) d.Dock = Sides[n];
                if (d.Dock == DockStyle.Top || d.Dock == DockStyle.Bottom) d.Height = 0; else d.Width = 0;
            }
            foreach (var b in Bars)
            {
                b.Manager = this;
                if (b.ToolStrip != null) continue;
                var ts = b.Build();
                // Standalone and None bars are docked at the top here; DevExpress puts a
                // Standalone bar in a standalone dock control and floats a None bar.
                var dock = b.DockStyle == BarDockStyle.Bottom ? DockStyle.Bottom : b.DockStyle == BarDockStyle.Left ? DockStyle.Left
                    : b.DockStyle == BarDockStyle.Right ? DockStyle.Right : DockStyle.Top;
                var host = DockControls.FirstOrDefault(d => d.Dock == dock);
                ts.Dock = dock;
                if (host != null) { host.Controls.Add(ts); if (dock == DockStyle.Top || dock == DockStyle.Bottom) host.Height = ts.Height; else host.Width = ts.Width; }
                else form?.Controls.Add(ts);
            }
        }

        /// <summary>
        /// Link is always null in the manager's ItemClick here; in DevExpress it is the link that
        /// was clicked.
        /// </summary>
        internal void RaiseItemClick(BarItem item) => ItemClick?.Invoke(this, new ItemClickEventArgs(item, null));

        private void OnFormKeyDown(object sender, KeyEventArgs e)
        {
            var item = Items.FirstOrDefault(i => i.ItemShortcut != null && i.ItemShortcut.Key != Keys.None && i.ItemShortcut.Key == e.KeyData && i.Enabled && i.Visible);
            if (item == null) return;
            e.Handled = true;
            e.SuppressKeyPress = true;
            item.PerformClick();
        }
    }

    /// <summary>An item of a bar or menu; every ToolStrip item made for it follows its caption, image, state and fires its ItemClick.</summary>
    public class BarItem : Component
    {
        protected readonly List<ToolStripItem> Shown = new List<ToolStripItem>();
        private string caption, hint;
        private bool enabled = true, visible = true;
        private Image glyph;
        public BarManager Manager { get; set; }
        public int Id { get; set; }
        public string Name { get; set; }
        public string Description { get; set; }
        public BarShortcut ItemShortcut { get; set; }
        public BarItemPaintStyle PaintStyle { get; set; }
        public object Tag { get; set; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        /// <summary>The links of this item in bars and menus.</summary>
        public List<BarItemLink> Links { get; } = new List<BarItemLink>();
        public event ItemClickEventHandler ItemClick;

        public string Caption { get => caption; set { caption = value; Update(); } }
        public string Hint { get => hint; set { hint = value; Update(); } }
        public bool Enabled { get => enabled; set { enabled = value; Update(); } }
        public bool Visible { get => visible; set { visible = value; Update(); } }
        /// <summary>
        /// OnlyInCustomizing and OnlyInRuntime both count as visible here, so an item marked
        /// OnlyInCustomizing shows at run time, where DevExpress hides it.
        /// </summary>
        public BarItemVisibility Visibility { get => visible ? BarItemVisibility.Always : BarItemVisibility.Never; set => Visible = value != BarItemVisibility.Never; }
        public Image Glyph { get => glyph; set { glyph = value; Update(); } }

        public void PerformClick()
        {
            if (!enabled) return;
            OnClick();
            ItemClick?.Invoke(this, new ItemClickEventArgs(this, new BarItemLink(this)));
            Manager?.RaiseItemClick(this);
        }

        protected virtual void OnClick() { }

        internal protected virtual ToolStripItem CreateToolStripItem(bool inMenu)
        {
            ToolStripItem t = inMenu ? new ToolStripMenuItem() : (ToolStripItem)new ToolStripButton();
            t.Click += (s, e) => PerformClick();
            Shown.Add(t);
            Apply(t, inMenu);
            return t;
        }

        protected void Update() { foreach (var t in Shown) Apply(t, t.Owner is ToolStripDropDown); }

        /// <summary>
        /// The item's Appearance is not applied to its ToolStrip items here, unlike DevExpress,
        /// which draws the item with it.
        /// </summary>
        protected virtual void Apply(ToolStripItem t, bool inMenu)
        {
            t.Text = caption;
            t.Image = glyph;
            t.ToolTipText = string.IsNullOrEmpty(hint) ? caption : hint;
            t.Enabled = enabled;
            t.Visible = visible;
            t.Name = Name;
            t.DisplayStyle = inMenu || glyph == null || PaintStyle == BarItemPaintStyle.CaptionGlyph ? ToolStripItemDisplayStyle.ImageAndText : ToolStripItemDisplayStyle.Image;
            if (t is ToolStripMenuItem m && ItemShortcut != null && ItemShortcut.Key != Keys.None) m.ShortcutKeyDisplayString = new KeysConverter().ConvertToString(ItemShortcut.Key);
        }
    }

    public class BarButtonItem : BarItem { }

    /// <summary>
    /// Drawn like any other button here, without the large glyph and caption beneath it that
    /// DevExpress gives.
    /// </summary>
    public class BarLargeButtonItem : BarButtonItem { }

    /// <summary>
    /// Shown as a ToolStripButton here rather than as a label, and TextAlignment is not used.
    /// </summary>
    public class BarStaticItem : BarItem
    {
        public StringAlignment TextAlignment { get; set; }
    }

    public class BarCheckItem : BarItem
    {
        private bool check;
        public event ItemClickEventHandler CheckedChanged;
        public bool Checked
        {
            get => check;
            set { if (check == value) return; check = value; Update(); CheckedChanged?.Invoke(this, new ItemClickEventArgs(this, null)); }
        }
        protected override void OnClick() => Checked = !Checked;
        protected override void Apply(ToolStripItem t, bool inMenu)
        {
            base.Apply(t, inMenu);
            if (t is ToolStripButton b) b.Checked = check; else if (t is ToolStripMenuItem m) m.Checked = check;
        }
    }

    /// <summary>
    /// No editor is shown here: the item gets the base button with its caption, and Edit, EditValue
    /// and Width are only stored.
    /// </summary>
    public class BarEditItem : BarItem
    {
        public RepositoryItem Edit { get; set; }
        public object EditValue { get; set; }
        public int Width { get; set; }
    }

    /// <summary>A drop-down menu of items: a drop-down button in a bar, a sub-menu in a menu.</summary>
    public class BarSubItem : BarItem
    {
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
        public MenuAppearance MenuAppearance { get; } = new MenuAppearance();

        /// <summary>The links of the sub-item as a context menu.</summary>
        internal ContextMenuStrip CreateContextMenu()
        {
            var m = new ContextMenuStrip();
            foreach (var l in LinksPersistInfo.Where(l => l.Item != null))
            {
                if (l.BeginGroup && m.Items.Count > 0) m.Items.Add(new ToolStripSeparator());
                m.Items.Add(l.Item.CreateToolStripItem(true));
            }
            return m;
        }

        /// <summary>
        /// The drop-down entries are built once, when this ToolStrip item is made, so links added
        /// to LinksPersistInfo afterwards do not appear; DevExpress shows them.
        /// </summary>
        internal protected override ToolStripItem CreateToolStripItem(bool inMenu)
        {
            ToolStripDropDownItem t = inMenu ? new ToolStripMenuItem() : (ToolStripDropDownItem)new ToolStripDropDownButton();
            foreach (var l in LinksPersistInfo.Where(l => l.Item != null))
            {
                if (l.BeginGroup && t.DropDownItems.Count > 0) t.DropDownItems.Add(new ToolStripSeparator());
                t.DropDownItems.Add(l.Item.CreateToolStripItem(true));
            }
            t.DropDownOpening += (s, e) => PerformClick();
            Shown.Add(t);
            Apply(t, inMenu);
            return t;
        }
    }

    public class MenuAppearance
    {
        public AppearanceObject Menu { get; } = new AppearanceObject();
        public AppearanceObject HeaderItem { get; } = new AppearanceObject();
        public AppearanceObject MenuBar { get; } = new AppearanceObject();
    }

    /// <summary>The strip of a form's side that holds the bars docked there: no room where it holds none.</summary>
    public class BarDockControl : Panel
    {
        public BarManager Manager { get; set; }
    }

    /// <summary>
    /// Holds its links only: nothing here builds or shows it as a menu, which DevExpress does
    /// through ShowPopup.
    /// </summary>
    public class PopupMenu : Component
    {
        public PopupMenu() { }
        public PopupMenu(IContainer container) { container?.Add(this); }
        public BarManager Manager { get; set; }
        public LinksInfo LinksPersistInfo { get; } = new LinksInfo();
    }
}
