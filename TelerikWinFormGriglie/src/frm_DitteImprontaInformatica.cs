/*
 * Shows every record returned by ClsASImprontaInfAnagrafiDitte.GetAllCollection in a read-only
 * grid and, from a menu or a double-click, starts actions on the selected record. ReloadGrid
 * fetches the collection, applies the grid settings and binds it; it runs at construction,
 * whenever an edit form opened from here raises currentDittaChanged, and after a successful
 * duplicate. Each row action reads the grid's current row's DataBoundItem as the record and
 * reports a row-selection error to the top panel when there is no current row. The window size is
 * restored on load and saved on close under the same per-login key. Most methods store their name
 * in the inherited NomeMetodo before building the caller label used in error reports.
 */
using GestoreFramework;
using GestoreMessaggi;
using System;
using System.Windows.Forms;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    public partial class frm_DitteImprontaInformatica : TelerikBase
    {
        #region Variabili e Strutture

        /// <summary>
        /// Combined with NomeMetodo by GetChiamante to label which class and method raised an
        /// error.
        /// </summary>
        private const string NomeClasse = "frm_DitteImprontaInformatica";

        /// <summary>
        /// Reads and writes this form's width and height for the current login; Load and FormClosed
        /// must use the same key string for the saved size to come back.
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        /// <summary>
        /// The grid's data source; ReloadGrid replaces the whole object rather than refreshing it,
        /// so edits made elsewhere only appear after a reload.
        /// </summary>
        ClsASImprontaInfAnagrafiDitte_Collection collDitte = new ClsASImprontaInfAnagrafiDitte_Collection();

        #endregion

        #region Costruttori

        /// <summary>
        /// InitializeComponent must run before ReloadGrid because it creates grd; if either throws,
        /// the error goes to the console and the form is still constructed, possibly with an empty
        /// grid.
        /// </summary>
        public frm_DitteImprontaInformatica()
        {
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();

                ReloadGrid();
            }
            catch (Exception ex)
            {
                // Genera errore
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_CONSOLE);
            }
        }
       
        /// <summary>
        /// Public so it can be called from outside as well as from the constructor and the change
        /// handler. If GetAllCollection throws, collDitte keeps its previous value and the grid is
        /// not rebound.
        /// </summary>
        public void ReloadGrid()
        {
            NomeMetodo = "ReloadGrid";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                collDitte = ClsASImprontaInfAnagrafiDitte.GetAllCollection();

                SetPreferences();
                BindToCustomObjects();
            }
            catch (Exception ex)
            {
                // Genera errore
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_CONSOLE);
            }
        }
        /// <summary>
        /// Switches off adding, deleting and editing in the grid, so records change only through
        /// the menu actions; it runs on every reload and setting the same values again has no
        /// further effect.
        /// </summary>
        private void SetPreferences()
        {
            NomeMetodo = "SetPreferences";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                grd.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
                grd.ShowGroupPanel = false;
                grd.MasterTemplate.EnableGrouping = false;

                grd.EnableHotTracking = true;

                grd.AllowAddNewRow = false;
                grd.AllowDeleteRow = false;
                grd.AllowEditRow = false;

            }
            catch (Exception ex)
            {
                // Genera errore
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_CONSOLE);
            }
        }
        /// <summary>
        /// Assigning DataSource on each reload makes the grid show the collection just fetched
        /// instead of the old one.
        /// </summary>
        private void BindToCustomObjects()
        {
            NomeMetodo = "BindToCustomObjects";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                grd.MasterTemplate.AutoGenerateColumns = true;
                grd.DataSource = this.collDitte;
            }
            catch (Exception ex)
            {
                // Genera errore
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_CONSOLE);
            }
        }
        #endregion

        #region Eventi

        #endregion

        #region Gestione Eventi Form
        /// <summary>
        /// Same action as the Apri menu item, so a double-click opens the current row's record.
        /// </summary>
        private void grd_DoubleClick(object sender, EventArgs e)
        {
            this.ApriDitta();
        }

        /// <summary>
        /// Applies the saved size only when GetRecent returns true; otherwise the designer size
        /// stays. Errors here go to a message box, unlike the console reporting used elsewhere.
        /// </summary>
        private void frm_DitteImprontaInformatica_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_DitteImprontaInformatica_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                int w, h;
                if (rec.GetRecent(ClsFramework.Login, "FORM_DITTE_IMPRONTA_INFORMATICA_ELENCO", out w, out h))
                {
                    Width = w;
                    Height = h;
                    this.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_MSGBOX);
            }
        }

        /// <summary>
        /// Stores the size at the moment of closing, so closing through btnEsci or any other way
        /// both save it.
        /// </summary>
        private void frm_DitteImprontaInformatica_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_DitteImprontaInformatica_FormClosed";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                rec.SetRecent(ClsFramework.Login, "FORM_DITTE_IMPRONTA_INFORMATICA_ELENCO", Width, Height);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_MSGBOX);
            }
        }
        #endregion

        #region Gestione Eventi Componenti
        /// <summary>
        /// Close raises FormClosed, which saves the window size.
        /// </summary>
        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// A null code opens the edit form for a new record; it is shown non-modally in the same
        /// MDI parent, and the subscription makes this list reload when that form signals a change.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {

                frm_DittaImprontaInformaticaGestione form = new frm_DittaImprontaInformaticaGestione(null);

                form.MdiParent = this.MdiParent;

                form.WindowState = FormWindowState.Normal;

                form.currentDittaChanged += new EventHandler(frm_currentDittaChanged);
                form.Show();

            }
            catch (Exception ex)
            {
                // Genera errore
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_CONSOLE);
            }
        }

        /// <summary>
        /// Shared by every edit form opened from this list, whether for a new record or an existing
        /// one; each signal reloads the entire collection.
        /// </summary>
        void frm_currentDittaChanged(object sender, EventArgs e)
        {
            ReloadGrid();
        }

        private void btnApri_Click(object sender, EventArgs e)
        {
            this.ApriDitta();
        }

        /// <summary>
        /// Two guards lead to the same selection error: no current row, or a current row with no
        /// bound record. The edit form is modeless, so several can be open at once, each subscribed
        /// to the reload handler.
        /// </summary>
        private void ApriDitta()
        {
            NomeMetodo = "ApriDitta";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (this.grd.MasterView.CurrentRow != null)
                {
                    // A direct cast: if the bound item were of another type it would throw, and
                    // the catch would log it to the console.
                    ClsASImprontaInfAnagrafiDitte ditta = (ClsASImprontaInfAnagrafiDitte)this.grd.MasterView.CurrentRow.DataBoundItem;
                    if (ditta != null)
                    {
                        frm_DittaImprontaInformaticaGestione form = new frm_DittaImprontaInformaticaGestione(ditta.Codice);

                        form.MdiParent = this.MdiParent;

                        form.WindowState = FormWindowState.Normal;

                        form.currentDittaChanged += new EventHandler(frm_currentDittaChanged);
                        form.Show();
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.SELEZIONE_RIGHE, ClsStrutture.enumTipoErrore.A_PANNELLO_SUPERIORE);
                    }
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.SELEZIONE_RIGHE, ClsStrutture.enumTipoErrore.A_PANNELLO_SUPERIORE);
                }
            }
            catch (Exception ex)
            {
                // Genera errore
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_CONSOLE);
            }
        }

        /// <summary>
        /// Asks for confirmation first; a Delete result of zero or more counts as success and
        /// removes only the grid row, without reloading the collection, while a negative result
        /// leaves the row in place.
        /// </summary>
        private void btnElimina_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnElimina_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (this.grd.MasterView.CurrentRow != null)
                {
                    ClsASImprontaInfAnagrafiDitte ditta = (ClsASImprontaInfAnagrafiDitte)this.grd.MasterView.CurrentRow.DataBoundItem;
                    if (ditta != null)
                    {
                        // Assigned before the confirmation and before Delete runs, so the record
                        // has this form as its sender.
                        ditta.senderPerGestore = this;
                        if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.SCEGLI_ELIMINA) == ClsGestioneMessaggi.DialogResultBF.Si)
                        {
                            if (ditta.Delete() >= 0)
                                this.grd.MasterView.CurrentRow.Delete();
                        }
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.SELEZIONE_RIGHE, ClsStrutture.enumTipoErrore.A_PANNELLO_SUPERIORE);
                    }
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.SELEZIONE_RIGHE, ClsStrutture.enumTipoErrore.A_PANNELLO_SUPERIORE);
                }
            }
            catch (Exception ex)
            {
                // Genera errore
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_CONSOLE);
            }
        }

        /// <summary>
        /// After confirmation a modal dialog asks for the new code; on a true result from Duplica a
        /// DITTA_DUPLICATA message goes to the top panel and the list is reloaded so the copy
        /// appears.
        /// </summary>
        private void btnDuplica_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnDuplica_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (this.grd.MasterView.CurrentRow != null)
                {
                    ClsASImprontaInfAnagrafiDitte ditta = (ClsASImprontaInfAnagrafiDitte)this.grd.MasterView.CurrentRow.DataBoundItem;
                    if (ditta != null)
                    {
                        ditta.senderPerGestore = this;
                        if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.SCEGLI_DUPLICA) == ClsGestioneMessaggi.DialogResultBF.Si)
                        {
                            // Overwritten by the dialog's CodiceNew right after the dialog closes.
                            string newCode = "";
                            frm_sceltaNomeDitta frm = new frm_sceltaNomeDitta();
                            frm.ShowDialog();

                            newCode = frm.CodiceNew;

                            // A null or empty code, for example when the dialog is closed without
                            // choosing, ends the action with no message.
                            if (String.IsNullOrEmpty(newCode))
                            {
                                //Codice NO valido, esco
                                return;
                            }
                            // On false neither a message nor a reload happens.
                            if (ditta.Duplica(newCode))
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.DITTA_DUPLICATA, ClsStrutture.enumTipoErrore.A_PANNELLO_SUPERIORE);
                                this.ReloadGrid();
                            }
                            frm.Dispose();
                        }
                    }
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.SELEZIONE_RIGHE, ClsStrutture.enumTipoErrore.A_PANNELLO_SUPERIORE);
                }
            }
            catch (Exception ex)
            {
                // Genera errore
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_CONSOLE);
            }
        }
        #endregion

        /// <summary>
        /// Opens a modeless form for the selected record's code without subscribing to any change
        /// event, so this list is not reloaded afterwards. NomeMetodo here is a free-text label
        /// rather than the method name.
        /// </summary>
        private void btnDuplicaPec_Click(object sender, EventArgs e)
        {
            NomeMetodo = "Duplica Dati pec";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (this.grd.MasterView.CurrentRow != null)
                {
                    ClsASImprontaInfAnagrafiDitte ditta = (ClsASImprontaInfAnagrafiDitte)this.grd.MasterView.CurrentRow.DataBoundItem;
                    if (ditta != null)
                    {
                        frm_DuplicaPec frm = new frm_DuplicaPec(ditta.Codice);

                        frm.MdiParent = this.MdiParent;

                        frm.WindowState = FormWindowState.Normal;

                        frm.Show();
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.SELEZIONE_RIGHE, ClsStrutture.enumTipoErrore.A_PANNELLO_SUPERIORE);
                    }
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, Chiamante, clsErrori.enumTipoErrore.SELEZIONE_RIGHE, ClsStrutture.enumTipoErrore.A_PANNELLO_SUPERIORE);
                }
            }
            catch (Exception ex)
            {
                // Genera errore
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.A_CONSOLE);
            }
        }

    }
}
