/*
 * Shows a grid of workflow activities and lets the user act on them from a toolbar. The
 * constructor hosts two checkboxes in the command bar and asks whether the login is a workflow
 * super user; that flag gates several commands. LoadGriglia is the single refresh path: it reads
 * the record-count box and both checkboxes, then rebinds the activity source and the three lookup
 * sources that feed the combo columns. Most toolbar handlers act on the binding source's current
 * item, confirm through a dialog, call ClsWF_Attivita_Funzionalita and reload on success. Window
 * size is restored in Load and saved in FormClosed, keyed by login.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using GestoreFramework;
using Utility;
using UtilityInterfaccia;
using GestoreMessaggi;

namespace TelerikWinFormGriglie
{
    public partial class FrmWF_Consolle : TelerikBase
    {
        //inizializzazioni caption e testata
        private const string FRM_CAPTION = "CONSOLLE ATTIVITA' WORKFLOW - utente: ";
        /// <summary>
        /// Passed to GetChiamante with each handler's NomeMetodo to build the function name used in
        /// error reports.
        /// </summary>
        private const string NomeClasse = "FrmWF_Consolle";

        /// <summary>
        /// Used in Load and FormClosed to read and store the window width and height for the
        /// current login under the key "FORM_WF_CONSOLLE".
        /// </summary>
        private ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Set once in the constructor; gates the group change, new flow selection and all-users
        /// checkbox, and is re-checked inside handlers.
        /// </summary>
        private bool bSuperUserWF = false;

        /// <summary>
        /// Holds at most one open file viewer so repeated clicks reuse it; cleared by the viewer's
        /// close event.
        /// </summary>
        private frm_Visualizzatore frmVisualizzatoreFascicolo;

        /// <summary>
        /// Evento personalizzato per la gestione della chiusura della form
        /// </summary>
        public event EventHandler currentFormClose;

        /// <summary>
        /// InitializeComponent must run first because the hosted checkboxes are attached to command
        /// bar items it creates.
        /// </summary>
        public FrmWF_Consolle()
        {
            InitializeComponent();

            // Starts checked, so the first load shows only open activities; any toggle reloads the
            // grid.
            RadCheckBoxElement chAperte = new RadCheckBoxElement();
            chAperte.Text = "Attività aperte";
            chAperte.Checked = true;
            chAperte.ToggleStateChanged += ch_ToggleStateChanged;
            this.cmdAttivitaAperte.HostedItem = chAperte;

            this.cmdCambiaGruppo.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            string messaggio = "";
            // When the super-user query itself fails the error is shown as blocking, and
            // bSuperUserWF keeps whatever the out call left in it.
            if (GestoreFramework.ClsUtenti.IsSuperUtenteWorkFlow(out bSuperUserWF, out messaggio) == false)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", messaggio, ClsStrutture.enumTipoErrore.Bloccante);
            }

            // Starts unchecked, so by default only the current user's activities are requested.
            RadCheckBoxElement chTutteAperte = new RadCheckBoxElement();
            chTutteAperte.Text = "Attività tutti gli utenti";
            chTutteAperte.Checked = false;
            chTutteAperte.ToggleStateChanged += chUtenti_ToggleStateChanged;
            this.cmdTuttiUtenti.HostedItem = chTutteAperte;

            // These controls follow the super-user flag; for other users they stay disabled, and
            // the handlers check the flag again.
            this.cmdCambiaGruppo.Enabled = bSuperUserWF;
            this.btnSelezionaNuovoFlusso.Enabled = bSuperUserWF;
            chTutteAperte.Enabled = bSuperUserWF;  
        }

        #region Eventi

        /// <summary>
        /// LoadGriglia reads this checkbox's state; a toggle reloads only for super users, who are
        /// the only ones able to enable it.
        /// </summary>
        private void chUtenti_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            if (bSuperUserWF)
            {
                LoadGriglia();
            }
        }

        /// <summary>
        /// No extra logic: LoadGriglia reads the new checked state directly from the hosted
        /// element.
        /// </summary>
        private void ch_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            LoadGriglia();
        }

        /// <summary>
        /// Sets the record limit, loads data, restores the saved size, then fits columns and
        /// selects the last row; any exception is reported as blocking.
        /// </summary>
        private void FrmWF_Consolle_Load(object sender, EventArgs e)
        {
            NomeMetodo = "FrmWF_Consolle_Load";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Defaults to "0" so LoadGriglia always finds a number to parse even when no
                // parameter is configured.
                this.txtTopGriglia.Text = "0";
                // GetTopGriglia returns a nullable value; it is read twice, once to test and once
                // to take the value.
                if (ClsParametri.GetTopGriglia() != null)
                {
                    this.txtTopGriglia.Text = ClsParametri.GetTopGriglia().Value.ToString();
                }

                // Data is loaded before BestFitColumns so column widths are computed from real
                // cell contents.
                LoadGriglia();

                string messaggio = String.Empty;
                int dimW, dimH;
                // GetRecent returns true only when a saved size exists; otherwise the designer
                // size of 1219 by 528 stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_WF_CONSOLLE", out dimW, out dimH))
                {
                    this.Width = dimW;
                    this.Height = dimH;
                    this.CenterToScreen();
                }

                this.grdConsolle.MasterTemplate.BestFitColumns();

                // Layout setup runs after binding, then the navigator moves the selection to the
                // last row.
                clsLayoutGriglie.InizializzaLayoutGriglie(this);
                this.grdConsolle.GridNavigator.SelectLastRow();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Saves the current size first; because the catch does not rethrow, subscribers to
        /// currentFormClose are notified even if saving fails.
        /// </summary>
        private void FrmWF_Consolle_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_FE_Consolle_EditNote_FormClosed";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_WF_CONSOLLE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
            if (currentFormClose != null)
                currentFormClose(this, new EventArgs());
        }

        #endregion Eventi

        #region Metodi

        /// <summary>
        /// Errors are reported as generic and not rethrown, so the grid keeps its previous data
        /// when loading fails.
        /// </summary>
        private void LoadGriglia()
        {
            NomeMetodo = "LoadGriglia";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The caption is rebuilt on each load from the constant prefix plus the login
                // name.
                this.Text = FRM_CAPTION + ClsFramework.Login;

                // topRec stays 0 when the box is empty, and TryParse also yields 0 on bad input:
                // "25 " trims to 25, while "abc" gives 0.
                int topRec = 0;
                if (!String.IsNullOrEmpty(txtTopGriglia.Text))
                {
                    int.TryParse(txtTopGriglia.Text.Trim(), out topRec);
                }
                // Both flags follow the "Attività aperte" checkbox together: checked sends true
                // and true, unchecked sends false and false.
                bool soloAperte = true;
                bool soloUltimeDue = true;
                if (((RadCheckBoxElement)this.cmdAttivitaAperte.HostedItem).Checked == false)
                {
                    soloAperte = false;
                    soloUltimeDue = false;
                }
                bool vediTuttiGliUtenti = false;
                if (((RadCheckBoxElement)this.cmdTuttiUtenti.HostedItem).Checked == true)
                {
                    vediTuttiGliUtenti = true;
                }

                // Assigning a new DataSource replaces the whole list, so the current row and
                // selection are reset by every reload.
                clsWFAttivitaCollectionBindingSource.DataSource = ClsWF_Attivita.GetAll(soloUltimeDue, topRec, soloAperte, vediTuttiGliUtenti);
                // Lookup lists are reloaded each time so the Work flow, Attivita and Stato
                // Attività combo columns can decode the codes of the new rows; an exception here
                // leaves the activity list already replaced.
                clsWFMTestaCollectionBindingSource.DataSource = clsWF_MTesta.GetAllCollection();
                clsWFMCorpoCollectionBindingSource.DataSource = clsWF_MCorpo.GetAll();
                statoWorkFlowBindingSource.DataSource = StatoWorkFlow.GetAllDecodificaStatoWF();
                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        #endregion

        #region "ButtonToolBar"

        /// <summary>
        /// Reassigns the current open activity to another group chosen in a confirmation dialog,
        /// then reloads.
        /// </summary>
        private void cmdCambiaGruppo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "cmdCambiaGruppo_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Repeats the super-user check made in the constructor, so the handler does
                // nothing for other users even if invoked.
                if (bSuperUserWF == false) return;
                if (clsWFAttivitaCollectionBindingSource.Current == null) return;
                // Only activities with state "A" can be moved; any other state shows an error and
                // stops.
                if (((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.AttivitaNonAperta);
                    return;
                }
                String msg = "";
                ClsWF_Attivita curr = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current);
                String messaggio = "";
                // A generic closing message is used unless the activity definition is found, in
                // which case the text names the activity through descrAtt.
                messaggio = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiusuraAttivita);
                // wmc_codice is nullable; .Value on a missing code throws
                // InvalidOperationException, which ends in the catch block below.
                clsWF_MCorpo m = clsWF_MCorpo.GetByPk_cod(curr.wmc_codice.Value);
                if (m != null)
                {
                    messaggio = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiusuraAttivitaMsg, m.descrAtt);
                }
                // The dialog receives the group currently in charge and the message, and returns
                // whether to proceed and which group was picked.
                FrmWF_ConfermaAttivita frm = new FrmWF_ConfermaAttivita(true, curr.CodGruppoInCarico, messaggio);
                frm.StartPosition = FormStartPosition.CenterParent;
                frm.ShowDialog();
                // Cancelling the dialog leaves the activity unchanged and skips the reload.
                if (!frm.GetProcedi()) return;
                if (ClsWF_Attivita_Funzionalita.CambiaGruppo(curr, frm.GetGruppoSelezionato(), out msg))
                {
                    LoadGriglia();
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msg, ClsStrutture.enumTipoErrore.Generico);

                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }

        }

        /// <summary>
        /// Reloads so that a newly typed record count in txtTopGriglia takes effect.
        /// </summary>
        private void btnFiltra_Click(object sender, EventArgs e)
        {
            LoadGriglia();
        }

        /// <summary>
        /// Closes every selected row rather than only the current item, in two passes: the first
        /// builds a summary message, the second closes after confirmation.
        /// </summary>
        private void cmdChiudiAttivita_Click(object sender, EventArgs e)
        {
            NomeMetodo = "frm_FE_Consolle_EditNote_FormClosed";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // SelectedRows can hold several rows because the grid template enables
                // MultiSelect.
                List<ClsWF_Attivita> lsDaChiudere = new List<ClsWF_Attivita>();
                foreach (GridViewRowInfo ookk in this.grdConsolle.SelectedRows)
                {
                    ClsWF_Attivita curr = ((ClsWF_Attivita)ookk.DataBoundItem);
                    lsDaChiudere.Add(curr);
                }
                // With no selected rows the user is told and nothing else runs.
                if (lsDaChiudere.Count <= 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.NessunaSelezioneSuGriglia);
                    return;
                }
                string messaggioFiltrati = "";
                string messaggioNonFiltrati = "";
                // Becomes true as soon as one selected activity is open, meaning there is
                // something to close.
                bool bLibere = false;
                // Example: three rows, one already closed and two open, gives one line in
                // messaggioFiltrati and two in messaggioNonFiltrati, and sets bLibere.
                foreach (ClsWF_Attivita curr in lsDaChiudere)
                {
                    clsWF_MCorpo m = clsWF_MCorpo.GetByPk_cod(curr.wmc_codice.Value);
                    if (curr.Stato != "A")
                    {
                        messaggioFiltrati += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.AttivitaGiaChiusa, m.descrAtt, curr.DescrizioneFascicolo);
                    }
                    else
                    {
                        string gruppoAperte = "";
                        // Fills gruppoAperte with the groups that still have later activities open
                        // for this file, so the confirmation text can list them.
                        ClsWF_Attivita_Funzionalita.CheckEsistenzaAttivitaSuccessivePerGruppo(curr.wmt_Codice.Value, curr.codiceFascicolo.Value, curr.wmc_CodicePadre.Value, out gruppoAperte);
                        messaggioNonFiltrati += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiusuraCustomMessageAttivita, m.descrAtt, curr.DescrizioneFascicolo, gruppoAperte);
                        bLibere = true;
                    }
                }
                // When no selected activity is open, only the already-closed notice is shown and
                // the dialog never appears.
                if (!bLibere)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, messaggioFiltrati);
                    return;
                }
                // Already-closed items come first, then the open ones wrapped in the multigroup
                // message.
                string messaggio = messaggioFiltrati + Environment.NewLine + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiusuraCustomMessageMultigruppo, messaggioNonFiltrati);

                // The last argument passes the super-user flag to the dialog; notes, reset-groups
                // and force options are read back from it after confirmation.
                FrmWF_ConfermaAttivita frm = new FrmWF_ConfermaAttivita(true, messaggio, false, false, bSuperUserWF);
                frm.StartPosition = FormStartPosition.CenterParent;
                frm.ShowDialog();
                if (!frm.GetProcedi()) return;
                string msgKo = "";
                string msgNo = "";
                string messaggioFinale = "";
                // The same state test as in the first pass keeps already-closed activities out;
                // each close runs independently, so one failure does not stop the rest.
                foreach (ClsWF_Attivita curr in lsDaChiudere)
                {
                    if (curr.Stato == "A")
                    {
                        clsWF_MCorpo m = clsWF_MCorpo.GetByPk_cod(curr.wmc_codice.Value);
                        String messaggioOk = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiusuraCustomMessageAttivita, m.descrAtt, curr.DescrizioneFascicolo);
                        // A failure appends the ko text; a success appends any extra msgNo text
                        // followed by the success text.
                        if (!ClsWF_Attivita_Funzionalita.ChiudiAttivita(curr, frm.GetNote(), frm.GetResetGruppi(), frm.GetForzaChiusura(), out msgKo, out msgNo))
                        {
                            messaggioOk += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiusuraAttivitaMsgErrore, msgKo);
                        }
                        else
                        {
                            if (msgNo != String.Empty)
                            {
                                messaggioOk += " " + msgNo + " ";
                            }
                            messaggioOk += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ChiusuraAttivitaMsgOk);
                        }
                        messaggioFinale += messaggioOk;
                    }
                }
                // Shows one combined outcome message, one entry per attempted closure.
                if (!String.IsNullOrEmpty(messaggioFinale))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, messaggioFinale);
                }
                // Reloads after every confirmed run, including partial failures, so the grid shows
                // the states that actually resulted.
                LoadGriglia();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }

        }

        /// <summary>
        /// Shows the current activity's file in a single reusable viewer window.
        /// </summary>
        private void btnVisualizzaFascicolo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "frm_FE_Consolle_EditNote_FormClosed";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null) return;

                // codiceFascicolo is nullable; .Value throws when it is missing, and the catch
                // reports that.
                Int32 codFascicolo = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).codiceFascicolo.Value;

                TestaFascicolo fasc = TestaFascicolo.GetByPk(codFascicolo);

                // The first click creates the viewer and subscribes to its close event so the
                // field is cleared when it closes; later clicks only change its parameters.
                if (frmVisualizzatoreFascicolo == null)
                {
                    frmVisualizzatoreFascicolo = new frm_Visualizzatore(ClsStrutture.FormChiamante.Scheda, fasc);
                    frmVisualizzatoreFascicolo.Show();

                    frmVisualizzatoreFascicolo.currentFormClose += new EventHandler(frmVisualizzatoreIntBusiness_currentFormClose);
                }
                else
                {
                    frmVisualizzatoreFascicolo.SettaParametriVisualizzatoreFascicolo(ClsStrutture.FormChiamante.Scheda, fasc);
                }

                //aggiorno lo stato della proprietà WindowState
                frmVisualizzatoreFascicolo.WindowState = FormWindowState.Normal;
                frmVisualizzatoreFascicolo.Focus();
                frmVisualizzatoreFascicolo.Refresh();
                // Processes pending window messages so the viewer repaints before the handler
                // returns.
                System.Windows.Forms.Application.DoEvents();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        /// <summary>
        /// Opens a new viewer on the current open activity's file, filtered to the categories set
        /// for the activity or, failing that, for its workflow.
        /// </summary>
        private void btnIndicizzazione_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnIndicizzazione_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null) return;

                // Only activities with state "A" can be indexed.
                if (((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.AttivitaNonChiusa);
                    return;
                }

                Int32 codFascicolo = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).codiceFascicolo.Value;
                Int32 codAttivita = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).wmc_codice.Value;
                Int32 codWF = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).wmt_Codice.Value;

                // May be null when neither the activity nor its workflow has categories, or when
                // the lookup failed.
                List<int> filterCategorie = GetCategorieFiltroPerIndicizzazione(codWF, codAttivita);
                frm_Visualizzatore frmFiltraCat = new frm_Visualizzatore(true, codFascicolo, filterCategorie, ClsStrutture.FormChiamante.WorkFlow7);
                // The viewer gets the same MDI parent as this form, and a new window opens on
                // every click.
                frmFiltraCat.MdiParent = this.MdiParent;
                frmFiltraCat.Show();
                frmFiltraCat.WindowState = FormWindowState.Normal;
                frmFiltraCat.Focus();
                frmFiltraCat.Refresh();
                System.Windows.Forms.Application.DoEvents();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        /// <summary>
        /// Opens a modal list of the activities for the current file within the current workflow.
        /// </summary>
        private void btnVisualizzaAttivitaPerFascicolo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnVisualizzaAttivitaPerFascicolo_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null) return;

                Int32 codFascicolo = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).codiceFascicolo.Value;
                Int32 codWF = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).wmt_Codice.Value;

                Form frmWorkAttivitaFascicolo = new frmWF_AttivitaFascicolo(codFascicolo, codWF);
                frmWorkAttivitaFascicolo.ShowDialog();
                frmWorkAttivitaFascicolo.WindowState = FormWindowState.Normal;
                System.Windows.Forms.Application.DoEvents();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        /// <summary>
        /// Opens a modal note editor on the current activity object.
        /// </summary>
        private void btnNote_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnVisualizzaAttivitaPerFascicolo_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null) return;

                Form frmEdit = new FrmWF_EditNote((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current);
                frmEdit.StartPosition = FormStartPosition.CenterParent;
                frmEdit.ShowDialog();
                frmEdit.WindowState = FormWindowState.Normal;
                // Repaints the grid from the bound objects, so any change the dialog made to the
                // object shows without reloading from the source.
                this.grdConsolle.MasterTemplate.Refresh();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        /// <summary>
        /// Closes the current open activity and opens a free activity selected by the user, after a
        /// chain of checks that each stop with a message.
        /// </summary>
        private void btnChiudiApriLibera_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnChiudiApriLibera_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null) return;

                if (((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.AttivitaNonChiusa);
                    return;
                }

                // Without a workflow code the flow settings cannot be looked up, so an informative
                // error is shown.
                int? codWf = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).wmt_Codice;
                if (!codWf.HasValue)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.GenericoInformativo);
                    return;
                }
                clsWF_MTesta wfFlusso = clsWF_MTesta.GetByPk(codWf.Value);
                // The flow must have flgAbiliAttPer set; otherwise the message names the flow.
                if (!wfFlusso.flgAbiliAttPer)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.AperturaAttivitaNonAbilitata, wfFlusso.Descrizione);
                    return;
                }
                // At least one free active activity must be configured, or the selection dialog
                // would offer nothing.
                clsWF_MCorpo_Collection libAtt = clsWF_MCorpo.GetAll_Attivita_LibereAttive();
                if (libAtt == null || libAtt.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.NoAttivitaConfigurate);
                    return;
                }
                FrmWF_SelezionaAttivitaLibera libera = new FrmWF_SelezionaAttivitaLibera();
                libera.StartPosition = FormStartPosition.CenterParent;
                libera.ShowDialog();
                // A null id means the user closed the dialog without choosing, so nothing is
                // changed.
                if (libera.id_Attivita_Libera.HasValue)
                {
                    String messaggioOk = "";
                    String messaggioKo = "";
                    // Passes the chosen activity, notes and force flag from the dialog; on success
                    // an optional ok message is shown before the reload.
                    if (ClsWF_Attivita_Funzionalita.ChiudiAttivitaApriLibera((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current, libera.id_Attivita_Libera.Value, libera.noteInserite, libera.bForzaChiusura, out messaggioKo, out messaggioOk))
                    {
                        if (messaggioOk != string.Empty)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, messaggioOk);
                        }
                        LoadGriglia();
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, messaggioKo);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        /// <summary>
        /// Sends the current open activity back, after checking that its definition allows this and
        /// getting confirmation.
        /// </summary>
        private void btnRinvia_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRinvia_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null) return;
                if (((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.AttivitaNonChiusa);
                    return;
                }
                String msg = "";
                ClsWF_Attivita curr = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current);
                Boolean bForza = false;
                clsWF_MCorpo m = clsWF_MCorpo.GetByPk_cod(curr.wmc_codice);
                // Rejecting is allowed only when the activity definition has flgCancPrevTask set.
                if (!m.flgCancPrevTask)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.RespingimentoAttivitaNonAbilitato, m.descrAtt);
                    return;
                }
                // The force option is offered only to super users and only when the definition's
                // CodiceWmt is greater than zero.
                if (bSuperUserWF && m.CodiceWmt > 0) bForza = true;
                // The note field is enabled according to the definition's flgAbiliNote flag.
                FrmWF_ConfermaAttivita frm = new FrmWF_ConfermaAttivita(true, clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Respingi, m.descrAtt), bForza, m.flgAbiliNote, false);
                frm.StartPosition = FormStartPosition.CenterParent;
                frm.ShowDialog();
                if (!frm.GetProcedi()) return;
                String messaggioOk = "";
                // Passes the notes and the dialog's choice about cancelling open sibling
                // activities; on success an optional ok message is shown, then the grid reloads.
                if (ClsWF_Attivita_Funzionalita.RinviaAttivita(curr, frm.GetNote(), frm.GetAnnullaFratelliAperti(), out msg, out messaggioOk))
                {
                    if (messaggioOk != string.Empty)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, messaggioOk);
                    }

                    LoadGriglia();
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msg, ClsStrutture.enumTipoErrore.Generico);

                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }

        #endregion "ButtonToolBar"

        #region Form Spedizioni

        /// <summary>
        /// Clearing the reference makes the next file view click create a fresh viewer instead of
        /// reusing a closed one.
        /// </summary>
        private void frmVisualizzatoreIntBusiness_currentFormClose(object sender, EventArgs e)
        {
            frmVisualizzatoreFascicolo = null;
        }

        #endregion

        #region BusinessLogic

        /// <summary>
        /// Returns the category codes of the activity when it has any, otherwise those of the
        /// workflow, otherwise null. Example: an activity with categories 3 and 7 yields [3, 7]
        /// whatever the workflow has.
        /// </summary>
        private List<int> GetCategorieFiltroPerIndicizzazione(int codWF, int codAttivita)
        {
            NomeMetodo = "GetCategoriePerIndicizzazione";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                List<clsWF_MCorpo_Categorie> liAttivitaInd = clsWF_MCorpo_Categorie.GetByPk(codAttivita);
                if (liAttivitaInd != null && liAttivitaInd.Count > 0)
                {
                    return liAttivitaInd.ConvertAll(x => x.codiceTp);
                }
                else
                {
                    clsWF_MTesta_Categorie_Collection liFlussoInd = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(codWF);
                    if (liFlussoInd != null && liFlussoInd.Count > 0)
                    {
                        return liFlussoInd.ConvertAll(x => x.CodiceTp);
                    }
                    else
                    {
                        return null;
                    }

                }
            }
            catch (Exception ex)
            {
                // On error the problem is reported and null is returned, the same value as when
                // nothing is configured.
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
                return null;
            }
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            // Closing raises FormClosed, which saves the window size and notifies
            // currentFormClose.
            this.Close();
        }

        /// <summary>
        /// Colours the expected closing date cell of open activities: red when overdue, yellow when
        /// due today, white otherwise.
        /// </summary>
        private void grdConsolle_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            // Columns are matched by name without regard to case; cells of other columns are left
            // untouched.
            if (e.Column.Name.ToUpper() == "dataPrevistaChiusura".ToUpper())
            {
                ClsWF_Attivita curr = (ClsWF_Attivita)e.Row.DataBoundItem;
                if (curr != null)
                {
                    // Every cell in this column is first reset to white, because the grid reuses
                    // cell elements and would otherwise keep a colour from another row.
                    e.CellElement.DrawFill = true;
                    e.CellElement.BackColor = Color.White;
                    e.CellElement.BackColor2 = Color.White;
                    e.CellElement.BackColor3 = Color.White;
                    e.CellElement.BackColor4 = Color.White;
                    // Closed activities and activities with no expected date stay white.
                    if (curr.dataPrevistaChiusura.HasValue && curr.Stato == "A")
                    {
                        // Rebuilding from year, month and day drops the time, so only calendar
                        // days are compared.
                        DateTime dataPropCoincidentiNoHour = new DateTime(curr.dataPrevistaChiusura.Value.Year,
                            curr.dataPrevistaChiusura.Value.Month, curr.dataPrevistaChiusura.Value.Date.Day);

                        DateTime dateNoHour = new DateTime(DateTime.Now.Year,
                        DateTime.Now.Month,
                        DateTime.Now.Date.Day);
                        e.CellElement.DrawFill = true;
                        // Example: a due date two days ago turns red; today at any hour turns
                        // yellow; tomorrow stays white.
                        if (dataPropCoincidentiNoHour < dateNoHour)
                        {
                            e.CellElement.BackColor = Color.Red;
                            e.CellElement.BackColor2 = Color.Red;
                            e.CellElement.BackColor3 = Color.Red;
                            e.CellElement.BackColor4 = Color.Red;
                            return;
                        }
                        else if (dataPropCoincidentiNoHour == dateNoHour)
                        {
                            e.CellElement.BackColor = Color.Yellow;
                            e.CellElement.BackColor2 = Color.Yellow;
                            e.CellElement.BackColor3 = Color.Yellow;
                            e.CellElement.BackColor4 = Color.Yellow;
                        }
                    }
                }
            }
        }

        #endregion

        /// <summary>
        /// Closes the current open activity and opens an activity from a flow chosen by the user,
        /// then reloads.
        /// </summary>
        private void btnSelezionaNuovoFlusso_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSelezionaNuovoFlusso_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (clsWFAttivitaCollectionBindingSource.Current == null) return;

                if (((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).Stato != "A")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.AttivitaNonChiusa);
                    return;
                }

                int? codWf = ((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current).wmt_Codice;
                if (!codWf.HasValue)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.GenericoInformativo);
                    return;
                }
                Frm_WF_SelezionaNuovoFlusso libera = new Frm_WF_SelezionaNuovoFlusso((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current);
                libera.StartPosition = FormStartPosition.CenterParent;
                libera.ShowDialog();
                // The dialog must return a positive activity code and a positive flow code;
                // otherwise it counts as cancelled and nothing changes.
                if (libera.CodiceAttivita>0 && libera.CodiceFlusso>0)
                {
                    String messaggioOk = "";
                    String messaggioKo = "";
                    // Passes the chosen flow and activity, the force flag and notes; on success an
                    // optional ok message is shown before the reload, on failure the ko text is
                    // shown.
                    if (ClsWF_Attivita_Funzionalita.ChiudiAttivitaApriNuovaDaFlusso((ClsWF_Attivita)clsWFAttivitaCollectionBindingSource.Current, 
                        libera.CodiceFlusso,libera.CodiceAttivita, 
                        libera.bForzaChiusura,
                        libera.sNote,
                        out messaggioKo,
                        out messaggioOk))
                    {
                        if (messaggioOk != string.Empty)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, messaggioOk);
                        }
                        LoadGriglia();
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, messaggioKo);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Generico);
            }
        }
    }
}
