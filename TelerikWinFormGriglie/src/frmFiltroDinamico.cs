/*
 * A filter window over two kinds of data. In category mode it searches documents and reports the
 * chosen record through the currentRecordChanged event. In base-table mode it picks one or more
 * row keys, which are read through ItemTabellaBase after the window closes. Every constructor
 * calls FiltroDinamico, which builds the controls, stores the mode and code, loads the filter
 * fields into ucFiltro1 and may run a first search. AggiornaRicerca is the single search path. It
 * merges the ucFiltro1 filters, the caller's base filters and the filters derived from the
 * checkboxes, queries the data and rebinds grd. Closing the form saves the grid layout under a key
 * built from the mode and code, then raises onClosedForm.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using TelerikWinFormGriglie;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using GestoreFramework;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Shared mode state lives in provenienzaCorrente, idCategoriaCorrente, idCodTabellaBase,
    /// categoriaCorrente and tabBaseCorrente. FiltroDinamico sets it, and AggiornaRicerca, the grid
    /// handlers and the selection buttons read it.
    /// </summary>
    public class frmFiltroDinamico : TelerikBase
    {
        /// <summary>
        /// Passed to GetChiamante together with NomeMetodo to build the function name that error
        /// reports carry.
        /// </summary>
        private const string NomeClasse = "frmfiltroDinamico";
        /// <summary>
        /// Backing field for Multiselezione. FiltroDinamico sets it once, and it decides whether
        /// the selection buttons and the SelezionaMultipla check column appear.
        /// </summary>
        private bool _Multiselezione = false;
        /// <summary>
        /// Category code in use. It is set to -1 when the mode changes, and compared with the
        /// incoming code so the filter fields are rebuilt only for a different category. It also
        /// forms the "P_" layout key.
        /// </summary>
        private int idCategoriaCorrente = 0;
        /// <summary>
        /// Rebuilt on every category search in AggiornaRicerca and null before the first one. The
        /// FiltriImpostati getter dereferences it when the revisions or expired checkbox is
        /// checked.
        /// </summary>
        private ClsCategoria categoriaCorrente = null;
        /// <summary>
        /// Loaded in FiltroDinamico in base-table mode. AggiornaRicerca, grd_DoubleClick,
        /// btnSeleziona_Click and cmdAlimentaTabelle_Click read its header and body fields.
        /// </summary>
        private ClsTabellaBase tabBaseCorrente = null;
        /// <summary>
        /// Base-table code in use. It is compared the same way as idCategoriaCorrente and forms the
        /// "T_" layout key.
        /// </summary>
        private int idCodTabellaBase = 0;
        /// <summary>
        /// Current mode. It selects the branch taken by AggiornaRicerca, grd_DoubleClick and
        /// frmFiltroDinamico_FormClosed.
        /// </summary>
        ClsStrutture.enumProvenienzaZoom provenienzaCorrente;
        /// <summary>
        /// Re-entry guard. While one signature checkbox clears the other in code, this is false, so
        /// the second handler does not start its own search.
        /// </summary>
        private bool bFiltroAttivo = true;

        /// <summary>
        /// Overwritten from ucFiltro1 on every read of FiltriImpostati, so a value given to the
        /// setter lasts only until the next get.
        /// </summary>
        private List<ClsFiltroGenerico> _filtriImpostati = new List<ClsFiltroGenerico>();
        /// <summary>
        /// Builds the filter list handed to currentRecordChanged. It starts from the ucFiltro1
        /// filters and rebuilds the checkbox-derived entries on each read. For example, with
        /// "firmati" checked the list gains FirmaDigitale = "S".
        /// </summary>
        public List<ClsFiltroGenerico> FiltriImpostati 
        {
            get
            {
                _filtriImpostati = ucFiltro1.FiltriImpostati;
                // With revisions shown, any filter on the "Ultima Revisione" field is dropped so
                // every revision matches. This branch needs categoriaCorrente to be loaded.
                if (chVisualizzaVersioni.Checked)
                {
                    ClsFiltroGenerico nuovoFiltro = new ClsFiltroGenerico();
                    CorpoCategoria corpoCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "Ultima Revisione");
                    _filtriImpostati.RemoveAll(c => c.NomeFiltro == corpoCat.Nome);
                }
                // Any existing FirmaDigitale entry is removed first, so repeated reads do not
                // stack duplicate signature filters.
                _filtriImpostati.RemoveAll(c => c.NomeFiltro == "FirmaDigitale");
                if (radChkFiltraFileFirmati.Checked)
                {
                    ClsFiltroGenerico nuovoFiltro = new ClsFiltroGenerico();
                    nuovoFiltro.NomeFiltro = "FirmaDigitale";
                    nuovoFiltro.Tipo = Tipo.GetTipoGenericByLettera("A");
                    nuovoFiltro.Operatore = "=";
                    nuovoFiltro.Valore = "S";
                    _filtriImpostati.Add(nuovoFiltro);
                }
                if(chFileNonFirmati.Checked)
                {
                    ClsFiltroGenerico nuovoFiltro = new ClsFiltroGenerico();
                    nuovoFiltro.NomeFiltro = "FirmaDigitale";
                    nuovoFiltro.Tipo = Tipo.GetTipoGenericByLettera("A");
                    nuovoFiltro.Operatore = "=";
                    nuovoFiltro.Valore = "N";
                    _filtriImpostati.Add(nuovoFiltro);
                }
                // Applies only when the category defines a validity period greater than zero
                // months. With 12 months, the filter keeps rows whose DataCreazione is on or
                // before today's date twelve months back.
                if (chkVisualizzaScaduti.Checked && categoriaCorrente.TestataCAT.NumeroMesiValiditaDocumenti > 0)
                {
                    DateTime dataScadenzaTeorica = DateTime.Today.AddMonths(-categoriaCorrente.TestataCAT.NumeroMesiValiditaDocumenti);
                    ClsFiltroGenerico nuovoFiltro = new ClsFiltroGenerico();
                    CorpoCategoria corpoCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "DataCreazione");
                    nuovoFiltro.NomeFiltro = corpoCat.Nome;
                    nuovoFiltro.Tipo = Tipo.GetTipoGenericByLettera(corpoCat.Tipo);
                    nuovoFiltro.Operatore = "<=";
                    // The cutoff is passed as a short date string, so its text follows the current
                    // culture's date format.
                    nuovoFiltro.Valore = dataScadenzaTeorica.ToShortDateString();
                    _filtriImpostati.Add(nuovoFiltro);
                }
                return _filtriImpostati;
            }
            set
            {
                _filtriImpostati = value;
            }
        }
        /// <summary>
        /// Turns off the text-change flag of ucFiltro1 and ignores any exception.
        /// frmFiltroDinamico_Load sets the same flag back to true, so a call made before the form
        /// is first loaded is overwritten.
        /// </summary>
        public void SetTextChangeFalse()
        {
            try
            {

                ucFiltro1.battivaTextChange = false;
            }
            catch (Exception ex)
            {
            }
        }

        /// <summary>
        /// Fixed filters supplied by the caller and never shown in ucFiltro1. AggiornaRicerca
        /// appends them to every category search. Base-table searches do not use them.
        /// </summary>
        private List<ClsFiltroGenerico> _filtribase = new List<ClsFiltroGenerico>();
        public List<ClsFiltroGenerico> FiltriBase 
        {
            get
            {
                return _filtribase;
            }
            set
            {
                _filtribase = value;
            }
        }

        /// <summary>
        /// Raised from grd_DoubleClick in category mode with a FiltroEventArgs that carries
        /// codiceDocCorrente and the current FiltriImpostati.
        /// </summary>
        [Category("Action")]
        [Description("Generato quando il record corrente è cambiato.")]
        public event EventHandler currentRecordChanged;

        /// <summary>
        /// Subscribed in frmFiltroDinamico_Load. It re-runs the search only when the global
        /// parameter for automatic filtering is on; otherwise the user must press the filter
        /// button.
        /// </summary>
        void ucFiltro1_currentFilterChanged(object sender, EventArgs e)
        {
            base.NomeMetodo = "ucFiltro1_currentFilterChanged";
            string NomeFunzione = GetChiamante(NomeClasse, base.NomeMetodo);
            try
            {
                if (ClsParametri.GetRecordParametri().FiltroAutomaticoInRicercaInCategoria)
                {
                    AggiornaRicerca();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }
        /// <summary>
        /// Raised last in frmFiltroDinamico_FormClosed, after the grid layout has been saved.
        /// </summary>
        public event EventHandler onClosedForm;

        public bool Multiselezione { get => _Multiselezione; set => _Multiselezione = value; }

        /// <summary>
        /// Reads IdCampo from the current row when at least one row is selected, and is null
        /// otherwise. Category searches insert IdCampo at the front of the field list so this
        /// column is present.
        /// </summary>
        public int? codiceDocCorrente
        {
            get
            {
                int? retVal = null;
                if (this.grd.SelectedRows.Count> 0)
                    retVal = Convert.ToInt32(grd.CurrentRow.Cells["IdCampo"].Value);
                return retVal;
            }
        }
        /// <summary>
        /// Shown only in base-table mode. It opens the table-feeding dialog for the current table's
        /// code, or without a code when the header has none, then refreshes the grid.
        /// </summary>
        private void cmdAlimentaTabelle_Click(object sender, EventArgs e)
        {
            base.NomeMetodo = "btnAggiornaRicerca_Click";
            string NomeFunzione = GetChiamante(NomeClasse, base.NomeMetodo);
            try
            {
                frm_AlimentaTabellaBase ctrl = null;
                if (tabBaseCorrente.TestataTB.Codice.HasValue)
                {
                    ctrl = new frm_AlimentaTabellaBase(tabBaseCorrente.TestataTB.Codice.Value);
                }
                else
                {
                    ctrl = new frm_AlimentaTabellaBase();
                }
                ctrl.WindowState = FormWindowState.Normal;
                
                    // ShowDialog blocks until the dialog closes, so the search that follows sees
                    // whatever that dialog saved.
                    ctrl.ShowDialog();
                    AggiornaRicerca();
                ctrl.Dispose();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }
        /// <summary>
        /// Exposes returnCodeItem to the caller after the form closes. It is empty unless a row was
        /// double-clicked or confirmed with btnSeleziona.
        /// </summary>
        public string ItemTabellaBase
        {
            get
            {
                try
                {
                    return this.returnCodeItem;
                }
                catch (Exception ex)
                {
                    return string.Empty;
                }
            }
        }

        /// <summary>
        /// Manual search trigger. It runs the same path as automatic filtering.
        /// </summary>
        private void cmdAggiornaFiltro_Click(object sender, EventArgs e)
        {
            NomeMetodo = "cmdAggiornaFiltro_Click";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AggiornaRicerca();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Clears the ucFiltro1 filters and fields, then searches again. FiltriBase and the
        /// checkboxes are untouched, so they still apply.
        /// </summary>
        private void cmdAnnullaFiltro_Click(object sender, EventArgs e)
        {
            ResetFiltri();
            AggiornaRicerca();
        }

        /// <summary>
        /// Cancels any edit whose new text is not a non-negative integer. For example, "25" is
        /// accepted, while "-3", "abc" or an empty text are rejected, so the box cannot be cleared
        /// to blank.
        /// </summary>
        private void txtTop_TextChanging(object sender, TextChangingEventArgs e)
        {
            NomeMetodo = "txtTop_TextChanging";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int valore = -1;
                if (int.TryParse(e.NewValue, out valore))
                {
                    if (valore < 0)
                        e.Cancel = true;
                }
                else
                {
                    e.Cancel = true;
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }

        /// <summary>
        /// Runs after the grid's own column filters change and shows how many rows the master view
        /// still displays.
        /// </summary>
        private void grd_FilterChanged(object sender, GridViewCollectionChangedEventArgs e)
        {
            NomeMetodo = "grd_FilterChanged";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                txtVisibili.Text = grd.MasterView.Rows.Count.ToString();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }

        /// <summary>
        /// Result in base-table mode: the key of a double-clicked row, or the keys of the checked
        /// rows each followed by ';', such as "10;25;". frmFiltroDinamico_Load resets it to empty.
        /// </summary>
        public string returnCodeItem = string.Empty;
        /// <summary>
        /// Elaborazione inizialee passaggio del criterio di filtraggio iniziale
        /// </summary>
        /// <param name="provenienza">FILTROCAT o FILTROTABELLABASE</param>
        /// <param name="codice">Valore di codCat o codTabellaBase</param>
        public frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, bool bMultiselezione)
        {
            // Single-selection or multi-selection form with no caller filter lists and no extra
            // filter.
            FiltroDinamico(provenienza, codice, null, null, null, bMultiselezione);
        }
        /// <summary>
        /// Starts with the given user filters and base filters, in single selection.
        /// </summary>
        public frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<ClsFiltroGenerico> listaFiltri, List<ClsFiltroGenerico> listabase)
        {
            FiltroDinamico(provenienza, codice, listaFiltri, listabase, null, false);
        }
        /// <summary>
        /// As above, plus one extra filter that FiltroDinamico appends to listabase in category
        /// mode.
        /// </summary>
        public frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<ClsFiltroGenerico> listaFiltri, List<ClsFiltroGenerico> listabase, ClsFiltroGenerico filtroAggiuntivo)
        {
            FiltroDinamico(provenienza, codice, listaFiltri, listabase, filtroAggiuntivo, false);
        }
        /// <summary>
        /// Full form of the constructor. Each other constructor calls FiltroDinamico with nulls or
        /// false for the arguments it omits.
        /// </summary>
        public frmFiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<ClsFiltroGenerico> listaFiltri, List<ClsFiltroGenerico> listabase, ClsFiltroGenerico filtroAggiuntivo, bool bMultiselezione)
        {
            FiltroDinamico(provenienza, codice, listaFiltri, listabase, filtroAggiuntivo, bMultiselezione);
        }

        /// <summary>
        /// AggiornaRicerca saves the grid layout before reloading only when this key is not empty.
        /// </summary>
        private string ID_Key_Griglia_Layout = "";
        /// <summary>
        /// Shared initialisation. It creates the controls, shows or hides the selection buttons,
        /// loads the filter fields for the mode, sets the record limit from the global parameter
        /// and finally searches. Category mode always searches. Base-table mode searches only when
        /// the table header's automatic-loading flag is "S".
        /// </summary>
        private void FiltroDinamico(ClsStrutture.enumProvenienzaZoom provenienza, int codice, List<ClsFiltroGenerico> listaFiltri, List<ClsFiltroGenerico> listabase, ClsFiltroGenerico filtroAggiuntivo, bool bMultiselezione)
        {
            NomeMetodo = "frmFiltroDinamico";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Must run first, because every later line reads or sets controls that it creates.
                InitializeComponent();
                Multiselezione = bMultiselezione;
                if (Multiselezione)
                {
                    btnSeleziona.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                    cmdSelezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                    cmdDeSelezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                }
                else
                {
                    btnSeleziona.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    cmdSelezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    cmdDeSelezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                }

                // Starts empty, so base-table mode never carries base filters. Category mode
                // overwrites it with listabase below.
                FiltriBase = new List<ClsFiltroGenerico>();
                // A mode different from the stored one clears the ucFiltro1 filters. The codes are
                // set to -1 so the code checks below always reload the fields.
                if (provenienzaCorrente != provenienza)
                {
                    //Se cambio la provenienza dei filtri, resetto il contenuto precedente.
                    provenienzaCorrente = provenienza;
                    ResetFiltri();
                    idCategoriaCorrente = -1;
                    idCodTabellaBase = -1;
                }

                if (provenienza == ClsStrutture.enumProvenienzaZoom.FILTROCAT)
                {
                    if (idCategoriaCorrente != codice)
                    {
                        // Defaults to "0" when no top value is configured.
                        // ClsParametri.GetTopGriglia replaces it when it has a value.
                        this.txtTop.Text = "0";
                        if (ClsParametri.GetTopGriglia().HasValue)
                        {
                            string strTxt = ClsParametri.GetTopGriglia().Value.ToString();
                            this.txtTop.Text = strTxt;
                        }

                        idCategoriaCorrente = codice;
                        ClsDocumento c = ClsDocumento.GetDocumentoById(codice, 0, false);
                        // The document loaded with the category code decides whether the revisions
                        // checkbox can be used, and supplies the body values from which ucFiltro1
                        // builds its fields.
                        chVisualizzaVersioni.Enabled = c.GestisciRevisioni;
                        ucFiltro1.VisualizzaFiltri(c.ValoriCorpo, codice);
                    }

                    cmdAlimentaTabelle.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
                    if (filtroAggiuntivo != null)
                    {
                        // Adds the extra filter to the caller's own listabase object, so the
                        // caller's list contains it after construction.
                        listabase.Add(filtroAggiuntivo);
                    }
                    // Caller filters are shown in ucFiltro1, while listabase becomes the hidden
                    // FiltriBase. The initial search below applies both.
                    ucFiltro1.FiltriImpostati = listaFiltri;
                    FiltriBase = listabase;

                }
                if (provenienza == ClsStrutture.enumProvenienzaZoom.FILTROTABELLABASE)
                {
                    if (idCodTabellaBase != codice)
                    {
                        //Si sta trattando un filtro differente da quello precedente
                        idCodTabellaBase = codice;
                        // Base tables have no revision handling, so the checkbox is disabled and
                        // hidden.
                        chVisualizzaVersioni.Enabled = false;
                        chVisualizzaVersioni.Visible = false;
                        tabBaseCorrente = new ClsTabellaBase(this);
                        tabBaseCorrente.ValorizzaClasseTabellaByCodice(idCodTabellaBase);
                        // Builds the ucFiltro1 fields from the table body fields loaded just
                        // above.
                        ucFiltro1.VisualizzaFiltriTabellaBase(tabBaseCorrente.CorpoTB);
                    }
                    this.txtTop.Text = "0";
                    if (ClsParametri.GetTopGriglia().HasValue)
                    {
                        this.txtTop.Text = ClsParametri.GetTopGriglia().Value.ToString();
                    }
                    cmdAlimentaTabelle.Visibility = Telerik.WinControls.ElementVisibility.Visible;
                }

                // The final branch tests provenienzaCorrente, which the mode-change check above
                // has already set to provenienza.
                if (provenienzaCorrente != ClsStrutture.enumProvenienzaZoom.FILTROTABELLABASE)
                {
                    AggiornaRicerca();
                }
                else
                {
                    if (tabBaseCorrente.TestataTB.CaricamentoAutomaticoDatiInCategorie == "S")
                    {
                        AggiornaRicerca();
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }
        /// <summary>
        /// Runs the search for the current mode, rebinds grd and updates the counters. Any
        /// exception is reported through ClsGestioneMessaggi instead of being thrown to the caller.
        /// </summary>
        private void AggiornaRicerca()
        {
            NomeMetodo = "AggiornaRicerca";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.FILTROCAT)
                {
                    if (!String.IsNullOrEmpty(ID_Key_Griglia_Layout))
                        SaveLayoutPersonalizzatoGriglia(grd, this.Name, "P_" + idCategoriaCorrente.ToString());

                    // The category is reloaded on each search, so header values such as the
                    // validity months and the body field list are read fresh every time.
                    categoriaCorrente = new ClsCategoria(this);
                    categoriaCorrente.ValorizzaClasseCategoriaByCodice(idCategoriaCorrente);
                    // Every filter added below goes into the list object that
                    // ucFiltro1.FiltriImpostati returned.
                    List<ClsFiltroGenerico> nuovaLista = ucFiltro1.FiltriImpostati;
                    foreach (var item in FiltriBase)
                    {
                        nuovaLista.Add(item);
                    }
                    // IdCampo is kept first in the field list so every result row has the key that
                    // codiceDocCorrente and grd_CellClick read.
                    if (!ucFiltro1.ElencoCampi.Contains("IdCampo")) ucFiltro1.ElencoCampi.Insert(0, "IdCampo");
                    ClsFiltroGenerico clsFiltro = new ClsFiltroGenerico();
                    // By default only rows with "Ultima Revisione" = "S" are returned. The
                    // revisions checkbox removes this filter just below.
                    CorpoCategoria corpoCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "Ultima Revisione");
                    clsFiltro.NomeFiltro = corpoCat.Nome;
                    clsFiltro.Tipo = Tipo.GetTipoGenericByLettera(corpoCat.Tipo);
                    clsFiltro.Operatore = "=";
                    clsFiltro.Valore = "S";
                    nuovaLista.Add(clsFiltro);

                    if (chVisualizzaVersioni.Checked)
                    {
                        nuovaLista.RemoveAll(c => c.NomeFiltro == clsFiltro.NomeFiltro);
                    }
                    // The signature checkboxes are kept mutually exclusive by their handlers, so
                    // at most one of the two FirmaDigitale filters is added.
                    if (radChkFiltraFileFirmati.Checked)
                    {
                        clsFiltro = new ClsFiltroGenerico();
                        corpoCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "FirmaDigitale");
                        clsFiltro.NomeFiltro = corpoCat.Nome;
                        clsFiltro.Tipo = Tipo.GetTipoGenericByLettera(corpoCat.Tipo);
                        clsFiltro.Operatore = "=";
                        clsFiltro.Valore = "S";
                        nuovaLista.Add(clsFiltro);
                    }
                    if (chFileNonFirmati.Checked)
                    {
                        clsFiltro = new ClsFiltroGenerico();
                        corpoCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "FirmaDigitale");
                        clsFiltro.NomeFiltro = corpoCat.Nome;
                        clsFiltro.Tipo = Tipo.GetTipoGenericByLettera(corpoCat.Tipo);
                        clsFiltro.Operatore = "=";
                        clsFiltro.Valore = "N";
                        nuovaLista.Add(clsFiltro);
                    }
                    // Same cutoff as the FiltriImpostati getter. It is added only when the
                    // checkbox is checked and the category's validity months are greater than
                    // zero.
                    if (chkVisualizzaScaduti.Checked && categoriaCorrente.TestataCAT.NumeroMesiValiditaDocumenti > 0)
                    {
                        DateTime dataScadenzaTeorica = DateTime.Today.AddMonths(-categoriaCorrente.TestataCAT.NumeroMesiValiditaDocumenti);
                        clsFiltro = new ClsFiltroGenerico();
                        corpoCat = categoriaCorrente.CorpoCAT.Find(c => c.Nome == "DataCreazione");
                        clsFiltro.NomeFiltro = corpoCat.Nome;
                        clsFiltro.Tipo = Tipo.GetTipoGenericByLettera(corpoCat.Tipo);
                        clsFiltro.Operatore = "<=";
                        clsFiltro.Valore = dataScadenzaTeorica.ToShortDateString();
                        nuovaLista.Add(clsFiltro);
                    }
                    // For example, ElencoCampi ["IdCampo","Nome"] gives "IdCampo,Nome,[PathFile]".
                    // An empty list stays empty and gets no PathFile.
                    string strListaCampi = string.Join(",", ucFiltro1.ElencoCampi.ToArray());
                    int top = 0;
                    // A failed parse leaves top at 0. txtTop_TextChanging already blocks most
                    // non-numeric text.
                    int.TryParse(txtTop.Text, out top);
                    if(strListaCampi.Length>0)
                        strListaCampi += ",[PathFile]";
                    DataTable dt = categoriaCorrente.GetRecordCategoria(false, top, nuovaLista, " AND ", null, strListaCampi);
                    grd.DataSource = null;
                    // Thumbnails are read while the PathFile column is still in the table. The
                    // column is dropped afterwards so it never reaches the grid.
                    ClsUtilityInterfaccia.LeggiThumbnail(dt);
                    if (dt != null && strListaCampi.Contains("[PathFile]"))
                        dt.Columns.Remove("PathFile");
                    grd.DataSource = dt;
                    grd.MasterTemplate.BestFitColumns();
                }
                else if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.FILTROTABELLABASE)
                {
                    if (!String.IsNullOrEmpty(ID_Key_Griglia_Layout))
                        SaveLayoutPersonalizzatoGriglia(grd, this.Name, "T_" + idCodTabellaBase.ToString());

                    // Searches only when the table header for idCodTabellaBase still exists;
                    // otherwise the grid keeps its previous data.
                    if (TestaTabellaBase.GetByPk(idCodTabellaBase) != null)
                    {
                        List<ClsFiltroGenerico> nuovaLista = ucFiltro1.FiltriImpostatiTabellaBase;

                        // Primary-key fields, matched with "S" after trim and upper-casing, from
                        // both the visible and the hidden body lists are forced to the front of
                        // the field list. This keeps the key available for double-click and
                        // multi-selection.
                        foreach (var item in tabBaseCorrente.CorpoTB)
                        {
                            if (item.ChiavePrimaria.Trim().ToUpper() == "S" && !ucFiltro1.ElencoCampi.Contains(item.Nome))
                                ucFiltro1.ElencoCampi.Insert(0, item.Nome);

                        }
                        foreach (var item in tabBaseCorrente.CorpoTBNonVisibili)
                        {
                            if (item.ChiavePrimaria.Trim().ToUpper() == "S" && !ucFiltro1.ElencoCampi.Contains(item.Nome))
                                ucFiltro1.ElencoCampi.Insert(0, item.Nome);

                        }
                        string strListaCampi = string.Join(",", ucFiltro1.ElencoCampi.ToArray());
                        int top = 0;
                        int.TryParse(txtTop.Text, out top);
                        grd.DataSource = tabBaseCorrente.GetTabellaBase(true, nuovaLista, " AND ", top);
                        for (int i = 0; i < grd.Columns.Count; i++)
                        {
                            // A substring test on the joined field list, ignoring case. A column
                            // named "Cod" stays visible if the list contains "Codice", and only
                            // columns whose names appear nowhere in the list are hidden.
                            if (!strListaCampi.ToLower().Contains(grd.Columns[i].Name.ToLower().Trim()))
                            {
                                grd.Columns[i].IsVisible = false;
                            }
                            // codiceditta and importato are always hidden, whatever the field list
                            // says.
                            if (grd.Columns[i].Name.ToLower().Trim() == "codiceditta"
                                || grd.Columns[i].Name.ToLower().Trim() == "importato")
                            {
                                grd.Columns[i].IsVisible = false;
                            }
                        }
                        
                        // The check column is inserted once at position 0. Later searches only
                        // make it visible again.
                        if (Multiselezione)
                        {
                            if (!grd.Columns.Contains("SelezionaMultipla"))
                            {
                                GridViewCheckBoxColumn newColumn = new GridViewCheckBoxColumn();
                                newColumn.Name = "SelezionaMultipla";
                                newColumn.HeaderText = "Seleziona";
                                grd.Columns.Insert(0, newColumn);
                            }
                            else
                            {
                                grd.Columns["SelezionaMultipla"].IsVisible = true;
                            }
                        }
                        grd.MasterTemplate.BestFitColumns();
                    }

                }
                // txtNumeroFiltrati counts every grid row, while txtVisibili counts the rows left
                // after the grid's own column filters. The designer hides the first counter and
                // its label.
                txtNumeroFiltrati.Text = grd.Rows.Count.ToString();
                txtVisibili.Text = grd.MasterView.Rows.Count.ToString();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }
        /// <summary>
        /// Clears both the filter list and the entered field values of ucFiltro1. It runs on a mode
        /// change and on "Rimuovi Filtro".
        /// </summary>
        private void ResetFiltri()
        {
            NomeMetodo = "ResetFiltri";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ucFiltro1.FiltriImpostati = new List<ClsFiltroGenerico>();
                ucFiltro1.ResetCampi();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }

        /// <summary>
        /// Category mode reports the current document and filters through currentRecordChanged and
        /// leaves the form open. Base-table mode stores the row key and closes, or does nothing
        /// when there is no current row or the key cell is null.
        /// </summary>
        private void grd_DoubleClick(object sender, EventArgs e)
        {
            if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.FILTROCAT)
            {
                if(currentRecordChanged!=null)
                    currentRecordChanged(this,new FiltroEventArgs(codiceDocCorrente, FiltriImpostati));
            }
            else
            {
                // The key is the first body field with ChiavePrimaria exactly "S" whose name is
                // not CodiceDitta.
                CorpoTabellaBase chiavePrimaria = tabBaseCorrente.CorpoTB.Find(c => c.ChiavePrimaria == "S" && !c.Nome.Equals("CodiceDitta"));
                if (grd.CurrentRow == null || grd.CurrentRow.Cells[chiavePrimaria.Nome].Value == null)
                    return;
                returnCodeItem = grd.CurrentRow.Cells[chiavePrimaria.Nome].Value.ToString();
                this.Close();
            }
        }

        /// <summary>
        /// Re-runs the search directly, without the bFiltroAttivo guard the other checkbox handlers
        /// use.
        /// </summary>
        private void chVisualizzaVersioni_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            NomeMetodo = "chVisualizzaVersioni_ToggleStateChanged";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                AggiornaRicerca();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }

        /// <summary>
        /// Checking "firmati" clears "non firmati". While that happens bFiltroAttivo is false, so
        /// the other handler returns without searching, and exactly one search runs here.
        /// </summary>
        private void radChkFiltraFileFirmati_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            NomeMetodo = "radChkFiltraFileFirmati_ToggleStateChanged";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bFiltroAttivo)
                {
                    bFiltroAttivo = false;
                    chFileNonFirmati.Checked = false;
                    bFiltroAttivo = true;
                    AggiornaRicerca();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }

        /// <summary>
        /// Mirror of the "firmati" handler. It clears the other signature checkbox under the same
        /// guard, then searches once.
        /// </summary>
        private void chFileNonFirmati_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            NomeMetodo = "chFileNonFirmati_ToggleStateChanged";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bFiltroAttivo)
                {
                    bFiltroAttivo = false;
                    radChkFiltraFileFirmati.Checked = false;
                    bFiltroAttivo = true;
                    AggiornaRicerca();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }

        private void grd_Click(object sender, EventArgs e)
        {

        }

        /// <summary>
        /// Saves the grid layout under the form name and "P_" plus the category code, or "T_" plus
        /// the table code, then notifies any onClosedForm subscriber.
        /// </summary>
        void frmFiltroDinamico_FormClosed(object sender, FormClosedEventArgs e)
        {
            if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.FILTROCAT)
            {
                SaveLayoutPersonalizzatoGriglia(grd, this.Name, "P_" + idCategoriaCorrente.ToString());
            }
            else if (provenienzaCorrente == ClsStrutture.enumProvenienzaZoom.FILTROTABELLABASE)
            {
                SaveLayoutPersonalizzatoGriglia(grd, this.Name, "T_" + idCodTabellaBase.ToString());
            }

            if (onClosedForm != null)
            {
                onClosedForm(this, new EventArgs());
            }
        }

        /// <summary>
        /// The currentFilterChanged subscription is made here rather than in FiltroDinamico, so the
        /// initial search run from the constructor does not trigger the automatic-filter handler.
        /// </summary>
        private void frmFiltroDinamico_Load(object sender, EventArgs e)
        {
            returnCodeItem = string.Empty;
            if (ucFiltro1 != null)
            {
                ucFiltro1.battivaTextChange = true;
                ucFiltro1.currentFilterChanged += new EventHandler(ucFiltro1_currentFilterChanged);
            }
        }

        /// <summary>
        /// Two display adjustments. A cell whose text equals the fixed string "01/01/1800 00:00:00"
        /// is replaced with today's short date. A byte array in an image column is decoded only to
        /// size its row, and decoding errors are ignored.
        /// </summary>
        private void grd_CellFormatting(object sender, CellFormattingEventArgs e)
        {
            NomeMetodo = "grd_CellFormatting";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (e.Row.Cells[e.Column.Index] != null && e.Row.Cells[e.Column.Index].Value != null)
                {
                    if (e.Row.Cells[e.Column.Index].Value.ToString() == "01/01/1800 00:00:00")
                    {

                        GridViewCellInfo cell = e.Row.Cells[e.Column.Index];
                        // Assigns cell.Value with today's short date string, built from the
                        // current year, month and day.
                        cell.Value = new DateTime(DateTime.Now.Year, DateTime.Now.Month, DateTime.Now.Day).ToShortDateString();
                    }
                    if (e.Row.Cells[e.Column.Index].ColumnInfo.GetType().Name == "GridViewImageColumn")
                    {
                        byte[] byteArray = e.Row.Cells[e.Column.Index].Value as byte[];
                        if (byteArray != null)
                        {
                            using (MemoryStream ms = new MemoryStream(byteArray))
                            {
                                if (byteArray != null) /*Image.FromStream can't handle a null value*/
                                {
                                    try
                                    {
                                        Image img = Image.FromStream(ms);
                                        e.Row.Cells[e.Column.Index].ColumnInfo.ImageLayout = System.Windows.Forms.ImageLayout.None;
                                        // The row height is set to the image's pixel height, and
                                        // the image is disposed right after its size is read.
                                        e.Row.Cells[e.Column.Index].RowInfo.Height = img.Height;
                                        img.Dispose();
                                    }
                                    catch (Exception exImage)
                                    {
                                    }
                                }
                            }
                        }
                    }

                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }
        }

        /// <summary>
        /// Clicking an image cell opens the viewer on the document of the current row. If the
        /// logged user is found and the check-in/out parameter is on, the viewer also gets the user
        /// name, the graphics check-in flag and an extraction folder: the user's own folder, or
        /// PATH_APPLICAZIONE\App when that is empty.
        /// </summary>
        private void grd_CellClick(object sender, GridViewCellEventArgs e)
        {
            if (e.Row.Cells[e.Column.Index] != null && e.Row.Cells[e.Column.Index].Value != null)
            {
                if (e.Row.Cells[e.Column.Index].ColumnInfo.GetType().Name == "GridViewImageColumn")
                {
                    if (e.Row.Cells[e.Column.Index].Value is byte[])
                    {
                        UserControlViewer_Base visualizzatore = new UserControlViewer_Base();
                        if (visualizzatore != null)
                        {
                            // The document is looked up with the current category code and
                            // codiceDocCorrente, the IdCampo value of the current row.
                            ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoriaCorrente, codiceDocCorrente.Value, false);
                            if (objDoc != null)
                            {
                                visualizzatore.LoadFile(objDoc, true);
                                ClsUtenti clsUtente = new ClsUtenti();
                                if (clsUtente.GetUtente(ClsFramework.Login, out clsUtente) &&
                                ClsParametri.getControlloCheckInOut()
                                )
                                {
                                    bool bControllaGraficiCheckin = ClsParametri.getControlloCheckInOut_FileGrafici();

                                    string nomeUtente = clsUtente.Login;
                                    string valorePathFile = String.Empty;
                                    if (String.IsNullOrEmpty(clsUtente.CartellaEstratti))
                                    {
                                        valorePathFile = ClsFramework.PATH_APPLICAZIONE + @"\App";
                                    }
                                    else
                                        valorePathFile = clsUtente.CartellaEstratti;

                                    visualizzatore.IsAbilitatoCheckInOut = bControllaGraficiCheckin;
                                    visualizzatore.UtenteFileEstratto = nomeUtente;
                                    visualizzatore.PathCartellaEstratti = valorePathFile;

                                }
                                // ScaricaDocumento runs whether or not the check-in/out settings
                                // were applied. The viewer is disposed afterwards.
                                visualizzatore.ScaricaDocumento();
                            }
                            objDoc = null;
                        }
                        visualizzatore.Dispose();
                    }
                }
            }
        }

        /// <summary>
        /// Only the SelezionaMultipla check column can be edited; every other cell edit is
        /// cancelled.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name != "SelezionaMultipla")
                e.Cancel = true;
        }

        /// <summary>
        /// Collects the primary-key values of rows whose SelezionaMultipla cell is true into
        /// returnCodeItem, each followed by ';', then closes. With no checked rows, or outside
        /// multi-selection, the result is empty.
        /// </summary>
        private void btnSeleziona_Click(object sender, EventArgs e)
        {
            CorpoTabellaBase chiavePrimaria = tabBaseCorrente.CorpoTB.Find(c => c.ChiavePrimaria == "S" && !c.Nome.Equals("CodiceDitta"));
            returnCodeItem = "";
            if (Multiselezione)
            {
                if (grd.Columns.Contains("SelezionaMultipla"))
                { 
                    foreach (GridViewRowInfo riga in grd.Rows)
                    {
                        if(riga.Cells["SelezionaMultipla"].Value != null && (bool)riga.Cells["SelezionaMultipla"].Value ==true)
                            returnCodeItem += riga.Cells[chiavePrimaria.Nome].Value.ToString() + ";";
                    }
                }
            }

            this.Close();
        }

        /// <summary>
        /// Only in multi-selection with the check column present: sets the check cell of every row
        /// in grd.Rows to true.
        /// </summary>
        private void cmdSelezionaTutti_Click(object sender, EventArgs e)
        {
            if (Multiselezione)
                if (grd.Columns.Contains("SelezionaMultipla"))
                    foreach (GridViewRowInfo riga in grd.Rows)
                        riga.Cells["SelezionaMultipla"].Value = true;
        }

        /// <summary>
        /// Clears the check cell of every row under the same conditions as cmdSelezionaTutti_Click.
        /// </summary>
        private void cmdDeSelezionaTutti_Click(object sender, EventArgs e)
        {
            if (Multiselezione)
                if (grd.Columns.Contains("SelezionaMultipla"))
                    foreach (GridViewRowInfo riga in grd.Rows)
                        riga.Cells["SelezionaMultipla"].Value = false;
        }

        /// <summary>
        /// Re-runs the search when the guard allows. The expired-documents filter is then built in
        /// AggiornaRicerca from the category's validity months.
        /// </summary>
        private void chkVisualizzaScaduti_ToggleStateChanged(object sender, StateChangedEventArgs args)
        {
            NomeMetodo = "chkVisualizzaScaduti_ToggleStateChanged";
            string NomeFunzione = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (bFiltroAttivo)
                {
                    AggiornaRicerca();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, NomeFunzione, ex.ToString());
            }

        }

        /// <summary>
        /// Container for designer components. Dispose releases it when present.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the layout: a command bar with seven buttons, a split container with ucFiltro1 on
        /// the left and the counters and four checkboxes on the right, and grd below. It also wires
        /// every event handler, including Load and FormClosed. btnSeleziona, cmdSelezionaTutti and
        /// cmdDeSelezionaTutti start hidden, and FiltroDinamico shows them in multi-selection.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmFiltroDinamico));
            this.commandBarRowElementMenu = new Telerik.WinControls.UI.CommandBarRowElement();
            this.cmbBarGenerale = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSalva = new Telerik.WinControls.UI.CommandBarButton();
            this.cmbBarRiga = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnNuovaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnSalvaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnRipristinaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.btnEliminaRiga = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarAllinea = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnAllineaDatiDaGestionale = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdBarGrafica = new Telerik.WinControls.UI.CommandBarStripElement();
            this.cmbGrafica = new Telerik.WinControls.UI.CommandBarDropDownList();
            this.btnEsci = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAnnullaFiltri = new Telerik.WinControls.UI.CommandBarButton();
            this.radPanel1 = new Telerik.WinControls.UI.RadPanel();
            this.radSplitContainer1 = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.ucFiltro1 = new TelerikWinFormGriglie.Visualizzatore.UCFiltro();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.chkVisualizzaScaduti = new Telerik.WinControls.UI.RadCheckBox();
            this.chFileNonFirmati = new Telerik.WinControls.UI.RadCheckBox();
            this.radChkFiltraFileFirmati = new Telerik.WinControls.UI.RadCheckBox();
            this.chVisualizzaVersioni = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtVisibili = new Telerik.WinControls.UI.RadTextBox();
            this.txtNumeroFiltrati = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.radCommandBar1 = new Telerik.WinControls.UI.RadCommandBar();
            this.commandBarRowElement2 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnSeleziona = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdAggiornaFiltro = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdAnnullaFiltro = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdAlimentaTabelle = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdSelezionaTutti = new Telerik.WinControls.UI.CommandBarButton();
            this.cmdDeSelezionaTutti = new Telerik.WinControls.UI.CommandBarButton();
            this.btnChiudi = new Telerik.WinControls.UI.CommandBarButton();
            this.pnlGrigliaRisultati = new Telerik.WinControls.UI.RadPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).BeginInit();
            this.radPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).BeginInit();
            this.radSplitContainer1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaScaduti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chFileNonFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radChkFiltraFileFirmati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chVisualizzaVersioni)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGrigliaRisultati)).BeginInit();
            this.pnlGrigliaRisultati.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // commandBarRowElementMenu
            // 
            this.commandBarRowElementMenu.DisplayName = null;
            this.commandBarRowElementMenu.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElementMenu.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.cmbBarGenerale,
            this.cmbBarRiga,
            this.cmdBarAllinea,
            this.cmdBarGrafica});
            this.commandBarRowElementMenu.Text = "";
            // 
            // cmbBarGenerale
            // 
            this.cmbBarGenerale.DisplayName = "commandBarStripElement2";
            this.cmbBarGenerale.FloatingForm = null;
            this.cmbBarGenerale.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSalva});
            this.cmbBarGenerale.Name = "commandBarStripElement2";
            this.cmbBarGenerale.Text = "";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "SALVA";
            this.btnSalva.AccessibleName = "SALVA";
            this.btnSalva.DisplayName = "NUOVA TABELLA BASE";
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "SALVA";
            this.btnSalva.ToolTipText = "SALVA";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // cmbBarRiga
            // 
            this.cmbBarRiga.DisplayName = "commandBarStripElement3";
            this.cmbBarRiga.FloatingForm = null;
            this.cmbBarRiga.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnNuovaRiga,
            this.btnSalvaRiga,
            this.btnRipristinaRiga,
            this.btnEliminaRiga});
            this.cmbBarRiga.Name = "commandBarStripElement3";
            this.cmbBarRiga.Text = "";
            // 
            // btnNuovaRiga
            // 
            this.btnNuovaRiga.AccessibleDescription = "NUOVO CAMPO";
            this.btnNuovaRiga.AccessibleName = "NUOVO CAMPO";
            this.btnNuovaRiga.DisplayName = "ESCI SENZA SALVARE";
            this.btnNuovaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnNuovaRiga.Image")));
            this.btnNuovaRiga.Name = "btnNuovaRiga";
            this.btnNuovaRiga.Text = "NUOVA RIGA";
            this.btnNuovaRiga.ToolTipText = "NUOVA RIGA";
            this.btnNuovaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.DisplayName = "SALVA RIGA";
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Text = "SALVA RIGA";
            this.btnSalvaRiga.ToolTipText = "SALVA RIGA";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnRipristinaRiga
            // 
            this.btnRipristinaRiga.AccessibleDescription = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.AccessibleName = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.DisplayName = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristinaRiga.Image")));
            this.btnRipristinaRiga.Name = "btnRipristinaRiga";
            this.btnRipristinaRiga.Text = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.ToolTipText = "RIPRISTINA RIGA";
            this.btnRipristinaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ELIMINA RIGA";
            this.btnEliminaRiga.AccessibleName = "ELIMINA RIGA";
            this.btnEliminaRiga.DisplayName = "ELIMINA RIGA";
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Text = "ELIMINA RIGA";
            this.btnEliminaRiga.ToolTipText = "ELIMINA RIGA";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // cmdBarAllinea
            // 
            this.cmdBarAllinea.DisplayName = "commandBarStripElement6";
            this.cmdBarAllinea.FloatingForm = null;
            this.cmdBarAllinea.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnAllineaDatiDaGestionale});
            this.cmdBarAllinea.Name = "commandBarStripElement6";
            this.cmdBarAllinea.Text = "";
            // 
            // btnAllineaDatiDaGestionale
            // 
            this.btnAllineaDatiDaGestionale.AccessibleDescription = "ALLINEA DATI DA GESTIONALE";
            this.btnAllineaDatiDaGestionale.AccessibleName = "ALLINEA DATI DA GESTIONALE";
            this.btnAllineaDatiDaGestionale.DisplayName = "ALLINEA DATI DA GESTIONALE";
            this.btnAllineaDatiDaGestionale.Image = ((System.Drawing.Image)(resources.GetObject("btnAllineaDatiDaGestionale.Image")));
            this.btnAllineaDatiDaGestionale.Name = "btnAllineaDatiDaGestionale";
            this.btnAllineaDatiDaGestionale.Text = "ALLINEA DATI DA GESTIONALE";
            this.btnAllineaDatiDaGestionale.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // cmdBarGrafica
            // 
            this.cmdBarGrafica.DisplayName = "cmdBarGrafica";
            this.cmdBarGrafica.FloatingForm = null;
            this.cmdBarGrafica.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.cmbGrafica,
            this.btnEsci});
            this.cmdBarGrafica.Name = "commandBarStripElement8";
            this.cmdBarGrafica.Text = "";
            // 
            // cmbGrafica
            // 
            this.cmbGrafica.AccessibleDescription = "cmbGrafica";
            this.cmbGrafica.AccessibleName = "cmbGrafica";
            this.cmbGrafica.DisplayName = "cmbGrafica";
            this.cmbGrafica.DropDownAnimationEnabled = true;
            this.cmbGrafica.MaxDropDownItems = 0;
            this.cmbGrafica.Name = "cmbGrafica";
            this.cmbGrafica.Text = "";
            this.cmbGrafica.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayName = "NUOVA E E SCI";
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "ESCI";
            this.btnEsci.ToolTipText = "SALVA NUOVA E E SCI";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // btnAnnullaFiltri
            // 
            this.btnAnnullaFiltri.AccessibleDescription = "btnAnnullaFiltri";
            this.btnAnnullaFiltri.AccessibleName = "btnAnnullaFiltri";
            this.btnAnnullaFiltri.DisplayName = "Annulla Filtri";
            this.btnAnnullaFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnullaFiltri.Image")));
            this.btnAnnullaFiltri.Name = "btnAnnullaFiltri";
            this.btnAnnullaFiltri.Text = "commandBarButton1";
            this.btnAnnullaFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // radPanel1
            // 
            this.radPanel1.BackColor = System.Drawing.Color.WhiteSmoke;
            this.radPanel1.Controls.Add(this.radSplitContainer1);
            this.radPanel1.Controls.Add(this.radCommandBar1);
            this.radPanel1.Controls.Add(this.pnlGrigliaRisultati);
            this.radPanel1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.radPanel1.Location = new System.Drawing.Point(0, 0);
            this.radPanel1.Name = "radPanel1";
            this.radPanel1.Size = new System.Drawing.Size(992, 611);
            this.radPanel1.TabIndex = 5;
            this.radPanel1.ThemeName = "ThemeBF";
            // 
            // radSplitContainer1
            // 
            this.radSplitContainer1.Controls.Add(this.splitPanel1);
            this.radSplitContainer1.Controls.Add(this.splitPanel2);
            this.radSplitContainer1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radSplitContainer1.Location = new System.Drawing.Point(0, 33);
            this.radSplitContainer1.Name = "radSplitContainer1";
            this.radSplitContainer1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.radSplitContainer1.Size = new System.Drawing.Size(992, 165);
            this.radSplitContainer1.TabIndex = 11;
            this.radSplitContainer1.TabStop = false;
            this.radSplitContainer1.Text = "radSplitContainer1";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.ucFiltro1);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(628, 165);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0.1349849F, 0F);
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(140, 0);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.Text = "splitPanel1";
            // 
            // ucFiltro1
            // 
            this.ucFiltro1.AutoScroll = true;
            this.ucFiltro1.AutoScrollMargin = new System.Drawing.Size(10, 10);
            this.ucFiltro1.AutoSize = true;
            this.ucFiltro1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink;
            this.ucFiltro1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle;
            this.ucFiltro1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.ucFiltro1.Location = new System.Drawing.Point(0, 0);
            this.ucFiltro1.Name = "ucFiltro1";
            this.ucFiltro1.Size = new System.Drawing.Size(628, 165);
            this.ucFiltro1.TabIndex = 1;
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.chkVisualizzaScaduti);
            this.splitPanel2.Controls.Add(this.chFileNonFirmati);
            this.splitPanel2.Controls.Add(this.radChkFiltraFileFirmati);
            this.splitPanel2.Controls.Add(this.chVisualizzaVersioni);
            this.splitPanel2.Controls.Add(this.radLabel3);
            this.splitPanel2.Controls.Add(this.txtVisibili);
            this.splitPanel2.Controls.Add(this.txtNumeroFiltrati);
            this.splitPanel2.Controls.Add(this.radLabel2);
            this.splitPanel2.Controls.Add(this.txtTop);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Location = new System.Drawing.Point(631, 0);
            this.splitPanel2.Name = "splitPanel2";
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(361, 165);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(-0.1349848F, 0F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(-140, 0);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // chkVisualizzaScaduti
            // 
            this.chkVisualizzaScaduti.Location = new System.Drawing.Point(12, 138);
            this.chkVisualizzaScaduti.Name = "chkVisualizzaScaduti";
            this.chkVisualizzaScaduti.Size = new System.Drawing.Size(199, 18);
            this.chkVisualizzaScaduti.TabIndex = 8;
            this.chkVisualizzaScaduti.Text = "Visualizza solo documenti scaduti";
            this.chkVisualizzaScaduti.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chkVisualizzaScaduti_ToggleStateChanged);
            // 
            // chFileNonFirmati
            // 
            this.chFileNonFirmati.Location = new System.Drawing.Point(12, 116);
            this.chFileNonFirmati.Name = "chFileNonFirmati";
            this.chFileNonFirmati.Size = new System.Drawing.Size(196, 18);
            this.chFileNonFirmati.TabIndex = 7;
            this.chFileNonFirmati.Text = "Visualizza documenti non firmati";
            this.chFileNonFirmati.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chFileNonFirmati_ToggleStateChanged);
            // 
            // radChkFiltraFileFirmati
            // 
            this.radChkFiltraFileFirmati.Location = new System.Drawing.Point(12, 94);
            this.radChkFiltraFileFirmati.Name = "radChkFiltraFileFirmati";
            this.radChkFiltraFileFirmati.Size = new System.Drawing.Size(172, 18);
            this.radChkFiltraFileFirmati.TabIndex = 6;
            this.radChkFiltraFileFirmati.Text = "Visualizza documenti firmati";
            this.radChkFiltraFileFirmati.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.radChkFiltraFileFirmati_ToggleStateChanged);
            // 
            // chVisualizzaVersioni
            // 
            this.chVisualizzaVersioni.Enabled = false;
            this.chVisualizzaVersioni.Location = new System.Drawing.Point(12, 72);
            this.chVisualizzaVersioni.Name = "chVisualizzaVersioni";
            this.chVisualizzaVersioni.Size = new System.Drawing.Size(190, 18);
            this.chVisualizzaVersioni.TabIndex = 5;
            this.chVisualizzaVersioni.Text = "Visualizza revisioni automatiche";
            this.chVisualizzaVersioni.ToggleStateChanged += new Telerik.WinControls.UI.StateChangedEventHandler(this.chVisualizzaVersioni_ToggleStateChanged);
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 28);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(121, 16);
            this.radLabel3.TabIndex = 3;
            this.radLabel3.Text = "Numero Record Visibili";
            // 
            // txtVisibili
            // 
            this.txtVisibili.Enabled = false;
            this.txtVisibili.Location = new System.Drawing.Point(221, 24);
            this.txtVisibili.Name = "txtVisibili";
            this.txtVisibili.Size = new System.Drawing.Size(100, 20);
            this.txtVisibili.TabIndex = 4;
            this.txtVisibili.TabStop = false;
            // 
            // txtNumeroFiltrati
            // 
            this.txtNumeroFiltrati.Enabled = false;
            this.txtNumeroFiltrati.Location = new System.Drawing.Point(221, 46);
            this.txtNumeroFiltrati.Name = "txtNumeroFiltrati";
            this.txtNumeroFiltrati.Size = new System.Drawing.Size(100, 20);
            this.txtNumeroFiltrati.TabIndex = 3;
            this.txtNumeroFiltrati.TabStop = false;
            this.txtNumeroFiltrati.Visible = false;
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 50);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(120, 16);
            this.radLabel2.TabIndex = 2;
            this.radLabel2.Text = "Numero Record Filtrati";
            this.radLabel2.Visible = false;
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(221, 2);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(100, 20);
            this.txtTop.TabIndex = 1;
            this.txtTop.TabStop = false;
            this.txtTop.TextChanging += new Telerik.WinControls.TextChangingEventHandler(this.txtTop_TextChanging);
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 6);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(203, 16);
            this.radLabel1.TabIndex = 0;
            this.radLabel1.Text = "Numero Massimo Record Visualizzabili";
            // 
            // radCommandBar1
            // 
            this.radCommandBar1.AutoSize = true;
            this.radCommandBar1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radCommandBar1.Location = new System.Drawing.Point(0, 0);
            this.radCommandBar1.Name = "radCommandBar1";
            this.radCommandBar1.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElement2});
            this.radCommandBar1.Size = new System.Drawing.Size(992, 33);
            this.radCommandBar1.TabIndex = 10;
            this.radCommandBar1.Text = "radCommandBar1";
            this.radCommandBar1.ThemeName = "ThemeBF";
            // 
            // commandBarRowElement2
            // 
            this.commandBarRowElement2.DisplayName = null;
            this.commandBarRowElement2.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement2.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.commandBarStripElement3});
            this.commandBarRowElement2.Text = "";
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement3";
            this.commandBarStripElement3.FloatingForm = null;
            this.commandBarStripElement3.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnSeleziona,
            this.cmdAggiornaFiltro,
            this.cmdAnnullaFiltro,
            this.cmdAlimentaTabelle,
            this.cmdSelezionaTutti,
            this.cmdDeSelezionaTutti,
            this.btnChiudi});
            this.commandBarStripElement3.Name = "commandBarStripElement3";
            this.commandBarStripElement3.Text = "";
            // 
            // btnSeleziona
            // 
            this.btnSeleziona.AccessibleDescription = "btnSeleziona";
            this.btnSeleziona.AccessibleName = "btnSeleziona";
            this.btnSeleziona.DisplayName = "";
            this.btnSeleziona.Image = ((System.Drawing.Image)(resources.GetObject("btnSeleziona.Image")));
            this.btnSeleziona.Name = "btnSeleziona";
            this.btnSeleziona.Text = "commandBarButton1";
            this.btnSeleziona.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.btnSeleziona.Click += new System.EventHandler(this.btnSeleziona_Click);
            // 
            // cmdAggiornaFiltro
            // 
            this.cmdAggiornaFiltro.AccessibleDescription = "commandBarButton1";
            this.cmdAggiornaFiltro.AccessibleName = "commandBarButton1";
            this.cmdAggiornaFiltro.DisplayName = "commandBarButton1";
            this.cmdAggiornaFiltro.Image = ((System.Drawing.Image)(resources.GetObject("cmdAggiornaFiltro.Image")));
            this.cmdAggiornaFiltro.Name = "cmdAggiornaFiltro";
            this.cmdAggiornaFiltro.Tag = "Filtro";
            this.cmdAggiornaFiltro.Text = "Filtro";
            this.cmdAggiornaFiltro.ToolTipText = "Filtro";
            this.cmdAggiornaFiltro.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.cmdAggiornaFiltro.Click += new System.EventHandler(this.cmdAggiornaFiltro_Click);
            // 
            // cmdAnnullaFiltro
            // 
            this.cmdAnnullaFiltro.AccessibleDescription = "Annulla Filtro";
            this.cmdAnnullaFiltro.AccessibleName = "Annulla Filtro";
            this.cmdAnnullaFiltro.ClipText = true;
            this.cmdAnnullaFiltro.DisplayName = "commandBarButton1";
            this.cmdAnnullaFiltro.Image = ((System.Drawing.Image)(resources.GetObject("cmdAnnullaFiltro.Image")));
            this.cmdAnnullaFiltro.Name = "cmdAnnullaFiltro";
            this.cmdAnnullaFiltro.Tag = "Rimuovi Filtro";
            this.cmdAnnullaFiltro.Text = "Rimuovi Filtro";
            this.cmdAnnullaFiltro.ToolTipText = "Rimuovi Filtro";
            this.cmdAnnullaFiltro.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.cmdAnnullaFiltro.Click += new System.EventHandler(this.cmdAnnullaFiltro_Click);
            // 
            // cmdAlimentaTabelle
            // 
            this.cmdAlimentaTabelle.AccessibleDescription = "Alimenta Tabelle";
            this.cmdAlimentaTabelle.AccessibleName = "cmdAlimentaTabelle";
            this.cmdAlimentaTabelle.DisplayName = "commandBarButton1";
            this.cmdAlimentaTabelle.Image = ((System.Drawing.Image)(resources.GetObject("cmdAlimentaTabelle.Image")));
            this.cmdAlimentaTabelle.Name = "cmdAlimentaTabelle";
            this.cmdAlimentaTabelle.Tag = "Alimenta Tabelle";
            this.cmdAlimentaTabelle.Text = "Alimenta Tabelle";
            this.cmdAlimentaTabelle.ToolTipText = "Alimenta Tabelle";
            this.cmdAlimentaTabelle.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.cmdAlimentaTabelle.Click += new System.EventHandler(this.cmdAlimentaTabelle_Click);
            // 
            // cmdSelezionaTutti
            // 
            this.cmdSelezionaTutti.AccessibleDescription = "SelezionaTutti";
            this.cmdSelezionaTutti.AccessibleName = "SelezionaTutti";
            this.cmdSelezionaTutti.DisplayName = "SelezionaTutti";
            this.cmdSelezionaTutti.Image = ((System.Drawing.Image)(resources.GetObject("cmdSelezionaTutti.Image")));
            this.cmdSelezionaTutti.Name = "cmdSelezionaTutti";
            this.cmdSelezionaTutti.Text = "Seleziona Tutti";
            this.cmdSelezionaTutti.ToolTipText = "SelezionaTutti";
            this.cmdSelezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.cmdSelezionaTutti.Click += new System.EventHandler(this.cmdSelezionaTutti_Click);
            // 
            // cmdDeSelezionaTutti
            // 
            this.cmdDeSelezionaTutti.AccessibleDescription = "DeSelezionaTutti";
            this.cmdDeSelezionaTutti.AccessibleName = "DeSelezionaTutti";
            this.cmdDeSelezionaTutti.DisplayName = "DeSelezionaTutti";
            this.cmdDeSelezionaTutti.Image = ((System.Drawing.Image)(resources.GetObject("cmdDeSelezionaTutti.Image")));
            this.cmdDeSelezionaTutti.Name = "cmdDeSelezionaTutti";
            this.cmdDeSelezionaTutti.Text = "commandBarButton2";
            this.cmdDeSelezionaTutti.ToolTipText = "Deseleziona Tutti";
            this.cmdDeSelezionaTutti.Visibility = Telerik.WinControls.ElementVisibility.Hidden;
            this.cmdDeSelezionaTutti.Click += new System.EventHandler(this.cmdDeSelezionaTutti_Click);
            // 
            // btnChiudi
            // 
            this.btnChiudi.AccessibleDescription = "Chiudi";
            this.btnChiudi.AccessibleName = "Chiudi";
            this.btnChiudi.DisplayName = "commandBarButton1";
            this.btnChiudi.Image = ((System.Drawing.Image)(resources.GetObject("btnChiudi.Image")));
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Tag = "Esci";
            this.btnChiudi.Text = "Esci";
            this.btnChiudi.ToolTipText = "Esci";
            this.btnChiudi.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnChiudi.Click += new System.EventHandler(this.btnChiudi_Click);
            // 
            // pnlGrigliaRisultati
            // 
            this.pnlGrigliaRisultati.BackColor = System.Drawing.Color.WhiteSmoke;
            this.pnlGrigliaRisultati.Controls.Add(this.grd);
            this.pnlGrigliaRisultati.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlGrigliaRisultati.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.pnlGrigliaRisultati.Location = new System.Drawing.Point(0, 198);
            this.pnlGrigliaRisultati.Name = "pnlGrigliaRisultati";
            this.pnlGrigliaRisultati.Size = new System.Drawing.Size(992, 413);
            this.pnlGrigliaRisultati.TabIndex = 6;
            this.pnlGrigliaRisultati.ThemeName = "ThemeBF";
            // 
            // grd
            // 
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.Name = "grd";
            this.grd.Size = new System.Drawing.Size(992, 413);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellFormatting += new Telerik.WinControls.UI.CellFormattingEventHandler(this.grd_CellFormatting);
            this.grd.CellBeginEdit += new Telerik.WinControls.UI.GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.CellClick += new Telerik.WinControls.UI.GridViewCellEventHandler(this.grd_CellClick);
            this.grd.FilterChanged += new Telerik.WinControls.UI.GridViewCollectionChangedEventHandler(this.grd_FilterChanged);
            this.grd.DoubleClick += new System.EventHandler(this.grd_DoubleClick);
            // 
            // frmFiltroDinamico
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(992, 611);
            this.Controls.Add(this.radPanel1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frmFiltroDinamico";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "FILTRO";
            this.ThemeName = "ControlDefault";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmFiltroDinamico_FormClosed);
            this.Load += new System.EventHandler(this.frmFiltroDinamico_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPanel1)).EndInit();
            this.radPanel1.ResumeLayout(false);
            this.radPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radSplitContainer1)).EndInit();
            this.radSplitContainer1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chkVisualizzaScaduti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chFileNonFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radChkFiltraFileFirmati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chVisualizzaVersioni)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumeroFiltrati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGrigliaRisultati)).EndInit();
            this.pnlGrigliaRisultati.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement1;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.CommandBarButton btnConferma;
        private Telerik.WinControls.UI.CommandBarButton btnAzzeraFiltri;
        private Telerik.WinControls.UI.CommandBarButton btnAggiornaRicerca;
        private Telerik.WinControls.UI.CommandBarButton btnAnnulla;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement2;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElementMenu;
        private Telerik.WinControls.UI.CommandBarStripElement cmbBarGenerale;
        private Telerik.WinControls.UI.CommandBarButton btnSalva;
        private Telerik.WinControls.UI.CommandBarStripElement cmbBarRiga;
        private Telerik.WinControls.UI.CommandBarButton btnNuovaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnSalvaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnRipristinaRiga;
        private Telerik.WinControls.UI.CommandBarButton btnEliminaRiga;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarAllinea;
        private Telerik.WinControls.UI.CommandBarButton btnAllineaDatiDaGestionale;
        private Telerik.WinControls.UI.CommandBarStripElement cmdBarGrafica;
        private Telerik.WinControls.UI.CommandBarDropDownList cmbGrafica;
        private Telerik.WinControls.UI.CommandBarButton btnEsci;
        private Telerik.WinControls.UI.RadPanel radPanel1;
        private Telerik.WinControls.UI.RadPanel pnlGrigliaRisultati;
        /// <summary>
        /// Result grid. Column filtering is enabled, new rows are not, and its DataSource is
        /// replaced on every search.
        /// </summary>
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadCommandBar radCommandBar1;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement2;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement3;
        private Telerik.WinControls.UI.CommandBarButton cmdAggiornaFiltro;
        private Telerik.WinControls.UI.CommandBarButton btnChiudi;
        private Telerik.WinControls.UI.CommandBarButton cmdAnnullaFiltro;
        private Telerik.WinControls.UI.CommandBarButton btnAnnullaFiltri;
        private Telerik.WinControls.UI.CommandBarButton cmdAlimentaTabelle;
        private Telerik.WinControls.UI.RadSplitContainer radSplitContainer1;
        private Telerik.WinControls.UI.SplitPanel splitPanel1;
        /// <summary>
        /// Filter input control. It provides FiltriImpostati, FiltriImpostatiTabellaBase and the
        /// ElencoCampi field list that AggiornaRicerca reads and extends.
        /// </summary>
        private TelerikWinFormGriglie.Visualizzatore.UCFiltro ucFiltro1;
        private Telerik.WinControls.UI.SplitPanel splitPanel2;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        /// <summary>
        /// Record limit passed to the search as top. Its value is set from
        /// ClsParametri.GetTopGriglia, or "0", in FiltroDinamico.
        /// </summary>
        private Telerik.WinControls.UI.RadTextBox txtTop;
        private Telerik.WinControls.UI.RadTextBox txtNumeroFiltrati;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtVisibili;
        /// <summary>
        /// Enabled only when the category document's GestisciRevisioni is true, and hidden in
        /// base-table mode.
        /// </summary>
        private Telerik.WinControls.UI.RadCheckBox chVisualizzaVersioni;
        private Telerik.WinControls.UI.RadCheckBox radChkFiltraFileFirmati;
        private Telerik.WinControls.UI.CommandBarButton btnSeleziona;
        private Telerik.WinControls.UI.CommandBarButton cmdSelezionaTutti;
        private Telerik.WinControls.UI.CommandBarButton cmdDeSelezionaTutti;
        private Telerik.WinControls.UI.RadCheckBox chFileNonFirmati;
        private Telerik.WinControls.UI.RadCheckBox chkVisualizzaScaduti;
    }
}
