/*
 * Shows every firm record except the origin firm in a grid with a tick column, and copies the
 * origin firm's PEC data to each ticked firm. The constructor stores the origin code, Load fills
 * the grid, and the menu items tick or untick all rows, run the copy, or close the form. Editing
 * is limited to the Seleziona column, and Duplica commits any open edit before reading the ticks.
 */
using System;
using System.Collections.Generic;
using System.Drawing;
using System.Windows.Forms;
using GestoreMessaggi;
using GestoreFramework;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Utility;

namespace TelerikWinFormGriglie
{
    public class frm_DuplicaPec : UtilityInterfaccia.TelerikBase
    {
        /// <summary>
        /// Code of the firm whose PEC data is the copy source; Load and btnDuplica_Click both read
        /// it.
        /// </summary>
        public string CodiceOrigine = "";
        private const string NomeClasse = "frm_DuplicaPec";

        private System.ComponentModel.IContainer components;
        private RadGridView grd;
        private RadMenu radMenu;
        private RadMenuItem btnDuplica;
        private RadMenuItem btnEsci;
        private RadMenuItem btnSeleziona;
        private RadMenuItem btnDeSeleziona;

        public frm_DuplicaPec(string CodiceDittaOrigine)
        {
            NomeMetodo = NomeClasse;
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
                CodiceOrigine = CodiceDittaOrigine;
            }
            catch (Exception Err)
            {
                // Any failure while building the form is reported with the BloccanteRiavvio error
                // kind.
                ClsGestioneMessaggi.GeneraErrore(this, Chiamante, Err.ToString(), Utility.ClsStrutture.enumTipoErrore.BloccanteRiavvio);
                return;
            }
        }
        /// <summary>
        /// Cancels editing on every column but Seleziona (trimmed, case-insensitive), so Codice and
        /// Descrizione stay read-only.
        /// </summary>
        private void grd_CellBeginEdit(object sender, GridViewCellCancelEventArgs e)
        {
            if (e.Column.Name.Trim().ToLower() != "seleziona".ToLower())
                e.Cancel = true;
        }
        private void frm_DuplicaPec_Load(object sender, EventArgs e)
        {
            ClsASImprontaInfAnagrafiDitte_Collection Lista = ClsASImprontaInfAnagrafiDitte.GetAllCollection();
            // Matching is trimmed and case-insensitive, so an origin of " ab " also drops a record
            // coded "AB".
            Lista.RemoveAll(x => x.Codice.Trim().ToLower() == CodiceOrigine.Trim().ToLower());
            grd.DataSource = Lista;
            for (int n = 0; n < grd.Rows.Count - 1; n++)
                grd.Rows[n].Cells["Seleziona"].Value = false;

        }

