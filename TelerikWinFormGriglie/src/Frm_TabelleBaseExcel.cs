/*
 * Lets the user pick a base table and either generate its Excel template or import a filled-in
 * workbook. Load fills the drop-down with table headers ordered by description and keyed by
 * Codice. Crea modello loads the full table by that code and hands it to
 * ClsUtilityInterfaccia.CreazioneModelloExcel. Importa passes the typed file path, the login, the
 * company code and the form title to ClsUtilityInterfaccia.Importazione. Each handler reports
 * exceptions through ClsGestioneMessaggi instead of letting them escape.
 */
using System;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Tabelle di base ed Excel: crea il modello Excel di una tabella di base e ne importa i dati da un foglio compilato
    /// </summary>
    public class Frm_TabelleBaseExcel : TelerikBase
    {
        private const string NomeClasse = "Frm_TabelleBaseExcel";

        private RadLabel lblTabellaBase;
        private RadDropDownList cmbTabellaBase;
        private RadButton btnCreaModello;
        private RadLabel lblFile;
        private RadTextBox txtFile;
        private RadButton btnSfoglia;
        private RadCheckBox chkSovrascrivi;
        private RadButton btnImporta;
        private RadButton btnEsci;

        public Frm_TabelleBaseExcel()
        {
            InitializeComponent();
        }

        private void Frm_TabelleBaseExcel_Load(object sender, EventArgs e)
        {
            NomeMetodo = "Frm_TabelleBaseExcel_Load";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Stores this form in the static senderStatico field of ClsUtilityInterfaccia on
                // every load.
                ClsUtilityInterfaccia.senderStatico = this;
                cmbTabellaBase.DisplayMember = "Descrizione";
                cmbTabellaBase.ValueMember = "Codice";
                // DisplayMember and ValueMember are set before DataSource, so the binding uses
                // them straight away.
                cmbTabellaBase.DataSource = ClsTabellaBase.GetTestateTabellaBaseOrderBy("Descrizione");
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnCreaModello_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnCreaModello_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Nothing happens when no table is selected or when the table cannot be loaded by
                // its code.
                if (cmbTabellaBase.SelectedValue == null)
                    return;
                ClsTabellaBase clsTabBase = new ClsTabellaBase(this);
                // SelectedValue holds the table code given by ValueMember, converted to int.
                if (!clsTabBase.ValorizzaClasseTabellaByCodice(Convert.ToInt32(cmbTabellaBase.SelectedValue)))
                    return;
                string pathGenerato;
                // A new Excel interop application is created on each click and handed to the
                // template builder.
                ClsUtilityInterfaccia.CreazioneModelloExcel(clsTabBase, new Microsoft.Office.Interop.Excel.ApplicationClass(), null, null, null, string.Empty, out pathGenerato);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnSfoglia_Click(object sender, EventArgs e)
        {
            using (OpenFileDialog dlg = new OpenFileDialog())
            {
                // Only .xls and .xlsx files are offered; a cancelled dialog leaves the path
                // unchanged.
                dlg.Filter = "Excel (*.xls;*.xlsx)|*.xls;*.xlsx";
                if (dlg.ShowDialog(this) == DialogResult.OK)
                    txtFile.Text = dlg.FileName;
            }
        }

        private void btnImporta_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnImporta_Click";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The path goes through exactly as typed in txtFile, along with the Sovrascrivi
                // check box state. The drop-down selection is not among the arguments. A new Excel
                // application is created on each click.
                ClsUtilityInterfaccia.Importazione(txtFile.Text, ClsFramework.Login, ClsFramework.CodiceDitta, Text,
                    new Microsoft.Office.Interop.Excel.ApplicationClass(), null, null, null, chkSovrascrivi.Checked, true);
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            Close();
        }

        /// <summary>
        /// Wires each button's Click and the Load handler. The drop-down style allows only listed
        /// items, with no free text.
        /// </summary>
        private void InitializeComponent()
        {
            this.lblTabellaBase = new RadLabel();
            this.cmbTabellaBase = new RadDropDownList();
            this.btnCreaModello = new RadButton();
            this.lblFile = new RadLabel();
            this.txtFile = new RadTextBox();
            this.btnSfoglia = new RadButton();
            this.chkSovrascrivi = new RadCheckBox();
            this.btnImporta = new RadButton();
            this.btnEsci = new RadButton();
            this.SuspendLayout();
            // 
            // lblTabellaBase, cmbTabellaBase, btnCreaModello
            // 
            this.lblTabellaBase.Location = new System.Drawing.Point(12, 15);
            this.lblTabellaBase.Text = "Tabella di base";
            this.cmbTabellaBase.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.cmbTabellaBase.Location = new System.Drawing.Point(110, 12);
            this.cmbTabellaBase.Name = "cmbTabellaBase";
            this.cmbTabellaBase.Size = new System.Drawing.Size(280, 20);
            this.cmbTabellaBase.TabIndex = 0;
            this.btnCreaModello.Location = new System.Drawing.Point(400, 10);
            this.btnCreaModello.Name = "btnCreaModello";
            this.btnCreaModello.Size = new System.Drawing.Size(130, 24);
            this.btnCreaModello.TabIndex = 1;
            this.btnCreaModello.Text = "Crea &modello Excel";
            this.btnCreaModello.Click += new EventHandler(this.btnCreaModello_Click);
            // 
            // lblFile, txtFile, btnSfoglia, chkSovrascrivi, btnImporta
            // 
            this.lblFile.Location = new System.Drawing.Point(12, 55);
            this.lblFile.Text = "File Excel";
            this.txtFile.Location = new System.Drawing.Point(110, 52);
            this.txtFile.Name = "txtFile";
            this.txtFile.Size = new System.Drawing.Size(280, 20);
            this.txtFile.TabIndex = 2;
            this.btnSfoglia.Location = new System.Drawing.Point(400, 50);
            this.btnSfoglia.Name = "btnSfoglia";
            this.btnSfoglia.Size = new System.Drawing.Size(30, 24);
            this.btnSfoglia.TabIndex = 3;
            this.btnSfoglia.Text = "...";
            this.btnSfoglia.Click += new EventHandler(this.btnSfoglia_Click);
            this.chkSovrascrivi.Location = new System.Drawing.Point(110, 82);
            this.chkSovrascrivi.Name = "chkSovrascrivi";
            this.chkSovrascrivi.TabIndex = 4;
            this.chkSovrascrivi.Text = "Sovrascrivi i dati presenti";
            this.btnImporta.Location = new System.Drawing.Point(400, 80);
            this.btnImporta.Name = "btnImporta";
            this.btnImporta.Size = new System.Drawing.Size(130, 24);
            this.btnImporta.TabIndex = 5;
            this.btnImporta.Text = "&Importa da Excel";
            this.btnImporta.Click += new EventHandler(this.btnImporta_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.Location = new System.Drawing.Point(444, 124);
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Size = new System.Drawing.Size(86, 24);
            this.btnEsci.TabIndex = 6;
            this.btnEsci.Text = "&Esci";
            this.btnEsci.Click += new EventHandler(this.btnEsci_Click);
            // 
            // Frm_TabelleBaseExcel
            // 
            this.ClientSize = new System.Drawing.Size(544, 160);
            this.Controls.Add(this.lblTabellaBase);
            this.Controls.Add(this.cmbTabellaBase);
            this.Controls.Add(this.btnCreaModello);
            this.Controls.Add(this.lblFile);
            this.Controls.Add(this.txtFile);
            this.Controls.Add(this.btnSfoglia);
            this.Controls.Add(this.chkSovrascrivi);
            this.Controls.Add(this.btnImporta);
            this.Controls.Add(this.btnEsci);
            this.Name = "Frm_TabelleBaseExcel";
            this.Text = "Tabelle di base - Excel";
            this.Load += new EventHandler(this.Frm_TabelleBaseExcel_Load);
            this.ResumeLayout(false);
            this.PerformLayout();
        }
    }
}
