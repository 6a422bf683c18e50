/*
 * Small dialog for one signed file. It shows the file name and, on Apri, extracts the original
 * document from the signed file and opens it with the system's default program. The extracted path
 * is cached in a field, so extraction runs until it succeeds once. Later clicks reopen that same
 * extracted file.
 */
using System;
using System.IO;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Un file firmato (copiato nella cartella temporanea): se ne estrae il documento originario e lo si apre con il programma predefinito
    /// </summary>
    public class frmVisualizzatoreFileFirmato : TelerikBase
    {
        private readonly string pathFileFirmato;
        /// <summary>
        /// Null until an extraction succeeds, and set back to null after a failed one, so the next
        /// click tries again.
        /// </summary>
        private string pathFileOriginario;
        private RadLabel lblFile;
        private RadButton btnApri;
        private RadButton btnChiudi;

        public frmVisualizzatoreFileFirmato(string pathFileFirmato, string cartellaTemporanea)
        {
            this.pathFileFirmato = pathFileFirmato;
            this.lblFile = new RadLabel();
            this.btnApri = new RadButton();
            this.btnChiudi = new RadButton();
            this.SuspendLayout();
            this.lblFile.Location = new System.Drawing.Point(12, 15);
            this.lblFile.Text = Path.GetFileName(pathFileFirmato);
            this.btnApri.Location = new System.Drawing.Point(258, 48);
            this.btnApri.Size = new System.Drawing.Size(86, 24);
            this.btnApri.Text = "&Apri";
            this.btnApri.Click += new EventHandler(this.btnApri_Click);
            this.btnChiudi.Location = new System.Drawing.Point(350, 48);
            this.btnChiudi.Size = new System.Drawing.Size(86, 24);
            this.btnChiudi.Text = "&Chiudi";
            this.btnChiudi.Click += (sender, e) => Close();
            // Esc activates btnChiudi and closes the dialog.
            this.CancelButton = this.btnChiudi;
            this.ClientSize = new System.Drawing.Size(450, 84);
            this.Controls.AddRange(new Control[] { this.lblFile, this.btnApri, this.btnChiudi });
            this.Name = "frmVisualizzatoreFileFirmato";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "File firmato";
            this.ResumeLayout(false);
        }

        private void btnApri_Click(object sender, EventArgs e)
        {
            if (pathFileOriginario == null)
            {
                // On failure nothing is opened and the handler returns; the out path is cleared so
                // the cache stays empty.
                if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(pathFileFirmato, out pathFileOriginario, string.Empty, false))
                {
                    pathFileOriginario = null;
                    return;
                }
            }
            // Reached either right after a successful extraction or with the path cached by an
            // earlier click.
            ClsFramework.ApriFileCartellaConProgrammaPredefinito(pathFileOriginario, true);
        }
    }
}
