// Stand-in for the host ERP's NTS* editors and containers: the DevExpress (stand-in) or WinForms control of their kind, plus the NTS settings.
using System;
using System.ComponentModel;
using System.Drawing;
using System.Globalization;
using System.IO;
using System.Windows.Forms;
using DevExpress.XtraEditors;
using DevExpress.XtraEditors.Controls;
using DevExpress.XtraTab;

namespace SytaVan
{
    /// <summary>A control bound by NTSFormAddDataBinding to the column its NTSDbField ("table.column") names.</summary>
    public interface INTSDbField
    {
        string NTSDbField { get; set; }
        string NTSBindingProperty { get; }
    }

    public class NTSLabel : Label, INTSDbField
    {
        public enum NTSBorderStyle { Default, None, Senza_bordo, Standard, FixedSingle, Fixed3D }
        private NTSBorderStyle bordeStyle;
        public string NTSDbField { get; set; } = "";
        string INTSDbField.NTSBindingProperty => "Text";
        public string Tooltip { get; set; } = "";
        public NTSBorderStyle NTSBordeStyle
        {
            get => bordeStyle;
            set { bordeStyle = value; BorderStyle = value == NTSBorderStyle.None || value == NTSBorderStyle.Senza_bordo || value == NTSBorderStyle.Default ? BorderStyle.None : value == NTSBorderStyle.Fixed3D ? BorderStyle.Fixed3D : BorderStyle.FixedSingle; }
        }
    }

    public class NTSButton : SimpleButton
    {
        private string imagePath = "";
        public string ImageText { get; set; } = "";
        public ContextMenuStrip NTSContextMenu { get; set; }
        /// <summary>File of the button's image.</summary>
        public string ImagePath
        {
            get => imagePath;
            set { imagePath = value; Image = File.Exists(value ?? "") ? Image.FromFile(value) : null; }
        }
    }

    public class NTSPanel : PanelControl
    {
        public bool NTSActiveTrasparency { get; set; }
        public bool NTSAutoScroll { get => AutoScroll; set => AutoScroll = value; }
        public bool FreeLayout { get; set; }
        public object Manager { get; set; }
    }

    public class NTSGroupBox : GroupControl
    {
        public bool Tile { get; set; }
        public int TileIndex { get; set; } = -1;
    }

    public class NTSFlowLayoutPanel : FlowLayoutPanel { }

    public class NTSSplitter : Splitter { }

    public class NTSProgressBar : ProgressBarControl { }

    public class NTSTabControl : XtraTabControl { }

    public class NTSTabPage : XtraTabPage
    {
        public bool Enable { get => Enabled; set => Enabled = value; }
    }

    public class NTSPictureBox : PictureEdit
    {
        public bool NTSEdit { get; set; }
    }

    /// <summary>Base of the NTS text editors: the bound field, the value before editing and the lookup of the field.</summary>
    public class NTSTextBox : TextEdit, INTSDbField
    {
        public string NTSDbField { get; set; } = "";
        string INTSDbField.NTSBindingProperty => "Text";
        public string NTSOldValue { get; set; } = "";
        public bool NTSForzaVisZoom { get; set; }
        /// <summary>The caption the field is named by in messages.</summary>
        public string NTSCaption { get; set; } = "";
        /// <summary>Name of the lookup of the field (NTSSetParamZoom), opened by the form's NTSCallStandardZoom.</summary>
        public string NTSZoomName { get; set; } = "";
        public string ToolTip { get; set; } = "";
        public int nMaxLen { get => Properties.MaxLength; set => Properties.MaxLength = value; }

        /// <summary>The text, set as the data source's value (and the value editing starts from).</summary>
        public string NTSTextDB
        {
            get => Text;
            set { Text = value; NTSOldValue = value; foreach (Binding b in DataBindings) b.WriteValue(); }
        }

        public void NTSSetParamZoom(string strNomeZoom) { NTSZoomName = strNomeZoom; }

        /// <summary>Marks the field as required (shown in bold).</summary>
        public void NTSSetRichiesto() { Font = new Font(Font, FontStyle.Bold); }

        /// <summary>Raised when the field is left with a value other than the one it had when entered.</summary>
        public event EventHandler ValidatedAndChanged;

