namespace TelerikWinFormGriglie
{
    partial class frmCambioProtocollo
    {
        /// <summary>
        /// Required designer variable.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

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

        #region Windows Form Designer generated code

        /// <summary>
        /// Required method for Designer support - do not modify
        /// the contents of this method with the code editor.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frmCambioProtocollo));
            this.txtTipo = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtSerie = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.tlbSalvaEdEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.tlbEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.txtNumero = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.Numero = new Telerik.WinControls.UI.RadLabel();
            this.txtAnno = new Telerik.WinControls.UI.RadMaskedEditBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.lblMaxProtocollo = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.txtTipo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSerie)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumero)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.Numero)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAnno)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMaxProtocollo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)this).BeginInit();
            this.SuspendLayout();
            // 
            // txtTipo
            // 
            this.txtTipo.AutoSize = true;
            this.txtTipo.Enabled = false;
            this.txtTipo.Location = new System.Drawing.Point(164, 42);
            this.txtTipo.MaxLength = 0;
            this.txtTipo.Name = "txtTipo";
            this.txtTipo.Size = new System.Drawing.Size(151, 18);
            this.txtTipo.TabIndex = 47;
            this.txtTipo.TabStop = false;
            this.txtTipo.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtTipo.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(12, 42);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(81, 16);
            this.radLabel1.TabIndex = 46;
            this.radLabel1.Text = "Tipo protocollo";
            // 
            // txtSerie
            // 
            this.txtSerie.AutoSize = true;
            this.txtSerie.Enabled = false;
            this.txtSerie.Location = new System.Drawing.Point(164, 66);
            this.txtSerie.MaxLength = 0;
            this.txtSerie.Name = "txtSerie";
            this.txtSerie.Size = new System.Drawing.Size(151, 18);
            this.txtSerie.TabIndex = 49;
            this.txtSerie.TabStop = false;
            this.txtSerie.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtSerie.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(12, 66);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(85, 16);
            this.radLabel2.TabIndex = 48;
            this.radLabel2.Text = "Serie protocollo";
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.tlbSalvaEdEsci,
            this.tlbEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(375, 27);
            this.radMenu.TabIndex = 50;
            this.radMenu.Text = "MENU METADATO";
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // tlbSalvaEdEsci
            // 
            this.tlbSalvaEdEsci.AccessibleDescription = "Salva ed esci";
            this.tlbSalvaEdEsci.AccessibleName = "Salva ed esci";
            this.tlbSalvaEdEsci.Class = "";
            this.tlbSalvaEdEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbSalvaEdEsci.Image = ((System.Drawing.Image)(resources.GetObject("tlbSalvaEdEsci.Image")));
            this.tlbSalvaEdEsci.Name = "tlbSalvaEdEsci";
            this.tlbSalvaEdEsci.Tag = "Salva ed esci";
            this.tlbSalvaEdEsci.Text = "Salva ed esci";
            this.tlbSalvaEdEsci.ToolTipText = "Salva ed esci";
            this.tlbSalvaEdEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbSalvaEdEsci.Click += new System.EventHandler(this.tlbSalvaEdEsci_Click);
            // 
            // tlbEsci
            // 
            this.tlbEsci.AccessibleDescription = "Esci";
            this.tlbEsci.AccessibleName = "Esci";
            this.tlbEsci.Class = "";
            this.tlbEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Image;
            this.tlbEsci.Image = ((System.Drawing.Image)(resources.GetObject("tlbEsci.Image")));
            this.tlbEsci.Name = "tlbEsci";
            this.tlbEsci.Tag = "Esci";
            this.tlbEsci.Text = "Esci";
            this.tlbEsci.ToolTipText = "Esci";
            this.tlbEsci.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.tlbEsci.Click += new System.EventHandler(this.tlbEsci_Click);
            // 
            // txtNumero
            // 
            this.txtNumero.AutoSize = true;
            this.txtNumero.Location = new System.Drawing.Point(164, 114);
            this.txtNumero.MaxLength = 0;
            this.txtNumero.Name = "txtNumero";
            this.txtNumero.Size = new System.Drawing.Size(151, 18);
            this.txtNumero.TabIndex = 52;
            this.txtNumero.TabStop = false;
            this.txtNumero.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtNumero.ThemeName = "ThemeBF";
            this.txtNumero.KeyPress += new System.Windows.Forms.KeyPressEventHandler(this.txtNumero_KeyPress);
            this.txtNumero.KeyUp += new System.Windows.Forms.KeyEventHandler(this.txtNumero_KeyUp);
            // 
            // Numero
            // 
            this.Numero.Location = new System.Drawing.Point(12, 114);
            this.Numero.Name = "Numero";
            this.Numero.Size = new System.Drawing.Size(99, 16);
            this.Numero.TabIndex = 51;
            this.Numero.Text = "Numero protocollo";
            // 
            // txtAnno
            // 
            this.txtAnno.AutoSize = true;
            this.txtAnno.Enabled = false;
            this.txtAnno.Location = new System.Drawing.Point(164, 90);
            this.txtAnno.MaxLength = 0;
            this.txtAnno.Name = "txtAnno";
            this.txtAnno.Size = new System.Drawing.Size(151, 18);
            this.txtAnno.TabIndex = 54;
            this.txtAnno.TabStop = false;
            this.txtAnno.TextMaskFormat = System.Windows.Forms.MaskFormat.ExcludePromptAndLiterals;
            this.txtAnno.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(12, 90);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(144, 16);
            this.radLabel3.TabIndex = 53;
            this.radLabel3.Text = "Anno creazione documento";
            // 
            // radLabel4
            // 
            this.radLabel4.Location = new System.Drawing.Point(12, 139);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(314, 16);
            this.radLabel4.TabIndex = 55;
            this.radLabel4.Text = "Attenzione il numero protocollo deve essere compreso tra 1 e";
            // 
            // lblMaxProtocollo
            // 
            this.lblMaxProtocollo.Location = new System.Drawing.Point(319, 139);
            this.lblMaxProtocollo.Name = "lblMaxProtocollo";
            this.lblMaxProtocollo.Size = new System.Drawing.Size(12, 16);
            this.lblMaxProtocollo.TabIndex = 56;
            this.lblMaxProtocollo.Text = "x";
            // 
            // frmCambioProtocollo
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(375, 183);
            this.Controls.Add(this.lblMaxProtocollo);
            this.Controls.Add(this.radLabel4);
            this.Controls.Add(this.txtAnno);
            this.Controls.Add(this.radLabel3);
            this.Controls.Add(this.txtNumero);
            this.Controls.Add(this.Numero);
            this.Controls.Add(this.radMenu);
            this.Controls.Add(this.txtSerie);
            this.Controls.Add(this.radLabel2);
            this.Controls.Add(this.txtTipo);
            this.Controls.Add(this.radLabel1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.Name = "frmCambioProtocollo";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "MODIFICA PROTOCOLLO";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frmCambioProtocollo_Load);
            ((System.ComponentModel.ISupportInitialize)(this.txtTipo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSerie)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNumero)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.Numero)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtAnno)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblMaxProtocollo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadMaskedEditBox txtTipo;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadMaskedEditBox txtSerie;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem tlbSalvaEdEsci;
        private Telerik.WinControls.UI.RadMenuItem tlbEsci;
        private Telerik.WinControls.UI.RadMaskedEditBox txtNumero;
        private Telerik.WinControls.UI.RadLabel Numero;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadMaskedEditBox txtAnno;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        private Telerik.WinControls.UI.RadLabel lblMaxProtocollo;

    }
}
