// Stand-in for Telerik UI for WinForms: the element model (RadElement/RadItem over real ToolStrip items), enums, primitives and theme holders.
using System;
using System.Collections.Generic;
using System.Collections.ObjectModel;
using System.ComponentModel;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;

namespace Telerik.WinControls
{
    public enum ElementVisibility { Visible, Hidden, Collapsed }
    public enum DisplayStyle { None, Text, Image, ImageAndText }
    public enum RadDropDownStyle { DropDown, DropDownList }
    public enum RadGridViewBeginEditMode { BeginEditOnClick, BeginEditOnKeystroke, BeginEditOnKeystrokeOrF2, BeginEditOnEnter, BeginEditProgrammatically, BeginEditProgrammatic = BeginEditProgrammatically }
    public enum RadAutoSizeMode { Auto, FitToAvailableSize, WrapAroundChildren }
    public enum RadFitToSizeMode { FitToParentBounds, FitToParentContent, FitToParentPadding }
    public enum GradientStyles { Solid, Linear, Radial, Glass, OfficeGlass, OfficeGlassRect, Vista, Gel }
    public enum UseSystemSkinMode { Inherit, YesInheritDefault, YesLocal, YesLocalAndChildren, No }

    /// <summary>A visual element: inert except where it is an item shown by a real ToolStripItem (Host).</summary>
    public class RadElement
    {
        ToolStripItem host;
        internal ToolStripItem Host
        {
            get
            {
                if (host != null) return host;
                host = CreateHost();
                // Mono's finalizer of a control host disposes its control after its font is gone and ends the process: the form disposes it
                if (host is ToolStripControlHost) GC.SuppressFinalize(host);
                host.Click += (s, e) => OnClick(e);
                host.MouseDown += (s, e) => MouseDown?.Invoke(this, e);
                return host;
            }
        }
        protected virtual ToolStripItem CreateHost() => new ToolStripLabel();
        internal virtual IEnumerable<ToolStripItem> Hosts { get { yield return Host; } }

