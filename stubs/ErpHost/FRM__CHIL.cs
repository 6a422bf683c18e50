// Stand-in for the host ERP's child form FRM__CHIL: the Form every plug-in form derives from, with the session, entity events and helpers.
using System;
using System.ComponentModel;
using System.Data;
using System.Diagnostics;
using System.Linq;
using System.Windows.Forms;
using DevExpress.Utils;

namespace SytaVan
{
    public class FRM__CHIL : Form
    {
        private bool shown;

        public FRM__CHIL()
        {
            StartPosition = FormStartPosition.CenterScreen;
        }

        public CLE__APP oApp;
        public CLE__MENU oMenu;
        public INT__SCRIPT oScript;
        public string DittaCorrente = "";
        public string GctlTipoDoc = "";
        /// <summary>The program (BNxxxxxx) the menu opened the form as.</summary>
        public string strNomeFile = "";
        public bool bRemoting;
        public string strRemoteServer = "";
        public string strRemotePort = "";
        /// <summary>The control the last lookup was asked for (when the grid, not the control, has the focus).</summary>
        public Control NTSLastControlFocussed;
        public ToolTipController frmPopup = new ToolTipController();
        public ToolTipController frmAuto = new ToolTipController();
        public DataTable dttSmartArt = new DataTable("SmartArt");

        public string HelpContext { get; set; } = "";
        public DevExpress.LookAndFeel.UserLookAndFeel LookAndFeel { get; } = new DevExpress.LookAndFeel.UserLookAndFeel();
        /// <summary>The script engine of the form (oScript).</summary>
        public INT__SCRIPT NTSScript => oScript;

        /// <summary>The host's standard lookups.</summary>
        public NTSZOOM NTSZOOM { get; } = new NTSZOOM();

        /// <summary>Raised once, when the form is first shown.</summary>
        public event EventHandler ActivatedFirst;

        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
            if (shown) return;
            shown = true;
            ActivatedFirst?.Invoke(this, EventArgs.Empty);
        }

        /// <summary>The ERP's per-user rules on the form's controls: the stand-in host has none.</summary>
        public virtual void GctlSetRoules() { }

        /// <summary>The ERP's per-user default values of the form's controls: the stand-in host has none.</summary>
        public virtual void GctlApplicaDefaultValue(bool bForce) { }

        /// <summary>Runs the customer script of the form's event: the stand-in host has no scripts.</summary>
        public virtual object NTSScriptExec(string strEvento, object oForm, object oPar = null) => null;

        /// <summary>Suspends (bFine False) or resumes the layout of the container while its controls are set up.</summary>
        public virtual void InitControlsBeginEndInit(Control ctrl, bool bFine)
        {
            if (bFine) ctrl.ResumeLayout(); else ctrl.SuspendLayout();
        }

        /// <summary>The events of the form's entity: errors and information shown, questions asked (RetValue YES or NO).</summary>
        public virtual void GestisciEventiEntity(object sender, ref NTSEventArgs e)
        {
            switch (e.TipoEvento)
            {
                case "":
                    if (!string.IsNullOrEmpty(e.Message)) oApp.MsgBoxErr(e.Message);
                    break;
                case "MSG_INFO":
                    oApp.MsgBoxInfo(e.Message);
                    break;
                case "MSG_YESNO":
                    e.RetValue = oApp.MsgBoxInfoYesNo_DefYes(e.Message) == DialogResult.Yes ? "YES" : "NO";
                    break;
                case "MSG_NOYES":
                    e.RetValue = oApp.MsgBoxInfoYesNo_DefNo(e.Message) == DialogResult.Yes ? "YES" : "NO";
                    break;
            }
        }

        /// <summary>Whether an entity event is meant for this form: the stand-in host sends each form only its own entity's events.</summary>
        public virtual bool IsMyThrowRemoteEvent() => true;

        /// <summary>Trims the text of the text editors under ctrl.</summary>
        public virtual void aTrimCtlStr(Control ctrl)
        {
            foreach (Control c in ctrl.Controls)
            {
                if (c is NTSTextBox t && t.Text != t.Text.Trim()) t.Text = t.Text.Trim();
                if (c.HasChildren) aTrimCtlStr(c);
            }
        }

        /// <summary>Writes the values of the bound controls under ctrl into their data sources.</summary>
        public virtual void InitBindingSourceSave(Control ctrl)
        {
            foreach (Control c in ctrl.Controls)
            {
                foreach (Binding b in c.DataBindings) b.WriteValue();
                if (c.HasChildren) InitBindingSourceSave(c);
            }
        }

        /// <summary>A form of the program by its class name, set on this form's session.</summary>
        public virtual FRM__CHIL NTSNewFormModal(string strNomeForm)
        {
            var t = CLN__STD.FindType(strNomeForm, oApp?.ServerDir, oApp?.NetDir);
            if (t == null) throw new NTSException("Form " + strNomeForm + " non trovata");
            var f = (FRM__CHIL)Activator.CreateInstance(t);
            f.oApp = oApp;
            f.oMenu = oMenu;
            f.oScript = oScript;
            f.DittaCorrente = DittaCorrente;
            return f;
        }

