/*
 * Shows the user groups in a Telerik grid, lets the user add, edit and delete them, and opens
 * modal sub-forms that manage each group's rights, file types, user membership and copied
 * settings. Load fills lstGruppi through GetGruppi and binds it with ReloadGrid, and Salva hands
 * the whole list to ClsGruppi.SetGruppi. Each menu handler reads the current row's CodGruppo into
 * codGruppoCorrente, reloads gruppoCorrente with GetByPk and then calls a helper that reads
 * gruppoCorrente.CodGruppo. The rights helpers call Salva first, and Salva relies on the ErrorText
 * that grd_RowValidating writes when a row fails ValidaGruppo. The window size is stored on close
 * and restored on load.
 */
using System;
using System.Windows.Forms;
using System.Collections.Generic;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    #region class_Frm_Gruppo
    /// <summary>
    /// Maschera per la gestione dei gruppi di utenti
    /// </summary>
    public partial class Frm_Gruppo : TelerikBase
    {
        #region fields
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante to build the NomeFunzione label that every error
        /// report carries.
        /// </summary>
        private const string NomeClasse = "Frm_Gruppo";

        /// <summary>
        /// Data source of the grid. Salva passes this same list to ClsGruppi.SetGruppi, so what
        /// gets saved is whatever the grid binding has put into it.
        /// </summary>
        private List<ClsGruppi> lstGruppi;
        /// <summary>
        /// These lists are filled just before a sub-form opens and are then handed to that form.
        /// GetImpostazioniAltroGruppo declares out parameters with the same names, and inside it
        /// those names refer to the parameters, not to these fields.
        /// </summary>
        private List<ClsDirittiGruppi> lstDirittiGruppi;
        private List<ClsDirittiGruppiDitta> lstDirittiGruppiDitta;
        private List<ClsTipiFileGestiti> lstTipiFileGestiti;
        private List<ClsAssociazioneGruppiUtenti> lstAssociazioneGruppiUtenti;

        /// <summary>
        /// Stores and reads the window size under the current login and the key "FORM_GRUPPI". The
        /// key written in FormClosed must match the key read in Load.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// Replaced by every menu handler (from GetByPk), by EliminaRiga and by grd_RowValidating
        /// (from the grid row). The helpers read its CodGruppo, so they must run only after a
        /// handler has set it. The initial instance exists so that Load can call GetGruppi on it.
        /// </summary>
        private ClsGruppi gruppoCorrente = new ClsGruppi();
        private ClsTipiFileGestiti tipiFileCorrenti = new ClsTipiFileGestiti();
        /// <summary>
        /// Set true by AnnullaModifiche and by a failed validation, and reset to false at the start
        /// of every grd_RowValidating call.
        /// </summary>
        private bool bAnnullaModifiche;  /*serve per non far salva la riga corrente quando si annullano le modifiche */

        /// <summary>
        /// Out target of ValidaCampoCorrente, which reads it from the CodGruppo column of the
        /// current row. It starts empty and keeps the code from the last handler that ran.
        /// </summary>
        private string codGruppoCorrente = string.Empty;
        #endregion

        #region costrutture e finestra

        /// <summary>
        /// Costruttore in cui si inzializzano le variabili e l'interfaccia del controllo
        /// </summary>
        public Frm_Gruppo()
        {
            // NomeMetodo is reassigned at the top of each method, so it holds the name of the last
            // method entered, and error labels are built from it at that moment.
            NomeMetodo = NomeClasse;
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Creates the controls and wires the Load, FormClosed, RowValidating and menu
                // Click handlers. It must run before anything touches grd.
                InitializeComponent();
                // The initial group object gets this form as senderPerGestore before Load uses it
                // to call GetGruppi.
                gruppoCorrente.senderPerGestore = this;
            }
            catch (Exception ex)
            {
                // A failure here is reported as Grave and then swallowed, so the constructor still
                // returns a form whose controls may be incomplete.
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                    "Eccezione nel caricamento della form Gruppi:" + Environment.NewLine + ex.ToString(),
                   ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Metodo per il salvataggio della dimensione della finestra in chiusura
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param> 
        private void Frm_Gruppo_FormClosed(object sender, FormClosedEventArgs e)
        {   
            NomeMetodo = "Frm_Gruppo_FormClosed";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Passes the current Width and Height for this login under "FORM_GRUPPI", the same
                // key that Frm_Gruppo_Load looks up.
                rec.SetRecent(ClsFramework.Login, "FORM_GRUPPI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                    "Errore in chiusura form: " + Environment.NewLine + ex.ToString(),
                    ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Metodo in cui si popola la griglia della maschera
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param> 
        private void Frm_Gruppo_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_Gruppo_Load";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The grid is bound only when GetGruppi returns true. On false the grid stays
                // without a data source.
                if (gruppoCorrente.GetGruppi(out lstGruppi))
                {
                    //Carico la grid
                    ReloadGrid(grd);
                }

                // imposta la dimensione della finestra
                Int32 Width;
                Int32 Height;

                // The stored size is applied only when one exists. The form is then re-centred
                // because its size changed. Example: a stored 800x400 opens the form at 800x400 in
                // the middle of the screen. With nothing stored, the designer client size of
                // 692x316 is kept.
                if (rec.GetRecent(ClsFramework.Login, "FORM_GRUPPI", out Width, out Height))
                {
                    this.Width = Width;
                    this.Height = Height;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                // An exception from loading, binding or resizing is reported as Grave, and the
                // form still opens.
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }
        #endregion

        #region button

        /// <summary>
        ///  Click bottone salva ed esci che chiama il metodo salva e se non si verificano errori chiude la maschera
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param> 
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            // The form closes only when Salva returns true. If validation fails or SetGruppi
            // returns false, the form stays open with the edits still in place.
            if (Salva())
            {
                this.Close();
            }
        }

        /// <summary>
        /// Click bottone nuovo che crea una nuova riga nella griglia e imposta la modalità di inserimento
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param> 
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The designer puts the grid's add-new row at the bottom. After
                // MoveCursorToLastRow, editing starts on cell 0 of whatever row is current, so
                // typing begins there.
                ClsWinFormGriglie.MoveCursorToLastRow(grd);

                grd.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Click bottone salva riga
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param> 
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // The boolean result is ignored here. Salva and grd_RowValidating report the
                // outcome themselves.
                Salva();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Click bottone Ripristina
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param> 
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnRipristina_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            // Does something only when the grid is in edit mode. Otherwise the click has no
            // effect.
            AnnullaModifiche(grd);
        }
        
     

        /// <summary>
        ///  Click bottone ELIMINA RIGA 
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param> 
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            // EliminaRiga runs only when the user answers Yes to the confirmation question.
            if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.DOMANDA_VERAMENTE_LA_ELIMINAZIONE, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
            {
                EliminaRiga();
            }
        }

        /// <summary>
        /// Click bottone Associa Utenti Gruppo
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param>
        private void btnAssociaUtentiGruppo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAssociaUtentiGruppo_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string msgErrore = string.Empty;
                radMenuMetadato.Focus();

                // All the menu handlers follow this pattern. The current row's CodGruppo goes into
                // codGruppoCorrente, the group is reloaded by primary key, and a null result stops
                // with a Lieve message before any sub-form opens.
                if (UtilityInterfaccia.ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    // Reloads the group from its key rather than from the grid cells, so a row
                    // whose code GetByPk does not find gives null here.
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);

                    if (gruppoCorrente == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                            clsErrori.enumTipoErrore.INESISTENZA_RECORD_DA_ELIMINARE, ClsStrutture.enumTipoErrore.Lieve);
                        return;
                    }

                    // Any exception thrown inside AssociazioneUtentiAlGruppo is caught by this
                    // handler's catch, because that method has no try of its own.
                    AssociazioneUtentiAlGruppo();
                }
                else if (msgErrore != string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msgErrore, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Click bottone Tipi File Gestibili
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param>
        private void btnTipiFileGestibili_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnTipiFileGestibili_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            string msgErrore = string.Empty;

            try
            {
                // Same read-and-reload sequence as btnAssociaUtentiGruppo_Click, ending in the
                // file-type sub-form.
                if (UtilityInterfaccia.ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);

                    if (gruppoCorrente == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                            clsErrori.enumTipoErrore.INESISTENZA_RECORD_DA_ELIMINARE, ClsStrutture.enumTipoErrore.Lieve);
                        return;
                    }

                    ImpostaTipiDiFileGestibili();
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msgErrore, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Click bottone DIRITTI CATEGORIA
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param>
        private void btnDirittiCategoria_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDirittiCategoria_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            string msgErrore = string.Empty;

            try
            {
                // Only this handler sets ClsUtilityTelerik.senderStatico to this form before
                // reading the current cell.
                UtilityInterfaccia.ClsUtilityTelerik.senderStatico = this;

                if (UtilityInterfaccia.ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);

                    if (gruppoCorrente == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                            clsErrori.enumTipoErrore.INESISTENZA_RECORD_DA_ELIMINARE, ClsStrutture.enumTipoErrore.Lieve);
                        return;
                    }

                    // Categoria becomes the type code "C" inside ImpostaDirittiGruppo.
                    ImpostaDirittiGruppo(ClsStrutture.enumOggettiPerDiritti.Categoria);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msgErrore, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Click bottone DIRITTI TABELLA BASE
        /// </summary> 
        private void btnDirittiTabellaBase_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDirittiTabellaBase_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            string msgErrore = string.Empty;
            try
            {
                if (UtilityInterfaccia.ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);

                    if (gruppoCorrente == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                            clsErrori.enumTipoErrore.INESISTENZA_RECORD_DA_ELIMINARE, ClsStrutture.enumTipoErrore.Lieve);
                        return;
                    }

                    // Tabella becomes the type code "T" inside ImpostaDirittiGruppo.
                    ImpostaDirittiGruppo(ClsStrutture.enumOggettiPerDiritti.Tabella);
                }
                else if (msgErrore != string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msgErrore, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Click bottone DIRITTI FASCICOLO
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param>
        private void btnDirittiFascicolo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDirittiFascicolo_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            string msgErrore = string.Empty;

            try
            {
                if (UtilityInterfaccia.ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);

                    if (gruppoCorrente == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                            clsErrori.enumTipoErrore.INESISTENZA_RECORD_DA_ELIMINARE, ClsStrutture.enumTipoErrore.Lieve);
                        return;
                    }

                    // Fascicolo becomes the type code "F" inside ImpostaDirittiGruppo.
                    ImpostaDirittiGruppo(ClsStrutture.enumOggettiPerDiritti.Fascicolo);
                }
                else if (msgErrore != string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msgErrore, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Apre la maschera dei diritti sui lotti
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param>
        private void btnDirittiLotti_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDirittiLotti_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            string msgErrore = string.Empty;

            try
            {
                if (UtilityInterfaccia.ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    // The designer creates this menu item as Hidden. The reloaded group goes
                    // straight to ImpostaDirittiGruppoLotti with the Gruppi provenance.
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                    ImpostaDirittiGruppoLotti(ClsStrutture.enumProvenienzaChiamataDirittiLotti.Gruppi);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msgErrore, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Cliccando sul bottone, mostra la maschera di impostazione dei Diritti sulle Ditte
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param>
        private void btnDirittiDitte_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDirittiDitte_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            string msgErrore = string.Empty;

            try
            {
                if (UtilityInterfaccia.ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);

                    if (gruppoCorrente == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                            clsErrori.enumTipoErrore.INESISTENZA_RECORD_DA_ELIMINARE, ClsStrutture.enumTipoErrore.Lieve);
                        return;
                    }

                    // Opens the company-rights sub-form, but only after the save and administrator
                    // checks inside ImpostaDirittiGruppi_Ditte pass.
                    ImpostaDirittiGruppi_Ditte();
                }
                else if (msgErrore != string.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msgErrore, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Click bottone Copia Impostazioni Da altro gruppo
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param>
        private void btnCopiaImpostazioni_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnCopiaImpostazioni_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            string msgErrore = string.Empty;
            try
            {
                if (UtilityInterfaccia.ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);

                    if (gruppoCorrente == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                            clsErrori.enumTipoErrore.INESISTENZA_RECORD_DA_ELIMINARE, ClsStrutture.enumTipoErrore.Lieve);
                        return;
                    }

                    // CopiaImpostazioniDaAltroGruppo shows its own success or failure messages.
                    // Here a false result only matters when msgErrore is not empty.
                    if (!CopiaImpostazioniDaAltroGruppo())
                    {
                        //in caso di errore si restituisce il messaggio da visualizzare
                        if (msgErrore != string.Empty)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msgErrore, ClsStrutture.enumTipoErrore.Grave);
                        }
                    }
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, msgErrore, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Click bottone esci
        /// </summary>
        /// <param name="sender">evento di chiamata</param>
        /// <param name="e">parametro dell'evento di chiusura</param>        
        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Closing raises FormClosed, which stores the window size. Grid edits are not saved on
            // this path.
            this.Close();
        }
        #endregion

        #region metodi
        /// <summary>
        /// metodo che valorizza l'oggetto gruppo a seconda di quello che viene passato
        /// </summary>
        /// <param name="riga">riga della datasource della grid</param>
        private ClsGruppi ValorizzaGruppoByInterfaccia(GridViewRowInfo riga)
        {
            NomeMetodo = "ValorizzaGruppoByInterfaccia";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            // A new object is built on every call, so cells that are null keep this object's
            // default values. A null row returns the object without any fields set. An exception
            // returns whatever had been filled in before it.
            ClsGruppi gruppo = new ClsGruppi(this);
            try
            {
                if (riga != null)
                {
                    if (riga.Cells["IsAmministratore"].Value != null)
                    {
                        // Only the exact text "S" means administrator. For example "S" gives true,
                        // while "N" or "s" gives false.
                        gruppo.IsAmministratore = ((riga.Cells["IsAmministratore"].Value.ToString().Equals("S")) ? true : false);
                    }
                    else
                    {
                        gruppo.IsAmministratore = false;
                    }

                    if (riga.Cells["DescrizioneEstesa"].Value != null)
                    {
                        gruppo.DescrizioneEstesa = riga.Cells["DescrizioneEstesa"].Value.ToString();
                    }

                    if (riga.Cells["CodGruppo"].Value != null)
                    {
                        gruppo.CodGruppo = riga.Cells["CodGruppo"].Value.ToString();
                    }

                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
            return gruppo;
        }

        /// <summary>
        ///  annulla le modifiche in corso sulla griglia e la ricarica
        /// </summary>
        /// <param name="grid">griglia di cui annullare le modifiche</param>
        /// <remarks>
        /// ESTENDE -> metodo estraneo a ereditarietà
        /// </remarks>
        public void AnnullaModifiche(RadGridView grid)
        {
            NomeMetodo = "AnnullaModifiche";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Outside edit mode there is nothing to undo, and the grid is left as it is.
                if (grid.IsInEditMode)
                {
                    // First the cell edit is discarded, then the flag is set, then lstGruppi is
                    // bound again. Finally SelectPreviousRow(1) moves the selection up one row.
                    grid.CancelEdit();
                    bAnnullaModifiche = true;
                    this.ReloadGrid(grid);
                    grid.GridNavigator.SelectPreviousRow(1);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }


        /// <summary>
        /// CopiaImpostazioniDaAltroGruppo
        /// </summary>
        /// <returns></returns>
        private bool CopiaImpostazioniDaAltroGruppo()
        {
            NomeMetodo = "CopiaImpostazioniDaAltroGruppo";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            bool bOk = false;
            List<ClsDirittiGruppi> lstDirittiGruppoDaCopiare;
            List<ClsDirittiGruppiDitta> lstDirittiGruppoDittaDaCopiare;
            List<ClsTipiFileGestiti> lstTipiFileGestitiDaCopiare;

            try
            {
                // If the current cell does not validate, gruppoCorrente stays as it was and its
                // CodGruppo is used as the target below.
                if (UtilityInterfaccia.ClsUtilityTelerik.ValidaCampoCorrente(grd, "CodGruppo", out codGruppoCorrente))
                {
                    gruppoCorrente = ClsGruppi.GetByPk(codGruppoCorrente);
                }               
                //passare il gruppo corrente
                Frm_Seleziona frmSeleziona = new Frm_Seleziona();
                // The selection form opens modally in CopiaDaGruppi mode and receives the target
                // group. GetGruppo returns the source code the user picked.
                frmSeleziona.SetProvenienza(ClsStrutture.enumProvenienzaFormSeleziona.CopiaDaGruppi);
                frmSeleziona.SetGruppo(gruppoCorrente.CodGruppo);
                frmSeleziona.ShowDialog();
                string codGruppoDaCopiare = frmSeleziona.GetGruppo(); 
                // A null or empty choice copies nothing, and the method returns false without
                // showing a message.
                if (codGruppoDaCopiare != null && !codGruppoDaCopiare.Equals(string.Empty))
                {
                    //Metodo che cerca a db tutti i diritti dell'altro gruppo
                    if (GetImpostazioniAltroGruppo(codGruppoDaCopiare, out lstDirittiGruppoDaCopiare, out lstDirittiGruppoDittaDaCopiare, out lstTipiFileGestitiDaCopiare))
                    {
                        //metodo che prende la lista di ClsDirittiGruppi e switchando la tabella esegue le insert dei diritti
                        if (ClsCopiaImpostazioniGruppo.CopiaImpostazioniGruppo(lstDirittiGruppoDittaDaCopiare, lstDirittiGruppoDaCopiare, lstTipiFileGestitiDaCopiare, gruppoCorrente.CodGruppo))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.INSERIMENTO_AVVENUTO_CON_SUCCESSO, ClsStrutture.enumTipoErrore.Info);
                            bOk = true;
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, clsErrori.enumTipoErrore.INSERIMENTO_DIRITTI_DA_COPIA_NON_RIUSCITO, ClsStrutture.enumTipoErrore.Grave);
                        }
                    }
                }
                // Runs after the selection form has closed, whether or not anything was copied.
                frmSeleziona.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
            return bOk;
        }

        /// <summary>
        /// Metodo che prende gli oggetti contente le classi dei Gruppi
        /// </summary>
        /// <returns></returns>
        private bool GetImpostazioniAltroGruppo(string codGruppoDaCopiare,out List<ClsDirittiGruppi> lstDirittiGruppi,out List<ClsDirittiGruppiDitta> lstDirittiGruppiDitta, out List<ClsTipiFileGestiti> lstTipiFileGestiti)
        {
            NomeMetodo = "GetImpostazioniAltroGruppo";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            bool bOk = false;

            // The out lists are created before the try, so the caller gets non-null lists even
            // when a load below throws.
            lstDirittiGruppi = new List<ClsDirittiGruppi>();
            lstDirittiGruppiDitta = new List<ClsDirittiGruppiDitta>();
            lstTipiFileGestiti = new List<ClsTipiFileGestiti>();

            try
            {
                // The base rights of the three kinds "T", "C" and "F" are joined into one list in
                // that order.
                lstDirittiGruppi.AddRange(ClsDirittiGruppi.GetDirittiGruppiDaGruppi("T", codGruppoDaCopiare));
                lstDirittiGruppi.AddRange(ClsDirittiGruppi.GetDirittiGruppiDaGruppi("C", codGruppoDaCopiare));
                lstDirittiGruppi.AddRange(ClsDirittiGruppi.GetDirittiGruppiDaGruppi("F", codGruppoDaCopiare));
                // This replaces the empty list created above with the one that is returned.
                lstDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaGruppi(codGruppoDaCopiare);

                ClsTipiFileGestiti.GetTipiFile(codGruppoDaCopiare, out lstTipiFileGestiti);
                // Each loaded row is given the current group's code, so the rows describe the
                // target rather than the source. Example: copying from "G1" while "G2" is current
                // leaves every row with CodGruppo "G2". This requires gruppoCorrente to have been
                // set by the caller.
                for (Int32 i = 0; i < lstDirittiGruppi.Count; i++)
                {
                    lstDirittiGruppi[i].CodGruppo = gruppoCorrente.CodGruppo;
                }

                for (Int32 i = 0; i < lstDirittiGruppiDitta.Count; i++)
                {
                    lstDirittiGruppiDitta[i].CodGruppo = gruppoCorrente.CodGruppo;
                }

                for (Int32 i = 0; i < lstTipiFileGestiti.Count; i++)
                {
                    lstTipiFileGestiti[i].CodGruppo = gruppoCorrente.CodGruppo;
                }
                // True only when all the loads and re-assignments finished without an exception.
                bOk = true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }

            return bOk;
        }

        /// <summary>
        /// Diritti Gruppi Ditte
        /// </summary>
        private bool ImpostaDirittiGruppi_Ditte()
        {
            NomeMetodo = "ImpostaDirittiGruppi_Ditte";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            // The row is captured before Salva, because Salva moves the cursor with
            // MoveCursorToNextRow. The administrator check below reads this captured row, not the
            // row that is current after saving.
            GridViewRowInfo rigaCorrente = grd.CurrentRow;
            bool esito = true;

            try
            {
                // On the add-new row there is no saved group to edit, so the method returns false
                // without opening anything.
                if (grd.CurrentRow is GridViewNewRowInfo)
                {
                    esito = false;
                    return esito;
                }

                // The grid must save successfully before the sub-form opens. If validation or
                // SetGruppi fails, the method stops with false.
                if (!this.Salva())
                {
                    esito = false;
                    return esito;
                }

                ///se il gruppo corrente è amministratore non si eseguono modifiche sui diritti dei gruppi
                if (rigaCorrente != null && rigaCorrente.Cells["IsAmministratore"].Value != null
                    && Convert.ToBoolean(rigaCorrente.Cells["IsAmministratore"].Value))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione
                                , clsErrori.enumTipoErrore.AMMINISTRATORE_NON_SI_PUO_MODIFICARE, ClsStrutture.enumTipoErrore.Grave);
                }
                
                else
                {
                    string msgErrore = string.Empty;
                  
                        // Company rights are reloaded from the store for the group. They are then
                        // passed, together with the Gruppo provenance and the group code, to the
                        // modal sub-form, which is disposed once it closes.
                        lstDirittiGruppiDitta = ClsDirittiGruppiDitta.GetDirittiGruppiDittaDaGruppi(gruppoCorrente.CodGruppo);
                                     
                        Frm_DirittiGruppiDitta frmDirittiGruppoDitta = new Frm_DirittiGruppiDitta();
                        frmDirittiGruppoDitta.Provenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiGruppiDitte.Gruppo);

                        frmDirittiGruppoDitta.SetListaDirittiGruppiDitta(lstDirittiGruppiDitta);
                        frmDirittiGruppoDitta.PassaGruppo(gruppoCorrente.CodGruppo);
                        frmDirittiGruppoDitta.ShowDialog();
                        frmDirittiGruppoDitta.Dispose();                   
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
            return esito;
        }


        /// <summary>
        /// Runs the same checks in the same order as the other rights helpers: add-new row, then
        /// Salva, then the administrator flag on the captured row. It returns false only for the
        /// first two.
        /// </summary>
        private bool ImpostaDirittiGruppoLotti(ClsStrutture.enumProvenienzaChiamataDirittiLotti enumProvenienzaChiamataDirittiLotti)
        {
            NomeMetodo = "ImpostaDirittiGruppoLotti";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            GridViewRowInfo rigaCorrente = grd.CurrentRow;

            //per abilitare il tasto indietro sulla grid in caso di esito false
            bool esito = true;

            try
            {
                //se la riga corrente è la riga new si esce
                if (grd.CurrentRow is GridViewNewRowInfo)
                {
                    esito = false;
                    return esito;
                }

                //si esegue il salva col dataset del gruppo per verificare che X non esista già in una riga
                if (!this.Salva())
                {
                    esito = false;
                    return esito;
                }

                ///se il gruppo corrente è amministratore non si eseguono modifiche sui diritti dei gruppi
                if (rigaCorrente != null && rigaCorrente.Cells["IsAmministratore"].Value != null
                    && Convert.ToBoolean(rigaCorrente.Cells["IsAmministratore"].Value))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione
                               , clsErrori.enumTipoErrore.AMMINISTRATORE_NON_SI_PUO_MODIFICARE, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
            return esito;
        }

        /// <summary>
        /// Apre la maschera di associazione degli utenti al gruppo corrente
        /// </summary>
        private void AssociazioneUtentiAlGruppo()
        {
            NomeMetodo = "AssociazioneUtentiAlGruppo";
            GetChiamante(NomeClasse, NomeMetodo);

            // The association form opens only when GetAssociazioneGruppi returns true. It receives
            // the Gruppo provenance, the group code and the loaded list, and is disposed after it
            // closes.
            if (ClsAssociazioneGruppiUtenti.GetAssociazioneGruppi(gruppoCorrente.CodGruppo, out lstAssociazioneGruppiUtenti))
            {
                Frm_AssociazioneGruppoUtenti frmAssociazioneGruppoUtenti = new Frm_AssociazioneGruppoUtenti();
                frmAssociazioneGruppoUtenti.SetProvenienza(ClsStrutture.enumProvenienzaFormAssociazioneGruppi.Gruppo);
                frmAssociazioneGruppoUtenti.SetGruppo(gruppoCorrente.CodGruppo);
                frmAssociazioneGruppoUtenti.SetListaAssociazioneGruppoUtenti(lstAssociazioneGruppiUtenti);
                frmAssociazioneGruppoUtenti.ShowDialog();
                frmAssociazioneGruppoUtenti.Dispose();
            }
        }
        /// <summary>
        /// Imposta le gestione della grid in base a cosa viene passato
        /// </summary>  
        private void ImpostazioniGriglia()
        {
            NomeMetodo = "ImpostazioniGriglia";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // After each bind this replaces the designer title "DIRITTI GRUPPI".
                this.Text = "GESTIONE GRUPPI";
                
                // Columns are looked up by name, so the bound type must expose DescrizioneEstesa,
                // IsAmministratore and CodGruppo. A missing column throws, and the catch reports
                // it as Grave.
                this.grd.Columns["DescrizioneEstesa"].HeaderText = "Descrizione Estesa";
                // The administrator column is set as editable after every bind.
                this.grd.Columns["IsAmministratore"].ReadOnly = false;
                this.grd.Columns["IsAmministratore"].HeaderText = "Amministratore";
                this.grd.Columns["CodGruppo"].HeaderText = "Gruppo";
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
        }

        /// <summary>
        /// Carica la griglia con i dati
        /// </summary>
        /// <param name="grid"></param>
        /// <remarks>
        /// ESTENDE -> metodo estraneo a ereditarietà
        /// </remarks>
        public void ReloadGrid(RadGridView grid)
        {
            NomeMetodo = "ReloadGrid";
            GetChiamante(NomeClasse, NomeMetodo);
            
            // The form's grid is bound to lstGruppi. ImpostazioniGriglia looks columns up by name,
            // so it runs only once binding has created columns.
            grd.DataSource = lstGruppi;
            if (grd.Columns.Count > 0)
            {
                ImpostazioniGriglia();
            }
        }
        
        /// <summary>
        /// Metodo che salva la nuova riga nella griglia in caso di nuovo inserimento oppure la modifica
        /// </summary>
        /// <returns>ritorna la conferma su un avvenuta modifica</returns>
        private bool Salva()
        {
            NomeMetodo = "Salva";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            bool esito = false;

            try
            {
                // Moving off the current row lets the grid raise RowValidating for it. On failure
                // that handler cancels the move, so the row that failed stays current and its
                // "Validazione fallita." ErrorText stops the save below.
                ClsWinFormGriglie.MoveCursorToNextRow(grd);

                if (grd.CurrentRow.ErrorText == string.Empty)
                {
                    // The whole list is saved, not just one row, and SetGruppi's result becomes
                    // the return value.
                    esito = ClsGruppi.SetGruppi(lstGruppi);
                }
            }
            catch (Exception ex)
            {
                // An exception is reported as Grave and counts as a failed save.
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
                esito = false;
            }
            return esito;
        }

        /// <summary>
        /// Metodo in cui prendo la riga selezionata e la elimino
        /// </summary>
        private void EliminaRiga()
        {
            NomeMetodo = "EliminaRiga";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            // Deleting needs exactly one selected row and a current row. The group values are read
            // from the current row.
            if (grd.SelectedRows.Count == 1 && grd.CurrentRow != null)
            {
                gruppoCorrente = ValorizzaGruppoByInterfaccia(grd.CurrentRow);
                             

                // The group with code "Amministratori" cannot be deleted. Equals compares
                // case-sensitively, so a code that differs only in case passes this check.
                if (!gruppoCorrente.CodGruppo.Equals("Amministratori"))
                {
                    ClsGruppi cls = new ClsGruppi();

                    // Groups that IsGruppoWorkflow reports as workflow groups are refused with a
                    // Grave message naming the code.
                    if (!cls.IsGruppoWorkflow(gruppoCorrente.CodGruppo))
                    {
                        // The row is removed from the grid, lstGruppi is bound again, and then
                        // Salva sends the resulting list to SetGruppi. The deletion is stored only
                        // in that last step.
                        grd.Rows[grd.CurrentRow.Index].Delete();
                        this.ReloadGrid(grd);
                        Salva();
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                            clsErrori.enumTipoErrore.GRUPPO_NON_ELIMINABILE,
                            ClsStrutture.enumTipoErrore.Grave, gruppoCorrente.CodGruppo);
                    } 
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                        clsErrori.enumTipoErrore.GRUPPO_AMMINISTRATORE_NON_ELIMINABILE, ClsStrutture.enumTipoErrore.Grave);
                }
            }
            else if(grd.SelectedRows.Count == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                    clsErrori.enumTipoErrore.NESSUNA_RIGA_DELLA_GRIGLIA_SELEZIONATA, ClsStrutture.enumTipoErrore.Lieve);
            }
            else
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione,
                        clsErrori.enumTipoErrore.NIENTE_MULTIPLA_SELEZIONE_TAGLIA_COPIA_INCOLLA, ClsStrutture.enumTipoErrore.Lieve);
            }
        }
        

        /// <summary>
        /// metodo che gestisce i dirtti verso tabelle, categore e file in base al tipo passato
        /// </summary>
        /// <param name="enumOggettiPerDiritti">tipo di oggetto per cui ci interessa i diritti 'C','T','F'</param>
        private bool ImpostaDirittiGruppo(ClsStrutture.enumOggettiPerDiritti enumOggettiPerDiritti)
        {
            NomeMetodo = "ImpostaDirittiGruppo";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            // Captured before Salva moves the cursor, for the same reason as in
            // ImpostaDirittiGruppi_Ditte.
            GridViewRowInfo rigaCorrente = grd.CurrentRow;

            //per abilitare il tasto indietro sulla grid in caso di esito false
            bool esito = true;

            try
            {
                //se la riga corrente è la riga new si esce
                if (grd.CurrentRow is GridViewNewRowInfo)
                {
                    esito = false;
                    return esito;
                }

                //si esegue il salva col dataset del gruppo per verificare che X non esista già in una riga
                if (!this.Salva())
                {
                    esito = false;
                    return esito;
                }

                ///se il gruppo corrente è amministratore non si eseguono modifiche sui diritti dei gruppi
                if (rigaCorrente != null && rigaCorrente.Cells["IsAmministratore"].Value != null
                    && Convert.ToBoolean(rigaCorrente.Cells["IsAmministratore"].Value))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione
                                , clsErrori.enumTipoErrore.AMMINISTRATORE_DIRITTI_GRUPPO_NON_MODIFICABILI, ClsStrutture.enumTipoErrore.Grave);
                }
                else
                {
                    string msgErrore = string.Empty;
                    string strTipo = string.Empty;

                    // The enum becomes the one-letter type code that the rights query expects:
                    // Tabella "T", Categoria "C", Fascicolo "F". Any other value leaves strTipo
                    // empty.
                    if (enumOggettiPerDiritti == ClsStrutture.enumOggettiPerDiritti.Tabella)
                    {
                        strTipo = "T";
                    }
                    else if (enumOggettiPerDiritti == ClsStrutture.enumOggettiPerDiritti.Categoria)
                    {
                        strTipo = "C";
                    }
                    else if (enumOggettiPerDiritti == ClsStrutture.enumOggettiPerDiritti.Fascicolo)
                    {
                        strTipo = "F";
                    }

                    // senderStatico is set before the static query, which then runs with this form
                    // as its sender.
                    ClsDirittiGruppi.senderStatico = this;
                    lstDirittiGruppi = ClsDirittiGruppi.GetDirittiGruppiDaGruppi(strTipo, gruppoCorrente.CodGruppo);
                    
                    // The modal rights form gets the Gruppo provenance, the rights type, the group
                    // code and the freshly loaded rights, in that order. It is disposed after it
                    // closes.
                    Frm_DirittiGruppo frmDirittiGruppo = new Frm_DirittiGruppo();
                    frmDirittiGruppo.SetProvenienza(ClsStrutture.enumProvenienzaChiamataMascheraDirittiAnagrafeCategorie.Gruppo);
                    frmDirittiGruppo.SetTipoGestione(enumOggettiPerDiritti);
                    frmDirittiGruppo.SetGruppo(gruppoCorrente.CodGruppo);
                    frmDirittiGruppo.SetListaDirittiGruppi(lstDirittiGruppi);
                    
                    frmDirittiGruppo.ShowDialog();
                    frmDirittiGruppo.Dispose();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString(), ClsStrutture.enumTipoErrore.Grave);
            }
            return esito;
        }

        /// <summary>
        /// Apre la maschera di gestione dei tipi di file gestibili del gruppo passato
        /// </summary>
        private void ImpostaTipiDiFileGestibili()
        {
            NomeMetodo = "ImpostaTipiDiFileGestibili";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);

            // The file types are loaded for the group and passed to the form, which opens modally
            // in the centre of the screen. No try here: exceptions reach the calling handler's
            // catch.
            Frm_TipiFileGestiti frmTipiFileGestiti = new Frm_TipiFileGestiti();
            frmTipiFileGestiti.SetGruppo(gruppoCorrente.CodGruppo);
            ClsTipiFileGestiti.GetTipiFile(gruppoCorrente.CodGruppo, out lstTipiFileGestiti);
            frmTipiFileGestiti.SetListaTipiFileGestiti(lstTipiFileGestiti);
            frmTipiFileGestiti.StartPosition = FormStartPosition.CenterScreen;
            frmTipiFileGestiti.ShowDialog();
            frmTipiFileGestiti.Dispose();
        }
        #endregion

        #region validazioni celle griglia

        /// <summary>
        /// attivo quando è stata committed la riga a seguito della modifica del valore di una cella
        /// </summary>         
        private void grd_RowValidating(object sender, RowValidatingEventArgs e)
        {
            NomeMetodo = "grd_RowValidating";
            GetChiamante(NomeClasse, NomeMetodo);

            // The row's ErrorText is cleared first, so a failure from an earlier attempt does not
            // keep blocking Salva once the row is valid.
            if (grd.CurrentRow != null)
            {
                grd.CurrentRow.ErrorText = string.Empty;

                e.Cancel = false;
                bAnnullaModifiche = false;
                string msgErrore = string.Empty;

                // Rows that are not modified pass without checks. Modified rows are copied into a
                // fresh gruppoCorrente before validation.
                if (!bAnnullaModifiche && e.Row.IsModified)
                {
                    gruppoCorrente = ValorizzaGruppoByInterfaccia(grd.CurrentRow);
                    gruppoCorrente.senderPerGestore = this;

                    bool esito = false;

                    // The add-new row is validated as an insert, and any other row as a change.
                    if (e.Row is GridViewNewRowInfo)
                    {
                        esito = gruppoCorrente.ValidaGruppo(ClsStrutture.enumOperazione.inserimento);
                    }
                    else if (e.Row != null)
                    {
                        esito = gruppoCorrente.ValidaGruppo(ClsStrutture.enumOperazione.modifica);
                    }

                    // On failure the move off the row is cancelled and the row is marked with an
                    // ErrorText, which is the value Salva tests before saving.
                    if (!esito)
                    {
                        e.Cancel = true;
                        bAnnullaModifiche = true;
                        grd.CurrentRow.ErrorText = "Validazione fallita.";
                    }
                }
            }
        }


        /// <summary>
        /// Dispose della maschera
        /// </summary>       
        protected override void Dispose(bool disposing)
        {
            // The designer components are disposed only when disposing is true. The base class
            // then releases the rest.
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #endregion

    }
    #endregion
}
