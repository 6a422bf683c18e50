/*
 * Shows the log rows of one run for a company in a read-only grid, filtered by outcome type. The
 * Load handler calls LoadCombo, which binds the company, run and warning-type lists and then calls
 * loadGriglia; every later user action (combo change, radio click, refresh button) also ends in
 * loadGriglia, which re-queries clsDiff_log and rebinds grdLog. The form size is restored on load
 * and saved on close through ClsRecent, under the key "FORM_VISUALIZZALOG" and the current login.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using UtilityInterfaccia;
using GestoreFramework;
using GestoreMessaggi;


namespace TorroTia
{
    public partial class Frm_VisualizzaLog : TelerikBase
    {
        #region Variabili
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante to build the caller name used in every error
        /// report.
        /// </summary>
        private const string NomeClasse = "Frm_VisualizzaLog";
        private List<ClsDitte> lstDitte;
        private List<ClsTabcauc> lstCauc;
        private List<ClsBus_CodificaInternaOggetti> lst;
        /// <summary>
        /// Reads the saved window size in the Load handler and stores it again when the form
        /// closes.
        /// </summary>
        public  ClsRecent rec = new ClsRecent();
        #endregion

        /// <summary>
        /// Costruttore della Form
        /// </summary>
        public Frm_VisualizzaLog()
        {
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // An exception here is reported as blocking, but the constructor still returns, so
                // the form can exist without all its controls built.
                InitializeComponent();
            }
            catch (Exception ex)
            {
                //Non posso uscire dalla funzione senza creare la form
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante,
                    "Eccezione nel caricamento della form:" + Environment.NewLine + ex.ToString(),
                    Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }
        private void Frm_Ditte_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Saves width and height under the same key that the Load handler reads back, so
                // the next opening reuses this size.
                rec.SetRecent(
                    ClsFramework.Login,
                    "FORM_VISUALIZZALOG",
                    this.Width,
                    this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,
                                                Chiamante,
                                               ex.ToString(),
                                               Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }

        private void Frm_Ditte_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_VisualizzaLog_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // LoadCombo returns false when the current company is missing or binding fails;
                // the panel is then disabled, so no filter or grid can be used.
                if (!LoadCombo())
                {
                    pnRighePerTipo.Enabled = false;
                }
                // Starts with the "all rows" filter, matching what LoadCombo already selected
                // before it called loadGriglia.
                opTutti.IsChecked = true;
                int altezza, larghezza;
                // When no size has been saved for this login, the size set in the designer is
                // kept.
                if (rec.GetRecent(
                    ClsFramework.Login,
                    "FORM_VISUALIZZALOG",
                    out larghezza,
                    out altezza))
                {
                    this.Width = larghezza;
                    this.Height = altezza;
                    this.CenterToScreen();
                }
                // The warning-type list is hidden at first; loadGriglia shows it again only while
                // the warnings filter is checked.
                cmbAvvertimenti.Visible = false;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,
                                                Chiamante,
                                                ex.ToString(),
                                                Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
        }


        private bool LoadCombo()
        {
            NomeMetodo = "LoadComboDitte";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            VelnoZo.clsGestione_Diff_Log metodi = new VelnoZo.clsGestione_Diff_Log();
            try
            {

                // Clearing the source before rebinding lets DisplayMember and ValueMember be set
                // on an empty list before the new items arrive.
                cmbDitteBusiness.DataSource = null;

                List<ClsBusDitte> lstDitteBusiness = new ClsBusDitte().GetAllCollection();

                if (lstDitteBusiness !=null)
                {
                    cmbDitteBusiness.DisplayMember = "DittaBed";
                    cmbDitteBusiness.ValueMember = "DittaBusiness";
                    cmbDitteBusiness.DataSource = lstDitteBusiness;
                    // Preselects the company held by the framework; if that value is not in the
                    // list, nothing is selected and loadGriglia returns early.
                    cmbDitteBusiness.SelectedValue = ClsFramework.DittaBusiness;
                }



                cmdDataLog.DataSource = null;
                // The run list below is loaded for ClsFramework.DittaBusiness, not for the company
                // chosen in the combo, so a missing framework company stops the whole load with an
                // informational message.
                if (ClsFramework.DittaBusiness == null || ClsFramework.DittaBusiness.Length == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this,
                                                    Chiamante,
                                                    Utility.clsErrori.enumTipoErrore.DittaBusinessObbligatorio,
                                                    Utility.ClsStrutture.enumTipoErrore.INFORMA);
                    return false;
                }


                // Each run item shows its Note and carries Id_Elab as its value; loadGriglia
                // converts that value to an int for the queries.
                cmdDataLog.DataSource = clsDiff_log.GetByDataElabDistinct(ClsFramework.DittaBusiness);

                cmdDataLog.DisplayMember = "Note";
                cmdDataLog.ValueMember = "Id_Elab";

                VelnoZo.clsGestione_Diff_Log alert = new VelnoZo.clsGestione_Diff_Log();
              
                // Binding lists can raise SelectedIndexChanged and so call loadGriglia early; the
                // explicit call two lines below loads the grid once all three combos are bound.
                cmbAvvertimenti.DataSource = alert.get_Alert();
                opTutti.IsChecked = true;
                loadGriglia();
              
                return true;
             }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,
                                                Chiamante,
                                                "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: "
                                                + ex.ToString(),
                                                Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
                return false;
            }
        }

        private void loadGriglia()
        {
            // Both guards leave the grid as it is, without clearing it.
            if (ClsFramework.DittaBusiness == null || ClsFramework.DittaBusiness.Length == 0)
            {
                return;
            }
            if (cmbDitteBusiness.SelectedValue == null)
            {
                return;
            }
            string Dittabusiness = cmbDitteBusiness.SelectedValue.ToString();
            // Doing this first means the warning-type branch below can only run while the warnings
            // filter is checked.
            cmbAvvertimenti.Visible = opAvvertimenti.IsChecked;
            try
            {
                Cursor.Current = Cursors.WaitCursor;
                List<clsDiff_log> lst =null ;
                grdLog.DataSource = null;
                // A warning type must be selected and a run must be chosen; otherwise control
                // falls through to the radio-button branches.
                if (cmbAvvertimenti.Visible && cmbAvvertimenti.SelectedIndex != -1 && cmdDataLog.SelectedValue != null)
                {
                    // Index 0 queries every warning with "W%". A later item is cast to
                    // KeyValuePair<string,string>, so the list from get_Alert must hold such
                    // pairs; its Key is the outcome filter.
                    if (cmbAvvertimenti.SelectedIndex > 0)
                    {
                        KeyValuePair<string, string> alert = (KeyValuePair<string, string>)cmbAvvertimenti.SelectedValue;
                        lst = clsDiff_log.GetByPkEsito(Dittabusiness,Convert.ToInt32(cmdDataLog.SelectedValue), alert.Key);
                    }
                    else
                    {
                        // Unlike the Convert.ToInt32 calls, a direct cast only succeeds when
                        // Id_Elab is a boxed int.
                        lst = clsDiff_log.GetByPkEsito(Dittabusiness,(int)cmdDataLog.SelectedValue, "W%");
                    }
                }
                else
                {
                    // The four checks are independent, so if more than one were checked the last
                    // match would win. When none matches or no run is selected, lst stays null and
                    // the grid ends up empty, because its source was already cleared.
                    if (opTutti.IsChecked && cmdDataLog.SelectedValue != null)
                    {
                        lst = clsDiff_log.GetByPk(Dittabusiness,(int)cmdDataLog.SelectedValue);
                    }
                    if (opInformazioni.IsChecked && cmdDataLog.SelectedValue != null)
                    {
                        lst = clsDiff_log.GetByPkEsito(Dittabusiness,Convert.ToInt32(cmdDataLog.SelectedValue), "I%");
                    }
                    if (opAvvertimenti.IsChecked && cmdDataLog.SelectedValue != null)
                    {
                        lst = clsDiff_log.GetByPkEsito(Dittabusiness,Convert.ToInt32(cmdDataLog.SelectedValue), "W%");
                    }
                    if (opErrori.IsChecked && cmdDataLog.SelectedValue != null)
                    {
                        lst = clsDiff_log.GetByPkEsito(Dittabusiness,Convert.ToInt32(cmdDataLog.SelectedValue), "E%");
                    }
                }
                // The grid columns bind by field name (Id_Elab, NRiga, DataElab, TipoElab, Utente,
                // Esito, Note) to the clsDiff_log items.
                grdLog.DataSource = lst;                                  
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,
                                                "btnSalvaEsci_Click",
                                                "Si è verificata la seguente eccezione nella routine di caricamento combo oggetti del gestionale: "
                                                + ex.ToString(),
                                                Utility.ClsStrutture.enumTipoErrore.BLOCCANTE);
            }
            finally
            {
                // Runs even after an exception, so the wait cursor never stays on screen.
                Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// Wired to the Aggiorna menu button; it only re-runs the query with the current selections
        /// and saves nothing.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            loadGriglia();

        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }


        /// <summary>
        /// Keeps the warning-type list visible only while the warnings filter is checked.
        /// </summary>
        private void opAvvertimenti_CausesValidationChanged(object sender, EventArgs e)
        {
            if (opAvvertimenti.IsChecked)
            {
                cmbAvvertimenti.Visible = true;
            }
            else
            {
                cmbAvvertimenti.Visible = false;
            }

        }

        private void cmdDataLog_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            loadGriglia();
        }

        private void cmbDitteBusiness_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
           
            loadGriglia();
        }

        private void opTutti_MouseClick(object sender, MouseEventArgs e)
        {
            // Setting IsChecked in code makes sure the state is updated before loadGriglia reads
            // it, whatever the control does with the click itself.
            opTutti.IsChecked = true;
            loadGriglia();
        }

        private void opInformazioni_MouseClick(object sender, MouseEventArgs e)
        {
            opInformazioni.IsChecked = true;
            loadGriglia();
        }

        private void opAvvertimenti_MouseClick(object sender, MouseEventArgs e)
        {
            opAvvertimenti.IsChecked = true;
            loadGriglia();
        }

        private void opErrori_MouseClick(object sender, MouseEventArgs e)
        {
            opErrori.IsChecked = true;
            loadGriglia();
        }

        /// <summary>
        /// Choosing another warning type re-queries at once; the choice only matters while the
        /// warnings filter is checked.
        /// </summary>
        private void cmbAvvertimenti_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            loadGriglia();
        }

      
    }
}
