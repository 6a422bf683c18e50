/*
 * Picker form for the profile named in the constructor. The constructor lists, in a multi-select
 * list, the logins that ClsUtenti.GetUtentiTranneCorrente returns for ClsFramework.Login. Conferma
 * fills ltUtentiSelezionati from the selected item texts and closes the form. Any other way of
 * closing leaves the field null, so a caller can tell an abort (null) from a confirmed empty
 * selection (empty list).
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using GestoreFramework;
using UtilityInterfaccia;

namespace BF_Twain
{
    /// <summary>
    /// Scelta degli utenti (tranne quello collegato) a cui propagare un profilo dello scanner
    /// </summary>
    public class frmSelezionaUtenti : TelerikBase
    {
        /// <summary>Login degli utenti scelti; null se la scelta è annullata</summary>
        public List<string> ltUtentiSelezionati = null;

        private RadLabel lblProfilo;
        private RadListControl lstUtenti;
        private RadButton btnConferma;
        private RadButton btnAnnulla;

        public frmSelezionaUtenti(string descrizioneProfilo)
        {
            InitializeComponent();
            lblProfilo.Text = "Utenti a cui propagare il profilo '" + descrizioneProfilo + "':";

            List<ClsUtenti> utenti;
            // The out list is read only when the call returns true; on false the list stays empty.
            if (new ClsUtenti(this).GetUtentiTranneCorrente(ClsFramework.Login, out utenti))
            {
                foreach (ClsUtenti u in utenti)
                {
                    lstUtenti.Items.Add(u.Login);
                }
            }
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            ltUtentiSelezionati = new List<string>();
            foreach (RadListDataItem item in lstUtenti.SelectedItems)
            {
                ltUtentiSelezionati.Add(item.Text);
            }
            Close();
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void InitializeComponent()
        {
            this.lblProfilo = new RadLabel();
            this.lstUtenti = new RadListControl();
            this.btnConferma = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            // 
            // lblProfilo
            // 
            this.lblProfilo.AutoSize = true;
            this.lblProfilo.Location = new Point(12, 12);
            this.lblProfilo.Name = "lblProfilo";
            // 
            // lstUtenti
            // 
            this.lstUtenti.Anchor = AnchorStyles.Top | AnchorStyles.Bottom | AnchorStyles.Left | AnchorStyles.Right;
            this.lstUtenti.Location = new Point(12, 36);
            this.lstUtenti.Name = "lstUtenti";
            this.lstUtenti.SelectionMode = SelectionMode.MultiExtended;
            this.lstUtenti.Size = new Size(300, 220);
            this.lstUtenti.TabIndex = 0;
            // 
            // btnConferma
            // 
            this.btnConferma.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnConferma.Location = new Point(132, 266);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new Size(85, 24);
            this.btnConferma.TabIndex = 1;
            this.btnConferma.Text = "Conferma";
            this.btnConferma.Click += new EventHandler(this.btnConferma_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Anchor = AnchorStyles.Bottom | AnchorStyles.Right;
            this.btnAnnulla.Location = new Point(227, 266);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new Size(85, 24);
            this.btnAnnulla.TabIndex = 2;
            this.btnAnnulla.Text = "Annulla";
            this.btnAnnulla.Click += new EventHandler(this.btnAnnulla_Click);
            // 
            // frmSelezionaUtenti
            // 
            this.ClientSize = new Size(324, 302);
            this.Controls.Add(this.lblProfilo);
            this.Controls.Add(this.lstUtenti);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.btnAnnulla);
            this.Name = "frmSelezionaUtenti";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Propaga profilo";
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
