/*
 * Drives the general-parameter, barcode, metadata, sheet-format and PEC mailbox screens, then
 * reads the database back to check what each screen stored. Each test opens a screen through
 * Schermate, finds its controls by name with Finestre.Trova, sets values or runs handlers, and
 * checks the collected messages. Once the form is disposed, it queries the DatabaseParametri
 * fixture. xUnit builds that fixture once for the class, so every test here works on the same
 * database and sees rows left by the others.
 */
using System.ComponentModel;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    /// <summary>
    /// One instance is built by xUnit for the whole class and handed to the test constructor; only
    /// the name passed to DatabaseSchermate distinguishes it from the other fixtures in this
    /// folder.
    /// </summary>
    public class DatabaseParametri : DatabaseSchermate
    {
        public DatabaseParametri() : base("bf_test_schermi_parametri") { }
    }

    /// <summary>
    /// Frm_Parametri: i parametri generali mostrati nella griglia delle proprieta', salvati con Salva.
    /// Frm_ParametriBarcode: i parametri dell'archiviazione con barcode di un database nuovo, salvati con Salva.
    /// Frm_Metadato: i metadati (nome, descrizione, tipo, lunghezza) scritti in una riga nuova della griglia e salvati.
    /// frm_FormatoFoglio: si apre sulla tabella vuota dei formati.
    /// frm_ImpostazionePecMail: una casella PEC spuntata che non si elimina con Elimina resta, con il suo errore.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class ParametriTests : IClassFixture<DatabaseParametri>
    {
        /// <summary>
        /// Shared fixture, used to prepare rows before a screen opens and to query what the screen
        /// saved.
        /// </summary>
        private readonly DatabaseParametri db;
        public ParametriTests(DatabaseParametri db) { this.db = db; }

        [Fact]
        public void SalvaIParametriGenerali()
        {
            using (Frm_Parametri frm = Schermate.Apri<Frm_Parametri>())
            {
                Schermate.NessunMessaggio();
                PropertyGrid griglia = Finestre.Trova<PropertyGrid>(frm, "prgProprieta");
                // Writes CartellaAggiornamenti through its PropertyDescriptor on the grid's
                // selected object, as an edit in the grid would, rather than typing into the grid;
                // Refresh then redraws the grid with the new value.
                TypeDescriptor.GetProperties(griglia.SelectedObject)["CartellaAggiornamenti"].SetValue(griglia.SelectedObject, "/srv/aggiornamenti");
                griglia.Refresh();
                // A real click on the save button; DoEvents lets pending window messages be
                // handled before the checks.
                Finestre.Trova<RadButton>(frm, "btnSalva").PerformClick();
                Application.DoEvents();
                string messaggi = Schermate.Messaggi();
                // The collected messages are the assertion text, so a failure shows what the
                // screen reported.
                Assert.True(messaggi.Contains(clsErrori.enumTipoErrore.SALVATAGGIO_EFFETTUATO.ToString()), messaggi);
                // After a successful save the form is no longer visible.
                Assert.False(frm.Visible);
            }

            // Read after the form is disposed, from the stored Parametri row rather than from the
            // screen.
            Assert.Equal("/srv/aggiornamenti", db.Valore("SELECT CartellaAggiornamenti FROM Parametri"));
        }

        [Fact]
        public void SalvaIParametriBarcodeDiUnDatabaseNuovo()
        {
            using (Frm_ParametriBarcode frm = Schermate.Apri<Frm_ParametriBarcode>())
            {
                Schermate.NessunMessaggio();
                // 80 lies inside the 0 to 100 range that the next test breaks.
                Finestre.Trova<RadMaskedEditBox>(frm, "txtPercentualeTolleranzaMinima").Text = "80";
                // The save handler is run by its name instead of through the button.
                Schermate.Evento(frm, "btnSalva_Click");
                // Msg875 is given as a message that may appear during this save; the final check
                // reads the stored row.
                Schermate.NessunMessaggio(clsErrori.enumTipoErrore.Msg875.ToString());
            }

            Assert.Equal("80", db.Valore("SELECT PercentualeTolleranza FROM Barcode_Parametri WHERE id = 1"));
        }

        [Fact]
        public void UnaPercentualeDiTolleranzaOltreCentoNonSiSalva()
        {
            using (Frm_ParametriBarcode frm = Schermate.Apri<Frm_ParametriBarcode>())
            {
                Schermate.NessunMessaggio();
                // 150 is over 100, so the save must be refused with the range message.
                Finestre.Trova<RadMaskedEditBox>(frm, "txtPercentualeTolleranzaMinima").Text = "150";
                Schermate.Evento(frm, "btnSalva_Click");
                Assert.Contains("compreso tra 0 e 100", Schermate.Messaggi());
            }

            // NotEqual rather than a fixed value, because the other barcode test may already have
            // stored 80 in the same row of the shared database.
            Assert.NotEqual("150", db.Valore("SELECT PercentualeTolleranza FROM Barcode_Parametri WHERE id = 1"));
        }

        [Fact]
        public void SalvaUnMetadatoNuovo()
        {
            using (Frm_Metadato frm = Schermate.Apri<Frm_Metadato>())
            {
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                // A new row is added first; the following writes fill its cells by column name.
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                Schermate.Scrivi(grd, "Nome", "Protocollo");
                Schermate.Scrivi(grd, "Descrizione", "Numero di protocollo");
                // cmbTipo is the type column and takes the type code, here A.
                Schermate.Scrivi(grd, "cmbTipo", "A");
                Schermate.Scrivi(grd, "Lunghezza", 20);
                Schermate.Evento(frm, "btnSalva_Click");
                Schermate.NessunMessaggio();
            }

            // CONCAT joins description, type and length, so one value compares all three.
            Assert.Equal("Numero di protocollo|A|20", db.Valore("SELECT CONCAT(Descrizione, '|', Tipo, '|', Lunghezza) FROM Metadato WHERE Nome = 'Protocollo'"));
        }

        /// <summary>Nella riga nuova, la tendina del tipo aperta: Giu' tre volte e Invio scelgono "Data", un altro Invio salva la riga.</summary>
        [Fact]
        public void SceglieIlTipoConITastiNellaTendinaAperta()
        {
            using (Frm_Metadato frm = Schermate.Apri<Frm_Metadato>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                Schermate.Scrivi(grd, "Nome", "Scadenza");
                Schermate.Scrivi(grd, "Descrizione", "Data di scadenza");
                // EndEdit closes the description editor so that BeginEdit can open the type cell;
                // BeginEdit returns true only if an editor opened.
                grd.EndEdit();
                Assert.True(grd.CurrentRow.Cells["cmbTipo"].BeginEdit());
                ((ComboBox)grd.EditingControl).DroppedDown = true; // aperta con il mouse: il fuoco resta alla griglia
                foreach (Keys tasto in new[] { Keys.Down, Keys.Down, Keys.Down, Keys.Enter, Keys.Enter }) Schermate.Tasto(grd, tasto);
                Schermate.NessunMessaggio();
            }

            // The length 10 was never written by the test, so the row gets it from the chosen type
            // D.
            Assert.Equal("Data di scadenza|D|10", db.Valore("SELECT CONCAT(Descrizione, '|', Tipo, '|', Lunghezza) FROM Metadato WHERE Nome = 'Scadenza'"));
        }

        /// <summary>Righe nuove rifiutate con Invio (alfanumerica senza lunghezza, poi senza tipo): solo il messaggio della schermata,
        /// la riga resta com'e' scritta e, corretta li' (anche lasciando prima la cella aperta dalla schermata), si salva con Invio.</summary>
        [Fact]
        public void SalvaIMetadatiRifiutatiECorrettiNellaRiga()
        {
            using (Frm_Metadato frm = Schermate.Apri<Frm_Metadato>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                Schermate.Scrivi(grd, "Nome", "NOTE");
                Schermate.Scrivi(grd, "Descrizione", "Note");
                Schermate.Scrivi(grd, "cmbTipo", "A");
                // Enter on a text row with no length must produce only this message, prefixed with
                // the column name, and leave the cursor on Lunghezza.
                Schermate.Tasto(grd, Keys.Enter);
                Assert.Equal("Colonna Lunghezza: " + ClsMessaggi.ALFANUMERICO_LENGHT_NOT_NULL, Schermate.Messaggi().Trim());
                Assert.Equal("Lunghezza", grd.CurrentColumn.Name);
                // The length is fixed in the same row and a second Enter saves it.
                Schermate.Scrivi(grd, "Lunghezza", 50);
                Schermate.Tasto(grd, Keys.Enter);

                // A second row with no type; its description is rewritten after the refusal, and
                // the stored value proves the corrected text, not the first one, was saved.
                Schermate.Scrivi(grd, "Nome", "PROTO");
                Schermate.Scrivi(grd, "Descrizione", "Protocolo");
                Schermate.Tasto(grd, Keys.Enter);
                Assert.Equal("Colonna cmbTipo: E' obbligatorio inserire un valore.", Schermate.Messaggi().Trim());
                Schermate.Scrivi(grd, "Descrizione", "Protocollo");
                Schermate.Scrivi(grd, "cmbTipo", "D");
                Schermate.Tasto(grd, Keys.Enter);
                Schermate.NessunMessaggio();
            }

            // GROUP_CONCAT ordered by Nome puts NOTE before PROTO, so both rows compare in one
            // string, Note|A|50 then Protocollo|D|10.
            Assert.Equal("Note|A|50,Protocollo|D|10", db.Valore("SELECT GROUP_CONCAT(CONCAT(Descrizione, '|', Tipo, '|', Lunghezza) ORDER BY Nome) FROM Metadato WHERE Nome IN ('NOTE', 'PROTO')"));
        }

        /// <summary>Una casella PEC che il database non lascia eliminare resta, e la schermata ne da' l'errore.</summary>
        [Fact]
        public void UnaCasellaPecNonEliminataSiSegnala()
        {
            // The single mailbox row, with id 1, that the screen will try to delete.
            db.Esegui("INSERT INTO Mail_Parametri (IdMailParametri, userName, password, indirizzoMittente, NumeroGiorniRecuperoEmail, CodCategoria, CodiceDitta, Converita) VALUES (1, 'protocollo', '', 'protocollo@pec.it', 7, 0, 'DEFAULT', 0)");
            // The trigger raises an error on each row deleted from Mail_Parametri, so the delete
            // fails with the text Casella in uso.
            db.Esegui("CREATE TRIGGER CasellaInUso BEFORE DELETE ON [Mail_Parametri] FOR EACH ROW SIGNAL SQLSTATE '45000' SET MESSAGE_TEXT = 'Casella in uso'");
            // Built directly and shown, not through Schermate.Apri, so that the constructor
            // argument true can be passed.
            using (frm_ImpostazionePecMail frm = new frm_ImpostazionePecMail(true))
            {
                frm.Show();
                // Lets the shown form handle its pending messages before the grid is read.
                Application.DoEvents();
                Schermate.NessunMessaggio();
                // Marks the first mailbox as selected through its Selezionata cell.
                Finestre.Trova<RadGridView>(frm, "grdMittenti").Rows[0].Cells["Selezionata"].Value = true;
                // The delete asks for confirmation; ConRisposte answers it with the Yes button.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnElimina_Click"), Finestre.Tasto("btnYes"));
                Assert.Contains("Casella in uso", Schermate.Messaggi());
            }

            // Still one row, because the trigger blocked the delete.
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM Mail_Parametri"));
        }

        [Fact]
        public void FormatoFogliSiApreSuUnaTabellaVuota()
        {
            using (frm_FormatoFoglio frm = Schermate.Apri<frm_FormatoFoglio>())
            {
                Schermate.NessunMessaggio();
                // No descriptions in the grid means no sheet formats were loaded.
                Assert.Empty(Finestre.Valori(Finestre.Trova<RadGridView>(frm, "grdFormatoFogli"), "Descrizione"));
            }
        }
    }
}
