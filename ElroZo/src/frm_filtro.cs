// Written from its caller (Frm_ImpostazioniArchiviazioni, button next to the object): the zoom on the records of a management-system
// object (IntegrazioneOutlook.OUTLOOK_ZoomOggettoBusienss), filtered by the fixed keys the form already has (type of document);
// the chosen record gives the values of the object's keys.
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using GestoreMessaggi;
using IntegrazioneSdk;
using Utility;
using UtilityInterfaccia;

namespace ElroZo
{
    /// <summary>
    /// Form that loads the records returned by IntegrazioneOutlook.OUTLOOK_ZoomOggettoBusienss into
    /// a read-only grid. On confirm or double click it turns the current row into values for the
    /// keys the caller passed, then closes.
    /// </summary>
    public class frm_filtro : TelerikBase
    {
        /// <summary>
        /// Combined with NomeMetodo through GetChiamante to label the origin of error messages.
        /// </summary>
        private const string NomeClasse = "frm_filtro";

        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadMenu radMenu;
        private Telerik.WinControls.UI.RadMenuItem btnConferma;
        private Telerik.WinControls.UI.RadMenuItem btnEsci;
        private Telerik.WinControls.UI.RadGridView grdDati;

        string CodiceOggetto;
        Dictionary<string, string> ElencoChiaviFiltri;
        Dictionary<string, string> ValoriIniziali;
        /// <summary>
        /// Keys to fill on confirm. Each value here is the fallback used when the zoom result has
        /// no column with that key's name.
        /// </summary>
        Dictionary<string, string> ElencoChiaviBusSalvataggio;

        /// <summary>
        /// Chiavi dell'oggetto valorizzate dal record scelto; null se non è stato scelto nulla
        /// </summary>
        public Dictionary<string, string> ElencoChiaviBusSalvataggioImpostate { get; private set; }

        public frm_filtro(string CodiceOggetto, Dictionary<string, string> ElencoChiaviFiltri, Dictionary<string, string> ValoriIniziali, Dictionary<string, string> ElencoChiaviBusSalvataggio)
        {
            InitializeComponent();

            this.CodiceOggetto = CodiceOggetto;
            this.ElencoChiaviFiltri = ElencoChiaviFiltri;
            this.ValoriIniziali = ValoriIniziali;
            this.ElencoChiaviBusSalvataggio = ElencoChiaviBusSalvataggio;
        }

        private void frm_filtro_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_filtro_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DataTable dtDati = new DataTable();
                string errore = "";
                // The filters go to the zoom call unchanged. When the call returns false, the
                // warning shows its error text and the grid stays unbound.
                if (!IntegrazioneOutlook.OUTLOOK_ZoomOggettoBusienss(CodiceOggetto, ElencoChiaviFiltri, 0, false, null, ref dtDati, ref errore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, errore, ClsStrutture.enumTipoErrore.Warning);
                    return;
                }
                grdDati.DataSource = dtDati;
            }
            catch (Exception ex)
            {
                // Any exception from the zoom call or the grid binding is reported as a blocking
                // error through the message manager.
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.ERRORE_BLOCCANTE);
            }
        }

        private void btnConferma_Click(object sender, EventArgs e)
        {
            // This handler also runs on grid DoubleClick. Returning here leaves the form open and
            // ElencoChiaviBusSalvataggioImpostate still null.
            if (grdDati.CurrentRow == null || grdDati.CurrentRow.DataBoundItem == null)
                return;

            // The grid is bound to a DataTable, so each bound item is a DataRowView whose Row
            // exposes the columns by name.
            DataRow riga = ((DataRowView)grdDati.CurrentRow.DataBoundItem).Row;
            Dictionary<string, string> chiavi = new Dictionary<string, string>();
            foreach (KeyValuePair<string, string> k in ElencoChiaviBusSalvataggio)
            {
                // Example: keys {COD:"", TIPO:"F"} and a row with COD " A12 " and no TIPO column
                // give {COD:"A12", TIPO:"F"}. A DBNull cell becomes an empty string.
                if (riga.Table.Columns.Contains(k.Key))
                    chiavi.Add(k.Key, riga[k.Key].ToString().Trim());
                else
                    chiavi.Add(k.Key, k.Value);
            }
            ElencoChiaviBusSalvataggioImpostate = chiavi;
            Close();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            // Closes without assigning ElencoChiaviBusSalvataggioImpostate, so it keeps whatever
            // value it had.
            Close();
        }

        private void InitializeComponent()
        {
            this.radMenu = new Telerik.WinControls.UI.RadMenu();
            this.btnConferma = new Telerik.WinControls.UI.RadMenuItem();
            this.btnEsci = new Telerik.WinControls.UI.RadMenuItem();
            this.grdDati = new Telerik.WinControls.UI.RadGridView();
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDati)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // radMenu
            // 
            this.radMenu.Items.AddRange(new Telerik.WinControls.RadItem[] {
            this.btnConferma,
            this.btnEsci});
            this.radMenu.Location = new System.Drawing.Point(0, 0);
            this.radMenu.Name = "radMenu";
            this.radMenu.Size = new System.Drawing.Size(640, 27);
            this.radMenu.ThemeName = "ThemeBF";
            // 
            // btnConferma
            // 
            this.btnConferma.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnConferma.Name = "btnConferma";
            this.btnConferma.Text = "CONFERMA";
            this.btnConferma.Click += new System.EventHandler(this.btnConferma_Click);
            // 
            // btnEsci
            // 
            this.btnEsci.DisplayStyle = Telerik.WinControls.DisplayStyle.Text;
            this.btnEsci.Name = "btnEsci";
            this.btnEsci.Text = "ESCI";
            this.btnEsci.Click += new System.EventHandler(this.btnEsci_Click);
            // 
            // grdDati
            // 
            this.grdDati.Dock = System.Windows.Forms.DockStyle.Fill;
            this.grdDati.MasterTemplate.AllowAddNewRow = false;
            this.grdDati.MasterTemplate.AllowDeleteRow = false;
            this.grdDati.MasterTemplate.AllowEditRow = false;
            this.grdDati.Name = "grdDati";
            this.grdDati.ReadOnly = true;
            this.grdDati.ThemeName = "ThemeBF";
            this.grdDati.DoubleClick += new System.EventHandler(this.btnConferma_Click);
            // 
            // frm_filtro
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(640, 400);
            this.Controls.Add(this.grdDati);
            this.Controls.Add(this.radMenu);
            this.Name = "frm_filtro";
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent;
            this.Text = "Ricerca oggetto Business";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frm_filtro_Load);
            ((System.ComponentModel.ISupportInitialize)(this.radMenu)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.grdDati)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
            this.PerformLayout();
        }

        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }
    }
}
