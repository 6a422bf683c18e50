/*
 * Checks the electronic-invoice screens against data seeded by the fixture. It covers the
 * frm_FE_Consolle list, the notifications window that list opens, the
 * frm_DittaImprontaInformaticaGestione entry form, the issuing-subject grid and a cancelled
 * re-import. The fixture adds three invoices, two for the connected company and one for ALTRA,
 * dated 1 to 3 March 2024 according to their id. It also adds three notifications, all for invoice
 * 1, with one flagged obsolete. Screens are driven by named event handlers, and the dialogs they
 * open are answered by type in ConRisposte callbacks.
 */
using System;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Xunit;

namespace Tests.Screens
{
    public class DatabaseFattureElettroniche : DatabaseSchermate
    {
        public DatabaseFattureElettroniche() : base("bf_test_schermi_fe")
        {
            // fatture della consolle: due della ditta collegata, una di un'altra ditta; le notifiche SDI della prima, una obsoleta
            Fattura(1, Ditta, "1/2024", "Rossi srl", "ARC");
            Fattura(2, Ditta, "2/2024", "Bianchi spa", "FIR");
            Fattura(3, "ALTRA", "9/2024", "Verdi snc", "ARC");
            Notifica(1, "Ricevuta di consegna", "N");
            Notifica(1, "Notifica di esito", "N");
            Notifica(1, "Notifica di scarto superata", "S");
        }

        /// <summary>
        /// Every invoice gets type TD01, archive type 'A' and 'IMPRONTA' as
        /// CodiceDittaImprontaInformatica. The date is 2024-03-id, so id 2 gets 2 March.
        /// </summary>
        private void Fattura(int id, string ditta, string numero, string cliente, string stato)
        {
            Esegui("INSERT INTO FE_Consolle (ID_Record, CodiceDitta, CodiceDittaImprontaInformatica, StatoCodice, DocData, DocNum, DocTipo, DocClienteRagioneSociale, TipoArchiviazione) " +
                "VALUES (@p0, @p1, 'IMPRONTA', @p2, @p3, @p4, 'TD01', @p5, 'A')", id, ditta, stato, new DateTime(2024, 3, id), numero, cliente);
        }

        /// <summary>
        /// Each notification is stamped with the current time and gets Obsoleta exactly as passed,
        /// 'S' or 'N'.
        /// </summary>
        private void Notifica(int idRecord, string descrizione, string obsoleta)
        {
            Esegui("INSERT INTO FE_Consolle_Notifiche (ID_Record, Tipo, DataArrivoMail, TipoPec, TipoSDI, Descrizione, Obsoleta, SyncroPec) VALUES (@p0, 'S', @p1, 0, 0, @p2, @p3, 'N')",
                idRecord, DateTime.Now, descrizione, obsoleta);
        }
    }

    /// <summary>
    /// frm_FE_Consolle: elenca le fatture elettroniche della ditta collegata; per la fattura scelta frm_FE_Notifiche elenca le sue
    /// notifiche, senza quelle obsolete.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class FattureElettronicheTests : IClassFixture<DatabaseFattureElettroniche>
    {
        private readonly DatabaseFattureElettroniche db;
        public FattureElettronicheTests(DatabaseFattureElettroniche db) { this.db = db; }

        [Fact]
        public void ElencaLeFattureDellaDitta()
        {
            using (frm_FE_Consolle frm = Schermate.Apri<frm_FE_Consolle>())
            {
                Schermate.NessunMessaggio(Schermate.SenzaLicenza); // i moduli della licenza (firma) non sono abilitati
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdConsolle");
                // Invoice 3 belongs to ALTRA and must not appear. The expected order puts record 2
                // (2 March) before record 1 (1 March).
                Assert.Equal(new[] { "2/2024", "1/2024" }, Finestre.Valori(grd, "DocNum"));
                Assert.Equal(new[] { "Bianchi spa", "Rossi srl" }, Finestre.Valori(grd, "DocClienteRagioneSociale"));
            }
        }

        [Fact]
        public void ElencaLeNotificheDellaFattura()
        {
            string[] notifiche = null;
            using (frm_FE_Consolle frm = Schermate.Apri<frm_FE_Consolle>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grdConsolle"), "DocNum", "1/2024");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnNotifiche_Click"), f =>
                {
                    if (!(f is frm_FE_Notifiche)) return false;
                    notifiche = Finestre.Valori(Finestre.Trova<RadGridView>(f, "grdConsolle_Notifiche"), "Descrizione");
                    f.Close();
                    return true;
                });
                Schermate.NessunMessaggio(Schermate.SenzaLicenza); // i moduli della licenza (firma) non sono abilitati
            }

