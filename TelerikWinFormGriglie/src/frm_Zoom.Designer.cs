namespace TelerikWinFormGriglie
{
    partial class frm_Zoom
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
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_Zoom));
            this.panel = new Telerik.WinControls.UI.RadPanel();
            this.lblNumeroRecordVisibili = new Telerik.WinControls.UI.RadLabel();
            this.radCommandBar1 = new Telerik.WinControls.UI.RadCommandBar();
            this.commandBarRowElement1 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.commandBarStripElement1 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.btnConferma = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAzzeraFiltri = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAlimenta = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAggiornaRicerca = new Telerik.WinControls.UI.CommandBarButton();
            this.btnAnnulla = new Telerik.WinControls.UI.CommandBarButton();
            this.commandBarStripElement2 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarStripElement3 = new Telerik.WinControls.UI.CommandBarStripElement();
            this.commandBarRowElement2 = new Telerik.WinControls.UI.CommandBarRowElement();
            this.txtTop = new Telerik.WinControls.UI.RadTextBox();
            this.txt = new Telerik.WinControls.UI.RadTextBox();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.pnlGrigliaRisultati = new Telerik.WinControls.UI.RadPanel();
            this.grd = new Telerik.WinControls.UI.RadGridView();
            this.pnlOrdinamento = new Telerik.WinControls.UI.RadPanel();
            this.lblOrdinamento3 = new Telerik.WinControls.UI.RadLabel();
            this.cmbOrdinamento3 = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbOrdinamento2 = new Telerik.WinControls.UI.RadDropDownList();
            this.cmbOrdinamento1 = new Telerik.WinControls.UI.RadDropDownList();
            this.lblOrdinamento2 = new Telerik.WinControls.UI.RadLabel();
            this.lblOrdinamento1 = new Telerik.WinControls.UI.RadLabel();
            ((System.ComponentModel.ISupportInitialize)(this.panel)).BeginInit();
            this.panel.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumeroRecordVisibili)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txt)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGrigliaRisultati)).BeginInit();
            this.pnlGrigliaRisultati.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlOrdinamento)).BeginInit();
            this.pnlOrdinamento.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // panel
            // 
            this.panel.BackColor = System.Drawing.Color.WhiteSmoke;
            this.panel.Controls.Add(this.lblNumeroRecordVisibili);
            this.panel.Controls.Add(this.radCommandBar1);
            this.panel.Controls.Add(this.txtTop);
            this.panel.Controls.Add(this.txt);
            this.panel.Controls.Add(this.lbl);
            this.panel.Controls.Add(this.pnlGrigliaRisultati);
            this.panel.Controls.Add(this.pnlOrdinamento);
            this.panel.Dock = System.Windows.Forms.DockStyle.Fill;
            this.panel.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.panel.Location = new System.Drawing.Point(0, 0);
            this.panel.Name = "panel";
            this.panel.Size = new System.Drawing.Size(868, 578);
            this.panel.TabIndex = 3;
            this.panel.ThemeName = "ThemeBF";
            // 
            // lblNumeroRecordVisibili
            // 
            this.lblNumeroRecordVisibili.Location = new System.Drawing.Point(242, 66);
            this.lblNumeroRecordVisibili.Name = "lblNumeroRecordVisibili";
            this.lblNumeroRecordVisibili.Size = new System.Drawing.Size(102, 16);
            this.lblNumeroRecordVisibili.TabIndex = 8;
            this.lblNumeroRecordVisibili.Text = "Num. record visibili";
            this.lblNumeroRecordVisibili.ThemeName = "ThemeBF";
            // 
            // radCommandBar1
            // 
            this.radCommandBar1.AutoSize = true;
            this.radCommandBar1.Dock = System.Windows.Forms.DockStyle.Top;
            this.radCommandBar1.Location = new System.Drawing.Point(0, 0);
            this.radCommandBar1.Name = "radCommandBar1";
            this.radCommandBar1.Rows.AddRange(new Telerik.WinControls.UI.CommandBarRowElement[] {
            this.commandBarRowElement1,
            this.commandBarRowElement2});
            this.radCommandBar1.Size = new System.Drawing.Size(868, 58);
            this.radCommandBar1.TabIndex = 10;
            this.radCommandBar1.Text = "radCommandBar1";
            this.radCommandBar1.ThemeName = "ThemeBF";
            // 
            // commandBarRowElement1
            // 
            this.commandBarRowElement1.DisplayName = null;
            this.commandBarRowElement1.MinSize = new System.Drawing.Size(25, 25);
            this.commandBarRowElement1.Strips.AddRange(new Telerik.WinControls.UI.CommandBarStripElement[] {
            this.commandBarStripElement1,
            this.commandBarStripElement2,
            this.commandBarStripElement3});
            // 
            // commandBarStripElement1
            // 
            this.commandBarStripElement1.DisplayName = "commandBarStripElement1";
            this.commandBarStripElement1.FloatingForm = null;
            this.commandBarStripElement1.Items.AddRange(new Telerik.WinControls.UI.RadCommandBarBaseItem[] {
            this.btnConferma,
            this.btnAzzeraFiltri,
            this.btnAlimenta,
            this.btnAggiornaRicerca,
            this.btnAnnulla});
            this.commandBarStripElement1.Name = "commandBarStripElement1";
            this.commandBarStripElement1.Text = "";
            // 
            // btnConferma
            // 
            this.btnConferma.AccessibleDescription = "CONFERMA";
            this.btnConferma.AccessibleName = "CONFERMA";
            this.btnConferma.DisplayName = "CONFERMA";
            this.btnConferma.Image = ((System.Drawing.Image)(resources.GetObject("btnConferma.Image")));
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Text = "";
            this.btnConferma.ToolTipText = "CONFERMA";
            this.btnConferma.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // btnAzzeraFiltri
            // 
            this.btnAzzeraFiltri.AccessibleDescription = "AZZERA FILTRI";
            this.btnAzzeraFiltri.AccessibleName = "AZZERA FILTRI";
            this.btnAzzeraFiltri.DisplayName = "AZZERA FILTRI";
            this.btnAzzeraFiltri.Image = ((System.Drawing.Image)(resources.GetObject("btnAzzeraFiltri.Image")));
            this.btnAzzeraFiltri.Name = "btnAzzeraFiltri";
            this.btnAzzeraFiltri.Text = "commandBarButton1";
            this.btnAzzeraFiltri.ToolTipText = "AZZERA FILTRI";
            this.btnAzzeraFiltri.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAzzeraFiltri.Click += new System.EventHandler(this.btnAzzeraFiltri_Click);
            // 
            // btnAlimenta
            // 
            this.btnAlimenta.AccessibleDescription = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.AccessibleName = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.DisplayName = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.Image = ((System.Drawing.Image)(resources.GetObject("btnAlimenta.Image")));
            this.btnAlimenta.Name = "btnAlimenta";
            this.btnAlimenta.Text = "";
            this.btnAlimenta.ToolTipText = "ALIMENTA TABELLA BASE IN ESAME";
            this.btnAlimenta.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAlimenta.Click += new System.EventHandler(this.btnAlimenta_Click);
            // 
            // btnAggiornaRicerca
            // 
            this.btnAggiornaRicerca.AccessibleDescription = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.AccessibleName = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.DisplayName = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.DrawBorder = true;
            this.btnAggiornaRicerca.Image = ((System.Drawing.Image)(resources.GetObject("btnAggiornaRicerca.Image")));
            this.btnAggiornaRicerca.Name = "btnAggiornaRicerca";
            this.btnAggiornaRicerca.Text = "";
            this.btnAggiornaRicerca.ToolTipText = "AGGIORNA RICERCA";
            this.btnAggiornaRicerca.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAggiornaRicerca.Click += new System.EventHandler(this.btnAggiornaRicerca_Click);
            // 
            // btnAnnulla
            // 
            this.btnAnnulla.AccessibleDescription = "ANNULLA";
            this.btnAnnulla.AccessibleName = "ANNULLA";
            this.btnAnnulla.DisplayName = "ANNULLA";
            this.btnAnnulla.Image = ((System.Drawing.Image)(resources.GetObject("btnAnnulla.Image")));
            this.btnAnnulla.Name = "btnAnnulla";
            this.btnAnnulla.Text = "";
            this.btnAnnulla.ToolTipText = "ANNULLA";
            this.btnAnnulla.Visibility = Telerik.WinControls.ElementVisibility.Visible;
            this.btnAnnulla.Click += new System.EventHandler(this.btnAnnulla_Click);
            // 
            // commandBarStripElement2
            // 
            this.commandBarStripElement2.DisplayName = "commandBarStripElement2";
            this.commandBarStripElement2.FloatingForm = null;
            this.commandBarStripElement2.Name = "commandBarStripElement2";
            this.commandBarStripElement2.Text = "";
            // 
            // commandBarStripElement3
            // 
            this.commandBarStripElement3.DisplayName = "commandBarStripElement3";
            this.commandBarStripElement3.FloatingForm = null;
            this.commandBarStripElement3.Name = "commandBarStripElement3";
            this.commandBarStripElement3.Text = "";
            // 
            // commandBarRowElement2
            // 
            this.commandBarRowElement2.DisplayName = null;
            this.commandBarRowElement2.MinSize = new System.Drawing.Size(25, 25);
            // 
            // txtTop
            // 
            this.txtTop.Location = new System.Drawing.Point(355, 66);
            this.txtTop.Name = "txtTop";
            this.txtTop.Size = new System.Drawing.Size(100, 20);
            this.txtTop.TabIndex = 9;
            this.txtTop.TabStop = false;
            this.txtTop.ThemeName = "ThemeBF";
            // 
            // txt
            // 
            this.txt.Location = new System.Drawing.Point(91, 66);
            this.txt.Name = "txt";
            this.txt.Size = new System.Drawing.Size(138, 20);
            this.txt.TabIndex = 8;
            this.txt.TabStop = false;
            this.txt.Text = "xx";
            this.txt.ThemeName = "ThemeBF";
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(24, 66);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(34, 16);
            this.lbl.TabIndex = 7;
            this.lbl.Text = "xxxxx";
            this.lbl.ThemeName = "ThemeBF";
            // 
            // pnlGrigliaRisultati
            // 
            this.pnlGrigliaRisultati.BackColor = System.Drawing.Color.WhiteSmoke;
            this.pnlGrigliaRisultati.Controls.Add(this.grd);
            this.pnlGrigliaRisultati.Dock = System.Windows.Forms.DockStyle.Bottom;
            this.pnlGrigliaRisultati.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.pnlGrigliaRisultati.Location = new System.Drawing.Point(0, 194);
            this.pnlGrigliaRisultati.Name = "pnlGrigliaRisultati";
            this.pnlGrigliaRisultati.Size = new System.Drawing.Size(868, 384);
            this.pnlGrigliaRisultati.TabIndex = 6;
            this.pnlGrigliaRisultati.ThemeName = "ThemeBF";
            // 
            // grd
            // 
            this.grd.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grd.EnableCustomFiltering = true;
            this.grd.Location = new System.Drawing.Point(0, 0);
            // 
            // 
            // 
            this.grd.MasterTemplate.AllowAddNewRow = false;
            this.grd.MasterTemplate.AllowEditRow = false;
            this.grd.MasterTemplate.EnableCustomFiltering = true;
            this.grd.Name = "grd";
            this.grd.Size = new System.Drawing.Size(868, 384);
            this.grd.TabIndex = 0;
            this.grd.ThemeName = "ThemeBF";
            this.grd.DoubleClick += new System.EventHandler(this.grd_DoubleClick);
            // 
            // pnlOrdinamento
            // 
            this.pnlOrdinamento.AutoScroll = true;
            this.pnlOrdinamento.BackColor = System.Drawing.Color.WhiteSmoke;
            this.pnlOrdinamento.Controls.Add(this.lblOrdinamento3);
            this.pnlOrdinamento.Controls.Add(this.cmbOrdinamento3);
            this.pnlOrdinamento.Controls.Add(this.cmbOrdinamento2);
            this.pnlOrdinamento.Controls.Add(this.cmbOrdinamento1);
            this.pnlOrdinamento.Controls.Add(this.lblOrdinamento2);
            this.pnlOrdinamento.Controls.Add(this.lblOrdinamento1);
            this.pnlOrdinamento.Font = new System.Drawing.Font("Segoe UI", 8.25F, System.Drawing.FontStyle.Bold);
            this.pnlOrdinamento.Location = new System.Drawing.Point(15, 92);
            this.pnlOrdinamento.Name = "pnlOrdinamento";
            this.pnlOrdinamento.Size = new System.Drawing.Size(670, 34);
            this.pnlOrdinamento.TabIndex = 5;
            this.pnlOrdinamento.ThemeName = "ThemeBF";
            // 
            // lblOrdinamento3
            // 
            this.lblOrdinamento3.Location = new System.Drawing.Point(429, 6);
            this.lblOrdinamento3.Name = "lblOrdinamento3";
            this.lblOrdinamento3.Size = new System.Drawing.Size(81, 16);
            this.lblOrdinamento3.TabIndex = 13;
            this.lblOrdinamento3.Text = "Ordinamento 3";
            this.lblOrdinamento3.ThemeName = "ThemeBF";
            // 
            // cmbOrdinamento3
            // 
            this.cmbOrdinamento3.DropDownAnimationEnabled = true;
            this.cmbOrdinamento3.Location = new System.Drawing.Point(522, 6);
            this.cmbOrdinamento3.Name = "cmbOrdinamento3";
            this.cmbOrdinamento3.ShowImageInEditorArea = true;
            this.cmbOrdinamento3.Size = new System.Drawing.Size(106, 16);
            this.cmbOrdinamento3.TabIndex = 12;
            this.cmbOrdinamento3.ThemeName = "ThemeBF";
            // 
            // cmbOrdinamento2
            // 
            this.cmbOrdinamento2.DropDownAnimationEnabled = true;
            this.cmbOrdinamento2.Location = new System.Drawing.Point(317, 6);
            this.cmbOrdinamento2.Name = "cmbOrdinamento2";
            this.cmbOrdinamento2.ShowImageInEditorArea = true;
            this.cmbOrdinamento2.Size = new System.Drawing.Size(106, 16);
            this.cmbOrdinamento2.TabIndex = 11;
            this.cmbOrdinamento2.ThemeName = "ThemeBF";
            // 
            // cmbOrdinamento1
            // 
            this.cmbOrdinamento1.DropDownAnimationEnabled = true;
            this.cmbOrdinamento1.Location = new System.Drawing.Point(108, 6);
            this.cmbOrdinamento1.Name = "cmbOrdinamento1";
            this.cmbOrdinamento1.ShowImageInEditorArea = true;
            this.cmbOrdinamento1.Size = new System.Drawing.Size(106, 16);
            this.cmbOrdinamento1.TabIndex = 10;
            this.cmbOrdinamento1.ThemeName = "ThemeBF";
            // 
            // lblOrdinamento2
            // 
            this.lblOrdinamento2.Location = new System.Drawing.Point(224, 5);
            this.lblOrdinamento2.Name = "lblOrdinamento2";
            this.lblOrdinamento2.Size = new System.Drawing.Size(81, 16);
            this.lblOrdinamento2.TabIndex = 9;
            this.lblOrdinamento2.Text = "Ordinamento 2";
            this.lblOrdinamento2.ThemeName = "ThemeBF";
            // 
            // lblOrdinamento1
            // 
            this.lblOrdinamento1.Location = new System.Drawing.Point(19, 5);
            this.lblOrdinamento1.Name = "lblOrdinamento1";
            this.lblOrdinamento1.Size = new System.Drawing.Size(81, 16);
            this.lblOrdinamento1.TabIndex = 8;
            this.lblOrdinamento1.Text = "Ordinamento 1";
            this.lblOrdinamento1.ThemeName = "ThemeBF";
            // 
            // frm_Zoom
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(868, 578);
            this.Controls.Add(this.panel);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.Name = "frm_Zoom";
            // 
            // 
            // 
            this.RootElement.ApplyShapeToControl = true;
            this.Text = "ZOOM";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frm_Zoom_Load);
            ((System.ComponentModel.ISupportInitialize)(this.panel)).EndInit();
            this.panel.ResumeLayout(false);
            this.panel.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblNumeroRecordVisibili)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radCommandBar1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtTop)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txt)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlGrigliaRisultati)).EndInit();
            this.pnlGrigliaRisultati.ResumeLayout(false);
            ((System.ComponentModel.ISupportInitialize)(this.grd.MasterTemplate)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grd)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.pnlOrdinamento)).EndInit();
            this.pnlOrdinamento.ResumeLayout(false);
            this.pnlOrdinamento.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmbOrdinamento1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lblOrdinamento1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);

        }

        #endregion

        private Telerik.WinControls.UI.RadPanel panel;
        private Telerik.WinControls.UI.RadTextBox txt;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Telerik.WinControls.UI.RadPanel pnlGrigliaRisultati;
        private Telerik.WinControls.UI.RadPanel pnlOrdinamento;
        private Telerik.WinControls.UI.RadGridView grd;
        private Telerik.WinControls.UI.RadCommandBar radCommandBar1;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement1;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement1;
        private Telerik.WinControls.UI.CommandBarButton btnConferma;
        private Telerik.WinControls.UI.RadLabel lblOrdinamento1;
        private Telerik.WinControls.UI.RadTextBox txtTop;
        private Telerik.WinControls.UI.CommandBarButton btnAnnulla;
        private Telerik.WinControls.UI.CommandBarButton btnAzzeraFiltri;
        private Telerik.WinControls.UI.CommandBarButton btnAlimenta;
        private Telerik.WinControls.UI.CommandBarButton btnAggiornaRicerca;
        private Telerik.WinControls.UI.RadLabel lblOrdinamento2;
        private Telerik.WinControls.UI.RadLabel lblOrdinamento3;
        private Telerik.WinControls.UI.RadDropDownList cmbOrdinamento3;
        private Telerik.WinControls.UI.RadDropDownList cmbOrdinamento2;
        private Telerik.WinControls.UI.RadDropDownList cmbOrdinamento1;
        private Telerik.WinControls.UI.RadLabel lblNumeroRecordVisibili;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement2;
        private Telerik.WinControls.UI.CommandBarRowElement commandBarRowElement2;
        private Telerik.WinControls.UI.CommandBarStripElement commandBarStripElement3;
    }
}
