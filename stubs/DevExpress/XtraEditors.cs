// Stand-in for DevExpress.XtraEditors: editors on the WinForms control doing the same work (TextEdit on TextBox, CheckEdit on CheckBox, ...).
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Drawing;
using System.Windows.Forms;
using DevExpress.LookAndFeel;
using DevExpress.Utils;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraEditors.Repository;

namespace DevExpress.XtraEditors.Controls
{
    public enum BorderStyles { Default, NoBorder, Simple, Flat, HotFlat, UltraFlat, Style3D, Office2003 }
    public enum ButtonPredefines { Glyph, Ellipsis, Combo, Down, Up, Left, Right, Close, OK, Delete, Plus, Minus }
    public enum TextEditStyles { Standard, DisableTextEditor, HideTextEditor }
    public enum CheckStyles { Standard, Style1, Style2, Style3, Style4, Style5, Style6, Style7, Style8, Style9, Style10, Style11, Style12, Style13, Style14, Style15, Style16, UserDefined, Radio, Native }
    public enum PictureSizeMode { Clip, Stretch, Zoom, Squeeze, StretchHorizontal, StretchVertical }
    public enum ProgressViewStyle { Broken, Solid }

    /// <summary>A button drawn inside an editor (drop-down arrow, ellipsis); kept as a description of the editor.</summary>
    public class EditorButton
    {
        public EditorButton() { }
        public EditorButton(ButtonPredefines kind) { Kind = kind; }
        public ButtonPredefines Kind { get; set; }
        public string Caption { get; set; }
        public bool Visible { get; set; } = true;
    }

    public class EditorButtonCollection : List<EditorButton> { }

    public class ComboBoxItemCollection : List<object> { }
}

namespace DevExpress.XtraEditors.Mask
{
    public enum MaskType { None, Simple, Numeric, DateTime, RegEx, Regular }

    /// <summary>Input mask of an editor: kept as set (the TextBox takes any input).</summary>
    public class MaskProperties
    {
        public MaskType MaskType { get; set; }
        public string EditMask { get; set; }
        public bool BeepOnError { get; set; }
        public bool UseMaskAsDisplayFormat { get; set; }
        public bool SaveLiteral { get; set; } = true;
        public bool ShowPlaceHolders { get; set; } = true;
        public bool IgnoreMaskBlank { get; set; } = true;
        public char PlaceHolder { get; set; } = '_';
    }
}

