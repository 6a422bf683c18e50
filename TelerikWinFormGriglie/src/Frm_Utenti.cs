/*
 * Manages user profiles in a Telerik grid. The form loads every user through ClsUtenti.GetUtenti
 * into lstUtenti, binds that list to grd, and writes the whole list back with ClsUtenti.SetUtenti
 * when the user saves. Edits are checked at two points: grd_CellBeginEdit decides per column
 * whether a cell may enter edit mode and opens the password dialog, and grd_RowValidating checks a
 * modified row and records any failure in its ErrorText, which Salva reads before saving. The
 * cancelEdit flag is shared between AnnullaModifiche and grd_RowValidating so that rolling back an
 * edit does not raise the login and Outlook messages. Window size is stored per login under the
 * key "FORM_UTENTI" on close and restored on load, and the grid layout is saved on close and
 * applied again each time the grid is rebuilt.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using GestoreMessaggi;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Utility;
using GestoreFramework;
using TelerikWinFormGriglie.Properties;
using static Utility.ClsStrutture;
using System.IO;
using System.Text.RegularExpressions;
using Path = System.IO.Path;

namespace TelerikWinFormGriglie
{
    public partial class Frm_Utenti : TelerikBase
    {
        /// <summary> Nome classe chiamante </summary>
        private const string NomeClasse = "Frm_Utenti";

        /// <summary> recupero gli ultimi width e height scelte dall'utente sulla form  </summary>
        private ClsRecent rec = new ClsRecent();

        /// <summary> TRUE se nella gestione dell'evento CellEditedBegin cancello l'edit per un determinato motivo  </summary>
        private bool cancelEdit;

        /// <summary>
        /// lista profili utenti
        /// </summary>
        private List<ClsUtenti> lstUtenti;

        /// <summary>
        /// lista associazione gruppo utenti
        /// </summary>
        private List<ClsAssociazioneGruppiUtenti> lstAssociazioneGruppiUtenti;

        /// <summary>
        /// Costruttore
        /// </summary>
        public Frm_Utenti()
        {
            // GetChiamante receives the class and method names, and its result is the text handed
            // to GeneraErrore if this method fails; every method below sets NomeMetodo and builds
            // stackTrace the same way before its try block.
            NomeMetodo = NomeClasse;
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            // Layout is suspended while the designer code creates the menu, the panel and the
            // grid.
            SuspendLayout();

            try
            {
                // A failure while building the controls is reported as blocking instead of
                // escaping the constructor, so the form object is still created.
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// OnShown
        /// </summary>
        /// <param name="e"></param>
        protected override void OnShown(EventArgs e)
        {
            base.OnShown(e);
        }

        private void Frm_Utenti_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_Utenti_Load";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            // ReloadGrid is called with addColumn true only here, on first load, so the columns
            // are cleared and the company drop-down column is created once; if GetUtenti returns
            // false the grid is left unbound.
            try
            {
                // width and height are filled by GetRecent and are used only when it returns true.
                int width, height = 0;

                // leggo i dati
                if (ClsUtenti.GetUtenti(out lstUtenti))
                    ReloadGrid(this.grd, true);

                // The size is read for the logged-in login under "FORM_UTENTI", the same key
                // Frm_Utenti_FormClosed writes; when a record exists, the saved size is applied
                // and the form is centred again using that new size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_UTENTI", out width, out height))
                {
                    // posiziono la form a video sulle coordinate precedenti
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// evento di chiusura della form, raccolgo le informazioni di width e height
        /// per riposizionare la form se viene riaperta
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void Frm_Utenti_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "Frm_Utenti_FormClosed";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Saves the size under the same login and key that Frm_Utenti_Load reads, then
                // saves the grid layout, which clsLayoutGriglie.InizializzaLayoutGriglie applies
                // again on every ReloadGrid.
                rec.SetRecent(ClsFramework.Login, "FORM_UTENTI", this.Width, this.Height);
                clsLayoutGriglie.SaveLayoutGriglie(this);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// salva e chiudi applicazione
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // Closes only when Salva returns true; a validation error or a failed save leaves the
            // form open, with the row's ErrorText set if validation failed.
            if (this.Salva())
                this.Close();
        }

        /// <summary>
        /// mi porto sull'ultima riga della griglia e mi preparo per l'immissione di dati
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NuovaRiga();
        }

        /// <summary>
        /// salvo solo la riga in modifica
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            SalvaRiga();
        }

        /// <summary>
        /// ripristino la riga
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            // The rollback acts only while grd is in edit mode.
            AnnullaModifiche(this.grd);
        }

        /// <summary>
        /// elimino la riga
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // Checked left to right with short-circuit &&: exactly one selected row, then a
            // current row, and only when both hold is the Yes/No confirmation shown.
            if (grd.SelectedRows.Count == 1 && grd.CurrentRow != null &&
                clsMessaggioCustom.show(clsErrori.enumTipoErrore.RecordNonSalvatoSiNo, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                EliminaRiga();
        }

        /// <summary>
        /// associazione utenti gruppo
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnAssociaUtentiGruppo_Click(object sender, EventArgs e)
        {
            // AssociazioneUtentiAlGruppo reads the Login of grd.CurrentRow, so with no current row
            // the resulting exception is reported by that method's catch.
            this.AssociazioneUtentiAlGruppo();
        }

        /// <summary>
        /// visualizza cartelle lavoro del profilo utente selezionato
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnImpostaCartelleLavoro_Click(object sender, EventArgs e)
        {
            // The click is ignored while a cell is in edit mode; it does not end the edit.
            if (!this.grd.IsInEditMode)
               this.ImpostaCartelleLavoro();
        }

        /// <summary>
        /// esci dalla form
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Close raises FormClosed, so size and layout are saved, but no grid data is saved.
            this.Close();
        }

        /// <summary>
        /// import degli utenti da active directory
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void btnImportDaActiveDirectory_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnImportDaActiveDirectory_Click";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The import dialog is modal, so the reload below runs only after it closes,
                // whatever it did.
                frmUtenteActiveDirectory frmUtentiAD = new frmUtenteActiveDirectory();
                frmUtentiAD.ShowDialog();

                // ricarico la griglia
                List<ClsUtenti> lst = new List<ClsUtenti>();
                // The list is reloaded from the data layer and replaces lstUtenti only when
                // GetUtenti succeeds; addColumn false keeps the existing columns, including the
                // company drop-down, and only rebinds the data source.
                if (ClsUtenti.GetUtenti(out lst))
                {
                    lstUtenti = lst;
                    ReloadGrid(this.grd, false);
                }

                frmUtentiAD.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        #region Metodi privati griglia

        /// <summary>
        /// mi porto sull'ultima riga della griglia e attivo il mode edit per permettere l'immissione dei dati
        /// </summary>
        private void NuovaRiga()
        {
            NomeMetodo = "NuovaRiga";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            // After ClsWinFormGriglie.MoveCursorToLastRow, the cell at index 0 of the current row
            // is put into edit mode; this raises grd_CellBeginEdit, whose column rules can cancel
            // it, and with no current row the exception goes to the catch below.
            try
            {
                // mi sposto sulla prima colonna - verifica se esiste il profilo 
                ClsWinFormGriglie.MoveCursorToLastRow(grd);
                // abilito l'edit
                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// salvo il record che sto modificando
        /// </summary>
        private void SalvaRiga()
        {
            NomeMetodo = "SalvaRiga";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Salva's result is discarded here; a validation failure has already been shown by
                // grd_RowValidating and stays in the row's ErrorText.
                this.Salva();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// imposto le cartelle lavoro
        /// </summary>
        private void ImpostaCartelleLavoro()
        {
            NomeMetodo = "ImpostaCartelleLavoro";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                int indice = grd.CurrentRow.Index;
                Frm_CartelleLavoroUtenti frm = new Frm_CartelleLavoroUtenti();

                // The row's cells are copied into a new ClsUtenti; every cell except AttivoWeb,
                // Password and PasswordVista is read with ToString, so a null there throws and the
                // whole operation is reported by the catch. grd_RowValidating replaces null folder
                // values with empty strings on validated rows.
                ClsUtenti ute = new ClsUtenti();
                ute.Login = grd.CurrentRow.Cells["Login"].Value.ToString();
                // Convert.ToBoolean returns false for a null object, so AttivoWeb needs no null
                // check.
                ute.AttivoWeb = Convert.ToBoolean(grd.CurrentRow.Cells["AttivoWeb"].Value);
                ute.Barcode_CartellaBase = grd.CurrentRow.Cells["Barcode_CartellaBase"].Value.ToString();
                ute.Barcode_CartellaInputArchDiretta = grd.CurrentRow.Cells["Barcode_CartellaInputArchDiretta"].Value.ToString();
                ute.Barcode_CartellaInputSpezzamento = grd.CurrentRow.Cells["Barcode_CartellaInputSpezzamento"].Value.ToString();
                ute.CartellaModificati = grd.CurrentRow.Cells["CartellaModificati"].Value.ToString();
                ute.CartellaReindicizzati = grd.CurrentRow.Cells["CartellaReindicizzati"].Value.ToString();
                ute.CartellaScollegati = grd.CurrentRow.Cells["CartellaScollegati"].Value.ToString();
                ute.CartellaSorgente = grd.CurrentRow.Cells["CartellaSorgente"].Value.ToString();
                ute.CartellaEstratti = grd.CurrentRow.Cells["CartellaEstratti"].Value.ToString();
                // The two password cells may be null, so they are copied only when present.
                if (grd.CurrentRow.Cells["Password"].Value != null)
                    ute.Password = grd.CurrentRow.Cells["Password"].Value.ToString();
                if (grd.CurrentRow.Cells["PasswordVista"].Value != null)
                    ute.PasswordVista = grd.CurrentRow.Cells["PasswordVista"].Value.ToString();

                // The same ClsUtenti instance is passed to the dialog and read back after
                // ShowDialog returns, so changes reach the grid only if the dialog writes them
                // into this object.
                frm.SetUtente(ute);
                frm.ShowDialog();

                // Only the eight folder fields are written back; the row's Login, AttivoWeb and
                // password cells are left as they were.
                grd.CurrentRow.Cells["Barcode_CartellaBase"].Value = ute.Barcode_CartellaBase;
                grd.CurrentRow.Cells["Barcode_CartellaInputArchDiretta"].Value = ute.Barcode_CartellaInputArchDiretta;
                grd.CurrentRow.Cells["Barcode_CartellaInputSpezzamento"].Value = ute.Barcode_CartellaInputSpezzamento;
                grd.CurrentRow.Cells["CartellaModificati"].Value = ute.CartellaModificati;
                grd.CurrentRow.Cells["CartellaReindicizzati"].Value = ute.CartellaReindicizzati;
                grd.CurrentRow.Cells["CartellaScollegati"].Value = ute.CartellaScollegati;
                grd.CurrentRow.Cells["CartellaSorgente"].Value = ute.CartellaSorgente;
                grd.CurrentRow.Cells["CartellaEstratti"].Value = ute.CartellaEstratti;

                frm.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// associazione utenti al gruppo
        /// </summary>
        private void AssociazioneUtentiAlGruppo()
        {
            NomeMetodo = "AssociazioneUtentiAlGruppo";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Loads the associations for the current row's login into
                // lstAssociazioneGruppiUtenti; the dialog opens only when that load returns true,
                // otherwise nothing is shown.
                if (ClsAssociazioneGruppiUtenti.GetAssociazioneUtenti(grd.CurrentRow.Cells["Login"].Value.ToString(), out lstAssociazioneGruppiUtenti))
                {
                    Frm_AssociazioneGruppoUtenti frm = new Frm_AssociazioneGruppoUtenti();
                    // Before ShowDialog, the dialog receives the calling side, the login and the
                    // loaded list; it is shown modally with this form as owner, centred on it, and
                    // disposed when it closes.
                    frm.SetProvenienza(enumProvenienzaFormAssociazioneGruppi.Utenti);
                    frm.SetUtente(grd.CurrentRow.Cells["Login"].Value.ToString());
                    frm.SetListaAssociazioneGruppoUtenti(lstAssociazioneGruppiUtenti);
                    frm.TopMost = true;
                    frm.StartPosition = FormStartPosition.CenterParent;
                    frm.ShowDialog(this);
                    frm.Dispose();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// modifica colonne griglia di default
        /// </summary>
        private void ImpostazioniGriglia()
        {
            NomeMetodo = "ImpostazioniGriglia";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // ReloadGrid calls this on every rebuild, not only on first load, so each setting
                // here is applied again after deletes and imports.
                this.Text = "GESTIONE UTENTI";
                this.grd.Columns["Login"].HeaderText = "Login";
                // PasswordVista is the column the user sees and edits; the real value is kept in
                // the hidden Password column, which grd_CellBeginEdit fills from the password
                // dialog.
                this.grd.Columns["PasswordVista"].HeaderText = "Password";
                this.grd.Columns["AttivoWeb"].HeaderText = "Modulo Web";
                this.grd.Columns["AttivoWeb"].IsVisible = false;
                // Move takes the current index and the target index, so PasswordVista becomes the
                // third column (index 2), wherever the data source placed it.
                this.grd.Columns.Move(this.grd.Columns["PasswordVista"].Index, 2);
                this.grd.Columns["Password"].IsVisible = false;
                // The folder and barcode columns stay bound but hidden; ImpostaCartelleLavoro
                // edits them through Frm_CartelleLavoroUtenti.
                this.grd.Columns["CartellaSorgente"].IsVisible = false;
                this.grd.Columns["CartellaScollegati"].IsVisible = false;
                this.grd.Columns["CartellaModificati"].IsVisible = false;
                this.grd.Columns["CartellaReindicizzati"].IsVisible = false;
                this.grd.Columns["Barcode_CartellaInputSpezzamento"].IsVisible = false;
                this.grd.Columns["Barcode_CartellaBase"].IsVisible = false;
                this.grd.Columns["Barcode_CartellaInputArchDiretta"].IsVisible = false;
                this.grd.Columns["CartellaEstratti"].IsVisible = false;
                this.grd.Columns["UtenteWindowOutlookAddin"].HeaderText = "Utente Windows per Outlook";
                this.grd.Columns["Converita"].HeaderText = "Tipo Crypt"; // Tipo Crypt
                this.grd.Columns["Converita"].IsVisible = false; // Tipo Crypt
                this.grd.Columns["DataModificaPassword"].HeaderText = "Ultima modifica pwd";
                // ReadOnly here and the unconditional cancel in grd_CellBeginEdit both keep the
                // two date columns out of editing; DataModificaPassword is still set in code when
                // a new password is chosen.
                this.grd.Columns["DataModificaPassword"].ReadOnly = true;
                this.grd.Columns["DataUltimoLogin"].HeaderText = "Ultimo accesso";
                this.grd.Columns["DataUltimoLogin"].ReadOnly = true;
                this.grd.Columns["Disattivo"].HeaderText = "Disabilitato";
                this.grd.Columns["ObbligoCambioPwd"].HeaderText = "Obbligo cambio Password";
                // Two columns carry the field idDittaOutlookAddin: the one named
                // idDittaOutlookAddin1 gets the caption and the one named idDittaOutlookAddin is
                // hidden, and grd_RowValidating reads the value through the hidden one.
                this.grd.Columns["idDittaOutlookAddin1"].HeaderText = "Ditta per Outlook";
                this.grd.Columns["idDittaOutlookAddin"].IsVisible = false;
                this.grd.Columns["Email"].HeaderText = "Indirizzo Email";
                // Both moves use the same target index: Email goes last, then note goes last and
                // pushes Email one place left. With 20 columns, Email moves to index 19, then note
                // takes 19 and Email ends at 18.
                int idxLast = this.grd.Columns.Count - 1;
                this.grd.Columns.Move(this.grd.Columns["Email"].Index, idxLast);
                this.grd.Columns.Move(this.grd.Columns["note"].Index, idxLast);
            }
            catch (Exception ex)
            {
                // If any named column is missing, the first failing line throws, the remaining
                // settings are skipped and the error is shown as blocking.
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// ricarica la griglia
        /// </summary>
        /// <param name="grid"></param>
        /// <param name="addColumn">aggiungi colonne custom, spostato il codice per poter creare layout prima di aggiungere le colonne</param>
        private void ReloadGrid(RadGridView grid, bool addColumn)
        {
            NomeMetodo = "ReloadGrid";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // preparo lista delle ditte per la colonna combobox
                List<ClsDitte> lstDitte = new List<ClsDitte>();
                ClsDitte ditte = new ClsDitte();
                ditte.GetDitte(out lstDitte);
                // A blank entry with Codice "" is placed first so the drop-down offers an empty
                // choice, which grd_RowValidating treats the same as no company.
                lstDitte.Insert(0, new ClsDitte { Codice = "", Descrizione = "" });

                // preparo colonna di tipo dropdown per ditte
                GridViewComboBoxColumn ditteColumn = new GridViewComboBoxColumn();
                // The drop-down stores the company's Codice in idDittaOutlookAddin and shows its
                // Descrizione.
                ditteColumn.FieldName = "idDittaOutlookAddin";
                ditteColumn.DataSource = lstDitte;
                ditteColumn.ValueMember = "Codice";
                ditteColumn.DisplayMember = "Descrizione";

                // Columns are cleared before the data source is assigned, so with addColumn true
                // the grid regenerates its columns from lstUtenti and the drop-down is added after
                // them; with addColumn false the existing columns stay and ditteColumn is not
                // added.
                if (addColumn)
                    // cancello tutte le colonne
                    grd.Columns.Clear();

                // associo sorgente dati
                this.grd.DataSource = lstUtenti;

                // aggiungo alla griglia
                if (addColumn)
                    this.grd.Columns.Add(ditteColumn);

                // Skipped when the grid has no columns, because ImpostazioniGriglia addresses
                // columns by name.
                if (this.grd.Columns.Count > 0)
                    // cambio nomeintestazione colonne
                    this.ImpostazioniGriglia();

                // Widths are fitted to content first, and InizializzaLayoutGriglie runs last, once
                // all columns exist with their default captions and visibility.
                this.grd.MasterTemplate.BestFitColumns();

                clsLayoutGriglie.InizializzaLayoutGriglie(this);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// salva il record nell'edit mode, true se è andato tutto bene
        /// </summary>
        private bool Salva()
        {
            NomeMetodo = "Salva";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);
            // result stays false unless the row passes validation and SetUtenti returns true; an
            // exception also yields false.
            bool result = false;

            try
            {
                // calling end edit to commit data
                grd.CurrentColumn = grd.Columns[0];
                // Moving to the first column and the last row, then calling EndEdit, commits a
                // pending cell edit; when the current row changes, grd_RowValidating runs for the
                // row being left.
                grd.GridNavigator.SelectLastRow();
                grd.EndEdit();

                // grd_RowValidating clears ErrorText on entry and sets it on every failure, so an
                // empty value on the current row is the signal to save; SetUtenti receives the
                // whole lstUtenti, not a single row.
                if (string.IsNullOrEmpty(grd.CurrentRow.ErrorText))
                    result = ClsUtenti.SetUtenti(lstUtenti);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
                result = false;
            }

            return result;
        }

        /// <summary>
        /// elimina la riga selezionata nella griglia
        /// </summary>
        private void EliminaRiga()
        {
            NomeMetodo = "EliminaRiga";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (grd.SelectedRows.Count > 0 && grd.CurrentRow != null)
                {
                    // This ADMIN check is case-sensitive, while grd_CellBeginEdit compares with
                    // ToUpper; only a login exactly equal to "ADMIN" is refused here.
                    if (!(grd.CurrentRow.Cells["Login"].Value).ToString().Equals("ADMIN"))
                    {
                        // cancellazione riga
                        ClsUtenti uteDL = new ClsUtenti();
                        // The user is removed in the data layer first; if that throws, the catch
                        // runs and the grid row stays. Only afterwards is the row deleted from the
                        // grid and the list rebound with addColumn false.
                        uteDL.EliminaUtente((grd.CurrentRow.Cells["Login"].Value).ToString());
                        grd.Rows[grd.CurrentRow.Index].Delete();

                        // ricarico la griglia
                        this.ReloadGrid(this.grd, false);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, stackTrace, clsErrori.enumTipoErrore.UtenzaNonCancellabile, enumTipoErrore.ApplicationError);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// annulla le modifiche sulla riga in edit mode
        /// </summary>
        private void AnnullaModifiche(RadGridView grid)
        {
            NomeMetodo = "AnnullaModifiche";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Outside edit mode nothing is rolled back.
                if (grid.IsInEditMode)
                {
                    // cancelEdit is true only while CancelEdit and CancelAddNewRow run, so
                    // validation raised by the rollback skips the login and Outlook checks in
                    // grd_RowValidating; the null-to-empty step and the email check there still
                    // run.
                    this.cancelEdit = true;
                    grid.CancelEdit();
                    // Also cancels the grid's pending new row, besides the cell editor.
                    grid.MasterView.TableAddNewRow.CancelAddNewRow();
                    this.cancelEdit = false;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }
        #endregion
        #region Metodi / Eventi privati componenti

        /// <summary>
        /// recupero dati sulla riga per il confoirna per la cancellazione
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            NomeMetodo = "grd_CellBeginEdit";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (e.Row != null)
                {
                    // For the Login column, two checks can lock the cell: the ADMIN row, compared
                    // case-insensitively, and a login already found in the database. Each sets
                    // ReadOnly on the cell as well as cancelling this edit attempt.
                    if (e.Row != null && e.Row != null && e.Column.FieldName.Equals("Login"))
                    {
                        // se sono nella riga dell'admin non devo permettere la modifica del profilo
                        // a prescindere se si stanno facendo delle nuove immissioni
                        if (e.Row.Cells["Login"].Value != null && e.Row.Cells["Login"].Value.ToString().ToUpper().Equals("ADMIN"))
                        {
                            e.Row.Cells["Login"].ReadOnly = true;
                            e.Cancel = true;
                        }

                        // verifico se login esistente nel database (per login esistono nelle nuove righe)
                        if (e.Row.Cells["Login"].Value != null && e.Row.Index != -1)
                        {
                            // The database lookup runs only when e.Row.Index is not -1. GetUtente
                            // returns the found user through the out argument, and a non-null
                            // Login means the profile is stored, so its name can no longer be
                            // changed, while a login not yet saved stays editable.
                            ClsUtenti uteDL = new ClsUtenti();
                            uteDL.GetUtente(e.Row.Cells["Login"].Value.ToString(), out uteDL);
                            if (uteDL.Login != null)
                            {
                                // se sono nella riga dell'amministratore non permetto
                                // la modifica del nome profilo.
                                e.Row.Cells["Login"].ReadOnly = true;
                                e.Cancel = true;
                            }
                        }
                    }

                    // Editing PasswordVista opens Frm_RichiediPassword for the row's login; if
                    // Login is null, ToString throws and the catch reports it.
                    if (e.Row != null && e.Column.FieldName.Equals("PasswordVista"))
                    {
                        // devo richiedere la password che verrà memorizzata nella colonna "Password" e visulizzata la colonna "PasswordVista"
                        Frm_RichiediPassword frm = new Frm_RichiediPassword(e.Row.Cells["Login"].Value.ToString());

                        frm.SetProvenienza(enumProvenienzaFormRichiestaPassword.Utenti);
                        frm.ShowDialog();

                        // A null from GetNuovaPassword leaves the row unchanged; otherwise the
                        // hidden Password column gets the new value, the visible column shows a
                        // fixed mask and the change date is set to now.
                        if (frm.GetNuovaPassword() != null)
                        {
                            string nuovaPassword = frm.GetNuovaPassword();
                            e.Row.Cells["Password"].Value = nuovaPassword;
                            e.Row.Cells["PasswordVista"].Value = "**********";
                            // Users setting their own password, compared case-insensitively with
                            // ClsFramework.Login, are not forced to change it again; a password
                            // set for anyone else sets ObbligoCambioPwd to true.
                            if (e.Row.Cells["Login"].Value != null && e.Row.Cells["Login"].Value.ToString().ToUpper().Equals(ClsFramework.Login.ToUpper()))
                                e.Row.Cells["ObbligoCambioPwd"].Value = false;
                            else
                                e.Row.Cells["ObbligoCambioPwd"].Value = true;
                            e.Row.Cells["DataModificaPassword"].Value = DateTime.Now;
                        }

                        frm.Dispose();
                    }

                    if (e.Row != null && e.Column.FieldName.Equals("Disattivo"))
                    {
                        // Users cannot toggle Disattivo on their own row; when ClsFramework.Login
                        // is null, the ?. yields null, Equals returns false and the edit goes
                        // ahead.
                        if (e.Row.Cells["Login"].Value != null &&
                            e.Row.Cells["Login"].Value.ToString().ToUpper().Equals(ClsFramework.Login?.ToUpper()))
                            e.Cancel = true;
                    }

                    // The two date columns are never editable, on any row.
                    if (e.Row != null && e.Column.FieldName.Equals("DataUltimoLogin"))
                        e.Cancel = true;

                    if (e.Row != null && e.Column.FieldName.Equals("DataModificaPassword"))
                        e.Cancel = true;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// valida la riga prima di uscire
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grd_RowValidating";
            string stackTrace = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (e.Row != null)
                {
                    // ErrorText and Cancel are reset first, so a row that has been corrected since
                    // its last failure passes and Salva sees an empty ErrorText.
                    e.Row.ErrorText = string.Empty;
                    e.Cancel = false;

                    // righe aggiunte nell'edit - righe dove è stato inserito il codice
                    if ((e.Row.DataBoundItem == null && e.Row.IsModified) ||
                        (e.Row is GridViewNewRowInfo && e.Row.DataBoundItem == null && e.Row.IsModified) ||
                        (e.Row.DataBoundItem != null && e.Row.IsModified))
                    {
                        // The enclosing test reduces to e.Row.IsModified, since all three
                        // alternatives require it and together cover both DataBoundItem cases.
                        // Here the login and Outlook checks are skipped while AnnullaModifiche is
                        // rolling back.
                        if (!this.cancelEdit)
                        {
                            #region "Login"

                            // login obbligatorio
                            if (e.Row.Cells["Login"].Value == null || e.Row.Cells["Login"].Value.Equals(string.Empty))
                            {
                                // Each failure follows one pattern: show the message, cancel so
                                // the grid keeps this row current, store the text in ErrorText for
                                // Salva, and return so that later checks do not run.
                                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, clsErrori.enumTipoErrore.LoginObbligatoria, enumTipoErrore.ApplicationError);
                                e.Cancel = true;
                                e.Row.ErrorText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LoginObbligatoria);
                                return;
                            }

                            // lunghezza login massimo 50
                            if (e.Row.Cells["Login"].Value.ToString().Length > 50)
                            {
                                // A login of 51 characters is refused, and one of exactly 50
                                // passes.
                                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, clsErrori.enumTipoErrore.LoginTroppoGrande, enumTipoErrore.ApplicationError);
                                e.Cancel = true;
                                e.Row.ErrorText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LoginTroppoGrande);
                                return;
                            }

                            // non possono esistere profili con lo stesso nome (caso di inserimento di riga nuova
                            // - per cambio nome profilo harcodato con datasource readonly non posso verificare il caso)
                            if (ClsUtenti.IsUtenteEsistente(lstUtenti, e.Row.Cells["Login"].Value.ToString())
                                && e.Row is GridViewNewRowInfo)
                            {
                                // Duplicates are checked against lstUtenti only for the new-row
                                // entry; the first cell is then cleared and reopened for typing.
                                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, clsErrori.enumTipoErrore.UtenzaEsistente, enumTipoErrore.ApplicationError, e.Row.Cells["Login"].Value.ToString());
                                e.Cancel = true;
                                e.Row.ErrorText = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.UtenzaEsistente, e.Row.Cells["Login"].Value.ToString());
                                e.Row.Cells[0].Value = "";
                                e.Row.Cells[0].BeginEdit();
                                return;
                            }
                            #endregion
                            #region "UtenteWindowOutlookAddin"

                            // UtenteWindowOutlookAddin
                            if ((e.Row.Cells["UtenteWindowOutlookAddin"].Value != null || e.Row.Cells["idDittaOutlookAddin"].Value != null))
                            {
                                // controllo che se idditta != null, UtenteWindowOutlookAddin deve essere != null
                                if ((e.Row.Cells["UtenteWindowOutlookAddin"].Value == null || e.Row.Cells["UtenteWindowOutlookAddin"].Value.Equals(string.Empty)))
                                {
                                    // A company chosen with the Windows user empty is refused
                                    // here; a Windows user typed with the company blank or "" is
                                    // refused by the next check; both empty passes both checks.
                                    if (e.Row.Cells["idDittaOutlookAddin"].Value != null &&
                                        !e.Row.Cells["idDittaOutlookAddin"].Value.Equals(string.Empty))
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, stackTrace,
                                            "Attenzione! Se la ditta di default è stata selezionata, l'utente di Windows da collegare é obbligatorio",
                                            enumTipoErrore.ApplicationError);
                                        e.Cancel = true;
                                        e.Row.ErrorText = "Attenzione! Se la ditta di default è stata selezionata, l'utente di Windows da collegare é obbligatorio";
                                        return;
                                    }
                                }

                                // controllo che UtenteWindowOutlookAddin != null e idDittaOutlookAddin == null, messaggio di richiesta ditta
                                if (e.Row.Cells["UtenteWindowOutlookAddin"].Value != null &&
                                    !e.Row.Cells["UtenteWindowOutlookAddin"].Value.Equals(string.Empty))
                                {
                                    if (e.Row.Cells["idDittaOutlookAddin"].Value == null || e.Row.Cells["idDittaOutlookAddin"].Value.Equals(string.Empty))
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, stackTrace,
                                            "Attenzione! Se è stato inserito un utente di Windows da collegare, la ditta di default é obbligatoria",
                                            enumTipoErrore.ApplicationError);
                                        e.Cancel = true;
                                        e.Row.ErrorText = "Attenzione! Se è stato inserito un utente di Windows da collegare, la ditta di default é obbligatoria";
                                        return;
                                    }
                                }

                                // verifico se username di windows già collegato ad un profilo sw, skip the row =  i don't care in caso di update
                                bool skipTheRow = e.Row is GridViewNewRowInfo ? true : false;
                                // skipTheRow is true only for the new-row entry and is passed on
                                // to IsUtenteWindowOutlookEsistente with the list and the typed
                                // Windows user; on a match, the Windows user cell is reopened for
                                // editing.
                                if (e.Row.Cells["UtenteWindowOutlookAddin"].Value != null &&
                                    ClsUtenti.IsUtenteWindowOutlookEsistente(lstUtenti, e.Row.Cells["UtenteWindowOutlookAddin"].Value.ToString(),
                                    skipTheRow))
                                {
                                    ClsGestioneMessaggi.GeneraErrore(this, stackTrace,
                                            string.Format("Utente '{0}' di Windows è già collegato ad un utente Business File", e.Row.Cells["UtenteWindowOutlookAddin"].Value),
                                            enumTipoErrore.ApplicationError);
                                    e.Cancel = true;
                                    e.Row.ErrorText = string.Format("Utente '{0}' di Windows è già collegato ad un utente Business File", e.Row.Cells["UtenteWindowOutlookAddin"].Value);
                                    e.Row.Cells["UtenteWindowOutlookAddin"].BeginEdit();
                                    return;
                                }
                            }

                            #endregion
                        }

                        #region impostazioni dei valori "" al posto di null
                        // impostazioni dei valori "" al posto di null
                        if (e.Row.Cells["CartellaSorgente"].Value == null)
                            e.Row.Cells["CartellaSorgente"].Value = string.Empty;
                        // Null folder cells become empty strings on every modified row, even while
                        // cancelEdit is set, but only when no check above returned;
                        // ImpostaCartelleLavoro relies on these cells being non-null when it calls
                        // ToString.
                        if (e.Row.Cells["CartellaScollegati"].Value == null)
                            e.Row.Cells["CartellaScollegati"].Value = string.Empty;
                        if (e.Row.Cells["CartellaReindicizzati"].Value == null)
                            e.Row.Cells["CartellaReindicizzati"].Value = string.Empty;
                        if (e.Row.Cells["CartellaModificati"].Value == null)
                            e.Row.Cells["CartellaModificati"].Value = string.Empty;
                        if (e.Row.Cells["Barcode_CartellaBase"].Value == null)
                            e.Row.Cells["Barcode_CartellaBase"].Value = string.Empty;
                        if (e.Row.Cells["Barcode_CartellaInputSpezzamento"].Value == null)
                            e.Row.Cells["Barcode_CartellaInputSpezzamento"].Value = string.Empty;
                        if (e.Row.Cells["Barcode_CartellaInputArchDiretta"].Value == null)
                            e.Row.Cells["Barcode_CartellaInputArchDiretta"].Value = string.Empty;
                        if (e.Row.Cells["CartellaEstratti"].Value == null)
                            e.Row.Cells["CartellaEstratti"].Value = string.Empty;
                        #endregion
                    }

                    #region Email
                    // verifico se indirizzo inserito è valido se colonna email è diversa da stringa vuota, attenzione 
                    // che rimangono in stringa vuota se non imputati e possono essere editati nuovamente nel caso in cui
                    // si ci accorge che è stato lasciato vuoto anche se la colonna email è vuota.
                    if (e.Row.Cells["Email"].Value != null && !e.Row.Cells["Email"].Value.Equals(string.Empty) &&
                        !new Regex(@"^\w+([-+.']\w+)*@\w+([-.]\w+)*\.\w+([-.]\w+)*$").IsMatch(e.Row.Cells["Email"].Value.ToString()))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, stackTrace,
                                            "Attenzione! L'indirizzo di posta inserito non è valido",
                                            enumTipoErrore.ApplicationError);
                        e.Cancel = true;
                        e.Row.ErrorText = "Attenzione! L'indirizzo di posta inserito non è valido";
                        e.Row.Cells["Email"].BeginEdit();
                    }

                    #endregion
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, stackTrace, ex.ToString(), enumTipoErrore.Bloccante);
            }
        }
        #endregion
    }
}
