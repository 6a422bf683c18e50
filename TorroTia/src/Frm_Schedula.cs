/*
 * Edits a list of schedule records (clsDIFF_Schedulazione) bound through bindingSource1, with one
 * current record held in m_objDiffSched. Load fills the business-object and company combos, loads
 * the records and binds the controls to record properties, and only then hooks the business-object
 * combo's selection handler. Text-change handlers and list moves set the current record's isChange
 * flag, and every exit, navigation or restore path checks that flag and offers a save first. The
 * two list controls hold the available codes (left) and the chosen codes (right). On save the
 * chosen codes are joined into ElencoTipiDoc, and on a position change that string is split again
 * to refill the right list. Whether code boxes or date pickers are shown depends on the column
 * type reported by checkField for the selected business object.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using UtilityInterfaccia;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using Telerik.WinControls.UI.Data;

namespace TorroTia
{
    public partial class Frm_Schedula : TelerikBase
    {
        #region Variabili
        /// <summary>
        /// Passed to GetChiamante together with NomeMetodo to build the request id that
        /// GeneraErrore reports.
        /// </summary>
        private const string NomeClasse = "Frm_Schedula";


        /// <summary>
        /// Used in Load to restore the saved form size under the key "FORM_SCHEDULA" for the
        /// logged-in user.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// The current record. It starts as a bare instance so that loadDatasource can call
        /// GetDIFF_Schedulazione on it. It is replaced by bs.Current on a position change and by a
        /// fresh object in btnNuovo_Click, and setStatus sets it to null when there are no rows,
        /// which is why most handlers check it for null.
        /// </summary>
        clsDIFF_Schedulazione m_objDiffSched = new clsDIFF_Schedulazione();
        /// <summary>
        /// Filled by LoadComboDitte and used as the company combo's data source.
        /// </summary>
        List<ClsDitte> lstDitte = new List<ClsDitte>();
        /// <summary>
        /// Fetched in loadOggetiCodificaInterna when the business object is PRIMA_NOTA.
        /// </summary>
        List<ClsTabcauc> lstCauc = new List<ClsTabcauc>();
        /// <summary>
        /// Fetched in loadOggetiCodificaInterna for every business object other than PRIMA_NOTA.
        /// </summary>
        List<ClsBus_CodificaInternaOggetti> lst = new List<ClsBus_CodificaInternaOggetti>();


        #endregion


        #region Richieste dall'IDE

        /// <summary>
        /// A failure inside InitializeComponent is reported through GeneraErrore with a red flag
        /// and is not rethrown, so construction still completes.
        /// </summary>
        public Frm_Schedula()
        {
            NomeMetodo = NomeClasse;
            string strIdRichiesta = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                // Gestione degli errori
                ClsGestioneMessaggi.GeneraErrore(this, strIdRichiesta, "Eccezione nel caricamento della form:" + Environment.NewLine + ex.ToString(), ClsStrutture.enumTipoErrore.BandierinaRossa);
            }
        }
        
        #endregion
        /// <summary>
        /// Computes only the request id; closing performs no save and no cleanup here.
        /// </summary>
        private void Frm_Ditte_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = NomeClasse;
            string strIdRichiesta = GetChiamante(NomeClasse, NomeMetodo);
        }

        /// <summary>
        /// Combos are filled before the records are loaded and bound, so the SelectedValue bindings
        /// below attach to combos that already have their DisplayMember, ValueMember and items.
        /// </summary>
        private void Frm_Ditte_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_Schedula_Load";

            string strIdRichiesta = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                LoadComboOggetti();
                LoadComboDitte();
                loadDatasource();
                
                // The navigator's "+" item calls AddNew on the binding source, which raises
                // AddingNew; the handler supplies the new record object.
                bindingSource1.AddingNew += new AddingNewEventHandler(bindingSource1_AddingNew);

                txtid.DataBindings.Add("Text", bindingSource1, "Id");
                txtUtente.DataBindings.Add("Text", bindingSource1, "Login");
                cmbDitteBusiness.DataBindings.Add("SelectedValue", bindingSource1, "DittaBF");
                // Formatting is enabled and the source updates on every property change, so a date
                // is written into the record as soon as the picker's text changes rather than when
                // the control is validated.
                DatIni.DataBindings.Add(new Binding("Text", bindingSource1, "DataIni", true,
                DataSourceUpdateMode.OnPropertyChanged));
                DatFine.DataBindings.Add(new Binding("Text", bindingSource1, "DataFine", true,
                DataSourceUpdateMode.OnPropertyChanged));

                // The handler is detached while the OggettoBusiness binding is added and attached
                // again afterwards, so pushing the first record's value into the combo does not
                // trigger the list reload during setup.
                cmbOggettiBusiness.SelectedIndexChanged -= new PositionChangedEventHandler(cmbOggettiBusiness_SelectedIndexChanged);
                txtcodini.DataBindings.Add("Text", bindingSource1, "CodIni");
                txtcodfine.DataBindings.Add("Text", bindingSource1, "CodFine");

                cmbOggettiBusiness.DataBindings.Add("SelectedValue", bindingSource1, "OggettoBusiness");
                ckAssocMultipla.DataBindings.Add("IsChecked", bindingSource1, "assMultipla");
                cmbOggettiBusiness.SelectedIndexChanged += new PositionChangedEventHandler(cmbOggettiBusiness_SelectedIndexChanged);
                // Runs after binding. With no rows it nulls m_objDiffSched, so the subscription
                // below is skipped.
                setStatus();
                if (m_objDiffSched != null)
                {
                    m_objDiffSched.PropertyChanged += new System.ComponentModel.PropertyChangedEventHandler(m_objDiffSched_PropertyChanged);
                }
                //Dimensione maschere
                int x;
                int y;
                // The size is applied only when a saved size exists; the form is then centred
                // again for the new dimensions.
                if (rec.GetRecent(ClsFramework.Login, "FORM_SCHEDULA", out x, out y))
                {
                    this.Width = x;
                    this.Height = y;

                    this.CenterToScreen();
                }

            }
            catch (Exception ex)
            {
                // Gestione degli errori
                ClsGestioneMessaggi.GeneraErrore(this, strIdRichiesta, ex.ToString(), ClsStrutture.enumTipoErrore.BandierinaRossa);
            }
        }

        /// <summary>
        /// Enables the navigation buttons, delete, the data fields and both lists only when the
        /// binding source has at least one row. NUOVO, SALVA, ESCI, the add button, the company
        /// combo and the code boxes stay as they are. An empty source also clears m_objDiffSched,
        /// the null state that the other handlers test for.
        /// </summary>
        private void setStatus()
        {
            bool result = bindingSource1.Count > 0;
            if (!result) m_objDiffSched = null;
            //per navigare
            btnPrimaRiga.Enabled = result;
            btnRemove.Enabled = result;
            btnRigaPrec.Enabled = result;
            btnRigaSucc.Enabled = result;
            btnUltimaRiga.Enabled = result;
            //per i dati
            cmbOggettiBusiness.Enabled = result;
            DatFine.Enabled = result;
            DatIni.Enabled = result;
            lstCodOggettiInterna.Enabled = result;
            lstCodOggettiInternaadd.Enabled = result;
            

            //toolstrip
            btnElimina.Enabled = result;
            btnRemove.Enabled = result;
            //
            txtUtente.Enabled = result;
            DatFine.Enabled = result;
            DatIni.Enabled = result;

        }

        /// <summary>
        /// Reloads every record from storage and makes it the binding source's list. m_objDiffSched
        /// must be non-null here because the fetch is called on it. If the old position is past the
        /// new end, it is clamped first: position 5 with 3 records becomes 2, and with 0 records it
        /// becomes -1.
        /// </summary>
        private void loadDatasource()
        {
            List<clsDIFF_Schedulazione> lstSched = m_objDiffSched.GetDIFF_Schedulazione();
            if (bindingSource1.Position >= lstSched.Count) bindingSource1.Position = lstSched.Count - 1;
            bindingSource1.DataSource = lstSched;
            BindingNavigator1.BindingSource = bindingSource1;
            // The data now matches storage, so the pending-change flag is cleared.
            m_objDiffSched.isChange = false;
        }

        /// <summary>
        /// Returns false and shows the blue-flag DIFF_NESSUN_OGGETTO message when there are no
        /// objects; Load ignores the return value. The combo's value is Codice, which is bound to
        /// OggettoBusiness and passed to loadOggetiCodificaInterna.
        /// </summary>
        private bool LoadComboOggetti()
        {
            NomeMetodo = "LoadComboOggetti";
            string strIdRichiesta = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Clearing the old source first means that an empty result or an exception leaves
                // the combo with no items.
                if (cmbOggettiBusiness.DataSource != null) cmbOggettiBusiness.DataSource = null;
                
                ClsBusOggetti.BUS_Oggetti_Collection lst;
                lst = ClsBusOggetti.GetAllFl_Diff(true);

                if (lst.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, strIdRichiesta, clsErrori.enumTipoErrore.DIFF_NESSUN_OGGETTO, ClsStrutture.enumTipoErrore.BandierinaBlu);
                    return false;
                }

                cmbOggettiBusiness.DisplayMember = "Descrizione";
                cmbOggettiBusiness.ValueMember = "Codice";
                cmbOggettiBusiness.DataSource = lst;

                return true;
            }
            catch (Exception ex)
            {
                // Gestione degli errori
                ClsGestioneMessaggi.GeneraErrore(this, strIdRichiesta, "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: " + ex.ToString(), ClsStrutture.enumTipoErrore.BandierinaRossa);
                return false;
            }
        }

        /// <summary>
        /// When GetDitte reports failure the combo stays empty but the method still returns true;
        /// it returns false only on an exception.
        /// </summary>
        private bool LoadComboDitte()
        {
            NomeMetodo = "LoadComboDitte";
            string strIdRichiesta = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                cmbDitteBusiness.DataSource = null;
                List<ClsDitte> lst = new List<ClsDitte>();
                GestoreFramework.ClsDitte objDitte = new ClsDitte();
                

                if (objDitte.GetDitte(out lst))
                {
                    lstDitte = lst;
                    cmbDitteBusiness.DisplayMember = "Descrizione";
                    cmbDitteBusiness.ValueMember = "Codice";
                    cmbDitteBusiness.DataSource = lstDitte;
                    // Preselects the logged-in company. When a record is current, the DittaBF
                    // binding added later in Load shows that record's company instead.
                    cmbDitteBusiness.SelectedValue = ClsFramework.CodiceDitta;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Gestione degli errori
                ClsGestioneMessaggi.GeneraErrore(this, strIdRichiesta, "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: " + ex.ToString(), ClsStrutture.enumTipoErrore.BandierinaRossa);
                return false;
            }

        }

        /// <summary>
        /// With no current record the form closes at once. Otherwise pending changes go through the
        /// save prompt, and the form closes whatever the user answers.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            
            if (m_objDiffSched == null)
            {
                Close();
                return;
            }
            if (m_objDiffSched.isChange)
            {
                btnSalvaEsci_Click(null, null);
            }

            Close();
        }

        /// <summary>
        /// A user selection always forces a reload (reload is true), unlike the call made on a
        /// position change.
        /// </summary>
        void cmbOggettiBusiness_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            string tipoOggetto = Convert.ToString(cmbOggettiBusiness.SelectedValue);

            loadOggetiCodificaInterna(tipoOggetto, true);



        }

        /// <summary>
        /// Rebuilds both code lists for a business object type. Each list is bound to its own fetch
        /// of the same data. The right list is cleared right after binding, so it starts empty
        /// while keeping its display and value members.
        /// </summary>
        private void loadOggetiCodificaInterna(string tipoOggetto, bool reload)
        {
            if ((object)tipoOggetto == cmbOggettiBusiness.SelectedValue && !reload) return;

            lstCodOggettiInterna.DataSource = null;
            lstCodOggettiInternaadd.DataSource = null;

            if (tipoOggetto == "PRIMA_NOTA")
            {
                lstCauc = ClsTabcauc.GetListTabCauc();

                lstCodOggettiInterna.DisplayMember = "tb_Descauc";
                lstCodOggettiInterna.ValueMember = "tb_Codcauc";
                lstCodOggettiInterna.DataSource = lstCauc;

                lstCauc = ClsTabcauc.GetListTabCauc();

                lstCodOggettiInternaadd.DisplayMember = "tb_Descauc";
                lstCodOggettiInternaadd.ValueMember = "tb_Codcauc";
                lstCodOggettiInternaadd.DataSource = lstCauc;
                lstCodOggettiInternaadd.Items.Clear();
            }
            else
            {
                lst = ClsBus_CodificaInternaOggetti.GetByCodOggetto(tipoOggetto);

                lstCodOggettiInterna.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInterna.ValueMember = "TipologiaOggetto";
                lstCodOggettiInterna.DataSource = lst;

                lst = ClsBus_CodificaInternaOggetti.GetByCodOggetto(tipoOggetto);

                lstCodOggettiInternaadd.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInternaadd.ValueMember = "TipologiaOggetto";
                lstCodOggettiInternaadd.DataSource = lst;
                lstCodOggettiInternaadd.Items.Clear();
            }

            // With no selected business object, the visibility of the code and date fields is left
            // unchanged.
            if (cmbOggettiBusiness.SelectedIndex == -1) return;

            if (tipoOggetto.Equals("PRIMA_NOTA"))
            {
                lstCodOggettiInterna.DisplayMember = "tb_Descauc";
                lstCodOggettiInterna.ValueMember = "tb_Codcauc";

                lstCodOggettiInternaadd.DisplayMember = "tb_Descauc";
                lstCodOggettiInternaadd.ValueMember = "tb_Codcauc";
            }
            else
            {
                lstCodOggettiInterna.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInterna.ValueMember = "TipologiaOggetto";

                lstCodOggettiInternaadd.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInternaadd.ValueMember = "TipologiaOggetto";
            }
            // Every range field is hidden first; the checks below decide which pair to show again.
            lbDatini.Visible = false;
            DatIni.Visible = false;
            lbDatFine.Visible = false;
            DatFine.Visible = false;
            lbCodIni.Visible = false;
            lbDatFine.Visible = false;
            txtcodini.Visible = false;
            txtcodfine.Visible = false;
            // If no business object matches the type, all range fields stay hidden.
            ClsBusOggetti objBusOgg = ClsBusOggetti.GetByPK(tipoOggetto);
            if (objBusOgg != null)
            {
                //datini e datfine
                if (m_objDiffSched == null) m_objDiffSched = new clsDIFF_Schedulazione();
                // The column type of the object's search field decides the editor. For example
                // "datetime" upper-cases to "DATETIME", so the date pickers are shown in the code
                // boxes' places; any other type shows the code boxes.
                if (m_objDiffSched.checkField(objBusOgg.TabellaGestionale, objBusOgg.CampoRicerca).ToUpper().Equals("DATETIME"))
                {
                    lbDatini.Visible = true;
                    DatIni.Visible = true;
                    lbDatFine.Visible = true;
                    DatFine.Visible = true;

                    DatIni.Location = txtcodini.Location;
                    DatFine.Location = txtcodfine.Location;

                    lbCodIni.Visible = false;
                    lbDatFine.Visible = true;

                    lbcodFine.Visible = false;
                    lbDatini.Visible = true;
                }
                else
                {
                    lbCodIni.Visible = true;
                    lbDatFine.Visible = false;

                    lbcodFine.Visible = true;
                    lbDatini.Visible = false;

                    txtcodini.Visible = true;
                    txtcodfine.Visible = true;
                }
            }

        }

        /// <summary>
        /// Creates at most one unsaved record at a time: if the current record is already flagged
        /// new, nothing happens. Otherwise it moves to the last row (offering to save pending
        /// edits) before replacing m_objDiffSched, then appends the new object and steps onto it.
        /// PositionChanged resets isChange while loading it, so the flag is set again at the end to
        /// make exit and navigation offer a save.
        /// </summary>
        private void btnNuovo_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched == null) m_objDiffSched = new clsDIFF_Schedulazione();
            if (!m_objDiffSched.isNew)
            {
                btnUltimaRiga_Click(null, null);
                m_objDiffSched = m_objDiffSched.setDIFF_Schedulazione_New();
            }
            else return;
            bindingSource1.Add(m_objDiffSched);
            bindingSource1.MoveNext();
            setStatus();
            m_objDiffSched.isChange = true;
        }

        /// <summary>
        /// After confirmation, the record at the current position is read from the List set by
        /// loadDatasource, so the cast depends on that data source.
        /// </summary>
        private void btnElimina_Click(object sender, EventArgs e)
        {
            if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.DIFF_CONF_DEL, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
            {
                List<clsDIFF_Schedulazione> lstNew = (List<clsDIFF_Schedulazione>)bindingSource1.DataSource;
                if (lstNew.Count > 0)
                {
                     m_objDiffSched = lstNew[bindingSource1.Position];
                }
                
                // An id of 0 marks a record that was never saved, so reloading from storage is
                // enough to discard it; setStatus is not called on this path.
                if (m_objDiffSched.id == 0)
                {
                    loadDatasource();
                    return;
                }

                m_objDiffSched.EliminaDIFF_Schedulazione(m_objDiffSched.id.Value);
                loadDatasource();
                setStatus();
            }
        }

        /// <summary>
        /// Acts only on a record with pending changes and after confirmation. MoveItems sets
        /// isChange whenever it moves selected items, so the flag is cleared only after that call.
        /// With the flag cleared, the move to the last row does not prompt.
        /// </summary>
        private void btnRipristina_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched == null) return;
            if (m_objDiffSched.isChange)
            {
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.DIFF_SCHED_LOAD, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    loadDatasource();
                    MoveItems(this.lstCodOggettiInterna, this.lstCodOggettiInternaadd);
                    m_objDiffSched.isChange = false;
                    btnUltimaRiga_Click(null, null);
                }
            }
            setStatus();
        }

        /// <summary>
        /// These four buttons need m_objDiffSched to be non-null. That holds whenever they are
        /// enabled, because setStatus disables them and nulls the record only when there are no
        /// rows.
        /// </summary>
        private void btnPrimaRiga_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange) btnSalvaEsci_Click(null, null);
            bindingSource1.MoveFirst();
        }

        private void btnRigaPrec_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange) btnSalvaEsci_Click(null, null);
            this.bindingSource1.MovePrevious();

        }

        private void btnRigaSucc_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange) btnSalvaEsci_Click(null, null);
            this.bindingSource1.MoveNext();
        }

        private void btnUltimaRiga_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange) btnSalvaEsci_Click(null, null);
            this.bindingSource1.MoveLast();
        }

        /// <summary>
        /// With no current record nothing happens. Moving focus to the label makes the focused
        /// bound control validate and write its value into the record before the code list is
        /// collected. If the user declines or the save fails, isChange stays set.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched == null) return;
            if (this.ContainsFocus)
                this.ActiveControl = radLabel5;
            if (m_objDiffSched.isChange)
            {
                getvalueObjectTo();
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.DIFF_SCHED_SAVE, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    if (m_objDiffSched.setDIFF_Schedulazione_Save(m_objDiffSched))
                    {
                        loadDatasource();
                    }
                }
            }
        }

        /// <summary>
        /// Joins, with commas, the text before " - " of each item in the right list. For example,
        /// the items "A01 - Fattura" and "B02 - Nota" give "A01,B02". An item text without " - "
        /// makes Substring throw; the empty catch then keeps the codes collected up to that point.
        /// </summary>
        private void getvalueObjectTo()
        {
            try
            {
                m_objDiffSched.ElencoTipiDoc = "";
                for (int i = 0; lstCodOggettiInternaadd.Items.Count > i; i++)
                {
                    if (m_objDiffSched.ElencoTipiDoc.Trim().Length > 0) m_objDiffSched.ElencoTipiDoc += ",";
                    m_objDiffSched.ElencoTipiDoc += lstCodOggettiInternaadd.Items[i].Text.Substring(0, lstCodOggettiInternaadd.Items[i].Text.IndexOf(" - "));
                }
            }
            catch (Exception) { }
        }

        /// <summary>
        /// Copies the company code straight into the current record. Nothing happens when there is
        /// no record or the combo has no selection, as while LoadComboDitte clears its source.
        /// </summary>
        private void cmbDitteBusiness_SelectedValueChanged(object sender, EventArgs e)
        {
            if (m_objDiffSched == null || cmbDitteBusiness.SelectedValue == null) return;
            m_objDiffSched.DittaBF = cmbDitteBusiness.SelectedValue.ToString();
        }

        /// <summary>
        /// The new row is built from the current record, so m_objDiffSched must be non-null when
        /// AddNew runs.
        /// </summary>
        private void bindingSource1_AddingNew(object sender, AddingNewEventArgs e)
        {
            e.NewObject = m_objDiffSched.setDIFF_Schedulazione_New();

        }

        /// <summary>
        /// The navigator is created hidden, so this prompt is reached only if the navigator is
        /// shown or its item is clicked from code.
        /// </summary>
        private void bindingNavigatorMoveNextItem_Click(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange)
            {
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.DIFF_SCHED_SAVE, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    this.btnSalvaEsci_Click(null, null);
                }
            }
        }

        /// <summary>
        /// When this fires, m_objDiffSched still holds the record being left, so the save offer
        /// applies to that record before it is replaced by the one at the new position.
        /// </summary>
        private void bindingSource1_PositionChanged(object sender, EventArgs e)
        {
            if (m_objDiffSched.isChange)
            {
                if (clsMessaggioCustom.show(clsErrori.enumTipoErrore.DIFF_SCHED_SAVE, ClsGestioneMessaggi.MessageBoxButtonsBF.YesNo) == ClsGestioneMessaggi.DialogResultBF.Yes)
                {
                    this.btnSalvaEsci_Click(null, null);
                }
            }
            // Matching items are collected first and moved afterwards, so the left list is not
            // changed while its codes are still being searched.
            List<Telerik.WinControls.UI.RadListDataItem> lstAdd = new List<Telerik.WinControls.UI.RadListDataItem>();
            BindingSource bs = (BindingSource)sender;
            // An empty source or a position of -1 leaves the previous record as current.
            if (bs.Position < 0 || bs.Current == null) return;
            m_objDiffSched = (clsDIFF_Schedulazione)bs.Current;
            loadOggetiCodificaInterna(m_objDiffSched.OggettoBusiness, false);
            // Each stored code is looked up with FindString in the freshly loaded left list; empty
            // codes and codes with no match (-1) are skipped.
            foreach (string str in m_objDiffSched.ElencoTipiDoc.Split(','))
            {
                if (str == null) continue;

                int index = lstCodOggettiInterna.FindString(str);
                if (index == -1 || !(str.Length > 0)) continue;
                var tipo = lstCodOggettiInterna.Items[index];
                if (tipo != null) lstAdd.Add(tipo);
            }
            lstCodOggettiInternaadd.Items.Clear();
            foreach (var item in lstAdd)
            {
                lstCodOggettiInterna.Items.Remove(item);
                lstCodOggettiInternaadd.Items.Add(item);
            }
            // Loading a record, including the list moves above, must not count as an edit, so the
            // flag is cleared last.
            m_objDiffSched.isChange = false;
            
        }

        /// <summary>
        /// Moves the selected items of one list into the other in either direction, first setting
        /// the right list's display and value members to match the selected business object. This
        /// needs a non-null combo SelectedValue. The selection is copied before removal because
        /// removing items changes SelectedItems. isChange is set only when at least one item is
        /// moved.
        /// </summary>
        private void MoveItems(Telerik.WinControls.UI.RadListControl source, Telerik.WinControls.UI.RadListControl target)
        {
            if (cmbOggettiBusiness.SelectedValue.Equals("PRIMA_NOTA"))
            {
                lstCodOggettiInternaadd.DisplayMember = "tb_Descauc";
                lstCodOggettiInternaadd.ValueMember = "tb_Codcauc";
            }
            else
            {
                lstCodOggettiInternaadd.DisplayMember = "DescrizioneEstesa";
                lstCodOggettiInternaadd.ValueMember = "TipologiaOggetto";
            }
            List<Telerik.WinControls.UI.RadListDataItem> Listing = new List<Telerik.WinControls.UI.RadListDataItem>();
            foreach (Telerik.WinControls.UI.RadListDataItem item in source.SelectedItems)
            {
                Listing.Add(item);
                m_objDiffSched.isChange = true;
            }

            foreach (Telerik.WinControls.UI.RadListDataItem variabile in Listing)
            {
                source.Items.Remove(variabile);
                target.Items.Add(variabile);
                m_objDiffSched.isChange = true;
            }

        }

        private void bntAdd_Click(object sender, EventArgs e)
        {
            MoveItems(this.lstCodOggettiInterna, this.lstCodOggettiInternaadd);
        }

        private void btnRemove_Click(object sender, EventArgs e)
        {
            MoveItems(this.lstCodOggettiInternaadd, this.lstCodOggettiInterna);
        }

        void m_objDiffSched_PropertyChanged(object sender, PropertyChangedEventArgs e)
        {
            
        }

        private void ckAssocMultipla_Click(object sender, EventArgs e)
        {
        }

        private void ckAssocMultipla_ToggleStateChanged(object sender, Telerik.WinControls.UI.StateChangedEventArgs args)
        {
        }

        private void ckAssocMultipla_Validated(object sender, EventArgs e)
        {
        }

        /// <summary>
        /// Each edit handler marks the current record as changed so that exit, navigation and
        /// restore offer a save; when no record is current they do nothing.
        /// </summary>
        private void txtUtente_TextChanged(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            if (m_objDiffSched == null) return;
            m_objDiffSched.isChange = true;
        }

        private void txtid_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            if (m_objDiffSched == null) return;
            m_objDiffSched.isChange = true;
        }

        private void txtcodini_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            if (m_objDiffSched == null) return;
            m_objDiffSched.isChange = true;
        }
        private void txtcodfine_TextChanging(object sender, Telerik.WinControls.TextChangingEventArgs e)
        {
            if (m_objDiffSched == null) return;
            m_objDiffSched.isChange = true;
        }

        /// <summary>
        /// The date pickers mark the record as changed in the same way.
        /// </summary>
        private void DatIni_TextChanged(object sender, EventArgs e)
        {
            if (m_objDiffSched == null) return;
            m_objDiffSched.isChange = true;
        }

        private void DatFine_TextChanged(object sender, EventArgs e)
        {
            if (m_objDiffSched == null) return;
            m_objDiffSched.isChange = true;
        }
      
    }
}
