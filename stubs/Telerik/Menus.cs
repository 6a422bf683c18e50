// Stand-in for Telerik UI for WinForms: menus, command bars, ribbon bar, status strip and wizard, shown through MenuStrip/ToolStrip/TabControl items.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI.Data;

namespace Telerik.WinControls.UI
{
    public enum RadDirection { Left, Right, Up, Down }
    public enum FadeAnimationType { None, FadeIn, FadeOut }
    public enum RadStatusBarLayoutStyle { Stack, Overflow }

    public class RadButtonItem : RadItem
    {
        protected override ToolStripItem CreateHost() => new ToolStripButton();
    }

    public class RadMenuItemBase : RadButtonItem { }

    public class RadMenuItem : RadMenuItemBase
    {
        public RadMenuItem() { Items = new RadItemOwnerCollection(() => MenuHost.DropDownItems); }
        public RadMenuItem(string text) : this() { Text = text; }
        ToolStripMenuItem MenuHost => (ToolStripMenuItem)Host;
        protected override ToolStripItem CreateHost() => new ToolStripMenuItem();
        public RadItemOwnerCollection Items { get; }
        public bool IsChecked { get => MenuHost.Checked; set => MenuHost.Checked = value; }
        public Image DropDownHeaderImage { get; set; }
        public RadDirection PopupDirection { get; set; }
        /// <summary>A click that closed the item's form (Esci, given a child item by its designer) closes the drop-down that the press opened,
        /// as Telerik's popups go with their form; Mono would leave it open and paint it with its owner gone (NullReferenceException).</summary>
        protected override void OnClick(EventArgs e)
        {
            base.OnClick(e);
            var strip = MenuHost.GetCurrentParent();
            if (MenuHost.HasDropDownItems && MenuHost.DropDown.Visible && (strip == null || strip.IsDisposed || !strip.Visible)) MenuHost.HideDropDown();
        }
    }

    public class RadMenuSeparatorItem : RadMenuItemBase
    {
        protected override ToolStripItem CreateHost() => new ToolStripSeparator();
    }

    public class RadMenuButtonItem : RadMenuItemBase
    {
        public RadButtonElement ButtonElement { get; } = new RadButtonElement();
    }

