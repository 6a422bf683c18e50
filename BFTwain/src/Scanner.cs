using System;
using System.Windows.Forms;

namespace BF_Twain
{
    /// <summary>
    /// Ingresso di BF_Twain per i programmi: parametri dello scanner e acquisizione dei documenti
    /// </summary>
    public class Scanner
    {
        /// <summary>
        /// Documenti acquisiti e salvati: gli argomenti sono ScannerEventArgs con i file scritti
        /// </summary>
        public event EventHandler ScanCompleted;

        /// <summary>
        /// Apre la gestione dei profili dello scanner nella finestra MDI indicata
        /// </summary>
        public void ParametriScanner(Form mdiParent)
        {
            BF_Twain.ParametriScanner frm = new BF_Twain.ParametriScanner();
            frm.MdiParent = mdiParent;
            frm.Show();
        }

        /// <summary>
        /// Apre l'acquisizione dallo scanner; i documenti si salvano nella cartella path (se vuota, la si chiede al salvataggio)
        /// </summary>
        public void Acquisisci(Form mdiParent, string path)
        {
            ImpostaScanner frm = new ImpostaScanner(path);
            frm.ImmagineSalvata += new EventHandler(frm_ImmagineSalvata);
            frm.MdiParent = mdiParent;
            frm.Show();
        }

        private void frm_ImmagineSalvata(object sender, EventArgs e)
        {
            if (ScanCompleted != null)
            {
                ScanCompleted(this, e);
            }
        }
    }
}
