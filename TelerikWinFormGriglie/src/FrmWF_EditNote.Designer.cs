using UtilityInterfaccia;
namespace TelerikWinFormGriglie
{
    partial class FrmWF_EditNote : TelerikBase
    {
        private System.ComponentModel.IContainer components = null;

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Component Designer generated code

        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_EditNote));
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnSalva = new Telerik.WinControls.UI.RadMenuItem();
            this.btnSalvaEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.btnRipristina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnElimina = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // txtNote
            // 
            this.txtNote.Dock = System.Windows.Forms.DockStyle.Fill;
            this.txtNote.Location = new System.Drawing.Point(0, 27);
            this.txtNote.MaxLength = 1000;
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            this.txtNote.RootElement.StretchVertically = true;
            this.txtNote.Size = new System.Drawing.Size(390, 328);
            this.txtNote.TabIndex = 7;
            this.txtNote.TabStop = false;
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnSalva,
            this.btnSalvaEsci,
            this.btnRipristina,
            this.btnElimina,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(390, 27);
            this.radMenu.TabIndex = 6;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnSalva
            // 
            this.btnSalva.AccessibleDescription = "Salva";
            this.btnSalva.AccessibleName = "Salva";
            this.btnSalva.Class = "";
            this.btnSalva.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalva.Image = ((System.Drawing.Image)(resources.GetObject("btnSalva.Image")));
            this.btnSalva.Name = "btnSalva";
            this.btnSalva.Text = "Salva";
            this.btnSalva.ToolTipText = "Salva";
            this.btnSalva.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalva.Click += new System.EventHandler(this.btnSalva_Click);
            // 
            // btnSalvaEsci
            // 
            this.btnSalvaEsci.AccessibleDescription = "SALVA e ESCI";
            this.btnSalvaEsci.AccessibleName = "SALVA e ESCI";
            this.btnSalvaEsci.Class = "";
            this.btnSalvaEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnSalvaEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnSalvaEsci.Image")));
            this.btnSalvaEsci.Name = "btnSalvaEsci";
            this.btnSalvaEsci.Tag = "Salva ed esci";
            this.btnSalvaEsci.Text = "Salva ed esci";
            this.btnSalvaEsci.ToolTipText = "Salva ed esci";
            this.btnSalvaEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnSalvaEsci.Click += new System.EventHandler(this.btnSalvaEsci_Click);
            // 
            // btnRipristina
            // 
            this.btnRipristina.AccessibleDescription = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.AccessibleName = "ANNULLA MODIFICHE RIGA";
            this.btnRipristina.Class = "";
            this.btnRipristina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnRipristina.Image = ((System.Drawing.Image)(resources.GetObject("btnRipristina.Image")));
            this.btnRipristina.Name = "btnRipristina";
            this.btnRipristina.Tag = "Ripristina";
            this.btnRipristina.Text = "Ripristina";
            this.btnRipristina.ToolTipText = "Ripristina";
            this.btnRipristina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnRipristina.Click += new System.EventHandler(this.btnRipristina_Click);
            // 
            // btnElimina
            // 
            this.btnElimina.AccessibleDescription = "CANCELLA RIGHE";
            this.btnElimina.AccessibleName = "CANCELLA RIGHE";
            this.btnElimina.Class = "";
            this.btnElimina.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnElimina.Image = ((System.Drawing.Image)(resources.GetObject("btnElimina.Image")));
            this.btnElimina.Name = "btnElimina";
            this.btnElimina.Text = "Elimina riga";
            this.btnElimina.ToolTipText = "Elimina riga";
            this.btnElimina.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnElimina.Click += new System.EventHandler(this.btnElimina_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.AccessibleDescription = "ESCI";
            this.btnEsci.AccessibleName = "ESCI";
            this.btnEsci.Class = "";
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.btnEsci.Image = ((System.Drawing.Image)(resources.GetObject("btnEsci.Image")));
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Tag = "Esci";
            this.btnEsci.Text = "Esci";
            this.btnEsci.ToolTipText = "Esci";
            this.btnEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // FrmWF_EditNote
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(390, 355);
            this.Controls.Add(this.txtNote);
            this.Controls.Add(this.radMenu);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = NomeClasse;
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "NOTE UTENTE";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_EditNote_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_EditNote_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        #endregion

        private Telerik.WinControls.UI.RadTextBox txtNote;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnSalva;
        private Telerik.WinControls.UI.RadMenuItem btnSalvaEsci;
        private Telerik.WinControls.UI.RadMenuItem btnRipristina;
        private Telerik.WinControls.UI.RadMenuItem btnElimina;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
    }
}
