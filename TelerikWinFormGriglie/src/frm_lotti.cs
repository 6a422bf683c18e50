/*
 * Lists lot header records (ClsASLottiTestata) in an editable Telerik grid, with a filter panel
 * and menu actions such as signing a lot. Both constructors enable the signing and DocEasy buttons
 * according to the computer's licensed modules, then call ReloadGrid. ReloadGrid loads the
 * collection either from the filter panel or from a lot-code filter given to the second
 * constructor, then applies grid settings and binds lookup columns before the data. Load restores
 * the saved form size and grid layout and shows the Fenberia-specific buttons when that
 * customization is active; FormClosed saves both. Signing requires exactly one checked, saved lot
 * that is not waiting to close, and runs preparation, the signing dialog and the final state
 * update in that order.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;

using Telerik.WinControls;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using GestoreFiles;
using Telerik.WinControls.UI.Docking;


namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : TelerikBase
    {
        /// <summary>
        /// Grid data source: replaced on every ReloadGrid and set to null when the form closes.
        /// </summary>
        ClsASLottiTestata_Collection collLotti = new ClsASLottiTestata_Collection();
        /// <summary>
        /// Stores and reads the form's width and height per login under the key "FORM_AS_LOTTI".
        /// </summary>
        ClsRecent rec = new ClsRecent();
        /// <summary>
        /// When not empty, ReloadGrid loads lots by this code filter instead of the filter panel;
        /// only the second constructor assigns it.
        /// </summary>
        private string FiltroCodLotti;

        /// <summary>
        /// Combined with NomeMetodo by GetChiamante to name the failing method in error reports.
        /// </summary>
        private const string NomeClasse = "frm_lotti";

        private System.ComponentModel.IContainer components;
        private RadGridView grdLottiGestione;
        private RadMenuItem btnSalva;
        private RadMenuItem btnSalvaEsci;
        private RadMenuItem btnNuovaRiga;
        private RadMenuItem btnSalvaRiga;
        private RadMenuItem btnRipristina;
        private RadMenuItem btnElimina;
        private RadMenuItem btnEsci;
        private RadMenuItem btnChiudiLotto;
        private RadMenuItem btnApriLotto;
        private RadMenuItem btnViewDoc;
        private RadMenuItem btnFirmaLotto;
        private RadMenuItem btPreparaMasterizzazione;
        private FolderBrowserDialog folderBrowserDialog1;
        private RadMenuItem btnInviaDocumentiDocEasy;
        private RadMenuItem btnSpezzaLotto;
        private RadSplitContainer radSplitContainer1;
        private SplitPanel splitPanel1;
        private SplitPanel splitPanel2;
        /// <summary>
        /// Each ddlOperatore* list holds a TipoFiltro value; when it is AddWhereBetween, the
        /// matching "to" control next to it is shown.
        /// </summary>
        private RadDropDownList ddlOperatoreAnnoImp;
        private RadDropDownList ddlOperatoreDitta;
        private RadDropDownList ddlDitta;
        private RadLabel radLabel10;
        private RadDropDownList ddlOperatoreClasse;
        private RadDropDownList ddlClasse;
        private RadLabel radLabel9;
        private RadDropDownList ddlAnnoA;
        private RadMenuItem btnExportPdVZip;
        private RadMenuItem btnInviaDocumentiFenberia;
        private RadDropDownList ddlAnno;
        private RadLabel txtAnnoAlabel;
        private RadLabel radLabel5;
        private RadDropDownList ddlOperatoreTipoDocumento;
        private RadDropDownList ddlOperatoreStatoDoceasy;
        private RadDropDownList ddlOperatoreStato;
        private RadDropDownList ddlTipoDocumento;
        private RadLabel radLabel8;
        private RadDateTimePicker dtDataFirmaA;
        private RadDateTimePicker dtDataFirmaDa;
        private RadLabel txtDataFirmaA;
        private RadDropDownList ddlOperatoreDataFirma;
        private RadLabel radLabel7;
        private RadDateTimePicker dtDataChiusuraA;
        private RadDateTimePicker dtDataChiusuraDa;
        private RadLabel txtDataChiusuraA;
        private RadDropDownList ddlOperatoreDatatChiusura;
        private RadLabel radLabel6;
        private RadDateTimePicker dtDataCreazionaA;
        private RadDateTimePicker dtDataCreazioneDa;
        private RadLabel txtDataCreazioneA;
        private RadDropDownList ddlOperatoreDatatCreazione;
        private RadLabel radLabel4;
        private RadDropDownList ddlStatoDoceasy;
        private RadLabel radLabel3;
        private RadDropDownList ddlStato;
        private RadLabel radLabel2;
        private RadTextBox txtCodice;
        private RadDropDownList ddlOperatoreCodici;
        private RadLabel radLabel1;
        private SplitPanel splitPanel3;
        private RadMenuItem btnFiltra;
        private RadMenuItem btnFiltraRimuovi;
        private RadMenuItem btnVisualizzaRicevute;
        private RadMenuItem btnPDA;
        private RadMenuItem btnCheck;
        private RadMenuItem btnVisualizzaIPdV;
        private RadMenuItem btnViewIControlloPeriodico;
        private RadMenuItem btnIPdD;
        private RadMenu radMenu;
        private RadMenuItem btnVerificaIntegritaperiodica;
        private RadProgressBar prBarElaborazione;
        private RadDropDownList ddlOperatoreStatoConservazione;
        private RadDropDownList ddlStatoConservazione;
        private RadLabel radLabel11;
        private RadMenuItem btnAggiornaStatoFenberia;
        private RadMenuItem btnRigeneraXml;

        #region "INIZIALIZZAZIONI"
        /// <summary>
        /// Opens the form driven by the filter panel; whether the grid is filled at once depends on
        /// a per-company, per-login customization parameter.
        /// </summary>
        public frm_lotti()
        {
            // The caller string is built before the try block so the catch can still report where
            // the failure happened.
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                InitializeComponent();
                prBarElaborazione.Visible = false;

                ClsSecurity ClsSec = new ClsSecurity(this);

                // Both buttons start disabled and are enabled only when the matching module is
                // licensed for this computer; otherwise the tooltip shows why.
                btnFirmaLotto.Enabled = false;
                btnInviaDocumentiDocEasy.Enabled = false;

                // ********** Inizio Personalizzazione x moduli abilitati **********
                if (ClsSec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.modulo_base))
                {
                    btnFirmaLotto.Enabled = true;
                   
                }
                else
                {
                        btnFirmaLotto.ToolTipText = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.err_853);
                }

                #region "DocEasy"

                // The DocEasy send button follows the same rule, with the error text err_883 as
                // the reason when the module is not licensed.
                if (ClsSec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.DOCEASY))
                {
                    btnInviaDocumentiDocEasy.Enabled = true;                   
                }
                else
                {
                    btnInviaDocumentiDocEasy.ToolTipText = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.err_883);
                }

                #endregion
                // ********** Fine Personalizzazione x moduli abilitati **********


                LoadFiltri();
                // Loading is on by default and is turned off only when no lot-code filter is set
                // and the ComportamentoMaschera parameter is "N"; in this constructor
                // FiltroCodLotti is never set, so the check always runs.
                bool carica = true;
               
                // impostazione di caricamento su refresh dati ---- INIZIO
                if (String.IsNullOrEmpty(FiltroCodLotti))
                {
                    // GetValore fills this parameter value for the current company code and login
                    // through its out argument.
                    string pers = String.Empty;
                    ClsElencoParametriValori.GetValore((ClsParametriPersonalizzazioni.Paramtri)ClsParametriPersonalizzazioni.Paramtri.ComportamentoMaschera, GestoreFramework.ClsFramework.CodiceDitta, GestoreFramework.ClsFramework.Login, out pers);

                    // ToUpper makes the test case-insensitive: "n" becomes "N", so the grid stays
                    // empty until the user applies a filter.
                    if (pers.ToUpper() == "N")
                    {
                        carica = false;
                    }
                }
                // impostazione di caricamento su refresh dati ---- FINE

                if (carica)
                {
                    // ReloadGrid reads the filter controls, so it runs only after LoadFiltri has
                    // set them up.
                    ReloadGrid();
                }

                // Runs whether or not the grid was loaded.
                ClsWinFormGriglie.MoveCursorToLastRow(grdLottiGestione);
            }
            catch (System.Exception ex)
            {
                // Any failure during construction is reported as fatal, but the form object still
                // exists.
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.err_fatal);
            }
        }

        /// <summary>
        /// Opens the form restricted to the given lot codes: the filter panel is hidden, LoadFiltri
        /// is not called and the grid is always loaded, ignoring the customization parameter.
        /// </summary>
        public frm_lotti(string strFiltroCodLotti) // overload del costruttore, aggiunta la variabile in lettura da parametro
        {
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                InitializeComponent();

                ClsSecurity ClsSec = new ClsSecurity(this);

                btnFirmaLotto.Enabled = false;
                btnInviaDocumentiDocEasy.Enabled = false;

                // ********** Inizio Personalizzazione x moduli abilitati **********
                if (ClsSec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.modulo_base))
                {
                    btnFirmaLotto.Enabled = true;
                   
                }
                else
                {
                    btnFirmaLotto.ToolTipText = Utility.clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.err_853);
                }

                #region "DocEasy"

                if (ClsSec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.DOCEASY))
                {
                    btnInviaDocumentiDocEasy.Enabled = true;                   
                }

                #endregion
                // ********** Fine Personalizzazione x moduli abilitati **********

           
                FiltroCodLotti = strFiltroCodLotti;
                // FiltroCodLotti is assigned just above, before ReloadGrid, so ReloadGrid takes
                // the code-filter branch instead of reading the hidden filter controls.
                splitPanel2.Visible = false;   
                ReloadGrid();

                ClsWinFormGriglie.MoveCursorToLastRow(grdLottiGestione);
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.err_fatal);
            }
        }// chiudo frm_lotti ()

       // gestione personalizzazioni
        private void frm_lotti_Load(object sender, EventArgs e)
        {
            // On load: restores the saved size, fits columns, applies the grid layout, selects the
            // last row and sets the Fenberia customization.
            NomeMetodo = "frm_lotti_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // GetRecent returns false when no size has been saved, and the designer size is
                // then kept.
                int iWidth, iHeight;
                if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_AS_LOTTI", out iWidth, out iHeight))
                {
                    this.Width = iWidth;
                    this.Height = iHeight;
                    CenterToScreen();
                }

                // Column best-fit runs before InizializzaLayoutGriglie is called.
                grdLottiGestione.MasterTemplate.BestFitColumns();

                clsLayoutGriglie.InizializzaLayoutGriglie(this);

                //Si posiziona sull'ultimo elemento della griglia
                this.grdLottiGestione.GridNavigator.SelectLastRow();

                //Personalizzazioni Fenberia
                this.btnInviaDocumentiFenberia.Visibility = ElementVisibility.Hidden;
                // All four Fenberia buttons are hidden first; three of them are shown again only
                // under the Fenberia customization, while btnRigeneraXml stays hidden either way.
                this.btnExportPdVZip.Visibility = ElementVisibility.Hidden;
                this.btnRigeneraXml.Visibility = ElementVisibility.Hidden; 
				this.btnAggiornaStatoFenberia.Visibility = ElementVisibility.Hidden;
                if (Cls_Pers_HH_Parametri_Fenberia.IsPersonalizzazioniFenberia())
                {
                    this.btnInviaDocumentiFenberia.Visibility = ElementVisibility.Visible;
                    this.btnExportPdVZip.Visibility = ElementVisibility.Visible;
                    this.btnAggiornaStatoFenberia.Visibility = ElementVisibility.Visible;

                    // FindByFieldName returns null when the grid has no StatoFenberia column, so
                    // the null check avoids an exception here.
                    GridViewDataColumn col = grdLottiGestione.Columns.FindByFieldName("StatoFenberia");
                    if(col != null)
                    col.IsVisible = true;
                }
            }
            catch (System.Exception ex)
            {
                // Load failures are reported as information, not fatal, so the form stays usable.
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.err_information);
            }
        }

        /// <summary>
        /// Saves the grid layout and current size for the next opening; the finally block drops the
        /// references even if saving fails.
        /// </summary>
        private void frm_lotti_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_lotti_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                clsLayoutGriglie.SaveLayoutGriglie(this);
                rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_AS_LOTTI", Width, Height);
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.err_information);
            }
            finally
            {
                collLotti = null;
                rec = null;
            }
        }

        /// <summary>
        /// Any operator other than "between" leaves the "to" label and picker hidden, because they
        /// are hidden before the check. On "between" the upper date defaults to now. An empty
        /// selection or a failed TipoFiltro cast leaves them hidden and is swallowed without a
        /// message.
        /// </summary>
        private void ddlOperatoreDatatCreazione_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            txtDataCreazioneA.Visible = false;
            dtDataCreazionaA.Visible = false;

            try
            {
                if (ddlOperatoreDatatCreazione.SelectedValue == null)
                {
                    return;
                }

                if ((TipoFiltro)ddlOperatoreDatatCreazione.SelectedValue == TipoFiltro.AddWhereBetween)
                {
                    dtDataCreazionaA.Value = System.DateTime.Now;
                    txtDataCreazioneA.Visible = true;
                    dtDataCreazionaA.Visible = true;
                }
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Same rule as the creation-date operator, applied to the closing-date range controls.
        /// </summary>
        private void ddlOperatoreDatatChiusura_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            txtDataChiusuraA.Visible = false;
            dtDataChiusuraA.Visible = false;

            try
            {
                if (ddlOperatoreDatatChiusura.SelectedValue == null)
                {
                    return;
                }

                if ((TipoFiltro)ddlOperatoreDatatChiusura.SelectedValue == TipoFiltro.AddWhereBetween)
                {
                    dtDataChiusuraA.Value = System.DateTime.Now;
                    txtDataChiusuraA.Visible = true;
                    dtDataChiusuraA.Visible = true;
                }
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Same rule, applied to the signature-date range controls.
        /// </summary>
        private void ddlOperatoreDataFirma_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            txtDataFirmaA.Visible = false;
            dtDataFirmaA.Visible = false;

            try
            {
                if (ddlOperatoreDataFirma.SelectedValue == null)
                {
                    return;
                }

                if ((TipoFiltro)ddlOperatoreDataFirma.SelectedValue == TipoFiltro.AddWhereBetween)
                {
                    dtDataFirmaA.Value = System.DateTime.Now;
                    txtDataFirmaA.Visible = true;
                    dtDataFirmaA.Visible = true;
                }
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Same rule for the tax year, except that no default value is set for the upper year list
        /// ddlAnnoA.
        /// </summary>
        private void ddlOperatoreAnnoImp_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            ddlAnnoA.Visible = false;
            txtAnnoAlabel.Visible = false;

            try
            {
                if (ddlOperatoreAnnoImp.SelectedValue == null)
                {
                    return;
                }

                if ((TipoFiltro)ddlOperatoreAnnoImp.SelectedValue == TipoFiltro.AddWhereBetween)
                {
                    ddlAnnoA.Visible = true;
                    txtAnnoAlabel.Visible = true;
                }
            }
            catch (System.Exception)
            {
            }
        }

        /// <summary>
        /// Pre-fills a row the user adds: creation date now, tax year the current year, and the
        /// preferred associated company when one exists.
        /// </summary>
        private void grd_DefaultValuesNeeded(object sender, GridViewRowEventArgs e)
        {

            NomeMetodo = "grd_DefaultValuesNeeded";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                e.Row.Cells["DataCreazione"].Value = DateTime.Now;
                e.Row.Cells["AnnoImpostaImprontaInf"].Value = DateTime.Now.Year;
               
                
                // GetByPreferitoAssociato returns null when there is no preferred company, and the
                // company cell is then left empty.
                ClsASImprontaInfAnagrafiDitte ditta = ClsASImprontaInfAnagrafiDitte.GetByPreferitoAssociato();
                if(ditta != null)
                {
                    e.Row.Cells["CodiceAnagraficaDittaImprontaInf"].Value = ditta.Codice;
                }
            }
            catch (System.Exception ex)
            {
               ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.err_fatal);
            }
        }

        /// <summary>
        /// Public so other code can refresh the grid; the lot-code filter, when set, takes priority
        /// over the filter panel.
        /// </summary>
        public void ReloadGrid()
        {
            NomeMetodo = "ReloadGrid";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (String.IsNullOrEmpty(FiltroCodLotti))
                {
                    collLotti = GetLottiFiltrati();
                }
                else
                {
                    collLotti = GestoreFramework.ClsASLottiTestata.GetbyFiltroCodLotti(FiltroCodLotti);
                }

                // Grid settings and lookup sources are applied on every reload, and
                // BindToCustomObjects sets the grid's DataSource only as its last step.
                SetPreferences();
                BindToCustomObjects();
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.err_fatal);
            }
        }

        /// <summary>
        /// Fill mode spreads the columns over the grid's width, and grouping is disabled both in
        /// the group panel and in the template.
        /// </summary>
        private void SetPreferences()
        {
            NomeMetodo = "SetPreferences";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //Autosize delle colonne della griglia
                grdLottiGestione.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;

                //Non visualizza la barra di raggruppamento
                grdLottiGestione.ShowGroupPanel = false;

                //Non possiede alcuna possibilità di effettuare un raggruppamento
                grdLottiGestione.MasterTemplate.EnableGrouping = false;

                //Abilita evidenziatura riga di griglia al passaggio del mouse
                grdLottiGestione.EnableHotTracking = true;
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.err_fatal);
            }
        }

        /// <summary>
        /// Each combo column is found by name and cast to GridViewComboBoxColumn. If a column is
        /// missing or of another type, the exception is reported as fatal and the grid is not
        /// rebound, because DataSource is assigned last.
        /// </summary>
        private void BindToCustomObjects()
        {
            NomeMetodo = "BindToCustomObjects";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                //Colonna Tipo Documento
                GridViewComboBoxColumn colTipoDocumento = (GridViewComboBoxColumn)grdLottiGestione.Columns["TipoDocumento"];
                // Every reload reads the document types and grouping classes again, so their
                // combos reflect current data.
                TestaTipoDocumento_Collection TipoDocumento_Coll = TestaTipoDocumento.GetAllCollection();
                colTipoDocumento.DataSource = TipoDocumento_Coll;

                //Colonna Classe di Raggruppamento
                GridViewComboBoxColumn colClasseRaggruppamento = (GridViewComboBoxColumn)grdLottiGestione.Columns["ClasseRaggruppamento"];
                ClsClassiRaggruppamento_Collection colClasseRaggruppamento_Coll = ClsClassiRaggruppamento.GetAllCollection();
                colClasseRaggruppamento.DataSource = colClasseRaggruppamento_Coll;

                //Colonna Stato
                Dictionary<string, string> statoDictionary = new Dictionary<string, string>();
                // The Stato column stores the code and the combo maps it to a label: A open, C
                // closed, F signed. CellBeginEdit and the signing flow test the same codes.
                statoDictionary.Add("A", "Aperto");
                statoDictionary.Add("C", "Chiuso");
                statoDictionary.Add("F", "Firmato");

                GridViewComboBoxColumn colStato = (GridViewComboBoxColumn)grdLottiGestione.Columns["Stato"];
                colStato.DataSource = statoDictionary;

                //Colonna Intestatario Improntante 
                GridViewComboBoxColumn colIntestatarioImpronta = (GridViewComboBoxColumn)grdLottiGestione.Columns["CodiceAnagraficaDittaImprontaInf"];
                // Only companies associated with the current context feed the combo, plus one
                // default-constructed entry added after them.
                ClsASImprontaInfAnagrafiDitte_Collection IntestatariImprontante_Coll = ClsASImprontaInfAnagrafiDitte.GetAsDitteAssociate();
                IntestatariImprontante_Coll.Add(new ClsASImprontaInfAnagrafiDitte());
                colIntestatarioImpronta.DataSource = IntestatariImprontante_Coll;

                //Abilito Binding Griglia
                grdLottiGestione.MasterTemplate.AutoGenerateColumns = true;
                // With AutoGenerateColumns on, the grid also creates columns for bound properties
                // it does not already define.
                grdLottiGestione.DataSource = collLotti;
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.err_fatal);
            }
        }

        /// <summary>
        /// The Seleziona checkbox is always editable. The listed columns are never editable. Other
        /// cells are editable only on rows not yet saved (Codice null) or on open lots (Stato "A").
        /// </summary>
        private void grdLottiGestione_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name != "Seleziona")
            {
                // Uses the non-short-circuit |, so every comparison is evaluated; the result is
                // the same as with ||.
                if (e.Column.Name == "ValoreCampoRottura"
                    | e.Column.Name == "ValoreCampoRottura2"
                    | e.Column.Name == "InizioProgressivo"
                    | e.Column.Name == "FineProgressivo"
                    | e.Column.Name == "InizioProgressivoData"
                    | e.Column.Name == "FineProgressivoData"
                    | e.Column.Name == "Archiviazione"
                    )
                { e.Cancel = true; return; }

                //Controllo se sono in aggiornamento o inserimento in base allo stato
                try
                {
                    // If the bound item is missing or not a ClsASLottiTestata, the exception is
                    // swallowed and the edit goes ahead.
                    ClsASLottiTestata ass = (ClsASLottiTestata)e.Row.DataBoundItem;

                    // Example: a saved lot with Stato "C" or "F" is cancelled, while a new row
                    // whose Codice is still null can be edited whatever its Stato.
                    if (ass.Codice != null && ass.Stato != "A")
                    {
                        e.Cancel = true;
                    }

                    ass = null;
                }
                catch { }
            }
        }
        #endregion

        #region "FIRMA LOTTO"
        /// <summary>
        /// Signs one lot. The user must check exactly one saved row, confirm, let the lot prepare
        /// its file, and sign in the dialog; the lot is then marked signed. The wait cursor is
        /// restored in the finally block even on early returns.
        /// </summary>
        private void btnFirmaLotto_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnFirmaLotto_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            int nCount = 0;
            Cursor.Current = Cursors.WaitCursor;

            ClsASLottiTestata AppoggioTestata = null;

            try
            {
                // Commits any pending cell edit, so a checkbox the user just clicked is counted.
                grdLottiGestione.EndEdit();

                //Esegue le verifiche di rito prima di procedere alla firma.
                foreach (GridViewRowInfo currRow in grdLottiGestione.Rows)
                {
                    // Null and DBNull are both treated as not checked.
                    if (currRow.Cells["Seleziona"].Value != null)
                    {
                        if (currRow.Cells["Seleziona"].Value != DBNull.Value)
                        {
                            if (Convert.ToBoolean(currRow.Cells["Seleziona"].Value))
                            {
                                nCount = nCount + 1;//Se la riga e' selezionata aggiunge 1 al contatore
                                AppoggioTestata = (ClsASLottiTestata)currRow.DataBoundItem;//Carica il codice del lotto relativo alla riga 

                                // Counting stops at the second checked row, so nCount ends at 0, 1
                                // or 2; with 2, AppoggioTestata holds the second row but the
                                // method returns before using it.
                                if (nCount > 1)
                                {
                                    break;//Se e' stata selezionata piu di una riga usciamo immediatamente dal ciclo e segnaliamo l'errore
                                }
                            }
                        }
                    }
                }

                //Controllo se il numero di righe selezionate e' = 0
                if (nCount == 0)
                {
                    // No row checked: information message err_180 and nothing else happens.
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.err_180, ClsStrutture.enumTipoErrore.err_information);
                    return;
                }
 
                //Controllo se il numero di righe selezionate e' > 1
                if (nCount > 1)
                {
                    // More than one row checked: message err_1110 and nothing else happens.
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.err_1110, ClsStrutture.enumTipoErrore.err_information);
                    return;
                    
                }

                string lErrore = "";

                // A null Codice means the checked row has not been saved yet, so there is nothing
                // to sign.
                if (AppoggioTestata.Codice == null)
                {
                    
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.err_181, ClsStrutture.enumTipoErrore.err_information);
                    return;
                }
               
                // A closed lot whose PDA_Stato equals the name of StatoPacchettoVersato.WaitClose
                // is blocked, and the lot's descriptive code is shown in err_1105.
                if (AppoggioTestata.Stato == "C")
                {
                    if (AppoggioTestata.PDA_Stato == StatoPacchettoVersato.WaitClose.ToString())
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.err_1105, ClsStrutture.enumTipoErrore.err_information,AppoggioTestata.CodDescrittivo);
                        return;

                    }
                }

                // Gives the lot a reference to this form before its preparation and signing
                // methods run.
                AppoggioTestata.senderPerGestore = this;

                // Only Yes goes on; after Yes the grid is reloaded whatever the signing outcome,
                // while No leaves it as it is.
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.err_90, AppoggioTestata.CodDescrittivo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    string PathFileDocTemp = "";
                    string PathDir = "";
                    // PreparaFirmaLotto runs inside the wait form's lambda, where return leaves
                    // only the lambda; preparato carries a failure back out so the method stops
                    // after the error is reported. The out paths are written back through the
                    // captured locals.
                    bool preparato = true;

                    // i metodi PreparaFirmaLotto e SettaLottoFirmato, per problemi di rete grossi, andavano in errore (e, in parte, anche il metodo successivo di InvioDataFirmaAlServer)
                    //                          il problema era che si trattava di wait e process.start ma il login non partiva
                    GestoreMessaggi.ClsWaitForm.ShowWaitForm(new System.Action(() =>
                    {

                        lErrore = "";

                        if (!AppoggioTestata.PreparaFirmaLotto(out PathFileDocTemp, out PathDir, out lErrore))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, chiamante, lErrore, ClsStrutture.enumTipoErrore.err_fatal);
                            preparato = false;
                            return;
                        }

                    }));

                    if (!preparato)
                    {
                        return;
                    }

                    // Avvio form per la firma INIZIO
                    using (frm_DigitaSignLogin fd = new frm_DigitaSignLogin(AppoggioTestata, PathFileDocTemp, PathFileDocTemp + ".p7m", false))
                    {
                        // impersonator
                        fd.bImpersonator = true;

                        // The dialog gets the prepared file path as source and the same path with
                        // ".p7m" appended as target, so a file "x" is signed into "x.p7m".
                        fd.ShowDialog();
                        // Only a completed signature marks the lot signed, again inside a wait
                        // form; the success message err_49 is shown only when SettaLottoFirmato
                        // returns true.
                        if (fd.bFirmaEffettuata)
                        {
                            // i metodi PreparaFirmaLotto e SettaLottoFirmato, per problemi di rete grossi, andavano in errore (e, in parte, anche il metodo successivo di InvioDataFirmaAlServer)
                            //                          il problema era che si trattava di wait e process.start ma il login non partiva
                            GestoreMessaggi.ClsWaitForm.ShowWaitForm(new System.Action(() =>
                            {

                                if (AppoggioTestata.SettaLottoFirmato())
                                {
                                    Application.UseWaitCursor = false;
                                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.err_49, ClsStrutture.enumTipoErrore.err_results);
                                }
                            }));
                        }
                        else
                        {
                            // A cancelled or failed signature deletes the working directory that
                            // preparation created, recursively.
                            ClsGestoreFiles.DeletePath(PathDir, true);
                        }        
                    }
                    // Avvio form per la firma FINE

                    ReloadGrid();
                }
            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.err_fatal);

            }
            finally
            {
                // Restores the default cursor on every exit path, including the early returns
                // above.
                AppoggioTestata = null;
                Cursor.Current = Cursors.Default;
            }

            return;
        }

        #endregion
    }



}
