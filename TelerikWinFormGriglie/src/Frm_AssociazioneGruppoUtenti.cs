/*
 * Shows and edits the links between one group and its users, or between one user and their groups,
 * depending on the provenance set before the form opens. The caller passes the group or user code
 * and the provenance through the setters; Load fetches the link list, binds it through ReloadGrid,
 * and ReloadGrid in turn runs ImpostazioniGriglia, which sets up the columns for the mode and
 * loads the saved layout. The shared list lstAssociazione is the grid's data source, is changed by
 * the zoom handler, and is what Salva sends back. On close the grid layout is saved under a
 * "gruppi" or "utenti" key and the window size is stored, so the next Load can restore it.
 */
using System;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class Frm_AssociazioneGruppoUtenti : TelerikBase
    {
        #region Attributi
        /// <summary>
        /// The grid's data source and the list that Salva sends. In either known mode Load
        /// overwrites it through an out parameter, so a list given through
        /// SetListaAssociazioneGruppoUtenti is kept only when the provenance matches neither mode.
        /// </summary>
        private System.Collections.Generic.List<GestoreFramework.ClsAssociazioneGruppiUtenti> lstAssociazione;

        /// <summary>
        /// Class name passed to TelerikBase.GetChiamante so that error messages name where they
        /// came from.
        /// </summary>
        private const string NomeClasse = "Frm_AssociazioneGruppoUtenti";
        /// <summary>
        /// Read only in group mode: shown in txt, used for the fetch in Load, and passed to
        /// SetAssociazioneGruppi.
        /// </summary>
        private string codGruppo;
        /// <summary>
        /// Read only in user mode: shown in txt, used for the fetch in Load, and passed to
        /// SetAssociazioneUtenti.
        /// </summary>
        private string utente;

        /// <summary>
        /// Chooses the mode for every step. If it is neither PROVENIENZA_GRUPPO nor
        /// PROVENIENZA_UTENTE, Load binds nothing, no layout is saved, and Salva saves nothing but
        /// still returns true.
        /// </summary>
        private ClsStrutture.enumProvenienzaFormAssociazioneGruppi provenienza;
        /// <summary>
        /// Filled by ref in LoadLayoutPersonalizzato, called from ImpostazioniGriglia. FormClosed
        /// saves the layout only when this value differs from string.Empty.
        /// </summary>
        private string ID_Key_Griglia_Layout;

        #endregion Attributi

        #region Setter
        /// <summary>
        /// The setters must run before the form is shown, because Load reads these fields at once.
        /// </summary>
        public void SetGruppo(string codiceGruppo)
        {
            this.codGruppo = codiceGruppo;
        }

        public void SetUtente(string utenteSelezionato)
        {
            this.utente = utenteSelezionato;
        }

        public void SetProvenienza(ClsStrutture.enumProvenienzaFormAssociazioneGruppi provenienzaChiamata)
        {
            provenienza = provenienzaChiamata;
        }

        /// <summary>
        /// Has a lasting effect only if the provenance matches neither mode, since Load replaces
        /// the list otherwise.
        /// </summary>
        public void SetListaAssociazioneGruppoUtenti(System.Collections.Generic.List<GestoreFramework.ClsAssociazioneGruppiUtenti> listaAssociazione)
        {
            lstAssociazione = listaAssociazione;
        }
        #endregion Setter

        /// <summary>
        /// Stores and restores the form's width and height per login under the key
        /// "FORM_ASSOCIAZIONE_GRUPPO_UTENTI".
        /// </summary>
        private GestoreFramework.ClsRecent rec = new GestoreFramework.ClsRecent();

        /// <summary>
        /// Only builds the controls. No data is read here, because the setters are called after
        /// construction.
        /// </summary>
        public Frm_AssociazioneGruppoUtenti()
        {
            this.NomeMetodo = NomeClasse;
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                InitializeComponent();


            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }
        }

        private void Frm_AssociazioneGruppoUtenti_FormClosed(object sender, FormClosedEventArgs e)
        {
            this.NomeMetodo = "Frm_AssociazioneGruppoUtenti_FormClosed";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            // The layout save sits outside the try, so an exception there does not reach this
            // handler's catch and the size is not stored.
            if (this.ID_Key_Griglia_Layout != string.Empty)
            {

                // The key matches the one ImpostazioniGriglia loads for the same mode, so each
                // mode keeps its own layout.
                if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_GRUPPO)
                {
                   SaveLayoutPersonalizzatoGriglia(this.grd, this.Name, "gruppi");
                }
                else if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_UTENTE)
                {
                    SaveLayoutPersonalizzatoGriglia(this.grd, this.Name, "utenti");
                }
            }

            try
            {

                // Stores the current size so that Load can restore it the next time the form
                // opens.
                rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_ASSOCIAZIONE_GRUPPO_UTENTI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }

        }

        private void Frm_AssociazioneGruppoUtenti_Load(object sender, EventArgs e)
        {
            this.NomeMetodo = "Frm_AssociazioneGruppoUtenti_Load";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // The two mode checks are separate ifs. The grid is bound only when the fetch
                // returns true; on false the grid stays empty.
                if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_GRUPPO)
                {
                    if (GestoreFramework.ClsAssociazioneGruppiUtenti.GetAssociazioneGruppi(codGruppo, out lstAssociazione))
                    {
                        ReloadGrid(this.grd, lstAssociazione);
                    }
                }

                if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_UTENTE)
                {
                    if (GestoreFramework.ClsAssociazioneGruppiUtenti.GetAssociazioneUtenti(utente, out lstAssociazione))
                    {
                        ReloadGrid(this.grd, lstAssociazione);
                    }
                }

                // Item1 receives the stored width and Item2 the stored height.
                int Item1;
                int Item2;
                if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_ASSOCIAZIONE_GRUPPO_UTENTI", out Item1, out Item2))
                {
                    this.Width = Item1;
                    this.Height = Item2;
                    // The designer centers the form at its default size, so it is centered again
                    // after the stored size is applied.
                    CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }
        }

        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "btnSalvaEsci_Click";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The grid's current row is moved on before saving. The form closes only when
                // Salva returns true, which happens only if no exception was thrown.
                ClsWinFormGriglie.MoveCursorToNextRow(this.grd);

                if (Salva())
                {
                    this.Close();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }
        }

        /// <summary>
        /// The menu item is hidden in the designer. If the grid has no current row, the BeginEdit
        /// line throws and the catch below reports the error.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "btnNuovaRiga_Click";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The first cell of the last row is put into edit mode.
                ClsWinFormGriglie.MoveCursorToLastRow(this.grd);

                this.grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }
        }

        /// <summary>
        /// Only moves the current row on. Nothing is sent to the backend until Salva runs.
        /// </summary>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "btnSalvaRiga_Click";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsWinFormGriglie.MoveCursorToNextRow(this.grd);
            }

            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }
        }

        /// <summary>
        /// No try here, because AnnullaModifiche catches and reports its own exceptions.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            AnnullaModifiche(this.grd);
        }

        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // EliminaRiga catches its own exceptions.
            EliminaRiga();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// <para>Descrizione metodo: </para>
        /// <para>Annulla le modifiche in corso sulla griglia.</para>
        /// </summary>
        public void AnnullaModifiche(RadGridView grid)
        {
            NomeMetodo = "AnnullaModifiche";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (grid.IsInEditMode == true)
                {
                    grid.CancelEdit();
                    ReloadGrid(grid, lstAssociazione);
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }

        }

        #region ImpostazioniGriglia
        /// <summary>
        /// <para>Descrizione metodo: </para>
        /// <para>Imposta le caratteristiche della griglia.</para>
        /// </summary>
        private void ImpostazioniGriglia()
        {
            NomeMetodo = "ImpostazioniGriglia";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {


                // The two mode blocks are separate ifs, so at most one runs, chosen by
                // provenienza.
                if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_GRUPPO)
                {
                    this.Text = "ASSOCIAZIONE GRUPPO-UTENTI";
                    this.grd.Columns["CodGruppo"].IsVisible = false;
                    this.grd.Columns["Utente"].ReadOnly = true;
                    this.grd.Columns["IsAssociato"].HeaderText = "Associato";
                    this.grd.Columns["NoteUtente"].ReadOnly = true;
                    this.grd.Columns["NoteUtente"].HeaderText = "Note";
                    this.lbl.Text = "Gruppo";
                    this.txt.Enabled = false;
                    this.txt.Text = codGruppo;
                    LoadLayoutPersonalizzato(this.grd, this.Name, "gruppi", ref this.ID_Key_Griglia_Layout);
                }

                if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_UTENTE)
                {
                    this.Text = "ASSOCIAZIONE UTENTE-GRUPPI";
                    this.grd.Columns["Utente"].IsVisible = false;
                    this.grd.Columns["CodGruppo"].ReadOnly = true;
                    this.grd.Columns["CodGruppo"].HeaderText = "Gruppo";
                    this.grd.Columns["IsAssociato"].HeaderText = "Associato";
                    this.grd.Columns["NoteUtente"].IsVisible = false;
                    this.lbl.Text = "Utente";
                    this.txt.Enabled = false;
                    this.txt.Text = utente;
                    LoadLayoutPersonalizzato(this.grd, this.Name, "utenti", ref this.ID_Key_Griglia_Layout);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }
        }
        #endregion ImpostazioniGriglia

        #region ReloadGrid
        /// <summary>
        /// <para>Descrizione metodo: </para>
        /// <para>Ricarica una griglia.</para>
        /// </summary>
        public void ReloadGrid(RadGridView grid, System.Collections.Generic.List<GestoreFramework.ClsAssociazioneGruppiUtenti> lst)
        {
            NomeMetodo = "ReloadGrid";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.grd.DataSource = lst;

                // Column setup is skipped when binding produced no columns, because
                // ImpostazioniGriglia looks up columns by name.
                if (this.grd.Columns.Count > 0)
                {
                    ImpostazioniGriglia();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }
        }
        #endregion ReloadGrid

        #region Salva
        /// <summary>
        /// <para>Descrizione metodo: </para>
        /// <para>Salva le righe della griglia.</para>
        /// </summary>
        private bool Salva()
        {

            bool isSalvato = false;
            NomeMetodo = "Salva";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The form is set as the static sender before the backend call.
                GestoreFramework.ClsAssociazioneGruppiUtenti.senderStatico = this;
                if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_GRUPPO)
                {
                    GestoreFramework.ClsAssociazioneGruppiUtenti.SetAssociazioneGruppi(this.lstAssociazione, this.codGruppo);
                }

                if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_UTENTE)
                {
                    GestoreFramework.ClsAssociazioneGruppiUtenti.SetAssociazioneUtenti(this.lstAssociazione, this.utente);
                }

                isSalvato = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
                isSalvato = false;
            }
            return isSalvato;
        }
        #endregion Salva

        #region Elimina riga
        /// <summary>
        /// <para>Descrizione metodo: </para>
        /// <para>Cancella una riga dalla griglia.</para>
        /// </summary>
        private void EliminaRiga()
        {
            this.NomeMetodo = "EliminaRiga";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (this.grd.SelectedRows.Count == 1 && this.grd.CurrentRow != null)
                {
                    this.grd.Rows[this.grd.CurrentRow.Index].Delete();

                    ReloadGrid(this.grd, lstAssociazione);

                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }
        }
        #endregion Elimina riga

        /// <summary>
        /// Only records the method name; no row check is made and the event is never cancelled.
        /// </summary>
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            this.NomeMetodo = "grd_RowValidating";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

        }

        private void grd_CellValidated(object sender, CellValidatedEventArgs e)
        {

        }

        /// <summary>
        /// In group mode a user is picked in Frm_Seleziona and marked as linked in the list. In
        /// user mode a group is picked and written to the current row, or to a new row and list
        /// entry. The grid is rebound after each change to the list.
        /// </summary>
        private void btnZoom_Click(object sender, EventArgs e)
        {
            this.NomeMetodo = "btnZoom_Click";
            string sMessaggioChiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_GRUPPO)
                {
                    Frm_Seleziona frmSeleziona = new Frm_Seleziona();
                    frmSeleziona.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.PROVENIENZA_SELEZIONA_UTENTE);
                    frmSeleziona.SetGruppo(this.txt.Text);
                    frmSeleziona.ShowDialog();
                    string utenteSelezionato = frmSeleziona.GetUtente();
                    frmSeleziona.Dispose();

                    // An empty or null choice, such as a closed dialog, leaves the list unchanged.
                    if (!string.IsNullOrEmpty(utenteSelezionato))
                    {
                        // Looks up an existing entry by user first, so picking a user already in
                        // the list sets IsAssociato on that entry instead of adding a duplicate.
                        GestoreFramework.ClsAssociazioneGruppiUtenti a = this.lstAssociazione.Find(x => x.Utente == utenteSelezionato);
                        if (a == null)
                        {
                            a = new GestoreFramework.ClsAssociazioneGruppiUtenti();

                            a.CodGruppo = this.txt.Text;
                            a.Utente = utenteSelezionato;

                            this.lstAssociazione.Add(a);
                        }
                        a.IsAssociato = true;

                        ReloadGrid(this.grd, lstAssociazione);
                    }
                }

                if (provenienza == ClsStrutture.enumProvenienzaFormAssociazioneGruppi.PROVENIENZA_UTENTE)
                {
                    // gruppoSelezionato is still empty before the dialog, so the placeholder cells
                    // below receive a single space.
                    String gruppoSelezionato = String.Empty;
                    GridViewRowInfo riga = null;


                    // Before the dialog a row is prepared: a new grid row if none is current, or
                    // the new-row line filled with placeholders.
                    if (this.grd.CurrentRow == null)
                    {
                        riga = this.grd.Rows.AddNew();
                        riga.Cells["CodGruppo"].Value = gruppoSelezionato + " ";//AGGIUNGO " " AL GRUPPOSELEZIONATO PKè ALTRIMENTI RIMANE NULL
                        riga.Cells["Utente"].Value = this.txt.Text;
                    }
                    else if (this.grd.CurrentRow is GridViewNewRowInfo)
                    {
                        this.grd.CurrentRow.Cells["CodGruppo"].Value = gruppoSelezionato + " ";//AGGIUNGO " " AL GRUPPOSELEZIONATO PKè ALTRIMENTI RIMANE NULL
                        this.grd.CurrentRow.Cells["Utente"].Value = this.txt.Text;
                    }
                    else
                    {
                        // An existing row whose group is "Amministratori" raises ERRFRM021, but
                        // the code goes on to open the dialog. A null CodGruppo value throws here
                        // and is reported by the outer catch.
                        if (this.grd.CurrentRow.Cells["CodGruppo"].Value.ToString().Equals("Amministratori"))
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, clsErrori.enumTipoErrore.ERRFRM021, Utility.ClsStrutture.enumTipoErrore.TIPO1, new string[0]);
                        }
                    }

                    Frm_Seleziona frmSeleziona = new Frm_Seleziona();
                    frmSeleziona.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.PROVENIENZA_SELEZIONA_GRUPPO);
                    frmSeleziona.SetUtente(this.txt.Text);
                    frmSeleziona.ShowDialog();
                    gruppoSelezionato = frmSeleziona.GetGruppo();

                    // The current row is checked again after the dialog. When it is still null, a
                    // new entry with the chosen group is added to the list, the prepared row gets
                    // the real values, and the grid is rebound.
                    if (this.grd.CurrentRow == null)
                    {
                        GestoreFramework.ClsAssociazioneGruppiUtenti a = new GestoreFramework.ClsAssociazioneGruppiUtenti();

                        a.CodGruppo = gruppoSelezionato;
                        a.Utente = this.txt.Text;

                        this.lstAssociazione.Add(a);

                        if (null != riga)
                        {
                            riga.Cells["CodGruppo"].Value = gruppoSelezionato;
                            riga.Cells["Utente"].Value = this.txt.Text;
                        }
                        ReloadGrid(this.grd, lstAssociazione);
                    }
                    else if (this.grd.CurrentRow is GridViewNewRowInfo)
                    {
                        this.grd.CurrentRow.Cells["CodGruppo"].Value = gruppoSelezionato;
                        this.grd.CurrentRow.Cells["Utente"].Value = this.txt.Text;

                        GestoreFramework.ClsAssociazioneGruppiUtenti a = new GestoreFramework.ClsAssociazioneGruppiUtenti();

                        a.CodGruppo = gruppoSelezionato;
                        a.Utente = this.txt.Text;

                        this.lstAssociazione.Add(a);

                        ReloadGrid(this.grd, lstAssociazione);
                    }
                    else
                    {
                        // An existing row changes only its CodGruppo cell, and only when that
                        // group is not "Amministratori"; otherwise ERRFRM021 is raised again and
                        // the row keeps its value.
                        if (!this.grd.CurrentRow.Cells["CodGruppo"].Value.ToString().Equals("Amministratori"))
                        {
                            this.grd.CurrentRow.Cells["CodGruppo"].Value = gruppoSelezionato;
                            gruppoSelezionato = string.Empty;
                        }
                        else
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, clsErrori.enumTipoErrore.ERRFRM021, Utility.ClsStrutture.enumTipoErrore.TIPO1, new string[0]);
                        }
                    }

                    frmSeleziona.Dispose();
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, sMessaggioChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.TIPO4);
            }
        }


    }
}