        protected override void OnEnter(EventArgs e) { NTSOldValue = Text; base.OnEnter(e); }

        protected override void OnValidated(EventArgs e)
        {
            base.OnValidated(e);
            if (Text != NTSOldValue) { NTSOldValue = Text; ValidatedAndChanged?.Invoke(this, EventArgs.Empty); }
        }
    }

    public class NTSTextBoxStr : NTSTextBox
    {
        public void NTSSetParam(CLE__MENU oMenu, string strCaption, int nMaxLen, bool bMultiLine = false)
        {
            NTSCaption = strCaption;
            Properties.MaxLength = nMaxLen;
            if (bMultiLine) { Multiline = true; ScrollBars = ScrollBars.Vertical; }
        }
    }

    /// <summary>A number editor: takes digits (and the sign and decimal separator when allowed) within the range set by NTSSetParam.</summary>
    public class NTSTextBoxNum : NTSTextBox
    {
        private decimal min = decimal.MinValue, max = decimal.MaxValue;
        public NTSTextBoxNum() { TextAlign = HorizontalAlignment.Right; Text = "0"; }
        public string NTSFormat { get; set; } = "0";
        /// <summary>Number of the ERP table the field's lookup shows.</summary>
        public int NTSTabella { get; set; }

        public void NTSSetParam(CLE__MENU oMenu, string strCaption, string strFormat, int nDigits = 9, decimal dMin = decimal.MinValue, decimal dMax = decimal.MaxValue)
        {
            NTSCaption = strCaption;
            NTSFormat = strFormat;
            Properties.MaxLength = nDigits + (strFormat.Contains(".") ? strFormat.Length : 0) + (dMin < 0 ? 1 : 0);
            min = dMin;
            max = dMax;
        }

        public void NTSSetParamTabe(CLE__MENU oMenu, string strCaption, int nTabella)
        {
            NTSCaption = strCaption;
            NTSTabella = nTabella;
            Properties.MaxLength = 9;
        }

        public override object EditValue
        {
            get => CLN__STD.NTSCDec(Text);
            set => Text = CLN__STD.NTSCDec(value).ToString(NTSFormat, CultureInfo.CurrentCulture);
        }

        protected override void OnKeyPress(KeyPressEventArgs e)
        {
            var sep = CultureInfo.CurrentCulture.NumberFormat.NumberDecimalSeparator;
            if (!char.IsControl(e.KeyChar) && !char.IsDigit(e.KeyChar) && !(e.KeyChar == '-' && min < 0) && !(sep.Contains(e.KeyChar.ToString()) && NTSFormat.Contains(".")))
                e.Handled = true;
            base.OnKeyPress(e);
        }

        protected override void OnValidating(CancelEventArgs e)
        {
            var v = CLN__STD.NTSCDec(Text);
            if (v < min || v > max)
            {
                MessageBox.Show("Il campo '" + NTSCaption + "' deve essere compreso tra " + min + " e " + max);
                e.Cancel = true;
            }
            else Text = v.ToString(NTSFormat, CultureInfo.CurrentCulture);
            base.OnValidating(e);
        }
    }

    /// <summary>A date editor: dd/MM/yyyy, checked when left.</summary>
    public class NTSTextBoxData : NTSTextBox
    {
        private bool bAmmettiVuota = true;
        public NTSTextBoxData() { Properties.MaxLength = 10; }

        /// <summary>The date of the field (01/01/1900 when empty).</summary>
        public DateTime TextData => CLN__STD.NTSCDate(Text);

        public void NTSSetParam(CLE__MENU oMenu, string strCaption, bool bAmmettiVuota = true)
        {
            NTSCaption = strCaption;
            this.bAmmettiVuota = bAmmettiVuota;
        }

        protected override void OnValidating(CancelEventArgs e)
        {
            var s = Text.Trim();
            if (s == "" && bAmmettiVuota) { base.OnValidating(e); return; }
            if (DateTime.TryParse(s, CultureInfo.GetCultureInfo("it-IT"), DateTimeStyles.None, out var d) || DateTime.TryParse(s, out d))
                Text = d.ToString("dd/MM/yyyy", CultureInfo.InvariantCulture);
            else
            {
                MessageBox.Show("Il campo '" + NTSCaption + "' deve contenere una data");
                e.Cancel = true;
            }
            base.OnValidating(e);
        }
    }

