/*
 * Links a company of a business database (an azienda plus its ditta code) to a ditta of the
 * general database, and lets the user create that ditta or import users. On load it fills the
 * group and user combos, the azienda combo from the connection list, and the grid of existing
 * links. Three combos form a cascade through their SelectedIndexChanged handlers: choosing an
 * azienda fills the ditte list, and choosing a ditta either shows its existing link locked or
 * offers associable ditte plus a "#" entry that opens the new-ditta group. Associa and Elimina
 * both write through ClsBusDitte and then reload the combos and the grid.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;

namespace QuateRa
{
    public partial class frmAssociaDitte : UtilityInterfaccia.TelerikBase
    {
        // ************************************************************************
        // COSTRUTTORE DELLA MAIN FORM
        // ************************************************************************
        public frmAssociaDitte()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Fills the group combo only when GetGruppi reports success, then loads users, aziende and
        /// the grid. An exception in any step is shown as an error and skips the loads that follow
        /// it.
        /// </summary>
        private void frmAssociaDitte_Load(object sender, EventArgs e)
        {
            try
            {
                GestoreFramework.ClsGruppi objgrup = new GestoreFramework.ClsGruppi();
                List<GestoreFramework.ClsGruppi> lstGruppi = new List<GestoreFramework.ClsGruppi>();

                if (objgrup.GetGruppi(out lstGruppi))
                {
                    cmbGruppoImportUtenti.DisplayMember = "CodGruppo";
                    cmbGruppoImportUtenti.ValueMember = "CodGruppo";
                    cmbGruppoImportUtenti.DataSource = lstGruppi;
                    cmbGruppoImportUtenti.DropDownListElement.Focus();

                    // The match ignores case and surrounding spaces. When no group matches, index
                    // -1 leaves the combo with no selection instead of falling back to the first
                    // item.
                    if (lstGruppi.Find(x => x.CodGruppo.Trim().ToLower() == "Nts_UtentiBus".ToLower()) != null)
                        cmbGruppoImportUtenti.SelectedValue = "Nts_UtentiBus";
                    else
                        cmbGruppoImportUtenti.SelectedIndex = -1;
                }

                // LoadAziende binds the azienda combo, and the dependent ditta combos are filled
                // from its SelectedIndexChanged handler, not here.
                LoadUtenti();
                LoadAziende();
                LoadGriglia();
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }       

        /// <summary>
        /// Resets the whole cascade and rebinds the azienda combo from the connection list. With
        /// zero connections nothing is bound and the association group, grid and user group are
        /// disabled, so only Fine or closing remain usable.
        /// </summary>
        private void LoadAziende()
        {
            try
            {
                // The two dependent combos are cleared as well, so after Associa or Elimina no
                // ditta from the previous selection is left showing.
                cmbAziendBusiness.Items.Clear();
                cmbDittaBusness.Items.Clear();
                cmbDittaBF.Items.Clear();
                cmbAziendBusiness.DisplayMember = "AziendaBusiness";
                cmbAziendBusiness.ValueMember = "AziendaBusiness";

                GestoreFramework.ClsBusConnessioni.BUS_Connessioni_Collection objconn = new GestoreFramework.ClsBusConnessioni().GetAllCollection(false);
                if (objconn.Count == 0)
                {
                    grbAssociazione.Enabled = false;
                    grdBusDitte.Enabled = false;
                    grboxUtenti.Enabled = false;
                }
                else
                    cmbAziendBusiness.DataSource = objconn;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Binds every user by Login and preselects "admin" when a login matches it ignoring case
        /// and spaces; otherwise no user is selected.
        /// </summary>
        private void LoadUtenti()
        {
            try
            {
                GestoreFramework.ClsUtenti objutenti = new GestoreFramework.ClsUtenti();

                List<GestoreFramework.ClsUtenti> utenti = objutenti.GetUtenti();

                cmbUtentiMaster.DisplayMember = "Login";
                cmbUtentiMaster.ValueMember = "Login";
                cmbUtentiMaster.DataSource = utenti;
                cmbUtentiMaster.DropDownListElement.Focus();

                if (utenti.Find(x => x.Login.Trim().ToLower() == "admin".ToLower()) != null)
                    cmbUtentiMaster.SelectedValue = "admin";
                else
                    cmbUtentiMaster.SelectedIndex = -1;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Rebinds the full sorted link collection. It is called after every insert or delete, so
        /// the grid reflects the stored rows rather than local edits.
        /// </summary>
        private void LoadGriglia()
        {
            try
            {
                GestoreFramework.ClsBusDitte.BUS_Ditte_Collection coll = GestoreFramework.ClsBusDitte.GetAllCollectionSorted();

                grdBusDitte.DataSource = coll;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// First step of the cascade. An empty or null azienda unbinds and clears the ditta combo
        /// and stops. Otherwise the ditte of that azienda come from ClsTabanaz, shown and valued by
        /// their "codditt" field.
        /// </summary>
        private void cmbAziendBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            try
            {
                //svuoto lista Ditte Business
                string codAziendaBUS = "";
                if(cmbAziendBusiness.SelectedValue != null)
                    codAziendaBUS = cmbAziendBusiness.SelectedValue.ToString();

                if (string.IsNullOrEmpty(codAziendaBUS))
                {
                    cmbDittaBusness.DataSource = null;
                    cmbDittaBusness.Items.Clear();
                    return;
                }


                GestoreFramework.ClsTabanaz objTab = new GestoreFramework.ClsTabanaz();
                cmbDittaBusness.DisplayMember = "codditt";
                cmbDittaBusness.ValueMember = "codditt";
                GestoreFramework.ClsTabanaz.tabanaz_Collection coll = objTab.GetAllCollection(codAziendaBUS);
                cmbDittaBusness.DataSource = coll;
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }

        }

        /// <summary>
        /// Second step of the cascade. Both the azienda and the ditta codes must be non-empty,
        /// otherwise the third combo is emptied. The buttons and the combo are enabled first, and
        /// the branch below then narrows them down.
        /// </summary>
        private void cmbDittaBusness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {

            try
            {

                //svuoto lista Ditte BF
                string codAziendaBUS = "";
                if(cmbAziendBusiness.SelectedValue != null)
                    codAziendaBUS = cmbAziendBusiness.SelectedValue.ToString();

                string codDittaBUS = "";
                if (cmbDittaBusness.SelectedValue != null)
                    codDittaBUS = cmbDittaBusness.SelectedValue.ToString();

                if (string.IsNullOrEmpty(codAziendaBUS) || string.IsNullOrEmpty(codDittaBUS))
                {
                    cmbDittaBF.DataSource = null;
                    cmbDittaBF.Items.Clear();
                    return;
                }


                //abilito
                btnAssocia.Enabled = true;
                btnCancella.Enabled = true;
                cmbDittaBF.Enabled = true;

                //controllo se esiste associazione (non faccio la get by pk perchè non so ancora la ditta del database informatica)
                GestoreFramework.ClsBusDitte objAsso = GestoreFramework.ClsBusDitte.GetByDittaBusiness(codDittaBUS, codAziendaBUS);
                
                //se esiste associazione seleziono immediatamente quella ditta ma deshabilito e disabilito i pulsanti e cmb
                if (objAsso != null)
                {
                    // The combo is unbound and given one item whose text and value are both
                    // DittaBed. It is then locked, so only Elimina stays active. GetKey then reads
                    // DittaBed as the third key part.
                    cmbDittaBF.DataSource = null;
                    cmbDittaBF.Items.Clear();
                    cmbDittaBF.Items.Add(new Telerik.WinControls.UI.RadListDataItem(objAsso.DittaBed, objAsso.DittaBed));
                    cmbDittaBF.SelectedValue = objAsso.DittaBed;
                    cmbDittaBF.Enabled = false;
                    btnAssocia.Enabled = false;
                    btnCancella.Enabled = true;
                }
                else
                {
                    // No link yet, so associable ditte are offered. A null collection is replaced
                    // by an empty one so that the two synthetic entries are always present.
                    GestoreFramework.ClsDitte objBF = new GestoreFramework.ClsDitte();
                    //cerco nel database General le ditte associabili
                    GestoreFramework.ClsDitte.Ditte_Collection coll = objBF.GetAssociabiliForDbBusinessCollection();

                    if (coll == null)
                        coll = new GestoreFramework.ClsDitte.Ditte_Collection();

                    GestoreFramework.ClsDitte dittaNuova = new GestoreFramework.ClsDitte("#", " *** Nuova Ditta *** ");

                    // Both entries go to position 0, so the final order is: the blank entry (code
                    // ""), then "*** Nuova Ditta ***" (code "#"), then the associable ditte. The
                    // blank first entry keeps the new-ditta group closed until the user picks "#".
                    coll.Insert(0, dittaNuova);
                    GestoreFramework.ClsDitte dittaVuota = new GestoreFramework.ClsDitte("", "");                    

                    coll.Insert(0, dittaVuota);
                    cmbDittaBF.Items.Clear();
                    cmbDittaBF.DataSource = coll;                
                    // ValueMember "Codice" is what GetKey and the cmbDittaBF handler read, so the
                    // synthetic entries arrive there as "" and "#".
                    cmbDittaBF.DisplayMember = "Descrizione";
                    cmbDittaBF.ValueMember = "Codice";
                    // Nothing exists to delete yet, so only Associa stays enabled in this branch.
                    btnCancella.Enabled = false;
                }
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Third step of the cascade. The new-ditta group is disabled on every change and
        /// re-enabled only when the selected code is exactly "#".
        /// </summary>
        private void cmbDittaBF_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {

            try
            {
                grbNuovaDitta.Enabled = false;

                string codDittaBF = "";
                if (cmbDittaBF.SelectedValue != null)
                    codDittaBF = cmbDittaBF.SelectedValue.ToString();

                if (string.IsNullOrEmpty(codDittaBF) || codDittaBF != "#")
                {
                    return;
                }

                string codDittaBUS = "";
                if (cmbDittaBusness.SelectedValue != null)
                    codDittaBUS = cmbDittaBusness.SelectedValue.ToString();

                // Code and description are prefilled with the business ditta code, for example
                // "ABC" gives code "ABC" and description "ABC". The user may edit both, and
                // Associa trims them.
                txtCodiceditta.Text = codDittaBUS;
                txtDescrizione.Text = codDittaBUS;
                grbNuovaDitta.Enabled = true;


                GestoreFramework.ClsDitte objDitterMaster = new GestoreFramework.ClsDitte();
                //svuoto lista ditte Master
                cmbDittaMaster.Items.Clear();

                // The model ditta list holds all ditte. "DEFAULT" is preselected only when a ditta
                // has exactly that code; otherwise the selection stays as binding left it.
                GestoreFramework.ClsDitte.Ditte_Collection colDitte = objDitterMaster.GetAllCollection();
                cmbDittaMaster.DataSource = colDitte;
                cmbDittaMaster.DisplayMember = "Descrizione";
                cmbDittaMaster.ValueMember = "Codice";

                if (colDitte.Find(x => x.Codice == "DEFAULT") != null)
                    cmbDittaMaster.SelectedValue = "DEFAULT";                
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Runs ImportUtenti once per business connection, using the same model user and group for
        /// each, and collects one result line per connection. A false return only adds a "non
        /// effettuato" line and the loop goes on; an exception ends the loop and shows only the
        /// error. With connections A succeeding and B failing, the summary has one "effettuato"
        /// line for A and one "non effettuato" line for B.
        /// </summary>
        private void btnImportUtenti_Click(object sender, EventArgs e)
        {
            try
            {
                //aziende Business
                GestoreFramework.ClsBusConnessioni.BUS_Connessioni_Collection collBusiness = new GestoreFramework.ClsBusConnessioni().GetAllCollection(true);

                // A null collection gives a warning and stops before any import.
                if (collBusiness == null)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.Ditte_baderà_non_trova_nessuna_azienda, Utility.ClsStrutture.enumTipoErrore.Avviso, new string[0]);                        
                    return;
                }

                //utente master
                string codUserMaster = "";
                // An unselected combo passes an empty string for the model user or the group.
                if (cmbUtentiMaster.SelectedValue != null)
                    codUserMaster = cmbUtentiMaster.SelectedValue.ToString();

                //gruppo modello
                string codGruppo = "";
                if (cmbGruppoImportUtenti.SelectedValue != null)
                    codGruppo = cmbGruppoImportUtenti.SelectedValue.ToString();

                string risultato = "";
                GestoreFramework.ClsOperat objOp = new GestoreFramework.ClsOperat();

                foreach (GestoreFramework.ClsBusConnessioni perLowe in collBusiness)
                {                    
                    if(objOp.ImportUtenti(perLowe.AziendaBusiness, codUserMaster, codGruppo))
                        risultato += "Import utenti database: '" + perLowe.AziendaBusiness +  "' Import effettuato." + Environment.NewLine;
                    else
                        risultato += "Import utenti database: '" + perLowe.AziendaBusiness + "' Import non effettuato." + Environment.NewLine;
                }

                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", risultato, Utility.ClsStrutture.enumTipoErrore.Avviso);
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Deletes the link identified by the three keys, then rebuilds the cascade and the grid.
        /// LoadAziende clears the dependent combos, so the user must select again after deleting.
        /// </summary>
        private void btnCancella_Click(object sender, EventArgs e)
        {
            try
            {
                string codAziendaBUS;
                string codDittaBUS;
                string codDittaBF;

                GetKey(out codAziendaBUS, out codDittaBUS, out codDittaBF);

                // When the selected value is empty, the displayed text of the combo is used as the
                // ditta code.
                if (codDittaBF == "" && cmbDittaBF.Text != null)
                    codDittaBF = cmbDittaBF.Text;


                // Still empty after the fallback, so the user gets a warning to choose a ditta and
                // nothing is deleted.
                if (codDittaBF == "")
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.Ditte_selezionaDittaFileDaAssociare, Utility.ClsStrutture.enumTipoErrore.Avviso, new string[0]);                        
                    return;
                }

                // The key order is ditta BF, azienda, business ditta; btnAssocia uses the same
                // order for its lookup.
                GestoreFramework.ClsBusDitte.GetByPK(codDittaBF, codAziendaBUS, codDittaBUS).Delete();

                LoadAziende();
                LoadGriglia();
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// For "#" it first creates the ditta and only then the link, so a failure in either
        /// creation step shows the returned message and returns before any link row is written. The
        /// link is inserted only when no row with the same three keys exists, so repeated clicks do
        /// not duplicate it.
        /// </summary>
        private void btnAssocia_Click(object sender, EventArgs e)//crea ditta e record in tabella
        {
            try
            {
                string codAziendaBUS;
                string codDittaBUS;
                string codDittaBF;

                GetKey(out codAziendaBUS, out codDittaBUS, out codDittaBF);

                // Same fallback as in btnCancella_Click, but it reads SelectedText instead of
                // Text.
                if (codDittaBF == "" && cmbDittaBF.SelectedText != null)
                    codDittaBF = cmbDittaBF.SelectedText;


                if (codDittaBF == "")
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", Utility.clsErrori.enumTipoErrore.Ditte_selezionaDittaFileDaAssociare, Utility.ClsStrutture.enumTipoErrore.Avviso, new string[0]);                        
                    return;
                }

                string esito = "";
                bool nuova = false;

                //nuova ditta --> va creata anagrafica
                if (codDittaBF == "#")
                {
                    // The nuova flag records that CreaDittaImpInformatica already ran in this
                    // branch, so the check further down does not run it a second time.
                    nuova = true;

                    //ditta master
                    string codDittaMaster = "";
                    if (cmbDittaMaster.SelectedValue != null)
                        codDittaMaster = cmbDittaMaster.SelectedValue.ToString();

                    //creo tabella
                    GestoreFramework.ClsDitte objDitta = new GestoreFramework.ClsDitte();
                    // The ditta code comes from the trimmed text box, and codDittaBF is
                    // overwritten with it below. The stored link therefore holds the real code,
                    // never "#".
                    objDitta.Codice = txtCodiceditta.Text.Trim();
                    objDitta.Descrizione = txtDescrizione.Text.Trim();


                    // The rights are copied from the chosen model ditta, and an empty string is
                    // passed when none is selected. esito is filled by the callee and shown as the
                    // error; the same variable is reused by the later calls.
                    if (!objDitta.bInsertCopiaDiritti(codDittaMaster, ref esito))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", esito, Utility.ClsStrutture.enumTipoErrore.Errore);
                        return; 
                    }

                    codDittaBF = objDitta.Codice;

                    // Runs only after the ditta exists, since it receives the new code as its
                    // first argument.
                    if (!objDitta.CreaDittaImpInformatica(codDittaBF, codDittaBUS, codAziendaBUS, ref esito))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", esito, Utility.ClsStrutture.enumTipoErrore.Errore);
                        return; 
                    }
                }

                //se non ci sono ancora associazioni
                if (GestoreFramework.ClsBusDitte.GetByPK(codDittaBF, codAziendaBUS, codDittaBUS) == null)
                {
                    GestoreFramework.ClsBusDitte objdit = new GestoreFramework.ClsBusDitte();

                    objdit.AziendaBusiness = codAziendaBUS;
                    objdit.DittaBed = codDittaBF;
                    objdit.DittaBusiness = codDittaBUS;

                    objdit.Insert();
                }

                //imposto le caption
                txtCodiceditta.Text = "";
                txtDescrizione.Text = "";

                // ClsASImprontaInfAnagrafiDitte.GetAllCollection returns the entries that existing
                // ditte already have here.
                GestoreFramework.ClsASImprontaInfAnagrafiDitte_Collection impronteOriginali = GestoreFramework.ClsASImprontaInfAnagrafiDitte.GetAllCollection();

                //se non ho impronte creo quella originale
                if (impronteOriginali == null || impronteOriginali.Count == 0)
                    if (!nuova)
                        if (!new GestoreFramework.ClsDitte().CreaDittaImpInformatica(codDittaBF, codDittaBUS, codAziendaBUS, ref esito))
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", esito, Utility.ClsStrutture.enumTipoErrore.Errore);
                            return;
                        }

                // Reloading resets the cascade and shows the new row in the grid.
                LoadAziende();
                LoadGriglia();
            }
            catch (Exception exc)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Errore applicativo" + Environment.NewLine + exc.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Reads the three key parts from the cascade combos. Each is "" when its combo has no
        /// selected value, never null.
        /// </summary>
        private void GetKey(out string codAziendaBUS, out string codDittaBUS, out string codDittaBF)
        {
            codAziendaBUS = "";
            if (cmbAziendBusiness.SelectedValue != null)
                codAziendaBUS = cmbAziendBusiness.SelectedValue.ToString();

            codDittaBUS = "";
            if (cmbDittaBusness.SelectedValue != null)
                codDittaBUS = cmbDittaBusness.SelectedValue.ToString();

            codDittaBF = "";
            if (cmbDittaBF.SelectedValue != null)
                codDittaBF = cmbDittaBF.SelectedValue.ToString();
        }

        /// <summary>
        /// Only a close started by the user, which FormClosing already confirmed, ends the program
        /// with code -2. Other close reasons do nothing here.
        /// </summary>
        private void frmAssociaDitte_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (e.CloseReason == CloseReason.UserClosing)
                Program.ExitApplication(-2, "Operazione annullata");
        }

        private void frmAssociaDitte_FormClosing(object sender, FormClosingEventArgs e)
        {
            // Answering No cancels the close, so FormClosed does not run and the program keeps
            // going.
            if (e.CloseReason == CloseReason.UserClosing) // Quando si preme la x (dall' utente)
                if (UtilityInterfaccia.clsMessaggioCustom.show(Utility.clsErrori.enumTipoErrore.RiepilogoEffettuaUscireDaModuloCorretto, GestoreMessaggi.ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == GestoreMessaggi.ClsGestioneMessaggi.DialogResultBF.No)
                    e.Cancel = true; //non esco dal modulo
        }        

        private void btnFine_Click(object sender, EventArgs e)
        {
            // Ends the program with code 1 without the confirmation that FormClosing asks for when
            // the user closes the form.
            Program.ExitApplication(1, "");
        }

        private void grdBusDitte_SelectionChanged(object sender, EventArgs e)
        {
            
        }

        /// <summary>
        /// Acts only when exactly one row is selected and it has a bound item. The combos are set
        /// in cascade order: azienda, business ditta, then ditta BF. Each handler can then refill
        /// the next list before its value is chosen.
        /// </summary>
        private void Selezionariga()
        {
            try
            {
                if (grdBusDitte.SelectedRows.Count == 1)
                    if (grdBusDitte.SelectedRows[0].DataBoundItem != null)
                    {
                        // The bound item is read as ClsBusDitte, the type LoadGriglia binds to the
                        // grid.
                        string codazienda = (grdBusDitte.SelectedRows[0].DataBoundItem as GestoreFramework.ClsBusDitte).AziendaBusiness;
                        string codDittaBusness = (grdBusDitte.SelectedRows[0].DataBoundItem as GestoreFramework.ClsBusDitte).DittaBusiness;
                        string codDittaBed = (grdBusDitte.SelectedRows[0].DataBoundItem as GestoreFramework.ClsBusDitte).DittaBed;

                        cmbAziendBusiness.SelectedValue = codazienda;
                        cmbDittaBusness.SelectedValue = codDittaBusness;
                        cmbDittaBF.SelectedValue = codDittaBed;
                    }
            }
            catch (Exception)
            {

                throw;
            }
        }

        private void grdBusDitte_Click(object sender, EventArgs e)
        {
            // A click on the grid loads the selected row's keys into the three combos.
            Selezionariga();
        }
    }
}