        public virtual string Text { get => tipShown ? text : Host.Text; set { tipShown = false; Host.Text = value; ApplyDisplay(); } }
        public string Name { get => Host.Name; set => Host.Name = value; }
        public object Tag { get => Host.Tag; set => Host.Tag = value; }
        public Image Image { get => Host.Image; set { Host.Image = value; ApplyDisplay(); } }
        public virtual bool Enabled { get => Host.Enabled; set => Host.Enabled = value; }
        public string ToolTipText { get => Host.ToolTipText; set { Host.ToolTipText = value; ApplyDisplay(); } }
        public string AccessibleName { get => Host.AccessibleName; set => Host.AccessibleName = value; }
        public string AccessibleDescription { get => Host.AccessibleDescription; set => Host.AccessibleDescription = value; }
        public AccessibleRole AccessibleRole { get => Host.AccessibleRole; set => Host.AccessibleRole = value; }
        public Font Font { get => Host.Font; set => Host.Font = value; }
        public Color ForeColor { get => Host.ForeColor; set => Host.ForeColor = value; }
        public virtual Color BackColor { get => Host.BackColor; set => Host.BackColor = value; }
        public bool AutoSize { get => Host.AutoSize; set => Host.AutoSize = value; }
        public Padding Margin { get => Host.Margin; set => Host.Margin = value; }
        public Padding Padding { get => Host.Padding; set => Host.Padding = value; }
        public ContentAlignment TextAlignment { get => Host.TextAlign; set => Host.TextAlign = value; }
        public ContentAlignment ImageAlignment { get => Host.ImageAlign; set => Host.ImageAlign = value; }
        public TextImageRelation TextImageRelation { get => Host.TextImageRelation; set => Host.TextImageRelation = value; }
        public int ImageIndex { get => Host.ImageIndex; set => Host.ImageIndex = value; }
        /// <summary>
        /// Hidden and Collapsed both make every host unavailable here, and the getter gives
        /// Collapsed for either, unlike Telerik, where a Hidden element is not drawn but keeps its
        /// space in the layout.
        /// </summary>
        public virtual ElementVisibility Visibility
        {
            get => Host.Available ? ElementVisibility.Visible : ElementVisibility.Collapsed;
            set { foreach (var h in Hosts) h.Available = value == ElementVisibility.Visible; }
        }
        DisplayStyle? displayStyle;
        bool tipShown;
        string text;
        /// <summary>How the item shows; an item (not a box) whose image is missing shows its tooltip where Telerik draws it by its image
        /// alone (ImageOnly) or it has no text, else its text (its Text stays its own).</summary>
        public DisplayStyle DisplayStyle
        {
            get => displayStyle ?? (DisplayStyle)Host.DisplayStyle;
            set { displayStyle = value; ApplyDisplay(); }
        }
        internal virtual bool ImageOnly => displayStyle == DisplayStyle.Image;
        void ApplyDisplay()
        {
            if (displayStyle != null)
                Host.DisplayStyle = displayStyle == DisplayStyle.Image && Host.Image == null ? ToolStripItemDisplayStyle.Text : (ToolStripItemDisplayStyle)displayStyle.Value;
            string own = tipShown ? text : Host.Text;
            bool tip = (string.IsNullOrEmpty(own) || ImageOnly) && Host.Image == null && !string.IsNullOrEmpty(Host.ToolTipText) && !(Host is ToolStripControlHost);
            if (tip || tipShown) Host.Text = tip ? Host.ToolTipText : own;
            tipShown = tip; text = own;
        }
        public event EventHandler Click;
        public event MouseEventHandler MouseDown;
        protected virtual void OnClick(EventArgs e) => Click?.Invoke(this, e);
        public void PerformClick() => OnClick(EventArgs.Empty);
        /// <summary>
        /// Always null in this stub, whereas Telerik's returns the element's child at that index.
        /// </summary>
        public virtual RadElement GetChildAt(int index) => null;

        // Layout and paint settings of Telerik's element tree: kept, not drawn.
        public Size MinSize { get; set; }
        public Size MaxSize { get; set; }
        public Rectangle Bounds { get; set; }
        public bool StretchHorizontally { get; set; }
        public bool StretchVertically { get; set; }
        public ContentAlignment Alignment { get; set; }
        public string Class { get; set; }
        public string DisplayName { get; set; }
        public bool ShouldPaint { get; set; }
        public bool CausesValidation { get; set; }
        public bool UseCompatibleTextRendering { get; set; }
        public bool TextWrap { get; set; }
        public bool ClipText { get; set; }
        public bool FlipText { get; set; }
        bool drawText;
        public bool DrawText { get => drawText; set { drawText = value; ApplyDisplay(); } }
        public bool DrawBorder { get; set; }
        public RadAutoSizeMode AutoSizeMode { get; set; }
        public RadFitToSizeMode FitToSizeMode { get; set; }
        public ElementShape Shape { get; set; }
        public UseSystemSkinMode UseSystemSkin { get; set; }
    }

    public class RadItem : RadElement { }

    public class RootRadElement : RadElement
    {
        public bool ApplyShapeToControl { get; set; }
        public Rectangle ControlBounds { get; set; }
        public bool ClipDrawing { get; set; }
        public bool UseDefaultDisabledPaint { get; set; }
    }

    /// <summary>Children of an element; the owner hears of each one added or removed.</summary>
    public class RadElementCollection<T> : Collection<T>
    {
        internal Action<T> Added, Removed;
        public void AddRange(params T[] items) { foreach (var i in items) Add(i); }
        protected override void InsertItem(int index, T item) { base.InsertItem(index, item); Added?.Invoke(item); }
        protected override void RemoveItem(int index) { var i = this[index]; base.RemoveItem(index); Removed?.Invoke(i); }
        protected override void ClearItems() { var all = new List<T>(this); base.ClearItems(); if (Removed != null) all.ForEach(Removed); }
    }

