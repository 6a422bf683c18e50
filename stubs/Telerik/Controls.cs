// Stand-in for Telerik UI for WinForms: forms, editors and containers, each on the WinForms control that does the same work.
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI.Docking;

namespace Telerik.WinControls.UI
{
    /// <summary>Telerik's base control; the stand-ins derive from the WinForms control of their kind instead.</summary>
    public class RadControl : Control
    {
        /// <summary>
        /// The theme name is only stored in this stub and nothing is restyled, unlike Telerik,
        /// where setting ThemeName applies that theme to the control.
        /// </summary>
        public string ThemeName { get; set; }
    }

    public class RadForm : Form, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        Control focusedBefore;
        static Control FocusedIn(Control c) => c.Focused ? c : c.Controls.Cast<Control>().Where(x => x.ContainsFocus).Select(FocusedIn).FirstOrDefault();
        /// <summary>Shown modally, the form gives the focus back on closing to the control of the form below that had it, as .NET does
        /// (Mono, with no window manager to activate that form again, leaves no control focused, and what is typed next reaches nothing).</summary>
        protected override void OnLoad(EventArgs e)
        {
            if (Modal) focusedBefore = Application.OpenForms.Cast<Form>().Where(f => f != this && f.ContainsFocus).Select(FocusedIn).FirstOrDefault(c => c != null);
            base.OnLoad(e);
        }
        protected override void OnFormClosed(FormClosedEventArgs e)
        {
            base.OnFormClosed(e);
            if (focusedBefore != null && focusedBefore.CanFocus) focusedBefore.Focus();
            focusedBefore = null;
        }
    }

    public class RadRibbonForm : RadForm { }

    public class RadButton : Button, ISupportInitialize
    {
        /// <summary>A see-through text colour (Telerik's designer sets Transparent) keeps the default: Telerik's themed button shows its text.</summary>
        public override Color ForeColor { get => base.ForeColor; set => base.ForeColor = value.A < 255 ? DefaultForeColor : value; }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public RadButtonElement ButtonElement { get; } = new RadButtonElement();
        public ContentAlignment ImageAlignment { get => ImageAlign; set => ImageAlign = value; }
        public ContentAlignment TextAlignment { get => TextAlign; set => TextAlign = value; }
        /// <summary>
        /// DisplayStyle is only stored in this stub, so the button still shows both its image and
        /// its text; Telerik's button shows only the image, only the text, or both, as DisplayStyle
        /// says.
        /// </summary>
        public DisplayStyle DisplayStyle { get; set; } = DisplayStyle.ImageAndText;
    }

    public class RadLabel : Label, ISupportInitialize
    {
        public RadLabel() { AutoSize = true; }
        public string ThemeName { get; set; }
        public string ThemeClassName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public ContentAlignment TextAlignment { get => TextAlign; set => TextAlign = value; }
        public bool BorderVisible { get => BorderStyle != BorderStyle.None; set => BorderStyle = value ? BorderStyle.FixedSingle : BorderStyle.None; }
        public bool AutoScroll { get; set; }
    }

    /// <summary>A hosted WinForms control as an element (the text box inside a RadTextBox).</summary>
    public class RadHostItem : RadItem
    {
        public RadHostItem(Control c) { HostedControl = c; }
        public Control HostedControl { get; }
        public bool Focus() => HostedControl.Focus();
    }
    public class RadTextBoxItem : RadHostItem { public RadTextBoxItem(TextBox t) : base(t) { } }
    public class RadTextBoxElement : RadElement
    {
        internal RadTextBoxElement(TextBox t) { TextBoxItem = new RadTextBoxItem(t); }
        public RadTextBoxItem TextBoxItem { get; }
    }

    /// <summary>A binding taken out of a bound control's DataBindings writes nothing more, into its object or the control, as in .NET
    /// (Mono's stays hooked to both: a text box bound to each new record in turn wrote into every earlier one).</summary>
    static class RemovedBindings
    {
        internal static void Unhook(Control c) => c.DataBindings.CollectionChanging += (s, e) =>
        {
            if (e.Action == CollectionChangeAction.Add) return;
            foreach (var b in e.Element is Binding one ? new[] { one } : c.DataBindings.Cast<Binding>().ToArray())
            {
                b.DataSourceUpdateMode = DataSourceUpdateMode.Never;
                b.ControlUpdateMode = ControlUpdateMode.Never;
            }
        };
    }

    public class RadTextBoxBase : TextBox, ISupportInitialize
    {
        string last = "";
        public RadTextBoxBase() { TextBoxElement = new RadTextBoxElement(this); SetStyle(ControlStyles.SupportsTransparentBackColor, true); RemovedBindings.Unhook(this); }
        /// <summary>A see-through text colour (Telerik's designer sets Transparent) keeps the default: Telerik's box shows its text.</summary>
        public override Color ForeColor { get => base.ForeColor; set => base.ForeColor = value.A < 255 ? DefaultForeColor : value; }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public RadTextBoxElement TextBoxElement { get; }
        /// <summary>
        /// NullText is only stored in this stub and an empty box shows nothing, unlike Telerik's
        /// box, which shows NullText as a prompt while the box is empty.
        /// </summary>
        public string NullText { get; set; }
        public bool AutoScroll { get; set; }
        public event ScrollEventHandler Scroll;
        /// <summary>Raised before a new text is kept; a cancel puts the old text back.</summary>
        public event TextChangingEventHandler TextChanging;
        /// <summary>
        /// In this stub, TextChanging is raised only after the box already holds the new text, and
        /// a cancel writes the old text back, which raises TextChanged once for that text; Telerik
        /// raises TextChanging before the text is replaced.
        /// </summary>
        protected override void OnTextChanged(EventArgs e)
        {
            if (TextChanging != null && Text != last)
            {
                var a = new TextChangingEventArgs(last, Text);
                TextChanging(this, a);
                if (a.Cancel) { Text = last; return; }
            }
            last = Text;
            base.OnTextChanged(e);
        }
    }
    public class RadTextBox : RadTextBoxBase { }

    public class RadMaskedEditBox : MaskedTextBox, ISupportInitialize
    {
        public RadMaskedEditBox() { SetStyle(ControlStyles.SupportsTransparentBackColor, true); }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public delegate void StateChangedEventHandler(object sender, StateChangedEventArgs args);
    public class StateChangedEventArgs : EventArgs
    {
        public StateChangedEventArgs(ToggleState state) { ToggleState = state; }
        public ToggleState ToggleState { get; }
    }
    public delegate void StateChangingEventHandler(object sender, StateChangingEventArgs args);
    public class StateChangingEventArgs : CancelEventArgs
    {
        public StateChangingEventArgs(ToggleState oldValue, ToggleState newValue, bool cancel) : base(cancel) { OldValue = oldValue; NewValue = newValue; }
        public ToggleState OldValue { get; }
        public ToggleState NewValue { get; }
    }

    public class RadCheckBox : CheckBox, ISupportInitialize
    {
        /// <summary>Sized to its text as Telerik's is; a designer's AutoSize = false still stands.</summary>
        public RadCheckBox() { AutoSize = true; RemovedBindings.Unhook(this); }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public ToggleState ToggleState { get => (ToggleState)CheckState; set => CheckState = (CheckState)value; }
        public bool IsChecked { get => Checked; set => Checked = value; }
        public ContentAlignment TextAlignment { get => TextAlign; set => TextAlign = value; }
        public event StateChangedEventHandler ToggleStateChanged;
        public event StateChangingEventHandler ToggleStateChanging;
        ToggleState raised;
        /// <summary>Once per new state: Mono raises only CheckedChanged when Checked is set, both when CheckState is.</summary>
        void RaiseToggleStateChanged()
        {
            if (raised == ToggleState) return;
            raised = ToggleState;
            ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(ToggleState));
        }
        protected override void OnCheckStateChanged(EventArgs e) { base.OnCheckStateChanged(e); RaiseToggleStateChanged(); }
        protected override void OnCheckedChanged(EventArgs e) { base.OnCheckedChanged(e); RaiseToggleStateChanged(); }
        protected override void OnClick(EventArgs e)
        {
            if (ToggleStateChanging != null)
            {
                var a = new StateChangingEventArgs(ToggleState, ToggleState == ToggleState.On ? ToggleState.Off : ToggleState.On, false);
                ToggleStateChanging(this, a);
                if (a.Cancel) return;
            }
            base.OnClick(e);
        }
    }

    public class RadRadioButton : RadioButton, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public ToggleState ToggleState { get => Checked ? ToggleState.On : ToggleState.Off; set => Checked = value == ToggleState.On; }
        public bool IsChecked { get => Checked; set => Checked = value; }
        public event StateChangedEventHandler ToggleStateChanged;
        protected override void OnCheckedChanged(EventArgs e)
        {
            base.OnCheckedChanged(e);
            ToggleStateChanged?.Invoke(this, new StateChangedEventArgs(ToggleState));
        }
    }

    public class RadDateTimePicker : DateTimePicker, ISupportInitialize
    {
        bool isNull;
        public RadDateTimePicker() { SetStyle(ControlStyles.SupportsTransparentBackColor, true); }
        /// <summary>A text that is no date here (the designer's, in another language) is left aside; Value follows it anyway.</summary>
        public override string Text { get => base.Text; set { try { base.Text = value; } catch (FormatException) { } } }
        public new DateTime MinDate { get => base.MinDate; set => base.MinDate = value < MinimumDateTime ? MinimumDateTime : value; }
        public new DateTime MaxDate { get => base.MaxDate; set => base.MaxDate = value > MaximumDateTime ? MaximumDateTime : value; }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public DateTime NullDate { get; set; } = new DateTime(1980, 1, 1);
        /// <summary>
        /// NullText is only stored in this stub, and a cleared picker still shows its last date,
        /// unlike Telerik's picker, which shows NullText while it has no value.
        /// </summary>
        public string NullText { get; set; }
        /// <summary>The value, or null once it was cleared and not chosen again.</summary>
        public DateTime? NullableValue
        {
            get => isNull ? (DateTime?)null : Value;
            set { if (value == null) isNull = true; else Value = value.Value; }
        }
        /// <summary>NullDate (or a date before any the picker can show) means no date.</summary>
        public new DateTime Value
        {
            get => base.Value;
            set
            {
                if (value == NullDate || value < MinimumDateTime) { isNull = true; return; }
                base.Value = value < MinDate ? MinDate : value > MaxDate ? MaxDate : value;
                isNull = false;
            }
        }
        protected override void OnValueChanged(EventArgs eventargs) { isNull = false; base.OnValueChanged(eventargs); }
    }

    public class RadSpinEditor : NumericUpDown, ISupportInitialize
    {
        public RadSpinEditor() { SetStyle(ControlStyles.SupportsTransparentBackColor, true); }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        /// <summary>
        /// ShowBorder is only stored in this stub and the border stays, unlike Telerik's editor,
        /// which hides its border when this is false.
        /// </summary>
        public bool ShowBorder { get; set; }
        public HorizontalAlignment TextAlignment { get => TextAlign; set => TextAlign = value; }
    }

    public enum BrowseEditorDialogType { OpenFileDialog, FolderBrowserDialog, SaveFileDialog }
    /// <summary>A path box with its browse button.</summary>
    public class RadBrowseEditor : UserControl, ISupportInitialize
    {
        readonly TextBox box = new TextBox { Dock = DockStyle.Fill };
        public RadBrowseEditor()
        {
            var b = new Button { Text = "...", Dock = DockStyle.Right, Width = 28 };
            b.Click += (s, e) => Browse();
            Controls.Add(box); Controls.Add(b);
            Height = box.PreferredHeight;
        }
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public BrowseEditorDialogType DialogType { get; set; }
        public string Value { get => box.Text; set => box.Text = value; }
        public override string Text { get => Value; set => Value = value; }
        void Browse()
        {
            if (DialogType == BrowseEditorDialogType.FolderBrowserDialog)
                using (var d = new FolderBrowserDialog { SelectedPath = Value }) { if (d.ShowDialog(this) == DialogResult.OK) Value = d.SelectedPath; }
            else
                using (FileDialog d = DialogType == BrowseEditorDialogType.SaveFileDialog ? (FileDialog)new SaveFileDialog() : new OpenFileDialog()) { if (d.ShowDialog(this) == DialogResult.OK) Value = d.FileName; }
        }
    }

    public class RadProgressBar : ProgressBar, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public int Value1 { get => Value; set => Value = Math.Max(Minimum, Math.Min(Maximum, value)); }
        /// <summary>
        /// Value2 is only stored in this stub and no second progress is drawn, unlike Telerik's
        /// bar, which shows it as a second indicator.
        /// </summary>
        public int Value2 { get; set; }
        // Look of Telerik's bar: kept, not drawn.
        public Color SeparatorColor1 { get; set; }
        public Color SeparatorColor2 { get; set; }
        public Color SeparatorColor3 { get; set; }
        public Color SeparatorColor4 { get; set; }
        public int SeparatorWidth { get; set; }
        public int StepWidth { get; set; }
        public int SweepAngle { get; set; }
        public bool Dash { get; set; }
        public bool ShowProgressIndicators { get; set; }
        public int ImageIndex { get; set; }
        public string ImageKey { get; set; }
        public ImageLayout ImageLayout { get; set; }
        public Size ImageScalingSize { get; set; }
    }

    public class RadWaitingBar : ProgressBar, ISupportInitialize
    {
        /// <summary>
        /// The marquee here runs from construction on, unlike Telerik's waiting bar, which moves
        /// only between StartWaiting and StopWaiting.
        /// </summary>
        public RadWaitingBar() { Style = ProgressBarStyle.Marquee; }
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        /// <summary>
        /// The indicator size is only stored in this stub and has no effect on the marquee.
        /// </summary>
        public Size WaitingIndicatorSize { get; set; }
    }

    public class RadPanel : Panel, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
    }

    public enum RadGroupBoxStyle { Standard, Office }
    public enum HeaderAlignment { Near, Center, Far }
    public class RadGroupBox : GroupBox, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public string HeaderText { get => Text; set => Text = value; }
        public bool AutoScroll { get; set; }
        public event ScrollEventHandler Scroll;
        // Header look: kept, not drawn.
        public RadGroupBoxStyle GroupBoxStyle { get; set; }
        public HeaderAlignment HeaderAlignment { get; set; }
        public Padding HeaderMargin { get; set; }
        public int HeaderImageIndex { get; set; }
        public string HeaderImageKey { get; set; }
        public int FooterImageIndex { get; set; }
        public string FooterImageKey { get; set; }
    }

    /// <summary>Size settings of a split panel: an absolute size or a share of the space.</summary>
    public class SplitPanelSizeInfo
    {
        internal int Weight;
        public SplitPanelSizeMode SizeMode { get; set; } = SplitPanelSizeMode.Auto;
        public Size AbsoluteSize { get; set; } = new Size(100, 100);
        public SizeF AutoSizeScale { get; set; }
        public Size MaximumSize { get; set; }
        public Size MinimumSize { get; set; }
        public Size SplitterCorrection { get; set; }
    }

    public class SplitPanel : Panel, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public SplitPanelSizeInfo SizeInfo { get; } = new SplitPanelSizeInfo();
        public bool Collapsed { get => !Visible; set => Visible = !value; }
        (int Minimum, int Maximum)? designed;
        /// <summary>A menu or command bar that it holds, sized for one row, takes the height of the rows it wraps onto (Telerik's grow to hold them):
        /// its MinimumSize and MaximumSize, kept as designed and back when the rows fit again, rise to the rows, and its container lays it out again.</summary>
        internal void Hold(int rows)
        {
            if (!IsHandleCreated || Parent == null) return;
            designed = designed ?? (SizeInfo.MinimumSize.Height, SizeInfo.MaximumSize.Height);
            int minimum = Math.Max(designed.Value.Minimum, rows), maximum = designed.Value.Maximum > 0 ? Math.Max(designed.Value.Maximum, rows) : 0;
            if (minimum == SizeInfo.MinimumSize.Height && maximum == SizeInfo.MaximumSize.Height) return;
            SizeInfo.MinimumSize = new Size(SizeInfo.MinimumSize.Width, minimum);
            SizeInfo.MaximumSize = new Size(SizeInfo.MaximumSize.Width, maximum);
            Parent.PerformLayout();
        }
    }

    /// <summary>Lays its split panels side by side (Vertical) or one above the other (Horizontal),
    /// absolute or capped panels at their size (not under their MinimumSize), the others sharing the rest as they were drawn.</summary>
    public class RadSplitContainer : Panel, ISupportInitialize
    {
        Orientation orientation = Orientation.Vertical;
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        public SplitPanelSizeInfo SizeInfo { get; } = new SplitPanelSizeInfo();
        public int SplitterWidth { get; set; } = 4;
        public Orientation Orientation { get => orientation; set { orientation = value; PerformLayout(); } }

        static SplitPanelSizeInfo Info(Control c) => (c as SplitPanel)?.SizeInfo ?? (c as RadSplitContainer)?.SizeInfo;
        protected override void OnHandleCreated(EventArgs e) { base.OnHandleCreated(e); PerformLayout(); }
        protected override void OnLayout(LayoutEventArgs e)
        {
            base.OnLayout(e);
            if (!IsHandleCreated) return;
            var parts = Controls.Cast<Control>().Where(c => c.Visible && Info(c) != null).ToList();
            if (parts.Count == 0) return;
            bool across = orientation == Orientation.Vertical;
            int Along(Size s) => across ? s.Width : s.Height;
            int total = Along(ClientSize) - SplitterWidth * (parts.Count - 1);
            var size = new int[parts.Count];
            int rest = total, weights = 0;
            for (int i = 0; i < parts.Count; i++)
            {
                var si = Info(parts[i]);
                if (si.Weight == 0) si.Weight = Math.Max(1, Along(parts[i].Size));
                if (si.SizeMode == SplitPanelSizeMode.Absolute) size[i] = Math.Min(Math.Max(Along(si.AbsoluteSize), Along(si.MinimumSize)), Along(si.MaximumSize) > 0 ? Along(si.MaximumSize) : int.MaxValue);
                else if (Along(si.MaximumSize) > 0) size[i] = Math.Min(Math.Max(si.Weight, Along(si.MinimumSize)), Along(si.MaximumSize));
                else { size[i] = -1; weights += si.Weight; continue; }
                rest -= size[i];
            }
            int pos = 0;
            for (int i = 0; i < parts.Count; i++)
            {
                int s = size[i] >= 0 ? size[i] : Math.Max(0, rest * Info(parts[i]).Weight / Math.Max(1, weights));
                parts[i].Bounds = across ? new Rectangle(pos, 0, s, ClientSize.Height) : new Rectangle(0, pos, ClientSize.Width, s);
                pos += s + SplitterWidth;
            }
        }
    }

    public enum PageViewMode { Strip, Stack, Outlook, ExplorerBar, Backstage }
    [Flags] public enum StripViewButtons { None = 0, Scroll = 1, Close = 2, ItemList = 4, Auto = 8, All = Scroll | Close | ItemList }
    public class RadPageViewStripElement : RadElement { public StripViewButtons StripButtons { get; set; } }

    /// <summary>A page's tab: hiding it takes the page out of its RadPageView, showing it puts the page back where it was.</summary>
    public class RadPageViewItem : RadItem
    {
        readonly RadPageViewPage page;
        TabControl owner;
        int index;
        internal RadPageViewItem(RadPageViewPage page) { this.page = page; }
        public override ElementVisibility Visibility
        {
            get => page.Parent != null ? ElementVisibility.Visible : ElementVisibility.Collapsed;
            set
            {
                if (value == ElementVisibility.Visible)
                {
                    if (page.Parent == null && owner != null) owner.TabPages.Insert(Math.Min(index, owner.TabPages.Count), page);
                }
                else if (page.Parent is TabControl tabs)
                {
                    owner = tabs;
                    index = tabs.TabPages.IndexOf(page);
                    tabs.TabPages.Remove(page);
                }
            }
        }
    }

    public class RadPageViewPage : TabPage
    {
        RadPageViewItem item;
        public RadPageViewItem Item => item ?? (item = new RadPageViewItem(this));
    }
    public class RadPageViewIndexChangedEventArgs : EventArgs
    {
        public RadPageViewIndexChangedEventArgs(RadPageViewPage page, int oldIndex, int newIndex) { Page = page; OldIndex = oldIndex; NewIndex = newIndex; }
        public RadPageViewPage Page { get; }
        public int OldIndex { get; }
        public int NewIndex { get; }
    }

    /// <summary>Pages as tabs.</summary>
    public class RadPageView : TabControl, ISupportInitialize
    {
        public string ThemeName { get; set; }
        public RootRadElement RootElement { get; } = new RootRadElement();
        void ISupportInitialize.BeginInit() { }
        void ISupportInitialize.EndInit() { }
        /// <summary>
        /// ViewMode is only stored in this stub and the pages are always tabs, unlike Telerik's
        /// view, which lays pages out as a strip, stack, Outlook or explorer bar, or backstage, as
        /// the mode says.
        /// </summary>
        public PageViewMode ViewMode { get; set; }
        public RadPageViewStripElement ViewElement { get; } = new RadPageViewStripElement();
        /// <summary>
        /// Any index gives the strip element in this stub, unlike Telerik, where GetChildAt returns
        /// the root element's child at that index.
        /// </summary>
        public RadElement GetChildAt(int index) => ViewElement;
        /// <summary>
        /// In this stub, Pages is only a read-only enumeration of the tab pages that are
        /// RadPageViewPage, so nothing can be added through it, unlike Telerik's Pages, which is a
        /// collection that pages can be added to.
        /// </summary>
        public IEnumerable<RadPageViewPage> Pages => TabPages.OfType<RadPageViewPage>();
        public RadPageViewPage SelectedPage { get => SelectedTab as RadPageViewPage; set => SelectedTab = value; }
        public event EventHandler SelectedPageChanged;
        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); SelectedPageChanged?.Invoke(this, e); }
    }
}

namespace Telerik.WinControls.UI.Docking
{
    public enum SplitPanelSizeMode { Auto, Absolute, Relative, Fill, FitToSpace }
    public class DocumentContainer : RadSplitContainer { }
}

namespace Telerik.WinControls.UI.Design
{
    public class DesignTimeTreeView : System.Windows.Forms.TreeView, System.ComponentModel.ISupportInitialize
    {
        void System.ComponentModel.ISupportInitialize.BeginInit() { }
        void System.ComponentModel.ISupportInitialize.EndInit() { }
        /// <summary>
        /// The node spacing is only stored in this stub and the nodes are drawn at the usual
        /// TreeView spacing.
        /// </summary>
        public int SpacingBetweenNodes { get; set; }
    }
}
