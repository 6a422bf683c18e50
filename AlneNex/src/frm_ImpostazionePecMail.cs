/*
 * Lists the configured PEC mail senders in a Telerik grid. The user can tick rows to delete them
 * or to run the PEC mail archiving on them right away. LoadGriglia binds the grid to a freshly
 * fetched ClsMail_Parametri collection and is called again after a delete, a new sender or an
 * edit. For users who are not administrators, the new, edit and delete buttons are disabled, while
 * selecting and processing stay available. The window size is restored per login on load and saved
 * on close through ClsRecent under one key.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls;
using Utility;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using GestoreMessaggi;
using GestoreFramework;
using GestoreFiles;
using TelerikWinFormGriglie;

namespace AlneNex
{
    public partial class frm_ImpostazionePecMail : TelerikBase
    {
        /// <summary>
        /// Passed with NomeMetodo to GetChiamante so that error reports name this form and the
        /// handler that failed.
        /// </summary>
        private const string NomeClasse = "frm_ImpostazionePecMail";
        /// <summary>
        /// The grid's current data source, replaced by each call to LoadGriglia.
        /// </summary>
        ClsMail_Parametri_Collection mittentiColl;

        /// <summary>
        /// Reads and writes the window size per login under the key "FORM_IMPOSTAZIONI_PEC_MAIL".
        /// </summary>
        public ClsRecent rec = new ClsRecent();

        public frm_ImpostazionePecMail()
        {
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_FONDAMENTALE);
            }
        }

        private void frm_ImpostazionePecMail_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_ImpostazionePecMail_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            int W = 0, H = 0;
            try
            {
                LoadGriglia();

                // The size is applied only when a saved size exists for this login. The form is
                // then recentered at its new size.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_PEC_MAIL", out W, out H))
                {
                    this.Width = W;
                    this.Height = H;
                    base.CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_FONDAMENTALE);
            }
        }

        private void LoadGriglia()
        {
            NomeMetodo = "frm_ImpostazionePecMail_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // Only the buttons are disabled. The Selezionata ticks and the process button
                // still work for every user.
                if (!ClsFramework.IsAmministratore)
                {
                    btnElimina.Enabled = false;
                    btnEdit.Enabled = false;
                    btnNuovo.Enabled = false;
                }
                
                GridViewComboBoxColumn c = (GridViewComboBoxColumn)grdMittenti.Columns["Categoria"];
                c.Width = 200;
                c.WrapText = true;
                // The Categoria combo column lists the categories ordered by their description.
                c.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");

                // Fetched again on each call, so the grid shows the result of deletions and dialog
                // edits made through the other handlers.
                mittentiColl = ClsMail_Parametri.GetAllCollection();
                grdMittenti.DataSource = mittentiColl;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_FONDAMENTALE);
            }
        }


        private void frm_ImpostazionePecMail_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_ImpostazionePecMail_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Saved under the same key that Load reads, so the next opening by this login
                // restores the size.
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_PEC_MAIL", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        private void btnSelectAll_Click(object sender, EventArgs e)
        {
            cambiaSeleziona(true);
        }

        private void btnDeselezionaTutti_Click(object sender, EventArgs e)
        {
            cambiaSeleziona(false);
        }

        /// <summary>
        /// Sets the Selezionata cell of every row to the given value. Any exception ends the loop
        /// silently, and the remaining rows keep their old value.
        /// </summary>
        private void cambiaSeleziona(bool bSelezione)
        {
            try
            {
                for (int s = 0; s < grdMittenti.Rows.Count; s++)
                {
                    grdMittenti.Rows[s].Cells["Selezionata"].Value = bSelezione ;
                }
            }
            catch (Exception) { }
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnElimina_Click(object sender, EventArgs e)
        {
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // EndEdit commits the cell currently being edited, so the last tick is already in
                // the cell value read below.
                grdMittenti.EndEdit();
                ClsMail_Parametri_Collection selectColl = new ClsMail_Parametri_Collection();
                foreach (GridViewRowInfo r in grdMittenti.Rows)
                {
                    bool selectedOk = false;
                    if (r.Cells["Selezionata"].Value != null)
                    {
                        // The cell value is read through its text. "True" parses to true, and
                        // anything that cannot be parsed leaves false, so only ticked rows are
                        // collected.
                        bool.TryParse(r.Cells["Selezionata"].Value.ToString(), out selectedOk);
                        if (selectedOk)
                        {
                            selectColl.Add((ClsMail_Parametri)r.DataBoundItem);
                        }
                    }
                }
                if (selectColl.Count > 0)
                {
                    // The confirmation shows how many senders will be deleted. Any answer other
                    // than no goes ahead.
                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.ATTENZIONE_MAIL_CONTATTI_ELIMINAZIONE, selectColl.Count.ToString()) != ClsGestioneMessaggi.DialogResultBF.no)
                    {

                        string risultato = "";
                        foreach (ClsMail_Parametri c in selectColl)
                        {
                            // Each selected sender is deleted on its own. The grid is reloaded
                            // once, after all the deletions.
                            c.Delete(out risultato);
                        }
                        LoadGriglia();
                    }
                }
                else
                {
                    // With nothing ticked, the user gets an error instead of a confirmation.
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante,  
                        clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_NON_TROVATI_ELEMENTI_SELEZIONATI), ClsStrutture.enumTipoErrore.ERRORE_FONDAMENTALE);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_FONDAMENTALE);
            }

        }

        private void btnElabora_Click(object sender, EventArgs e)
        {
            ClsMail_Parametri_Collection selectColl = new ClsMail_Parametri_Collection();
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Commits a pending tick before the rows are read, as in btnElimina_Click.
                grdMittenti.EndEdit();
                foreach (GridViewRowInfo r in grdMittenti.Rows)
                {
                    bool selectedOk = false;
                    if (r.Cells["Selezionata"].Value != null)
                    {
                        bool.TryParse(r.Cells["Selezionata"].Value.ToString(), out selectedOk);
                        if (selectedOk)
                        {
                            selectColl.Add((ClsMail_Parametri)r.DataBoundItem);
                        }
                    }
                }
                // An empty selection becomes null, which is the same value the batch launcher
                // passes for this argument.
                if (selectColl.Count == 0) selectColl = null;

                string nomeFile = "";
                string path = "";
                // Only the date part goes into the file name. The time is read into path and not
                // used again.
                ClsHelper.GetDataCompleta(ref nomeFile, ref path);
                // Same naming as the batch launcher's log: "ErroriStartBatch_" plus the date, with
                // slashes as underscores and colons removed. A manual run and a batch run on the
                // same date therefore use the same file name.
                nomeFile = nomeFile.Replace("/", "_").Replace(":", "");
                string errorLog = "ErroriStartBatch_" + nomeFile + ".txt";
                string dir = System.IO.Path.Combine(ClsFramework.PathApplicazione, ClsFramework.GetCartellaLog);
                string result = "", msg = "";
                string pathFile = "";
                string messaggioCompleto = "";

                // Same call shape as the batch path. It uses the application log folder as the
                // working folder, mode "I", no dates, 0 days and the ticked senders.
                if (!clsArchiviaEmailPec.ReadMailPec(
                    dir, 
                    "I", 
                    null, null, 0, 
                    selectColl,
                    ref result, ref msg))
                {
                    // Both outcomes write the same file in the same folder and differ only in the
                    // header. The body is result; msg is not written.
                    messaggioCompleto = "LOG ELABORAZIONE BATCH TERMINATA IN ERRORE" + Environment.NewLine + nomeFile + Environment.NewLine + result;
                    ClsGestoreFiles.ScriviFile(dir, errorLog, messaggioCompleto, true, ref pathFile);
                }
                else
                {
                    messaggioCompleto = "LOG ELABORAZIONE BATCH " + Environment.NewLine + nomeFile + Environment.NewLine + result;
                    ClsGestoreFiles.ScriviFile(dir, errorLog, messaggioCompleto, true, ref pathFile);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_FONDAMENTALE); 
            }
        }

        private void grdMittenti_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            // Every column except Selezionata refuses editing, so rows can be ticked but not
            // changed in the grid.
            if (e.Column.Name != "Selezionata") e.Cancel = true;
        }

        private void btnNuovo_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovo_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // A new, empty ClsMail_Parametri is edited in a modal dialog. The grid is reloaded
                // once the dialog closes, whatever the user did in it.
                frmImpostazioniPecGestione g = new frmImpostazioniPecGestione(new ClsMail_Parametri());
                g.ShowDialog();
                LoadGriglia();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_FONDAMENTALE);
            }
        }

        private void btnEdit_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovo_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Requires at least one row and a current row with a bound ClsMail_Parametri.
                // Otherwise the click does nothing.
                if (grdMittenti.Rows.Count() > 0 && (ClsMail_Parametri)grdMittenti.CurrentRow.DataBoundItem != null)
                {
                    frmImpostazioniPecGestione g = new frmImpostazioniPecGestione((ClsMail_Parametri)grdMittenti.CurrentRow.DataBoundItem);
                    g.ShowDialog();
                    LoadGriglia();
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_FONDAMENTALE);
            }
        }
    }
}
