/*
 * Lets the user manage Outlook mapping records, where each record ties a category to an incoming
 * or outgoing email type. On load the category drop-down and the grid are filled, then the form
 * size saved for the current login is restored. On close the size is stored again under the same
 * key. Inserts and deletes act at once in their handlers and then reload the grid. The toolbar
 * handlers cast grGrid.DataSource back to ClsOutlook_Mappatura_Testata_Collection, so the grid
 * must stay bound to that type, as LoadGriglia does.
 */
using System;
using System.Windows.Forms;
using GestoreMessaggi;
using GestoreFramework;


namespace TelerikWinFormGriglie
{
    public partial class frmImpostazioniOutlook : UtilityInterfaccia.TelerikBase 
    {
        /// <summary>
        /// Combined with NomeMetodo by GetChiamante to build the caller name passed to the error
        /// reports.
        /// </summary>
        private const string NomeClasse = "frmImpostazioniOutlook";        

        /// <summary>
        /// Holds the collection currently bound to the grid; LoadGriglia replaces it on every
        /// reload.
        /// </summary>
        ClsOutlook_Mappatura_Testata_Collection outlookTestata = new ClsOutlook_Mappatura_Testata_Collection();

        public ClsRecent rec = new ClsRecent();
        
        public frmImpostazioniOutlook()
        {
            InitializeComponent();
        }
        /// <summary>
        /// Shows Descrizione and uses Codice as the value, sorted by description; cmdAggiungi_Click
        /// parses that value as the category code. On an exception it reports an ERRORE and returns
        /// false, but the Load handler ignores the result.
        /// </summary>
        private bool LoadComboCategoria()
        {
            NomeMetodo = "LoadComboCategoria";
            string NomeChiamante = GetChiamante(NomeClasse, NomeMetodo);
            
            try
            {
                TestaCategoria testaCategoria = new TestaCategoria(this);
                ddlcategorie.Width = 200;
                ddlcategorie.DisplayMember = "Descrizione";
                ddlcategorie.ValueMember = "Codice";
                ddlcategorie.DataSource = ClsCategoria.GetTestateOrderBy("Descrizione");
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(
                                              this,
                                              NomeChiamante
                                              , ex.ToString()
                                              , Utility.ClsStrutture.enumTipoErrore.ERRORE);
                return false;
            }}
        /// <summary>
        /// Rebinds the grid to a fresh collection of every mapping; exceptions are not caught here
        /// and reach the caller.
        /// </summary>
        private void LoadGriglia()
        {            
            outlookTestata = ClsOutlook_Mappatura_Testata.GetAllCollection();
            grGrid.DataSource = outlookTestata; 
        }
        private void frmImpostazioniOutlook_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frmImpostazioniOutlook_Load";
            string NomeChiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                LoadComboCategoria();
                LoadGriglia();

                string sResult = string.Empty;
                int width;
                int height;
                // Returns true only when a size was stored earlier under this login and key; the
                // key must match the one used in FormClosed.
                if (rec.GetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK", out width, out  height))
                {
                    this.Width = width;
                    this.Height = height;
                    this.CenterToScreen();

                }
            }
            catch (Exception ex)
            {
                // A load failure is reported as a WARNING, and the form stays open with whatever
                // was loaded before the failure.
                ClsGestioneMessaggi.GeneraErrore(
                                              this,
                                              NomeChiamante

                                              , ex.ToString()
                                              , Utility.ClsStrutture.enumTipoErrore.WARNING);
            }
            
        }

        private void frmImpostazioniOutlook_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmImpostazioniOutlook_FormClosed"; string NomeChiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Saves the final size so the next Load can restore it.
                rec.SetRecent(ClsFramework.Login, "FORM_IMPOSTAZIONI_OUTLOOK", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this,

                                              NomeChiamante
                                              , ex.ToString()
                                              , Utility.ClsStrutture.enumTipoErrore.WARNING);
            }
        }

        private void cmdAggiungi_Click(object sender, EventArgs e)
        {

            // With no category selected, the click does nothing.
            if (ddlcategorie.SelectedValue != null)
            {
                int codice = 0;
                
                
                string txt = ddlcategorie.SelectedValue.ToString();
                // For example, a selected value of "7" gives category 7, while a value that is not
                // a number is silently skipped.
                if (int.TryParse(txt, out codice))
                {
                    ClsOutlook_Mappatura_Testata nuova = new ClsOutlook_Mappatura_Testata();
                    nuova.Codicecategoria = codice;
                    // Ingresso is checked by default, so INGRESSO is used unless Uscita is chosen.
                    if (optUscita.Checked)
                    {
                        nuova.TipoEmail = "USCITA";
                    }
                    else
                    {
                        nuova.TipoEmail = "INGRESSO";
                    }
                    string Errore = "";
                    // On failure the store's message is shown and the grid is not reloaded.
                    if (!nuova.Insert(out Errore))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this,

                                              "", Errore, Utility.ClsStrutture.enumTipoErrore.WARNING);
                        return;
                    }
                    LoadGriglia();
                }


            }
        }

        private void tlbCancella_Click(object sender, EventArgs e)
        {
            ClsOutlook_Mappatura_Testata_Collection source = (ClsOutlook_Mappatura_Testata_Collection)grGrid.DataSource;

            // These guards keep CurrentRow from being read on an unbound or empty grid.
            if (source == null)
            {
                return;
            }
            if (source.Count == 0)
            {
                return;
            }
            // Only the current row is deleted, even though the grid allows multiple selection.
            ClsOutlook_Mappatura_Testata deleting = (ClsOutlook_Mappatura_Testata)grGrid.CurrentRow.DataBoundItem;
            
            string Errore = "";
            if (!deleting.Delete(out Errore))
            {
                ClsGestioneMessaggi.GeneraErrore(this,

                                              "", Errore, Utility.ClsStrutture.enumTipoErrore.WARNING);
                return;
            }
            LoadGriglia();
        }

        private void tlbEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Inserts and deletes are already applied in their own handlers, so this only closes the
        /// form.
        /// </summary>
        private void tlbSalvaEdEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void tlbViewCampi_Click(object sender, EventArgs e)
        {
            ClsOutlook_Mappatura_Testata_Collection source = (ClsOutlook_Mappatura_Testata_Collection)grGrid.DataSource;

            if (source == null)
            {
                return;
            }
            if (source.Count == 0)
            {
                return;
            }
            // The field dialog is modal; the grid is reloaded after it closes so its edits show,
            // then the dialog is disposed.
            frmImpostazioniOutlookCampi frm = new frmImpostazioniOutlookCampi((ClsOutlook_Mappatura_Testata)grGrid.CurrentRow.DataBoundItem);
            frm.ShowDialog();
            LoadGriglia();
            frm.Dispose();
        }

        private void btnDefultbusiess_Click(object sender, EventArgs e)
        {
            ClsOutlook_Mappatura_Testata_Collection source = (ClsOutlook_Mappatura_Testata_Collection)grGrid.DataSource;

            if (source == null)
            {
                return;
            }
            if (source.Count == 0)
            {
                return;
            }
            // Unlike the field dialog, the grid is not reloaded after this dialog closes.
            frmImpostazioniBusinessDefault frm = new frmImpostazioniBusinessDefault((ClsOutlook_Mappatura_Testata)grGrid.CurrentRow.DataBoundItem);
            frm.ShowDialog();
            frm.Dispose();
        }
    }
}
