/*
 * Lists the stored electronic-invoice records in a Telerik grid and runs batch actions on them:
 * signing, sending, removing signatures, reading and adding notifications, importing XML by hand,
 * changing a record's status and previewing. LoadGriglia fills collConsolle from
 * ClsFE_Consolle.GetAllCollection, using the row limit typed in txtTopGriglia and the filter list
 * in filtriFeImpostati, and binds it to grdConsolle. Most action handlers first call EndEdit so
 * ticked checkboxes reach the bound items, then build a document list from the items whose
 * Selezionato is true. Several of those list builders use the current row when nothing selected
 * qualifies. After a service call, most handlers reload the grid with LoadGriglia, which replaces
 * collConsolle with a new collection. The status column goes through three grid events in order:
 * CellBeginEdit decides whether editing may start, CellValidating asks for confirmation, and
 * CellEndEdit writes the change.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Telerik.WinControls.Data;
using UtilityInterfaccia;
using Utility;

using GestoreFramework;
using SelmeNix;

namespace TelerikWinFormGriglie
{
    public partial class frm_FE_Consolle : TelerikBase
    {
        /// <summary>
        /// Fixed class name passed with NomeMetodo to GetChiamante, which builds the caller text
        /// that the error handlers attach to their messages.
        /// </summary>
        private const string NomeClasse = "frm_FE_Consolle";
        /// <summary>
        /// The collection bound to grdConsolle. LoadGriglia replaces it on every reload, so a
        /// reference kept from before a reload points at stale items. The checkbox column is bound
        /// to Selezionato, so once an edit is committed it lands on these items, and every
        /// selection helper below reads the selection from here rather than from the grid cells.
        /// </summary>
        private ClsFE_Consolle_Collection collConsolle;
        /// <summary>
        /// Filter list applied by LoadGriglia; null means the unfiltered GetAllCollection overload
        /// is used. It is set by the second constructor and by btnApplicaFiltriImpostati_Click, and
        /// btnFiltra_Click clears it back to null.
        /// </summary>
        private List<ClsFiltroFatturaElettronica> filtriFeImpostati;

        /// <summary>
        /// Default constructor: no preset filters, so the first LoadGriglia in the Load handler
        /// reads records using only the row limit.
        /// </summary>
        public frm_FE_Consolle()
        {
            this.NomeMetodo = NomeClasse;
            string strMessaggio = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
                // splitPanel3 holds both the filter user control and the chkMantieniNotifiche
                // checkbox, so collapsing it hides both until btnFiltro_Click opens the panel. The
                // checkbox state is still read by btnControlloNotifiche_Click while the panel is
                // hidden.
                this.splitPanel3.Collapsed = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strMessaggio, ex.ToString());
            }
        }

        /// <summary>
        /// Constructor for opening the console with filters chosen elsewhere. The list is stored
        /// before Load runs, so the first grid load already uses it.
        /// </summary>
        public frm_FE_Consolle(List<ClsFiltroFatturaElettronica> filtriFe)
        {
            this.NomeMetodo = NomeClasse;
            string strMessaggio = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
                filtriFeImpostati = filtriFe;
                // With preset filters, the button that opens the filter panel is disabled, so the
                // panel cannot be opened to replace them. With a null list the form behaves like
                // the default constructor.
                if (filtriFe != null)
                    btnFiltro.Enabled = false;

                this.splitPanel3.Collapsed = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strMessaggio, ex.ToString());
            }
        }

      
        #region eventi form
        /// <summary>
        /// Per-login store of the form's size under the key "FORM_FE_CONSOLLE"; the Load handler
        /// reads it and the FormClosed handler writes it back.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        private void frm_FE_Consolle_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "frm_FE_Consolle_Load";
            string strMessaggio = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Number of days back for the start date of notification reading. A stored value
                // of 0 falls back to 15, so the box then shows the date fifteen days before today.
                int numerogiorni = ClsParametri.getNumeroGiorniRecuperoEmail();
                if (numerogiorni == 0)
                    numerogiorni = 15;

                // The short date is written with the current culture, and
                // btnControlloNotifiche_Click later parses the same text with DateTime.TryParse in
                // that culture, so the default value parses back to the same day.
                txtDataInizioLettura.Text = DateTime.Today.AddDays(-numerogiorni).ToShortDateString();
                // The box gets "0" first and is overwritten only when GetTopGriglia returns a
                // value. This must happen before LoadGriglia, which parses this text to get the
                // row limit it passes to GetAllCollection.
                txtTopGriglia.Text = "0";
                if (ClsParametri.GetTopGriglia() != null)
                    txtTopGriglia.Text = ClsParametri.GetTopGriglia().Value.ToString();


                // Order matters: the row-limit text is set above before this first load.
                // ImpostaCommandBar then enables or disables the sign button according to whether
                // this machine is enabled for the signing module.
                LoadGriglia();
                ImpostaCommandBar();
                string Dimensioni = string.Empty;

                //carico in memoria le dimensioni dell'ultimo utilizzo di questo form
                int larghezza;
                int altezza;

                // Only when a size was saved for this login is the designer size of 1072 by 666
                // replaced. CenterToScreen recenters the form using the new width and height.
                if (rec.GetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE", out larghezza, out altezza) == true)
                {
                    this.Width = larghezza; //sostituisco a quella di defult
                    this.Height = altezza;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strMessaggio, ex.ToString());
            }

        }

        /// <summary>
        /// Runs once the form has closed, whether through btnChiudi_Click or the window frame. It
        /// stores the size read back by the Load handler and saves the grid layout.
        /// </summary>
        private void frm_FE_Consolle_FormClosed(object sender, FormClosedEventArgs e)
        {
            this.NomeMetodo = "frm_FE_Consolle_EditNote_FormClosed";
            string strMessaggio = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                //salvo le dimensioni correnti form: se lo ridimensiono verrà aperto con queste dimensioni e non quelle di default
                rec.SetRecent(ClsFramework.Login, "FORM_FE_CONSOLLE", this.Width, this.Height);
                // Saves the grid layout; LoadGriglia calls
                // clsLayoutGriglie.InizializzaLayoutGriglie on each reload, which is where the
                // grid layout is set up again.
                clsLayoutGriglie.SaveLayoutGriglie(this);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strMessaggio, ex.ToString(), ClsStrutture.enumTipoErrore.errore);
            }
        } 
        #endregion

        #region eventi griglia
        /// <summary>
        /// Last step of a status change typed into the "ddlStato" column. By the time this runs the
        /// binding has already written the new code into the bound item, so the stored record is
        /// read to get the old code to compare. Any exception raised here is caught and dropped
        /// without a message.
        /// </summary>
        private void grdConsolle_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            try
            {
                if (e.Column.Name == "ddlStato")
                {
                    if (e.Row.DataBoundItem != null)
                    {
                        ClsFE_Consolle item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;

                        string msgOperazioneNonCompleteEseguite = "";

                        // Reads the record as stored by ID_Record. When stored and edited codes
                        // differ, the edit is a real change; when they match, nothing is written.
                        ClsFE_Consolle itemDB = new ClsFE_Consolle().GetByPk(item.ID_Record);
                        if (itemDB.StatoCodice != item.StatoCodice && item.StatoCodice != "ARC") //Se archiviato non faccio niente.
                        {
                            // CambioStato receives the new code and collects text about steps it
                            // could not complete. On false that text goes into an e_614 warning;
                            // on true an e_615 informational message is shown.
                            if (item.CambioStato(item.StatoCodice, ref msgOperazioneNonCompleteEseguite) == false)
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_614_FE_Consolle_ErrorrCambioStato, ClsStrutture.enumTipoErrore.avvertimento, msgOperazioneNonCompleteEseguite);
                            }
                            else
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_615_FE_Consolle_CambioStatoModificatoResyncGriglia, ClsStrutture.enumTipoErrore.informativo);
                            }
                        }

                        // Cancels the grid editor after the change has been handled, in both the
                        // written and the unwritten case.
                        grdConsolle.EditorManager.CancelEdit();
                    }
                }

            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// Second step of the status-change pipeline; it runs before the new value is committed. It
        /// only acts on "ddlStato" with a non-null old value. Choosing "ARC" as the new code shows
        /// the e_616 error and cancels. When old and new codes differ, the user is asked to
        /// confirm, and answering NO also cancels.
        /// </summary>
        private void grdConsolle_CellValidating(object sender, CellValidatingEventArgs e)
        {
            try
            {
                if (e.Column.Name == "ddlStato")
                {
                    if (e.OldValue != null)
                    {
                        if (e.OldValue == "ARC")
                        { 
                            return;
                        }
                        else
                        {
                            // Compares the codes as strings. A null new value makes ToString
                            // throw, and the catch below then cancels the editor.
                            if (e.OldValue.ToString() != e.Value.ToString())
                            {
                                if (e.Value.ToString() == "ARC")
                                {
                                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_616_FE_Consolle_OperazioneAssolutamenteNonConsentitaUseDeleteFatturaElettronica);
                                    e.Cancel = true;
                                    grdConsolle.EditorManager.CancelEdit();
                                }

                                // The confirmation message gets the descriptions of both codes
                                // from ClsFE_Stati.GetDescrizioneStato, so the user sees the old
                                // and new state names rather than the raw codes.
                                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.e_145_FE_Consolle_CambioStatoConfermaCambioValoreDaA, ClsFE_Stati.GetDescrizioneStato(e.OldValue.ToString()), ClsFE_Stati.GetDescrizioneStato(e.Value.ToString())) == ClsGestioneMessaggi.DialogResultBF.NO)
                                {
                                    e.Cancel = true;
                                    grdConsolle.EditorManager.CancelEdit();
                                }
                            }
                        }
                    }

                }

            }
            catch (Exception ex)
            {
                // Any failure during validation closes the editor, so a half-checked value is not
                // left open in the cell.
                grdConsolle.EditorManager.CancelEdit();
            }
        }

        /// <summary>
        /// First gate for editing. Only data rows are affected, and on them only the "Selezionato"
        /// checkbox and the "ddlStato" status combo can be edited. Editing the status also needs an
        /// administrator login, the parameter from getAbilitaModicheStatoFE set to true, a bound
        /// item, and a current item whose code is not "ARC". Any exception cancels the edit.
        /// </summary>
        private void grdConsolle_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // A negative RowIndex means a non-data row, such as the header row; those rows are let
            // through without checks.
            if (e.RowIndex >= 0)
            {
                if (e.Column.Name != "Selezionato" && e.Column.Name != "ddlStato")
                    e.Cancel = true;
                else
                {
                    if (e.Column.Name == "ddlStato")
                    {
                        try
                        {
                            // The checks run from the cheapest to the one needing the bound item:
                            // role first, then the parameter, then the record's state.
                            if (ClsFramework.IsAmministratore == false)
                            {
                                e.Cancel = true;
                                return;
                            }
                            else
                            {
                                if (ClsParametri.getAbilitaModicheStatoFE() == false)
                                {
                                    e.Cancel = true;
                                    return;
                                }
                                else
                                {
                                    if (e.Row.DataBoundItem != null)
                                    {
                                        if (((ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem).StatoCodice == "ARC")
                                        {
                                            e.Cancel = true;
                                            return;
                                        }
                                    }
                                    else
                                        e.Cancel = true;
                                }
                            }
                        }
                        catch (Exception ex)
                        {
                            e.Cancel = true;
                            grdConsolle.EditorManager.CancelEdit();
                        }
                    }

                }
            }
        }
        #endregion

        #region eventi generici
        /// <summary>
        /// Accepts only digits and control characters such as backspace, so the row-limit box
        /// normally holds a whole number. A digit string beyond int range, for example
        /// "99999999999", still fails int.TryParse in LoadGriglia and gives a limit of 0.
        /// </summary>
        private void txtTopGriglia_KeyPress(object sender, KeyPressEventArgs e)
        {
            try
            {
                if (Char.IsDigit(e.KeyChar) == false && Char.IsControl(e.KeyChar) == false)
                    e.Handled = true;
            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// Reads notifications for the companies in the grid from the start date in
        /// txtDataInizioLettura. Steps: commit edits, parse the date, check that the selected rows
        /// share one state code, gather the company codes, run the read, then reload the grid only
        /// on success.
        /// </summary>
        private void btnControlloNotifiche_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                DateTime dataInizio = new DateTime();
                // A date the current culture cannot parse shows e_617 and stops before any company
                // list is built.
                if (DateTime.TryParse(this.txtDataInizioLettura.Text, out dataInizio) == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_617_FE_Consolle_DataErrataControlloSDI);
                    return;
                }

                //Controllo omogeneità ditta inf
                if (ChekSelezioneOmogenea() == false)
                {
                    // The check this message reports is ChekSelezioneOmogenea, which compares the
                    // state codes of the selected rows.
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_144_FE_Consolle_DitteinfNonOmogeneeNelleFattureSelezionate);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                // The company codes come from every loaded row, selected or not. For example, rows
                // with codes A, B and A give the list [A, B].
                List<string> ditte = GetDittaInformatita();
                // A null list means GetDittaInformatita hit an exception; both null and empty stop
                // here with the e_693 warning.
                if (ditte == null || ditte.Count <= 0)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_693_FE_Consolle_NotificheSDI_NessunaDittaTrovata);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                string msgOperazioneNonCompleteEseguite = "";
                Cursor.Current = Cursors.WaitCursor;

                // The checkbox state is passed as the last argument. A false result shows the
                // collected message and returns without reloading; a true result shows
                // "Elaborazione terminata" and reloads.
                if (Cls_FE_GestioneNotifiche.LetturaNotifiche(ditte, dataInizio, ref msgOperazioneNonCompleteEseguite, this.chkMantieniNotifiche.Checked) == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgOperazioneNonCompleteEseguite, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }
                else
                    ClsGestioneMessaggi.GeneraErrore(null, "", "Elaborazione terminata", ClsStrutture.enumTipoErrore.informativo);

                LoadGriglia();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Opens the notifications dialog for the current row's record, modally, and disposes it
        /// afterwards. With no current row, CurrentRow.DataBoundItem throws, and the empty catch
        /// ends the handler with no message.
        /// </summary>
        private void btnViewNotifiche_Click(object sender, EventArgs e)
        {
            try
            {
                // The new instance is only a placeholder; the dialog opens only when the current
                // row has a bound item, which replaces it.
                ClsFE_Consolle item = new ClsFE_Consolle(this);
                if (grdConsolle.CurrentRow.DataBoundItem != null)
                {
                    item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;
                    frm_FE_Notifiche View = new frm_FE_Notifiche(item);
                    View.ShowDialog();
                    View.Dispose();
                }
            }
            catch (Exception ex)
            {

            }
        }

        /// <summary>
        /// EndEdit commits a pending cell edit before the note editor opens for the current row.
        /// </summary>
        private void btnNote_Click(object sender, EventArgs e)
        {
            grdConsolle.EndEdit();
            VisualizzaNote();
        }

        /// <summary>
        /// Same steps as btnViewNotifiche_Click: the notifications dialog opens modally for the
        /// current row's record, and any exception is dropped.
        /// </summary>
        private void btnNotifiche_Click(object sender, EventArgs e)
        {
            try
            {
                ClsFE_Consolle item = new ClsFE_Consolle(this);
                if (grdConsolle.CurrentRow.DataBoundItem != null)
                {
                    item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;
                    frm_FE_Notifiche View = new frm_FE_Notifiche(item);
                    View.ShowDialog();
                    View.Dispose();
                }
            }
            catch (Exception ex)
            {

            }
        }

        /// <summary>
        /// Sends documents to SDI: commit edits, check that the selected rows share one state code,
        /// build the send list, ask for confirmation with the count, call InvioSdi, show its
        /// outcome and reload.
        /// </summary>
        private void btnInvioSDI_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                //Controllo omogeneità ditta inf
                if (ChekSelezioneOmogenea() == false)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_144_FE_Consolle_DitteinfNonOmogeneeNelleFattureSelezionate);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                //Prendo la lista dei document
                List<DocumentoFE> listaDoc = new List<DocumentoFE>();
                bool bTrovatiManuali = false;
                // GetListaDocToSdi takes selected rows in "FIR" or "ARC" state with admin
                // permission on the document. When none qualify it tries the current row, but only
                // if that row is in "FIR" state.
                listaDoc = GetListaDocToSdi(ref bTrovatiManuali);
                if (listaDoc.Count <= 0)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_142_FE_Consolle_ControlloDocSelezionati);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                // The confirmation shows the number of documents; answering NO returns before
                // anything is sent.
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.e_143_FE_Consolle_ControlloNDocSelezionati, listaDoc.Count.ToString()) == ClsGestioneMessaggi.DialogResultBF.NO)
                    return;

                int idConsolle = 0;
                string msgOperazioneNonCompleteEseguite = "";
                Cursor.Current = Cursors.WaitCursor;

                // InvioSdi reports through its ref arguments: collected warnings in the message,
                // and an id through idConsolle that is shown in the e_618 message when above 0.
                Cls_FE_GestioneNotifiche.InvioSdi(listaDoc, ref idConsolle, ref msgOperazioneNonCompleteEseguite);

                
                if (string.IsNullOrEmpty(msgOperazioneNonCompleteEseguite) == false)
                    ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite, ClsStrutture.enumTipoErrore.avvertimento);

                if (idConsolle > 0)
                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_618_FE_Consolle_InvioSdi_Effettuati, ClsStrutture.enumTipoErrore.informativo, idConsolle.ToString());

                // The grid is reloaded after a completed send even if warnings were shown, so
                // states changed by the send appear.
                LoadGriglia();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            // Closing raises FormClosed, which saves the form size and grid layout.
            this.Close();
        }

        private void btnFiltra_Click(object sender, EventArgs e)
        {
            // Drops any filter list, including one passed to the constructor, and resets the
            // filter control. The reload with true does not put back the grid's own column
            // filters, so the grid shows up to the row limit with no filtering.
            filtriFeImpostati = null;
            this.uC_FE_FiltroConsolle1.ResetFiltro();
            LoadGriglia(true);
        }

        private void cmdSelezionaTutti_Click(object sender, EventArgs e)
        {
            // Ticks every row that cambiaSeleziona reaches; the next line's handler clears them
            // the same way.
            cambiaSeleziona(true);
        }

        private void btnDeseleziona_Click(object sender, EventArgs e)
        {
            cambiaSeleziona(false);
        }

        private void btnVisualizza_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Commits a pending checkbox edit so the selection read by VisualizzaSeleziona
                // includes it.
                this.grdConsolle.EndEdit();
                VisualizzaSeleziona();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally { Cursor.Current = Cursors.Default; }
        }

        /// <summary>
        /// Deletes the records of the selected documents after a same-state check and a
        /// confirmation. Failures during deletion are gathered into one message and shown after the
        /// loop, and the grid is reloaded.
        /// </summary>
        private void btnElimina_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                //Controllo omogeneità ditta inf
                if (ChekSelezioneOmogenea() == false)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_144_FE_Consolle_DitteinfNonOmogeneeNelleFattureSelezionate);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                // Read-write request with bSoloArchiviati false: selected rows in state "ARC",
                // "FIR", "AMC" or "SCA" on which the user has any permission other than none. With
                // no qualifying selection, the current row is checked the same way.
                List<Documento> listaDoc = GetListaDoc(ClsStrutture.enumPermessi.p_READWRITE, false);
                if (listaDoc.Count <= 0)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_141_FE_Consolle_ControlloDocSelezionati);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.e_138_FE_Consolle_ControlloNDocSelezionati, listaDoc.Count.ToString()) == ClsGestioneMessaggi.DialogResultBF.NO)
                    return;

                string msgOperazioneNonCompleteEseguite = "";

                bool bTrovatiManualiDaNoncancellare = false;

                Cursor.Current = Cursors.WaitCursor;
                // Each record is read again by category and document key before being deleted.
                // Delete appends its failure text to the shared message string, so problems from
                // all documents are shown together.
                for (int i = 0; i < listaDoc.Count; i++)
                {
                    ClsFE_Consolle item = new ClsFE_Consolle();
                    item = item.GetByPkDocumento(listaDoc[i].idCategoria, listaDoc[i].idDocumento);
                    item.Delete(false, false, ref msgOperazioneNonCompleteEseguite);
                }

                if (string.IsNullOrEmpty(msgOperazioneNonCompleteEseguite) == false)
                    ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite, ClsStrutture.enumTipoErrore.avvertimento);


                if (bTrovatiManualiDaNoncancellare == true)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_1134_DEGC_ConsolleFattureElettronicheFilesManualiNonCancellabili);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                }

                // Reloads even when some deletions failed, so rows that were removed disappear.
                LoadGriglia();
            }
            catch (Exception ex)
            {
                // Any exception from the steps above ends the handler with the e_619 warning,
                // which carries the exception text.
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_619_FE_Consolle_BtnElimina_Errore, ClsStrutture.enumTipoErrore.avvertimento, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Signs documents: check the machine is enabled for the signing module, build the list,
        /// open the sign login dialog, then mark each signed document's record with the state code
        /// "FIR". Only archived rows qualify, so this handler moves records from "ARC" to "FIR".
        /// </summary>
        private void btnFirma_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                ClsSecurity security = new ClsSecurity(null);
                if (security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.genSignatureServerHR) == false)
                {
                    string strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_694_FE_Consolle_btnFirma_ComputerNonAbilitato, security.GetNomeModuloFromId(ClsStrutture.enumModuli.genSignatureServerHR));
                    ClsGestioneMessaggi.GeneraErrore(null, "", strErrore, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                // bSoloArchiviati true with bDelete false: only selected rows whose code is "ARC"
                // and whose StatoDocEasy is empty qualify. An "ARC" row with StatoDocEasy set
                // returns false from GetIsAggiungibile in this mode.
                List<Documento> listaDoc = GetListaDoc(ClsStrutture.enumPermessi.p_READWRITE, true);
                if (listaDoc.Count <= 0)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_35_FE_Consolle_btnFirma_NessunDocSelezionatoValido);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                //passo il form corrente come sender per generare l'errore nel gestore sender corretto
                new ClsRALVENIAParametri().senderPerGestore = this;
                ClsRALVENIAParametri.GetRecordParametri();

                // The dialog gets the list of documents to sign, and after it closes lDocsFirmati
                // holds the documents that were signed.
                frm_DigitaSignLogin view = new frm_DigitaSignLogin(listaDoc, false);
                view.ShowDialog();

                Cursor.Current = Cursors.WaitCursor;
                List<Documento> lDocsFirmati = view.lDocsFirmati;

                // When nothing was signed, no record is updated and the grid is not reloaded.
                if (lDocsFirmati != null && lDocsFirmati.Count > 0)
                {
                    string msgOperazioneNonCompleteEseguite = "";
                    foreach (Documento documento in lDocsFirmati)
                    {
                        ClsFE_Consolle item = new ClsFE_Consolle();
                        // The record is read again by category and document key so that the update
                        // acts on the stored record rather than on the grid item.
                        item = item.GetByPkDocumento(documento.idCategoria, documento.idDocumento);
                        item.StatoCodice = "FIR";
                        item.Update(ref msgOperazioneNonCompleteEseguite);
                    }
                    LoadGriglia();
                }

                view.Dispose();

                return;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_620_FE_Consolle_btnFirma_Errore, ClsStrutture.enumTipoErrore.avvertimento, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Removes the signature from selected signed documents and sets their records back to
        /// "ARC", reversing btnFirma_Click. It checks the machine's signing module, the same-state
        /// rule, the absence of manual records, the list size and the user's confirmation, in that
        /// order, before changing anything.
        /// </summary>
        private void btnEliminaFirmato_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                ClsSecurity security = new ClsSecurity(null);
                if (security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.genSignatureServerHR) == false)
                {
                    string strErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_694_FE_Consolle_btnFirma_ComputerNonAbilitato, security.GetNomeModuloFromId(ClsStrutture.enumModuli.genSignatureServerHR));
                    ClsGestioneMessaggi.GeneraErrore(null, "", strErrore, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                //Controllo omogeneità ditta inf
                if (ChekSelezioneOmogenea() == false)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_144_FE_Consolle_DitteinfNonOmogeneeNelleFattureSelezionate);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                //Prendo la lista dei document
                List<DocumentoFE> listaDoc = new List<DocumentoFE>();
                bool bTrovatiManuali = false;
                // GetListaDocFirmati takes selected "FIR" rows with admin permission on the
                // document, or the current "FIR" row when none qualify, and flags whether any of
                // them has TipoArchiviazione "M".
                listaDoc = GetListaDocFirmati(ref bTrovatiManuali);

                // A single manual record among the chosen rows stops the whole operation with
                // e_695 before any signature is removed.
                if (bTrovatiManuali == true)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_695_FE_Consolle_btnEliminaFirmato_trovatimanuali);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }
                if (listaDoc.Count <= 0)
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_142_FE_Consolle_ControlloDocSelezionati);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                    return;
                }

                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.e_139_FE_Consolle_EliminaFirmato_Eseguire, listaDoc.Count.ToString()) == ClsGestioneMessaggi.DialogResultBF.NO)
                    return;

                string msgOperazioneNonCompleteEseguite = "";

                Cursor.Current = Cursors.WaitCursor;
                for (int i = 0; i < listaDoc.Count; i++)
                {
                    // The stored document is loaded to check IsFirmato; only signed files go on to
                    // DeleteFirmatoByFE, and each skipped or failed file adds a line naming its
                    // category and document to the message.
                    ClsDocumento doc = ClsDocumento.GetDocumentoById(listaDoc[i].idCategoria, listaDoc[i].idDocumento, false);
                    if (doc.IsFirmato)
                    {
                        if (doc.DeleteFirmatoByFE() == false)
                            msgOperazioneNonCompleteEseguite += string.Format("Attenzione errore nella cancellazione della firma del  file . Categoria: {0} Documento: {1}", listaDoc[i].idCategoria, listaDoc[i].idDocumento) + System.Environment.NewLine;
                        else
                        {
                            ClsFE_Consolle item = new ClsFE_Consolle();
                            item = item.GetByPkDocumento(listaDoc[i].idCategoria, listaDoc[i].idDocumento);
                            // The state becomes "ARC" only after the signature was removed, so a
                            // failed removal leaves the record in its "FIR" state.
                            item.StatoCodice = "ARC";
                            item.Update(ref msgOperazioneNonCompleteEseguite);
                        }
                    }
                    else
                        msgOperazioneNonCompleteEseguite += string.Format("Attenzione il file non è firmato. Categoria: {0} Documento: {1}", listaDoc[i].idCategoria, listaDoc[i].idDocumento) + System.Environment.NewLine;
                }

                // All per-document failures, and any text added by Update, are shown as one
                // warning before the reload.
                if (string.IsNullOrEmpty(msgOperazioneNonCompleteEseguite) == false)
                    ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite, ClsStrutture.enumTipoErrore.avvertimento);

                LoadGriglia();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_620_FE_Consolle_btnFirma_Errore, ClsStrutture.enumTipoErrore.avvertimento, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Builds a printable preview for the current row only. The document is fetched by category
        /// and key, its file is downloaded, and StampaHtml turns it into a file whose path comes
        /// back in pathFilePdfInvio. That path opens in frm_FE_ViewHtml. When the download returns
        /// false, nothing is shown.
        /// </summary>
        private void btnStampaPdf_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                ClsFE_Consolle item = new ClsFE_Consolle(this);

                if (grdConsolle.CurrentRow.DataBoundItem != null)
                {
                    item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;
                    // Both the category and the record key are needed to locate the document;
                    // without them the e_624 message is shown.
                    if (item.ChiaveRecordCategoria.HasValue && item.CodiceCategoria.HasValue)
                    {
                        Cursor.Current = Cursors.WaitCursor;
                        ClsDocumento doc = ClsDocumento.GetDocumentoById(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value, false);
                        if (doc.DowloadFile() == true)
                        {
                            string pathFile = doc.PathCompletoFileDowload;
                            string FILE_NAME_ORIGINALE_WITH_EXTENSION = item.NomeFileOriginale;

                            string pathFilePdfInvio = "";
                            string msgOperazioneNonCompleteEseguite = "";

                            int idCategoria = 0;
                            int idDocumento = 0;

                            // The ids passed to StampaHtml default to 0 when the document has no
                            // category or document id.
                            if (doc != null)
                            {
                                if (doc.IdCategoria != null)
                                    idCategoria = doc.IdCategoria.Value;
                                if (doc.IdDocumento != null)
                                    idDocumento = doc.IdDocumento.Value;
                            }

                            if (Cls_FE_GestioneNotifiche.StampaHtml(pathFile, FILE_NAME_ORIGINALE_WITH_EXTENSION, ref pathFilePdfInvio, ref msgOperazioneNonCompleteEseguite, false, idCategoria, idDocumento))
                            {
                                frm_FE_ViewHtml view = new frm_FE_ViewHtml(pathFilePdfInvio);
                                view.WindowState = FormWindowState.Normal;
                                // The preview becomes a child of the same MDI parent as this form
                                // and is shown without blocking, so several previews can stay
                                // open.
                                view.MdiParent = this.MdiParent;
                                view.Show();
                            }
                            else
                                ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite, ClsStrutture.enumTipoErrore.avvertimento);

                        }
                    }
                    else
                        ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_624_Modifica_Doc_NESSUN_DOC_SELEZIONATO);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Opens the viewer on the current row's document, but only for records with
        /// TipoArchiviazione "M" that are in state "ARC". Other archiving types get a warning, and
        /// manual records in another state get an informational message. An exception shows its
        /// Message rather than its full text.
        /// </summary>
        private void btnModifica_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                ClsFE_Consolle item = new ClsFE_Consolle(this);
                if (grdConsolle.CurrentRow != null)
                {
                    if (grdConsolle.CurrentRow.DataBoundItem != null)
                    {
                        item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;

                        if (item.TipoArchiviazione == "M")
                        {
                            if (item.StatoCodice != "ARC")
                            {
                                string msg = "E' possibile modificare solo i file inseriti manualmente e in stato di archiviati. ";
                                ClsGestioneMessaggi.GeneraErrore(this, null, msg, ClsStrutture.enumTipoErrore.informativo);
                                return;
                            }

                            // The viewer opens only when both keys are present and the document
                            // lookup returns an object; otherwise the handler ends without a
                            // message.
                            if (item.ChiaveRecordCategoria.HasValue)
                            {
                                if (item.CodiceCategoria.HasValue)
                                {
                                    Cursor.Current = Cursors.WaitCursor;
                                    ClsDocumento doc = ClsDocumento.GetDocumentoById(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value, false);
                                    if (doc != null)
                                    {
                                        frm_Visualizzatore view = new frm_Visualizzatore(doc);
                                        view.WindowState = FormWindowState.Normal;
                                        view.ShowDialog();
                                        view.Dispose();
                                    }


                                }
                            }
                        }
                        else
                        {
                            string msg = "E' possibile modificare solo i file inseriti manualmente. ";
                            ClsGestioneMessaggi.GeneraErrore(this, null, msg, ClsStrutture.enumTipoErrore.avvertimento);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                string msg = "Errore nella gestione del file. Err: " + ex.Message;
                ClsGestioneMessaggi.GeneraErrore(this, null, msg, ClsStrutture.enumTipoErrore.avvertimento);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Toggles the filter panel. Opening it resets the filter control and shows the apply
        /// button; closing it hides the button. Closing leaves filtriFeImpostati unchanged, so a
        /// filter applied earlier stays in effect on later reloads until btnFiltra_Click clears it.
        /// Any exception is dropped.
        /// </summary>
        private void btnFiltro_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "btnFiltro_Click";
            string strMessaggio = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_FE_Consolle));

                if (splitPanel3.Collapsed == true)
                {
                    splitPanel3.Collapsed = false;
                    // The button image and tooltip are swapped so that they describe the next
                    // click: close when the panel is open, open when it is collapsed.
                    this.btnFiltro.Image = global::TelerikWinFormGriglie.Properties.Resources.ChiudiIlPannelloFiltri__rollOver_;
                    this.btnFiltro.ToolTipText = "Chiudi pannello filtro";
                    btnApplicaFiltriImpostati.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                    this.uC_FE_FiltroConsolle1.ResetFiltro();
                }
                else
                {
                    this.btnFiltro.Image = global::TelerikWinFormGriglie.Properties.Resources.ApriIlPannelloFiltri__rollOver_;
                    splitPanel3.Collapsed = true;
                    this.btnFiltro.ToolTipText = "Apri pannello filtro";
                    btnApplicaFiltriImpostati.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                }
            }
            catch (Exception ex)
            {
            }
        }

        private void btnApplicaFiltriImpostati_Click(object sender, EventArgs e)
        {
            // Takes the filter list from the filter control and reloads. LoadGriglia() passes
            // false, so the grid's own column filters are put back on top of it.
            filtriFeImpostati = this.uC_FE_FiltroConsolle1.GetFiltriImpostati();
            LoadGriglia();
        }

        /// <summary>
        /// Collects the ID_Record values of the selected rows that are manual records, skipping
        /// rows without an id, and passes them to the company-change dialog. With none, the e_1001
        /// warning is shown instead.
        /// </summary>
        private void btnCambioDittaImpInf_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                List<int> listaIdRecord = new List<int>();
                foreach (ClsFE_Consolle item in collConsolle)
                {
                    if (item.Selezionato && item.TipoArchiviazione == "M")
                    {
                        if (item.ID_Record.HasValue)
                        {
                            listaIdRecord.Add(item.ID_Record.Value);
                        }
                    }
                }

                if (listaIdRecord.Count > 0)
                {
                    frm_FE_CambioDittaImpInf frmChooser = new frm_FE_CambioDittaImpInf(listaIdRecord);
                    frmChooser.ShowDialog();

                    // The grid is reloaded with bResetFiltro true after the dialog closes,
                    // whatever the user chose in it; column filters are not put back by this
                    // reload.
                    LoadGriglia(true);
                    frmChooser.Dispose();
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_1001_FE_Consolle_CambioDittaImpFiltroSelezioneNessunFileLecito, ClsStrutture.enumTipoErrore.avvertimento);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Attaches a notification file chosen from disk to the current row's record through
        /// ValorizzaNotificaManuale, then reports the result with e_631 or e_632. The grid is not
        /// reloaded here, so state changes from the import appear only on the next reload.
        /// </summary>
        private void btnAddNotifica_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                ClsFE_Consolle item = new ClsFE_Consolle(this);
                if (grdConsolle.CurrentRow != null)
                {
                    if (grdConsolle.CurrentRow.DataBoundItem != null)
                    {
                        item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;

                        this.oFDXmlImport.Multiselect = false;
                        this.oFDXmlImport.Filter = "XML files (*.xml)|*.xml;XML files firmati (*.p7m)|*.*;All files (*.*)|*.*";
                        // Cancelling the file dialog returns at once; the finally block still
                        // resets the cursor.
                        if (this.oFDXmlImport.ShowDialog() != System.Windows.Forms.DialogResult.OK)
                            return;

                        string msgOperazioneNonCompleteEseguite = "";
                        Cursor.Current = Cursors.WaitCursor;
                        if (Cls_FE_GestioneNotifiche.ValorizzaNotificaManuale(item, this.oFDXmlImport.FileName, true, ref msgOperazioneNonCompleteEseguite) == true)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_631_FE_Consolle_EsitoImportNotificheSdiManualeOK, ClsStrutture.enumTipoErrore.informativo);
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_632_FE_Consolle_EsitoImportNotificheSdiManualeNO, ClsStrutture.enumTipoErrore.avvertimento, msgOperazioneNonCompleteEseguite);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// The button for this handler starts collapsed in the designer. All checks and work happen
        /// in ElaboraFattureSelezionate.
        /// </summary>
        private void btnAggiornaStatoSDI_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                ElaboraFattureSelezionate();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Replaces the current row's record with a fresh manual import. The checks run in this
        /// order: the record must have an id, IsFatturaElettronicaModificabile must allow the
        /// change, and ImportManuale must create a new record. Only then is the old record deleted
        /// and its notifications moved to the new id, so a cancelled or failed import leaves the
        /// old record untouched.
        /// </summary>
        private void commandBarButton1_Click(object sender, EventArgs e)
        {
            try
            {
                ClsFE_Consolle item = new ClsFE_Consolle(this);
                if (grdConsolle.CurrentRow != null)
                {
                    if (grdConsolle.CurrentRow.DataBoundItem != null)
                    {
                        item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;
                        if (item.ID_Record == null)
                            return;

                        string msgOperazioneNonCompleteEseguite = "";
                        if(ClsFE_Consolle.IsFatturaElettronicaModificabile(item.ID_Record.Value, false, ref msgOperazioneNonCompleteEseguite) == false)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite.ToString());
                            return;
                        }

                        int idConsolle_old = item.ID_Record.Value;
                        int idConsolle_new = 0;
                        ImportManuale(ref idConsolle_new);
                        // ImportManuale sets the id only when the import succeeds, so 0 here means
                        // the user cancelled or the import failed.
                        if (idConsolle_new == 0)
                            return;

                        if (item.Delete(true, true, ref msgOperazioneNonCompleteEseguite) == false)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite.ToString());
                            return;
                        }
                        LoadGriglia();

                        // Notifications of the old record are reassigned to the new id after the
                        // old record is deleted; a failure is reported but does not undo the
                        // import.
                        if(ClsFE_Consolle_Notifiche.SetNotificheObsoleteToNewIdRecord(idConsolle_old, idConsolle_new, ref msgOperazioneNonCompleteEseguite) == false)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite.ToString());
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
        }

        /// <summary>
        /// Imports an XML file by hand. When the AbilitaRipetitivitaImportFattureFE parameter is
        /// "S" for this company and login, and exactly one selected row is a manual record, that
        /// record is replaced: the new one is imported first, then the old one is deleted and its
        /// notifications are moved to the new id. In all other cases the file is imported as a new
        /// record.
        /// </summary>
        private void btnImport_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                int idConsolle_new = 0;
                int idConsolle_old = 0;

                string sAbilitaRipetitivitaFE = "";
                // The parameter value is trimmed and compared without regard to case, so "s" and "
                // S " both enable replacement.
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.AbilitaRipetitivitaImportFattureFE,
                    ClsFramework.CodiceDitta, ClsFramework.Login, out sAbilitaRipetitivitaFE) && sAbilitaRipetitivitaFE.Trim().ToLower() == "S".ToLower())
                {
                    //allora posso abilitare la modifica della fatture esistente con l'import manuale
                    ClsFE_Consolle itemFENew=null;
                    foreach (ClsFE_Consolle item in this.collConsolle)
                    {
                        if (item.Selezionato && item.Selezionato == true)
                        {
                            if (itemFENew==null)
                            {
                                itemFENew = item;
                            }
                            else
                            {
                                // A second selected row cancels the choice and ends the scan. For
                                // example, with two ticked rows no record is replaced and the
                                // import creates a new one.
                                itemFENew = null;
                                break;
                            }
                        }
                    }

                    if (itemFENew != null)
                    {
                        // Only manual records can be replaced; a single selected row of another
                        // archiving type leaves idConsolle_old at 0.
                        if(itemFENew.TipoArchiviazione == "M")
                        {
                            if (itemFENew.ID_Record.HasValue)
                                idConsolle_old = itemFENew.ID_Record.Value;
                        }
                    }
                }

                string msgOperazioneNonCompleteEseguite = "";

                // When a record is to be replaced, it must pass IsFatturaElettronicaModificabile
                // before the file dialog opens; a refusal shows the collected message and stops.
                if (idConsolle_old > 0)
                {
                    if (ClsFE_Consolle.IsFatturaElettronicaModificabile(idConsolle_old, false, ref msgOperazioneNonCompleteEseguite) == false)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite.ToString());
                        return;
                    }
                }

                // Runs in every case. When no old record was chosen, the import simply adds a new
                // record and the block below is skipped.
                ImportManuale(ref idConsolle_new);
                if(idConsolle_old > 0 && idConsolle_new > 0)
                {
                    //creato il nuovo record, elimino la fattura precedente.
                    //N.B. le notifiche SDI vengono gestite diversamente se la stessa fattura viene riimportata manualmente
                    ClsFE_Consolle itemFENew = new ClsFE_Consolle();
                    // The old record is read again by its id. When the lookup returns null, the
                    // delete is skipped but the notifications are still moved to the new id.
                    itemFENew = itemFENew.GetByPk(idConsolle_old);

                    if(itemFENew != null)
                    {
                        if (itemFENew.Delete(true, true, ref msgOperazioneNonCompleteEseguite) == false)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite.ToString());
                            return;
                        }
                        LoadGriglia();
                    }

                    if (ClsFE_Consolle_Notifiche.SetNotificheObsoleteToNewIdRecord(idConsolle_old, idConsolle_new, ref msgOperazioneNonCompleteEseguite) == false)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite.ToString());
                    }
                }
                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Sends the selected records through the helper object de. ChekPreInvioDocEasy checks the
        /// whole collection and fills the company code and the document list; a false result ends
        /// the handler. After confirmation with the count, the number of records sent is reported
        /// and the grid is reloaded.
        /// </summary>
        private void btnInvioFattureDocEasy_Click(object sender, EventArgs e)
        {
            string msgOperazioneNonCompleteEseguite = "";
            string codiceDitta = "";

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                List<DocumentoFE> docList = new List<DocumentoFE>();
                // The send passes true here as the last argument of the pre-check, while
                // btnControlloStatoDoceEasy_Click passes false.
                bool bIfUpdate = true;

                if (FE_Utility.ChekPreInvioDocEasy(this.collConsolle, true, true, ref codiceDitta, ref docList, ref msgOperazioneNonCompleteEseguite, bIfUpdate) == false)
                    return;

                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.e_159_FE_Consolle_Invio_To_DocEasy_Conferma_Num_Doc_Selezionati, docList.Count.ToString()) == ClsGestioneMessaggi.DialogResultBF.NO)
                    return;

                Cursor.Current = Cursors.WaitCursor;
                int numRecordFileImportati = 0;

                doceasy de = new doceasy();
                de.DocEasy_InvioFatture(docList, codiceDitta, ref numRecordFileImportati, ref msgOperazioneNonCompleteEseguite);

                if (string.IsNullOrEmpty(msgOperazioneNonCompleteEseguite) == false)
                    ClsGestioneMessaggi.GeneraErrore(this, null, msgOperazioneNonCompleteEseguite.ToString());

                // The e_633 message appears only when the send reports at least one record sent;
                // collected warnings are shown first.
                if (numRecordFileImportati > 0)
                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_633_FE_Consolle_Invio_To_DocEasy_Num_Doc_Ok, ClsStrutture.enumTipoErrore.informativo, numRecordFileImportati.ToString());

                LoadGriglia();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Checks the state of the selected records through the helper object de, after the same
        /// pre-check used for sending. Any text left in MsgOperazionePostErrore is shown with
        /// e_632, otherwise e_631 reports success, and the grid is reloaded in both cases.
        /// </summary>
        private void btnControlloStatoDoceEasy_Click(object sender, EventArgs e)
        {
            string msgOperazioneNonCompleteEseguite = "";
            string codiceDitta = "";
            string MsgOperazionePostErrore = "";
            List<DocumentoFE> docList = new List<DocumentoFE>();

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                grdConsolle.EndEdit();
                bool bIfUpdate = false;

                if (FE_Utility.ChekPreInvioDocEasy(this.collConsolle, true, false, ref codiceDitta, ref docList, ref msgOperazioneNonCompleteEseguite, bIfUpdate) == false)
                    return;

                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.e_160_FE_Consolle_DocEasy_ControlloStato_Num_Doc_Selezionati, docList.Count.ToString()) == ClsGestioneMessaggi.DialogResultBF.NO)
                    return;

                Cursor.Current = Cursors.WaitCursor;

                doceasy de = new doceasy();
                de.DocEasy_CheckStatoFattureDocEasy(docList, codiceDitta, ref MsgOperazionePostErrore);

                if (string.IsNullOrEmpty(MsgOperazionePostErrore) == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_632_FE_Consolle_EsitoImportNotificheSdiManualeNO, ClsStrutture.enumTipoErrore.avvertimento, MsgOperazionePostErrore);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_631_FE_Consolle_EsitoImportNotificheSdiManualeOK, ClsStrutture.enumTipoErrore.informativo);
                }

                LoadGriglia();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
        #endregion

        #region metodi generici
        /// <summary>
        /// Shared by the import handlers. It asks for a file, parses it with
        /// GetDocFatturaElettronicaImportManuale into a document plus company and type details,
        /// shows the document in the viewer, and, if the viewer returned a stored document with a
        /// nonzero id, creates the console record through AggiornaConsollePostImport. idConsolle is
        /// written only on that last path, so callers start it at 0 and read 0 as nothing imported.
        /// </summary>
        private void ImportManuale(ref int idConsolle)
        {
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                this.oFDXmlImport.Multiselect = false;
                // Multiselect is turned off; the file filter is not set here, so the dialog keeps
                // whatever filter it already has.
                if (this.oFDXmlImport.ShowDialog() != System.Windows.Forms.DialogResult.OK)
                    return;

                Cursor.Current = Cursors.WaitCursor;

                string msgOperazioneNonCompleteEseguite = "";
                ClsDocumento doc = new ClsDocumento(null);
                string msgInfoAziendale = "";
                bool bRecuperatoDocInfoAziendali = false;
                ClsFE_TipoDocumento tipoDocumento = new ClsFE_TipoDocumento();

                // These output values are filled by the parse call but not read again in this
                // method.
                DateTime DocDataOUT = new DateTime();
                string DocNumOUT = "";
                string DocTipoOUT = "";
                string DocClienteOUT = "";
                string DocClienteRagioneSocialeOUT = "";
                string DocSerieOUT = "";
                string DocExtraOUT = "";

                // A false result ends the import before the viewer opens; the parse call's
                // messages stay in msgOperazioneNonCompleteEseguite and are not shown here.
                if (ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(this.oFDXmlImport.FileName, true, false, ref msgInfoAziendale, ref bRecuperatoDocInfoAziendali, ref tipoDocumento, ref msgOperazioneNonCompleteEseguite, ref doc, ref DocDataOUT, ref DocNumOUT, ref DocTipoOUT, ref DocClienteOUT, ref DocClienteRagioneSocialeOUT, ref DocSerieOUT, ref DocExtraOUT, true) == false)
                    return;
            
                frm_Visualizzatore view = new frm_Visualizzatore(doc);
                view.WindowState = FormWindowState.Normal;
                view.ShowDialog();

                if (view.docFatturaElettronicaXml != null)
                {
                    // The viewer sets docFatturaElettronicaXml after the document is stored; a
                    // null object or an id of 0 means nothing was stored, so no console record is
                    // created.
                    if (view.docFatturaElettronicaXml.IdDocumento != null && view.docFatturaElettronicaXml.IdDocumento != 0)
                    {
                        idConsolle = 0;
                        if (ClsFE_Consolle.AggiornaConsollePostImport(true, msgInfoAziendale, bRecuperatoDocInfoAziendali, tipoDocumento, view.docFatturaElettronicaXml, ref idConsolle, ref msgOperazioneNonCompleteEseguite)== true)
                        {
                            // The grid is reloaded only when the console record was written;
                            // callers that replace a record reload again after deleting the old
                            // one.
                            LoadGriglia();
                        }
                          
                    }
                }

                view.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_632_FE_Consolle_EsitoImportNotificheSdiManualeNO, ClsStrutture.enumTipoErrore.avvertimento, ex.ToString());
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }

        }

        /// <summary>
        /// Returns the distinct CodiceDittaImprontaInformatica values of every loaded row, in load
        /// order, selected or not. A null code can appear once as an entry. Any exception returns
        /// null, which the caller treats like an empty list.
        /// </summary>
        private List<string> GetDittaInformatita()
        {
            try
            {
                List<string> ret = new List<string>();

                foreach (ClsFE_Consolle item in collConsolle)
                {
                    if (!ret.Contains(item.CodiceDittaImprontaInformatica))
                        ret.Add(item.CodiceDittaImprontaInformatica);
                }

                return ret;
            }
            catch (Exception ex)
            {
                return null;
            }
        }

        /// <summary>
        /// Opens the note editor for the current row's record and waits for it to close. The edited
        /// note is copied into the "Note" cell, and then the grid is reloaded from storage, which
        /// replaces that row with fresh data.
        /// </summary>
        private void VisualizzaNote()
        {
            try
            {
                ClsFE_Consolle item = new ClsFE_Consolle(this);
                if (grdConsolle.CurrentRow.DataBoundItem != null)
                {
                    item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;
                    frm_FE_Consolle_EditNote View = new frm_FE_Consolle_EditNote(item);
                    View.ShowDialog();
                    grdConsolle.CurrentRow.Cells["Note"].Value = item.Note;
                    LoadGriglia();

                    View.Dispose();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "VisualizzaNote()", ex.ToString());
            }
        }

        /// <summary>
        /// Returns true when all selected rows share one state code, compared after trimming and
        /// upper-casing. For example, "FIR" and " fir" match, while "FIR" and "ARC" give false.
        /// With zero or one selected row the result is true. A selected row with a null StatoCodice
        /// throws, and the caller's catch reports it.
        /// </summary>
        private bool ChekSelezioneOmogenea()
        {
            string stato = "";
            foreach (ClsFE_Consolle item in collConsolle)
            {
                if (item.Selezionato)
                {
                    // An empty reference code means no code has been taken yet, so a selected row
                    // whose code trims to empty does not become the reference; the next selected
                    // row does.
                    if (stato == "")
                        stato = item.StatoCodice.Trim().ToUpper();
                    else
                    {
                        if (stato != item.StatoCodice.Trim().ToUpper())
                            return false;
                    }
                }
            }

            return true;
        }

        private List<Documento> GetListaDoc(ClsStrutture.enumPermessi tipo, bool bSoloArchiviati)
        {
            // Overload with bDelete false, so an "ARC" row that has StatoDocEasy set is not
            // accepted when only archived rows are requested.
            return GetListaDoc(tipo, bSoloArchiviati, false);
        }

        /// <summary>
        /// Builds the document list from the selected rows that pass GetIsAggiungibile and have
        /// both keys. The permission rule depends on tipo: a read-write request accepts any
        /// permission other than none, while an admin request accepts only admin permission. When
        /// no selected row qualifies, which includes a selection where every row failed the checks,
        /// the current row is tried instead. Any exception returns an empty list.
        /// </summary>
        private List<Documento> GetListaDoc(ClsStrutture.enumPermessi tipo, bool bSoloArchiviati, bool bDelete)
        {
            try
            {
                List<Documento> docList = new List<Documento>();

                foreach (ClsFE_Consolle item in collConsolle)
                {
                    if (item.Selezionato && GetIsAggiungibile(bSoloArchiviati, item, bDelete))
                    {
                        if (item.CodiceCategoria != null)
                        {
                            if (item.ChiaveRecordCategoria != null)
                            {
                                ClsStrutture.enumPermessi PermessoCategoria = ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value);
                                // For example, with tipo p_READWRITE a document with p_ADMIN
                                // permission passes the first condition, while one with p_NONE
                                // fails both conditions.
                                if ((PermessoCategoria != ClsStrutture.enumPermessi.p_NONE && tipo == ClsStrutture.enumPermessi.p_READWRITE) || (PermessoCategoria == ClsStrutture.enumPermessi.p_ADMIN && tipo == ClsStrutture.enumPermessi.p_ADMIN))
                                {
                                    docList.Add(new Documento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value));
                                }
                            }
                        }
                    }
                }
                if (docList.Count == 0)
                {
                    ClsFE_Consolle item = new ClsFE_Consolle(this);

                    if (grdConsolle.CurrentRow.DataBoundItem != null)
                    {
                        item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;
                        if (GetIsAggiungibile(bSoloArchiviati, item, bDelete))
                        {
                            // The current-row branch reads the keys' Value without null checks; a
                            // row missing either key throws, and the catch returns an empty list.
                            ClsStrutture.enumPermessi PermessoCategoria = ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value);
                            if ((PermessoCategoria != ClsStrutture.enumPermessi.p_NONE && tipo == ClsStrutture.enumPermessi.p_READWRITE) || (PermessoCategoria == ClsStrutture.enumPermessi.p_ADMIN && tipo == ClsStrutture.enumPermessi.p_ADMIN))
                            {
                                docList.Add(new Documento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value));
                            }
                        }
                    }
                }
                return docList;
            }
            catch (Exception ex)
            {
                return new List<Documento>();
            }
        }

        /// <summary>
        /// Decides whether a row can join a list. With bSoloArchiviati true, only "ARC" rows
        /// qualify: those with no StatoDocEasy always do, and those with one do only when bDelete
        /// is true and the record has an id, in which case DocEasy_IsDelete decides. With
        /// bSoloArchiviati false, the codes "ARC", "FIR", "AMC" and "SCA" qualify. Codes are
        /// trimmed and upper-cased first, so " arc" counts as "ARC".
        /// </summary>
        private static bool GetIsAggiungibile(bool bSoloArchiviati, ClsFE_Consolle item, bool bDelete)
        {
            bool bHaStessoId = false;

            if (bSoloArchiviati)
            {
                if (item.StatoCodice.Trim().ToUpper() == "ARC")
                {
                    if(string.IsNullOrEmpty(item.StatoDocEasy))
                    {
                        return true;
                    }
                    else
                    {
                        if (bDelete)
                        {
                            doceasy de = new doceasy();
                            if(item.ID_Record != null)
                            {
                                // bHaStessoId is filled by the call but not used in this method;
                                // only the returned flag matters.
                                return de.DocEasy_IsDelete(item.ID_Record.Value, ref bHaStessoId);
                            }
                        }
                    }

                }
            }
            else
            {
                if (item.StatoCodice.Trim().ToUpper() == "ARC" ||
                    item.StatoCodice.Trim().ToUpper() == "FIR" ||
                    item.StatoCodice.Trim().ToUpper() == "AMC" ||
                    item.StatoCodice.Trim().ToUpper() == "SCA")
                {
                    return true;
                }
            }

            return false;
        }

        /// <summary>
        /// Builds the list used to remove signatures: selected "FIR" rows with both keys on which
        /// the user holds admin permission, or the current row under the same state and permission
        /// rules when no selected row qualifies. Each entry carries category, key, company code,
        /// original file name and ID_Record. A null ID_Record throws and makes the method return an
        /// empty list.
        /// </summary>
        private List<DocumentoFE> GetListaDocFirmati(ref bool bTrovatiManuali)
        {
            try
            {
                List<DocumentoFE> docList = new List<DocumentoFE>();

                foreach (ClsFE_Consolle item in collConsolle)
                {
                    if (item.Selezionato && item.StatoCodice != null && item.StatoCodice.Trim().ToUpper() == "FIR")
                    {
                        if (item.CodiceCategoria != null)
                        {
                            if (item.ChiaveRecordCategoria != null)
                            {
                                if (ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value) == ClsStrutture.enumPermessi.p_ADMIN)
                                {
                                    docList.Add(new DocumentoFE(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value, item.CodiceDittaImprontaInformatica, item.NomeFileOriginale, item.ID_Record.Value));
                                    if (item.TipoArchiviazione == "M")
                                    {
                                        // The flag is only ever set to true here, never back to
                                        // false, so the caller must start it at false; one manual
                                        // row is enough to set it.
                                        bTrovatiManuali = true;
                                    }
                                }
                            }
                        }
                    }
                }


                if (docList.Count == 0)
                {
                    ClsFE_Consolle item = new ClsFE_Consolle(this);

                    if (grdConsolle.CurrentRow.DataBoundItem != null)
                    {
                        item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;
                        if (item.StatoCodice.Trim().ToUpper() == "FIR")
                        {
                            if (ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value) == ClsStrutture.enumPermessi.p_ADMIN)
                            {
                                docList.Add(new DocumentoFE(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value, item.CodiceDittaImprontaInformatica, item.NomeFileOriginale, item.ID_Record.Value));
                                if (item.TipoArchiviazione == "M")
                                {
                                    bTrovatiManuali = true;
                                }
                            }
                        }
                    }
                }

                return docList;
            }
            catch (Exception ex)
            {
                return new List<DocumentoFE>();
            }
        }

        /// <summary>
        /// Builds the list for sending: selected rows in "FIR" or "ARC" state with both keys and
        /// admin permission. The fallback to the current row accepts only "FIR", so a single
        /// unselected "ARC" row is not sent. A null key or id throws, and the method then returns
        /// an empty list.
        /// </summary>
        private List<DocumentoFE> GetListaDocToSdi(ref bool bTrovatiManuali)
        {
            try
            {
                List<DocumentoFE> docList = new List<DocumentoFE>();

                foreach (ClsFE_Consolle item in collConsolle)
                {
                    if (item.Selezionato && item.StatoCodice != null)
                    {
                        //l'invio a SDI è consentito anche in stato archiviato, perchè potrebbe venir fuori qualche scarto
                        if (item.StatoCodice.Trim().ToUpper() == "FIR" || item.StatoCodice.Trim().ToUpper() == "ARC")
                        {
                            if (item.CodiceCategoria != null)
                            {
                                if (item.ChiaveRecordCategoria != null)
                                {
                                    if (ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value) == ClsStrutture.enumPermessi.p_ADMIN)
                                    {
                                        docList.Add(new DocumentoFE(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value, item.CodiceDittaImprontaInformatica, item.NomeFileOriginale, item.ID_Record.Value));
                                        if (item.TipoArchiviazione == "M")
                                        {
                                            bTrovatiManuali = true;
                                        }
                                    }
                                }
                            }
                        }
                    }
                }


                if (docList.Count == 0)
                {
                    ClsFE_Consolle consolleItem = new ClsFE_Consolle(this);

                    if (grdConsolle.CurrentRow.DataBoundItem != null)
                    {
                        consolleItem = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;
                        if (consolleItem.StatoCodice.Trim().ToUpper() == "FIR")
                        {
                            if (ClsDocumento.GetPermessoDocumento(consolleItem.CodiceCategoria.Value, consolleItem.ChiaveRecordCategoria.Value) == ClsStrutture.enumPermessi.p_ADMIN)
                            {
                                docList.Add(new DocumentoFE(consolleItem.CodiceCategoria.Value, consolleItem.ChiaveRecordCategoria.Value, consolleItem.CodiceDittaImprontaInformatica, consolleItem.NomeFileOriginale, consolleItem.ID_Record.Value));
                                if (consolleItem.TipoArchiviazione == "M")
                                {
                                    bTrovatiManuali = true;
                                }
                            }
                        }
                    }
                }

                return docList;
            }
            catch (Exception ex)
            {
                return new List<DocumentoFE>();
            }
        }

        /// <summary>
        /// Opens the viewer on all selected documents grouped by category; when nothing qualifies,
        /// the e_140 warning is shown instead.
        /// </summary>
        private void VisualizzaSeleziona()
        {
            try
            {
                Dictionary<int, List<int>> listaIdCategoria_Doc = GetListaSelezionati();
                if (listaIdCategoria_Doc.Count > 0)
                {
                    frm_Visualizzatore view = new frm_Visualizzatore(listaIdCategoria_Doc, true);
                    view.WindowState = FormWindowState.Normal;
                    view.ShowDialog();
                    view.Dispose();
                }
                else
                {
                    string msgErr = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_140_FE_Consolle_ControlloDocSelezionati);
                    ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_621_FE_Consolle_Vis_Documenti_Errore, ClsStrutture.enumTipoErrore.avvertimento, ex.ToString());
            }
        }

        /// <summary>
        /// Groups the selected documents' record keys by category, keeping only those on which the
        /// user holds some permission other than none. For example, selected pairs (3, 10), (3, 11)
        /// and (5, 2) give {3: [10, 11], 5: [2]}. With no qualifying selection the current row is
        /// used, and here CurrentRow is checked for null first.
        /// </summary>
        private Dictionary<int, List<int>> GetListaSelezionati()
        {
            try
            {
                Dictionary<int, List<int>> ret = new Dictionary<int, List<int>>();

                foreach (ClsFE_Consolle item in this.collConsolle)
                {
                    if (item.Selezionato)
                    {
                        if (item.CodiceCategoria != null)
                        {
                            if (item.ChiaveRecordCategoria != null)
                            {
                                ClsStrutture.enumPermessi PermessoCategoria = ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value);
                                if (PermessoCategoria != ClsStrutture.enumPermessi.p_NONE)
                                {
                                    bool bTrovato = false;
                                    // Only the list inside an entry is changed during this scan; a
                                    // new category key is added after the scan ends, so the
                                    // dictionary is never modified while it is being enumerated.
                                    foreach (KeyValuePair<int, List<int>> chiavi in ret)
                                    {
                                        if (chiavi.Key == item.CodiceCategoria.Value)
                                        {
                                            bTrovato = true;
                                            chiavi.Value.Add(item.ChiaveRecordCategoria.Value);
                                        }
                                    }

                                    if (!bTrovato)
                                    {
                                        List<int> id = new List<int>();
                                        id.Add(item.ChiaveRecordCategoria.Value);
                                        ret.Add(item.CodiceCategoria.Value, id);
                                    }
                                }
                            }
                        }
                    }
                }

                if (ret.Count == 0)
                {
                    ClsFE_Consolle item = new ClsFE_Consolle(this);

                    if (grdConsolle.CurrentRow != null && grdConsolle.CurrentRow.DataBoundItem != null)
                    {
                        item = (ClsFE_Consolle)grdConsolle.CurrentRow.DataBoundItem;
                        ClsStrutture.enumPermessi PermessoCategoria = ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value);
                        if (PermessoCategoria != ClsStrutture.enumPermessi.p_NONE)
                        {
                            List<int> id = new List<int>();
                            id.Add(item.ChiaveRecordCategoria.Value);
                            ret.Add(item.CodiceCategoria.Value, id);
                        }
                    }
                }

                return ret;
            }
            catch (Exception ex)
            {
                // On failure the error is reported here and an empty dictionary is returned, so
                // VisualizzaSeleziona then shows its "nothing selected" warning as well.
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_622_FE_Consolle_Vis_Documenti_Errore, ClsStrutture.enumTipoErrore.avvertimento, ex.ToString());
                return new Dictionary<int, List<int>>();
            }

        }

        /// <summary>
        /// Sets the checkbox cell of rows to bSelezione, which writes through the binding into each
        /// item's Selezionato. ChildRows holds the rows currently visible after grid filtering, so
        /// with a column filter active only those rows change. When ChildRows is empty, for example
        /// because a filter hides every row, the loop over Rows sets the flag on all rows. Any
        /// exception is dropped.
        /// </summary>
        private void cambiaSeleziona(bool bSelezione)
        {
            try
            {
                this.grdConsolle.EndEdit();
                if (grdConsolle.ChildRows.Count > 0)
                {
                    foreach (GridViewRowInfo gr in grdConsolle.ChildRows)
                    {
                        ((GridViewDataRowInfo)gr).Cells["Selezionato"].Value = bSelezione;
                    }
                }
                else
                {
                    for (int i = 0; i < grdConsolle.Rows.Count; i++)
                    {
                        grdConsolle.Rows[i].Cells["Selezionato"].Value = bSelezione;
                    }
                }
            }
            catch (Exception ex)
            {
            }
        }

        private void LoadGriglia()
        {
            // Reload that puts back any column filters the user had set in the grid.
            LoadGriglia(false);
        }

        /// <summary>
        /// Refreshes the combo columns' lookup data, reads the row limit, loads a new collection
        /// with or without the stored filter list, and binds it. Unless bResetFiltro is true, the
        /// column filters are put back. It ends with best-fit sizing and layout setup. Any
        /// exception shows e_623, and the grid keeps its previous data.
        /// </summary>
        private void LoadGriglia(bool bResetFiltro)
        {
            try
            {
                // Keeps a reference to the grid's filter collection before the data source is
                // replaced, so the filters can be added back below.
                FilterDescriptorCollection ActiveFilters = grdConsolle.FilterDescriptors;

                //categoria
                GridViewComboBoxColumn ddlCodCategoria = (GridViewComboBoxColumn)grdConsolle.Columns["ddlCodCategoria"];
                ddlCodCategoria.Width = 200;
                ddlCodCategoria.WrapText = true;
                // Category names are listed in Descrizione order; the column shows Descrizione and
                // stores Codice, as set up in the designer.
                ddlCodCategoria.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
                ddlCodCategoria.IsVisible = true;

                //stato
                GridViewComboBoxColumn ddlStato = (GridViewComboBoxColumn)grdConsolle.Columns["ddlStato"];
                ddlStato.Width = 100;
                ddlStato.WrapText = true;
                // The three state columns each get their own call to ClsFE_Stati.GetAllCollection,
                // and each shows descr while storing codice.
                ddlStato.DataSource = ClsFE_Stati.GetAllCollection();
                ddlStato.IsVisible = true;

                //stato SDI
                GridViewComboBoxColumn ddlStatoSDI = (GridViewComboBoxColumn)grdConsolle.Columns["ddlStatoSDI"];
                ddlStatoSDI.Width = 100;
                ddlStatoSDI.WrapText = true;
                ddlStatoSDI.DataSource = ClsFE_Stati.GetAllCollection();
                ddlStatoSDI.IsVisible = true;

                //stato PA
                GridViewComboBoxColumn ddlStatoPA = (GridViewComboBoxColumn)grdConsolle.Columns["ddlStatoPA"];
                ddlStatoPA.Width = 100;
                ddlStatoPA.WrapText = true;
                ddlStatoPA.DataSource = ClsFE_Stati.GetAllCollection();
                ddlStatoPA.IsVisible = true;

                // Row limit for the load: an empty or non-numeric box leaves Top at 0, and "250"
                // gives 250.
                int Top = 0;
                if (!string.IsNullOrEmpty(this.txtTopGriglia.Text.Trim()))
                    int.TryParse(this.txtTopGriglia.Text.Trim(), out Top);

                if (this.filtriFeImpostati != null)
                    this.collConsolle = ClsFE_Consolle.GetAllCollection(Top, this.filtriFeImpostati);
                else
                    this.collConsolle = ClsFE_Consolle.GetAllCollection(Top);

                // Binding the new collection is what makes the grid show current data; the
                // selection flags of the previous collection are lost.
                this.grdConsolle.DataSource = collConsolle;

                if (!bResetFiltro)
                {
                    //se avevo applicato un filtro lo rimetto.
                    foreach (FilterDescriptor fd in ActiveFilters)
                    {
                        this.grdConsolle.FilterDescriptors.Add(fd);
                    }
                }

                // Column widths are fitted to the loaded data first, and the layout setup runs
                // after it, so its settings are applied last.
                grdConsolle.MasterTemplate.BestFitColumns();

                clsLayoutGriglie.InizializzaLayoutGriglie(this);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.e_623_FE_Consolle_LoadGriglia_Errore, ClsStrutture.enumTipoErrore.avvertimento, ex.ToString());
            }
        }

        /// <summary>
        /// Enables the sign button only when this machine is enabled for the signing module, and
        /// sets a tooltip explaining the outcome. The button is found by its name in the first
        /// strip. btnFirma_Click repeats the same check when clicked.
        /// </summary>
        private void ImpostaCommandBar()
        {
            this.NomeMetodo = "ImpostaCommandBar";
            string strMessaggio = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsSecurity security = new ClsSecurity(null);
                if (security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.genSignatureServerHR) == true)
                {
                    this.commandBarStripElement1.Items["btnFirma"].Enabled = true;
                    this.commandBarStripElement1.Items["btnFirma"].ToolTipText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_852_Firma_ParametriLoginAbilitatiModulo);

                }
                else
                {
                    this.commandBarStripElement1.Items["btnFirma"].Enabled = false;
                    this.commandBarStripElement1.Items["btnFirma"].ToolTipText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.e_853_Firma_ParametriLoginNONAbilitati);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strMessaggio, ex.ToString());
            }
        }

        /// <summary>
        /// Checks the selection before a bulk state update. It counts the selected rows and how
        /// many times the state code changes from one selected row to the next; a count above 1
        /// means at least two different codes. For example, codes FIR, FIR, ARC give 2 and stop
        /// with an error. If the user confirms, messages switch to log mode during the update, and
        /// the collected list is shown afterwards as one popup.
        /// </summary>
        private void ElaboraFattureSelezionate()
        {
            this.NomeMetodo = "ElaboraFattureSelezionate()";
            string strMessaggio = GetChiamante(NomeClasse, NomeMetodo);

            string stato = string.Empty;
            int totFattureSelezionate = 0;
            int AppoCont = 0;

            // Messages are set to popup mode and the stored error list is cleared, so the checks
            // below show their messages directly.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.popup;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

            grdConsolle.EndEdit();

            foreach (GridViewRowInfo row in grdConsolle.Rows)
            {
                // A checkbox cell holding null or DBNull counts as not selected, so
                // Convert.ToBoolean never sees a database null.
                if (row.Cells["Selezionato"].Value != null && row.Cells["Selezionato"].Value != DBNull.Value && Convert.ToBoolean(row.Cells["Selezionato"].Value))
                {
                    ClsFE_Consolle item = (ClsFE_Consolle)row.DataBoundItem;

                    // The comparison starts from an empty string, so the first selected row with a
                    // non-empty code raises the count to 1.
                    if (stato != item.StatoCodice)
                    {
                        stato = item.StatoCodice;
                        AppoCont++;
                    }

                    totFattureSelezionate++;
                    item = null;
                }
            }


            if (totFattureSelezionate == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strMessaggio, clsErrori.enumTipoErrore.e_1097_FE_Consolle_AggiornaStato_NoFattureSelezionate, ClsStrutture.enumTipoErrore.informativo);
                return;
            }

            if (AppoCont > 1)
            {
                ClsGestioneMessaggi.GeneraErrore(this, strMessaggio, "Attenzione! Le fatture selezionate devono avere lo stesso stato SDI", ClsStrutture.enumTipoErrore.errore);
                return;
            }

            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.e_1098_FE_Consolle_AggiornaStato_AvvioProcedura, totFattureSelezionate.ToString()) == ClsGestioneMessaggi.DialogResultBF.NO)
                return;

            //inizio effettiva elaborazione
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.log;
            // The list is cleared again so that only messages raised during the update are shown
            // in the popup below.
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            AggiornaStatoSDIFatture();
            LoadGriglia();

            //Mostriamo eventuali popup con gli errori riscontrati
            List<ClsErrore> popupList = ClsGestioneMessaggi.GetListaMessaggiErrore();
            if (popupList != null && popupList.Count > 0)
            {
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.popup;
                // The descriptions of all collected messages are joined with line breaks into one
                // warning.
                ClsGestioneMessaggi.GeneraErrore(this, strMessaggio, string.Join(Environment.NewLine, popupList.Select(x => x.Descrizione.ToString()).ToArray()), ClsStrutture.enumTipoErrore.avvertimento);
            }
        }

        /// <summary>
        /// Opens the dialog for choosing the target state and reads CodiceStatoSdi once it closes.
        /// An empty code means nothing was chosen, and the row scan is skipped. The dialog is
        /// disposed at the end.
        /// </summary>
        private void AggiornaStatoSDIFatture()
        {
            frm_FE_AggiornaStatoSDI chooserView = new frm_FE_AggiornaStatoSDI();
            chooserView.ShowDialog();

            String statoSdi_ = chooserView.CodiceStatoSdi;
            if (!string.IsNullOrEmpty(statoSdi_))
            {
                foreach (GridViewRowInfo row in grdConsolle.Rows)
                {
                    if (row.Cells["Selezionato"].Value != null && row.Cells["Selezionato"].Value != DBNull.Value && Convert.ToBoolean(row.Cells["Selezionato"].Value))
                    {
                        ClsFE_Consolle item = (ClsFE_Consolle)row.DataBoundItem;
                    }
                }
            }

            chooserView.Dispose();
        }

        #endregion
    }
}