            // Sorting by whether the text starts with "Ricevuta" puts the receipt first, so the
            // order of the rows does not matter. An array of exactly two also shows that the
            // obsolete third notification was left out.
            Assert.Equal(new[] { "Ricevuta di consegna", "Notifica di esito" }, notifiche.OrderByDescending(n => n.StartsWith("Ricevuta")).ToArray());
        }

        // frm_DittaImprontaInformaticaGestione (Nuova riga della lista): salvata con il tipo soggetto scelto e il sesso vuoto, Esci la chiude
        [Fact]
        public void EsceDallaDittaImprontaConIlSessoVuoto()
        {
            using (frm_DitteImprontaInformatica elenco = Schermate.Apri<frm_DitteImprontaInformatica>())
            {
                Schermate.Evento(elenco, "btnNuovaRiga_Click");
                // Single fails if the new-row button opened no management form or more than one.
                frm_DittaImprontaInformaticaGestione frm = Application.OpenForms.OfType<frm_DittaImprontaInformaticaGestione>().Single();
                // The form's controls are private fields, so they are read by reflection by field
                // name.
                Func<string, Control> campo = nome => (Control)frm.GetType().GetField(nome, BindingFlags.NonPublic | BindingFlags.Instance).GetValue(frm);
                // Each field gets focus before its value is set. The sex list only receives focus
                // and is never given a value.
                campo("txtCodice").Focus();
                campo("txtCodice").Text = "ACME";
                campo("txtDescrizione").Focus();
                campo("txtDescrizione").Text = "Acme srl";
                campo("ddlTitContab_TipoSoggetto").Focus();
                ((RadDropDownList)campo("ddlTitContab_TipoSoggetto")).SelectedValue = "F";
                campo("ddlTitContab_Sesso").Focus();
                Schermate.Evento(frm, "btnSalva_Click");
                Schermate.Evento(frm, "btnEsci_Click");
                // Esci must close and dispose the form after the save.
                Assert.True(frm.IsDisposed);
            }

            Assert.Equal("F", db.Valore("SELECT TitContab_TipoSoggetto FROM AS_ImprontaInf_AnagrafiDitte WHERE Codice = 'ACME'"));
            // The sex that was never chosen must read back as an empty string.
            Assert.Equal("", db.Valore("SELECT TitContab_Sesso FROM AS_ImprontaInf_AnagrafiDitte WHERE Codice = 'ACME'"));
        }

        // frm_FE_SoggettiEmittenti: un soggetto aggiunto e salvato si cambia, un altro aggiunto e salvato si elimina, senza riaprire
        [Fact]
        public void CambiaEdEliminaISoggettiAggiuntiNellaSessione()
        {
            // Adds import field 1, which is the value written into ddlCodiceCampo for both
            // subjects.
            db.Esegui("INSERT INTO FE_Campi_Import (FE_Codice_Campo, Descizione, TipoCampo) VALUES (1, 'Numero serie', 'A')");
            using (frm_FE_SoggettiEmittenti frm = Schermate.Apri<frm_FE_SoggettiEmittenti>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                Schermate.Scrivi(grd, "ddlSoggettoEmittente", "TS");
                Schermate.Scrivi(grd, "PartitaIva", "12345678901");
                Schermate.Scrivi(grd, "ddlCodiceCampo", 1);
                Schermate.Evento(frm, "btnSalva_Click");
                // The saved row is found again by its VAT number and edited in the same session,
                // without reopening the screen.
                Finestre.Seleziona(grd, "PartitaIva", "12345678901");
                Schermate.Scrivi(grd, "PartitaIva", "99999999999");
                Schermate.Evento(frm, "btnSalva_Click");
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                Schermate.Scrivi(grd, "ddlSoggettoEmittente", "CP");
                Schermate.Scrivi(grd, "ddlCodiceCampo", 1);
                Schermate.Evento(frm, "btnSalva_Click");
                // The second subject is saved and then deleted in place.
                Finestre.Seleziona(grd, "ddlSoggettoEmittente", "CP");
                Schermate.Evento(frm, "btnElimina_Click");
                Schermate.NessunMessaggio();
            }

            // Only one row may remain. An insert instead of an update would add a second entry,
            // and an undeleted CP subject would add "CP" after a comma.
            Assert.Equal("TS 99999999999", db.Valore("SELECT GROUP_CONCAT(CONCAT_WS(' ', SoggettoEmittente, PartitaIva)) FROM FE_SoggettiEmittenti"));
        }

        // Reimporta la fattura scelta: annullata la scelta del file, la fattura resta con le sue notifiche
        [Fact]
        public void AnnullataLaSceltaDelFileDaReimportareLaFatturaResta()
        {
            // State ARC is marked regenerable, which matches the state of invoice 1 selected
            // below.
            db.Esegui("INSERT INTO FE_Stati (codice, descr, FeRigenerabile) VALUES ('ARC', 'Archiviata', 'S')");
            using (frm_FE_Consolle frm = Schermate.Apri<frm_FE_Consolle>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grdConsolle"), "DocNum", "1/2024");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "commandBarButton1_Click"), f =>
                {
                    // The file chooser is recognised as a window type declared inside
                    // CommonDialog, and closing it cancels the choice.
                    if (f.GetType().DeclaringType != typeof(CommonDialog)) return false; // la scelta del file
                    f.Close();
                    return true;
                });
            }

            Assert.Equal("1/2024", db.Valore("SELECT DocNum FROM FE_Consolle WHERE ID_Record = 1"));
            // All three notifications of invoice 1, the obsolete one included, must still be
            // there.
            Assert.Equal("3", db.Valore("SELECT COUNT(*) FROM FE_Consolle_Notifiche WHERE ID_Record = 1"));
        }
    }
}