        /// <summary>
        /// Copies the origin firm's PEC data to each ticked row, one DuplicaDatiPec call per row; a
        /// failed copy does not stop the loop.
        /// </summary>
        private void btnDuplica_Click(object sender, EventArgs e)
        {
            // Moving focus to the menu and ending the edit commit a checkbox still being edited,
            // so its value is read below.
            radMenu.Focus();
            grd.EditorManager.EndEdit();
            string Esito = "", CodiceFinale = "";
            bool Errore = false;
            for (int i = 0; i < grd.Rows.Count; i++)
            {
                // A null cell, one never set, counts as unticked.
                if (grd.Rows[i].Cells["Seleziona"].Value != null &&
                   (bool)grd.Rows[i].Cells["Seleziona"].Value == true)
                {
                    CodiceFinale = ((ClsASImprontaInfAnagrafiDitte)grd.Rows[i].DataBoundItem).Codice;
                    string MsgErr = "";
                    if (ClsASImprontaInfAnagrafiDitte.DuplicaDatiPec(CodiceOrigine, CodiceFinale, out MsgErr) == false)
                    {
                        // Each failure overwrites Esito, so the message names the last target that
                        // failed.
                        Esito = " Duplicazione Origine: '" + CodiceOrigine + "' in Destinazione: '" + CodiceFinale + "' Err:" + MsgErr;
                        Errore = true;
                    }
                }
            }
            // After any failure the form stays open for another try; it closes only when every
            // copy succeeded.
            if (Errore)
            {
                ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ERRORE_DUPLICA_PEC, Utility.ClsStrutture.enumTipoErrore.BloccanteMessaggio, new string[] { Esito });
                return;
            }
            ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.ERRORE_DUPLICA_PEC_ESITO, Utility.ClsStrutture.enumTipoErrore.MessaggioOK, new string[0]);
            this.Close();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnSeleziona_Click(object sender, EventArgs e)
        {
            radMenu.Focus();

            foreach (GridViewRowInfo row in grd.Rows)
                row.Cells["Seleziona"].Value = true;

        }

        private void btnDeSeleziona_Click(object sender, EventArgs e)
        {
            radMenu.Focus();

            foreach (GridViewRowInfo row in grd.Rows)
                row.Cells["Seleziona"].Value = false;

        }

        /// <summary>
        /// Writes the edited value back to its cell, and any exception raised while doing so is
        /// ignored.
        /// </summary>
        private void grd_CellEndEdit(object sender, GridViewCellEventArgs e)
        {
            try
            {
                grd.Rows[e.RowIndex].Cells[e.ColumnIndex].Value = e.Value;
            }
            catch (Exception) { }
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
                components.Dispose();
            base.Dispose(disposing);
        }

        private void InitializeComponent()
        {
            GridViewCheckBoxColumn colSeleziona = new GridViewCheckBoxColumn();
            GridViewTextBoxColumn colCodice = new GridViewTextBoxColumn();
            GridViewTextBoxColumn colDescrizione = new GridViewTextBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DuplicaPec));
            this.grd = new RadGridView();
            this.radMenu = new RadMenu();
            this.btnDuplica = new RadMenuItem();
            this.btnSeleziona = new RadMenuItem();
            this.btnDeSeleziona = new RadMenuItem();
            this.btnEsci = new RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grd
            // 
            this.grd.BeginEditMode = RadGridViewBeginEditMode.BeginEditOnClick;
            this.grd.ColumnChooserSortOrder = RadSortOrder.Ascending;
            this.grd.Dock = DockStyle.Fill;
            this.grd.Location = new Point(0, 27);
            this.grd.MasterTemplate.AddNewRowPosition = SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AutoSizeColumnsMode = GridViewAutoSizeColumnsMode.Fill;
            colSeleziona.FormatString = "";
            colSeleziona.HeaderText = "Seleziona";
            colSeleziona.Name = "Seleziona";
            colSeleziona.Width = 56;
            colCodice.FieldName = "Codice";
            colCodice.FormatString = "";
            colCodice.HeaderText = "Codice";
            colCodice.IsAutoGenerated = true;
            colCodice.Name = "Codice";
            colCodice.Width = 42;
            colDescrizione.FieldName = "Descrizione";
            colDescrizione.FormatString = "";
            colDescrizione.HeaderText = "Descrizione";
            colDescrizione.IsAutoGenerated = true;
            colDescrizione.Name = "Descrizione";
            colDescrizione.Width = 459;
            this.grd.MasterTemplate.Columns.AddRange(new GridViewDataColumn[] {
            colSeleziona,
            colCodice,
            colDescrizione});
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableGrouping = false;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new Size(576, 364);
            this.grd.TabIndex = 6;
            this.grd.ThemeName = "ThemeBF";
            this.grd.CellBeginEdit += new GridViewCellCancelEventHandler(this.grd_CellBeginEdit);
            this.grd.CellEndEdit += new GridViewCellEventHandler(this.grd_CellEndEdit);
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new RadItem[] {
            this.btnDuplica,
            this.btnSeleziona,
            this.btnDeSeleziona,
            this.btnEsci});
            this.radMenu.Location = new Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new Size(576, 27);
            this.radMenu.TabIndex = 5;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnDuplica
            // 
            this.btnDuplica.AccessibleDescription = "Duplica";
            this.btnDuplica.AccessibleName = "Duplica";
            this.btnDuplica.Class = "";
            this.btnDuplica.DisplayStyle = DisplayStyle.Image;
            this.btnDuplica.Image = global::TelerikWinFormGriglie.Properties.Resources.AssociaCampiArchiviazione_rollOver_;
            this.btnDuplica.Name = "btnDuplica";
            this.btnDuplica.Text = "Duplica";
            this.btnDuplica.ToolTipText = "Duplica";
            this.btnDuplica.Visibility = ElementVisibility.Visible;
            this.btnDuplica.Click += new EventHandler(this.btnDuplica_Click);
            // 
            // btnSeleziona
            // 
            this.btnSeleziona.AccessibleDescription = "SelezionaTutti";
            this.btnSeleziona.AccessibleName = "SelezionaTutti";
            this.btnSeleziona.DisplayStyle = DisplayStyle.Image;
            this.btnSeleziona.DropDownHeaderImage = global::TelerikWinFormGriglie.Properties.Resources.SelezionaFlagLettura_rollOver_;
            this.btnSeleziona.Image = global::TelerikWinFormGriglie.Properties.Resources.SelezionaFlagLettura_rollOver_;
            this.btnSeleziona.Name = "btnSeleziona";
            this.btnSeleziona.Text = "SelezionaTutti";
            this.btnSeleziona.ToolTipText = "Seleziona Tutti";
            this.btnSeleziona.Visibility = ElementVisibility.Visible;
            this.btnSeleziona.Click += new EventHandler(this.btnSeleziona_Click);
            // 
            // btnDeSeleziona
            // 
            this.btnDeSeleziona.AccessibleDescription = "Deseleziona Tutti";
            this.btnDeSeleziona.AccessibleName = "Deseleziona Tutti";
            this.btnDeSeleziona.DisplayStyle = DisplayStyle.Image;
            this.btnDeSeleziona.DropDownHeaderImage = global::TelerikWinFormGriglie.Properties.Resources.DeselezionaFlagLettura_rollOver_;
            this.btnDeSeleziona.Image = global::TelerikWinFormGriglie.Properties.Resources.DeselezionaFlagLettura_rollOver_;
            this.btnDeSeleziona.Name = "btnDeSeleziona";
            this.btnDeSeleziona.Text = "Deseleziona Tutti";
            this.btnDeSeleziona.ToolTipText = "Deseleziona Tutti";
            this.btnDeSeleziona.Visibility = ElementVisibility.Visible;
            this.btnDeSeleziona.Click += new EventHandler(this.btnDeSeleziona_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = DisplayStyle.Image;
            this.btnEsci.Image = ((Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = ElementVisibility.Visible;
            this.btnEsci.Click += new EventHandler(this.btnEsci_Click);
            // 
            // frm_DuplicaPec
            // 
            this.AutoScaleDimensions = new SizeF(6F, 13F);
            this.AutoScaleMode = AutoScaleMode.Font;
            this.ClientSize = new Size(576, 391);
            this.Controls.Add(this.grd);
            this.Controls.Add(this.radMenu);
            this.Icon = ((Icon)(resources.GetObject("$this.Icon")));
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = FormStartPosition.CenterScreen;
            this.Text = "DUPLICA PEC";
            this.ThemeName = "ThemeBF";
            this.Load += new EventHandler(this.frm_DuplicaPec_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

    }
}
