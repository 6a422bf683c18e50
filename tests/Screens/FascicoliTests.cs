/*
 * Opens the search screen frmRicercaFascicolo for a document and checks that ticking one of the
 * fixture's two fascicoli and pressing Seleziona links the document to it in Fascicoli_Corpo. The
 * fixture seeds fascicoli 1 and 2 for the connected company and user, opened today.
 */
using System;
using System.Reflection;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Xunit;

namespace Tests.Screens
{
    public class DatabaseFascicoli : DatabaseSchermate
    {
        public DatabaseFascicoli() : base("bf_test_schermi_fascicoli")
        {
            Esegui("INSERT INTO Fascicoli_Testa (Codice, CodiceDitta, Descrizione, UtenteCreatore, Automatico, Temporaneo, DataApertura, Blocco, Completo) " +
                "VALUES (1, @p0, 'Pratica Rossi', @p1, 'N', 'N', @p2, 'N', 'N'), (2, @p0, 'Pratica Bianchi', @p1, 'N', 'N', @p2, 'N', 'N')", Ditta, Login, DateTime.Today);
        }
    }

    /// <summary>
    /// frmRicercaFascicolo aperta dal visualizzatore con il documento (Fascicola): spuntato Associato su un fascicolo esistente, Seleziona
    /// associa il documento al fascicolo (Fascicoli_Corpo).
    /// </summary>
    [Collection("Accessodb.ini")]
    public class FascicoliTests : IClassFixture<DatabaseFascicoli>
    {
        private readonly DatabaseFascicoli db;
        public FascicoliTests(DatabaseFascicoli db) { this.db = db; }

        [Fact]
        public void SelezionaAssociaIlDocumentoAlFascicoloSpuntato()
        {
            // Category 3 and document 8 are expected back as CodProspettiva and ChiaveProspettiva
            // in the final check.
            var documento = new ClsDocumento(null) { IdCategoria = 3, IdDocumento = 8 };
            using (var frm = new frmRicercaFascicolo(documento, null, false))
            {
                // The form is built directly rather than through Schermate.Apri, so it is shown
                // here and DoEvents lets pending window messages run before its controls are used.
                frm.Show();
                Application.DoEvents();
                Finestre.Trova<RadDropDownList>(frm, "ddlFiltroDocumento").SelectedValue = "TUTTI"; // non solo quelli del documento
                Schermate.Evento(frm, "btnFiltro_Click");
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdRisultati");
                Finestre.Seleziona(grd, "Codice", "2");
                Schermate.Scrivi(grd, "Associato", true); // il click sulla casella: la spunta, poi il clic sul suo contenuto
                // Invokes DataGridView's non-public OnCellContentClick for the current cell.
                // MethodInfo.Invoke accepts grd as the target only because grd is a DataGridView.
                typeof(DataGridView).GetMethod("OnCellContentClick", BindingFlags.Instance | BindingFlags.NonPublic)
                    .Invoke(grd, new object[] { new DataGridViewCellEventArgs(grd.CurrentCell.ColumnIndex, grd.CurrentCell.RowIndex) });
                Schermate.Evento(frm, "btnSeleziona_Click");
            }

            // GROUP_CONCAT joins every row with commas, so "2 3 8" means Fascicoli_Corpo holds
            // exactly one link: fascicolo 2, category 3, document 8.
            Assert.Equal("2 3 8", db.Valore("SELECT GROUP_CONCAT(CONCAT_WS(' ', CodFascicolo, CodProspettiva, ChiaveProspettiva)) FROM Fascicoli_Corpo"));
        }
    }
}
