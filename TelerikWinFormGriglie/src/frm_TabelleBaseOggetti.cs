/*
 * Lets the user link a base table to a business object and map each of the table's fields to one
 * of that object's fields through the grid's combo column. Load fills both drop-downs while
 * bCaricaAutomaticamenteOggetti suppresses the change handlers, then shows the selected table.
 * Picking a table reloads its object, the combo choices and the grid. Picking another object
 * blanks every mapping. Cell edits set bModified, so switching table or closing asks to save
 * first; Salva validates, asks for confirmation in a modal dialog, updates the table header and
 * then each field row. The window size is stored per login on close and restored on load.
 */
using System;
using System.Collections.Generic;
using GestoreFramework;
using GestoreMessaggi;
using UtilityInterfaccia;
using Telerik.WinControls.UI;
using Telerik.WinControls.UI.Data;
using Utility;

namespace TelerikWinFormGriglie
{
    public partial class frm_TabelleBaseOggetti : TelerikBase
    {
        #region COSTANTI
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante to build the caller name used in error reports.
        /// </summary>
        private const string NomeClasse = "frm_TabelleBaseOggetti";
        #endregion COSTANTI

        #region ATTRIBUTI
        /// <summary>
        /// Reads and writes the stored form size under the key FORM_LEGAME_TABBASE_OGGETTO_BUS for
        /// the current login.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        /// <summary>
        /// While true, the table and object change handlers skip their work, so selections made by
        /// code do not reload the grid or blank the mappings.
        /// </summary>
        private bool bCaricaAutomaticamenteOggetti;
        /// <summary>
        /// Set by any finished cell edit or an object change, and cleared by a successful save or a
        /// grid reload; the table-change and closing handlers check it.
        /// </summary>
        private bool bModified;
        #endregion ATTRIBUTI

        #region METODI

        #region COSTRUTTORE
        /// <summary>
        /// A failure in InitializeComponent is reported through GeneraErrore and not rethrown.
        /// </summary>
        public frm_TabelleBaseOggetti()
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = NomeClasse;
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ////////////////////////////////////////////////
                InitializeComponent();
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }//Costruttore
        #endregion COSTRUTTORE

        #region LOAD
        private void frm_TabelleBaseOggetti_Load(object sender, EventArgs e)
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = "frm_TabelleBaseOggetti_Load";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ////////////////////////////////////////////////

                bCaricaAutomaticamenteOggetti = true;

                // Both drop-downs are bound while the flag is still true, because binding changes
                // their selection and would otherwise run the change handlers.
                CaricaTabelleDiBase();
                CaricaOggetti();

                // Skipped when the list of base tables is empty, since LoadTabBase calls ToString
                // on the selected value.
                if (ddlTabellaBase.SelectedValue != null)
                {
                    LoadTabBase();
                }

                // From here on, selection changes come from the user and the handlers react to
                // them.
                bCaricaAutomaticamenteOggetti = false;

                string report = string.Empty;
                int width;
                int height;
                // GetRecent returns false when no size is stored, and the designer size of 692x316
                // is kept.
                if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_LEGAME_TABBASE_OGGETTO_BUS", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;

