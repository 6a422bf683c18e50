namespace TelerikWinFormGriglie.ArchiviazioneSostitutiva
{
    partial class UcLotti
    {
        /// <summary> 
        /// Variabile di progettazione necessaria.
        /// </summary>
        private System.ComponentModel.IContainer components = null;

        /// <summary> 
        /// Pulire le risorse in uso.
        /// </summary>
        /// <param name="disposing">ha valore true se le risorse gestite devono essere eliminate, false in caso contrario.</param>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        #region Codice generato da Progettazione componenti

        /// <summary> 
        /// Metodo necessario per il supporto della finestra di progettazione. Non modificare 
        /// il contenuto del metodo con l'editor di codice.
        /// </summary>
        private void InitializeComponent()
        {
            this.txtLotto = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel7 = new Telerik.WinControls.UI.RadLabel();
            this.txtStato = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.txtLotto)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtStato)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            this.SuspendLayout();
            // 
            // txtLotto
            // 
            this.txtLotto.BackColor = System.Drawing.Color.Transparent;
            this.txtLotto.Enabled = false;
            this.txtLotto.Location = new System.Drawing.Point(40, 3);
            this.txtLotto.Name = "txtLotto";
            this.txtLotto.Size = new System.Drawing.Size(186, 20);
            this.txtLotto.TabIndex = 52;
            this.txtLotto.TabStop = false;
            this.txtLotto.ThemeName = "ThemeBF";
            // 
            // radLabel7
            // 
            this.radLabel7.BackColor = System.Drawing.Color.Transparent;
            this.radLabel7.Location = new System.Drawing.Point(3, 0);
            this.radLabel7.Name = "radLabel7";
            this.radLabel7.Size = new System.Drawing.Size(31, 16);
            this.radLabel7.TabIndex = 51;
            this.radLabel7.Text = "Lotto";
            this.radLabel7.ThemeName = "ThemeBF";
            // 
            // txtStato
            // 
            this.txtStato.BackColor = System.Drawing.Color.Transparent;
            this.txtStato.Enabled = false;
            this.txtStato.Location = new System.Drawing.Point(271, 3);
            this.txtStato.Name = "txtStato";
            this.txtStato.Size = new System.Drawing.Size(84, 20);
            this.txtStato.TabIndex = 54;
            this.txtStato.TabStop = false;
            this.txtStato.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.Location = new System.Drawing.Point(232, 7);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(33, 16);
            this.radLabel1.TabIndex = 53;
            this.radLabel1.Text = "Stato";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // UcLotti
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.Controls.Add(this.txtStato);
            this.Controls.Add(this.radLabel1);
            this.Controls.Add(this.txtLotto);
            this.Controls.Add(this.radLabel7);
            this.Name = "UcLotti";
            this.Size = new System.Drawing.Size(552, 35);
            ((System.ComponentModel.ISupportInitialize)(this.txtLotto)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel7)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtStato)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();

        }

        #endregion

        private Telerik.WinControls.UI.RadTextBox txtLotto;
        private Telerik.WinControls.UI.RadLabel radLabel7;
        private Telerik.WinControls.UI.RadTextBox txtStato;
        private Telerik.WinControls.UI.RadLabel radLabel1;
    }
}
