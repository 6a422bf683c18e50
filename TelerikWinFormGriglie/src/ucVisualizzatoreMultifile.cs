/*
 * Shows the rows of one base table in a grid and lets the user tick which rows are associated with
 * the current document. The constructor loads the table definition and builds a filter panel with
 * one row of controls per visible field. It then calls AggiornaRicerca, which reads those filters,
 * queries a row count and the rows, marks the rows already associated and binds the grid. Ticking
 * rows, one at a time or with select/deselect all, goes through SelezionaDeselezioneAssociazione,
 * which edits docCorrente.AssociazioneMultifile and rewrites the temporary table under keyTabTmp.
 * The flag bAttivaRicerca blocks refreshes, battivaTextChange blocks automatic refresh from filter
 * edits, and the parent TelerikBase form saves and loads the grid layout under
 * ID_Key_Griglia_Layout_IN.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Telerik.WinControls.UI.Export;
using GestoreFramework;
using GestoreMessaggi;
using UtilityInterfaccia;
using Utility;
using TelerikWinFormGriglie.Properties;
using Telerik.WinControls;

namespace TelerikWinFormGriglie
{
    public partial class ucVisualizzatoreMultifile : System.Windows.Forms.UserControl, IucVisualizzatoreMultifile
    {
        /// <summary>
        /// Backing delegate for the explicit interface event below, so subscribers can only reach
        /// ControlClosing through an IucVisualizzatoreMultifile reference.
        /// </summary>
        protected System.EventHandler<EventArgs> controlClosing;
        event System.EventHandler<EventArgs> IucVisualizzatoreMultifile.ControlClosing
        {
            add { controlClosing += value; }
            remove { controlClosing -= value; }
        }

        #region interfaccia
        /// <summary>
        /// Saves the grid layout to the parent form under ID_Key_Griglia_Layout_IN when the handle
        /// goes away; a null parent skips the save, and any exception (including a parent of
        /// another form type failing the cast) is swallowed, so the save is best effort.
        /// </summary>
        protected override void OnHandleDestroyed(EventArgs e)
        {
            base.OnHandleDestroyed(e);
            try
            {
                TelerikBase TelerikBase = (TelerikBase)this.ParentForm;
                if (TelerikBase != null)
                {
                    TelerikBase.SaveLayoutPersonalizzatoGriglia(grdCtlFiltro, this.Name, ID_Key_Griglia_Layout_IN);
                }
            }
            catch (Exception)
            { }

        }
        #endregion

        #region "Delegate"

        /// <summary>
        /// Raised by btnElabora_Click each time the filter panel is opened.
        /// </summary>
        public event EventHandler OpenFilter;
        #endregion

        /// <summary>
        /// Filled through the ref argument of LoadLayoutPersonalizzato; once non-empty,
        /// AggiornaRicerca saves the current layout before rebinding the grid.
        /// </summary>
        private string ID_Key_Griglia_Layout = ""; //contiene la chiave della griglia con il layout esistente
        /// <summary>
        /// Built at the end of the constructor as prefix plus "C_&lt;category&gt;_T_&lt;table&gt;";
        /// e.g. category 12, table 5 in edit mode gives "MODC_12_T_5", in view mode "VISC_12_T_5".
        /// </summary>
        private string ID_Key_Griglia_Layout_IN = ""; //contiene la chiave della griglia da caricare

        #region "Proprieta"

        /// <summary>
        /// Returns a new collection holding every association of the document for this base table,
        /// including those flagged Cancella.
        /// </summary>
        public ClsMultiFile_Associazione_Collection AssociazioneMultifile
        {
            get
            {
                ClsMultiFile_Associazione_Collection sc = new ClsMultiFile_Associazione_Collection();
                List<ClsMultiFile_Associazione> lstTemp = this.docCorrente.AssociazioneMultifile.FindAll(x => x.CodiceTabBase == idCodTabellaBase);
                foreach (ClsMultiFile_Associazione s in lstTemp)
                    sc.Add(s);
                return sc;
            }
        }

        /// <summary>
        /// Same filter by table as AssociazioneMultifile but drops rows flagged Cancella; this is
        /// the set written to the temporary table after each change.
        /// </summary>
        public ClsMultiFile_Associazione_Collection AssociazioneMultifileTemporanea
        {
            get
            {
                ClsMultiFile_Associazione_Collection sc = new ClsMultiFile_Associazione_Collection();
                List<ClsMultiFile_Associazione> lstTemp = this.docCorrente.AssociazioneMultifile.FindAll(x => x.CodiceTabBase == idCodTabellaBase);
                foreach (ClsMultiFile_Associazione s in lstTemp)
                {
                    if (!s.Cancella)
                        sc.Add(s);
                }
                return sc;
            }
        }

        #endregion "Proprieta"






        #region variabili
        /// <summary>
        /// Refilled on each ProponiAssociazioniIniziali call with the value and bus id of every
        /// association it proposes.
        /// </summary>
        public List<Predefiniti> ElencoPredefiniti = new List<Predefiniti>();
        /// <summary>
        /// A fresh Guid per instance; it identifies this control's rows in the temporary table and
        /// is passed to both queries and to the value-picker dialog.
        /// </summary>
        public Guid keyTabTmp;
        private const string NomeClasse = "frmAssociazioneMultipla";
        ClsDocumento docCorrente;
        Form form;
        bool SDK;
        bool Visualizzazione;
        /// <summary>
        /// Set to -1 when the table is not found, which disables the whole control in the
        /// constructor.
        /// </summary>
        public int idCodTabellaBase;
        ClsTabellaBase tabBaseCorrente;
        TestaTabellaBase testaTB;
        DataTable dtCorrente;

        ClsMultiFile_Associazione_Collection AssociazioneMultifileoriginane = new ClsMultiFile_Associazione_Collection();
        List<CorpoTabellaBase> listaCampiTabellaBase;
        /// <summary>
        /// Set by grd_CellValidating when a cell's old and new values differ; this class never
        /// resets it.
        /// </summary>
        bool bModificheEffettuate;
        /// <summary>
        /// Gates automatic refresh from filter text, date and operator changes;
        /// GetFiltriImpostatiTabellaBase switches it on at its end, so auto refresh starts only
        /// after the first filter read.
        /// </summary>
        public bool battivaTextChange = false;
        /// <summary>
        /// Bracketed names of the visible fields, e.g. "[Codice] ", built by
        /// VisualizzaFiltriTabellaBase; AggiornaRicerca prepends primary key names and joins the
        /// list to decide which grid columns stay visible.
        /// </summary>
        List<string> elencoCampi;
        #endregion

        #region "Metodi privati"

        /// <summary>
        /// Proposes associations only when the document has none yet and the control is not in view
        /// mode. It looks for the table's key field among the values saved in the document's bus,
        /// compared trimmed and case-insensitively; e.g. key field "Cliente" and a bus pair
        /// ("cliente ", "C001") give a new association with ValoreKeyTabBase "C001".
        /// </summary>
        private void ProponiAssociazioniIniziali(Int32 idTabBase)
        {
            ElencoPredefiniti = new List<Predefiniti>();
            // Any existing association means the user's earlier choices stand, so nothing is
            // proposed.
            if (docCorrente.AssociazioneMultifile != null)
            {
                if (docCorrente.AssociazioneMultifile.Count > 0)
                    return;
            }
            if (Visualizzazione)
            {
                return;
            }
            // Without a key field, or with a key field not mapped to a bus field, there is nothing
            // to match and the method stops.
            ClsCampiTabella campoKeyTabella = ClsCampiTabella.GetCampoKeyTabella(idTabBase);
            if (campoKeyTabella == null)
            {
                return;
            }
            if (string.IsNullOrEmpty(campoKeyTabella.CampoOggettoBus))
            {
                return;
            }
            Boolean dropsuRisultatoIniziale = false;
            foreach (ClsInfoSalvataggio info in docCorrente.BusSalvataggio.ListaInfoSalvataggio)
            {
                foreach (KeyValuePair<string, string> param in info.ListCampiValore)
                {
                    if (param.Key.Trim().ToLower() == campoKeyTabella.CampoOggettoBus.Trim().ToLower())
                    {
                        dropsuRisultatoIniziale = true;
                        //creo la tupla di struttura
                        ClsMultiFile_Associazione tmp = new ClsMultiFile_Associazione();
                        // Every proposed row is tied to the current category, company and
                        // document, like the rows built in SelezionaDeselezioneAssociazione.
                        tmp.CodiceCategoria = docCorrente.IdCategoria.Value;
                        tmp.CodiceDittaCategoria = ClsFramework.CodiceDitta;
                        tmp.CodCampoCategoria = docCorrente.IdDocumento.Value;
                        // When the table's Generale flag is "S" the table-side company code is
                        // left empty; otherwise the current company code is stored.
                        if (tabBaseCorrente.TestataTB.Generale == "S")
                            tmp.CodiceDittaTabBase = "";
                        else
                            tmp.CodiceDittaTabBase = ClsFramework.CodiceDitta;
                        tmp.CodiceTabBase = tabBaseCorrente.TestataTB.Codice.Value;
                        // The key value is stored only when the table has a main key name;
                        // otherwise ValoreKeyTabBase stays unset.
                        if (tabBaseCorrente.GetNomeCampKeyPrincipale() != string.Empty)
                            tmp.ValoreKeyTabBase = param.Value.ToString();

                        // Id -1 marks an association not yet saved, the same value
                        // SelezionaDeselezioneAssociazione uses for new rows.
                        tmp.IdAssociazione = -1;
                        // The temporary table is rewritten right after each addition, so it holds
                        // every association proposed so far.
                        docCorrente.AssociazioneMultifile.Add(tmp);
                        //aggiorno tabella tmp
                        ClsT_Tmp_Multifile.AggiornaTabTemporanea(AssociazioneMultifileTemporanea, keyTabTmp);
                        //creo elenco predefiniti
                        Predefiniti preTmp = new Predefiniti();
                        // Each proposal is also recorded with the id of the bus entry that
                        // supplied the value.
                        preTmp.Valore = param.Value.ToString();
                        preTmp.idBus = info.ID;
                        ElencoPredefiniti.Add(preTmp);
                    }
                }
            }
            // After at least one match the state filter switches to the "TUTTI" item (value "") so
            // the refreshed grid shows associated and unassociated rows together.
            if (dropsuRisultatoIniziale)
            {


                cmbStatoDocumento.SelectedValue = "";
                AggiornaRicerca();
            }
        }

        #endregion

        #region "Metodi Public"



        /// <summary>
        /// Order matters here: search stays off until the filter combo, the dynamic filter
        /// controls, the top value and testaTB are ready, then one AggiornaRicerca runs. Any
        /// exception ends setup early and is reported as a warning.
        /// </summary>
        public ucVisualizzatoreMultifile(ClsDocumento docCorrente, Form form, bool SDK, int codTabella, bool bVisualizza)
        {
            try
            {
                bAttivaRicerca = false;
                InitializeComponent();
                grdCtlFiltro.AutoSize = false;

                // A new key per instance keeps this control's temporary rows apart from those of
                // other instances.
                keyTabTmp = Guid.NewGuid();

                this.docCorrente = docCorrente;
                this.form = form;
                this.SDK = SDK;
                Visualizzazione = bVisualizza;
                idCodTabellaBase = codTabella;
                btnFiltroVisibile.ButtonElement.ToolTipText = "Apri pannello filtro";
                this.btnFiltra.ButtonElement.ToolTipText = "Applica filtri";
                this.btnRimuoviFiltro.ButtonElement.ToolTipText = "Rimuovi filtri";
                this.btnSelezionaTutti.ButtonElement.ToolTipText = "Seleziona tutti";
                this.btnDeselezionaTutti.ButtonElement.ToolTipText = "Deseleziona tutti";
                // In view mode select/deselect all are disabled; grd_CellBeginEdit also cancels
                // every edit on data rows.
                if(Visualizzazione)
                {
                    btnSelezionaTutti.Enabled = false;
                    btnDeselezionaTutti.Enabled = false;
                }
                // When the table is missing a warning is shown, idCodTabellaBase becomes -1 and
                // the control is disabled below.
                clsTabelle tabellaBase = clsTabelle.GetByPKStatic((int)codTabella);
                this.txtNomeTabella.Text = tabellaBase != null ? tabellaBase.Descrizione : "";
                if (tabellaBase == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.tipoTabellaNonTrovata, ClsStrutture.enumTipoErrore.Warning);
                    idCodTabellaBase = -1;
                }
                else
                {
                    idCodTabellaBase = codTabella;
                }

                // Filled before any search because AggiornaRicerca and btn_Click read
                // cmbStatoDocumento.SelectedValue.
                CaricaFiltrodocumento(cmbStatoDocumento);

                if (idCodTabellaBase > -1)
                {

                    tabBaseCorrente = new ClsTabellaBase(this);
                    tabBaseCorrente.ValorizzaClasseTabellaByCodice(idCodTabellaBase);

                    // Must run before AggiornaRicerca: it sets listaCampiTabellaBase and
                    // elencoCampi, which the filter read and the column visibility step walk.
                    VisualizzaFiltriTabellaBase(tabBaseCorrente.CorpoTB);

                    // The row limit defaults to "0" and takes the TopGriglia parameter only when
                    // that is present and positive; e.g. 500 gives "500", null or 0 keeps "0".
                    txtTop.Text = "0";
                    ClsParametri paramet = ClsParametri.GetRecordParametri();
                    if (paramet != null)
                        if (paramet.TopGriglia.HasValue)
                            if (paramet.TopGriglia.Value > 0)
                                txtTop.Text = paramet.TopGriglia.Value.ToString();

                    // AggiornaRicerca queries only when testaTB is not null.
                    testaTB = TestaTabellaBase.GetByPk(idCodTabellaBase);
                    bAttivaRicerca = true;
                    AggiornaRicerca();

                    //abbinamento automatico in caso di associazione da bus_libero o da nuovo BF
                    if (docCorrente.IdDocumento.HasValue)
                        if (docCorrente.IdDocumento.Value > 0)
                            ProponiAssociazioniIniziali(idCodTabellaBase);
                }
                else
                {
                    this.Enabled = false;
                }
                // The key combines category and table; the Load handler later loads the layout
                // with it and SaveLayoutPersonalizzatoGriglia uses it on refresh and handle
                // destruction.
                ID_Key_Griglia_Layout_IN = "C_" + docCorrente.IdCategoria.Value + "_T_" + idCodTabellaBase;
                if(Visualizzazione)
                    ID_Key_Griglia_Layout_IN = "VIS" + ID_Key_Griglia_Layout_IN;
                else
                    ID_Key_Griglia_Layout_IN = "MOD" + ID_Key_Griglia_Layout_IN;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        /// <summary>
        /// On data rows only the Associato checkbox column stays editable, and nothing at all in
        /// view mode; the filtering row is left alone so the grid's own column filters keep
        /// working. The row type is recognised by its class name compared case-insensitively.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            try
            {
                if (e.Row.GetType().Name.ToLower() != "GridViewFilteringRowInfo".ToLower())
                {
                    if(e.Column.Name != "AssociatoMFBF_chk")
                        e.Cancel = true;
                    if (Visualizzazione)
                    {
                        e.Cancel = true;
                    }
                }
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Checkbox editor values "On" and "Off" are stored back as "true" and "false", the strings
        /// AggiornaRicerca writes into the AssociatoMFBF column.
        /// </summary>
        private void grd_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            try
            {
                if (e.Column.Name == "AssociatoMFBF_chk")
                {
                    if (e.Value.ToString() == "On")
                    {
                        e.Row.Cells["AssociatoMFBF_chk"].Value = "true";
                    }
                    else if (e.Value.ToString() == "Off")
                    {
                        e.Row.Cells["AssociatoMFBF_chk"].Value = "false";
                    }
                }
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Only flags that something changed; the association list itself is updated by
        /// grd_ValueChanged.
        /// </summary>
        private void grd_CellValidating(object sender, CellValidatingEventArgs e)
        {
            if (e.OldValue != e.Value)
                bModificheEffettuate = true;
        }

     
        /// <summary>
        /// Hides the filter panel and restores the designer's open icon and tooltip; search is off
        /// during the change so layout events cannot start a refresh.
        /// </summary>
        public void ChiudiFiltro()
        {
            try
            {
                this.bAttivaRicerca = false;
                this.panel2.Visible = false;
                ComponentResourceManager resources = new ComponentResourceManager(typeof(ucVisualizzatoreMultifile));
                this.btnFiltroVisibile.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltroVisibile.Image")));
                this.btnFiltroVisibile.ButtonElement.ToolTipText = "Apri pannello filtro";
                this.bAttivaRicerca = true;
            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Toggles the filter panel; opening sets the up-arrow image and raises OpenFilter, closing
        /// reloads the designer image from resources. Search is off during the toggle so the layout
        /// change triggers no query.
        /// </summary>
        private void btnElabora_Click(object sender, EventArgs e)
        {
            try
            {
                this.bAttivaRicerca = false;
                this.panel2.Visible = !this.panel2.Visible;

                if (this.panel2.Visible)
                {
                    this.btnFiltroVisibile.Image = Resources.suSu;
                    this.btnFiltroVisibile.ButtonElement.ToolTipText = "Apri pannello filtro";
                    this.btnFiltroVisibile.ButtonElement.ToolTipText = "Chiudi pannello filtro";
                    if (OpenFilter != null)
                    {
                        OpenFilter(this, new EventArgs());
                    }
                }
                else
                {
                    ComponentResourceManager resources = new ComponentResourceManager(typeof(ucVisualizzatoreMultifile));
                    this.btnFiltroVisibile.Image = ((System.Drawing.Image)(resources.GetObject("btnFiltroVisibile.Image")));
                    this.btnFiltroVisibile.ButtonElement.ToolTipText = "Apri pannello filtro";
                }
                this.bAttivaRicerca = true;
            }
            catch (Exception)
            {
            }
        }
        /// <summary>
        /// Resets only the dynamic filter controls: the name test skips the designer's template
        /// controls. Text boxes are emptied, date pickers take dtMaster's value and operator combos
        /// are reloaded with their default operator; labels and buttons are left as they are.
        /// </summary>
        private void ResetControlli()
        {
            try
            {
                this.bAttivaRicerca = false;
                foreach (System.Windows.Forms.Control ctrl in panel2.Controls)
                {
                    if (ctrl.Name != panelStatoDocumento.Name && ctrl.Name != btnMaster2.Name && ctrl.Name != btnMaster.Name && ctrl.Name != dtMaster2.Name && ctrl.Name != dtMaster.Name && ctrl.Name != txtMaster2.Name && ctrl.Name != cmbMaster2.Name && ctrl.Name != txtMaster.Name && ctrl.Name != lblMaster.Name && ctrl.Name != cmbStatoDocumento.Name && ctrl.Name != lblStatoDocumento.Name)
                    {
                        // Control types are matched by exact class name, so only RadTextBox,
                        // RadDateTimePicker and RadDropDownList instances are reset.
                        if (ctrl.GetType().Name.Trim().ToLower() == "RadTextBox".Trim().ToLower())
                        {
                            ((RadTextBox)ctrl).Text = "";
                        }
                        if (ctrl.GetType().Name.Trim().ToLower() == "RadDateTimePicker".Trim().ToLower())
                        {
                            ((RadDateTimePicker)ctrl).Value = dtMaster.Value;
                        }
                        if (ctrl.GetType().Name.Trim().ToLower() == "RadDropDownList".Trim().ToLower())
                        {
                            RadDropDownList cmb = (RadDropDownList)ctrl;
                            CaricaCombo(cmb);
                        }
                    }
                }
                this.bAttivaRicerca = true;

            }
            catch (Exception)
            {
            }
        }

        /// <summary>
        /// Fills the state filter with three items whose values drive the query: "TUTTI" → "",
        /// "Associati al documento" → "true", "Non associati al documento" → "false".
        /// </summary>
        private void CaricaFiltrodocumento(RadDropDownList cmb)
        {
            cmb.Items.Clear();
            RadListDataItem ele = new RadListDataItem("TUTTI", "");
            if (this.docCorrente != null)
            {
                // A new document (id 0) has nothing associated yet, so "TUTTI" is selected and the
                // combo locked; a null id fails both comparisons and leaves no explicit choice.
                if (this.docCorrente.IdDocumento == 0)
                {
                    ele.Selected = true;
                    cmb.Enabled = false;
                }
            }
            cmb.Items.Add(ele);
            RadListDataItem eleAss = new RadListDataItem("Associati al documento", "true");
            if (this.docCorrente != null)
            {
                // An existing document in view mode is locked to its associated rows.
                if (this.docCorrente.IdDocumento > 0)
                {
                    if (Visualizzazione)
                    {
                        eleAss.Selected = true;
                        cmb.Enabled = false;
                    }
                }
            }
            cmb.Items.Add(eleAss);
            cmb.Items.Add(new RadListDataItem("Non associati al documento", "false"));
            //setto il valore preimpostato solo se il docID è valorizzato in quanto in fase di creazione è inutile caricare gli asociati
            if (this.docCorrente != null)
            {
                // For an existing document in edit mode the user parameter picks the default: "N"
                // → not associated, "T" → all, any other value or a missing parameter →
                // associated.
                if (this.docCorrente.IdDocumento > 0)
                {
                    if (!Visualizzazione)
                    {
                        //preimposto il filtro in base alle preferenze utente
                        string valore = "";
                        if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.FILTROTABELLEBASEDASSOCIARE, ClsFramework.CodiceDitta, ClsFramework.Login, out valore))
                            if (valore.ToUpper().Trim() == "N")
                                cmb.SelectedValue = "false";
                            else if (valore.ToUpper().Trim() == "T")
                                cmb.SelectedValue = "";
                            else
                                cmb.SelectedValue = "true";
                        else
                            cmb.SelectedValue = "true";
                    }
                }
            }
        }

        /// <summary>
        /// Builds one row of filter controls per field whose Visibile is not "N", copying X
        /// position and size from the hidden template controls. Rows start just below the state
        /// group box and are 23 px apart; e.g. group box at Y 1 with height 35 gives a first row at
        /// y = 1 + 35 + 1 + 9 = 46. Controls already present under the same name are not added
        /// again.
        /// </summary>
        public void VisualizzaFiltriTabellaBase(List<CorpoTabellaBase> _listaCampi)
        {
            ResetControlli();
            listaCampiTabellaBase = _listaCampi;
            battivaTextChange = false;
            int y = this.panelStatoDocumento.Location.Y + this.panelStatoDocumento.Height + 1 + 9;

            //salvo posizione scroll
            Point scrollpos = panel2.AutoScrollPosition;
            try
            {
                this.SuspendLayout();
                int rowvisibili = 0;
                elencoCampi = new List<string>();
                foreach(CorpoTabellaBase cTmp in listaCampiTabellaBase)
                {
                    if (cTmp.Visibile.ToUpper().Trim() != "N")
                    {
                        rowvisibili = rowvisibili + 1;
                    }
                }
                rowvisibili = rowvisibili + 1; //aggiunto il checkbox per le associazioni

                // Panel height grows 25 px per visible field plus the checkbox row plus 50; e.g. 4
                // visible fields give 5 × 25 + 50 = 175, while 6 give 225, which the designer's
                // maximum height of 180 caps and AutoScroll then scrolls.
                int height2 = rowvisibili * 25 + 50;
                panel2.Height = height2;
                foreach (CorpoTabellaBase c in listaCampiTabellaBase)
                {
                    if (c.Visibile.ToUpper().Trim() != "N")
                    {
                        //gestisco elenco campi per caricamento colonne griglia
                        elencoCampi.Add("[" + c.Nome.Trim() + "] ");
                        
                        RadLabel lbl = new RadLabel();
                        lbl.AutoSize = false;
                        lbl.Text = c.Nome.Trim();
                        // GetNome ties every control of the row to its field; the same prefixed
                        // names are rebuilt in btn_Click, cmb_SelectedIndexChanged and
                        // GetFiltriImpostatiTabellaBase to find these controls again.
                        lbl.Name = GetNome("lbl", c);
                        lbl.Location = new Point(this.lblMaster.Location.X, y);
                        lbl.Size = new Size(this.lblMaster.Size.Width, this.lblMaster.Size.Height);
                        if (panel2.Controls[lbl.Name] == null)
                            panel2.Controls.Add(lbl);

                        RadDropDownList cmb = new RadDropDownList();
                        cmb.AutoSize = false;
                        // The operator combo name carries the field type after "cmb_", which
                        // CaricaCombo(RadDropDownList) later splits out to reload the right
                        // operator list.
                        cmb.Name = GetNome("cmb_" + c.Tipo, c);
                        cmb = CaricaCombo(cmb, c.Tipo);
                        cmb.Location = new Point(this.cmbMaster.Location.X, y);
                        cmb.Size = new Size(this.cmbMaster.Size.Width, this.cmbMaster.Size.Height);
                        // The handler is attached after CaricaCombo has selected the default
                        // operator, so that first selection does not fire it.
                        cmb.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmb_SelectedIndexChanged);
                        if (panel2.Controls[cmb.Name] == null)
                            panel2.Controls.Add(cmb);

                        RadDropDownList cmb2 = new RadDropDownList();
                        cmb2.AutoSize = false;
                        cmb2.Name = GetNome("cmbA_" + c.Tipo, c);
                        // The second combo holds the single item from GetListComboA and starts
                        // hidden.
                        cmb2.DataSource = GetListComboA();
                        cmb2.Location = new Point(this.cmbMaster2.Location.X, y);
                        cmb2.Size = new Size(this.cmbMaster2.Size.Width, this.cmbMaster2.Size.Height);
                        cmb2.Visible = false;
                        if (panel2.Controls[cmb2.Name] == null)
                            panel2.Controls.Add(cmb2);

                        RadButton btn = new RadButton();
                        btn.Name = GetNome("btn", c);
                        btn.Location = new Point(this.btnMaster.Location.X, y);
                        btn.Size = new Size(this.btnMaster.Size.Width, this.btnMaster.Size.Height);
                        btn.Text = "...";
                        btn.Tag = c;
                        // Both buttons share btn_Click, which tells them apart by name and reads
                        // the field from Tag.
                        btn.Click += new System.EventHandler(this.btn_Click);
                        if (panel2.Controls[btn.Name] == null)
                            panel2.Controls.Add(btn);

                        RadButton btn2 = new RadButton();
                        btn2.Name = GetNome("btn2", c);
                        btn2.Location = new Point(this.btnMaster2.Location.X, y);
                        btn2.Size = new Size(this.btnMaster2.Size.Width, this.btnMaster2.Size.Height);
                        btn2.Text = "...";
                        btn2.Tag = c;
                        btn2.Click += new System.EventHandler(this.btn_Click);
                        btn2.Visible = false;
                        if (panel2.Controls[btn2.Name] == null)
                            panel2.Controls.Add(btn2);

                        RadTextBox txt = new RadTextBox();
                        txt.Name = GetNome("txt", c);
                        txt.AutoSize = false;
                        txt.Location = new Point(this.txtMaster.Location.X, y);
                        txt.Size = new Size(this.txtMaster.Size.Width, this.txtMaster.Size.Height);
                        // Fields of any type other than "A" or "D" get a text box marked numeric,
                        // which txt_TextChanging enforces.
                        AddradTxt_TextChanging(txt, c.Tipo);
                        if (panel2.Controls[txt.Name] == null)
                            panel2.Controls.Add(txt);

                        // Second value box for range filters; it starts hidden and is shown by
                        // cmb_SelectedIndexChanged when the operator is "da".
                        RadTextBox txt2 = new RadTextBox();
                        txt2.Name = GetNome("txtA", c);
                        txt2.Visible = false;
                        txt2.AutoSize = false;
                        txt2.Location = new Point(this.txtMaster2.Location.X, y);
                        txt2.Size = new Size(this.txtMaster2.Size.Width, this.txtMaster2.Size.Height);
                        AddradTxt_TextChanging(txt2, c.Tipo);
                        if (panel2.Controls[txt2.Name] == null)
                            panel2.Controls.Add(txt2);

                        // Only date fields get date pickers; both start hidden until an operator
                        // is chosen.
                        if (c.Tipo.Equals("D"))
                        {
                            RadDateTimePicker dt = new RadDateTimePicker();
                            dt.AutoSize = false;
                            dt.Name = GetNome("dt", c);
                            dt.Visible = false;
                            dt.Location = new Point(this.dtMaster.Location.X, y);
                            dt.Size = new Size(this.dtMaster.Size.Width, this.dtMaster.Size.Height);
                            dt.ValueChanged += new EventHandler(dtMaster_ValueChanged);
                            dt.Format = System.Windows.Forms.DateTimePickerFormat.Short;
                            if (panel2.Controls[dt.Name] == null)
                                panel2.Controls.Add(dt);

                            RadDateTimePicker dt2 = new RadDateTimePicker();
                            dt2.AutoSize = false;
                            dt2.Name = GetNome("dtA", c);
                            dt2.Visible = false;
                            dt2.Location = new Point(this.dtMaster2.Location.X, y);
                            dt2.Size = new Size(this.dtMaster2.Size.Width, this.dtMaster2.Size.Height);
                            dt2.ValueChanged += new EventHandler(dtMaster_ValueChanged);
                            if (panel2.Controls[dt2.Name] == null) panel2.Controls.Add(dt2);
                        }
                        y = y + 23;
                    }
                }
                this.ResumeLayout(false);
                // AutoScrollPosition reads back as negative offsets but must be set with positive
                // ones, hence Math.Abs on the saved position.
                panel2.AutoScrollPosition = new Point(Math.Abs(panel2.AutoScrollPosition.X), Math.Abs(scrollpos.Y));
                battivaTextChange = false;
            }
            catch
            {
            }
        }

        /// <summary>
        /// Opens a value picker for the field stored in the button's Tag. The main button targets
        /// the txt/dt/cmb controls, the second button the txtA/dtA/cmbA ones. The chosen value goes
        /// into the date picker for type "D" or the text box otherwise, and the search reruns when
        /// automatic filtering is on.
        /// </summary>
        private void btn_Click(object sender, EventArgs e)
        {
            try
            {
                RadButton bt = (RadButton)sender;
                CorpoTabellaBase c = (CorpoTabellaBase)((RadButton)sender).Tag;

                string nomeCombo = GetNome("cmb" + c.Tipo, c);
                string nomeTxt = GetNome("txt", c);
                string nomeDt = GetNome("dt", c);
                string nomeBtn = GetNome("btn", c);
                if (((RadButton)sender).Name != nomeBtn)
                {
                    nomeTxt = GetNome("txtA", c);
                    nomeDt = GetNome("dtA", c);
                    nomeCombo = GetNome("cmbA" + c.Tipo, c);
                }

                // When the operator combo is found but has no operator chosen, an error is shown
                // and no dialog opens.
                if (panel2.Controls[nomeCombo] != null)
                {
                    RadDropDownList cmbSearch = (RadDropDownList)panel2.Controls[nomeCombo];
                    if (cmbSearch.SelectedValue == null)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ERROREMULTIFILE, ClsStrutture.enumTipoErrore.Error);
                        return;
                    }
                    if (string.IsNullOrEmpty(cmbSearch.SelectedValue.ToString()))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ERROREMULTIFILE, ClsStrutture.enumTipoErrore.Error);
                        return;
                    }
                }
                // The current filters and the state filter value go to the dialog, and it is
                // placed at this control's position plus the button's.
                List<ClsFiltroGenerico> filtro = GetFiltriImpostatiTabellaBase();

                frm_SelezionaValoreCampo frmSelezionaValoreCampo = new frm_SelezionaValoreCampo(c, this.Location.X + bt.Location.X, this.Location.Y + bt.Location.Y, filtro, docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value, keyTabTmp,cmbStatoDocumento.SelectedValue.ToString().Trim());
                frmSelezionaValoreCampo.ShowDialog(this.ParentForm);
                if (!string.IsNullOrEmpty(frmSelezionaValoreCampo.ValoreSelezionato))
                {
                    if (c.Tipo.Equals("D"))
                    {
                        //inserisco data
                        if (panel2.Controls[nomeDt] != null)
                            ((RadDateTimePicker)panel2.Controls[nomeDt]).Text = frmSelezionaValoreCampo.ValoreSelezionato;
                    }
                    else
                    {
                        //inserisco stringa o numero
                        if (panel2.Controls[nomeTxt] != null)
                            ((RadTextBox)panel2.Controls[nomeTxt]).Text = frmSelezionaValoreCampo.ValoreSelezionato;
                    }
                  
                    if (ClsParametri.GetRecordParametri().FiltroAutomaticoInRicercaInCategoria)
                    {
                        AggiornaRicerca();
                    }
                }
                // Reached only on the normal path; an exception goes to the empty catch below.
                frmSelezionaValoreCampo.Dispose();
            }
            catch (Exception )
            {}
        }

        /// <summary>
        /// Date changes refresh only once auto refresh is armed and the parameter enables automatic
        /// filtering.
        /// </summary>
        private void dtMaster_ValueChanged(object sender, EventArgs e)
        {
            if (!battivaTextChange)
                return;
            if (ClsParametri.GetRecordParametri().FiltroAutomaticoInRicercaInCategoria)
            {
                AggiornaRicerca();
            }
        }

     /// <summary>
     /// The temporary table is rewritten first so the query sees the current ticks before it
     /// filters by associated state.
     /// </summary>
     private void cmbAssociato_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            ClsT_Tmp_Multifile.AggiornaTabTemporanea(AssociazioneMultifileTemporanea,this.keyTabTmp);
            this.AggiornaRicerca();
        }

        /// <summary>
        /// Tag "N" marks the box numeric for txt_TextChanging; every box gets the same handler.
        /// </summary>
        private void AddradTxt_TextChanging(RadTextBox txt, string Tipo)
        {
            if (!Tipo.Equals("A") && !Tipo.Equals("D"))
            {
                ((System.Windows.Forms.Control)txt).Tag = "N";
            }
            ((RadTextBoxBase)txt).TextChanging += new TextChangingEventHandler(this.txt_TextChanging);
        }

        /// <summary>
        /// Builds the shared control name; e.g. prefix "txt", table 5, field "Importo", category
        /// "Fatture", field code 3 give "txt_5_Importo_Fatture_3".
        /// </summary>
        private string GetNome(string p, CorpoTabellaBase corpoTabella)
        {
            return p + "_" + corpoTabella.CodTabella + "_" + corpoTabella.Nome + "_" + corpoTabella.DescrizioneCategoria + "_" + corpoTabella.CodCampo;
        }

        /// <summary>
        /// The one-item list bound to each hidden "cmbA_" combo.
        /// </summary>
        private List<string> GetListComboA()
        {
            List<string> ele = new List<string>();
            ele.Add("a");
            return ele;
        }

        /// <summary>
        /// Reloads a combo from its own name: "cmb_A_5_..." splits to type "A". Names starting
        /// "cmba" (case-insensitive) are only hidden, so range combos keep their content.
        /// </summary>
        private RadDropDownList CaricaCombo(RadDropDownList cmb)
        {
            string[] splittedComboName = cmb.Name.Split('_');
            if (splittedComboName[0].ToLower() == "cmba")
            {
                cmb.Visible = false;
                return cmb;
            }
            CaricaCombo(cmb, splittedComboName[1]);
            return cmb;

        }
        /// <summary>
        /// Clears the combo and fills the operators for the type. Text ("A") defaults to
        /// "contiene"; dates ("D") default to the blank operator; any other type is numeric and
        /// defaults to "=". The blank item means no filter, because GetFiltriImpostatiTabellaBase
        /// skips fields whose operator text is empty.
        /// </summary>
        private RadDropDownList CaricaCombo(RadDropDownList cmb, string Tipo)
        {
            cmb.Items.Clear();
            if (Tipo.Equals("A"))
            {
                cmb.Items.Add(new RadListDataItem("=", "="));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                RadListDataItem contiene = new RadListDataItem("contiene", "contiene");
                contiene.Selected = true;
                cmb.Items.Add(contiene);
                cmb.Items.Add(new RadListDataItem("non contiene", "non contiene"));
                cmb.Items.Add(new RadListDataItem("inizia per", "inizia per"));
                cmb.Items.Add(new RadListDataItem("", ""));
            }
            else if (Tipo.Equals("D"))
            {
                RadListDataItem predefinito = new RadListDataItem("", "");
                predefinito.Selected = true;
                cmb.Items.Add(predefinito);
                cmb.Items.Add(new RadListDataItem("=", "="));
                cmb.Items.Add(new RadListDataItem("<", "<"));
                cmb.Items.Add(new RadListDataItem("<=", "<="));
                cmb.Items.Add(new RadListDataItem(">=", ">="));
                cmb.Items.Add(new RadListDataItem(">", ">"));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                cmb.Items.Add(new RadListDataItem("da", "da"));
            }
            else
            {
                cmb.Items.Add(new RadListDataItem("", ""));
                RadListDataItem predefinito = new RadListDataItem("=", "=");
                predefinito.Selected = true;
                cmb.Items.Add(predefinito);
                cmb.Items.Add(new RadListDataItem("<", "<"));
                cmb.Items.Add(new RadListDataItem("<=", "<="));
                cmb.Items.Add(new RadListDataItem(">=", ">="));
                cmb.Items.Add(new RadListDataItem(">", ">"));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                cmb.Items.Add(new RadListDataItem("da", "da"));
            }
            return cmb;
        }

        /// <summary>
        /// Reacts to an operator change by showing or hiding the row's value controls, then reruns
        /// the search when auto refresh is armed. Names are derived from the combo name by
        /// position; e.g. "cmb_N_5_Importo_Fatture_3".Substring(5) is "_5_Importo_Fatture_3",
        /// giving "txtA_5_Importo_Fatture_3", which works because the type is one letter.
        /// </summary>
        private void cmb_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            this.SuspendLayout();
            RadDropDownList cmb = (RadDropDownList)sender;
            string nomeCmb = cmb.Name;
            string nomeCmbA = "cmbA" + nomeCmb.Substring(3);
            string nomeTxtA = "txtA" + nomeCmb.Substring(5);
            string nomeDtA = "dtA" + nomeCmb.Substring(5);
            string nomeBtn2 = "btn2" + nomeCmb.Substring(5);
            // "da" is the range operator: the second value control (date picker for dates, else
            // text box) and the second picker button are shown on the combo's row.
            if (cmb.SelectedValue != null && ((RadDropDownList)sender).Text.Equals("da"))
            {
                if (panel2.Controls[nomeCmbA] != null)
                {
                    panel2.Controls[nomeCmbA].Visible = true;
                    panel2.Controls[nomeCmbA].Location = new Point(this.cmbMaster2.Location.X, panel2.Controls[nomeCmb].Location.Y);
                }
                if (panel2.Controls[nomeDtA] != null)
                {
                    panel2.Controls[nomeDtA].Visible = true;
                    panel2.Controls[nomeDtA].Location = new Point(this.dtMaster2.Location.X, panel2.Controls[nomeCmb].Location.Y);
                }
                else if (panel2.Controls[nomeTxtA] != null)
                {
                    panel2.Controls[nomeTxtA].Visible = true;
                    panel2.Controls[nomeTxtA].Location = new Point(this.txtMaster2.Location.X, panel2.Controls[nomeCmb].Location.Y);
                }
                if (panel2.Controls[nomeBtn2] != null)
                {
                    panel2.Controls[nomeBtn2].Visible = true;
                    panel2.Controls[nomeBtn2].Location = new Point(this.btnMaster2.Location.X, panel2.Controls[nomeBtn2].Location.Y);
                }
            }
            // Any other operator hides all second value controls.
            if (cmb.SelectedValue != null && !((RadDropDownList)sender).Text.Equals("da"))
            {
                if (panel2.Controls[nomeCmbA] != null)
                    panel2.Controls[nomeCmbA].Visible = false;
                if (panel2.Controls[nomeTxtA] != null)
                    panel2.Controls[nomeTxtA].Visible = false;
                if (panel2.Controls[nomeDtA] != null)
                    panel2.Controls[nomeDtA].Visible = false;
                if (panel2.Controls[nomeBtn2] != null)
                    panel2.Controls[nomeBtn2].Visible = false;
            }

            // A non-empty operator on a date field shows the date picker in place of the text box;
            // on other fields nothing here changes.
            if (cmb.SelectedValue != null && !((RadDropDownList)sender).Text.Equals(""))
            {
                string nomeDt = "dt" + nomeCmb.Substring(5);
                if (panel2.Controls[nomeDt] != null)
                {
                    panel2.Controls[nomeDt].Visible = true;
                    panel2.Controls[nomeDt].Location = new Point(this.dtMaster.Location.X, panel2.Controls[nomeCmb].Location.Y);
                    string nomeTxt = "txt" + nomeCmb.Substring(5);
                    if (panel2.Controls[nomeTxt] != null)
                    {
                        panel2.Controls[nomeTxt].Visible = false;
                    }
                }
            }
            else if (cmb.SelectedValue != null && ((RadDropDownList)sender).Text.Equals(""))
            {
                //mostro txt
                string nomeTxt = "txt" + nomeCmb.Substring(5);
                if (panel2.Controls[nomeTxt] != null)
                {
                    panel2.Controls[nomeTxt].Text = "";
                    panel2.Controls[nomeTxt].Visible = true;
                }
                //nascondo txt2
                if (panel2.Controls[nomeTxtA] != null)
                {
                    panel2.Controls[nomeTxtA].Visible = false;
                    panel2.Controls[nomeTxtA].Text = "";
                }
                //nascodno dt
                string nomeDt = "dt" + nomeCmb.Substring(5);
                if (panel2.Controls[nomeDt] != null)
                {
                    panel2.Controls[nomeDt].Visible = false;
                }
                //nasco dt2
                if (panel2.Controls[nomeDtA] != null)
                {
                    panel2.Controls[nomeDtA].Visible = false;
                }
            }
            

            this.ResumeLayout(false);
            if (!battivaTextChange)
                return;
            if (ClsParametri.GetRecordParametri().FiltroAutomaticoInRicercaInCategoria)
            {
                AggiornaRicerca();
            }
        }

        /// <summary>
        /// Ignores changes where old and new text are equal or both empty. Numeric boxes reject
        /// non-numeric text by cancelling the change. The refresh is posted with BeginInvoke so it
        /// runs after the new text is committed, because the filter read takes each box's Text.
        /// </summary>
        void txt_TextChanging(object sender, TextChangingEventArgs e)
        {
            if (!battivaTextChange)
                return;
            if (!string.IsNullOrEmpty(e.NewValue) && !string.IsNullOrEmpty(e.OldValue))//nuovo valore e vecchio
            {
                if (e.NewValue == e.OldValue)
                    return;
            }
            else if (string.IsNullOrEmpty(e.NewValue) && string.IsNullOrEmpty(e.OldValue))//no nuovo no vecchio
            {
                return;
            }
            if (((System.Windows.Forms.Control)(RadTextBox)sender).Tag == "N" && !IsNumber(e.NewValue))
            {
                e.Cancel = true;
                return;
            }
            if (ClsParametri.GetRecordParametri().FiltroAutomaticoInRicercaInCategoria)
            {
                this.BeginInvoke(new MethodInvoker(AggiornaRicerca));
            }
        }

        /// <summary>
        /// Empty text and a lone "-" count as numbers so the user can clear the box or start a
        /// negative value; otherwise the text must parse as a decimal in the current culture, e.g.
        /// "12,5" passes under an Italian culture and "12a" fails.
        /// </summary>
        private bool IsNumber(string text)
        {
            bool bOk = true;
            try
            {
                if (!string.IsNullOrEmpty(text))
                    if (text.Length != 1 || text != "-")
                        decimal.Parse(text, System.Globalization.CultureInfo.CurrentCulture);
            }
            catch
            {
                bOk = false;
            }
            return bOk;
        }

        //(primavera) aggiunti 31/07/2008 --- inizio
      
        private List<ClsFiltroGenerico> GetFiltriImpostatiTabellaBase()
        {
            // Auto refresh is switched off while the controls are read and switched on at the end.
            battivaTextChange = false;
            List<ClsFiltroGenerico> filtri = new List<ClsFiltroGenerico>();
            // Each visible field with a non-empty operator becomes one filter. Non-date fields
            // count only when the first text box is filled; date fields always take the picker's
            // short date. The second value is read only while its control is visible; e.g. Importo
            // with "da", 10 and 20 gives Operatore "da", Valore "10", Valore2 "20".
            foreach (CorpoTabellaBase c in listaCampiTabellaBase)
            {
                if(c.Visibile.ToUpper().Trim() != "N")
                {
                    RadDropDownList cmbtemp = new RadDropDownList();
                    cmbtemp.Name = GetNome("cmb_" + c.Tipo, c);
                    if (panel2.Controls[cmbtemp.Name] != null)
                    {
                        cmbtemp = (RadDropDownList)panel2.Controls[cmbtemp.Name];
                        if (cmbtemp.Text.Trim() != string.Empty)
                        {
                            ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                            filtro.NomeFiltro = c.Nome;
                            filtro.Operatore = cmbtemp.Text.Trim();
                            filtro.Tipo = Tipo.GetTipoGenericByLettera(c.Tipo);
                            if (!c.Tipo.Equals("D"))
                            {
                                RadTextBox txtTmp = new RadTextBox();
                                txtTmp.Name = GetNome("txt", c);
                                if (panel2.Controls[txtTmp.Name] != null)
                                {
                                    txtTmp = (RadTextBox)panel2.Controls[txtTmp.Name];
                                    if (txtTmp.Text.Trim() != string.Empty)
                                    {
                                        filtro.Valore = txtTmp.Text;
                                        RadTextBox txtTmpA = new RadTextBox();
                                        txtTmpA.Name = GetNome("txtA", c);
                                        if (panel2.Controls[txtTmpA.Name] != null)
                                        {
                                            txtTmpA = (RadTextBox)panel2.Controls[txtTmpA.Name];
                                            if (txtTmpA.Visible)
                                                filtro.Valore2 = txtTmpA.Text;
                                        }
                                        filtri.Add(filtro);
                                    }
                                }
                            }
                            else
                            {
                                RadDateTimePicker dttmp = new RadDateTimePicker();
                                dttmp.Name = GetNome("dt", c);
                                if (panel2.Controls[dttmp.Name] != null)
                                {
                                    dttmp = (RadDateTimePicker)panel2.Controls[dttmp.Name];
                                    filtro.Valore = dttmp.Value.ToShortDateString(); 
                                    RadDateTimePicker dtAtmp = new RadDateTimePicker();
                                    dtAtmp.Name = GetNome("dtA", c);
                                    if (panel2.Controls[dtAtmp.Name] != null)
                                    {
                                        dtAtmp = (RadDateTimePicker)panel2.Controls[dtAtmp.Name];
                                        if (dtAtmp.Visible)
                                            filtro.Valore2 = dtAtmp.Value.ToShortDateString();
                                    }
                                    filtri.Add(filtro);
                                }
                            }
                        }
                    }
                }
              
            }
            battivaTextChange = true;

            return filtri;
        }

        /// <summary>
        /// Does nothing while bAttivaRicerca is off. Otherwise it saves the current layout, reads
        /// the filters, runs a count query and a row query, marks the associated rows, binds the
        /// grid, hides unwanted columns, inserts the Associato checkbox column and reloads the
        /// layout. Any exception becomes a warning message.
        /// </summary>
        private void AggiornaRicerca()
        {
            if (!this.bAttivaRicerca)
                return;
            try
            {
                if (this.testaTB != null)
                {
                    //se il layout esiste lo salvo
                    if (ID_Key_Griglia_Layout != string.Empty)
                    {
                        try
                        {
                            TelerikBase TelerikBase = (TelerikBase)this.ParentForm;
                            if (TelerikBase != null)
                            {
                                TelerikBase.SaveLayoutPersonalizzatoGriglia(grdCtlFiltro, this.Name, ID_Key_Griglia_Layout_IN);
                            }
                        }
                        catch (Exception)
                        {
                            throw;
                        }
                    }
                    // fine 02/05/2011

                    List<ClsFiltroGenerico> filtri = GetFiltriImpostatiTabellaBase();

                    // Primary key fields, visible or not, are put at the front of the column list
                    // so the key column stays visible and is present for matching.
                    foreach (CorpoTabellaBase corpo in tabBaseCorrente.CorpoTB)
                    {
                        if (corpo.ChiavePrimaria.Trim().ToUpper() == "S")
                            if (!elencoCampi.Contains(corpo.Nome))
                                elencoCampi.Insert(0, corpo.Nome);
                    }
                    foreach (CorpoTabellaBase corpo in tabBaseCorrente.CorpoTBNonVisibili)
                    {
                        if (corpo.ChiavePrimaria.Trim().ToUpper() == "S")
                            if (!elencoCampi.Contains(corpo.Nome))
                                elencoCampi.Insert(0, corpo.Nome);
                    }
                    // elenco campi per fare il limit alla tabellabase
                    string elencocampilimit = string.Join(",", elencoCampi.ToArray());

                    int top = 0;
                    int.TryParse(txtTop.Text, out top);

                    grdCtlFiltro.DataSource = null;
                    // Non-numeric top text parses as 0.
                    int topdesidered = 0;
                    int.TryParse(txtTop.Text, out topdesidered);
                    // The last argument true asks for the count and false for the rows; the
                    // trimmed state value ("", "true" or "false") is passed in both cases, and the
                    // first cell of the count table goes to txtNumeroFiltrati.
                    if (cmbStatoDocumento.SelectedValue.ToString().Trim() == string.Empty)
                    {
                        DataTable dtConteggio = tabBaseCorrente.GetTabellaBaseAssociazione(topdesidered, filtri, " AND ", (int)docCorrente.IdCategoria, (int)docCorrente.IdDocumento, "", keyTabTmp, "", true);
                        //idcategoria , generale
                        dtCorrente = tabBaseCorrente.GetTabellaBaseAssociazione(topdesidered, filtri, " AND ", (int)docCorrente.IdCategoria, (int)docCorrente.IdDocumento, "", keyTabTmp, "", false);
                        if (dtConteggio != null)
                            if (dtConteggio.Rows.Count > 0)
                                txtNumeroFiltrati.Text = dtConteggio.Rows[0][0].ToString();
                    }
                    else
                    {
                        DataTable dtConteggio = tabBaseCorrente.GetTabellaBaseAssociazione(topdesidered, filtri, " AND ", (int)docCorrente.IdCategoria, (int)docCorrente.IdDocumento, "", keyTabTmp, cmbStatoDocumento.SelectedValue.ToString().Trim(), true);
                        //idcategoria , generale

                        if (dtConteggio != null)
                            if (dtConteggio.Rows.Count > 0)
                                txtNumeroFiltrati.Text = dtConteggio.Rows[0][0].ToString();
                        dtCorrente = tabBaseCorrente.GetTabellaBaseAssociazione(topdesidered, filtri, " AND ", (int)docCorrente.IdCategoria, (int)docCorrente.IdDocumento, "", keyTabTmp, cmbStatoDocumento.SelectedValue.ToString().Trim(), false);
                    }

                    // Rows whose key matches an association of this table, trimmed and
                    // case-insensitively, get AssociatoMFBF "true", or "false" when flagged
                    // Cancella, so unsaved ticks survive a refresh.
                    if (docCorrente.AssociazioneMultifile != null)
                    {
                        foreach (ClsMultiFile_Associazione item in docCorrente.AssociazioneMultifile)
                        {
                            if (item.CodiceTabBase == tabBaseCorrente.TestataTB.Codice)
                            {
                                string key = tabBaseCorrente.GetNomeCampKeyPrincipale();
                                foreach(DataRow r in dtCorrente.AsEnumerable().Where(r => r[key].ToString().Trim().ToLower() == item.ValoreKeyTabBase.ToString().Trim().ToLower()))
                                {
                                    if(!item.Cancella)
                                        r["AssociatoMFBF"] = "true";
                                    else
                                        r["AssociatoMFBF"] = "false";
                                }
                            }
                        }
                    }
                    grdCtlFiltro.DataSource = dtCorrente;
                    List<String> visibili = null;
                    if (Visualizzazione)
                        visibili = ClsMultiFile_ViewCampiTabBase.GetElencoCampiVisibili(docCorrente.IdCategoria.Value,tabBaseCorrente.TestataTB.Codice.Value);
                    for (int colonne = 0; colonne < grdCtlFiltro.Columns.Count; colonne++)
                    {
                        // Visibility is a substring test; e.g. with list "codice,[descrizione] " a
                        // column "descrizione" stays visible and "importo" is hidden. codiceditta
                        // and importato are always hidden, and in view mode so is any column
                        // missing from the configured visible list.
                        if (!elencocampilimit.ToLower().Contains(grdCtlFiltro.Columns[colonne].Name.ToLower().Trim()))
                        {
                            grdCtlFiltro.Columns[colonne].IsVisible = false;
                        }
                        if (grdCtlFiltro.Columns[colonne].Name.ToLower().Trim() == "codiceditta" || grdCtlFiltro.Columns[colonne].Name.ToLower().Trim() == "importato")
                        {
                            grdCtlFiltro.Columns[colonne].IsVisible = false;
                        }
                        if (visibili != null)
                            if (!visibili.Contains(grdCtlFiltro.Columns[colonne].Name.ToLower().Trim()))
                                grdCtlFiltro.Columns[colonne].IsVisible = false;
                    }


                    //---inserimento colonna associato
                    GridViewCheckBoxColumn AssociatoMFBF_chk = new GridViewCheckBoxColumn();
                    // The checkbox column binds to AssociatoMFBF and is named AssociatoMFBF_chk,
                    // the name grd_CellBeginEdit and grd_CellEndEdit test.
                    AssociatoMFBF_chk.FieldName = "AssociatoMFBF";
                    AssociatoMFBF_chk.FormatString = "";
                    AssociatoMFBF_chk.HeaderText = "Associato";
                    AssociatoMFBF_chk.IsAutoGenerated = true;
                    AssociatoMFBF_chk.Name = "AssociatoMFBF_chk";
                    AssociatoMFBF_chk.Width = 58;
                    // Inserted at index 0 after binding, so Associato is always the first column.
                    grdCtlFiltro.Columns.Insert(0, AssociatoMFBF_chk);

                    //---chiamo metodo per aggiustare larghezz acolonne
                    UtilityInterfaccia.ClsUtilityTelerik.ImpostaLarghezza(grdCtlFiltro);

                    //---fine codice associato
                }

                // Counts the rows of the master view after binding and is shown as the visible
                // record count.
                this.txtVisibili.Text = this.grdCtlFiltro.MasterView.Rows.Count.ToString();
                #region"Layout griglia"

                //carico layout griglia
                try
                {
                    // Layout load failures are ignored so the grid still shows with the default
                    // layout.
                    TelerikBase TelerikBase = (TelerikBase)this.ParentForm;
                    if (TelerikBase != null)
                    {
                        TelerikBase.LoadLayoutPersonalizzato(grdCtlFiltro, this.Name, ID_Key_Griglia_Layout_IN, ref ID_Key_Griglia_Layout);
                    }
                }
                catch (Exception)
                {}
                // fine 04/05/2011
                #endregion
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Warning);
            }
        }
        //(primavera) aggiunti 31/07/2008 --- fine
        #endregion "Metodo Public"
        #region eventi
        private void flowLayoutPanel1_Resize(object sender, EventArgs e)
        {
            //creava conflitto nel caricamento della frmMultiAss, nascosta la griglia.
            bAttivaRicerca = false;
            // Keeps the user control the size of its flow panel; search ends enabled whatever its
            // earlier state.
            this.Size = this.flowLayoutPanel1.Size;
            bAttivaRicerca = true;
        }

        /// <summary>
        /// With automatic filtering on, the temporary table is synced first; the search then runs
        /// in either case.
        /// </summary>
        private void btnFiltra_Click(object sender, EventArgs e)
        {
            try
            {
                //se è attiva la ricerca alla modifica del campo faccio l'aggiornamento
                if (ClsParametri.GetRecordParametri().FiltroAutomaticoInRicercaInCategoria)
                {
                    ClsT_Tmp_Multifile.AggiornaTabTemporanea(AssociazioneMultifileTemporanea, keyTabTmp);
                }
                AggiornaRicerca();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        /// <summary>
        /// The reset runs with search off so each cleared control cannot trigger its own query; the
        /// temporary table is synced and a single search follows.
        /// </summary>
        private void btnRimuoviFiltro_Click(object sender, EventArgs e)
        {
            try
            {
                this.bAttivaRicerca = false;
                ResetControlli();
                this.bAttivaRicerca = true;
                ClsT_Tmp_Multifile.AggiornaTabTemporanea(AssociazioneMultifileTemporanea, keyTabTmp);
                AggiornaRicerca();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        /// <summary>
        /// Moves focus off the grid to the filter button, then writes the state to every grid row
        /// and updates the association list for each row. Search is off meanwhile so the cell
        /// changes trigger no refresh.
        /// </summary>
        private void Select(bool stato)
        {
            this.bAttivaRicerca = false;
            this.btnFiltra.Focus();
            foreach (GridViewRowInfo row in grdCtlFiltro.Rows)
            {
                row.Cells["AssociatoMFBF"].Value = stato.ToString();
                //associazioni multifile
                SelezionaDeselezioneAssociazione(stato, row);
                //fine 05/11/2013
            }
            this.bAttivaRicerca = true;
        }

        private void btnDeselezionaTutti_Click(object sender, System.EventArgs e)
        {
            Select(false);
        }

        private void btnSelezionaTutti_Click(object sender, System.EventArgs e)
        {
            Select(true);
        }

        /// <summary>
        /// Applies one row's tick to the document's associations. A row with an IdAssociazione
        /// toggles Cancella on the existing association, e.g. unticking id 42 sets Cancella true
        /// and drops it from the temporary set. A row without one builds an association for the
        /// document, table and key value: ticking adds it unless an identical one exists, unticking
        /// removes the matching one.
        /// </summary>
        private void SelezionaDeselezioneAssociazione(bool bcheck, GridViewRowInfo riga)
        {
            Int32 idAssociazione = -1;
            if (riga.Cells["IdAssociazione"].Value.ToString() != string.Empty)
            {
                // A value that does not parse leaves idAssociazione at 0.
                Int32.TryParse(riga.Cells["IdAssociazione"].Value.ToString(), out idAssociazione);
                docCorrente.AssociazioneMultifile.Find(x => x.IdAssociazione == idAssociazione).Cancella = !bcheck;
            }
            else
            {
                ClsMultiFile_Associazione ass = new ClsMultiFile_Associazione();
                ass.CodiceCategoria = (int)docCorrente.IdCategoria;
                ass.CodiceDittaCategoria = ClsFramework.CodiceDitta;
                ass.CodCampoCategoria = (int)docCorrente.IdDocumento;
                if (tabBaseCorrente.TestataTB.Generale == "S")
                    ass.CodiceDittaTabBase = "";
                else
                    ass.CodiceDittaTabBase = ClsFramework.CodiceDitta;
                ass.CodiceTabBase = (int)tabBaseCorrente.TestataTB.Codice;


                String campoPR = tabBaseCorrente.GetNomeCampKeyPrincipale();
                if(campoPR != string.Empty)
                    ass.ValoreKeyTabBase = riga.Cells[campoPR].Value.ToString(); 

                // Rows without a saved id keep -1, the value ProponiAssociazioniIniziali also
                // uses, so the Find below matches unsaved rows added either way.
                ass.IdAssociazione = idAssociazione;
                if (bcheck)
                {
                    if (docCorrente.AssociazioneMultifile.Find(x => x.IdAssociazione == ass.IdAssociazione && x.CodiceCategoria == ass.CodiceCategoria && x.CodiceDittaCategoria == ass.CodiceDittaCategoria &&
                                                                    x.CodCampoCategoria == ass.CodCampoCategoria && x.CodiceDittaTabBase == ass.CodiceDittaTabBase && x.CodiceTabBase == ass.CodiceTabBase &&
                                                                    x.ValoreKeyTabBase == ass.ValoreKeyTabBase) == null)
                        docCorrente.AssociazioneMultifile.Add(ass);
                }
                else
                {
                    ClsMultiFile_Associazione removeass = docCorrente.AssociazioneMultifile.Find(x => x.IdAssociazione == ass.IdAssociazione && x.CodiceCategoria == ass.CodiceCategoria && x.CodiceDittaCategoria == ass.CodiceDittaCategoria &&
                                                                            x.CodCampoCategoria == ass.CodCampoCategoria && x.CodiceDittaTabBase == ass.CodiceDittaTabBase && x.CodiceTabBase == ass.CodiceTabBase &&
                                                                            x.ValoreKeyTabBase == ass.ValoreKeyTabBase);
                    docCorrente.AssociazioneMultifile.Remove(removeass);
                }
            }
            // Runs for every row, so the temporary table always holds the non-cancelled
            // associations of this table.
            ClsT_Tmp_Multifile.AggiornaTabTemporanea(AssociazioneMultifileTemporanea, keyTabTmp);
        }

        /// <summary>
        /// Starts true, but the constructor switches it off before InitializeComponent and on again
        /// only when the table is found.
        /// </summary>
        private Boolean bAttivaRicerca = true;

        /// <summary>
        /// Makes the three read-only boxes enabled but not editable, so their bold text shows while
        /// the user cannot change them, then loads the grid layout with the final key, filling
        /// ID_Key_Griglia_Layout.
        /// </summary>
        private void ucVisualizzatoreMultifile_Load(object sender, EventArgs e)
        {
            try
            {
                this.txtNomeTabella.Enabled = true;
                this.txtNomeTabella.ReadOnly = true;
                this.txtNomeTabella.Font = new Font("Arial", 9, FontStyle.Bold);

                this.txtNumeroFiltrati.Enabled = true;
                this.txtNumeroFiltrati.ReadOnly = true;
                this.txtNumeroFiltrati.Font = new Font("Arial", 9, FontStyle.Bold);

                this.txtVisibili.Enabled = true;
                this.txtVisibili.ReadOnly = true;
                this.txtVisibili.Font = new Font("Arial", 9, FontStyle.Bold);

                TelerikBase TelerikBase = (TelerikBase)this.ParentForm;
          
                if (TelerikBase != null)
                {
                    TelerikBase.LoadLayoutPersonalizzato(grdCtlFiltro, this.Name, ID_Key_Griglia_Layout_IN, ref ID_Key_Griglia_Layout);
                }
             }
            catch (Exception)
            { }
        }

        /// <summary>
        /// Exports the grid as it stands to an ExcelML file; the suggested name and sheet name
        /// carry the table name, e.g. table "Clienti" gives "Export_Associazione_Clienti.xls" and
        /// sheet "BF Clienti". A cancelled dialog or an empty name ends without export, and success
        /// shows an info message.
        /// </summary>
        private void btnExport_Click(object sender, EventArgs e)
        {
            try
            {
                

                this.saveFileDialog1.FileName = "Export_Associazione_" + this.txtNomeTabella.Text + ".xls";

                if (this.saveFileDialog1.ShowDialog() != DialogResult.OK)
                    return;
                if (this.saveFileDialog1.FileName.Trim() == string.Empty)
                    return;

                string nomeFile = this.saveFileDialog1.FileName.Trim();
                ExportToExcelML excelML = new ExportToExcelML(this.grdCtlFiltro);
                excelML.SheetName = "BF " + this.txtNomeTabella.Text;
                excelML.RunExport(nomeFile);

                ClsGestioneMessaggi.GeneraErrore(null, "", Utility.clsErrori.enumTipoErrore.ESPORTAZIONEFILE, Utility.ClsStrutture.enumTipoErrore.Info);

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore("", "", "Elaborazione non effettuata. Err: " + ex.ToString(), ClsStrutture.enumTipoErrore.Warning);
            }
        }

        #endregion
        /// <summary>Spuntato o tolto Associato: la riga entra o esce dalle associazioni che Elabora salva</summary>
        private void grd_ValueChanged(object sender, EventArgs e)
        {
            // Only edits made through the checkbox editor are applied, using the editor's value as
            // a boolean and the grid's current row.
            if (grdCtlFiltro.ActiveEditor is RadCheckBoxEditor)
                SelezionaDeselezioneAssociazione(Convert.ToBoolean(grdCtlFiltro.ActiveEditor.Value), grdCtlFiltro.CurrentRow);
        }
    }
}