        /// <summary>Enter moves on like Tab in the ERP's forms only when the form asks for it: nothing to stop here.</summary>
        public virtual void NTSKeyDownEnterNotEmulateTabNow() { }

        /// <summary>The tab order follows the designer's TabIndex values.</summary>
        public virtual void NTSCorreggiTabIndex(Control ctrl) { }

        /// <summary>The control a lookup is for: the one last asked for, or the focused one.</summary>
        public virtual Control NTSFindControlForZoom() => NTSLastControlFocussed ?? ActiveControl;

        /// <summary>Opens the standard lookup of the focused control (see NTSZOOM).</summary>
        public virtual void NTSCallStandardZoom()
        {
            var c = NTSFindControlForZoom() as NTSTextBox;
            if (c == null || string.IsNullOrEmpty(c.NTSZoomName)) return;
            NTSZOOM.strIn = c.Text;
            var par = new CLE__PATB();
            if (NTSZOOM.ZoomStrIn(c.NTSZoomName, DittaCorrente, par) && NTSZOOM.strIn != c.Text) c.NTSTextDB = NTSZOOM.strIn;
        }

        /// <summary>Binds every NTS control with an NTSDbField ("table.column") under ctrl to that column of the binding source.</summary>
        public virtual void NTSFormAddDataBinding(BindingSource dc, Control ctrl)
        {
            foreach (Control c in ctrl.Controls)
            {
                if (c is INTSDbField f && !string.IsNullOrEmpty(f.NTSDbField))
                {
                    var column = f.NTSDbField.Substring(f.NTSDbField.LastIndexOf('.') + 1);
                    c.DataBindings.Clear();
                    c.DataBindings.Add(f.NTSBindingProperty, dc, column, true, DataSourceUpdateMode.OnValidation);
                }
                if (c.HasChildren) NTSFormAddDataBinding(dc, c);
            }
        }

        public virtual void NTSFormClearDataBinding(Control ctrl)
        {
            foreach (Control c in ctrl.Controls)
            {
                if (c is INTSDbField) c.DataBindings.Clear();
                if (c.HasChildren) NTSFormClearDataBinding(c);
            }
        }

        /// <summary>Gives a control, grid column or bar item its normal state, enabled, whatever bSetMenu (the ERP's per-user rules could only narrow this: the stand-in host has none).</summary>
        public virtual void GctlSetVisEnab(object ctrl, bool bSetMenu)
        {
            if (ctrl is Control c) c.Enabled = true;
            else if (ctrl is NTSGridColumn g) g.Enabled = true;
            else if (ctrl is DevExpress.XtraBars.BarItem b) b.Enabled = true;
        }

        /// <summary>Validates the control that has the focus, so its value reaches the data (Mono's Validate does not: its bindings, or a grid's row, are written).</summary>
        public virtual bool ValidaLastControl()
        {
            for (var c = ActiveControl; c != null; c = (c as ContainerControl)?.ActiveControl)
            {
                foreach (Binding b in c.DataBindings) b.WriteValue();
                ((c as DevExpress.XtraGrid.GridControl)?.MainView as DevExpress.XtraGrid.Views.Base.ColumnView)?.UpdateCurrentRow();
            }
            return Validate();
        }

        /// <summary>Checks the ERP's rules on the values of the form's controls: the stand-in host has none.</summary>
        public virtual bool GctlControllaOutNotEqual() => true;

        /// <summary>Text typed for a quick lookup: the host's standard lookups are not there (see NTSZOOM).</summary>
        public virtual void SetFastZoom(string strTesto, object oParam) { }

        /// <summary>A Crystal Reports selection formula with the form's values: no report engine, the formula as it is.</summary>
        public virtual string CrpeResolveFormula(object oForm, string strFormula, string strTitolo) => strFormula;

        /// <summary>Shows a file with the program the system opens it with.</summary>
        public virtual void IS_ShowFileOnSbc(string strFileName) => IS_ShowFileOnSbc(strFileName, false, false, false, false);
        public virtual void IS_ShowFileOnSbc(string strFileName, bool bOnlyDownload) => IS_ShowFileOnSbc(strFileName, false, bOnlyDownload, false, false);
        public virtual void IS_ShowFileOnSbc(string strFileName, bool bIsRpt, bool bOnlyDownload) => IS_ShowFileOnSbc(strFileName, bIsRpt, bOnlyDownload, false, false);
        public virtual void IS_ShowFileOnSbc(string strFileName, bool bIsRpt, bool bOnlyDownload, bool bMsgNoFileName, bool bNoMsg)
        {
            if (string.IsNullOrEmpty(strFileName) || !System.IO.File.Exists(strFileName))
            {
                if (!bNoMsg) oApp.MsgBoxErr("File non trovato: " + strFileName);
                return;
            }
            if (bOnlyDownload) return;
            Process.Start(new ProcessStartInfo(strFileName) { UseShellExecute = true });
        }
    }
}