namespace DevExpress.XtraEditors.Repository
{
    /// <summary>The settings of an editor (the Properties of a control, or a grid column's in-place editor).</summary>
    public class RepositoryItem : Component, ISupportInitialize
    {
        internal Control OwnerEdit;
        public string Name { get; set; }
        public bool AutoHeight { get; set; } = true;
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public AppearanceObject AppearanceDisabled { get; } = new AppearanceObject();
        public AppearanceObject AppearanceFocused { get; } = new AppearanceObject();
        public BorderStyles BorderStyle { get; set; }
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        private bool readOnly;
        public bool ReadOnly
        {
            get => readOnly;
            // A read-only editor that is not a text box is disabled here, unlike DevExpress, which
            // keeps read-only editors enabled.
            set { readOnly = value; if (OwnerEdit is TextBoxBase t) t.ReadOnly = value; else if (OwnerEdit != null) OwnerEdit.Enabled = !value; }
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class RepositoryItemButtonEdit : RepositoryItem
    {
        public EditorButtonCollection Buttons { get; } = new EditorButtonCollection();
        public TextEditStyles TextEditStyle { get; set; }
    }

    public class RepositoryItemTextEdit : RepositoryItemButtonEdit
    {
        public int MaxLength
        {
            get => (OwnerEdit as TextBox)?.MaxLength ?? maxLength;
            // A limit of zero or less becomes 32767 here and reads back as 32767, while in
            // DevExpress zero means no limit.
            set { maxLength = value; if (OwnerEdit is TextBox t) t.MaxLength = value <= 0 ? 32767 : value; }
        }
        private int maxLength;
        public char PasswordChar
        {
            get => (OwnerEdit as TextBox)?.PasswordChar ?? '\0';
            set { if (OwnerEdit is TextBox t) t.PasswordChar = value; }
        }
        public Mask.MaskProperties Mask { get; } = new Mask.MaskProperties();
    }

    public class RepositoryItemMemoEdit : RepositoryItemTextEdit { }

    public class RepositoryItemComboBox : RepositoryItemButtonEdit
    {
        public ComboBoxItemCollection Items { get; } = new ComboBoxItemCollection();
        public int DropDownRows { get; set; } = 7;
    }

    /// <summary>Choice among the rows of a data source: shows DisplayMember, stores ValueMember.</summary>
    public class RepositoryItemLookUpEdit : RepositoryItemButtonEdit
    {
        public object DataSource { get; set; }
        public string DisplayMember { get; set; }
        public string ValueMember { get; set; }
    }

    public class RepositoryItemCheckEdit : RepositoryItem
    {
        public string Caption
        {
            get => OwnerEdit?.Text ?? caption;
            set { caption = value; if (OwnerEdit != null) OwnerEdit.Text = value; }
        }
        private string caption;
        public CheckStyles CheckStyle { get; set; }
        public Image PictureChecked { get; set; }
        public Image PictureUnchecked { get; set; }
        public Image PictureGrayed { get; set; }
        public object ValueChecked { get; set; } = true;
        public object ValueUnchecked { get; set; } = false;
        public object ValueGrayed { get; set; }
    }

    public class RepositoryItemPictureEdit : RepositoryItem
    {
        public PictureSizeMode SizeMode
        {
            get => sizeMode;
            set
            {
                sizeMode = value;
                // Squeeze, Zoom and the one-way stretches are all drawn as Zoom here, unlike
                // DevExpress.
                if (OwnerEdit is PictureBox p)
                    p.SizeMode = value == PictureSizeMode.Stretch ? PictureBoxSizeMode.StretchImage
                        : value == PictureSizeMode.Clip ? PictureBoxSizeMode.Normal : PictureBoxSizeMode.Zoom;
            }
        }
        private PictureSizeMode sizeMode;
        public bool ShowMenu { get; set; } = true;
    }

    public class RepositoryItemProgressBar : RepositoryItem
    {
        public int Minimum { get => (OwnerEdit as ProgressBar)?.Minimum ?? 0; set { if (OwnerEdit is ProgressBar p) p.Minimum = value; } }
        public int Maximum { get => (OwnerEdit as ProgressBar)?.Maximum ?? 100; set { if (OwnerEdit is ProgressBar p) p.Maximum = value; } }
        public ProgressViewStyle ProgressViewStyle { get; set; }
    }

    public class RepositoryItemCollection : List<RepositoryItem> { }
}

namespace DevExpress.XtraEditors
{
    /// <summary>Text editor: a TextBox whose EditValue is its text.</summary>
    public class TextEdit : TextBox
    {
        private readonly RepositoryItemTextEdit properties;
        public TextEdit() : this(new RepositoryItemTextEdit()) { }
        protected TextEdit(RepositoryItemTextEdit p) { properties = p; p.OwnerEdit = this; }
        public RepositoryItemTextEdit Properties => properties;
        public event EventHandler EditValueChanged;
        /// <summary>
        /// The value always reads back as the text here, so a number returns as a string and null
        /// or DBNull as an empty string, while DevExpress keeps the object that was set.
        /// </summary>
        public virtual object EditValue { get => Text; set => Text = value == null || value is DBNull ? "" : Convert.ToString(value); }
        protected override void OnTextChanged(EventArgs e) { base.OnTextChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); }
        public ToolTip ToolTipController { get; set; }
    }

    public class ButtonEdit : TextEdit { }

    public class MemoEdit : TextEdit
    {
        public MemoEdit() : base(new RepositoryItemMemoEdit()) { Multiline = true; ScrollBars = ScrollBars.Vertical; WordWrap = true; }
        public new RepositoryItemMemoEdit Properties => (RepositoryItemMemoEdit)base.Properties;
    }

    /// <summary>Check editor: a CheckBox whose EditValue is ValueChecked or ValueUnchecked.</summary>
    public class CheckEdit : CheckBox
    {
        public CheckEdit() { Properties = new RepositoryItemCheckEdit(); Properties.OwnerEdit = this; }
        public RepositoryItemCheckEdit Properties { get; }
        public event EventHandler EditValueChanged;
        public object EditValue
        {
            get => Checked ? Properties.ValueChecked : Properties.ValueUnchecked;
            // There is no grayed state here: ValueGrayed is never returned or matched, and any
            // value other than ValueChecked unchecks the box, unlike DevExpress.
            set => Checked = value != null && !(value is DBNull) && (Equals(value, Properties.ValueChecked) || Convert.ToString(value) == Convert.ToString(Properties.ValueChecked));
        }
        protected override void OnCheckedChanged(EventArgs e) { base.OnCheckedChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); }
    }