    public class NTSMemoBox : MemoEdit, INTSDbField
    {
        public string NTSDbField { get; set; } = "";
        string INTSDbField.NTSBindingProperty => "Text";
        public void NTSSetParam(CLE__MENU oMenu, string strCaption, int nMaxLen) { Properties.MaxLength = nMaxLen; }
    }

    /// <summary>A check box whose value is NTSCheckValue / NTSUnCheckValue ("S"/"N" as the ERP stores flags).</summary>
    public class NTSCheckBox : CheckEdit, INTSDbField
    {
        public enum NTSBorderStyle { Default, None, Senza_bordo, Standard }
        public NTSBorderStyle NTSBordeStyle { get; set; }
        public string ToolTip { get; set; } = "";
        /// <summary>The bound part of the check box (itself).</summary>
        public NTSCheckBox NTSText => this;
        public string NTSDbField { get; set; } = "";
        string INTSDbField.NTSBindingProperty => "EditValue";
        public string NTSPictureChecked { get; set; } = "";
        public string NTSPictureUnchecked { get; set; } = "";
        public string NTSCheckValue { get => Convert.ToString(Properties.ValueChecked); set => Properties.ValueChecked = value; }
        public string NTSUnCheckValue { get => Convert.ToString(Properties.ValueUnchecked); set => Properties.ValueUnchecked = value; }

        public void NTSSetParam(CLE__MENU oMenu, string strCaption, string strCheckValue, string strUnCheckValue)
        {
            NTSCheckValue = strCheckValue;
            NTSUnCheckValue = strUnCheckValue;
        }
    }

    /// <summary>An option of a group: checking it clears the other NTSRadioButtons of its container.</summary>
    public class NTSRadioButton : CheckEdit
    {
        public string NTSPictureChecked { get; set; } = "";
        public string NTSPictureUnchecked { get; set; } = "";
        public NTSRadioButton() { Properties.CheckStyle = CheckStyles.Radio; }

        public void NTSSetParam(CLE__MENU oMenu, string strCaption, string strCheckValue) { Properties.ValueChecked = strCheckValue; }

        protected override void OnCheckedChanged(EventArgs e)
        {
            if (Checked && Parent != null)
                foreach (Control c in Parent.Controls) if (c is NTSRadioButton r && r != this) r.Checked = false;
            base.OnCheckedChanged(e);
        }
    }

    public class NTSComboBox : ComboBoxEdit, INTSDbField
    {
        public NTSComboBox() { DropDownStyle = ComboBoxStyle.DropDownList; }
        public string NTSDbField { get; set; } = "";

        /// <summary>Bound to a list, the ERP's combo tells its selection once it has its value member (handlers read SelectedValue as the value), not before.</summary>
        protected override void OnSelectedIndexChanged(EventArgs e) { if (DataSource == null || !string.IsNullOrEmpty(ValueMember)) base.OnSelectedIndexChanged(e); }

        protected override void OnValueMemberChanged(EventArgs e)
        {
            base.OnValueMemberChanged(e);
            if (DataSource != null && !string.IsNullOrEmpty(ValueMember) && SelectedIndex >= 0) base.OnSelectedIndexChanged(e);
        }
        string INTSDbField.NTSBindingProperty => "SelectedValue";
        public void NTSSetParam(string strCaption) { }
    }

    public class NTSOpenFileDialog : IDisposable
    {
        private readonly OpenFileDialog dlg = new OpenFileDialog();
        public CLE__MENU oMenu { get; set; }
        public string FileName { get => dlg.FileName; set => dlg.FileName = value; }
        public string[] FileNames => dlg.FileNames;
        public string Filter { get => dlg.Filter; set => dlg.Filter = value; }
        public bool Multiselect { get => dlg.Multiselect; set => dlg.Multiselect = value; }
        public string Title { get => dlg.Title; set => dlg.Title = value; }
        public DialogResult ShowDialog() => dlg.ShowDialog();
        public void Dispose() => dlg.Dispose();
    }
}
