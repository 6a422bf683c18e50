namespace InfoProdottoBF
{
	/// <summary>
	/// Descrizione di riepilogo per Frm_Info.
	/// </summary>
	public partial class Frm_Info : UtilityInterfaccia.TelerikBase
	{
		/// <summary>
		/// Variabile di progettazione necessaria.
		/// </summary>
		private System.ComponentModel.IContainer components;

        private Telerik.WinControls.UI.RadPageView radPageView1;

        private Telerik.WinControls.UI.RadPageViewPage pgDatiLicenza;
        private Telerik.WinControls.UI.RadPageViewPage pgRivenditore;
        private Telerik.WinControls.UI.RadLabel lblProdottoDa;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox1;
        private Telerik.WinControls.UI.RadLabel lbPIC;
        private Telerik.WinControls.UI.RadLabel lbINDC;
        private Telerik.WinControls.UI.RadLabel lbRSC;
        private Telerik.WinControls.UI.RadLabel lblProduttore;
        private Telerik.WinControls.UI.RadLabel lbDatScad;
        private Telerik.WinControls.UI.RadLabel lblVersione;
        private Telerik.WinControls.UI.RadLabel lblTitle;
        private Telerik.WinControls.UI.RadGroupBox radGroupBox2;
        private Telerik.WinControls.UI.RadLabel lbPIR;
        private Telerik.WinControls.UI.RadLabel lbindR;
        private Telerik.WinControls.UI.RadLabel lbRSR;
        private TelerikWinFormGriglie.UCModuliAttivi ucModuliAttivi1;
        private Telerik.WinControls.UI.RadPageViewPage pgModuli;

		/// <summary>
		/// Metodo Dispose
		/// </summary>
		/// <param name="disposing"></param>
		protected override void Dispose( bool disposing )
		{
			if( disposing )
			{
				if (components != null) 
				{
					components.Dispose();
				}
			}
			base.Dispose( disposing );
		}

		#region Codice generato da Progettazione Windows Form

		/// <summary>
		/// Metodo InitializeComponent
		/// </summary>
		private void InitializeComponent()
		{
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(Frm_Info));
            this.radPageView1 = new Telerik.WinControls.UI.RadPageView();
            this.pgDatiLicenza = new Telerik.WinControls.UI.RadPageViewPage();
            this.lblProdottoDa = new Telerik.WinControls.UI.RadLabel();
            this.radGroupBox1 = new Telerik.WinControls.UI.RadGroupBox();
            this.lbPIC = new Telerik.WinControls.UI.RadLabel();
            this.lbINDC = new Telerik.WinControls.UI.RadLabel();
            this.lbRSC = new Telerik.WinControls.UI.RadLabel();
            this.lblProduttore = new Telerik.WinControls.UI.RadLabel();
            this.lbDatScad = new Telerik.WinControls.UI.RadLabel();
            this.lblVersione = new Telerik.WinControls.UI.RadLabel();
            this.lblTitle = new Telerik.WinControls.UI.RadLabel();
            this.pgRivenditore = new Telerik.WinControls.UI.RadPageViewPage();
            this.radGroupBox2 = new Telerik.WinControls.UI.RadGroupBox();
            this.lbPIR = new Telerik.WinControls.UI.RadLabel();
            this.lbindR = new Telerik.WinControls.UI.RadLabel();
            this.lbRSR = new Telerik.WinControls.UI.RadLabel();
            this.pgModuli = new Telerik.WinControls.UI.RadPageViewPage();
            this.ucModuliAttivi1 = new TelerikWinFormGriglie.UCModuliAttivi();
            ((System.ComponentModel.ISupportInitialize)(this.radPageView1)).BeginInit();
            this.radPageView1.SuspendLayout();
            this.pgDatiLicenza.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblProdottoDa)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).BeginInit();
            this.radGroupBox1.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbPIC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbINDC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbRSC)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProduttore)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbDatScad)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblVersione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitle)).BeginInit();
            this.pgRivenditore.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).BeginInit();
            this.radGroupBox2.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbPIR)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbindR)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbRSR)).BeginInit();
            this.pgModuli.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radPageView1
            // 
            this.radPageView1.Controls.Add(this.pgDatiLicenza);
            this.radPageView1.Controls.Add(this.pgRivenditore);
            this.radPageView1.Controls.Add(this.pgModuli);
            this.radPageView1.Dock = System.Windows.Forms.DockStyle.Fill;
            this.radPageView1.Location = new System.Drawing.Point(0, 0);
            this.radPageView1.Name = "radPageView1";
            this.radPageView1.SelectedPage = this.pgDatiLicenza;
            this.radPageView1.Size = new System.Drawing.Size(811, 545);
            this.radPageView1.TabIndex = 0;
            this.radPageView1.Text = "radPageView1";
            this.radPageView1.ThemeName = "ThemeBF";
            ((Telerik.WinControls.UI.RadPageViewStripElement)(this.radPageView1.GetChildAt(0))).StripButtons = Telerik.WinControls.UI.StripViewButtons.All;
            // 
            // pgDatiLicenza
            // 
            this.pgDatiLicenza.BackColor = System.Drawing.Color.White;
            this.pgDatiLicenza.Controls.Add(this.lblProdottoDa);
            this.pgDatiLicenza.Controls.Add(this.radGroupBox1);
            this.pgDatiLicenza.Controls.Add(this.lblProduttore);
            this.pgDatiLicenza.Controls.Add(this.lbDatScad);
            this.pgDatiLicenza.Controls.Add(this.lblVersione);
            this.pgDatiLicenza.Controls.Add(this.lblTitle);
            this.pgDatiLicenza.Location = new System.Drawing.Point(12, 38);
            this.pgDatiLicenza.Name = "pgDatiLicenza";
            this.pgDatiLicenza.Size = new System.Drawing.Size(787, 495);
            this.pgDatiLicenza.Text = "Dati Licenza";
            // 
            // lblProdottoDa
            // 
            this.lblProdottoDa.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblProdottoDa.ForeColor = System.Drawing.Color.Chocolate;
            this.lblProdottoDa.Location = new System.Drawing.Point(12, 81);
            this.lblProdottoDa.Name = "lblProdottoDa";
            this.lblProdottoDa.Size = new System.Drawing.Size(86, 21);
            this.lblProdottoDa.TabIndex = 11;
            this.lblProdottoDa.Text = "Prodotto da:";
            this.lblProdottoDa.ThemeName = "ThemeBF";
            // 
            // radGroupBox1
            // 
            this.radGroupBox1.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox1.Controls.Add(this.lbPIC);
            this.radGroupBox1.Controls.Add(this.lbINDC);
            this.radGroupBox1.Controls.Add(this.lbRSC);
            this.radGroupBox1.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.radGroupBox1.FooterImageIndex = -1;
            this.radGroupBox1.FooterImageKey = "";
            this.radGroupBox1.HeaderImageIndex = -1;
            this.radGroupBox1.HeaderImageKey = "";
            this.radGroupBox1.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox1.HeaderText = "Titolare Licenza d\'Uso";
            this.radGroupBox1.Location = new System.Drawing.Point(12, 230);
            this.radGroupBox1.Name = "radGroupBox1";
            this.radGroupBox1.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            // 
            // 
            // 
            this.radGroupBox1.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox1.Size = new System.Drawing.Size(500, 124);
            this.radGroupBox1.TabIndex = 10;
            this.radGroupBox1.Text = "Titolare Licenza d\'Uso";
            this.radGroupBox1.ThemeName = "ThemeBF";
            // 
            // lbPIC
            // 
            this.lbPIC.Location = new System.Drawing.Point(13, 89);
            this.lbPIC.Name = "lbPIC";
            this.lbPIC.Size = new System.Drawing.Size(63, 16);
            this.lbPIC.TabIndex = 2;
            this.lbPIC.Text = "Partita IVA:";
            this.lbPIC.ThemeName = "ThemeBF";
            // 
            // lbINDC
            // 
            this.lbINDC.Location = new System.Drawing.Point(13, 60);
            this.lbINDC.Name = "lbINDC";
            this.lbINDC.Size = new System.Drawing.Size(52, 16);
            this.lbINDC.TabIndex = 1;
            this.lbINDC.Text = "Comune:";
            this.lbINDC.ThemeName = "ThemeBF";
            // 
            // lbRSC
            // 
            this.lbRSC.Location = new System.Drawing.Point(13, 30);
            this.lbRSC.Name = "lbRSC";
            this.lbRSC.Size = new System.Drawing.Size(92, 16);
            this.lbRSC.TabIndex = 0;
            this.lbRSC.Text = "Ragione Sociale:";
            this.lbRSC.ThemeName = "ThemeBF";
            // 
            // lblProduttore
            // 
            this.lblProduttore.AutoSize = false;
            this.lblProduttore.Font = new System.Drawing.Font("Segoe UI", 9F);
            this.lblProduttore.Location = new System.Drawing.Point(25, 108);
            this.lblProduttore.Name = "lblProduttore";
            this.lblProduttore.Size = new System.Drawing.Size(290, 105);
            this.lblProduttore.TabIndex = 9;
            this.lblProduttore.ThemeName = "ThemeBF";
            // 
            // lbDatScad
            // 
            this.lbDatScad.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lbDatScad.Location = new System.Drawing.Point(357, 51);
            this.lbDatScad.Name = "lbDatScad";
            this.lbDatScad.Size = new System.Drawing.Size(97, 21);
            this.lbDatScad.TabIndex = 8;
            this.lbDatScad.Text = "Data scadenza";
            this.lbDatScad.ThemeName = "ThemeBF";
            // 
            // lblVersione
            // 
            this.lblVersione.Font = new System.Drawing.Font("Segoe UI", 9.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblVersione.Location = new System.Drawing.Point(12, 51);
            this.lblVersione.Name = "lblVersione";
            this.lblVersione.Size = new System.Drawing.Size(65, 21);
            this.lblVersione.TabIndex = 7;
            this.lblVersione.Text = "Versione:";
            this.lblVersione.ThemeName = "ThemeBF";
            // 
            // lblTitle
            // 
            this.lblTitle.Font = new System.Drawing.Font("Segoe UI", 15.75F, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, ((byte)(0)));
            this.lblTitle.ForeColor = System.Drawing.Color.Chocolate;
            this.lblTitle.Location = new System.Drawing.Point(313, 6);
            this.lblTitle.Name = "lblTitle";
            this.lblTitle.Size = new System.Drawing.Size(184, 33);
            this.lblTitle.TabIndex = 6;
            this.lblTitle.Text = "Business File NET";
            this.lblTitle.ThemeName = "ThemeBF";
            // 
            // pgRivenditore
            // 
            this.pgRivenditore.BackColor = System.Drawing.Color.White;
            this.pgRivenditore.Controls.Add(this.radGroupBox2);
            this.pgRivenditore.Location = new System.Drawing.Point(12, 38);
            this.pgRivenditore.Name = "pgRivenditore";
            this.pgRivenditore.Size = new System.Drawing.Size(787, 495);
            this.pgRivenditore.Text = "Rivenditore";
            // 
            // radGroupBox2
            // 
            this.radGroupBox2.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.radGroupBox2.Controls.Add(this.lbPIR);
            this.radGroupBox2.Controls.Add(this.lbindR);
            this.radGroupBox2.Controls.Add(this.lbRSR);
            this.radGroupBox2.FooterImageIndex = -1;
            this.radGroupBox2.FooterImageKey = "";
            this.radGroupBox2.HeaderImageIndex = -1;
            this.radGroupBox2.HeaderImageKey = "";
            this.radGroupBox2.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.radGroupBox2.HeaderText = "Rivenditore";
            this.radGroupBox2.Location = new System.Drawing.Point(12, 15);
            this.radGroupBox2.Name = "radGroupBox2";
            this.radGroupBox2.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            // 
            // 
            // 
            this.radGroupBox2.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.radGroupBox2.Size = new System.Drawing.Size(500, 124);
            this.radGroupBox2.TabIndex = 1;
            this.radGroupBox2.Text = "Rivenditore";
            this.radGroupBox2.ThemeName = "ThemeBF";
            // 
            // lbPIR
            // 
            this.lbPIR.Location = new System.Drawing.Point(13, 89);
            this.lbPIR.Name = "lbPIR";
            this.lbPIR.Size = new System.Drawing.Size(63, 16);
            this.lbPIR.TabIndex = 2;
            this.lbPIR.Text = "Partita IVA:";
            this.lbPIR.ThemeName = "ThemeBF";
            // 
            // lbindR
            // 
            this.lbindR.Location = new System.Drawing.Point(13, 60);
            this.lbindR.Name = "lbindR";
            this.lbindR.Size = new System.Drawing.Size(52, 16);
            this.lbindR.TabIndex = 1;
            this.lbindR.Text = "Comune:";
            this.lbindR.ThemeName = "ThemeBF";
            // 
            // lbRSR
            // 
            this.lbRSR.Location = new System.Drawing.Point(13, 30);
            this.lbRSR.Name = "lbRSR";
            this.lbRSR.Size = new System.Drawing.Size(92, 16);
            this.lbRSR.TabIndex = 0;
            this.lbRSR.Text = "Ragione Sociale:";
            this.lbRSR.ThemeName = "ThemeBF";
            // 
            // pgModuli
            // 
            this.pgModuli.AutoScroll = true;
            this.pgModuli.Controls.Add(this.ucModuliAttivi1);
            this.pgModuli.Location = new System.Drawing.Point(12, 38);
            this.pgModuli.Name = "pgModuli";
            this.pgModuli.Size = new System.Drawing.Size(787, 495);
            this.pgModuli.Text = "Moduli";
            // 
            // ucModuliAttivi1
            // 
            this.ucModuliAttivi1.AutoSize = true;
            this.ucModuliAttivi1.Location = new System.Drawing.Point(0, 0);
            this.ucModuliAttivi1.Name = "ucModuliAttivi1";
            this.ucModuliAttivi1.Size = new System.Drawing.Size(756, 643);
            this.ucModuliAttivi1.TabIndex = 0;
            // 
            // Frm_Info
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(811, 545);
            this.Controls.Add(this.radPageView1);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "Frm_Info";
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "INFORMAZIONI SU BUSINESS FILE";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.Frm_Info_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radPageView1)).EndInit();
            this.radPageView1.ResumeLayout(false);
            this.pgDatiLicenza.ResumeLayout(false);
            this.pgDatiLicenza.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblProdottoDa)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox1)).EndInit();
            this.radGroupBox1.ResumeLayout(false);
            this.radGroupBox1.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbPIC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbINDC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbRSC)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblProduttore)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbDatScad)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblVersione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblTitle)).EndInit();
            this.pgRivenditore.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.radGroupBox2)).EndInit();
            this.radGroupBox2.ResumeLayout(false);
            this.radGroupBox2.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lbPIR)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbindR)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbRSR)).EndInit();
            this.pgModuli.ResumeLayout(false);
            this.pgModuli.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

		}
		#endregion
	}
}
