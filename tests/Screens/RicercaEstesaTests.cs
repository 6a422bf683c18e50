/*
 * Tests the extended search screen against a database prepared with one metadata field and a
 * search group. One test builds a new search with a filter row on that field and saves it. It then
 * checks the search list read from the open form and the stored detail row joined to its header.
 * The other test checks that cancelling a new search leaves the saved searches listed and
 * selectable.
 */
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    public class DatabaseRicercaEstesa : DatabaseSchermate
    {
        public DatabaseRicercaEstesa() : base("bf_test_schermi_ricerca")
        {
            Esegui("UPDATE Parametri SET CodGruppoRicerca = 'ADMIN'"); // il gruppo che gestisce le ricerche
            // The only metadata field, so the filter's metadata list offers just its description.
            Esegui("INSERT INTO Metadato (Nome, Tipo, Descrizione, Lunghezza) VALUES ('Protocollo', 'A', 'Numero di protocollo', 20)");
        }
    }

    /// <summary>
    /// frmRicercaEstesa: una ricerca nuova, con la riga di filtro su un metadato scritta dall'utente, e' salvata con il suo nome
    /// e torna nell'elenco delle ricerche.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class RicercaEstesaTests : IClassFixture<DatabaseRicercaEstesa>
    {
        private readonly DatabaseRicercaEstesa db;
        public RicercaEstesaTests(DatabaseRicercaEstesa db) { this.db = db; }

        [Fact]
        public void SalvaUnaRicercaConIlSuoFiltro()
        {
            string[] ricerche;
            using (frmRicercaEstesa frm = Schermate.Apri<frmRicercaEstesa>())
            {
                Schermate.NessunMessaggio(Schermate.SenzaLicenza.Concat(new[] { "Id Modulo non valido." }).ToArray()); // il modulo della licenza
                Schermate.Evento(frm, "btnNuovaRicerca_Click");
                Finestre.Trova<RadTextBox>(frm, "txtNuovaRicerca").Text = "Protocolli 2024";
                Schermate.Evento(frm, "btnAddRiga_Click");
                Control filtri = Finestre.Trova<Control>(frm, "grdFiltro1");
                // Filter controls carry the row number as a suffix, _1 for the first row added.
                RadDropDownList metadato = (RadDropDownList)filtri.Controls["ddlMetadato_1"];
                Assert.Equal(new[] { "Numero di protocollo" }, metadato.Items.Select(i => i.Text));
                // Chosen by value, the metadata name, while the list shows its description.
                metadato.SelectedValue = "Protocollo";
                ((RadDropDownList)filtri.Controls["ddlPrimoOperatore_1"]).SelectedValue = "=";
                filtri.Controls["txtPrimoValore_1"].Text = "2024/";
                // btnSalvaRicerca is a private menu item, read by reflection to check that it is
                // enabled before saving.
                Assert.True(((RadMenuItem)typeof(frmRicercaEstesa).GetField("btnSalvaRicerca", BindingFlags.NonPublic | BindingFlags.Instance).GetValue(frm)).Enabled);
                Schermate.Evento(frm, "btnSalvaRicerca_Click");
                string messaggi = Schermate.Messaggi();
                Assert.True(messaggi.Contains(clsErrori.enumTipoErrore.MES_AGGIORNAMENTO_EFF.ToString()), messaggi);
                RadDropDownList elenco = Finestre.Trova<RadDropDownList>(frm, "ddlRicerche");
                // Texts copied while the form is open, since it is disposed before the assertion.
                ricerche = elenco.Items.Select(i => i.Text).ToArray();
            }

            Assert.Contains("Protocolli 2024", ricerche);
            // One detail row of the saved search: type M, metadata name, operator and first value,
            // joined to its header by IdTestataRicerca.
            Assert.Equal("M|Protocollo|=|2024/", db.Valore("SELECT CONCAT(d.Tipo, '|', d.NomeMetadato, '|', d.Operatore, '|', d.ValoreRicerca1) FROM RicercaDettaglio d JOIN RicercaTestata t ON t.IdTestataRicerca = d.IdTestataRicerca WHERE t.Descrizione = 'Protocolli 2024'"));
        }

        /// <summary>"Annulla" toglie la ricerca nuova non salvata e lascia scegliere le ricerche salvate.</summary>
        [Fact]
        public void AnnullaLasciaLeRicercheSalvate()
        {
            // A saved search with a fixed id 900, present before the form opens.
            db.Esegui("INSERT INTO RicercaTestata (IdTestataRicerca, Descrizione, TipoQuery, CodificaQuery, VisualizzaRevisioni, VisualizzaScaduti) VALUES (900, 'Fatture clienti', 'AND', '', 'N', 'N')");
            using (frmRicercaEstesa frm = Schermate.Apri<frmRicercaEstesa>())
            {
                RadDropDownList elenco = Finestre.Trova<RadDropDownList>(frm, "ddlRicerche");
                Assert.Contains("Fatture clienti", elenco.Items.Select(i => i.Text));
                // Both menu items are private fields; they are clicked by reflection in this
                // order, with DoEvents after each.
                foreach (string tasto in new[] { "btnNuovaRicerca", "btnAnnulla" })
                {
                    ((RadMenuItem)typeof(frmRicercaEstesa).GetField(tasto, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(frm)).PerformClick();
                    Application.DoEvents();
                }
                // After cancelling, the search list is shown again and still offers the saved
                // entry.
                Assert.True(elenco.Visible);
                Assert.Contains("Fatture clienti", elenco.Items.Select(i => i.Text));
            }
        }
    }
}
