/*
 * Shows a dialog listing fields for the category and base-table pair held in CodCategoria and
 * CodTabellaBase, where the user ticks which fields are selected. On load the grid is filled from
 * a DataTable returned by ClsMultiFile_ViewCampiTabBase, and the window size saved for the current
 * login is restored; on close the current size is saved again. Saving replaces the stored
 * associations for the pair: it deletes them all, then inserts one record per ticked row. Both
 * properties must be set before the form loads, because every data call uses them. Each handler
 * reports exceptions through GeneraErrore instead of rethrowing them.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Windows.Forms;
using UtilityInterfaccia;
using GestoreFramework;

namespace TelerikWinFormGriglie
{
    public class frmViewCampiTabBase : TelerikBase
    {
        private const int NUM_CAMPI_DA_SELEZIONARE = 2;

        /// <summary>
        /// Stores the window size per login under the key "FORM_VIEWCAMPI_MULTIFILE": Load reads it
        /// and FormClosed writes it.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        private const string NomeClasse = "frmViewCampiTabBase";

        private System.ComponentModel.IContainer components;
        private System.Windows.Forms.BindingSource dcGrid;
        private Telerik.WinControls.UI.RadMenuItem tlbCancella;
        private Telerik.WinControls.UI.RadGridView grGrid;
        private Telerik.WinControls.UI.RadMenuItem tlbSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem tlbRipristina;
        private Telerik.WinControls.UI.RadMenuItem tlbExit;
        private Telerik.WinControls.UI.RadPanel pnGrid;
        private Telerik.WinControls.UI.RadMenu radMenu1;

        /// <summary>
        /// Key for loading, deleting and inserting the field associations, together with
        /// CodTabellaBase.
        /// </summary>
        public int CodCategoria { get; set; }
        public int CodTabellaBase { get; set; }

        /// <summary>
        /// costruttore
        /// </summary>
        public frmViewCampiTabBase()
        {
            // NomeMetodo is set before GetChiamante, so the error text names the method that was
            // running; every method below overwrites it the same way.
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore_metodo_funzione);
            }
        }

        /// <summary>
        /// A new BindingSource is created and the table is reread on each call, so any checkbox
        /// edits not yet saved are discarded.
        /// </summary>
        private void LoadGrid()
        {
            NomeMetodo = "LoadGrid";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Only the designer's Nome and Selezionato columns are shown. CodCampo stays
                // hidden in the grid but must be in the table, because Salva reads it.
                grGrid.AutoGenerateColumns = false;
                dcGrid = new BindingSource();
                System.Data.DataTable dtGrid = new System.Data.DataTable();

                // get campi
                dtGrid = GestoreFramework.ClsMultiFile_ViewCampiTabBase.GetDatatableCampiTabBase(CodCategoria, CodTabellaBase);
                dcGrid.DataSource = dtGrid;
                grGrid.DataSource = dcGrid;

                //LARGHEZZA COLONNE
                UtilityInterfaccia.ClsUtilityTelerik.ImpostaLarghezza(grGrid);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore_metodo_funzione);
            }
        }

        private void frmViewCampiTabBase_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frmViewCampiTabBase_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                LoadGrid();
                int width = 0, height = 0;
                // The size and centring are applied only when GetRecent returns true; otherwise
                // the designer's 574x252 client size is kept.
                if (rec.GetRecent(GestoreFramework.ClsFramework.Login, "FORM_VIEWCAMPI_MULTIFILE", out width, out height))
                {
                    this.Width = width;
                    this.Height = height;
                    CenterToScreen();
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore_metodo_funzione);
            }
        }

        private void frmViewCampiTabBase_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frmViewCampiTabBase_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The size is saved on every close, whether or not the data was saved.
                rec.SetRecent(GestoreFramework.ClsFramework.Login, "FORM_VIEWCAMPI_MULTIFILE", this.Width, this.Height);
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), default(Utility.ClsStrutture.enumTipoErrore));
            }
        }


        #region TOOLBAR
        private void tlbSalvaEsci_Click(object sender, EventArgs e)
        {
            // The form stays open, with its edits, when saving fails.
            if (Salva())
                this.Close();
        }

        private bool Salva()
        {
            NomeMetodo = "Salva";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Focus is moved off the grid before the bound table is read, so that a checkbox
                // cell still being edited is ended first.
                radMenu1.Focus();
                System.Data.DataTable dtGrid = (System.Data.DataTable)dcGrid.DataSource;
                // A missing or empty table counts as success, and the stored associations are left
                // untouched.
                if (dtGrid == null || dtGrid.Rows.Count == 0)
                    return true;

                System.Data.DataRow[] drSelezionati = dtGrid.Select("Selezionato=1");

                // Existing associations are removed first. For example, if fields 3 and 5 are
                // stored and the user ticks 5 and 7, then 3 and 5 are deleted and 5 and 7 are
                // inserted. If the delete fails, nothing is inserted.
                if (!GestoreFramework.ClsMultiFile_ViewCampiTabBase.CancellaCampiTabBase(CodCategoria, CodTabellaBase))
                    return false;

                foreach (System.Data.DataRow dr in dtGrid.Rows)
                {
                    // A DBNull in Selezionato makes Convert throw, and Salva then returns false.
                    bool bSel = Convert.ToBoolean(dr["Selezionato"]);
                    if (bSel)
                    {
                        int codCampo = Convert.ToInt32(dr["CodCampo"]);
                        GestoreFramework.ClsMultiFile_ViewCampiTabBase c = new GestoreFramework.ClsMultiFile_ViewCampiTabBase();
                        c.CodiceCategoria = CodCategoria;
                        c.CodiceTabBase = CodTabellaBase;
                        c.CodCampo = codCampo;
                        c.Insert();
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore_metodo_funzione);
                return false;
            }
        }

        private void tlbExit_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void tlbRipristina_Click(object sender, EventArgs e)
        {
            // Reloads from the store, undoing unsaved ticks.
            LoadGrid();
        }
        #endregion

        /// <summary>
        /// Disposes the designer container, which owns the BindingSource created in
        /// InitializeComponent.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the menu with Salva ed esci, Ripristina and Esci, and a grid whose Nome column is
        /// read-only, so only Selezionato can be edited. It also wires the Load, FormClosed and
        /// Click handlers.
        /// </summary>
        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            Telerik.WinControls.UI.GridViewTextBoxColumn colNome = new Telerik.WinControls.UI.GridViewTextBoxColumn();
            Telerik.WinControls.UI.GridViewCheckBoxColumn colSelezionato = new Telerik.WinControls.UI.GridViewCheckBoxColumn();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmViewCampiTabBase));
            this.dcGrid = new System.Windows.Forms.BindingSource(this.components);
            this.tlbCancella = new Telerik.WinControls.UI.RadMenuItem();
            this.grGrid = new Telerik.WinControls.UI.RadGridView();
            this.tlbSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbExit = new Telerik.WinControls.UI.RadMenuItem();
            this.pnGrid = new Telerik.WinControls.UI.RadPanel();
            this.radMenu1 = new Telerik.WinControls.UI.RadMenu();
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnGrid)).BeginInit();
            this.pnGrid.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // tlbCancella
            // 
            this.tlbCancella.AccessibleDescription = "Cancella associazione";
            this.tlbCancella.AccessibleName = "Cancella associazione";
            this.tlbCancella.Class = "";
            this.tlbCancella.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbCancella.Image = global::TelerikWinFormGriglie.Properties.Resources.EliminaRighe_rollOver_;
            this.tlbCancella.Name = "tlbCancella";
            this.tlbCancella.Tag = "Ripristina";
            this.tlbCancella.Text = "Ripristina";
            this.tlbCancella.ToolTipText = "Ripristina";
            this.tlbCancella.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            // 
            // grGrid
            // 
            this.grGrid.BeginEditMode = Telerik.WinControls.RadGridViewBeginEditMode.BeginEditOnKeystroke;
            this.grGrid.ColumnChooserSortOrder = Telerik.WinControls.UI.RadSortOrder.Ascending;
            this.grGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grGrid.Location = new System.Drawing.Point(0, 0);
            // 
            // grGrid.MasterTemplate
            // 
            this.grGrid.MasterTemplate.AddNewRowPosition = Telerik.WinControls.UI.SystemRowPosition.Bottom;
            this.grGrid.MasterTemplate.AllowAddNewRow = false;
            this.grGrid.MasterTemplate.AllowDeleteRow = false;
            this.grGrid.MasterTemplate.AutoSizeColumnsMode = Telerik.WinControls.UI.GridViewAutoSizeColumnsMode.Fill;
            colNome.FieldName = "Nome";
            colNome.HeaderText = "Nome campo";
            colNome.Name = "Nome";
            colNome.ReadOnly = true;
            colNome.Width = 490;
            colSelezionato.FieldName = "Selezionato";
            colSelezionato.HeaderText = "Selezionato";
            colSelezionato.Name = "Selezionato";
            colSelezionato.Width = 64;
            this.grGrid.MasterTemplate.Columns.AddRange(new Telerik.WinControls.UI.GridViewDataColumn[] {
            colNome,
            colSelezionato});
            this.grGrid.MasterTemplate.EnableAlternatingRowColor = true;
            this.grGrid.MasterTemplate.EnableGrouping = false;
            this.grGrid.MasterTemplate.MultiSelect = true;
            this.grGrid.MasterTemplate.ShowHeaderCellButtons = true;
            this.grGrid.Name = "grGrid";
            this.grGrid.ShowHeaderCellButtons = true;
            this.grGrid.Size = new System.Drawing.Size(574, 225);
            this.grGrid.TabIndex = 0;
            this.grGrid.Text = "radGridView1";
            this.grGrid.ThemeName = "ThemeBF";
            // 
            // tlbSalvaEsci
            // 
            this.tlbSalvaEsci.AccessibleDescription = "Salva ed esci";
            this.tlbSalvaEsci.AccessibleName = "Salva ed esci";
            this.tlbSalvaEsci.Class = "";
            this.tlbSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("tlbSalvaEsci.Image")));
            this.tlbSalvaEsci.Name = "tlbSalvaEsci";
            this.tlbSalvaEsci.Tag = "Salva ed esci";
            this.tlbSalvaEsci.Text = "Salva ed esci";
            this.tlbSalvaEsci.ToolTipText = "Salva ed esci";
            this.tlbSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbSalvaEsci.Click += new System.EventHandler(this.tlbSalvaEsci_Click);
            // 
            // tlbRipristina
            // 
            this.tlbRipristina.AccessibleDescription = "Ripristina";
            this.tlbRipristina.AccessibleName = "Ripristina";
            this.tlbRipristina.Class = "";
            this.tlbRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbRipristina.Image = global::TelerikWinFormGriglie.Properties.Resources.RipristinaRiga_rollOver_;
            this.tlbRipristina.Name = "tlbRipristina";
            this.tlbRipristina.Tag = "Ripristina";
            this.tlbRipristina.Text = "Ripristina";
            this.tlbRipristina.ToolTipText = "Ripristina";
            this.tlbRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbRipristina.Click += new System.EventHandler(this.tlbRipristina_Click);
            // 
            // tlbExit
            // 
            this.tlbExit.AccessibleDescription = "Esci";
            this.tlbExit.AccessibleName = "Esci";
            this.tlbExit.Class = "";
            this.tlbExit.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbExit.Image = ((System.Drawing.Image)(resources.GetObject("tlbExit.Image")));
            this.tlbExit.Name = "tlbExit";
            this.tlbExit.Tag = "Esci";
            this.tlbExit.Text = "Esci";
            this.tlbExit.ToolTipText = "Esci";
            this.tlbExit.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbExit.Click += new System.EventHandler(this.tlbExit_Click);
            // 
            // pnGrid
            // 
            this.pnGrid.Controls.Add(this.grGrid);
            this.pnGrid.Dock = System.Windows.Forms.DockStyle.Fill;
            this.pnGrid.Location = new System.Drawing.Point(0, 27);
            this.pnGrid.Name = "pnGrid";
            this.pnGrid.Size = new System.Drawing.Size(574, 225);
            this.pnGrid.TabIndex = 8;
            // 
            // radMenu1
            // 
            this.radMenu1.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbSalvaEsci,
            this.tlbRipristina,
            this.tlbExit});
            this.radMenu1.Location = new System.Drawing.Point(0, 0);
            this.radMenu1.Name = "radMenu1";
            this.radMenu1.Size = new System.Drawing.Size(574, 27);
            this.radMenu1.TabIndex = 7;
            this.radMenu1.Text = "MENU METADATO";
            this.radMenu1.ThemeName = "ThemeBF";
            // 
            // frmViewCampiTabBase
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(574, 252);
            this.Controls.Add(this.pnGrid);
            this.Controls.Add(this.radMenu1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "CAMPI DA VISUALIZZARE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.frmViewCampiTabBase_FormClosed);
            this.Load += new System.EventHandler(this.frmViewCampiTabBase_Load);
            ((System.ComponentModel.ISupportInitialize)(this.dcGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grGrid)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnGrid)).EndInit();
            this.pnGrid.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

    }
}