                    // Recentred because the new size would otherwise keep the old top-left corner.
                    this.CenterToScreen();
                }

            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }// LOAD
        #endregion LOAD

        #region INIZIALIZZAZIONE
        private void ddlTabellaBase_SelectedIndexChanged(object sender, PositionChangedEventArgs e)
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = "ddlTabellaBase_SelectedIndexChanged";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ////////////////////////////////////////////////
                if (!bCaricaAutomaticamenteOggetti)
                {
                    // Runs after SelectedIndexChanging has approved the change, so the newly
                    // selected table is loaded.
                    LoadTabBase();
                }
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }

        /// <summary>
        /// Requires a selected table. A value that does not parse as an int leaves the form
        /// unchanged; if GetByPk finds no header, the object and combo are left as they are but the
        /// grid is still reloaded.
        /// </summary>
        private void LoadTabBase()
        {
            int cod = 0;
            if (int.TryParse(this.ddlTabellaBase.SelectedValue.ToString(), out cod))
            {
                TestaTabellaBase tab = TestaTabellaBase.GetByPk(cod);
                if (tab != null)
                {
                    // If this changes the value while the flag is false,
                    // ddlOggetto_SelectedValueChanged blanks the mappings of the rows still bound;
                    // LoadGrid below then binds a freshly read list and clears bModified.
                    ddlOggetto.SelectedValue = tab.CodiceOggettoBus;
                    LoadComboCampi();
                }
                LoadGrid();
            }
        }

        private void frm_TabelleBaseOggetti_FormClosed(object sender, System.Windows.Forms.FormClosedEventArgs e)
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = "frm_TabelleBaseOggetti_FormClosed";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ////////////////////////////////////////////////
                rec.SetRecent(ClsFramework.Login, "FORM_LEGAME_TABBASE_OGGETTO_BUS", this.Width, this.Height);
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString(), ClsStrutture.enumTipoErrore.NonBloccante);
            }
        }
        #endregion INIZIALIZZAZIONE

        #region TOOLBAR
        private void tlbAnnullaModifiche_Click(object sender, EventArgs e)
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = "tlbAnnullaModifiche_Click";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ////////////////////////////////////////////////
                LoadTabBase();
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }

        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            // Closing only after a successful save; since Salva clears bModified, FormClosing does
            // not ask again.
            if (Salva(this.ddlTabellaBase.SelectedValue.ToString()))
            {
                this.Close();
            }
        }

        private void tlbSalva_Click(object sender, EventArgs e)
        {
            NomeMetodo = "tlbSalva_Click";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);

            // A failed save has already reported its own error inside Salva, so only the success
            // case is reported here.
            if (Salva(this.ddlTabellaBase.SelectedValue.ToString()))
            {
                // Raised with ERR_875 at the Bloccante level after the save has completed.
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, Utility.clsErrori.enumTipoErrore.ERR_875, ClsStrutture.enumTipoErrore.Bloccante);
            }
        }

        /// <summary>
        /// Takes the table code as a string; when it does not parse as an int, validation, the
        /// confirmation dialog and the header update are skipped and only the field rows are
        /// written.
        /// </summary>
        private bool Salva(string codTabBaseSelectedValue)
        {
            NomeMetodo = "Salva";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Moves focus off the grid before its bound rows are read.
                this.radMenu.Focus();
                // The collection bound by LoadGrid; the rows are the same objects the grid edits.
                ClsCampiTabella_Collection campi = (ClsCampiTabella_Collection)dcGrid.DataSource;


                int cod = 0;
                if (int.TryParse(codTabBaseSelectedValue, out cod))
                {
                    string errore = string.Empty;
                    // A validation failure returns false before anything is written, with the
                    // reason filled into errore.
                    if (!campi.ValidaAssociazioneOggetto(cod, this.ddlOggetto.SelectedValue.ToString(), ref errore))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, errore, ClsStrutture.enumTipoErrore.NonBloccante);
                        return false;
                    }

                    // Nothing is saved unless the modal dialog reports GetProcedi as true.
                    Frm_RichiediPassword frmPass = new Frm_RichiediPassword();
                    frmPass.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.EliminaUO);
                    frmPass.ShowDialog();
                    if (!frmPass.GetProcedi())
                    {
                        // NON VIENE SALVATO
                        frmPass.Dispose();
                        return false;
                    }

                    // The header is written before the rows, so an exception while updating rows
                    // leaves the header saved and bModified still true.
                    clsTabelle tab = clsTabelle.GetByPKStatic(cod);
                    tab.CodiceOggettoBus = this.ddlOggetto.SelectedValue.ToString();
                    tab.Update();

                    frmPass.Dispose();
                }

                // Every row is written, edited or not.
                foreach (ClsCampiTabella item in campi)
                {
                    // A row left unmapped is stored as an empty string, the same value the combo
                    // offers as its first choice.
                    if (item.CampoOggettoBus == null)
                        item.CampoOggettoBus = "";
                    item.Update();
                }
                bModified = false;

                return true;
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
                // Returning false makes the callers cancel the table change or the close.
                return false;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = "btnEsci_Click";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                this.Close();
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }
        #endregion TOOLBAR

        #region LOAD
        private void CaricaTabelleDiBase()
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = "CaricaTabelleDiBase";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ////////////////////////////////////////////////
                this.ddlTabellaBase.DisplayMember = "Descrizione";
                this.ddlTabellaBase.ValueMember = "Codice";
                // The list is ordered by Descrizione, and Codice supplies the value that
                // LoadTabBase and Salva parse as an int.
                this.ddlTabellaBase.DataSource = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }

        private void CaricaOggetti()
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = "CaricaOggetti";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ////////////////////////////////////////////////

                bool bLoadAuto = bCaricaAutomaticamenteOggetti;
                // The previous value is restored afterwards, so this can also run outside Load
                // without leaving handlers suppressed.
                bCaricaAutomaticamenteOggetti = true;

                this.ddlOggetto.DisplayMember = "Descrizione";
                this.ddlOggetto.ValueMember = "Codice";

                // Binding sets a selection, which fires SelectedValueChanged; with the flag true
                // it only reloads the combo choices.
                this.ddlOggetto.DataSource = ClsBusOggetti.GetAllVisibleForCombo(true);

                bCaricaAutomaticamenteOggetti = bLoadAuto;
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }

        /// <summary>
        /// Rebinds the grid to the fields of the selected table and marks the form as unmodified.
        /// </summary>
        public void LoadGrid()
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = "LoadGrid";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ////////////////////////////////////////////////

                SetPreferences();

                int cod = 0;
                if (int.TryParse(this.ddlTabellaBase.SelectedValue.ToString(), out cod))
                {
                    ClsTabellaBase tabBase = new ClsTabellaBase(cod);

                    ClsCampiTabella_Collection lista = GestoreFramework.ClsCampiTabella.GetAllByCodTabella(cod);

                    if (lista != null)
                    {
                        // viene tolto il campo CodiceDitta
                        lista.RemoveAll(x => x.Nome.ToLower().Trim() == "codiceditta");
                        // viene tolto il campo opzionale Importato
                        lista.RemoveAll(x => x.Nome.ToLower().Trim() == "importato");
                    }


                    // A new BindingSource replaces the one bound before, so the previous table's
                    // rows and any unsaved edits to them are dropped.
                    dcGrid = new System.Windows.Forms.BindingSource();
                    grd.MasterTemplate.AutoGenerateColumns = true;
                    // A null list from GetAllByCodTabella is bound as is.
                    dcGrid.DataSource = lista;
                    grd.DataSource = dcGrid;

                    bModified = false;
                }

            }
            catch (Exception ex)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, ex.ToString());
            }
        }
        #endregion LOAD

        #region PREFERENZE

        /// <summary>
        /// Reapplied before each bind because rebinding with AutoGenerateColumns can reset the
        /// grid's layout.
        /// </summary>
        private void SetPreferences()
        {
            ////////////////////////////////////////////////
            //DEVE ESSERE IL PRIMO STATEMENT DI OGNI METODO
            ////////////////////////////////////////////////
            NomeMetodo = "SetPreferences";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ////////////////////////////////////////////////
                grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
                grd.ShowGroupPanel = false;
                grd.MasterTemplate.EnableGrouping = false;
                grd.EnableHotTracking = true;
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }

        #endregion PREFERENZE

        #endregion METODI


        /// <summary>
        /// Runs before the selection moves, so SelectedValue is still the table being left and that
        /// is the one saved.
        /// </summary>
        private void ddlTabellaBase_SelectedIndexChanging(object sender, PositionChangingCancelEventArgs e)
        {
            NomeMetodo = "ddlTabellaBase_SelectedIndexChanging";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!bCaricaAutomaticamenteOggetti && bModified)
                {
                    // There is no option to discard edits: No keeps the current table, and Yes
                    // switches only after a successful save.
                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.ERR_678) == ClsGestioneMessaggi.DialogResultBF.No)
                    {
                        e.Cancel = true;
                    }
                    else
                    {
                        if (!Salva(this.ddlTabellaBase.SelectedValue.ToString()))
                        {
                            e.Cancel = true;
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }

        /// <summary>
        /// Any finished cell edit counts as a change, even one that leaves the value unchanged.
        /// </summary>
        private void grd_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            NomeMetodo = "grd_CellEndEdit";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                bModified = true;
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }

        private void frm_TabelleBaseOggetti_FormClosing(object sender, System.Windows.Forms.FormClosingEventArgs e)
        {
            NomeMetodo = "frm_TabelleBaseOggetti_FormClosing";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Same rule as the table change: No keeps the form open, Yes closes only if the
                // save succeeds.
                if (bModified)
                {
                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.ERR_678) == ClsGestioneMessaggi.DialogResultBF.No)
                    {
                        e.Cancel = true;
                    }
                    else
                    {
                        if (!Salva(this.ddlTabellaBase.SelectedValue.ToString()))
                        {
                            e.Cancel = true;
                        }
                    }
                }
            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }

        /// <summary>
        /// When the user changes the object, every existing mapping is blanked because the old
        /// choices refer to the previous object's fields; the combo choices are then reloaded for
        /// the new object.
        /// </summary>
        private void ddlOggetto_SelectedValueChanged(object sender, EventArgs e)
        {
            NomeMetodo = "ddlOggetto_SelectedValueChanged";
            string NomeMetodoPadre = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                if (!bCaricaAutomaticamenteOggetti)
                {
                    // Assumes LoadGrid has already bound a collection to dcGrid.
                    ClsCampiTabella_Collection campi = (ClsCampiTabella_Collection)dcGrid.DataSource;
                    foreach (ClsCampiTabella campo in campi)
                    {
                        campo.CampoOggettoBus = "";
                        // Set inside the loop, so an empty grid does not count as modified.
                        bModified = true;
                    }
                    grd.MasterTemplate.Refresh();
                }
                LoadComboCampi();
                grd.MasterTemplate.Refresh();

            }
            catch (Exception exc)
            {
                ////////////////////////////////////////////////
                ClsGestioneMessaggi.GeneraErrore(this, NomeMetodoPadre, exc.ToString());
            }
        }

        /// <summary>
        /// Fills the combo column with the fields of the selected object, with an empty entry first
        /// for leaving a table field unmapped; e.g. fields A and B give the choices "", A, B.
        /// </summary>
        private void LoadComboCampi()
        {
            ClsBusOggetti oggetto = new ClsBusOggetti();
            string[] CampiOggetto = oggetto.GetCampiOggettoPerAssociazioneMultifileTabBase(this.ddlOggetto.SelectedValue.ToString());
            // When the call returns null, the column keeps the choices it had before.
            if (CampiOggetto != null)
            {
                List<string> campiOggettoConVuoto = new List<string>();
                campiOggettoConVuoto.Add("");
                campiOggettoConVuoto.AddRange(CampiOggetto);
                GridViewComboBoxColumn gCampo = (GridViewComboBoxColumn)grd.Columns["CampoOggettoBus"];
                gCampo.DataSource = campiOggettoConVuoto;
            }
        }
    }
}
