/*
 * Lets the user associate the current document with rows of one base table chosen from those
 * allowed for the document's category. On load, LoadComboTabelle binds cmbTabella and selects the
 * first table. That selection runs cmbTabella_SelectedIndexChanged, which rebuilds the filter
 * panel (VisualizzaFiltriTabellaBase) and reloads the grid (AggiornaRicerca). Each filter row is a
 * set of runtime controls whose names come from GetNome with a prefix (lbl, cmb, cmbA, txt, txtA,
 * dt, dtA), so handlers find a sibling by swapping the prefix. Checking rows edits
 * docCorrente.AssociazioneMultifile as a list of pending changes, and btnElabora_Click writes them
 * with Insert/Delete. The battivaTextChange flag stays off while controls are built, so their
 * events do not start a query until GetFiltriImpostatiTabellaBase turns it on.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Drawing;
using System.Windows.Forms;
using System.Drawing.Drawing2D;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Telerik.WinControls.Data;


namespace TelerikWinFormGriglie
{
    public partial class frmAssociazioneMultipla : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Set to true by grd_CellValidating whenever an edited grid cell reports a value different
        /// from its old one.
        /// </summary>
        bool bModificheEffettuate ;
        /// <summary>
        /// Passed to GetChiamante to label the caller in error messages produced by this class.
        /// </summary>
        const string NomeClasse = "frmAssociazioneMultipla";
        /// <summary>
        /// Document whose associations are edited; its AssociazioneMultifile list is read by
        /// AggiornaRicerca to tick rows and changed by SelezionaDeselezioneAssociazione and
        /// btnElabora_Click.
        /// </summary>
        ClsDocumento docCorrente;
        Form form;
        bool SDK;
        /// <summary>
        /// Read-only mode: disables the select, deselect and save items, cancels every cell edit
        /// and limits grid columns to those listed by ClsMultiFile_ViewCampiTabBase.
        /// </summary>
        bool Visualizzazione;
        /// <summary>
        /// Numeric code of the table chosen in cmbTabella, parsed in
        /// cmbTabella_SelectedIndexChanged and used by AggiornaRicerca to fetch the table header.
        /// </summary>
        int idCodTabellaBase;
        /// <summary>
        /// Stores and restores the form's width and height per login under the key
        /// FORM_ASSOCIAZIONE_MULTIPLA.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// Base table currently shown; rebuilt on each table selection and used for its fields, key
        /// column name and data query.
        /// </summary>
        ClsTabellaBase tabBaseCorrente;
        /// <summary>
        /// DataTable bound to the grid; its AssociatoMFBF column holds the string "true" or "false"
        /// that drives the check column.
        /// </summary>
        DataTable dtCorrente;
        /// <summary>
        /// Copy of the document's association list taken in Init; btnEsci_Click puts it back on a
        /// document whose IdDocumento is 0.
        /// </summary>
        ClsMultiFile_Associazione_Collection AssociazioneMultifileoriginane = new ClsMultiFile_Associazione_Collection();
        /// <summary>
        /// Fields of the selected table; VisualizzaFiltriTabellaBase builds filter controls from it
        /// and GetFiltriImpostatiTabellaBase reads them back by the same names.
        /// </summary>
        List<CorpoTabellaBase> listaCampiTabellaBase;
        /// <summary>
        /// Gate for the filter controls' change handlers: while false, edits neither validate nor
        /// trigger AggiornaRicerca.
        /// </summary>
        public bool battivaTextChange = false;
        /// <summary>
        /// Visible field names stored as "[Nome] ", plus bare primary-key names that
        /// AggiornaRicerca puts at the front; joined, they decide which grid columns stay visible.
        /// </summary>
        List<string> elencoCampi;

        #region "Costruttori"
        /// <summary>
        /// Builds only the controls, with no document attached; the other two constructors go
        /// through Init to store the document and the mode.
        /// </summary>
        public frmAssociazioneMultipla()
        {
            NomeMetodo = frmAssociazioneMultipla.NomeClasse;
            // Chiamante identifies this method in any error report; exceptions are shown through
            // ClsGestioneMessaggi instead of being rethrown.
            string Chiamante = GetChiamante(frmAssociazioneMultipla.NomeClasse, NomeMetodo);

            try
            {
                InitializeComponent();
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.errore);
            }
        }

        /// <summary>
        /// Opens the form either editable or, with SoloVisualizzazione true, read-only.
        /// </summary>
        public frmAssociazioneMultipla(ClsDocumento docCorrente, Form form, bool SDK,bool SoloVisualizzazione)
        {
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            Init(docCorrente, form, SDK,SoloVisualizzazione,Chiamante);
           
        }

        /// <summary>
        /// Same as the four-argument constructor with SoloVisualizzazione set to false.
        /// </summary>
        public frmAssociazioneMultipla(ClsDocumento docCorrente, Form form, bool SDK)
        {
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            Init(docCorrente, form, SDK, false, Chiamante);

        }
        
        

        /// <summary>
        /// Creates the controls and stores the document, caller form, SDK flag and mode, then
        /// snapshots the document's association list.
        /// </summary>
        private void Init(ClsDocumento docCorrente, Form form, bool SDK, bool bVisualizza, string Chiamante)
        {
            try
            {
                InitializeComponent();
                this.docCorrente = docCorrente;
                this.form = form;
                this.SDK = SDK;
                this.Visualizzazione = bVisualizza;
                // The first assignment just shares the reference, for example when the list is
                // null. A non-null list is replaced by a new collection holding the same items, so
                // later Add or Remove on the document's list do not change the snapshot. Flags set
                // on a shared item, such as Cancella, do show in both.
                AssociazioneMultifileoriginane = docCorrente.AssociazioneMultifile;
                if (docCorrente.AssociazioneMultifile != null)
                {
                    AssociazioneMultifileoriginane = new ClsMultiFile_Associazione_Collection();
                    AssociazioneMultifileoriginane.AddRange(docCorrente.AssociazioneMultifile);
                }
              

            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.errore);
            }
        }

        #endregion

        #region"Eventi"

        /// <summary>
        /// Fills the table list, applies read-only mode and restores the size saved for this login.
        /// </summary>
        private void frmAssociazioneMultipla_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frmAssociazioneMultipla_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Can close the form when the category has no associable tables; the code below
                // still runs in that case.
                LoadComboTabelle();

                if (Visualizzazione)
                {
                    btnSelezionaTutti.Enabled = false;
                    btnDeselezionaTutti.Enabled = false;
                    btnElabora.Enabled = false;
                }

                int w, h;
                string strErrore = string.Empty;

                // GetRecent returns true only when a size was stored for this login and key, which
                // frmAssociazioneMultipla_FormClosed does.
                if (rec.GetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_MULTIPLA", out w, out h))
                {
                    this.Width = w;
                    this.Height = h;
                    // Centers again because the restored size moves the form's middle.
                    this.CenterToScreen();
                }
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.info);
            }
        }

        /// <summary>
        /// Binds cmbTabella to the base tables the document's category may associate, showing
        /// Descrizione and keeping Codice as the value.
        /// </summary>
        private void LoadComboTabelle()
        {            
            NomeMetodo = "LoadComboTabelle";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Needs docCorrente.IdCategoria to have a value; an empty nullable throws and ends
                // up in the catch below.
                clsTabelle_Collection tbBase_Collection = ClsMultiFile_CategoriaTabBase.GetTabelleAssocibiliMultifile(docCorrente.IdCategoria.Value);

                // DisplayMember and ValueMember are set before DataSource so the binding picks
                // them up right away.
                cmbTabella.DisplayMember = "Descrizione";
                cmbTabella.ValueMember = "Codice";
                cmbTabella.DataSource = tbBase_Collection;

                // With no tables there is nothing to show, so the user is told the category name
                // and the form closes.
                if (tbBase_Collection.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Non ci sono tabelle base associate alla categoria: '" + ClsCategoria.TrovaNomeCategoria(docCorrente.IdCategoria.Value) + "'", Utility.ClsStrutture.enumTipoErrore.info);
                    this.Close();
                    return;
                }
               
                    // Selecting the first table leads to cmbTabella_SelectedIndexChanged, which
                    // builds the filter panel and loads the grid.
                    cmbTabella.SelectedIndex = 0;                
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.info);
            }

            return;
        }

        /// <summary>
        /// Allows editing only in the AssociatoMFBF_chk check column, and in read-only mode cancels
        /// every edit.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {           
            try
            {
                if (e.Column.Name != "AssociatoMFBF_chk")
                {                    
                    e.Cancel = true;
                }

                if (Visualizzazione )
                {
                    e.Cancel = true;
                }
            }
            catch (Exception err)
            {

            }
            return;
        }

        /// <summary>
        /// Turns the check editor's "On" or "Off" value into the strings "true" or "false" used in
        /// the AssociatoMFBF column. A null value throws inside the try and is ignored.
        /// </summary>
        private void grd_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            try
            {
                if (e.Column.Name == "AssociatoMFBF_chk")
                {
                    if (e.Value.ToString() == "On")
                        e.Row.Cells["AssociatoMFBF_chk"].Value = "true";
                    else if (e.Value.ToString() == "Off")
                        e.Row.Cells["AssociatoMFBF_chk"].Value = "false";
                }
            }
            catch (Exception err)
            {

            }
            return;
        }

        /// <summary>
        /// Saves the current size for this login so the next Load can restore it through GetRecent.
        /// </summary>
        private void frmAssociazioneMultipla_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmAssociazioneMultipla_FormClosed";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_ASSOCIAZIONE_MULTIPLA", this.Width, this.Height);
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.info);
            }
        }
       
        /// <summary>
        /// Rebuilds everything for the newly chosen table: clears old filter controls, parses the
        /// code, loads the table and its fields, creates filters and queries.
        /// </summary>
        private void cmbTabella_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            NomeMetodo = "cmbTabella_SelectedIndexChanged";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Runs before validation, so an empty or invalid choice leaves the filter panel
                // empty.
                ResetControlli();

                if (cmbTabella.SelectedValue == null || string.IsNullOrEmpty(cmbTabella.SelectedValue.ToString()))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Selezionare una tabella di base.", Utility.ClsStrutture.enumTipoErrore.errore);
                    return;
                }

                // Codice must parse as an integer, for example "12" gives idCodTabellaBase 12;
                // anything else stops here with an error.
                if (!int.TryParse(cmbTabella.SelectedValue.ToString(), out idCodTabellaBase))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, Chiamante, "Selezionare una tabella di base valida.", Utility.ClsStrutture.enumTipoErrore.errore);
                    return;
                }

                tabBaseCorrente = new ClsTabellaBase(this);

                // Fills tabBaseCorrente's header and field lists (TestataTB, CorpoTB,
                // CorpoTBNonVisibili) for that code.
                tabBaseCorrente.ValorizzaClasseTabellaByCodice(idCodTabellaBase);

                // Also resets elencoCampi and turns battivaTextChange off until AggiornaRicerca
                // reads the filters.
                VisualizzaFiltriTabellaBase(tabBaseCorrente.CorpoTB);
                // txtTop is hidden; AggiornaRicerca parses it and passes the number as the Top
                // argument of the data query.
                txtTop.Text = "0";
                AggiornaRicerca();
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.errore);
            }
        }
        
        /// <summary>
        /// Runs the query again with whatever filter values are currently set in the panel.
        /// </summary>
        private void btnFiltra_Click(object sender, EventArgs e)
        {
            NomeMetodo = "cmdAggiornaFiltro_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                AggiornaRicerca();
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.errore);
            }
        }

        private void btnRimuoviFiltro_Click(object sender, EventArgs e)
        {
            // Reusing the table-selection handler disposes the filter controls and recreates them
            // with default operators and empty values, then queries again; the event arguments are
            // not read.
            cmbTabella_SelectedIndexChanged(this, new Telerik.WinControls.UI.Data.PositionChangedEventArgs(0));
        }
        
        #endregion

        #region"Funzioni"

        /// <summary>
        /// Reads the filters, loads the rows, marks the pending associations and rebuilds grid
        /// columns.
        /// </summary>
        private void AggiornaRicerca()
        {
            NomeMetodo = "AggiornaRicerca";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Everything below, except the counters, needs the table header to exist for
                // idCodTabellaBase.
                TestaTabellaBase testa = GestoreFramework.TestaTabellaBase.GetByPk(idCodTabellaBase);

                if (testa != null)
                {
                    // Reading the filters sets battivaTextChange to true on the way out, so
                    // control events start queries from now on.
                    List<Utility.ClsFiltroGenerico> filter = GetFiltriImpostatiTabellaBase();

                    foreach (CorpoTabellaBase item in tabBaseCorrente.CorpoTB)
                    {
                        // elencoCampi stores visible fields as "[Nome] ", so this Contains check
                        // on the bare name only stops the same key from being inserted twice over
                        // repeated calls.
                        if (item.ChiavePrimaria.Trim().ToUpper() == "S" && !elencoCampi.Contains(item.Nome))
                        {
                            elencoCampi.Insert(0, item.Nome );
                        }
                    }

                    foreach (CorpoTabellaBase item in tabBaseCorrente.CorpoTBNonVisibili)
                    {
                        if (item.ChiavePrimaria.Trim().ToUpper() == "S" && !elencoCampi.Contains(item.Nome))
                        {
                            elencoCampi.Insert(0, item.Nome);
                        }
                    }

                    // Column visibility is then tested by substring: with "id,[nome] " a column
                    // named "Nome" stays visible because "nome" occurs in the string.
                    string visibili = string.Join(",", elencoCampi.ToArray());
                    int top = 0;
                    int.TryParse(txtTop.Text, out top);

                    // Detaches the old table before the new query; the bound columns are
                    // regenerated on the next assignment.
                    grd.DataSource = null;
                    int Top;
                    // Non-numeric text leaves Top at 0.
                    Int32.TryParse(txtTop.Text, out Top);
                    // Filters are combined with " AND " and the query gets the document's category
                    // and id, so both nullable values must be set.
                    dtCorrente = tabBaseCorrente.GetTabellaBaseAssociazione(Top, filter, " AND ", docCorrente.IdCategoria.Value, docCorrente.IdDocumento.Value);
                    // Applies unsaved changes over the fresh rows: each association for this table
                    // marks the rows whose key matches (trimmed, case-insensitive) as "true", or
                    // "false" when it is flagged Cancella.
                    if (docCorrente.AssociazioneMultifile != null)
                    {
                        foreach (ClsMultiFile_Associazione item in docCorrente.AssociazioneMultifile)
                        {
                            if (item.CodiceTabBase == tabBaseCorrente.TestataTB.Codice)
                            {
                                #region verifica se checkare il record della tabella base associata tramite la chiave
                                var key = tabBaseCorrente.GetNomeCampKeyPrincipale();

                                foreach (var r in dtCorrente.AsEnumerable().Where(r => r[key].ToString().Trim().ToLower() == item.ValoreKeyTabBase.ToString().Trim().ToLower()))
                                {
                                    if (!item.Cancella)
                                    {
                                        r["AssociatoMFBF"] = "true";
                                    }
                                    else
                                    {
                                        r["AssociatoMFBF"] = "false";
                                    }
                                }
                                #endregion
                            }
                        }
                    }

                    // Binding after the marking means the check column shows the pending state,
                    // not only what is stored.
                    grd.DataSource = dtCorrente;                    
                   
                    List<string> campiVisibili = null;

                    // In read-only mode a second list narrows the columns; it is compared against
                    // lower-cased, trimmed column names.
                    if (Visualizzazione)
                    {
                        campiVisibili = ClsMultiFile_ViewCampiTabBase.GetElencoCampiVisibili(docCorrente.IdCategoria.Value, tabBaseCorrente.TestataTB.Codice.Value);
                    }

                    // A column stays visible only if it passes all three checks: present in
                    // visibili, not codiceditta or importato, and in campiVisibili when that list
                    // exists.
                    for (int i = 0; i < grd.Columns.Count; i++)
                    {
                        if (!visibili.ToLower().Contains(grd.Columns[i].Name.ToLower().Trim()))
                            grd.Columns[i].IsVisible = false;

                        if (grd.Columns[i].Name.ToLower().Trim() == "codiceditta" || grd.Columns[i].Name.ToLower().Trim() == "importato")
                            grd.Columns[i].IsVisible = false;

                        if (campiVisibili != null && !campiVisibili.Contains(grd.Columns[i].Name.ToLower().Trim()))
                        {
                            grd.Columns[i].IsVisible = false;
                        }
                    }

                    GridViewCheckBoxColumn ck = new GridViewCheckBoxColumn();
                    ck.FieldName = "AssociatoMFBF";
                    ck.FormatString = "";
                    ck.HeaderText = "Associato";
                    ck.IsAutoGenerated = true;
                    ck.Name = "AssociatoMFBF_chk";
                    ck.Width = 58;
                    grd.Columns.Insert(0, ck);

                    UtilityInterfaccia.ClsUtilityTelerik.ImpostaLarghezza(this.grd);
                }
                // The two hidden counters are updated even when the header was not found, showing
                // the grid as it stands.
                txtNumeroFiltrati.Text = grd.Rows.Count.ToString();
                txtVisibili.Text = grd.MasterView.Rows.Count.ToString();
            }
            catch (Exception err)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, err.ToString(), Utility.ClsStrutture.enumTipoErrore.errore);
            }
        }

        /// <summary>
        /// Removes and disposes every runtime filter control. The controls are copied to an array
        /// first so disposing them does not change the collection being looped over.
        /// </summary>
        private void ResetControlli()
        {
            try
            {
                Control[] c = panel.Controls.Cast<Control>().ToArray();

                panel.Controls.Clear();
                foreach (var item in c)
                {
                    ((Control)item).Dispose();
                }
            }
            catch (Exception err)
            {
            }
        }
               
        /// <summary>
        /// Fills the Documento combo: "TUTTI" with value "", "Associati al documento" with "true"
        /// and "Non associati al documento" with "false".
        /// </summary>
        private void CaricaFiltrodocumento(RadDropDownList cmb)
        {
            cmb.Items.Clear();

           RadListDataItem ele = new Telerik.WinControls.UI.RadListDataItem("TUTTI", "");

           // For a null document or IdDocumento 0 the filter shows TUTTI and is disabled. For a
           // positive id the associated-only entry is preselected, so the first grid shows only
           // associated rows. A null IdDocumento matches neither branch.
           if (docCorrente == null || docCorrente.IdDocumento == 0)
           {
               ele.Selected = true;
               cmb.Enabled = false;
           }

           cmb.Items.Add(ele);

            RadListDataItem eleAss = new Telerik.WinControls.UI.RadListDataItem("Associati al documento", "true");

            if (docCorrente != null && docCorrente.IdDocumento > 0)
            {
                eleAss.Selected = true;
            }

            cmb.Items.Add(eleAss);

            cmb.Items.Add(new RadListDataItem("Non associati al documento", "false"));
        }

        /// <summary>
        /// Lays out one row per visible field below a Documento row. Rows are 23 px apart starting
        /// at y 10, with x positions copied from the hidden template controls (lblMaster, cmbMaster
        /// and so on).
        /// </summary>
        public void VisualizzaFiltriTabellaBase(List<CorpoTabellaBase> _listaCampi)
        {
            ResetControlli();

            listaCampiTabellaBase = _listaCampi;
            // Kept off while controls are created and preselected, so their events do not query
            // half-built filters.
            battivaTextChange = false;
            int posizion = 10;

            // Scroll offset saved here is restored once the controls are in place.
            System.Drawing.Point pp = panel.AutoScrollPosition;
            try
            {
                this.SuspendLayout();
                int num = 0;

                elencoCampi = new List<string>();

                foreach (var item in listaCampiTabellaBase)
                {
                    if (item.Visibile.ToUpper().Trim() != "N")
                        num++;
                }
                // One extra row for the Documento filter; for example 4 visible fields give num 5
                // and a height of 5*25+50 = 175.
                num += 1;
                int heigth = (num * 25) + 50;
                panel.Height = heigth;

                #region "Associato"
                RadLabel lbl = new RadLabel();
                lbl.AutoSize = false;
                lbl.Text = "Documento";
                lbl.Name = "lblAssociatoMFBF";
                lbl.Location = new Point(lblMaster.Location.X, posizion);
                lbl.Size = new Size(lblMaster.Size.Width, lblMaster.Size.Height);

                // ResetControlli has emptied the panel, so this name check only skips a control
                // when two fields produce the same GetNome name.
                if (panel.Controls[lbl.Name] == null)
                {
                    panel.Controls.Add(lbl);
                }

                RadDropDownList cmb = new RadDropDownList();
                cmb.AutoSize = false;
                cmb.Name = "cmbAssociatoMFBF";
                // Items and preselection are set before the handler is attached, so loading does
                // not trigger a query. Unlike the field handlers,
                // cmbAssociato_SelectedIndexChanged ignores battivaTextChange.
                CaricaFiltrodocumento(cmb);
                cmb.Location = new Point(cmbMaster.Location.X, posizion);
                cmb.Size = new Size(200, cmbMaster.Size.Height);
                cmb.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(cmbAssociato_SelectedIndexChanged);

                if (panel.Controls[cmb.Name] == null)
                {
                    panel.Controls.Add(cmb);
                }

                posizion += 23;
                #endregion

                foreach (CorpoTabellaBase item in listaCampiTabellaBase)
                {
                    if (item.Visibile.ToUpper().Trim() != "N")
                    {
                        // Brackets and trailing space are kept as written; AggiornaRicerca joins
                        // these entries and lower-cases them for the column test.
                        elencoCampi.Add("[" + item.Nome.Trim() + "] ");
                        #region "Label"
                        lbl = new RadLabel();
                        lbl.AutoSize = false;
                        lbl.Text = item.Nome.Trim();
                        lbl.Name = this.GetNome("lbl", item);
                        lbl.Location = new Point(lblMaster.Location.X, posizion);
                        lbl.Size = new Size(lblMaster.Size.Width, lblMaster.Size.Height);

                        if (panel.Controls[lbl.Name] == null)
                        {
                            panel.Controls.Add(lbl);
                        }
                        #endregion

                        #region "ComboOperatori"
                        cmb = new RadDropDownList();
                        cmb.AutoSize = false;
                        cmb.Name = GetNome("cmb", item);
                        // CaricaCombo preselects the default operator for the field type before
                        // the handler is attached, so the default does not fire
                        // cmb_SelectedIndexChanged.
                        cmb = CaricaCombo(cmb, item.Tipo);
                        cmb.Location = new Point(cmbMaster.Location.X, posizion);
                        cmb.Size = new Size(cmbMaster.Size.Width, cmbMaster.Size.Height);
                        cmb.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(cmb_SelectedIndexChanged);


                        if (panel.Controls[cmb.Name] == null)
                        {
                            panel.Controls.Add(cmb);
                        }
                        #endregion

                        #region "Combo A"
                        RadDropDownList cmb2 = new RadDropDownList();
                        cmb2.AutoSize = false;
                        cmb2.Name = GetNome("cmbA", item);
                        // Second combo holds a single "a" entry and is shown only while the
                        // operator is "da".
                        cmb2.DataSource = GetListComboA();
                        cmb2.Location = new Point(cmbMaster2.Location.X, posizion);
                        cmb2.Size = new Size(cmbMaster2.Size.Width, cmbMaster2.Size.Height);
                        cmb2.Visible = false;

                        if (panel.Controls[cmb2.Name] == null)
                        {
                            panel.Controls.Add(cmb2);
                        }
                        #endregion

                        #region "Text"
                        RadTextBox txt = new RadTextBox();
                        txt.Name = GetNome("txt", item);
                        txt.AutoSize = false;
                        txt.Location = new Point(txtMaster.Location.X, posizion);
                        txt.Size = new Size(txtMaster.Size.Width, txtMaster.Size.Height);
                        // Numeric fields (type neither "A" nor "D") get Tag "N" here so
                        // txt_TextChanging can reject non-numeric input.
                        this.AddradTxt_TextChanging(txt, item.Tipo);

                        if (panel.Controls[txt.Name] == null)
                        {
                            panel.Controls.Add(txt);
                        }

                        RadTextBox txt2 = new RadTextBox();
                        txt2.Name = GetNome("txtA", item);
                        txt2.Visible = false;
                        txt2.AutoSize = false;
                        txt2.Location = new Point(txtMaster2.Location.X, posizion);
                        txt2.Size = new Size(txtMaster2.Size.Width, txtMaster2.Size.Height);
                        this.AddradTxt_TextChanging(txt2, item.Tipo);

                        if (panel.Controls[txt2.Name] == null)
                        {
                            panel.Controls.Add(txt2);
                        }
                        #endregion

                        #region "Data"
                        // Date fields also get two hidden pickers; cmb_SelectedIndexChanged shows
                        // them in place of the text boxes once an operator is chosen.
                        if (item.Tipo.Equals("D"))
                        {
                            RadDateTimePicker dt = new RadDateTimePicker();
                            dt.AutoSize = false;
                            dt.Name = GetNome("dt", item);
                            dt.Visible = false;
                            dt.Location = new Point(dtMaster.Location.X, posizion);
                            dt.Size = new Size(dtMaster.Size.Width, dtMaster.Size.Height);
                            dt.ValueChanged += new EventHandler(dtMaster_ValueChanged);
                            // Only the first picker is set to the short format.
                            dt.Format = DateTimePickerFormat.Short;

                            if (panel.Controls[dt.Name] == null)
                            {
                                panel.Controls.Add(dt);
                            }

                            RadDateTimePicker dt2 = new RadDateTimePicker();
                            dt2.AutoSize = false;
                            dt2.Name = GetNome("dtA", item);
                            dt2.Visible = false;
                            dt2.Location = new Point(dtMaster2.Location.X, posizion);
                            dt2.Size = new Size(dtMaster2.Size.Width, dtMaster2.Size.Height);
                            dt2.ValueChanged += new EventHandler(dtMaster_ValueChanged);

                            if (panel.Controls[dt2.Name] == null)
                            {
                                panel.Controls.Add(dt2);
                            }
                        }
                        #endregion
                        posizion += 23;
                    }
                }
                this.ResumeLayout(false);
                // Reading AutoScrollPosition gives negative offsets while setting it takes
                // positive ones, hence Math.Abs.
                panel.AutoScrollPosition = new Point(Math.Abs(panel.AutoScrollPosition.X), Math.Abs(pp.Y));
                // Left off here; GetFiltriImpostatiTabellaBase, called by AggiornaRicerca, turns
                // it back on.
                battivaTextChange = false;
            }
            catch
            {
            }
        }

        /// <summary>
        /// Shared by both date pickers of every date field; queries again only when the gate is
        /// open.
        /// </summary>
        void dtMaster_ValueChanged(object sender, EventArgs e)
        {
            if (!battivaTextChange)
            {
                return;
            }

            AggiornaRicerca();
        }

        /// <summary>
        /// Queries again whenever the Documento filter changes, whatever the gate state.
        /// </summary>
        void cmbAssociato_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            AggiornaRicerca();
        }

        /// <summary>
        /// Marks numeric boxes and attaches validation (TextChanging) and requery (TextChanged)
        /// handlers.
        /// </summary>
        private void AddradTxt_TextChanging(RadTextBox txt, string Tipo)
        {
            if (!Tipo.Equals("A") && !Tipo.Equals("D"))
            {
                txt.Tag = "N";
            }

            txt.TextChanging += new Telerik.WinControls.TextChangingEventHandler(txt_TextChanging);
            txt.TextChanged += new EventHandler(txt_TextChanged);
        }

        private string GetNome(string p, CorpoTabellaBase corpoTabella)
        {
            // Builds a control name such as "cmb_5_Importo_X_7" from the field's table, name,
            // category description and field code. cmb_SelectedIndexChanged drops the first three
            // characters and adds another prefix, giving "txtA_5_Importo_X_7".
            return p + "_" + corpoTabella.CodTabella + "_" + corpoTabella.Nome + "_" + corpoTabella.DescrizioneCategoria + "_" + corpoTabella.CodCampo;
        }

        /// <summary>
        /// Source for the second combo; its one entry "a" is fixed.
        /// </summary>
        private List<string> GetListComboA()
        {
            return new List<string> { "a" };
        }

        /// <summary>
        /// Loads the operators for the field type. Text ("A") preselects "contiene", dates ("D")
        /// preselect the empty entry, and other types are numeric and preselect "=". The empty
        /// operator means the field is not filtered, and "da" asks for a second value.
        /// </summary>
        private RadDropDownList CaricaCombo(RadDropDownList cmb, string Tipo)
        {

            cmb.Items.Clear();
            if (Tipo.Equals("A"))
            {
                cmb.Items.Add(new RadListDataItem("=", "="));
                cmb.Items.Add(new RadListDataItem("<>", "<>"));
                RadListDataItem contiene = new Telerik.WinControls.UI.RadListDataItem("contiene", "contiene");
                contiene.Selected = true;
                cmb.Items.Add(contiene);
                cmb.Items.Add(new RadListDataItem("non contiene", "non contiene"));
                cmb.Items.Add(new RadListDataItem("", ""));
            }
            else if (Tipo.Equals("D"))
            {
                RadListDataItem predefinito = new Telerik.WinControls.UI.RadListDataItem("", "");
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
                RadListDataItem predefinito = new Telerik.WinControls.UI.RadListDataItem("=", "=");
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
        /// Shows and hides a field's value controls to match its operator, then queries again when
        /// the gate is open. For a date field, choosing "da" shows both pickers and the second
        /// combo, and choosing "" brings back the empty text box.
        /// </summary>
        void cmb_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            this.SuspendLayout();
            var x = (sender as RadDropDownList).Name;
            // Substring(3) strips the "cmb" prefix; the rest is the shared suffix from GetNome.
            string txtCombo2 = "cmbA" + x.Substring(3);
            string txt2 = "txtA" + x.Substring(3);
            string dt2 = "dtA" + x.Substring(3);
            string btn2 = "btn2" + x.Substring(3);

            // "da" needs a second value: the second picker is shown if the field has one,
            // otherwise the second text box.
            if ((sender as RadDropDownList).SelectedValue != null && (sender as RadDropDownList).Text.Equals("da"))
            {
                #region combo2
                if (panel.Controls[txtCombo2] != null)
                {
                    panel.Controls[txtCombo2].Visible = true;
                    panel.Controls[txtCombo2].Location = new Point(cmbMaster2.Location.X, panel.Controls[x].Location.Y);
                }
                #endregion
                #region textbox2
                if (panel.Controls[dt2] != null)
                {
                    panel.Controls[dt2].Visible = true;
                    panel.Controls[dt2].Location = new Point(dtMaster2.Location.X, panel.Controls[x].Location.Y);
                }
                else if(panel.Controls[txt2] != null)
                {
                    panel.Controls[txt2].Visible = true;
                    panel.Controls[txt2].Location = new Point(txtMaster2.Location.X, panel.Controls[x].Location.Y);
                }

                if(panel.Controls[btn2] != null)
                {
                    panel.Controls[btn2].Visible = true;
                    panel.Controls[btn2].Location = new System.Drawing.Point(btnMaster2.Location.X,panel.Controls[btn2].Location.Y);
                }
                #endregion
            }

            // Any other operator hides the second-value controls so GetFiltriImpostatiTabellaBase
            // will not read Valore2.
            if ((sender as RadDropDownList).SelectedValue != null && (sender as RadDropDownList).Text.Equals("da") == false)
            {
                #region combo2
                if (panel.Controls[txtCombo2] != null)
                {
                    panel.Controls[txtCombo2].Visible = false;
                }
                #endregion
                #region textbox2
                if (panel.Controls[txt2] != null)
                {
                    panel.Controls[txt2].Visible = false;
                }
                #region data2
                if (panel.Controls[dt2] != null)
                {
                    panel.Controls[dt2].Visible = false;
                }
                #endregion

                #region btn2
                if (panel.Controls[btn2] != null)
                {
                    panel.Controls[btn2].Visible = false;
                }
                #endregion
                #endregion
            }

            // With a real operator, a date field swaps its text box for the first picker.
            if ((sender as RadDropDownList).SelectedValue != null && (sender as RadDropDownList).Text.Equals("") == false)
            {
                #region CheckData
                string dtBox = "dt" + x.Substring(3);
                if (panel.Controls[dtBox] != null)
                {
                    panel.Controls[dtBox].Visible = true;
                    panel.Controls[dtBox].Location = new Point(dtMaster.Location.X, panel.Controls[x].Location.Y);
                    string testoMaster = "txt" + x.Substring(3);
                    if (panel.Controls[testoMaster] != null)
                    {
                        panel.Controls[testoMaster].Visible = false;
                    }
                }
                #endregion
            }

            // The empty operator clears and shows the text box and hides the pickers. Clearing the
            // text raises TextChanged, which queries again if the gate is open.
            if ((sender as RadDropDownList).SelectedValue != null && (sender as RadDropDownList).Text.Equals(""))
            {
                #region CheckText
                string txtBox = "txt" + x.Substring(3);
                if (panel.Controls[txtBox] != null)
                {
                    panel.Controls[txtBox].Text = "";
                    panel.Controls[txtBox].Visible = true;
                }
                if (panel.Controls[txt2] != null)
                {
                    panel.Controls[txt2].Visible = false;
                    panel.Controls[txt2].Text = "";
                }
                #endregion
                #region data
                string dtBox = "dt" + x.Substring(3);
                if (panel.Controls[dtBox] != null)
                {
                    panel.Controls[dtBox].Visible = false;
                }

                if (panel.Controls[dt2] != null)
                {
                    panel.Controls[dt2].Visible = false;
                }
                #endregion
            }

            this.ResumeLayout(false);

            if (!battivaTextChange)
            {
                return;
            }

            AggiornaRicerca();            
        }

        /// <summary>
        /// For numeric boxes, cancels a keystroke whose resulting text IsNumber rejects; nothing is
        /// checked while the gate is closed.
        /// </summary>
        void txt_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            if (!battivaTextChange)
            {
                return;
            }

            if ((sender as RadTextBox).Tag == "N")
                if (!IsNumber(e.NewValue))
                {
                    e.Cancel = true;
                    return;
                }
        }

        /// <summary>
        /// Every accepted text change reloads the grid while the gate is open.
        /// </summary>
        void txt_TextChanged(object sender, EventArgs e)
        {
            if (!battivaTextChange)
            {
                return;
            }

           AggiornaRicerca();
        }

        /// <summary>
        /// Accepts empty text and a lone "-" so a negative number can be typed. Otherwise the text
        /// must parse as Decimal in the current culture: with a comma decimal separator "12,5"
        /// passes, "abc" throws and gives false.
        /// </summary>
        private bool IsNumber(string text)
        {
            bool re = true;
            try
            {
                if (!string.IsNullOrEmpty(text))
                {
                    if (text.Length != 1 || text != "-")
                    {
                        Decimal.Parse(text, System.Globalization.CultureInfo.CurrentCulture); //Provo la conversione
                    }
                }
            }
            catch
            {
                re = false;
            }

            return re;
        }

        /// <summary>
        /// Turns the panel's current state into filter objects, finding each control by its GetNome
        /// name. The gate is closed while reading and opened at the end.
        /// </summary>
        private List<Utility.ClsFiltroGenerico> GetFiltriImpostatiTabellaBase()
        {
            battivaTextChange = false;
            List<Utility.ClsFiltroGenerico> result = new List<Utility.ClsFiltroGenerico>();
            RadDropDownList cmbAssociato = new RadDropDownList();
            cmbAssociato.Name = "cmbAssociatoMFBF";

            if (panel.Controls[cmbAssociato.Name] != null)
            {
                cmbAssociato = (RadDropDownList)panel.Controls[cmbAssociato.Name];

                // TUTTI has value "" and adds no filter; the other choices add AssociatoMFBF =
                // "TRUE" or "FALSE" as a text filter.
                if (cmbAssociato.SelectedValue.ToString().Trim() != string.Empty)
                {
                    Utility.ClsFiltroGenerico filtergenerico = new Utility.ClsFiltroGenerico();
                    filtergenerico.NomeFiltro = "AssociatoMFBF";
                    filtergenerico.Operatore = "=";
                    filtergenerico.Valore = cmbAssociato.SelectedValue.ToString().Trim().ToUpper();
                    filtergenerico.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                    result.Add(filtergenerico);
                }
            }

            foreach (CorpoTabellaBase corpotabella in listaCampiTabellaBase)
            {
                if (corpotabella.Visibile.ToUpper().Trim() != "N")
                {
                    RadDropDownList cmb = new RadDropDownList();
                    cmb.Name = GetNome("cmb", corpotabella);

                    if (panel.Controls[cmb.Name] != null)
                    {
                        cmb = (RadDropDownList)panel.Controls[cmb.Name];

                        // A field is filtered only when its operator text is not empty.
                        if (cmb.Text.Trim() != string.Empty)
                        {
                            Utility.ClsFiltroGenerico filtergenerico = new Utility.ClsFiltroGenerico();
                            filtergenerico.NomeFiltro = corpotabella.Nome;
                            filtergenerico.Operatore = cmb.Text.Trim();
                            filtergenerico.Tipo = Utility.Tipo.GetTipoGenericByLettera(corpotabella.Tipo);

                            if (!corpotabella.Tipo.Equals("D"))
                            {
                                RadTextBox txt = new RadTextBox();
                                txt.Name = GetNome("txt", corpotabella);

                                if (panel.Controls[txt.Name] != null)
                                {
                                    txt = (RadTextBox)panel.Controls[txt.Name];

                                    // Text and numeric fields also need a non-empty first value;
                                    // Valore2 is taken only while the second box is visible, which
                                    // cmb_SelectedIndexChanged allows only for "da".
                                    if (txt.Text.Trim() != string.Empty)
                                    {
                                        filtergenerico.Valore = txt.Text;

                                        RadTextBox txt2 = new RadTextBox();
                                        txt2.Name = GetNome("txtA", corpotabella);

                                        if (panel.Controls[txt2.Name] != null)
                                        {
                                            txt2 = (RadTextBox)panel.Controls[txt2.Name];

                                            if (txt2.Visible)
                                            {
                                                filtergenerico.Valore2 = txt2.Text;
                                            }
                                        }

                                        result.Add(filtergenerico);
                                    }
                                }
                            }
                            else
                            {
                                RadDateTimePicker dt = new RadDateTimePicker();
                                dt.Name = GetNome("dt", corpotabella);

                                if (panel.Controls[dt.Name] != null)
                                {
                                    dt = (RadDateTimePicker)panel.Controls[dt.Name];
                                    // A date field with an operator always adds a filter, using
                                    // the picker's value as a short date string in the current
                                    // culture.
                                    filtergenerico.Valore = dt.Value.ToShortDateString();

                                    RadDateTimePicker dt2 = new RadDateTimePicker();
                                    dt2.Name = GetNome("dtA", corpotabella);

                                    if (panel.Controls[dt2.Name] != null)
                                    {
                                        dt2 = (RadDateTimePicker)panel.Controls[dt2.Name];

                                        if (dt2.Visible)
                                        {
                                            filtergenerico.Valore2 = dt2.Value.ToShortDateString();
                                        }

                                    }
                                    result.Add(filtergenerico);
                                }
                            }
                        }
                    }
                }
            }
            battivaTextChange = true;
            return result;
        }

        /// <summary>
        /// For a document with IdDocumento 0, puts back the list copied in Init, dropping this
        /// session's changes. For any other id, including null, the list is set to null. Then the
        /// form closes.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            if (docCorrente.IdDocumento == 0)
            {
                docCorrente.AssociazioneMultifile = AssociazioneMultifileoriginane;
            }
            else
            {
            docCorrente.AssociazioneMultifile = null;
            }

            this.Close();
        }

        /// <summary>
        /// Writes the pending associations to storage and reports the result in a message.
        /// </summary>
        private void btnElabora_Click(object sender, EventArgs e)
        {
            radMenu.Focus();

            string errori = string.Empty;
            bool OK = true;
            // A document not yet saved has nothing to write; the form closes and the pending list
            // stays on docCorrente.
            if (docCorrente.IdDocumento == 0)
            {
                this.Close();
                return;
            }

            // Items flagged Cancella are deleted, items with IdAssociazione -1 (built by
            // SelezionaDeselezioneAssociazione) are inserted, and the rest are left alone. One
            // failure does not stop the loop; each error is added to the message.
            foreach (ClsMultiFile_Associazione item in (List<ClsMultiFile_Associazione>)docCorrente.AssociazioneMultifile)
            {
                string err = "";

                if (item.Cancella)
                {
                    if (!item.Delete(out err))
                    {
                        OK = false;
                        errori += "Disassociazione valore: '" + item.ValoreKeyTabBase + "' " + err + Environment.NewLine;
                    }
                }
                else if (item.IdAssociazione == -1)
                {
                    if (!item.Insert(out err))
                    {
                        OK = false;
                        errori += "Associazione valore: '" + item.ValoreKeyTabBase + "' " + err + Environment.NewLine;
                    }
                }
            }

            string msg = "";

            // The form closes only when every item succeeded; otherwise it stays open and lists
            // the errors.
            if (OK)
            {
                msg = "Aggiornamento effettuato";
                this.Close();
            }
            else
            {
                msg = "Aggiornamento non effettuato:" + Environment.NewLine + errori;
            }

            // Runs in both outcomes, so the document's pending list is dropped even after a
            // failure.
            docCorrente.AssociazioneMultifile = null;
            ClsGestioneMessaggi.GeneraErrore("", "", msg, Utility.ClsStrutture.enumTipoErrore.info);
        }

        private void grd_CellValidating(object sender, Telerik.WinControls.UI.CellValidatingEventArgs e)
        {
            if (e.OldValue != e.Value)
                bModificheEffettuate = true;
        }
        
        private void btnDeselezionaTutti_Click(object sender, EventArgs e)
        {
            Select(false);
        }

        /// <summary>
        /// Gestisce l'aggiunta e/o la modifica delle associazioni tra documenti.
        /// </summary>
        /// <param name="bcheck">Selezionato o Deselezionato</param>
        /// <param name="riga">La riga della griglia su cui agire</param>       
        private void SelezionaDeselezioneAssociazione(bool bcheck, Telerik.WinControls.UI.GridViewRowInfo riga)
        {
            // -1 is the id given to an association not yet stored. A non-empty IdAssociazione cell
            // means the row is already stored, and Cancella = !bcheck so unchecking schedules a
            // delete and checking again cancels it.
            int idAssociazione = -1;
            if (riga.Cells["IdAssociazione"].Value.ToString() != string.Empty)                       
            {
                Int32.TryParse(riga.Cells["IdAssociazione"].Value.ToString(), out idAssociazione);
                docCorrente.AssociazioneMultifile.Find(x => x.IdAssociazione == idAssociazione).Cancella = !bcheck;
            }
            else
            {
                ClsMultiFile_Associazione ass = new ClsMultiFile_Associazione();
                ass.CodiceCategoria = docCorrente.IdCategoria.Value;
                ass.CodiceDittaCategoria = ClsFramework.CodiceDitta;
                ass.CodCampoCategoria = docCorrente.IdDocumento.Value;
                // When the base table is shared (Generale "S") the firm code for it is left empty;
                // otherwise it is the current firm.
                if (tabBaseCorrente.TestataTB.Generale == "S")
                    ass.CodiceDittaTabBase = "";
                else
                    ass.CodiceDittaTabBase = ClsFramework.CodiceDitta;
                ass.CodiceTabBase = tabBaseCorrente.TestataTB.Codice.Value;
                string campokey = tabBaseCorrente.GetNomeCampKeyPrincipale();

                // With no main key column ValoreKeyTabBase stays unset, so the match below
                // compares against its default.
                if (campokey != string.Empty)
                {
                    ass.ValoreKeyTabBase = riga.Cells[campokey].Value.ToString();
                }

                ass.IdAssociazione = idAssociazione;

                if (bcheck)
                {                    
                    // Added only if no entry matches all seven fields, so running Seleziona Tutti
                    // twice does not duplicate pending inserts.
                    if (docCorrente.AssociazioneMultifile.Find(x => x.IdAssociazione == ass.IdAssociazione & x.CodiceCategoria == ass.CodiceCategoria & x.CodiceDittaCategoria == ass.CodiceDittaCategoria & x.CodCampoCategoria == ass.CodCampoCategoria & x.CodiceDittaTabBase == ass.CodiceDittaTabBase & x.CodiceTabBase == ass.CodiceTabBase & x.ValoreKeyTabBase == ass.ValoreKeyTabBase) == null)
                        docCorrente.AssociazioneMultifile.Add(ass);
                    
                }
                else
                {
                    ClsMultiFile_Associazione docass = docCorrente.AssociazioneMultifile.Find(x => x.IdAssociazione == ass.IdAssociazione & x.CodiceCategoria == ass.CodiceCategoria & x.CodiceDittaCategoria == ass.CodiceDittaCategoria & x.CodCampoCategoria == ass.CodCampoCategoria & x.CodiceDittaTabBase == ass.CodiceDittaTabBase & x.CodiceTabBase == ass.CodiceTabBase & x.ValoreKeyTabBase == ass.ValoreKeyTabBase);
                    // Removes the pending insert that matches; when none matches, Find gives null
                    // and Remove does nothing.
                    docCorrente.AssociazioneMultifile.Remove(docass);
                }
            }
        }

        /// <summary>
        /// Applies one state to each row in grd.Rows: the cell gets "True" or "False" from
        /// bool.ToString and the pending list is updated through SelezionaDeselezioneAssociazione.
        /// </summary>
        private void Select(bool stato)
        {
            // Moves focus off the grid before the cells are changed from code.
            radMenu.Focus();
            foreach (Telerik.WinControls.UI.GridViewRowInfo riga in grd.Rows)
            {
                riga.Cells["AssociatoMFBF"].Value = stato.ToString();
                SelezionaDeselezioneAssociazione(stato, riga);
            }
        }

        private void btnSelezionaTutti_Click(object sender, EventArgs e)
        {
            Select(true);
        }

        #endregion

        #region Disposed

        /// <summary>
        /// Disposes the designer's components container when called from Dispose, then lets the
        /// base form release its controls.
        /// </summary>
        protected override void  Dispose(bool disposing)
        {            
            if (disposing)
            {
                if (components != null)
                    components.Dispose();
            }

            base.Dispose(disposing);
        }

        #endregion
        
        /// <summary>Agganciato dal designer: il valore della cella cambia nell'editor</summary>
        private void grd_ValueChanged(object sender, EventArgs e)
        {
        }
    }
}
