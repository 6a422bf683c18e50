/*
 * Lets the user pick a source folder, an XML mapping file, a category and an import option, then
 * runs the bulk archive through ClsArchiviazioneMassiva.ArchiviazioneMassiva. On load it fills the
 * category list and restores, per login, the last window size and the last two paths through the
 * shared rec object. Elabora checks the inputs, runs the job, shows its log and stores the two
 * paths. Closing the form stores the window size under the key that load reads back.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Windows.Forms;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Utility;
using GestoreFramework;
using GestoreMessaggi;

namespace LanviRa
{
    public partial class frm_Impostazioni : TelerikBase
    {
        #region Enumeratori

        /// <summary>
        /// Joined with the method name by GetChiamante to label the errors that the catch blocks
        /// report.
        /// </summary>
        private const string NomeClasse = "frm_Impostazioni";        
        

        /// <summary>
        /// Shared by load, Elabora and close, so values are always read and written under
        /// ClsFramework.Login.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        #endregion

        #region Eventi

        public frm_Impostazioni()
        {
            InitializeComponent();
        }

        private void frm_Impostazioni_Load(object sender, EventArgs e)
        {
            
            NomeMetodo = "frm_Impostazioni_Load";
            // Built before the try so that the catch block can name where the error came from.
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            TestaCategoria tcTal;
            List<TestaCategoria> tcList;

            try
            {

                tcTal = new TestaCategoria(this);

                // These members are set before DataSource, so each item shows Descrizione and
                // SelectedValue returns Codice, which btnElabora_Click parses as an int.
                this.cmbCategoria.DisplayMember = "Descrizione";
                this.cmbCategoria.ValueMember = "Codice";
                tcList = ClsCategoria.GetTestateVisibiliOrderBy("Descrizione", true);
                cmbCategoria.DataSource = tcList;




                string s=string.Empty;

                int altezza = 0;
                int larghezza = 0;

                    // When no saved size exists, the form keeps its designer size of 592x286 and
                    // its default position.
                    if (rec.GetRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_IMPOSTAZIONI", out larghezza, out altezza))
                {
                    this.Width = larghezza;
                    this.Height = altezza;
                    CenterToScreen(); // non  modificare le istruzioni tra ClsRecent e CenterToScreen
                }

                // These keys are the same ones written after a run in btnElabora_Click; with no
                // saved record the boxes stay empty.
                ClsRecent rec1 = rec.RecuperaRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_SORGENTI");
                if (rec1 != null)
                    this.txtPathSorgenti.Text = rec1.Valore;

                ClsRecent rec2 = rec.RecuperaRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_XML");
                if (rec2 != null)
                    this.txtPathFileMappatura.Text = rec2.Valore;           

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }

        private void btnSelezionaFileXml_Click(object sender, EventArgs e)
        {

            NomeMetodo = "btnSelezionaFileXml_Click";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try 
	        {
                OpenFileDialog o = new OpenFileDialog();
                o.Title = "Seleziona File di mappattura";
                o.Filter = " (*.xml)|*.xml|All files (*.*)|*.*";                
                // FilterIndex is 1-based, so the XML filter is selected first.
                o.FilterIndex = 1;
                o.RestoreDirectory = true;

                if (o.ShowDialog() == DialogResult.OK)
                {                    
                    this.txtPathFileMappatura.Text = o.FileName;
                }
	        }
	        catch (Exception ex)
	        {
		        ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Fatale);
	        }
        }

        private void btnSelezionaPathSorgenti_Click(object sender, EventArgs e)
        {
            // On cancel the text box keeps its previous value.
            if(folderBrowserDialog1.ShowDialog()== DialogResult.OK)
            {
                this.txtPathSorgenti.Text = folderBrowserDialog1.SelectedPath;
            }
        }
        #endregion

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnElabora_Click(object sender, EventArgs e)
        {
            // Checks run in order and each failure shows one error and stops; text made only of
            // spaces counts as empty.
            if (string.IsNullOrEmpty(txtPathSorgenti.Text.Trim()))
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.cpp_err_600);
            }
            else if (string.IsNullOrEmpty(txtPathFileMappatura.Text.Trim()))
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.cpp_err_601);
            }
            else if (cmbCategoria.SelectedIndex == -1)
            {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.cpp_err_602);
            }
            else
            {
                int categoria = 0;
                // A category whose Codice is not an integer, e.g. "A1", gives error 603 and no
                // run.
                if(int.TryParse(cmbCategoria.SelectedValue.ToString(), out categoria)==false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.cpp_err_603);
                }
                else
                {
                    string log = "";
                    // The archive runs on the UI thread, so the form does not respond until it
                    // returns.
                    Cursor.Current = Cursors.WaitCursor;
                    // The three radio buttons share one container and exclude each other, so when
                    // Archivia is chosen both the Scarta and Aggiorna flags are passed as false.
                    ClsArchiviazioneMassiva.ArchiviazioneMassiva(txtPathSorgenti.Text, txtPathFileMappatura.Text, categoria, optScartaSeNomeFileEsistente.Checked, optAggiorna.Checked, chkMantieniFile.Checked, out log);
                    Cursor.Current = Cursors.Default;                  
                    // A non-empty log opens in a separate non-modal window; an empty log gives
                    // error 604.
                    if(log!="")
                    {
                        frmVisulaizzaLog frm_log = new frmVisulaizzaLog(log);
                        frm_log.Show();
                    }
                    else
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.cpp_err_604);
                    }
                    // Paths are saved after every run that reaches the archive call, whatever the
                    // log says.
                    rec.AggiornaRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_SORGENTI", this.txtPathSorgenti.Text);
                    rec.AggiornaRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_XML",  this.txtPathFileMappatura.Text);
                }
            }

                    
        }

        private void frm_Impostazioni_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_Impostazioni_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {                
                // Saves the size even when the window was resized, so the next load reopens at
                // that size.
                bool esito = rec.SetRecent(ClsFramework.Login, "FORM_ARCHIVIAZIONE_MASSIMA_IMPOSTAZIONI", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString());
            }
        }



    }
}