    /// <summary>A horizontal menu in the controls' font: its items wrap onto further rows where the width ends, and it keeps to the top of its parent (docked Fill too).</summary>
    public class RadMenu : MenuStrip, ISupportInitialize
    {
        /// <summary>Telerik's menu is a control that validates the box it takes the focus from (a MenuStrip does not).</summary>
        public RadMenu() { Items = new RadItemOwnerCollection(() => base.Items); LayoutStyle = ToolStripLayoutStyle.Flow; Font = DefaultFont; CausesValidation = true; }
        public override DockStyle Dock { get => base.Dock; set => base.Dock = value == DockStyle.Fill ? DockStyle.Top : value; }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public new RadItemOwnerCollection Items { get; }
        /// <summary>Its height holds its rows whenever it lays out, as Telerik's menu grows to hold them, and what lies below makes room:
        /// the parent docks its controls again even where its screen left its layout suspended, and a split panel sized for one row
        /// takes the height of the rows (SplitPanel.Hold).</summary>
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            if (Parent == null || !Parent.IsHandleCreated) return;
            int rows = GetPreferredSize(new Size(Width, 0)).Height;
            if (rows != Height) Parent.LayoutEngine.Layout(Parent, new LayoutEventArgs(this, "Bounds"));
            (Parent as SplitPanel)?.Hold(rows);
        }
    }

    public class RadDropDownMenu : ContextMenuStrip
    {
        public RadDropDownMenu() { Items = new RadItemOwnerCollection(() => base.Items); }
        public new RadItemOwnerCollection Items { get; }
    }

    public class RadContextMenu : Component
    {
        public RadContextMenu() { }
        public RadContextMenu(IContainer container) { container.Add(this); }
        public RadDropDownMenu DropDown { get; } = new RadDropDownMenu();
        public RadItemOwnerCollection Items => DropDown.Items;
        public string ThemeName { get; set; }
        public void Show(Control control, Point location) => DropDown.Show(control, location);
        public void Show(Point screenLocation) => DropDown.Show(screenLocation);
    }

    public class RadButtonElement : RadButtonItem
    {
        /// <summary>The fill that Telerik paints the button with: its BackColor is the button's.</summary>
        public FillPrimitive ButtonFillElement { get; }
        public RadButtonElement() { ButtonFillElement = new FillPrimitive(this); }
        public bool ShowBorder { get; set; }
    }

    public class RadToggleButtonElement : RadButtonElement
    {
        ToolStripButton Button => (ToolStripButton)Host;
        protected override ToolStripItem CreateHost() => new ToolStripButton { CheckOnClick = true };
        public ToggleState ToggleState { get => Button.Checked ? ToggleState.On : ToggleState.Off; set => Button.Checked = value == ToggleState.On; }
        public bool IsChecked { get => Button.Checked; set => Button.Checked = value; }
    }

    public class RadLabelElement : RadItem { }

    public class RadCheckBoxElement : RadItem
    {
        CheckBox Box => (CheckBox)((ToolStripControlHost)Host).Control;
        protected override ToolStripItem CreateHost()
        {
            var box = new RadCheckBox();
            box.ToggleStateChanged += (s, a) => ToggleStateChanged?.Invoke(this, a);
            return new SizedControlHost(box); // its box takes the item's size (its caption's, in the strip's font)
        }
        public bool Checked { get => Box.Checked; set => Box.Checked = value; }
        public bool IsChecked { get => Checked; set => Checked = value; }
        public ToggleState ToggleState { get => (ToggleState)Box.CheckState; set => Box.CheckState = (CheckState)value; }
        public event StateChangedEventHandler ToggleStateChanged;
    }

    public class RadGalleryItem : RadButtonItem
    {
        protected override ToolStripItem CreateHost() => new ToolStripMenuItem();
        public string DescriptionText { get; set; }
    }

    public class RadGalleryElement : RadItem
    {
        public RadGalleryElement() { Items = new RadItemOwnerCollection(() => ((ToolStripDropDownButton)Host).DropDownItems); }
        protected override ToolStripItem CreateHost() => new ToolStripDropDownButton();
        public RadItemOwnerCollection Items { get; }
        public int MaxColumns { get; set; }
        public int MaxRows { get; set; }
    }

    // ---- Command bar: rows of strips, each strip a ToolStrip in a flow panel. ----

    /// <summary>Its rows of tool strips, at the height of its rows whatever its Dock: docked Fill it keeps to the top of its parent,
    /// and its strips wrap onto further rows where Telerik's would overflow, so its siblings fill the space below it
    /// and a split panel sized for one row takes the height of the rows once they wrap, as a wrapped menu's does (SplitPanel.Hold).</summary>
    public class RadCommandBar : FlowLayoutPanel, ISupportInitialize
    {
        bool fill;
        public override DockStyle Dock { get => base.Dock; set { fill = value == DockStyle.Fill; base.Dock = fill ? DockStyle.Top : value; } }
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); if (fill) SendToBack(); }
        protected override void OnLayout(LayoutEventArgs e) { base.OnLayout(e); (Parent as SplitPanel)?.Hold(Controls.Cast<Control>().Any(c => c.Visible && c.Top > 0) ? GetPreferredSize(new Size(Width, 0)).Height : 0); }
        public RadCommandBar()
        {
            AutoSize = true; // as Telerik's, where a screen's designer does not set it (frm_Visualizzatore): its rows would lie under what follows
            AutoSizeMode = AutoSizeMode.GrowAndShrink;
            Rows = new RadElementCollection<CommandBarRowElement>
            {
                Added = r => { r.Bar = this; foreach (var s in r.Strips) r.Place(s); },
                Removed = r => { foreach (var s in r.Strips) Controls.Remove(s.Strip); r.Bar = null; }
            };
        }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public RadElementCollection<CommandBarRowElement> Rows { get; }
    }

    public class CommandBarRowElement : RadElement
    {
        internal RadCommandBar Bar;
        public CommandBarRowElement()
        {
            Strips = new RadElementCollection<CommandBarStripElement> { Added = Place, Removed = s => Bar?.Controls.Remove(s.Strip) };
        }
        internal void Place(CommandBarStripElement s)
        {
            if (Bar == null) return;
            Bar.Controls.Add(s.Strip);
            foreach (var o in Strips) Bar.SetFlowBreak(o.Strip, o == Strips.Last());
        }
        public RadElementCollection<CommandBarStripElement> Strips { get; }
    }

    /// <summary>A strip of its row, as wide as its items but no wider than its bar: the items that do not fit go into its overflow button
    /// (shown only then), as Telerik's; one whose OverflowButton is collapsed keeps its items' width.</summary>
    public class CommandBarStripElement : RadElement
    {
        internal readonly ToolStrip Strip;
        public CommandBarStripElement()
        {
            Strip = new BarStrip(this) { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.None, AutoSize = true };
            Items = new RadItemOwnerCollection(() => Strip.Items);
        }
        public RadItemOwnerCollection Items { get; }
        public override string Text { get => Strip.Text; set => Strip.Text = value; }
        public override bool Enabled { get => Strip.Enabled; set => Strip.Enabled = value; }
        public override ElementVisibility Visibility
        {
            get => Strip.Visible ? ElementVisibility.Visible : ElementVisibility.Collapsed;
            set => Strip.Visible = value == ElementVisibility.Visible;
        }
        public RadElement OverflowButton { get; } = new RadElement();
        public bool EnableDragging { get; set; }
        public bool EnableFloating { get; set; }
        public object FloatingForm { get; set; }
        class BarStrip : ToolStrip
        {
            readonly CommandBarStripElement element;
            public BarStrip(CommandBarStripElement element)
            {
                this.element = element;
                OverflowButton.DropDown.ItemClicked += (s, e) => OverflowButton.HideDropDown(); // closed before the command runs: Mono's stays open over its dialog or its closed form
            }
            /// <summary>Lays itself out for an item shown or hidden that it does not hold itself, as .NET lays out an item's owner: Mono lays out
            /// only its current parent, none before a layout placed it (the item got no place, the overflow button stayed hidden) or the overflow
            /// menu (the overflow button stayed, empty).</summary>
            protected override void OnItemAdded(ToolStripItemEventArgs e)
            {
                base.OnItemAdded(e);
                e.Item.AvailableChanged += (s, a) => { if (e.Item.GetCurrentParent() != this) PerformLayout(); };
            }
            public override Size GetPreferredSize(Size proposedSize)
            {
                var size = base.GetPreferredSize(proposedSize);
                if (Parent == null || element.OverflowButton.Visibility != ElementVisibility.Visible) return size;
                return new Size(Math.Min(size.Width, Parent.DisplayRectangle.Width - Margin.Horizontal), size.Height);
            }
        }
    }

    public class RadCommandBarBaseItem : RadItem
    {
        public bool VisibleInOverflowMenu { get; set; }
        public bool VisibleInStrip { get => Visibility == ElementVisibility.Visible; set => Visibility = value ? ElementVisibility.Visible : ElementVisibility.Collapsed; }
    }

    public class CommandBarButton : RadCommandBarBaseItem
    {
        protected override ToolStripItem CreateHost() => new ToolStripButton();
        internal override bool ImageOnly => base.ImageOnly || !DrawText; // Telerik draws its text only where DrawText is set
    }

    /// <summary>Sized to its caption: a designer's AutoSize = false keeps Bounds laid out for Telerik's narrower font (kept, not applied).</summary>
    public class CommandBarLabel : RadCommandBarBaseItem { public new bool AutoSize { get; set; } }

    public class CommandBarSeparator : RadCommandBarBaseItem
    {
        protected override ToolStripItem CreateHost() => new ToolStripSeparator();
    }

    public class CommandBarTextBox : RadCommandBarBaseItem
    {
        protected override ToolStripItem CreateHost()
        {
            var t = new Box();
            t.KeyPress += (s, e) => KeyPress?.Invoke(this, e);
            t.TextChanged += (s, e) => TextChanged?.Invoke(this, e);
            return t;
        }
        public event KeyPressEventHandler KeyPress;
        public event EventHandler TextChanged;
        public Size DefaultSize { get; set; }
        /// <summary>Keeps its box's width, as .NET's and Telerik's do; Mono's follows its text (none when empty) and shrinks its box to it for good.</summary>
        class Box : ToolStripTextBox
        {
            public override Size GetPreferredSize(Size constrainingSize) => new Size(TextBox.Width, base.GetPreferredSize(constrainingSize).Height);
        }
    }

    public class CommandBarDropDownList : RadCommandBarBaseItem
    {
        public CommandBarDropDownList()
        {
            Items = new RadListDataItemCollection(Box, Box.Items, i => Box.SelectedIndex == i, (i, b) => { if (b) Box.SelectedIndex = i; });
        }
        ComboBox Box => ((ToolStripComboBox)Host).ComboBox;
        protected override ToolStripItem CreateHost()
        {
            var c = new ToolStripComboBox();
            c.SelectedIndexChanged += (s, e) => SelectedIndexChanged?.Invoke(this, new PositionChangedEventArgs(c.SelectedIndex));
            return c;
        }
        public RadListDataItemCollection Items { get; }
        public int SelectedIndex { get => Box.SelectedIndex; set => Box.SelectedIndex = value; }
        public RadListDataItem SelectedItem => SelectedIndex >= 0 ? Items[SelectedIndex] : null;
        public int MaxDropDownItems { get => Box.MaxDropDownItems; set => Box.MaxDropDownItems = value; }
        public bool DropDownAnimationEnabled { get; set; }
        public event PositionChangedEventHandler SelectedIndexChanged;
    }

    /// <summary>Shows another element (a check box element) in the strip.</summary>
    public class CommandBarHostItem : RadCommandBarBaseItem
    {
        RadElement hosted;
        internal override IEnumerable<ToolStripItem> Hosts => hosted == null ? base.Hosts : base.Hosts.Concat(hosted.Hosts);
        public RadElement HostedItem
        {
            get => hosted;
            set
            {
                hosted = value;
                var owner = Host.Owner;
                if (owner != null && value != null) owner.Items.Insert(owner.Items.IndexOf(Host) + 1, value.Host);
                Host.Available = value == null;
            }
        }
    }

    // ---- Ribbon bar: one tab page per RibbonTab, its groups laid out in the page's ToolStrip. ----

    public class RadRibbonBarElement : RadElement
    {
        readonly RadToggleButtonElement expand = new RadToggleButtonElement();
        public override RadElement GetChildAt(int index) => expand;
        public RadElement ApplicationButtonElement { get; } = new RadElement();
    }

    public class RadRibbonBar : TabControl, ISupportInitialize
    {
        public RadRibbonBar()
        {
            Dock = DockStyle.Top;
            CommandTabs = new RadElementCollection<RadItem>
            {
                Added = i => { if (i is RibbonTab t) { t.Bar = this; if (t.Visibility == ElementVisibility.Visible) TabPages.Add(t.Page); } },
                Removed = i => { if (i is RibbonTab t) TabPages.Remove(t.Page); }
            };
            // A click on a tab's header is a click on its RibbonTab (Info, Esci, ...).
            MouseClick += (s, e) =>
            {
                for (int i = 0; i < TabCount; i++)
                    if (GetTabRect(i).Contains(e.Location))
                        CommandTabs.OfType<RibbonTab>().FirstOrDefault(t => t.Page == TabPages[i])?.PerformClick();
            };
        }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public RadElementCollection<RadItem> CommandTabs { get; }
        public RadRibbonBarElement RibbonBarElement { get; } = new RadRibbonBarElement();
        public RadElement GetChildAt(int index) => RibbonBarElement;
        public RadMenuButtonItem ExitButton { get; } = new RadMenuButtonItem();
        public RadMenuButtonItem OptionsButton { get; } = new RadMenuButtonItem();
        // Application menu and look: kept, not shown.
        public RadRibbonBarBackstageView BackstageControl { get; set; }
        public Image StartButtonImage { get; set; }
        public int StartMenuWidth { get; set; }
        public bool ShowExpandButton { get; set; }
        public FadeAnimationType ApplicationMenuAnimantionType { get; set; }
        public bool UseCompatibleTextRendering { get; set; }
        protected override void OnFontChanged(EventArgs e) { base.OnFontChanged(e); ItemSize = new Size(ItemSize.Width, Font.Height + 6); }
        protected override void SetBoundsCore(int x, int y, int width, int height, BoundsSpecified specified) =>
            base.SetBoundsCore(x, y, width, AutoSize ? Math.Max(height, 110) : height, specified);
    }

    public class RibbonTab : RadItem
    {
        internal RadRibbonBar Bar;
        internal readonly TabPage Page = new TabPage();
        readonly ToolStrip strip = new ToolStrip { Dock = DockStyle.Fill, GripStyle = ToolStripGripStyle.Hidden };
        bool visible = true;
        public RibbonTab() { Page.Controls.Add(strip); Items = new RadItemOwnerCollection(() => strip.Items); }
        public RadItemOwnerCollection Items { get; }
        /// <summary>A tab shown by its image alone shows its accessible name while the image is missing; Telerik's HTML-like markup shows as its text.</summary>
        public override string Text { get => base.Text; set { Page.Text = string.IsNullOrEmpty(value) ? AccessibleName : System.Text.RegularExpressions.Regex.Replace(value, @"\s*<[^>]*>\s*", " ").Trim(); base.Text = value; } }
        public override ElementVisibility Visibility
        {
            get => visible ? ElementVisibility.Visible : ElementVisibility.Collapsed;
            set
            {
                visible = value == ElementVisibility.Visible;
                if (Bar == null) return;
                if (!visible) Bar.TabPages.Remove(Page);
                else if (!Bar.TabPages.Contains(Page)) Bar.TabPages.Insert(Math.Min(Bar.CommandTabs.OfType<RibbonTab>().TakeWhile(t => t != this).Count(t => t.visible), Bar.TabPages.Count), Page);
            }
        }
        public bool IsSelected { get => Bar != null && Bar.SelectedTab == Page; set { if (value && Bar != null && visible) Bar.SelectedTab = Page; } }
        // Look of Telerik's tab: kept, not drawn.
        public Image BackgroundImage { get; set; }
        public ImageLayout BackgroundImageLayout { get; set; }
        public ImageLayout ImageLayout { get; set; }
        public bool AutoEllipsis { get; set; }
        public bool AutoFlipMargin { get; set; }
        public bool CanFocus { get; set; }
        public string Title { get; set; }
        public string Description { get; set; }
        public Color ImageTransparentColor { get; set; }
        public Color HorizontalLineColor { get; set; }
        public Color LeftShadowInnerColor1 { get; set; }
        public Color LeftShadowInnerColor2 { get; set; }
        public Color LeftShadowOuterColor1 { get; set; }
        public Color LeftShadowOuterColor2 { get; set; }
        public Color RightShadowInnerColor1 { get; set; }
        public Color RightShadowInnerColor2 { get; set; }
        public Color RightShadowOuterColor1 { get; set; }
        public Color RightShadowOuterColor2 { get; set; }
    }

    /// <summary>A group of a ribbon tab as Telerik draws it: its items in a strip of their own and its caption (its Text) under them,
    /// in one box (its host) in the tab's strip, as wide as the wider of the two; an item shown or hidden widens or narrows it there.</summary>
    public class RadRibbonBarGroup : RadItem
    {
        readonly ToolStrip strip = new ToolStrip { GripStyle = ToolStripGripStyle.Hidden, Dock = DockStyle.Fill, BackColor = Color.Transparent };
        readonly Label caption = new Label { Dock = DockStyle.Bottom, TextAlign = ContentAlignment.MiddleCenter };
        public RadRibbonBarGroup() { Items = new RadItemOwnerCollection(() => strip.Items); }
        protected override ToolStripItem CreateHost() => new GroupHost(this);
        public override string Text { get => caption.Text; set => caption.Text = value; }
        /// <summary>Shown or hidden with its box (Mono's Available would leave the box as it was).</summary>
        public override ElementVisibility Visibility { get => base.Visibility; set => Host.Visible = value == ElementVisibility.Visible; }
        /// <summary>Telerik paints a group with its GroupFill: its own BackColor is kept, not drawn.</summary>
        public override Color BackColor { get; set; }
        public RadItemOwnerCollection Items { get; }
        public FillPrimitive GroupFill { get; } = new FillPrimitive();
        /// <summary>Its box, kept in the tab's strip (not moved to its overflow menu).</summary>
        class GroupHost : SizedControlHost
        {
            readonly RadRibbonBarGroup group;
            public GroupHost(RadRibbonBarGroup group) : base(new Panel { BackColor = Color.Transparent })
            {
                this.group = group;
                Overflow = ToolStripItemOverflow.Never;
                Control.Controls.Add(group.strip);
                Control.Controls.Add(group.caption);
                int width = 0;
                group.strip.Layout += (s, e) => { if (width != (width = GetPreferredSize(Size.Empty).Width)) Owner?.PerformLayout(); };
            }
            public override Size GetPreferredSize(Size constrainingSize) =>
                new Size(Math.Max(group.strip.PreferredSize.Width, group.caption.PreferredWidth), base.GetPreferredSize(constrainingSize).Height);
            /// <summary>Not the box's: Mono's would make the box's window before the box is in the strip, and a box hidden then would never reach it.</summary>
            protected override AccessibleObject CreateAccessibilityInstance() => new ToolStripItemAccessibleObject(this);
        }
    }

    /// <summary>A host whose control takes the host's bounds, as in .NET; Mono's keeps the control's own size, centred in them.</summary>
    class SizedControlHost : ToolStripControlHost
    {
        public SizedControlHost(Control control) : base(control) { }
        protected override void OnBoundsChanged() { Control.Size = Size; base.OnBoundsChanged(); }
    }

    public class RadRibbonBarBackstageView : Panel, ISupportInitialize
    {
        public RadRibbonBarBackstageView() { Visible = false; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public bool EnableKeyMap { get; set; }
        public RadItem SelectedItem { get; set; }
    }

    public class RadStatusStrip : StatusStrip, ISupportInitialize
    {
        public RadStatusStrip() { Items = new RadItemOwnerCollection(() => base.Items); }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public new RadItemOwnerCollection Items { get; }
        public new RadStatusBarLayoutStyle LayoutStyle { get; set; }
        public void SetSpring(RadElement item, bool spring) { if (item.Host is ToolStripStatusLabel l) l.Spring = spring; }
    }

    // ---- Wizard: pages shown one at a time over a strip of command buttons. ----

    public class WizardPage : RadElement
    {
        public Panel ContentArea { get; set; }
    }

    public class WizardCommandArea : RadElement
    {
        internal readonly ToolStrip Strip = new ToolStrip { Dock = DockStyle.Bottom, GripStyle = ToolStripGripStyle.Hidden, RightToLeft = RightToLeft.Yes };
        public WizardCommandArea()
        {
            foreach (var b in new[] { CancelButton, FinishButton, NextButton, BackButton }) Strip.Items.Add(b.Host);
            Strip.Items.Add(HelpButton.Host);
            HelpButton.Host.Alignment = ToolStripItemAlignment.Right;
            BackButton.Text = "< Back"; NextButton.Text = "Next >"; FinishButton.Text = "Finish"; CancelButton.Text = "Cancel"; HelpButton.Text = "Help";
        }
        public RadButtonElement BackButton { get; } = new RadButtonElement();
        public RadButtonElement NextButton { get; } = new RadButtonElement();
        public RadButtonElement FinishButton { get; } = new RadButtonElement();
        public RadButtonElement CancelButton { get; } = new RadButtonElement();
        public RadButtonElement HelpButton { get; } = new RadButtonElement();
    }

    public class WizardCancelEventArgs : CancelEventArgs
    {
        public WizardCancelEventArgs(WizardPage selectedPage, WizardPage nextPage) { SelectedPage = selectedPage; NextPage = nextPage; }
        public WizardPage SelectedPage { get; }
        public WizardPage NextPage { get; set; }
    }
    public class SelectedPageChangedEventArgs : EventArgs
    {
        public SelectedPageChangedEventArgs(WizardPage previousPage, WizardPage selectedPage) { PreviousPage = previousPage; SelectedPage = selectedPage; }
        public WizardPage PreviousPage { get; }
        public WizardPage SelectedPage { get; }
    }
    public delegate void WizardCancelEventHandler(object sender, WizardCancelEventArgs e);
    public delegate void SelectedPageChangedEventHandler(object sender, SelectedPageChangedEventArgs e);

    public class RadWizard : Panel, ISupportInitialize
    {
        WizardPage selected;
        public RadWizard()
        {
            Controls.Add(CommandArea.Strip);
            Pages = new RadElementCollection<WizardPage> { Added = p => { if (selected == null) SelectedPage = p; } };
            BackButton.Click += (s, e) => Move(-1, Previous);
            NextButton.Click += (s, e) => Move(1, Next);
            FinishButton.Click += (s, e) => Finish?.Invoke(this, EventArgs.Empty);
            CancelButton.Click += (s, e) => Cancel?.Invoke(this, EventArgs.Empty);
        }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public string ThemeName { get; set; }
        public RadElementCollection<WizardPage> Pages { get; }
        public WizardCommandArea CommandArea { get; } = new WizardCommandArea();
        public RadButtonElement BackButton => CommandArea.BackButton;
        public RadButtonElement NextButton => CommandArea.NextButton;
        public RadButtonElement FinishButton => CommandArea.FinishButton;
        public RadButtonElement CancelButton => CommandArea.CancelButton;
        public RadButtonElement HelpButton => CommandArea.HelpButton;
        public event WizardCancelEventHandler Next, Previous;
        public event EventHandler Finish, Cancel;
        public event SelectedPageChangedEventHandler SelectedPageChanged;
        public WizardPage SelectedPage
        {
            get => selected;
            set
            {
                var old = selected;
                if (old?.ContentArea != null) Controls.Remove(old.ContentArea);
                selected = value;
                if (value?.ContentArea != null) { value.ContentArea.Dock = DockStyle.Fill; Controls.Add(value.ContentArea); value.ContentArea.BringToFront(); }
                SelectedPageChanged?.Invoke(this, new SelectedPageChangedEventArgs(old, value));
            }
        }
        void Move(int step, WizardCancelEventHandler handler)
        {
            int i = Pages.IndexOf(selected) + step;
            if (i < 0 || i >= Pages.Count) return;
            var a = new WizardCancelEventArgs(selected, Pages[i]);
            handler?.Invoke(this, a);
            if (!a.Cancel) SelectedPage = a.NextPage;
        }
    }
}