    /// <summary>Child items of a menu, strip or group, each shown through its host ToolStripItem in the owner's real item list
    /// (before a given end mark, for a group that shares its tab's strip).</summary>
    public class RadItemOwnerCollection : RadElementCollection<RadItem>
    {
        readonly Func<ToolStripItemCollection> target;
        public RadItem this[string name] => this.FirstOrDefault(i => i.Name == name);
        internal RadItemOwnerCollection(Func<ToolStripItemCollection> target)
        {
            this.target = target;
            Added = Attach;
            Removed = i => { foreach (var h in i.Hosts) h.Owner?.Items.Remove(h); };
        }
        void Attach(RadItem item)
        {
            var t = target();
            if (t == null) return;
            foreach (var h in item.Hosts) t.Add(h);
        }
    }

    public class ElementShape : Component { }
    public class RoundRectShape : ElementShape { public RoundRectShape(IContainer container) { container.Add(this); } }
    public class EllipseShape : ElementShape { }

    public delegate void TextChangingEventHandler(object sender, TextChangingEventArgs e);
    public class TextChangingEventArgs : CancelEventArgs
    {
        public TextChangingEventArgs(string oldValue, string newValue) { OldValue = oldValue; NewValue = newValue; }
        public string OldValue { get; }
        public string NewValue { get; }
    }

    /// <summary>Themes are Telerik's look; here they are only names kept.</summary>
    public class RadThemeManager : Component
    {
        public RadThemeManager() { }
        public RadThemeManager(IContainer container) { container.Add(this); }
    }

    public static class ThemeResolutionService
    {
        /// <summary>
        /// Setting it here only stores the name, whereas in Telerik it applies that theme to the
        /// application's controls.
        /// </summary>
        public static string ApplicationThemeName { get; set; }
        /// <summary>
        /// Always null here, unlike Telerik, which returns the theme registered under that name.
        /// </summary>
        public static object GetTheme(string themeName) => null;
        /// <summary>
        /// Loads nothing and always gives false, unlike Telerik, which loads a theme package from
        /// the named resource and gives true when it succeeds.
        /// </summary>
        public static bool LoadPackageResource(string resourcePath) => false;
    }
}

namespace Telerik.WinControls.Enumerations
{
    public enum ToggleState { Off, On, Indeterminate }
    public enum SortStyle { None, Ascending, Descending }
}

namespace Telerik.WinControls.Primitives
{
    public class FillPrimitive : RadElement
    {
        readonly RadElement owner;
        public FillPrimitive() { }
        /// <summary>The fill of an element shown by a host: it paints that host.</summary>
        internal FillPrimitive(RadElement owner) { this.owner = owner; }
        protected override ToolStripItem CreateHost() => owner?.Host ?? base.CreateHost();
        /// <summary>
        /// These colours and GradientStyle are only stored in this stub, whereas Telerik paints the
        /// fill with them as a gradient.
        /// </summary>
        public Color BackColor2 { get; set; }
        public Color BackColor3 { get; set; }
        public Color BackColor4 { get; set; }
        public GradientStyles GradientStyle { get; set; }
    }
}

// Namespaces the code opens with using, of which it calls nothing.
namespace Telerik.WinControls.Layouts { public class StackLayoutPanel : RadElement { } }
namespace Telerik.WinControls.Styles { public class StyleSheet { } }
namespace Telerik.WinControls.Keyboard { public class ChordMessageFilter { } }
namespace Telerik.WinControls.Localization { public class RadLocalizationProvider { } }
namespace Telerik.WinControls.GridView { public class GridViewLocalizationProvider { } }
namespace Telerik.WinControls.Documents.Primitives { public class DocumentPrimitive { } }
namespace Telerik.WinControls.UI.Localization { public class RadGridLocalizationProvider { } }
