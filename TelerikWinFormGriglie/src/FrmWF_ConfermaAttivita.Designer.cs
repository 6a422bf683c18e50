using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    partial class FrmWF_ConfermaAttivita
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

        #region Windows Form Designer generated code

        private void InitializeComponent()
        {
            this.components = new System.ComponentModel.Container();
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(FrmWF_ConfermaAttivita));
            this.btnAnnulla = new Telerik.WinControls.UI.RadButton();
            this.btnConferma = new Telerik.WinControls.UI.RadButton();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtPassword = new Telerik.WinControls.UI.RadTextBox();
            this.txtNote = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.splitContenitorePadre = new Telerik.WinControls.UI.RadSplitContainer();
            this.splitPanel1 = new Telerik.WinControls.UI.SplitPanel();
            this.lblGruppoDestinazione = new Telerik.WinControls.UI.RadLabel();
            this.ddlGruppi = new Telerik.WinControls.UI.RadDropDownList();
            this.clsGruppiBindingSource = new System.Windows.Forms.BindingSource(this.components);
            this.chForzaChiusura = new Telerik.WinControls.UI.RadCheckBox();
            this.chChiudiFratelliAperti = new Telerik.WinControls.UI.RadCheckBox();
            this.txtSegnalazione = new Telerik.WinControls.UI.RadTextBox();
            this.chkAggiornaGruppo = new Telerik.WinControls.UI.RadCheckBox();
            this.splitPanel2 = new Telerik.WinControls.UI.SplitPanel();
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitContenitorePadre)).BeginInit();
            this.splitContenitorePadre.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).BeginInit();
            this.splitPanel1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlGruppi)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsGruppiBindingSource)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chChiudiFratelliAperti)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSegnalazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAggiornaGruppo)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).BeginInit();
            this.splitPanel2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.Location = new System.Drawing.Point(395, 125);
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Size = new System.Drawing.Size(94, 24);
            this.btnAnnulla.TabIndex = 11;
            this.btnAnnulla.Text = "ANNULLA";
            this.btnAnnulla.ThemeName = "ThemeBF";
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // btnConferma
            // 
            this.btnConferma.ForeColor = System.Drawing.Color.Transparent;
            this.btnConferma.Location = new System.Drawing.Point(303, 125);
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Size = new System.Drawing.Size(86, 24);
            this.btnConferma.TabIndex = 10;
            this.btnConferma.Text = "CONFERMA";
            this.btnConferma.ThemeName = "ThemeBF";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // radLabel1
            // 
            this.radLabel1.BackColor = System.Drawing.Color.Transparent;
            this.radLabel1.ForeColor = System.Drawing.Color.Black;
            this.radLabel1.Location = new System.Drawing.Point(12, 87);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(56, 16);
            this.radLabel1.TabIndex = 7;
            this.radLabel1.Text = "Password";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // txtPassword
            // 
            this.txtPassword.BackColor = System.Drawing.Color.White;
            this.txtPassword.Location = new System.Drawing.Point(74, 83);
            this.txtPassword.Name = "txtPassword";
            this.txtPassword.PasswordChar = '*';
            this.txtPassword.Size = new System.Drawing.Size(415, 20);
            this.txtPassword.TabIndex = 6;
            this.txtPassword.TabStop = false;
            this.txtPassword.ThemeName = "ThemeBF";
            // 
            // txtNote
            // 
            this.txtNote.HideSelection = false;
            this.txtNote.Location = new System.Drawing.Point(74, 8);
            this.txtNote.MaxLength = 1000;
            this.txtNote.Multiline = true;
            this.txtNote.Name = "txtNote";
            // 
            // 
            // 
            this.txtNote.RootElement.StretchVertically = true;
            this.txtNote.Size = new System.Drawing.Size(415, 69);
            this.txtNote.TabIndex = 13;
            this.txtNote.TabStop = false;
            // 
            // radLabel2
            // 
            this.radLabel2.BackColor = System.Drawing.Color.Transparent;
            this.radLabel2.ForeColor = System.Drawing.Color.Black;
            this.radLabel2.Location = new System.Drawing.Point(12, 8);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(30, 16);
            this.radLabel2.TabIndex = 8;
            this.radLabel2.Text = "Note";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // splitContenitorePadre
            // 
            this.splitContenitorePadre.Controls.Add(this.splitPanel1);
            this.splitContenitorePadre.Controls.Add(this.splitPanel2);
            this.splitContenitorePadre.Dock = System.Windows.Forms.DockStyle.Fill;
            this.splitContenitorePadre.Location = new System.Drawing.Point(0, 0);
            this.splitContenitorePadre.Name = "splitContenitorePadre";
            this.splitContenitorePadre.Orientation = System.Windows.Forms.Orientation.Horizontal;
            // 
            // 
            // 
            this.splitContenitorePadre.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitContenitorePadre.Size = new System.Drawing.Size(505, 329);
            this.splitContenitorePadre.TabIndex = 14;
            this.splitContenitorePadre.TabStop = false;
            // 
            // splitPanel1
            // 
            this.splitPanel1.Controls.Add(this.lblGruppoDestinazione);
            this.splitPanel1.Controls.Add(this.ddlGruppi);
            this.splitPanel1.Controls.Add(this.chForzaChiusura);
            this.splitPanel1.Controls.Add(this.chChiudiFratelliAperti);
            this.splitPanel1.Controls.Add(this.txtSegnalazione);
            this.splitPanel1.Controls.Add(this.chkAggiornaGruppo);
            this.splitPanel1.Location = new System.Drawing.Point(0, 0);
            this.splitPanel1.Name = "splitPanel1";
            // 
            // 
            // 
            this.splitPanel1.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel1.Size = new System.Drawing.Size(505, 165);
            this.splitPanel1.SizeInfo.MaximumSize = new System.Drawing.Size(0, 165);
            this.splitPanel1.SizeInfo.MinimumSize = new System.Drawing.Size(25, 165);
            this.splitPanel1.TabIndex = 0;
            this.splitPanel1.TabStop = false;
            // 
            // lblGruppoDestinazione
            // 
            this.lblGruppoDestinazione.BackColor = System.Drawing.Color.Transparent;
            this.lblGruppoDestinazione.Location = new System.Drawing.Point(12, 131);
            this.lblGruppoDestinazione.Name = "lblGruppoDestinazione";
            this.lblGruppoDestinazione.Size = new System.Drawing.Size(111, 16);
            this.lblGruppoDestinazione.TabIndex = 17;
            this.lblGruppoDestinazione.Text = "Gruppo destinazione";
            this.lblGruppoDestinazione.Visible = false;
            // 
            // ddlGruppi
            // 
            this.ddlGruppi.AutoCompleteDisplayMember = "DescrizioneEstesa";
            this.ddlGruppi.AutoCompleteValueMember = "CodGruppo";
            this.ddlGruppi.DataSource = this.clsGruppiBindingSource;
            this.ddlGruppi.DisplayMember = "DescrizioneEstesa";
            this.ddlGruppi.DropDownAnimationEnabled = true;
            this.ddlGruppi.DropDownStyle = Telerik.WinControls.RadDropDownStyle.DropDownList;
            this.ddlGruppi.Location = new System.Drawing.Point(124, 131);
            this.ddlGruppi.Name = "ddlGruppi";
            this.ddlGruppi.ShowImageInEditorArea = true;
            this.ddlGruppi.Size = new System.Drawing.Size(365, 16);
            this.ddlGruppi.TabIndex = 16;
            this.ddlGruppi.ValueMember = "CodGruppo";
            this.ddlGruppi.Visible = false;
            // 
            // chForzaChiusura
            // 
            this.chForzaChiusura.BackColor = System.Drawing.Color.Transparent;
            this.chForzaChiusura.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chForzaChiusura.Location = new System.Drawing.Point(364, 109);
            this.chForzaChiusura.Name = "chForzaChiusura";
            this.chForzaChiusura.Size = new System.Drawing.Size(95, 16);
            this.chForzaChiusura.TabIndex = 15;
            this.chForzaChiusura.Text = "Forza chiusura";
            this.chForzaChiusura.Visible = false;
            // 
            // chChiudiFratelliAperti
            // 
            this.chChiudiFratelliAperti.BackColor = System.Drawing.Color.Transparent;
            this.chChiudiFratelliAperti.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chChiudiFratelliAperti.Location = new System.Drawing.Point(224, 109);
            this.chChiudiFratelliAperti.Name = "chChiudiFratelliAperti";
            this.chChiudiFratelliAperti.Size = new System.Drawing.Size(134, 16);
            this.chChiudiFratelliAperti.TabIndex = 1;
            this.chChiudiFratelliAperti.Text = "Chiudi attività parallele";
            this.chChiudiFratelliAperti.Visible = false;
            // 
            // txtSegnalazione
            // 
            this.txtSegnalazione.Font = new System.Drawing.Font("Arial", 9F, System.Drawing.FontStyle.Bold);
            this.txtSegnalazione.HideSelection = false;
            this.txtSegnalazione.Location = new System.Drawing.Point(12, 12);
            this.txtSegnalazione.MaxLength = 1000;
            this.txtSegnalazione.Multiline = true;
            this.txtSegnalazione.Name = "txtSegnalazione";
            this.txtSegnalazione.ReadOnly = true;
            // 
            // 
            // 
            this.txtSegnalazione.RootElement.StretchVertically = true;
            this.txtSegnalazione.ScrollBars = System.Windows.Forms.ScrollBars.Both;
            this.txtSegnalazione.Size = new System.Drawing.Size(477, 91);
            this.txtSegnalazione.TabIndex = 14;
            this.txtSegnalazione.TabStop = false;
            // 
            // chkAggiornaGruppo
            // 
            this.chkAggiornaGruppo.BackColor = System.Drawing.Color.Transparent;
            this.chkAggiornaGruppo.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkAggiornaGruppo.Location = new System.Drawing.Point(12, 109);
            this.chkAggiornaGruppo.Name = "chkAggiornaGruppo";
            this.chkAggiornaGruppo.Size = new System.Drawing.Size(206, 16);
            this.chkAggiornaGruppo.TabIndex = 0;
            this.chkAggiornaGruppo.Text = "Aggiorna gruppo con valori del flusso";
            // 
            // splitPanel2
            // 
            this.splitPanel2.Controls.Add(this.btnConferma);
            this.splitPanel2.Controls.Add(this.btnAnnulla);
            this.splitPanel2.Controls.Add(this.txtPassword);
            this.splitPanel2.Controls.Add(this.radLabel1);
            this.splitPanel2.Controls.Add(this.txtNote);
            this.splitPanel2.Controls.Add(this.radLabel2);
            this.splitPanel2.Location = new System.Drawing.Point(0, 168);
            this.splitPanel2.Name = "splitPanel2";
            // 
            // 
            // 
            this.splitPanel2.RootElement.MinSize = new System.Drawing.Size(25, 25);
            this.splitPanel2.Size = new System.Drawing.Size(505, 165);
            this.splitPanel2.SizeInfo.MaximumSize = new System.Drawing.Size(0, 165);
            this.splitPanel2.SizeInfo.MinimumSize = new System.Drawing.Size(25, 165);
            this.splitPanel2.TabIndex = 1;
            this.splitPanel2.TabStop = false;
            this.splitPanel2.Text = "splitPanel2";
            // 
            // FrmWF_ConfermaAttivita
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(505, 329);
            this.Controls.Add(this.splitContenitorePadre);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "FrmWF_ConfermaAttivita";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "CONFERMA ";
            this.ThemeName = "ThemeBF";
            this.FormClosed += new System.Windows.Forms.FormClosedEventHandler(this.FrmWF_ConfermaAttivita_FormClosed);
            this.Load += new System.EventHandler(this.FrmWF_ConfermaAttivita_Load);
            ((System.ComponentModel.ISupportInitialize)(this.btnAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.btnConferma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPassword)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNote)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitContenitorePadre)).EndInit();
            this.splitContenitorePadre.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel1)).EndInit();
            this.splitPanel1.ResumeLayout(false);
            this.splitPanel1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblGruppoDestinazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlGruppi)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.clsGruppiBindingSource)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chForzaChiusura)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chChiudiFratelliAperti)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtSegnalazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkAggiornaGruppo)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.splitPanel2)).EndInit();
            this.splitPanel2.ResumeLayout(false);
            this.splitPanel2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion

        private RadButton btnAnnulla;
        private RadButton btnConferma;
        private RadLabel radLabel1;
        private RadTextBox txtPassword;
        private RadTextBox txtNote;
        private RadLabel radLabel2;
        private RadSplitContainer splitContenitorePadre;
        private SplitPanel splitPanel1;
        private SplitPanel splitPanel2;
        private RadTextBox txtSegnalazione;
        private RadCheckBox chkAggiornaGruppo;
        private RadCheckBox chChiudiFratelliAperti;
        private RadCheckBox chForzaChiusura;
        private RadLabel lblGruppoDestinazione;
        private RadDropDownList ddlGruppi;
        private System.Windows.Forms.BindingSource clsGruppiBindingSource;
    }
}
