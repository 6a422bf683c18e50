using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Windows.Forms;
using clsGridUtility = UtilityInterfaccia.ClsUtilityTelerik;
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;
using GestoreFramework;
using Telerik.WinControls.UI.Data;
using Telerik.WinControls.Data;
using Telerik.WinControls.Primitives;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    partial class Frm_AssociaCampiArchSost
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private IContainer components = null;
        private RadMenuItem btnSalvaEsci;
        private RadMenuItem btnSalvaRiga;
        private RadMenuItem btnEliminaRiga;
        private RadMenuItem btnEsci;
        private RadPanel radPanel;
        private RadGridView grd;
        private RadLabel lblGruppo_CodDitta;
        private RadLabel lblTipoDocumento;
        private RadTextBox txtTipoDocumento;
        private RadPanel pnlGriglia;
        private RadSplitContainer splitContainer;
        private SplitPanel splitPanel1;
        private SplitPanel splitPanel2;
        private RadTextBox txtClasseRaggruppamento;
        private RadDropDownList cmbClasseRaggruppamento;
        private RadDropDownList cmbTipoDocumento;
        private RadMenu radMenuMetadato;
        private RadLabel lblClasseRaggruppamento;

        #region Component Designer generated code


        /// <summary> 
        /// Clean up any resources being used.
        /// </summary>
        /// <param name="disposing">true if managed resources should be disposed; otherwise, false.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }


        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_AssociaCampiArchSost));
            this.radPanel = new Telerik.WinControls.UI.RadPanel();
            this.lblClasseRaggruppamento = new Telerik.WinControls.UI.RadLabel();
            this.cmbClasseRaggruppamento = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbTipoDocumento = new Telerik.WinControls.UI.RadDropDownList();
            this.txtClasseRaggruppamento = new Telerik.WinControls.UI.RadTextBox();
            this.lblTipoDocumento = new Telerik.WinControls.UI.RadLabel();
            this.txtTipoDocumento = new Telerik.WinControls.UI.RadTextBox();
            this.lblGruppo_CodDitta = new Telerik.WinControls.UI.RadLabel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEliminaRiga = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.pnlGriglia = new Telerik.WinControls.UI.RadPanel();
            this.splitContainer = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            this.radMenuMetadato = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).BeginInit();
            this.radPanel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblClasseRaggruppamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbClasseRaggruppamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtClasseRaggruppamento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTipoDocumento)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).BeginInit();
            this.pnlGriglia.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer)).BeginInit();
            this.splitContainer.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPanel
            // 
            this.radPanel.BackColor = System.Drawing.Color.White;
            this.radPanel.Controls.Add(this.lblClasseRaggruppamento);
            this.radPanel.Controls.Add(this.cmbClasseRaggruppamento);
            this.radPanel.Controls.Add(this.cmbTipoDocumento);
            this.radPanel.Controls.Add(this.txtClasseRaggruppamento);
            this.radPanel.Controls.Add(this.lblTipoDocumento);
            this.radPanel.Controls.Add(this.txtTipoDocumento);
            this.radPanel.Controls.Add(this.lblGruppo_CodDitta);
            this.radPanel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPanel.Location = new System.Drawing.Point(0, 0);
            this.radPanel.Name = "radPanel";
            this.radPanel.Size = new System.Drawing.Size(811, 35);
            this.radPanel.TabIndex = 1;
            this.radPanel.ThemeName = "ThemeBF";
            // 
            // lblClasseRaggruppamento
            // 
            this.lblClasseRaggruppamento.Location = new System.Drawing.Point(9, 40);
            this.lblClasseRaggruppamento.Name = "lblClasseRaggruppamento";
            this.lblClasseRaggruppamento.Size = new System.Drawing.Size(131, 16);
            this.lblClasseRaggruppamento.TabIndex = 18;
            this.lblClasseRaggruppamento.Text = "Classe Raggruppamento";
            this.lblClasseRaggruppamento.ThemeName = "ThemeBF";
            // 
            // cmbClasseRaggruppamento
            // 
            this.cmbClasseRaggruppamento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbClasseRaggruppamento.DropDownAnimationEnabled = true;
            this.cmbClasseRaggruppamento.Location = new System.Drawing.Point(174, 39);
            this.cmbClasseRaggruppamento.Name = "cmbClasseRaggruppamento";
            this.cmbClasseRaggruppamento.ShowImageInEditorArea = true;
            this.cmbClasseRaggruppamento.Size = new System.Drawing.Size(289, 16);
            this.cmbClasseRaggruppamento.TabIndex = 17;
            this.cmbClasseRaggruppamento.ThemeName = "ThemeBF";
            // 
            // cmbTipoDocumento
            // 
            this.cmbTipoDocumento.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend;
            this.cmbTipoDocumento.DropDownAnimationEnabled = true;
            this.cmbTipoDocumento.Location = new System.Drawing.Point(129, 11);
            this.cmbTipoDocumento.Name = "cmbTipoDocumento";
            this.cmbTipoDocumento.ShowImageInEditorArea = true;
            this.cmbTipoDocumento.Size = new System.Drawing.Size(289, 16);
            this.cmbTipoDocumento.TabIndex = 16;
            this.cmbTipoDocumento.ThemeName = "ThemeBF";
            this.cmbTipoDocumento.SelectedIndexChanged += new Telerik.WinControls.UI.Data.PositionChangedEventHandler(this.cmbTipoDocumento_SelectedIndexChanged);
            // 
            // txtClasseRaggruppamento
            // 
            this.txtClasseRaggruppamento.Enabled = false;
            this.txtClasseRaggruppamento.Location = new System.Drawing.Point(141, 39);
            this.txtClasseRaggruppamento.Name = "txtClasseRaggruppamento";
            this.txtClasseRaggruppamento.Size = new System.Drawing.Size(27, 20);
            this.txtClasseRaggruppamento.TabIndex = 4;
            this.txtClasseRaggruppamento.TabStop = false;
            this.txtClasseRaggruppamento.ThemeName = "ThemeBF";
            // 
            // lblTipoDocumento
            // 
            this.lblTipoDocumento.Location = new System.Drawing.Point(3, 14);
            this.lblTipoDocumento.Name = "lblTipoDocumento";
            this.lblTipoDocumento.Size = new System.Drawing.Size(89, 16);
            this.lblTipoDocumento.TabIndex = 4;
            this.lblTipoDocumento.Text = "Tipo Documento";
            this.lblTipoDocumento.ThemeName = "ThemeBF";
            // 
            // txtTipoDocumento
            // 
            this.txtTipoDocumento.Enabled = false;
            this.txtTipoDocumento.Location = new System.Drawing.Point(96, 11);
            this.txtTipoDocumento.Name = "txtTipoDocumento";
            this.txtTipoDocumento.Size = new System.Drawing.Size(27, 20);
            this.txtTipoDocumento.TabIndex = 3;
            this.txtTipoDocumento.TabStop = false;
            this.txtTipoDocumento.ThemeName = "ThemeBF";
            // 
            // lblGruppo_CodDitta
            // 
            this.lblGruppo_CodDitta.Location = new System.Drawing.Point(13, 6);
            this.lblGruppo_CodDitta.Name = "lblGruppo_CodDitta";
            this.lblGruppo_CodDitta.Size = new System.Drawing.Size(2, 2);
            this.lblGruppo_CodDitta.TabIndex = 2;
            // 
            // grd
            // 
            this.grd.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grd.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.Location = new System.Drawing.Point(0, 0);
            this.grd.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.EnableAlternatingRowColor = true;
            this.grd.MasterTemplate.EnableFiltering = true;
            this.grd.MasterTemplate.MultiSelect = true;
            this.grd.MasterTemplate.ShowHeaderCellButtons = true;
            this.grd.Name = "grd";
            this.grd.ShowGroupPanel = false;
            this.grd.ShowHeaderCellButtons = true;
            this.grd.Size = new System.Drawing.Size(811, 412);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.RowValidating += new Telerik.WinControls.UI.RowValidatingEventHandler(this.grd_RowValidating);
            this.grd.CellValidated += new Telerik.WinControls.UI.CellValidatedEventHandler(this.grd_CellValidated);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnSalvaRiga
            // 
            this.btnSalvaRiga.AccessibleDescription = "SALVA RIGA";
            this.btnSalvaRiga.AccessibleName = "SALVA RIGA";
            this.btnSalvaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnSalvaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaRiga.Image")));
            this.btnSalvaRiga.Name = "btnSalvaRiga";
            this.btnSalvaRiga.Tag = "Salva riga";
            this.btnSalvaRiga.Text = "Salva riga";
            this.btnSalvaRiga.ToolTipText = "Salva riga";
            this.btnSalvaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaRiga.Click += new System.EventHandler(this.btnSalvaRiga_Click);
            // 
            // btnEliminaRiga
            // 
            this.btnEliminaRiga.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnEliminaRiga.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEliminaRiga.Image = ((System.Drawing.Image)(resources.GetObject("btnEliminaRiga.Image")));
            this.btnEliminaRiga.Name = "btnEliminaRiga";
            this.btnEliminaRiga.Tag = "Elimina riga";
            this.btnEliminaRiga.Text = "Elimina riga";
            this.btnEliminaRiga.ToolTipText = "Elimina riga";
            this.btnEliminaRiga.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEliminaRiga.Click += new System.EventHandler(this.btnEliminaRiga_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // pnlGriglia
            // 
            this.pnlGriglia.Controls.Add(this.grd);
            this.pnlGriglia.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnlGriglia.Location = new System.Drawing.Point(0, 0);
            this.pnlGriglia.Name = "pnlGriglia";
            this.pnlGriglia.Size = new System.Drawing.Size(811, 412);
            this.pnlGriglia.TabIndex = 2;
            // 
            // splitContainer
            // 
            this.splitContainer.Controls.Add(this.splitPanel1);
            this.splitContainer.Controls.Add(this.splitPanel2);
            this.splitContainer.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContainer.Location = new System.Drawing.Point(0, 27);
            this.splitContainer.Name = "splitContainer";
            this.splitContainer.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // splitContainer.RootElement
            // 
            this.splitContainer.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitContainer.Size = new System.Drawing.Size(811, 451);
            this.splitContainer.SplitterWidth = 4;
            this.splitContainer.TabIndex = 3;
            this.splitContainer.TabStop = false;
            this.splitContainer.ThemeName = "ThemeBF";
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.radPanel);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // splitPanel1.RootElement
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(811, 35);
            this.splitPanel1.SizeInfo.AbsoluteSize = new System.Drawing.Size(200, 35);
            this.splitPanel1.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, -0.3515284F);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 35);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 35);
            this.splitPanel1.SizeInfo.SizeMode = Telerik.WinControls.UI.Docking.SplitPanelSizeMode.Absolute;
            this.splitPanel1.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, -104);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            this.splitPanel1.ThemeName = "ThemeBF";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.pnlGriglia);
            this.splitPanel2.Location = new System.Drawing.Point(0, 39);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // splitPanel2.RootElement
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(811, 412);
            this.splitPanel2.SizeInfo.AutoSizeScale = new System.Drawing.SizeF(0F, 0.3515284F);
            this.splitPanel2.SizeInfo.SplitterCorrection = new System.Drawing.Size(0, 104);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.ThemeName = "ThemeBF";
            // 
            // radMenuMetadato
            // 
            this.radMenuMetadato.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalvaEsci,
            this.btnSalvaRiga,
            this.btnEliminaRiga,
            this.btnEsci});
            this.radMenuMetadato.Location = new System.Drawing.Point(0, 0);
            this.radMenuMetadato.Name = "radMenuMetadato";
            this.radMenuMetadato.Size = new System.Drawing.Size(811, 27);
            this.radMenuMetadato.TabIndex = 0;
            this.radMenuMetadato.Text = "MENU METADATO";
            this.radMenuMetadato.ThemeName = "ThemeBF";
            // 
            // Frm_AssociaCampiArchSost
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(811, 478);
            this.Controls.Add(this.splitContainer);
            this.Controls.Add(this.radMenuMetadato);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_AssociaCampiArchSost";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "IMPOSTAZIONE PER ARCHIVIAZIONE SOSTITUTIVA";
            this.ThemeName = "ThemeBF";
            ((System.ComponentModel.ISupportInitialize)(this.radPanel)).EndInit();
            this.radPanel.ResumeLayout(false);
            this.radPanel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblClasseRaggruppamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbClasseRaggruppamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbTipoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtClasseRaggruppamento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTipoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTipoDocumento)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppo_CodDitta)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGriglia)).EndInit();
            this.pnlGriglia.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitContainer)).EndInit();
            this.splitContainer.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radMenuMetadato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }


        #endregion
    }
}
