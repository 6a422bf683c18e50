/*
 * Search form for log records. On load it fills the filter drop-downs and restores the window size
 * saved for the current login. "Trova" runs the query and binds the result to grdLog, and "Reset"
 * puts every filter back on its "*" or -1 entry and empties the grid. The export button writes the
 * grid to a file whose format follows the extension chosen in the save dialog. On close the window
 * size is stored under the same key that Load reads.
 */
using GestoreFramework;
using GestoreMessaggi;
using Microsoft.Office.Interop.Excel;
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Filtro = Utility.ClsOperatoreFiltro;
using Telerik.WinControls.UI.Export;
using System.IO;
using _Application = Microsoft.Office.Interop.Excel._Application;

namespace TelerikWinFormGriglie
{
    public partial class frm_RicercaLog : TelerikBase
    {
        /// <summary>
        /// Combined with NomeMetodo by GetChiamante to label where an error was raised when it is
        /// reported.
        /// </summary>
        private const string NomeClasse = "frm_RicercaLog";
        /// <summary>
        /// Keeps the per-login window size under the key "FORM_LOG_GDPR"; Load and FormClosed must
        /// use the same key for the size to round-trip.
        /// </summary>
        public ClsRecent rec = new ClsRecent();
        public ClsGDPR_Log _Logs = new ClsGDPR_Log();
        /// <summary>
        /// Any exception from InitializeComponent is reported through ClsGestioneMessaggi instead
        /// of being thrown to the caller.
        /// </summary>
        public frm_RicercaLog()
        {
            NomeMetodo = NomeClasse;
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                InitializeComponent();
            }
            catch (Exception e) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, e.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore); }
        }
        private void frm_RicercaLog_Load(object sender, EventArgs e)
        {
            NomeMetodo = "frm_RicercaLog_Load";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ImpostazioniFiltri();
                int larghezza, altezza;
                // Only when a saved size exists is the form resized and re-centred; otherwise the
                // designer size of 1059 by 613 stays.
                if (rec.GetRecent(ClsFramework.Login, "FORM_LOG_GDPR", out larghezza, out altezza))
                {
                    this.Width = larghezza;
                    this.Height = altezza;
                    this.CenterToScreen();
                }
            }
            catch (Exception et) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, et.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore); }
        }


        private void frm_RicercaLog_FormClosed(object sender, FormClosedEventArgs e)
        {
            NomeMetodo = "frm_RicercaLog_FormClosed";
            string chiamante = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Stores the size at close so the next Load can read it back through GetRecent.
                rec.SetRecent(ClsFramework.Login, "FORM_LOG_GDPR", this.Width, this.Height);
            }
            catch (Exception et) { ClsGestioneMessaggi.GeneraErrore(this, chiamante, et.ToString(), Utility.ClsStrutture.enumTipoErrore.Errore); }
        }
        private void ImpostazioniFiltri()
        {

            List<TestaCategoria> testeCategorie;
            List<ClsUtenti> listaUtenti;
            List<ClsDitte> Ditte;

            // These four lists are bound without DisplayMember or ValueMember, so each item is
            // shown and used as its own value.
            cmbIdMacchina.DataSource = ClsGDPR_Log.GetdistinctIdMacchina();
            cmbNomePc.DataSource = ClsGDPR_Log.GetdistinctNomePc();
            cmbNomeProgramma.DataSource = ClsGDPR_Log.GetdistinctNomeProgramma();
            cmbEvento.DataSource = ClsGDPR_Log.GetdistinctEvento();

            // A null result becomes an empty list so the "*" entry can still be inserted.
            testeCategorie = ClsCategoria.GetTestateOrderBy("Descrizione");
            if (testeCategorie == null)
                testeCategorie = new List<TestaCategoria>();

            // The "*" entry goes at index 0 with code -1, the value the reset button selects and
            // the value sent to the search as "-1".
            TestaCategoria o = new TestaCategoria(null);
            o.Descrizione = "*";
            o.Codice = -1;
            testeCategorie.Insert(0, o);

            cmbCategorie.DisplayMember = "Descrizione";
            cmbCategorie.ValueMember = "Codice";
            cmbCategorie.DataSource = testeCategorie;

            listaUtenti = new List<ClsUtenti>();
            // The out parameter replaces the list created above, and "*" is appended after the
            // users.
            ClsUtenti.GetUtenti(out listaUtenti);
            ClsUtenti user = new ClsUtenti();
            user.Login = "*";
            listaUtenti.Add(user);
            cmbUtente.ValueMember = "login";
            cmbUtente.DisplayMember = "login";
            cmbUtente.DataSource = listaUtenti;
            // "*" is last in the list, not first, so it has to be selected explicitly.
            cmbUtente.SelectedValue = "*";

            Ditte = new List<ClsDitte>();
            ClsDitte d = new ClsDitte();
            d.GetDitte(out Ditte);
            ClsDitte elemento = new ClsDitte();
            elemento.Codice = "*";
            elemento.Descrizione = "*";
            Ditte.Add(elemento);
            cmbDitta.ValueMember = "Codice";
            cmbDitta.DisplayMember = "Descrizione";
            cmbDitta.DataSource = Ditte;
            cmbDitta.SelectedValue = "*";

            ddlOperatore1DocData.Items.Clear();
            // The keys of these items are cast to Utility.TipoFiltro in btnTrova_Click, so the
            // data source must keep that key type.
            ddlOperatore1DocData.DataSource = Filtro.Operatori("D");
            ddlOperatore1DocData.DisplayMember = "Value";
            ddlOperatore1DocData.ValueMember = "Key";


            // An empty collection shows the designer columns with no rows until a search is run.
            grdLog.DataSource = new ClsGDPR_Log_Collection();

        }

        /// <summary>
        /// Both end-date controls are hidden first, so moving from "da" to any other operator hides
        /// them again; only the "da" text reveals the second date.
        /// </summary>
        private void ddlOperatore1DocData_SelectedIndexChanged(object sender, Telerik.WinControls.UI.Data.PositionChangedEventArgs e)
        {
            lblDataA.Visible = false;
            dtDocDataA.Visible = false;
            if (ddlOperatore1DocData.Text == "da")
            {
                dtDocDataA.Visible = true;
                lblDataA.Visible = true;
            }
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        private void btnTrova_Click(object sender, EventArgs e)
        {
            // Throws if no operator is selected, because a null SelectedValue cannot be unboxed to
            // TipoFiltro.
            Utility.TipoFiltro tipoRicercaData = (Utility.TipoFiltro)ddlOperatore1DocData.SelectedValue;
            // When the end date is hidden, MinValue is passed instead of whatever value the hidden
            // picker still holds.
            DateTime dataARicerca = DateTime.MinValue;
            if (dtDocDataA.Visible)
            {
                dataARicerca = dtDocDataA.Value;
            }

            // Each drop-down needs a selected item, since SelectedValue.ToString() is called on
            // all of them; the category is passed as its code text, for example "-1" for "*".
            ClsGDPR_Log_Collection searchResult = ClsGDPR_Log.GetAllByfiltri(cmbUtente.SelectedValue.ToString(), cmbEvento.SelectedValue.ToString(), txtNote.Text, cmbDitta.SelectedValue.ToString(), cmbCategorie.SelectedValue.ToString(), cmbNomePc.SelectedValue.ToString(), cmbNomeProgramma.SelectedValue.ToString(), cmbIdMacchina.SelectedValue.ToString(), dtDocDataDA.Value, tipoRicercaData, dataARicerca);
            grdLog.DataSource = searchResult;
        }

        private void btnResetFiltri_Click(object sender, EventArgs e)
        {
            cmbIdMacchina.SelectedValue = "*";
            cmbNomePc.SelectedValue = "*";
            cmbNomeProgramma.SelectedValue = "*";
            cmbEvento.SelectedValue = "*";
            // The int -1 matches the Codice of the "*" category row inserted in
            // ImpostazioniFiltri.
            cmbCategorie.SelectedValue = -1;
            cmbUtente.SelectedValue = "*";
            cmbDitta.SelectedValue = "*";
            // Selecting index 0 also raises ddlOperatore1DocData_SelectedIndexChanged, which sets
            // the end-date visibility from the first operator's text.
            ddlOperatore1DocData.SelectedIndex = 0;
            lblDataA.Visible = false;
            dtDocDataA.Visible = false;
            // Both pickers return to MinValue, the same value bound at design time.
            dtDocDataDA.Value = DateTime.MinValue;
            dtDocDataA.Value = DateTime.MinValue;
            dtDocDataA.Text = "";
            dtDocDataDA.Text = "";

            // Clearing the grid keeps old results from being exported after a reset.
            grdLog.DataSource = new ClsGDPR_Log_Collection();
        }

        /// <summary>
        /// Exports the grid rows to a file whose format is chosen by extension.
        /// </summary>
        private void btnCancella_Click(object sender, EventArgs e)
        {
            // The dialog offers xlsx, csv and html, but the switch below also accepts .xls and
            // .pdf names typed by the user.
            string allowedFormats = "Excel Workbook (*.xlsx) |*.xlsx|";
            allowedFormats += "CSV File (*.csv)|*.csv        |Html File (*.html)|*.html ";
            saveFileDialog.Filter = allowedFormats;
            DialogResult result = saveFileDialog.ShowDialog();

            if (result != DialogResult.OK)
                return;

            if (saveFileDialog.FileName.Equals(string.Empty))
                return;

            string fileName = saveFileDialog.FileName;
            string errore = "";

            // GetExtension includes the leading dot, and the switch matches it case-sensitively,
            // so ".XLSX" falls to default.
            string fileExtenstion = Path.GetExtension(fileName);
            // The button stays disabled during the export and is re-enabled only at the end of
            // this method.
            btnCancella.Enabled = false;
            bool esitoEsportazione = false;

            switch (fileExtenstion)
            {
                case ".xls":
                    esitoEsportazione = RunExportToExcelML(fileName, ref errore);
                    break;
                case ".xlsx":
                    esitoEsportazione = RunExportToExcelML_XLSX(fileName, ref errore);
                    break;
                case ".csv":
                    esitoEsportazione = RunExportToCSV(fileName, ref errore);
                    break;
                case ".html":
                    esitoEsportazione = RunExportToHTML(fileName, ref errore);
                    break;
                case ".pdf":
                    esitoEsportazione = RunExportToPDF(fileName, ref errore);
                    break;
                // An unlisted extension leaves the result false, so the error branch runs with an
                // empty message.
                default:
                    break;
            }

            if (esitoEsportazione)
                ClsGestioneMessaggi.GeneraErrore(null, "", Utility.clsErrori.enumTipoErrore.risultatoEsportazione, Utility.ClsStrutture.enumTipoErrore.Avviso);
            else
                ClsGestioneMessaggi.GeneraErrore(this, null, errore, Utility.ClsStrutture.enumTipoErrore.Errore);

            btnCancella.Enabled = true;
        }

        /// <summary>
        /// Builds the workbook cell by cell through Excel automation and saves it in the default
        /// workbook format.
        /// </summary>
        private bool RunExportToExcelML_XLSX(string fileName, ref string errore)
        {
            _Application excel = new Microsoft.Office.Interop.Excel.ApplicationClass();
            _Workbook wb = excel.Workbooks.Add(System.Reflection.Missing.Value);
            _Worksheet ws = null;

            try
            {
                ws = (_Worksheet)wb.ActiveSheet;
                ws.Name = "ExportedLog";
                int riga = 1;
                int colonna = 1;


                // i starts at -1 so the first pass writes headers into row 1 without reading
                // Rows[-1]; grid row i lands on sheet row i+2, so row 0 goes to sheet row 2.
                for (int i = -1; i < grdLog.Rows.Count; i++)
                {
                    for (int j = 0; j < this.grdLog.Columns.Count; j++)
                    {
                        // Hidden columns are skipped, but colonna still advances, so sheet column
                        // positions follow the grid column indexes.
                        if (grdLog.Columns[j].IsVisible)
                        {
                            if (riga == 1)
                            {
                                ws.Cells[riga, colonna] = grdLog.Columns[j].HeaderText;
                            }
                            else
                            {
                                // Null cells become empty strings, and every other value is
                                // written as its ToString text.
                                if (grdLog.Rows[i].Cells[j].Value != null)
                                    ws.Cells[riga, colonna] = grdLog.Rows[i].Cells[j].Value.ToString();
                                else
                                    ws.Cells[riga, colonna] = "";
                            }
                        }
                        colonna = colonna + 1;
                    }
                    colonna = 1;
                    riga = riga + 1;
                }
                // An existing file is removed first so SaveAs writes a fresh file at the chosen
                // path.
                if (File.Exists(fileName))
                {
                    File.Delete(fileName);
                }
                wb.SaveAs(fileName, XlFileFormat.xlWorkbookDefault, System.Reflection.Missing.Value,
                         System.Reflection.Missing.Value, false, false, XlSaveAsAccessMode.xlNoChange,
                         System.Reflection.Missing.Value, System.Reflection.Missing.Value,
                         System.Reflection.Missing.Value, System.Reflection.Missing.Value, System.Reflection.Missing.Value);
                // The workbook is closed and Excel is quit on both the success and the error path.
                wb.Close(true, System.Reflection.Missing.Value, System.Reflection.Missing.Value);
                wb = null;
                //Quit the Excel application
                excel.Quit();
                excel = null;
                return true;
            }
            catch (Exception excx)
            {
                // The full exception text is handed back to btnCancella_Click for display.
                errore = excx.ToString();
                wb.Close(true, System.Reflection.Missing.Value, System.Reflection.Missing.Value);
                wb = null;
                //Quit the Excel application
                excel.Quit();
                excel = null;
                return false;
            }
        }

        /// <summary>
        /// Exports through Telerik's ExcelML writer, with at most 65536 rows per sheet and visual
        /// settings included.
        /// </summary>
        private bool RunExportToExcelML(string fileName, ref string errore)
        {
            ExportToExcelML excelExporter = new ExportToExcelML(this.grdLog);
            excelExporter.ExportVisualSettings = true;
            excelExporter.SheetName = grdLog.Text;
            excelExporter.SheetMaxRows = ExcelMaxRows._65536;
            excelExporter.SummariesExportOption = SummariesOption.ExportAll;

            try
            {
                // Only IOException is caught and turned into a false result; any other exception
                // propagates to the caller.
                excelExporter.RunExport(fileName);
                return true;
            }
            catch (IOException InEx)
            {
                errore = InEx.ToString();
                return false;
            }
        }

        /// <summary>
        /// Exports the grid to a CSV file, including all summary rows.
        /// </summary>
        private bool RunExportToCSV(string fileName, ref string errore)
        {
            ExportToCSV excelExporter = new ExportToCSV(this.grdLog);
            excelExporter.SummariesExportOption = SummariesOption.ExportAll;

            try
            {
                excelExporter.RunExport(fileName);
                return true;
            }
            catch (IOException InEx)
            {
                errore = InEx.ToString();
                return false;
            }
        }

        /// <summary>
        /// Exports the grid to an HTML file, including all summary rows.
        /// </summary>
        private bool RunExportToHTML(string fileName, ref string errore)
        {
            ExportToHTML excelExporter = new ExportToHTML(this.grdLog);
            excelExporter.SummariesExportOption = SummariesOption.ExportAll;

            try
            {
                excelExporter.RunExport(fileName);
                return true;
            }
            catch (IOException InEx)
            {
                errore = InEx.ToString();
                return false;
            }
        }

        /// <summary>
        /// Exports the grid to a PDF page sized 297 by 210, wider than it is tall.
        /// </summary>
        private bool RunExportToPDF(string fileName, ref string errore)
        {
            ExportToPDF pdfExporter = new ExportToPDF(this.grdLog);
            pdfExporter.PdfExportSettings.Title = grdLog.Text;
            pdfExporter.PdfExportSettings.PageWidth = 297;
            pdfExporter.PdfExportSettings.PageHeight = 210;
            pdfExporter.PageTitle = grdLog.Text;
            // Columns are scaled down to fit the page width.
            pdfExporter.FitToPageWidth = true;
            pdfExporter.SummariesExportOption = SummariesOption.ExportAll;

            try
            {
                pdfExporter.RunExport(fileName);
                return true;
            }
            catch (IOException InEx)
            {
                errore = InEx.ToString();
                return false;
            }
        }
    }
}
