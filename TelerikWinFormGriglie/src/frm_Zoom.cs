/*
 * Shows a grid of records from one of three sources chosen by the provenienza passed to the
 * constructor: the rows of a TabellaBase, the rows of a Categoria, or the whole TestaFascicolo
 * collection. The user can sort on up to three fields and filter in the grid, then confirm or
 * double-click to close. AggiornaRicerca turns the sort combos (GetOrdinamento) and the grid's
 * FilterDescriptors (GetFiltriForm, SetFiltri) into the fields campiOrdinamentoCorrenti and
 * lstFiltriFormCorrente, then queries again. After the form closes, the caller reads the choice
 * through GetCategoria, GetTabellaBaseSelezionata, GetItemSelezionato or GetFascicoloSelezionato,
 * which rely on the state the constructor loaded. Most methods catch exceptions, report them
 * through ClsGestioneMessaggi.GeneraErrore and return a fallback such as 0, string.Empty, null or
 * false instead of throwing.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using Telerik.WinControls.Data;
using Utility;
using UtilityInterfaccia;
using Telerik.WinControls;
using Telerik.WinControls.UI.Data;
using GestoreMessaggi;

namespace TelerikWinFormGriglie
{
    public partial class frm_Zoom : TelerikBase
    {
        #region Variabili e costanti

        /// <summary>
        /// Combined with NomeMetodo by TelerikBase.GetChiamante to build the caller identity
        /// attached to every error report.
        /// </summary>
        private const string NomeClasse = "frm_Zoom";
        /// <summary>
        /// Set only in TabellaBase mode when the header is found by key; it stays 0 otherwise and
        /// is reset to 0 by ANNULLA.
        /// </summary>
        private int iCodTabellaBase;
        /// <summary>
        /// The value GetCategoria returns; it is set only in Categoria mode when the header is
        /// found, and it is 0 otherwise or after ANNULLA.
        /// </summary>
        private int iCodCategoria;
        private int yControllo = 23;
        /// <summary>
        /// Replaced by a new three-element array on every GetOrdinamento call, so arrays handed out
        /// earlier are never changed afterwards.
        /// </summary>
        private string[] ordinamento;
        /// <summary>
        /// Loaded only in TabellaBase mode; it stays null in the other modes, so the methods that
        /// read its CorpoTB fall into their catch there and return their fallback.
        /// </summary>
        private ClsTabellaBase tabBase;
        /// <summary>
        /// Loaded only in Categoria mode; it supplies CorpoCAT for SetFiltri and runs the category
        /// query in AggiornaRicerca.
        /// </summary>
        private ClsCategoria categoriaCorrente;
        /// <summary>
        /// Every handler and query method branches on this value, so it must be set before any of
        /// them runs.
        /// </summary>
        private ClsStrutture.enumProvenienzaZoom provenienzaCorrente;
        /// <summary>
        /// Prefix for date value controls; GetNomeControlloValore appends codTabella, "_" and
        /// codCampo to it.
        /// </summary>
        private string prefControlValoreData = "dt_TB_Valore_";
        private string prefControlValoreAltriTipi = "txt_TB_Valore_";
        private string prefControlOperatore1 = "cmb_TB_Operatore1_";
        private string prefControlOperatore2 = "cmb_TB_Operatore2_";
        /// <summary>
        /// Sort fields used by the last AggiornaRicerca; null until the first refresh, and
        /// GetCategoria hands this reference out.
        /// </summary>
        private string[] campiOrdinamentoCorrenti;
        /// <summary>
        /// Starts as an empty list, so the first query in the constructor runs with no filters.
        /// AggiornaRicerca replaces it with the output of SetFiltri, which is null if a conversion
        /// fails.
        /// </summary>
        private List<ClsFiltroGenerico> lstFiltriFormCorrente = new List<ClsFiltroGenerico>();
        private ValoriCorpoDocumento valoriTabBase;

        #endregion

        #region Proprietà

        public ValoriCorpoDocumento ValoriTabBase
        {
            get { return valoriTabBase; }
            set { valoriTabBase = value; }
        }

        #endregion

        #region Costruttori

        /// <summary>
        /// Builds only the controls: no source is loaded and provenienzaCorrente keeps its default
        /// enum value, so the grid stays empty.
        /// </summary>
        public frm_Zoom()
        {
            InitializeComponent();
        }

        /// <summary>
        /// Costruttore nativo per forzare la valorizzazione di memebri di istanza
        /// </summary>
        /// <param name="provenienza"></param>
        /// <param name="codice"></param>
        /// <param name="listaFiltri"></param>
        public frm_Zoom(ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<ClsFiltroGenerico> listaFiltri)
        {

            // The constructor reports errors under the class name instead of a method name.
            NomeMetodo = NomeClasse;
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            // A failure anywhere in loading is reported and swallowed, so the caller still gets
            // the form with whatever had been loaded before the exception.
            try
            {

                // Must come first, because every following line writes to designer controls that
                // are null until this runs.
                InitializeComponent();

                //Valorizzo Top Griglia da standardparametri
                txtTop.Text = ClsParametri.GetTopGriglia().ToString();

                // Stored before the branches so that later handlers dispatch on the same origin
                // the constructor used.
                provenienzaCorrente = provenienza;

                if (provenienza == ClsStrutture.enumProvenienzaZoom.TabellaBase)
                {

                    // ALIMENTA is made visible here and hidden in Categoria mode; Fascicolo mode
                    // leaves the designer setting unchanged.
                    btnAlimenta.Visibility = ElementVisibility.Visible;

                    //Leggo solo tramite chiave.
                    var tb = TestaTabellaBase.GetByPk(codice);
                    // If the key matches no header, nothing else is loaded: the grid and the sort
                    // combos stay unbound and tabBase stays null.
                    if (tb != null)
                    {

                        iCodTabellaBase = Convert.ToInt32(codice);

                        lbl.ThemeName = "ThemeBF";
                        lbl.AutoSize = true;
                        lbl.Font = new System.Drawing.Font("Soho Gothic Pro Light", 8F);
                        lbl.Text = "Tabella Base: ";
                        // The width comes from GetLunghezzaLabel applied to the label text with
                        // 150 as its second argument; the height is fixed at 15.
                        lbl.Size = new System.Drawing.Size(ClsUtilityTelerik.GetLunghezzaLabel(lbl.Text, 150), 15);

                        txt.ThemeName = "ThemeBF";
                        txt.AutoSize = true;
                        txt.Font = new System.Drawing.Font("Soho Gothic Pro Light", 8F);
                        txt.Width = ClsUtilityTelerik.GetLunghezzaLabel(tb.Descrizione, 150);
                        txt.Text = tb.Descrizione;
                        txt.Size = new System.Drawing.Size(100, 20);
                        txt.Enabled = true;

                        //Recupero la classe che gestirà i dati della tabella passata
                        tabBase = new ClsTabellaBase(this);
                        // This instance is kept in tabBase for later queries, for SetFiltri type
                        // lookups and for finding the primary key column.
                        tabBase.ValorizzaClasseTabellaByCodice(iCodTabellaBase);
                        // A separate ClsTabellaBase is loaded for each of the three sort combos,
                        // so each combo is bound to the CorpoTB of its own instance.
                        ClsTabellaBase tabCombo = new ClsTabellaBase(this);
                        tabCombo.ValorizzaClasseTabellaByCodice(codice);

                        List<CorpoTabellaBase> filtroOrdinamento = tabCombo.CorpoTB;
                        cmbOrdinamento1.DataSource = filtroOrdinamento;
                        // Values are CodCampo and display is Nome; GetOrdinamento reads the combo
                        // Text, so the sort uses the displayed Nome and not CodCampo.
                        cmbOrdinamento1.ValueMember = "CodCampo";
                        cmbOrdinamento1.DisplayMember = "Nome";

                        ClsTabellaBase tabCombo2 = new ClsTabellaBase(this);
                        tabCombo2.ValorizzaClasseTabellaByCodice(codice);

                        List<CorpoTabellaBase> filtroOrdinamento2 = tabCombo2.CorpoTB;
                        cmbOrdinamento2.DataSource = filtroOrdinamento2;
                        cmbOrdinamento2.ValueMember = "CodCampo";
                        cmbOrdinamento2.DisplayMember = "Nome";

                        ClsTabellaBase tabCombo3 = new ClsTabellaBase(this);
                        tabCombo3.ValorizzaClasseTabellaByCodice(codice);

                        List<CorpoTabellaBase> filtroOrdinamento3 = tabCombo3.CorpoTB;
                        cmbOrdinamento3.DataSource = filtroOrdinamento3;
                        cmbOrdinamento3.ValueMember = "CodCampo";
                        cmbOrdinamento3.DisplayMember = "Nome";

                        //###################################################################################################################                        

                        grd.DataSource = tabBase.GetTabellaBase(true, lstFiltriFormCorrente, " AND ");

                        // Called after every DataSource change so the column widths match the
                        // newly bound columns.
                        ClsUtilityTelerik.ImpostaLarghezza(grd);

                    }

                }
                else if (provenienza == ClsStrutture.enumProvenienzaZoom.Categoria)
                {

                    // The feed button is hidden in Categoria mode, so btnAlimenta_Click can only
                    // run in the other modes.
                    btnAlimenta.Visibility = ElementVisibility.Hidden;

                    //Leggo solo tramite chiave.
                    TestaCategoria ct = TestaCategoria.GetByPk(codice);
                    // An unknown key leaves categoriaCorrente null and the grid empty, so later
                    // AggiornaRicerca calls fail inside their catch.
                    if (ct != null)
                    {

                        iCodCategoria = Convert.ToInt32(codice);

                        //###################################################################################################################

                        lbl.ThemeName = "ThemeBF";
                        lbl.AutoSize = true;
                        lbl.Font = new System.Drawing.Font("Soho Gothic Pro Light", 8F);
                        lbl.Text = "Categoria: ";
                        // In Categoria mode the label moves to the panel origin and the text box
                        // to (150, 5), replacing the designer positions.
                        lbl.Location = new System.Drawing.Point(0, 0);
                        lbl.Size = new System.Drawing.Size(ClsUtilityTelerik.GetLunghezzaLabel(lbl.Text, 150), 15);

                        txt.ThemeName = "ThemeBF";
                        txt.AutoSize = true;
                        txt.Font = new System.Drawing.Font("Soho Gothic Pro Light", 8F);
                        txt.Width = ClsUtilityTelerik.GetLunghezzaLabel(ct.Descrizione, 150);
                        txt.Text = ct.Descrizione;
                        txt.Location = new System.Drawing.Point(150, 5);
                        txt.Size = new System.Drawing.Size(100, 20);
                        txt.Enabled = true;

                        //Recupero la classe che gestirà i dati della tabella passata
                        categoriaCorrente = new ClsCategoria(this);
                        // Kept in categoriaCorrente for AggiornaRicerca and for the type lookups
                        // in SetFiltri.
                        categoriaCorrente.ValorizzaClasseCategoriaByCodice(codice);
                        ClsCategoria tabCombo = new ClsCategoria(this);
                        tabCombo.ValorizzaClasseCategoriaByCodice(codice);

                        List<CorpoCategoria> filtroOrdinamento = tabCombo.CorpoCAT;
                        cmbOrdinamento1.DataSource = filtroOrdinamento;
                        // The category combos use CodCategoria as value and Nome as display; as
                        // above, only the displayed Text reaches the sort.
                        cmbOrdinamento1.ValueMember = "CodCategoria";
                        cmbOrdinamento1.DisplayMember = "Nome";

                        ClsCategoria tabCombo2 = new ClsCategoria(this);
                        tabCombo2.ValorizzaClasseCategoriaByCodice(codice);

                        List<CorpoCategoria> filtroOrdinamento2 = tabCombo2.CorpoCAT;
                        cmbOrdinamento2.DataSource = filtroOrdinamento2;
                        cmbOrdinamento2.ValueMember = "CodCategoria";
                        cmbOrdinamento2.DisplayMember = "Nome";

                        ClsCategoria tabCombo3 = new ClsCategoria(this);
                        tabCombo3.ValorizzaClasseCategoriaByCodice(codice);

                        List<CorpoCategoria> filtroOrdinamento3 = tabCombo3.CorpoCAT;
                        cmbOrdinamento3.DataSource = filtroOrdinamento3;
                        cmbOrdinamento3.ValueMember = "CodCategoria";
                        cmbOrdinamento3.DisplayMember = "Nome";

                        //###################################################################################################################    

                        if (!SetFilterDescriptionForm(listaFiltri))
                        {
                            // The error is reported but loading goes on, and any descriptors added
                            // before the failure stay on the grid.
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.SetFilterDescriptionGrid, Utility.ClsStrutture.enumTipoErrore.Errore);
                        }

                        // The first query takes its row limit from txtTop, which holds the
                        // ClsParametri value, the still-empty filter list and the current combo
                        // texts. A non-numeric txtTop throws here and ends in the catch. The
                        // incoming listaFiltri act only as grid-side descriptors until
                        // AggiornaRicerca converts them with SetFiltri.
                        grd.DataSource = categoriaCorrente.GetRecordCategoria(true, Convert.ToInt32(txtTop.Text), lstFiltriFormCorrente, " AND ", GetOrdinamento(), string.Empty);

                        ClsUtilityTelerik.ImpostaLarghezza(grd);
                    }
                }
                else if (provenienza == ClsStrutture.enumProvenienzaZoom.Fascicolo)
                {

                    // Fascicolo mode has no header to show, so the label and text box are hidden
                    // and no sort combos are bound.
                    lbl.Visible = false;
                    txt.Visible = false;

                    //Tutti i fascicoli
                    grd.DataSource = TestaFascicolo.GetAllCollection();

                    // In this mode neither tabBase nor categoriaCorrente is loaded, so
                    // AggiornaRicerca updates its fields but does not query again.
                    ClsUtilityTelerik.ImpostaLarghezza(grd);

                }

            }
            catch (System.Exception ex)
            {
                // Reports the constructor failure; the fields set before the exception keep their
                // values.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore);
            }
        }

        #endregion

        #region Funzioni

        /// <summary>
        /// Funzione che inizializza i filtri nel caso in cui clicco per Filtrare (Funnel)
        /// </summary>
        /// <param name="listaFiltri"></param>
        private bool SetFilterDescriptionForm(List<ClsFiltroGenerico> listaFiltri)
        {

            // Turns the caller's filter list into grid FilterDescriptors; SetFiltri does the
            // reverse conversion.
            NomeMetodo = "SetFilterDescriptionForm";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // An empty list adds nothing and returns true; a null list throws, which the catch
                // turns into false.
                foreach (var current in listaFiltri)
                {

                    // Each filter names its column by NomeFiltro, and
                    // ClsOperatoreFiltro.GetOperatore maps the stored operator to the grid's
                    // operator type.
                    FilterDescriptor desc = new FilterDescriptor(current.NomeFiltro, //Colonna
                                                                 ClsOperatoreFiltro.GetOperatore(current.Operatore), //Operatore
                                                                 current.Valore); //Valore

                    // Descriptors are added one at a time, so a failure partway leaves the earlier
                    // ones in place on the grid.
                    grd.FilterDescriptors.Add(desc);

                }

                return true;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return false;
            }


        }

        /// <summary>
        /// Funzione che imposta i filtri per Categorie
        /// </summary>
        /// <param name="coll"></param>
        /// <returns></returns>
        private List<ClsFiltroGenerico> SetFiltri(FilterDescriptorCollection coll)
        {

            // Rebuilds ClsFiltroGenerico objects from the grid's descriptors, adding the field
            // type letter from the loaded column metadata.
            NomeMetodo = "SetFiltri";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            List<ClsFiltroGenerico> lstFiltri = new List<ClsFiltroGenerico>();

            try
            {

                foreach (FilterDescriptor item in coll)
                {

                    ClsFiltroGenerico filtroGrid = new ClsFiltroGenerico();

                    filtroGrid.NomeFiltro = item.PropertyName;
                    // This is the reverse mapping of the GetOperatore call in
                    // SetFilterDescriptionForm, going from the grid operator back to the stored
                    // form.
                    filtroGrid.Operatore = ClsOperatoreFiltro.GetOperatore(item.Operator);

                    string t = string.Empty;

                    // The type letter comes from the metadata row whose Nome equals the filtered
                    // column. If no row matches, Find returns null and reading Tipo throws, so the
                    // whole method returns null. In Fascicolo mode t stays string.Empty.
                    if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.Categoria)
                    {
                        t = categoriaCorrente.CorpoCAT.Find(c => c.Nome.Equals(filtroGrid.NomeFiltro)).Tipo;
                    }
                    else if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.TabellaBase)
                    {
                        t = tabBase.CorpoTB.Find(c => c.Nome.Equals(filtroGrid.NomeFiltro)).Tipo;
                    }

                    //Ora ho la lettera che mi indica il tipo
                    filtroGrid.Tipo = Tipo.GetTipoGenericByLettera(t);

                    // A descriptor with a value keeps it as text; one without a value keeps its
                    // Expression instead.
                    if (item.Value != null)
                    {
                        filtroGrid.Valore = item.Value.ToString();
                    }
                    else
                    {
                        //Gerarchia di filtro attivata
                        filtroGrid.Expression = item.Expression;
                    }

                    //Aggiungo il filtro alla lista classe
                    lstFiltri.Add(filtroGrid);

                }

                // The list holds one entry for each descriptor, in the grid's order.
                return lstFiltri;

            }
            catch (System.Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                // AggiornaRicerca stores this null into lstFiltriFormCorrente and passes it to the
                // query.
                return null;
            }


        }
        /// <summary>
        /// Creazione di nome controllo data .. almeno si sa sempre cosa cercare
        /// </summary>
        public string GetNomeControlloValore(string tipo, int codTabella, int codCampo)
        {
            //#####################################################
            //comple il nome del campo in base al tipo di campo....
            if (tipo == "D")
            {
                // Only tipo "D" selects the date prefix. For example, "D", 12, 3 gives
                // "dt_TB_Valore_12_3", and any other tipo gives "txt_TB_Valore_12_3".
                return prefControlValoreData + codTabella + "_" + codCampo;
            }
            else
            {
                return prefControlValoreAltriTipi + codTabella + "_" + codCampo;
            }
        }
        /// <summary>
        /// Comple il nome dell'operatore 1 
        /// </summary>
        /// <param name="codTabella"></param>
        /// <param name="codCampo"></param>
        /// <returns></returns>
        public string GetNomeOperatore1(int codTabella, int codCampo)
        {
            // For example, 12 and 3 give "cmb_TB_Operatore1_12_3".
            return prefControlOperatore1 + codTabella + "_" + codCampo;
        }
        /// <summary>
        /// Comple il nome dell'operatore 2
        /// </summary>
        /// <param name="codTabella"></param>
        /// <param name="codCampo"></param>
        /// <returns></returns>
        public string GetNomeOperatore2(int codTabella, int codCampo)
        {
            // Same layout as GetNomeOperatore1 but with the second operator prefix, so 12 and 3
            // give "cmb_TB_Operatore2_12_3".
            return prefControlOperatore2 + codTabella + "_" + codCampo;
        }
        /// <summary>
        /// Al click sul bottone conferma faccio la select in base all'oggetto rilasciato
        /// </summary>
        private void btnConferma_Click(object sender, EventArgs e)
        {
            // Checks the selection for the current mode, then closes the form; TabellaBase mode
            // closes without any check.
            NomeMetodo = "btnConferma_Click";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.Categoria)
                {

                    string[] campiOrdinamento;
                    List<ClsFiltroGenerico> lstFiltri;
                    int? codiceDocCorrente;

                    // Called only for its side effect: if the grid is empty it shows the
                    // select-a-row message. The out values are discarded.
                    GetCategoria(out campiOrdinamento, out lstFiltri, out codiceDocCorrente);

                }
                else if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.Fascicolo)
                {

                    // 0 means no row is selected or the read failed, so the emptiness check runs
                    // only when a fascicolo was actually picked.
                    if (GetFascicoloSelezionato() != 0)
                    {

                        // The rows are read for the selected code and ClsFramework.CodiceDitta; a
                        // null or empty result produces a warning, not an error.
                        CorpoFascicoli_Collection collAnagrafiche = CorpoFascicolo.GetByCodice(GetFascicoloSelezionato(), ClsFramework.CodiceDitta);

                        if (collAnagrafiche == null || collAnagrafiche.Count == 0)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.Fascicolo_Vuoto, Utility.ClsStrutture.enumTipoErrore.Avviso);
                        }

                    }

                }

                // The form closes even after a warning; only an exception keeps it open.
                this.Close();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }

        }
        /// <summary>
        /// Questa è la formula da riciclare per il retrieve di.... tutto ciò che mi serve....
        /// </summary>
        /// <returns></returns>
        public int GetTabellaBaseSelezionata()
        {

            NomeMetodo = "GetCategoria";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            // Stays 0 when the grid has no rows, after the message has been shown.
            int iCodTab = 0;

            try
            {

                //mi serve il campo che rappresenta la chiave primaria....
                CorpoTabellaBase corpo = tabBase.CorpoTB.Find(c => c.ChiavePrimaria == "S" && !c.Nome.Equals("CodiceDitta"));

                // The key column is the first metadata row with ChiavePrimaria "S" other than
                // CodiceDitta. A selection reads CurrentRow, an unselected but non-empty grid
                // falls back to row 0, and an empty grid shows a message.
                if (grd.SelectedRows.Count > 0)
                {
                    // A null cell value converts to 0; a missing key column, where corpo is null,
                    // throws and the catch returns 0.
                    iCodTab = Convert.ToInt32(grd.CurrentRow.Cells[corpo.Nome].Value);
                }
                else
                {
                    if (grd.Rows.Count > 0)
                    {
                        iCodTab = Convert.ToInt32(grd.Rows[0].Cells[corpo.Nome].Value);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.Selezionare_Una_Riga, Utility.ClsStrutture.enumTipoErrore.InformazioneBreve);
                    }
                }

                return iCodTab;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }
        }

        /// <summary>
        /// Unlike GetTabellaBaseSelezionata, this returns the key as text and has no first-row
        /// fallback: without a selection it returns string.Empty.
        /// </summary>
        public string GetItemSelezionato()
        {

            NomeMetodo = "GetCategoria";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                CorpoTabellaBase corpo = tabBase.CorpoTB.Find(c => c.ChiavePrimaria == "S" && !c.Nome.Equals("CodiceDitta"));

                if (grd.SelectedRows.Count > 0)
                {
                    // A null cell value makes ToString throw, and the catch then returns
                    // string.Empty.
                    return grd.CurrentRow.Cells[corpo.Nome].Value.ToString();
                }

                return string.Empty;

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return string.Empty;
            }
        }
        /// <summary>
        /// Ritorno un numero.... poi lo uso come gli pare
        /// </summary>
        /// <returns></returns>
        public int GetFascicoloSelezionato()
        {

            // Reads the "Codice" column of the current row; 0 means nothing is selected and is the
            // value btnConferma tests.
            NomeMetodo = "GetFascicoloSelezionato";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (grd.SelectedRows.Count > 0)
                {
                    return Convert.ToInt32(grd.CurrentRow.Cells["Codice"].Value);
                }
                else
                {
                    return 0;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }

        }
        /// <summary>
        /// Questa è la formula da riciclare per il retrieve di.... tutto ciò che mi serve....
        /// </summary>
        /// <returns></returns>
        public int GetCategoria(out string[] campiOrdinamento, out List<ClsFiltroGenerico> lstFiltri, out int? codiceDocCorrente)
        {

            // Returns iCodCategoria and hands back, through out parameters, the sort and filters
            // used by the last query and the IdCampo of the chosen row.
            NomeMetodo = "GetCategoria";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                // Out parameters must be assigned on every path, which is why the catch sets all
                // three as well.
                codiceDocCorrente = null;

                // Both outs are the form's own references, so they are null before the first
                // AggiornaRicerca or after ANNULLA.
                campiOrdinamento = campiOrdinamentoCorrenti;
                lstFiltri = lstFiltriFormCorrente;

                if (grd.SelectedRows.Count > 0)
                {
                    // With a selection the id comes from CurrentRow; a null cell converts to 0,
                    // not null.
                    codiceDocCorrente = Convert.ToInt32(grd.CurrentRow.Cells["IdCampo"].Value);
                }
                else
                {
                    if (grd.Rows.Count > 0)
                    {
                        // Without a selection the first row is taken, which matches the fallback
                        // in GetTabellaBaseSelezionata.
                        codiceDocCorrente = Convert.ToInt32(grd.Rows[0].Cells["IdCampo"].Value);
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Utility.clsErrori.enumTipoErrore.Selezionare_Una_Riga, Utility.ClsStrutture.enumTipoErrore.InformazioneBreve);
                    }
                }

                // Returned even when no row id was found, so callers have to check
                // codiceDocCorrente for null.
                return iCodCategoria;

            }
            catch (Exception ex)
            {
                campiOrdinamento = null;
                lstFiltri = null;
                codiceDocCorrente = null;
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
                return 0;
            }

        }

        private void cmbFiltro_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
        }

        /// <summary>
        /// Clears only the grid-side descriptors; lstFiltriFormCorrente and the loaded rows stay
        /// the same until the next AggiornaRicerca.
        /// </summary>
        private void btnAzzeraFiltri_Click(object sender, EventArgs e)
        {

            NomeMetodo = "btnAzzeraFiltri_Click";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                grd.FilterDescriptors.Clear();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }

        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {

            NomeMetodo = "btnAnnulla_Click";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                //Cancellazione a cascata dei vari valori determinati nella WF
                iCodCategoria = 0;
                // These resets let a caller that reads results after cancellation get codes of 0
                // and null lists.
                iCodTabellaBase = 0;
                tabBase = null;
                categoriaCorrente = null;
                // From here on GetCategoria returns a null filter list.
                lstFiltriFormCorrente = null;
                campiOrdinamentoCorrenti = null;

                this.Close();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// Opens the feed dialog modally, then queries again so that rows added there show up in
        /// the grid.
        /// </summary>
        private void btnAlimenta_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAggiornaRicerca_Click";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                frm_AlimentaTabellaBase f = new frm_AlimentaTabellaBase();
                f.WindowState = FormWindowState.Normal;
                f.ShowDialog();

                AggiornaRicerca();

                // A form shown with ShowDialog is not disposed when it closes, so it is disposed
                // here after the refresh.
                f.Dispose();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        /// <summary>
        /// The refresh logic is shared with btnAlimenta_Click through AggiornaRicerca.
        /// </summary>
        private void btnAggiornaRicerca_Click(object sender, EventArgs e)
        {

            NomeMetodo = "btnAggiornaRicerca_Click";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {

                AggiornaRicerca();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }
        /// <summary>
        /// Funzione che esegue la query ed allinea la griglia restituendo i valori in base alla selezione effettuata
        /// sia come filtri che come ordinamenti
        /// </summary>
        public void AggiornaRicerca()
        {

            NomeMetodo = "AggiornaRicerca";
            var Chiamante = TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Sort and filters are stored in fields before querying, so GetCategoria later
                // returns exactly what produced the visible rows.
                campiOrdinamentoCorrenti = GetOrdinamento();
                // Grid descriptors are converted through SetFiltri; a failed conversion sends a
                // null list to the query.
                lstFiltriFormCorrente = GetFiltriForm();

                if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.TabellaBase)
                {

                    // The TabellaBase query gets the row limit and the sort fields, without the "
                    // AND " joiner used at construction.
                    grd.DataSource = tabBase.GetTabellaBase(true, Convert.ToInt32(txtTop.Text), lstFiltriFormCorrente, campiOrdinamentoCorrenti);
                    ClsUtilityTelerik.ImpostaLarghezza(grd);

                }
                else if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.Categoria)
                {

                    // The Categoria query repeats the constructor call, but with the stored
                    // filters and sort.
                    grd.DataSource = categoriaCorrente.GetRecordCategoria(true, Convert.ToInt32(txtTop.Text), lstFiltriFormCorrente, " AND ", campiOrdinamentoCorrenti, string.Empty);
                    ClsUtilityTelerik.ImpostaLarghezza(grd);

                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }

        }
        /// <summary>
        /// Restituisce i campi da utilizzare per l'ordinamento della griglia
        /// </summary>
        private string[] GetOrdinamento()
        {
            // Index order is sort priority: combo 1 is the primary key, combo 3 the last.
            ordinamento = new string[3];
            ordinamento[0] = cmbOrdinamento1.Text;
            ordinamento[1] = cmbOrdinamento2.Text;
            ordinamento[2] = cmbOrdinamento3.Text;

            return ordinamento;
        }
        /// <summary>
        /// Questa è la mia FillFiltriFormCorrente!
        /// </summary>
        private List<ClsFiltroGenerico> GetFiltriForm()
        {
            // Filters always come from the grid's current descriptors, so descriptors the user
            // added through the grid UI are included.
            return SetFiltri(grd.FilterDescriptors);
        }

        private void frm_Zoom_Load(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Questo wireup mi permette di fare un doppioclick.... velocizzando "ENORMEMENTE" le operazioni...
        /// </summary>
        private void grd_DoubleClick(object sender, EventArgs e)
        {
            // In Categoria mode this runs the same check as CONFERMA; other modes close directly.
            // There is no try block here, unlike the other handlers.
            if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.Categoria)
            {

                string[] campiOrdinamento;
                List<ClsFiltroGenerico> lstFiltri;
                int? codiceDocCorrente;

                GetCategoria(out campiOrdinamento, out lstFiltri, out codiceDocCorrente);
            }

            //Se arrivi qua fai il close......
            this.Close();
        }

        #endregion

    }
}
