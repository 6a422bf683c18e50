/*
 * Read-only dialog that shows a text file. The constructor stores the path; on Load the caption is
 * set to that path and the file's whole text is read into a multiline box.
 */
using System;
using System.IO;
using System.Windows.Forms;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Visualizza il contenuto di un file di testo (log di elaborazione)
    /// </summary>
    public class frm_VisualizzaFile : TelerikBase
    {
        private const string NomeClasse = "frm_VisualizzaFile";

        private readonly string pathFile;
        private RadTextBox txtFile;
        private RadButton btnChiudi;

        public frm_VisualizzaFile(string pathFile)
        {
            this.pathFile = pathFile;
            InitializeComponent();
        }

        private void frm_VisualizzaFile_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_VisualizzaFile_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                Text = pathFile;
                // A missing file leaves the box empty with no message, while read errors such as a
                // locked file are reported.
                if (File.Exists(pathFile))
                    txtFile.Text = File.ReadAllText(pathFile);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnChiudi_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Anchors let the text box grow with the window while the close button stays in the
        /// bottom-right corner.
        /// </summary>
        private void InitializeComponent()
        {
            this.txtFile = new RadTextBox();
            this.btnChiudi = new RadButton();
            this.SuspendLayout();
            // 
            // txtFile
            // 
            this.txtFile.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.txtFile.Location = new System.Drawing.Point(12, 12);
            this.txtFile.Multiline = true;
            this.txtFile.Name = "txtFile";
            this.txtFile.ReadOnly = true;
            this.txtFile.ScrollBars = ScrollBars.Both;
            this.txtFile.Size = new System.Drawing.Size(660, 400);
            this.txtFile.TabIndex = 0;
            // 
            // btnChiudi
            // 
            this.btnChiudi.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnChiudi.Location = new System.Drawing.Point(586, 420);
            this.btnChiudi.Name = "btnChiudi";
            this.btnChiudi.Size = new System.Drawing.Size(86, 24);
            this.btnChiudi.TabIndex = 1;
            this.btnChiudi.Text = "&Chiudi";
            this.btnChiudi.Click += new EventHandler(this.btnChiudi_Click);
            // 
            // frm_VisualizzaFile
            // 
            this.CancelButton = this.btnChiudi;
            this.ClientSize = new System.Drawing.Size(684, 456);
            this.Controls.Add(this.txtFile);
            this.Controls.Add(this.btnChiudi);
            this.Name = "frm_VisualizzaFile";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Load += new EventHandler(this.frm_VisualizzaFile_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