    /// <summary>Combo editor: a ComboBox; a DisableTextEditor style makes it a drop-down list.</summary>
    public class ComboBoxEdit : ComboBox
    {
        public ComboBoxEdit() { Properties = new RepositoryItemComboBox(); Properties.OwnerEdit = this; }
        public RepositoryItemComboBox Properties { get; }
        public event EventHandler EditValueChanged;
        public object EditValue { get => SelectedValue ?? Text; set { if (DataSource != null) SelectedValue = value; else Text = Convert.ToString(value); } }
        protected override void OnSelectedIndexChanged(EventArgs e) { base.OnSelectedIndexChanged(e); EditValueChanged?.Invoke(this, EventArgs.Empty); }
        protected override void OnCreateControl()
        {
            if (Properties.TextEditStyle != TextEditStyles.Standard) DropDownStyle = ComboBoxStyle.DropDownList;
            // Properties.Items are copied once, at creation, and only into an empty unbound list,
            // so items added later never show, while DevExpress lists Properties.Items directly.
            if (Items.Count == 0 && DataSource == null) foreach (var i in Properties.Items) Items.Add(i);
            base.OnCreateControl();
        }
    }

    /// <summary>Picture editor: a PictureBox whose EditValue is the image (or its bytes).</summary>
    public class PictureEdit : PictureBox
    {
        public PictureEdit() { Properties = new RepositoryItemPictureEdit(); Properties.OwnerEdit = this; SizeMode = PictureBoxSizeMode.Zoom; }
        public RepositoryItemPictureEdit Properties { get; }
        public object EditValue
        {
            get => Image;
            set
            {
                // The copy into a new Bitmap lets the stream close, since Image.FromStream needs
                // its stream open for the image's lifetime; the value then reads back as the
                // image, not the bytes.
                if (value is byte[] b) using (var ms = new System.IO.MemoryStream(b)) Image = new Bitmap(Image.FromStream(ms));
                else Image = value as Image;
            }
        }
        public string ToolTip { get; set; }
    }

    /// <summary>Progress bar whose EditValue is its position.</summary>
    public class ProgressBarControl : ProgressBar
    {
        public ProgressBarControl() { Properties = new RepositoryItemProgressBar(); Properties.OwnerEdit = this; }
        public RepositoryItemProgressBar Properties { get; }
        public object EditValue { get => Value; set => Value = Math.Max(Minimum, Math.Min(Maximum, Convert.ToInt32(value))); }
    }

    public class SimpleButton : Button
    {
        public SimpleButton() { Appearance.Changed = () => { if (Appearance.Options.UseFont && Appearance.Font != null) Font = Appearance.Font; }; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public string ToolTip { get; set; }
    }

    public class LabelControl : Label
    {
        /// <summary>
        /// This appearance is never applied to the label here, unlike DevExpress.
        /// </summary>
        public AppearanceObject Appearance { get; } = new AppearanceObject();
    }

    /// <summary>Panel with DevExpress borders and appearance.</summary>
    public class PanelControl : Panel, ISupportInitialize
    {
        public PanelControl()
        {
            Appearance.Changed = () => { if (Appearance.Options.UseBackColor) BackColor = Appearance.BackColor; };
        }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public UserLookAndFeel LookAndFeel { get; } = new UserLookAndFeel();
        private BorderStyles borderStyle;
        public new BorderStyles BorderStyle
        {
            get => borderStyle;
            set { borderStyle = value; base.BorderStyle = value == BorderStyles.NoBorder ? System.Windows.Forms.BorderStyle.None : System.Windows.Forms.BorderStyle.FixedSingle; }
        }
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class GroupControl : GroupBox, ISupportInitialize
    {
        private string caption;
        /// <summary>False hides the caption (the box keeps its border).</summary>
        public bool ShowCaption
        {
            get => caption == null;
            set { if (value && caption != null) { base.Text = caption; caption = null; } else if (!value && caption == null) { caption = base.Text; base.Text = ""; } }
        }
        public GroupControl() { Appearance.Changed = () => { if (Appearance.Options.UseBackColor) BackColor = Appearance.BackColor; }; }
        public AppearanceObject Appearance { get; } = new AppearanceObject();
        public void BeginInit() { }
        public void EndInit() { }
    }

    public class XtraForm : Form { }

    public static class XtraMessageBox
    {
        public static DialogResult Show(string text) => MessageBox.Show(text);
        public static DialogResult Show(string text, string caption, MessageBoxButtons buttons, MessageBoxIcon icon) => MessageBox.Show(text, caption, buttons, icon);
    }
}
