/*
 * A three-page wizard for setting up integration between connection records and the host
 * application. On the first page grdDatabase shows bindListConnessioni, and every editor is bound
 * to busCorrente. busCorrente is either the list entry of the current grid row (edit mode) or a
 * fresh object outside the list (insert mode), and the locked state of ddlTipoConnesssione tells
 * the two apart. The second page runs the compatibility check through ClsBusIntegra and toggles
 * the integration state. Entering the third page runs the update synchronously, collecting
 * progress events into lstEventiIntegrazioni. Cancel, Finish and closing the window all end in
 * Chiusura, which hands ExitCode and ErroreDescript to Program.ExitApplication.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls;
using Telerik.WinControls.UI.Docking;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using GestoreMessaggi;
using TelerikWinFormGriglie;
using Utility;
using GestoreFiles;
using System.Windows.Forms.VisualStyles;
using UtilityInterfaccia;
using System.IO;

namespace LorneLin
{
    public partial class frmImpostazioniConnessioni : TelerikBase
    {
        /// <summary>
        /// Stays 0 until the update page has run, then becomes 1 on success or -1 on failure;
        /// Chiusura passes it to Program.ExitApplication.
        /// </summary>
        private int ExitCode;
        /// <summary>
        /// Text passed with ExitCode on exit; Chiusura replaces it with "Operazione annullata" only
        /// when it is still empty and ExitCode is 0.
        /// </summary>
        private string ErroreDescript = "";
        /// <summary>
        /// This id and id_Inizio_log are filled by reference by AggiornaIntegrazionBF and later
        /// bound the log range read by btnViewLog_Click; both stay 0 until an update has run.
        /// </summary>
        private int id_Fine_log;
        private int id_Inizio_log;
        /// <summary>
        /// Filled by reference by VerificaCompatibilita and used directly as the data source of
        /// grdCompatibilita.
        /// </summary>
        private List<ClsIntegrazioneBF_BUS> collIntegrazioni;
        /// <summary>
        /// Progress entries of the current update run, shown in grdElencoIntegrazioni; reset to
        /// null when the last page is entered and created by whichever code adds the first entry.
        /// </summary>
        List<EventArgsElaborazione> lstEventiIntegrazioni;
        /// <summary>
        /// Passed unchanged to AggiornaIntegrazionBF when the last page is entered, so callers must
        /// set it before the wizard reaches that page.
        /// </summary>
        public bool AggiornaSoloScript { get; set; } = false;

        /// <summary>
        /// Data source of grdDatabase; Salva appends or replaces entries here and btnCancella_Click
        /// removes them, so the grid follows without a reload.
        /// </summary>
        private BindingList<ClsBusConnessioni> bindListConnessioni;
        /// <summary>
        /// The record all editors are bound to; since bindings use OnPropertyChanged, typing writes
        /// straight into this object.
        /// </summary>
        private ClsBusConnessioni busCorrente = new ClsBusConnessioni();
        #region wzdPageImpostazioniconnessione
        public frmImpostazioniConnessioni()
        {
            this.InitializeComponent();
            this.wzdIntegrazioneBus.BackButton.Text = "Precedente";
            this.wzdIntegrazioneBus.NextButton.Text = "Successivo";
            this.wzdIntegrazioneBus.FinishButton.Text = "Fine";
            this.wzdIntegrazioneBus.CancelButton.Text = "Annulla";
            this.wzdIntegrazioneBus.HelpButton.Visibility = ElementVisibility.Hidden;
            // Attached here so Salva can detach and reattach it around adding a row, keeping the
            // add from triggering another save and reload.
            this.grdDatabase.CurrentRowChanged += grdDatabase_CurrentRowChanged;
        }
        private void frmImpostazioniConnessioni_Load(object sender, EventArgs e)
        {
            // Each item pairs display text with a value; the code elsewhere compares
            // SelectedValue.ToString() against these values, e.g. "SQLSERVER_INTSEC" and "ARCP
            // ROC".
            this.ddltipoAutenticazione.Items.Add(new RadListDataItem("MSSQL Server", "SQLSERVER"));
            this.ddltipoAutenticazione.Items.Add(new RadListDataItem("Integrata", "SQLSERVER_INTSEC"));
            this.ddlTipoConnesssione.Items.Add(new RadListDataItem("Arc Proc", "ARCP ROC"));
            this.ddlTipoConnesssione.Items.Add(new RadListDataItem("Azienda", "AZIENDA"));
            // Only the designed DescrizioneFase column is shown, whatever other properties the
            // event objects carry.
            this.grdElencoIntegrazioni.AutoGenerateColumns = false;

            // The list must be bound before CaricaAzienda, which may read bindListConnessioni; the
            // form then opens on an empty record in insert mode.
            SetBinding();
            CaricaAzienda("");
        }
        private void frmImpostazioniConnessioni_FormClosed(object sender, FormClosedEventArgs e)
        {
            // Closing the window by any means also exits the application with the current exit
            // code.
            Chiusura();
        }
        /// <summary>
        /// Loads every connection through a temporary ClsBusConnessioni that is disposed right
        /// after; the grid works on the wrapped collection from then on.
        /// </summary>
        private void SetBinding()
        {
            using (ClsBusConnessioni o = new ClsBusConnessioni())
            {
                bindListConnessioni = new BindingList<ClsBusConnessioni>(o.GetAllCollection());
            }
            this.grdDatabase.DataSource = bindListConnessioni;
        }
        /// <summary>
        /// A non-empty code means edit mode and an empty code means insert mode; the code itself is
        /// only tested for emptiness, never looked up.
        /// </summary>
        private void CaricaAzienda(string CodAzienda)
        {
            if (!string.IsNullOrEmpty(CodAzienda))
            {
                // The record is taken by the grid's current row index, which relies on grid rows
                // being in the same order as bindListConnessioni and on CurrentRow not being null.
                this.busCorrente = this.bindListConnessioni[this.grdDatabase.CurrentRow.Index];
                this.gbGestione.Text = "Modifica connessione";
                this.btnCancella.Enabled = true;
            }
            else
            {
                this.busCorrente = new ClsBusConnessioni();
                this.grdDatabase.ClearSelection();
                this.gbGestione.Text = "Inserimento connessione";
                this.btnCancella.Enabled = false;
            }

            // Setting SelectedValue can raise SelectedIndexChanged and run ImpostaTipoDatabase; it
            // is also called explicitly below so the panels match even when the index did not
            // change.
            if (this.busCorrente.IsArcProc)
            {
                this.ddlTipoConnesssione.SelectedValue = "ARCP ROC";
            }
            else
            {
                this.ddlTipoConnesssione.SelectedValue = "AZIENDA";
            }

            this.txtCodice.DataBindings.Clear();
            this.txtCodice.DataBindings.Add("Text", this.busCorrente, "AziendaBusiness", false, DataSourceUpdateMode.OnPropertyChanged, "");
            this.txtCodice.Enabled = true;
            this.ddlTipoConnesssione.Enabled = true;
            // Locking code and type in edit mode keeps the key fixed; Salva and btnCancella_Click
            // read a disabled ddlTipoConnesssione as "busCorrente is an existing record".
            if (!string.IsNullOrEmpty(CodAzienda))
            {
                this.txtCodice.Enabled = false;
                this.ddlTipoConnesssione.Enabled = false;
            }
            this.txtDescrizione.DataBindings.Clear();
            this.txtDescrizione.DataBindings.Add("Text", this.busCorrente, "Descrizione", false, DataSourceUpdateMode.OnPropertyChanged, "");
            this.txtCodice.DataBindings.Clear();
            this.txtCodice.DataBindings.Add("Text", this.busCorrente, "AziendaBusiness", false, DataSourceUpdateMode.OnPropertyChanged, "");
            this.txtServer.DataBindings.Clear();
            this.txtServer.DataBindings.Add("Text", this.busCorrente, "Server", false, DataSourceUpdateMode.OnPropertyChanged, "");
            this.txtDataBase.DataBindings.Clear();
            this.txtDataBase.DataBindings.Add("Text", this.busCorrente, "DataBase", false, DataSourceUpdateMode.OnPropertyChanged, "");
            this.ddltipoAutenticazione.DataBindings.Clear();
            // This binding uses the default update mode, so the authentication value reaches
            // busCorrente on validation rather than on every change like the text boxes.
            this.ddltipoAutenticazione.DataBindings.Add("SelectedValue", this.busCorrente, "TipoDatabase");
            this.txtUserName.DataBindings.Clear();
            this.txtUserName.DataBindings.Add("Text", this.busCorrente, "Login", false, DataSourceUpdateMode.OnPropertyChanged, "");
            this.txtPassword.DataBindings.Clear();
            this.txtPassword.DataBindings.Add("Text", this.busCorrente, "Password", false, DataSourceUpdateMode.OnPropertyChanged, "");
            this.txtPathAgg.DataBindings.Clear();
            this.txtPathAgg.DataBindings.Add("Text", this.busCorrente, "PathAgg", false, DataSourceUpdateMode.OnPropertyChanged, "");
            this.txtPathRpt.DataBindings.Clear();
            this.txtPathRpt.DataBindings.Add("Text", this.busCorrente, "PathRpt", false, DataSourceUpdateMode.OnPropertyChanged, "");
            this.txtPosizioneMenuFE.DataBindings.Clear();
            this.txtPosizioneMenuFE.DataBindings.Add("Text", this.busCorrente, "PosMenuFeBus", false, DataSourceUpdateMode.OnPropertyChanged, "");

            this.chkSBC.DataBindings.Clear();
            // A null IsSBC value shows as unchecked because the null value of the binding is
            // false.
            this.chkSBC.DataBindings.Add(new System.Windows.Forms.Binding("IsChecked", this.busCorrente, "IsSBC", false, DataSourceUpdateMode.OnPropertyChanged, false));

            // Called after rebinding so enabled and visible states reflect the record just loaded.
            ImpostaTipoAutenticazione();
            ImpostaTipoDatabase();
        }
        /// <summary>
        /// Shows the path group, the SBC box and the FE menu group only for the "ARCP ROC" type,
        /// then writes the same choice into busCorrente's IsArcProc and IsBusiness.
        /// </summary>
        private void ImpostaTipoDatabase()
        {
            try
            {
                bool bIsArcProc = false;

                // For example "AZIENDA" leaves the flag false, hides all path controls and sets
                // IsBusiness true; if SelectedValue is null the exception is swallowed and nothing
                // changes.
                if (this.ddlTipoConnesssione.SelectedValue.ToString() == "ARCP ROC") bIsArcProc = true;

                this.lblPathAgg.Visible = bIsArcProc;
                this.lblPathRpt.Visible = bIsArcProc;
                this.txtPathRpt.Visible = bIsArcProc;
                this.txtPathAgg.Visible = bIsArcProc;
                this.chkSBC.Visible = bIsArcProc;
                this.gbPath.Visible = bIsArcProc;
                this.gbMenuFE.Visible = bIsArcProc;
                this.btnFiltraRpt.Visible = bIsArcProc;
                this.btnFiltraAgg.Visible = bIsArcProc;

                busCorrente.IsArcProc = bIsArcProc;
                busCorrente.IsBusiness = !bIsArcProc;
            }
            catch { }
        }
        /// <summary>
        /// Both credential boxes are enabled first, so when SelectedValue is null and ToString
        /// throws, they stay enabled; only "SQLSERVER_INTSEC" disables them.
        /// </summary>
        private void ImpostaTipoAutenticazione()
        {
            try
            {
                this.txtPassword.Enabled = true;
                this.txtUserName.Enabled = true;
                if (this.ddltipoAutenticazione.SelectedValue.ToString() == "SQLSERVER_INTSEC")
                {
                    this.txtPassword.Enabled = false;
                    this.txtUserName.Enabled = false;
                }
            }
            catch { }
        }
        private void ddltipoAutenticazione_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            this.ImpostaTipoAutenticazione();
        }
        /// <summary>
        /// Asks busCorrente for candidate report or update paths depending on bElencoRpt; with a
        /// successful call and at least one row, the user picks from a list, otherwise
        /// ImpostaCartella is applied to the current text and its result written back.
        /// </summary>
        private void getElencoPath(RadButton btn, bool bElencoRpt)
        {
            bool bElencoTrovato = false;
            bool bEsito = false;
            DataTable dtElenco = new DataTable();
            string sErrore = "";

            if (bElencoRpt) bEsito = this.busCorrente.GetElencoPathRpt(out bElencoTrovato, ref dtElenco, ref sErrore);
            else bEsito = this.busCorrente.GetElencoPathAgg(out bElencoTrovato, ref dtElenco, ref sErrore);

            if (bEsito && bElencoTrovato && dtElenco != null && dtElenco.Rows.Count > 0)
            {

                // The first column is renamed so the picker shows a readable header for whichever
                // list was loaded.
                if (bElencoRpt) dtElenco.Columns[0].ColumnName = "Path report";
                else dtElenco.Columns[0].ColumnName = "Path aggiornamento";
                // The picker is placed at the sum of the form's and the button's Location values.
                frm_SelezionaValoreCampo frm = new frm_SelezionaValoreCampo(dtElenco, this.Location.X + btn.Location.X, this.Location.Y + btn.Location.Y);
                frm.ShowDialog(this.ParentForm);
                // An empty selection leaves the text box as it was; a chosen value goes into the
                // box and, through its binding, into busCorrente.
                if (!string.IsNullOrEmpty(frm.ValoreSelezionato))
                {
                    if (bElencoRpt) this.txtPathRpt.Text = frm.ValoreSelezionato;
                    else this.txtPathAgg.Text = frm.ValoreSelezionato;
                }
                frm.Dispose();
            }
            else
            {
                if (bElencoRpt) this.txtPathRpt.Text = ClsFunzioni.ImpostaCartella(this.txtPathRpt.Text);
                else this.txtPathAgg.Text = ClsFunzioni.ImpostaCartella(this.txtPathAgg.Text);
            }
        }
        #endregion
        #region Eventi grid griglia impostazioni connesisoen
        /// <summary>
        /// On success message 230 is shown as information; on failure the out flag picks message
        /// 232 as a warning when false or 233 as an error when true.
        /// </summary>
        private void btnTestConnessione_Click(object sender, EventArgs e)
        {
            this.Cursor = Cursors.WaitCursor;
            bool IntegraSbcBus = false;
            if (this.busCorrente.TestConnessione(out IntegraSbcBus))
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, (Utility.clsErrori.enumTipoErrore)230, Utility.ClsStrutture.enumTipoErrore.Informativo);
            }
            else
            {
                if (!IntegraSbcBus)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, (Utility.clsErrori.enumTipoErrore)232, Utility.ClsStrutture.enumTipoErrore.Attenzione);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, (Utility.clsErrori.enumTipoErrore)233, Utility.ClsStrutture.enumTipoErrore.Errore);
                }
            }
            this.Cursor = Cursors.Default;
        }
        #endregion

        /// <summary>
        /// Reloads the editors: back to the current grid row's record in edit mode if there is one,
        /// else to a new empty record.
        /// </summary>
        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            string sAziendaBusiness = "";
            if (this.grdDatabase.CurrentRow != null)
            {
                ClsBusConnessioni obj = (this.grdDatabase.CurrentRow.DataBoundItem as ClsBusConnessioni);
                sAziendaBusiness = obj.AziendaBusiness;
            }
            this.CaricaAzienda(sAziendaBusiness);
        }

        private void btnFiltraRpt_Click(object sender, EventArgs e)
        {
            this.getElencoPath(this.btnFiltraRpt, true);
        }

        /// <summary>
        /// Keeps the path controls and busCorrente's type flags in step with the chosen connection
        /// type.
        /// </summary>
        private void ddlTipoConnessione_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            this.ImpostaTipoDatabase();
        }

        private void btnFiltraAgg_Click(object sender, EventArgs e)
        {
            this.getElencoPath(this.btnFiltraAgg, false);
        }

        /// <summary>
        /// Runs only with a non-empty list and a Yes to message 1607, and deletes only when the
        /// type box is locked, i.e. the editors show an existing record.
        /// </summary>
        private void btnCancella_Click(object sender, EventArgs e)
        {
            if (this.bindListConnessioni.Count > 0)
            {
                if (clsMessaggioCustom.showOptionSiNo((Utility.clsErrori.enumTipoErrore)1607) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    if (!this.ddlTipoConnesssione.Enabled)
                    {
                        this.busCorrente.Delete();
                        // The list entry is removed by the grid's current row index, so grid and
                        // list order must match.
                        this.bindListConnessioni.RemoveAt(grdDatabase.CurrentRow.Index);

                    }
                }
            }
        }
        /// <summary>
        /// Does nothing for a blank record (IsNew); otherwise sets the type flags from the
        /// drop-down, then updates an existing record or inserts a new one.
        /// </summary>
        private void Salva()
        {
            if (!IsNew())
            {
                if (this.ddlTipoConnesssione.SelectedValue.ToString() == "ARCP ROC")
                {
                    busCorrente.IsArcProc = true;
                    busCorrente.IsBusiness = false;
                }
                else
                {
                    busCorrente.IsArcProc = false;
                    busCorrente.IsBusiness = true;
                }
                if (!this.ddlTipoConnesssione.Enabled)
                {
                    // After Update the list entry with the same code is replaced by busCorrente,
                    // matching case-insensitively, e.g. "AZ01" matches "az01"; only the first
                    // match is replaced.
                    busCorrente.Update();
                    for (int i = 0; i < this.bindListConnessioni.Count; i++)
                    {
                        if (this.bindListConnessioni[i].AziendaBusiness.ToLower() == this.busCorrente.AziendaBusiness.ToLower())
                        {
                            this.bindListConnessioni[i] = busCorrente;
                            break;
                        }
                    }
                }
                else
                {
                    busCorrente.Insert();
                    // Without detaching, adding the row could raise CurrentRowChanged, which would
                    // call Salva again and reload the editors mid-insert.
                    this.grdDatabase.CurrentRowChanged -= grdDatabase_CurrentRowChanged;
                    this.bindListConnessioni.Add(busCorrente);
                    this.grdDatabase.CurrentRowChanged += grdDatabase_CurrentRowChanged;

                    // Marks busCorrente as existing, so a later Salva on the same object updates
                    // instead of inserting it twice.
                    this.ddlTipoConnesssione.Enabled = false;
                }
            }
        }
        private void Reset()
        {
            this.CaricaAzienda("");
        }
        #region wzdApageVerificaIntegrazione
        /// <summary>
        /// Fetches the compatibility table with a null first argument; a failure only warns, and
        /// the dialog still opens if the table has rows.
        /// </summary>
        private void btnIntegrazionidisponibili_Click(object sender, EventArgs e)
        {
            this.Cursor = Cursors.WaitCursor;

            DataTable dt = new DataTable();
            string sErrore = "";
            if (!ClsBusIntegra.GetElencoCompatibilita(null, ref dt, ref sErrore))
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, sErrore, Utility.ClsStrutture.enumTipoErrore.Attenzione);
            }
            if (dt != null && dt.Rows.Count > 0)
            {
                using (frmInfoCompatibilitaDisponibili f = new frmInfoCompatibilitaDisponibili(dt))
                {
                    f.ShowDialog();
                }
            }

            this.Cursor = Cursors.Default;
        }
        private void grdCompatibilita_RowFormatting(object sender, RowFormattingEventArgs e)
        {
            // The cast expects an "AggiornamentoBloccato" cell holding a bool; blocked rows are
            // drawn red, all others green.
            if ((bool)e.RowElement.RowInfo.Cells["AggiornamentoBloccato"].Value == true)
            {
                e.RowElement.ForeColor = Color.Red;
            }
            else
            {
                e.RowElement.ForeColor = Color.Green;
            }
        }
        private void grdCompatibilita_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            if (e.Row is GridViewDataRowInfo)
            {
                // Column names are compared trimmed and lower-cased, so "Dettaglio" matches "
                // dettaglio "; the tooltip repeats the cell text so long details can be read.
                if (e.Column.Name.Trim().ToLower() == "Dettaglio".ToLower())
                {
                    e.CellElement.ToolTipText = (e.CellElement.Text == null ? "" : e.CellElement.Text);
                }
            }
        }
        #endregion

        /// <summary>
        /// Keeps the user on the row when a non-blank busCorrente fails ValidaDati, or when
        /// ControlloChiave finds another entry with the same code.
        /// </summary>
        private void grdDatabase_RowValidating(object sender, RowValidatingEventArgs e)
        {
            bool bAnomalia = false;
            if (!IsNew())
            {
                if (!busCorrente.ValidaDati())
                {
                    bAnomalia = true;
                }
            }
            if (!bAnomalia)
            {
                if (this.grdDatabase.CurrentRow != null)
                {
                    bAnomalia = !this.ControlloChiave();
                }
            }
            e.Cancel = bAnomalia;
        }

        /// <summary>
        /// The record being left is saved before CaricaAzienda replaces busCorrente with the newly
        /// selected row; no row means insert mode.
        /// </summary>
        private void grdDatabase_CurrentRowChanged(object sender, CurrentRowChangedEventArgs e)
        {
            if (e.CurrentRow != null && e.CurrentRow.DataBoundItem != null)
            {
                this.Salva();
                ClsBusConnessioni obj = (e.CurrentRow.DataBoundItem as ClsBusConnessioni);
                string sCodice = obj.AziendaBusiness;
                this.CaricaAzienda(sCodice);
            }
            else
            {
                CaricaAzienda("");
            }
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            // Only valid data is saved, and afterwards the editors always return to an empty
            // record in insert mode.
            if (this.busCorrente.ValidaDati())
            {
                this.Salva();
                string sAziendaBusiness = "";
                if (this.grdDatabase.CurrentRow != null)
                {
                    ClsBusConnessioni obj = (this.grdDatabase.CurrentRow.DataBoundItem as ClsBusConnessioni);
                    sAziendaBusiness = obj.AziendaBusiness;
                }
                this.CaricaAzienda("");
            }
        }

        private void btnNuovo_Click(object sender, EventArgs e)
        {
            this.CaricaAzienda("");
        }

        /// <summary>
        /// The chosen folder must hold both IntegrazioneBusPers.zip and IntegrazioneBusPers.xml; if
        /// either is missing, message 1658 names it and nothing is copied.
        /// </summary>
        private void btnImportConnessioniPersonalizzate_Click(object sender, EventArgs e)
        {
            if (this.folderBrowserDialog1.ShowDialog() == System.Windows.Forms.DialogResult.OK)
            {
                string sFolder = this.folderBrowserDialog1.SelectedPath;
                string sPathFileIntegrazionePersonalizzate = System.IO.Path.Combine(sFolder, "IntegrazioneBusPers.zip");
                string sPathFileIntegrazioniXml = System.IO.Path.Combine(sFolder, "IntegrazioneBusPers.xml");

                if (!ClsGestoreFiles.EsistenzaFile(sPathFileIntegrazionePersonalizzate,false ))
                {
                    string sErrore = Utility.clsErrori.GetErrorDescription((Utility.clsErrori.enumTipoErrore)1658, new string[] { sPathFileIntegrazionePersonalizzate });
                    ClsGestioneMessaggi.GeneraErrore("", "", sErrore, Utility.ClsStrutture.enumTipoErrore.Errore);
                    return;
                }

                if (!ClsGestoreFiles.EsistenzaFile(sPathFileIntegrazioniXml,false))
                {
                    string sErrore = Utility.clsErrori.GetErrorDescription((Utility.clsErrori.enumTipoErrore)1658, new string[] { sPathFileIntegrazioniXml });
                    ClsGestioneMessaggi.GeneraErrore("", "", sErrore, Utility.ClsStrutture.enumTipoErrore.Errore);
                    return;
                }

                // Both files go into the INTEGRAZIONE_PERS folder under PATH_APPLICAZIONE, keeping
                // their names.
                string sPathFileIntegrazioniPerssonalizzateTemp = System.IO.Path.Combine(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS");
                sPathFileIntegrazioniPerssonalizzateTemp = System.IO.Path.Combine(sPathFileIntegrazioniPerssonalizzateTemp, "IntegrazioneBusPers.zip");

                string sPathFileIntegrazioniXmlTemp = System.IO.Path.Combine(GestoreFramework.ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS");
                sPathFileIntegrazioniXmlTemp = System.IO.Path.Combine(sPathFileIntegrazioniXmlTemp, "IntegrazioneBusPers.xml");


                // At most one confirmation is asked: about the zip if it already exists there,
                // otherwise about the xml; any answer but Yes aborts the import.
                if (ClsGestoreFiles.EsistenzaFile(sPathFileIntegrazioniPerssonalizzateTemp,false))
                {
                    if (clsMessaggioCustom.showOptionSiNo((Utility.clsErrori.enumTipoErrore)1657,new string[] { sPathFileIntegrazioniPerssonalizzateTemp }) != ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        return;
                    }

                }
                else if (ClsGestoreFiles.EsistenzaFile(sPathFileIntegrazioniXmlTemp,false))
                {
                    if(clsMessaggioCustom.showOptionSiNo((Utility.clsErrori.enumTipoErrore)1657, new string[] { sPathFileIntegrazioniXmlTemp }) != ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        return;
                    }
                }
               
                // If the folder cannot be created, nothing is deleted or copied and the check is
                // not re-run.
                if(ClsGestoreFiles.CreaCartellaSeInesistente(ClsFramework.PATH_APPLICAZIONE, "INTEGRAZIONE_PERS"))
                {
                    // Old copies are removed first so the folder ends up holding exactly the pair
                    // from the chosen folder.
                    if (ClsGestoreFiles.EsistenzaFile(sPathFileIntegrazioniXmlTemp,false))
                    {
                        GestoreFiles.ClsGestoreFiles.DeleteFile(sPathFileIntegrazioniXmlTemp,false);
                    }

                    if (ClsGestoreFiles.EsistenzaFile(sPathFileIntegrazioniPerssonalizzateTemp,false))
                    {
                        ClsGestoreFiles.DeleteFile(sPathFileIntegrazioniPerssonalizzateTemp, false);
                    }

                    ClsGestoreFiles.CopiaFile(sPathFileIntegrazioniXml, sPathFileIntegrazioniXmlTemp,GestoreFramework.TipoImpersonator.Locale, false);
                    ClsGestoreFiles.CopiaFile(sPathFileIntegrazionePersonalizzate, sPathFileIntegrazioniPerssonalizzateTemp, GestoreFramework.TipoImpersonator.Locale, false);
                    // The compatibility check is re-run so the second page reflects the imported
                    // files.
                    this.VerificaIntegrazione();
                }

            }
        }
        private void btnViewLog_Click(object sender, EventArgs e)
        {
            string sErrore = "";
            // Reads the log between the ids recorded by the last update run; the second argument
            // to the dialog below opens it for log display.
            DataTable dt = ClsBusIntegra.GetLogAggiornamentoIntegrazioneBus(this.id_Inizio_log, this.id_Fine_log);
            if (dt == null)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, sErrore, Utility.ClsStrutture.enumTipoErrore.Attenzione);
            }
            if (dt != null && dt.Rows.Count > 0)
            {
                using (frmInfoCompatibilitaDisponibili f = new frmInfoCompatibilitaDisponibili(dt, true))
                {
                    f.ShowDialog();
                }
            }
        }
        /// <summary>
        /// Set by VerificaIntegrazione from BusIsIntegrato; btnAttivaintegrazione_Click sends its
        /// negation, so the button toggles: integrated sends false, not integrated sends true.
        /// </summary>
        bool busIntegrato = false;
        private void btnAttivaintegrazione_Click(object sender, EventArgs e)
        {
            bool bIntegraSbcbus = (!busIntegrato);
            string sErrore = "";
            if (!ClsBusConnessioni.BusIntegrazione(bIntegraSbcbus, ref sErrore))
            {
                ClsGestioneMessaggi.GeneraErrore("", "", sErrore, Utility.ClsStrutture.enumTipoErrore.Errore);
            }
            else 
            {
                ClsGestioneMessaggi.GeneraErrore(this,"" , (Utility.clsErrori.enumTipoErrore)1116, Utility.ClsStrutture.enumTipoErrore.Errore);
            }
            // Refreshes busIntegrato, the labels and the button text after the toggle, whatever
            // the outcome.
            this.VerificaIntegrazione();
        }


        #region wzdIntegrazioneBus
        /// <summary>
        /// Navigation is blocked only when busCorrente holds data that fails ValidaDati; a blank
        /// record lets the user move on.
        /// </summary>
        private void wzdIntegrazioneBus_Next(object sender, WizardCancelEventArgs e)
        {
            e.Cancel = false;
            if (!IsNew())
            {
                if (busCorrente.ValidaDati())
                {
                    this.wzdIntegrazioneBus.CommandArea.NextButton.Visibility = ElementVisibility.Visible;
                }
                else
                {
                    e.Cancel = true;
                }
            }

        }
        /// <summary>
        /// Next is hidden first and shown again only when the host reports integration and the
        /// check found nothing blocking.
        /// </summary>
        private void VerificaIntegrazione()
        {
            string sCompatibilitaAnomalie = "";

            this.busIntegrato = false;
            this.wzdIntegrazioneBus.CommandArea.NextButton.Visibility = ElementVisibility.Hidden;

            // The flag holds the negation of VerificaCompatibilita's result, so it is true when
            // that call returns false.
            bool bIntegrazioneCompatibile = !ClsBusIntegra.VerificaCompatibilita(ref collIntegrazioni, ref sCompatibilitaAnomalie);

            this.grdCompatibilita.DataSource = collIntegrazioni;

            this.lblAnomalie.Text = sCompatibilitaAnomalie;
            // For example, a true result with empty anomaly text leaves the flag false and hides
            // the warning; any anomaly text shows it.
            this.lblNonProcedere.Visible = !string.IsNullOrEmpty(sCompatibilitaAnomalie) || bIntegrazioneCompatibile;

            string sErrore = "";

            // When integration is off, the warning is forced visible and Next stays hidden, so the
            // update page cannot be reached.
            if (ClsBusConnessioni.BusIsIntegrato(ref sErrore))
            {
                this.busIntegrato = true;
                if (!bIntegrazioneCompatibile)
                {
                    this.lblIntegrazioniAttive.Text = "Tutte le installazioni di Business sono integrate correttamente";
                    this.wzdIntegrazioneBus.CommandArea.NextButton.Visibility = ElementVisibility.Visible;
                }
                else
                {
                    this.lblIntegrazioniAttive.Text = "Almeno uno degli Arc Proc inseriti non è correttamente integrato";
                }
                this.btnAttivaintegrazione.Text = "Disattiva integrazione";
            }
            else
            {
                this.lblIntegrazioniAttive.Text = "Esistono delle installazioni di Business in cui è stata disabilitata l'integrazione";
                this.btnAttivaintegrazione.Text = "Attiva integrazione";
                this.lblNonProcedere.Visible = true;
            }
            // An error text from BusIsIntegrato is shown on either branch.
            if (sErrore.Trim() != "")
            {
                ClsGestioneMessaggi.GeneraErrore("", "", sErrore, Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }
        private void wzdIntegrazioneBus_Cancel(object sender, EventArgs e)
        {
            Chiusura();
        }
        /// <summary>
        /// ExitCode 0 means the update never completed, so an empty description becomes "Operazione
        /// annullata"; other codes pass the description as set.
        /// </summary>
        private void Chiusura()
        {
            if (this.ExitCode == 0)
            {
                if (this.ErroreDescript == "")
                {
                    this.ErroreDescript = "Operazione annullata";
                }
            }
            Program.ExitApplication(this.ExitCode, this.ErroreDescript);
        }
        /// <summary>
        /// Restores Next, which VerificaIntegrazione or the last page may have hidden.
        /// </summary>
        private void wzdIntegrazioneBus_Previous(object sender, WizardCancelEventArgs e)
        {
            this.wzdIntegrazioneBus.CommandArea.NextButton.Visibility = ElementVisibility.Visible;
        }
        private void wzdIntegrazioneBus_Finish(object sender, EventArgs e)
        {
            Chiusura();
        }
        private void wzdIntegrazioneBus_SelectedPageChanged(object sender, SelectedPageChangedEventArgs e)
        {
            // The check re-runs on every entry to the second page, so changes made on the first
            // page are picked up.
            if (this.wzdIntegrazioneBus.SelectedPage.Name.Trim().ToLower() == this.wzdPageVerificaIntegarazioni.Name.Trim().ToLower())
            {
                this.VerificaIntegrazione();
            }

            // The update runs synchronously on the UI thread; progress reaches the grid only
            // through Obj_ElaborazioneIntegrazione, which pumps messages.
            if (this.wzdIntegrazioneBus.SelectedPage.Name.Trim().ToLower() == this.wzpTermina.Name.Trim().ToLower())
            {
                this.wzdIntegrazioneBus.NextButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.BackButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.CancelButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.FinishButton.Visibility = ElementVisibility.Visible;
                string sErrore = "";
                bool bIntegratoSbcBus = false;
                // Each run starts with no entries; the event handler creates the list on the first
                // progress event.
                lstEventiIntegrazioni = null ;
                ClsBusIntegra obj = new ClsBusIntegra();
                obj.ElaborazioneIntegrazione += Obj_ElaborazioneIntegrazione;

                this.wzdIntegrazioneBus.NextButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.BackButton.Visibility = ElementVisibility.Hidden;
                this.wzdIntegrazioneBus.CancelButton.Visibility = ElementVisibility.Hidden;
                this.btnViewLog.Enabled = false;
                // Finish and the log button stay disabled while the update runs, so the wizard
                // cannot close before ExitCode is set.
                this.wzdIntegrazioneBus.FinishButton.Enabled = false;
                bool bEsito = obj.AggiornaIntegrazionBF(ref bIntegratoSbcBus, ref id_Inizio_log, ref id_Fine_log,this.AggiornaSoloScript, ref sErrore);
                this.wzdIntegrazioneBus.FinishButton.Enabled = true;
                // A false result or a false out flag counts as failure: message 1117, formatted
                // with sErrore, is appended and ExitCode becomes -1.
                if (!bEsito || !bIntegratoSbcBus)
                {
                    if(lstEventiIntegrazioni == null)
                    {
                        lstEventiIntegrazioni = new List<EventArgsElaborazione>();
                    }
                    string sErroreToShow = Utility.clsErrori.GetErrorDescription((Utility.clsErrori.enumTipoErrore)1117,new string[1]
                    {
                        sErrore
                    });

                    // Entries are numbered after the existing ones, e.g. three progress entries
                    // give the final entry id 4.
                    var _eventLog = new EventArgsElaborazione(lstEventiIntegrazioni.Count+1, sErroreToShow);

                    lstEventiIntegrazioni.Add(_eventLog);
                    ExitCode = -1;
                    ErroreDescript = sErrore;
                }
                else
                {
                    // On success ExitCode becomes 1 and message 1116 is appended as the last
                    // entry, numbered the same way.
                    ExitCode = 1;
                    ErroreDescript = sErrore;

                    string sErroreToShow = Utility.clsErrori.GetErrorDescription((Utility.clsErrori.enumTipoErrore)1116);

                    var _eventLog = new EventArgsElaborazione(lstEventiIntegrazioni.Count + 1, sErroreToShow);
                    lstEventiIntegrazioni.Add(_eventLog);
                }
                this.btnViewLog.Enabled = true;

                // Clearing the source first makes the grid re-read the list; assigning the same
                // List instance again would not show added items.
                this.grdElencoIntegrazioni.DataSource = null;
                this.grdElencoIntegrazioni.DataSource = lstEventiIntegrazioni;
            }
        }

        /// <summary>
        /// Entries are keyed by IdElaborazione: a new id adds a row, a known id only replaces its
        /// DescrizioneFase, so one phase keeps a single row that shows its latest state.
        /// </summary>
        private void Obj_ElaborazioneIntegrazione(object sender, EventArgs e)
        {
            try
            {
                var _eventLog = (EventArgsElaborazione)e;

                if (lstEventiIntegrazioni == null)
                {
                    lstEventiIntegrazioni = new List<EventArgsElaborazione>();
                    lstEventiIntegrazioni.Add(_eventLog);
                }
                else
                {
                    EventArgsElaborazione objAggiorna = lstEventiIntegrazioni.Find(x => x.IdElaborazione == _eventLog.IdElaborazione);
                    if (objAggiorna == null)
                    {
                        lstEventiIntegrazioni.Add(_eventLog);

                    }
                    else
                    {
                        objAggiorna.DescrizioneFase = _eventLog.DescrizioneFase;
                    }
                }

                this.grdElencoIntegrazioni.DataSource = null;
                this.grdElencoIntegrazioni.DataSource = lstEventiIntegrazioni;
                // The update blocks the UI thread, so DoEvents is what lets the grid repaint
                // between events.
                Application.DoEvents();
            }
            catch (Exception exErrore)
            {
                // Any error, such as e not being an EventArgsElaborazione, is reported as
                // information and does not stop the update.
                ClsGestioneMessaggi.GeneraErrore(this, null, exErrore.ToString(), Utility.ClsStrutture.enumTipoErrore.Informativo);

            }
        }
        #endregion

        /// <summary>
        /// Returns false and shows a warning when any other list entry, compared by reference, has
        /// exactly the same code; the comparison is case-sensitive, so "AZ01" and "az01" count as
        /// different.
        /// </summary>
        private bool ControlloChiave()
        {
            try
            {
                foreach (var item in this.bindListConnessioni)
                {
                    if (item != this.busCorrente)
                    {
                        if (item.AziendaBusiness == this.busCorrente.AziendaBusiness)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, "", "Il codice connessione deve essere univoco!", Utility.ClsStrutture.enumTipoErrore.Attenzione);
                            return false;
                        }
                    }
                }
                return true;
            }
            catch
            {
                return false;
            }
        }
        private bool IsNew()
        {
            // Blank means all six fields are null or empty and the type box is unlocked; the
            // paths, the FE menu position and SBC are not checked, so a record with only a path
            // filled still counts as new.
            if (string.IsNullOrEmpty(this.busCorrente.AziendaBusiness)
                && string.IsNullOrEmpty(this.busCorrente.Descrizione)
                && string.IsNullOrEmpty(this.busCorrente.Server)
                && string.IsNullOrEmpty(this.busCorrente.Login)
                && string.IsNullOrEmpty(this.busCorrente.Password)
                && string.IsNullOrEmpty(this.busCorrente.TipoDatabase)
                && this.ddlTipoConnesssione.Enabled)
            {
                return true;
            }
            return false;
        }
    }
}
