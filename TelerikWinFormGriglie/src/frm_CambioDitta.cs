/*
 * Lets the logged-in user switch the working ditta to one they hold rights on. On Load, every
 * ditta is read and any whose permission for ClsFramework.Login is PermessoNegato is dropped. The
 * rest are bound to the dropdown, which shows Descrizione, uses Codice as its value and preselects
 * the current ClsFramework.CodiceDitta. Conferma writes the chosen code to gCodiceDitta and clears
 * AziendaBusiness; Annulla only closes.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Cambio della ditta di lavoro dell'utente collegato, tra le ditte su cui ha diritti
    /// </summary>
    public class frm_CambioDitta : TelerikBase
    {
        private const string NomeClasse = "frm_CambioDitta";

        private RadLabel lblDitta;
        private RadDropDownList cmbDitta;
        private RadButton btnConferma;
        private RadButton btnAnnulla;

        public frm_CambioDitta()
        {
            InitializeComponent();
        }

        private void frm_CambioDitta_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_CambioDitta_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                List<ClsDitte> ditte;
                List<ClsDitte> ditteUtente = new List<ClsDitte>();
                // If GetDitte returns false, ditteUtente stays empty and the dropdown offers no
                // ditta.
                if (new ClsDitte(this).GetDitte(out ditte))
                {
                    foreach (ClsDitte ditta in ditte)
                    {
                        if (ClsSecurity.GetPermessoUtenteVersoDitta(ClsFramework.Login, ditta.Codice) != ClsStrutture.enumPermessi.PermessoNegato)
                            ditteUtente.Add(ditta);
                    }
                }
                cmbDitta.DataSource = ditteUtente;
                cmbDitta.DisplayMember = "Descrizione";
                cmbDitta.ValueMember = "Codice";
                // This is set after DataSource and ValueMember, so it is compared with the Codice
                // values. If the current ditta was filtered out, no item matches it.
                cmbDitta.SelectedValue = ClsFramework.CodiceDitta;
            }
            catch (Exception ex)
            {
                // Any failure while loading is reported through GeneraErrore, and the form stays
                // open.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            // With nothing selected, for example when the list is empty, confirming changes no
            // setting and leaves the form open.
            if (cmbDitta.SelectedValue == null)
                return;
            ClsFramework.gCodiceDitta = cmbDitta.SelectedValue.ToString();
            // l'azienda business si ricava di nuovo dalla ditta
            ClsFramework.AziendaBusiness = string.Empty;
            Close();
        }

        private void btnAnnulla_Click(object sender, EventArgs e)
        {
            Close();
        }

        private void InitializeComponent()
        {
            this.lblDitta = new RadLabel();
            this.cmbDitta = new RadDropDownList();
            this.btnConferma = new RadButton();
            this.btnAnnulla = new RadButton();
            this.SuspendLayout();
            // 
            // lblDitta, cmbDitta
            // 
            this.lblDitta.Location = new System.Drawing.Point(12, 15);
            this.lblDitta.Text = "Ditta";
            this.cmbDitta.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbDitta.Location = new System.Drawing.Point(70, 12);
            this.cmbDitta.Name = "cmbDitta";
            this.cmbDitta.Size = new System.Drawing.Size(266, 20);
            this.cmbDitta.TabIndex = 0;
            // 
            // btnConferma, btnAnnulla
            // 
            this.btnConferma.Location = new System.Drawing.Point(158, 48);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(86, 24);
            this.btnConferma.TabIndex = 1;
            this.btnConferma.Text = "&Conferma";
            this.btnConferma.Click += new EventHandler(this.btnConferma_Click);
            this.btnAnnulla.Location = new System.Drawing.Point(250, 48);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(86, 24);
            this.btnAnnulla.TabIndex = 2;
            this.btnAnnulla.Text = "&Annulla";
            this.btnAnnulla.Click += new EventHandler(this.btnAnnulla_Click);
            // 
            // frm_CambioDitta
            // 
            this.AcceptButton = this.btnConferma;
            this.CancelButton = this.btnAnnulla;
            this.ClientSize = new System.Drawing.Size(350, 84);
            this.Controls.Add(this.lblDitta);
            this.Controls.Add(this.cmbDitta);
            this.Controls.Add(this.btnConferma);
            this.Controls.Add(this.btnAnnulla);
            this.FormBorderStyle = FormBorderStyle.FixedDialog;
            this.MaximizeBox = false;
            this.MinimizeBox = false;
            this.Name = "frm_CambioDitta";
            this.StartPosition = FormStartPosition.CenterParent;
            this.Text = "Cambio ditta";
            this.Load += new EventHandler(this.frm_CambioDitta_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
