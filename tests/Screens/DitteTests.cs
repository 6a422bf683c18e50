/*
 * Drives the company screen Frm_Ditte through its event handlers and checks the results both in
 * its grid and in the database that the class shares. Each test opens the screen with
 * Schermate.Apri, picks a row with Finestre.Seleziona and fires handlers by name with
 * Schermate.Evento. The dialogs those handlers open are answered in Schermate.ConRisposte
 * callbacks, which recognise a window by its type. Grid checks run inside the using block while
 * the form is alive, and database checks run after it is disposed. Test companies are inserted
 * only when missing, so the tests do not depend on the order they run in.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    /// <summary>
    /// Passes this class's own name to DatabaseSchermate and adds no rows of its own, so the tests
    /// start from what the base provides.
    /// </summary>
    public class DatabaseDitte : DatabaseSchermate
    {
        public DatabaseDitte() : base("bf_test_schermi_ditte") { }
    }

    /// <summary>
    /// Frm_Ditte: una riga nuova diventa una ditta; i gruppi ricevono i diritti sulla ditta (Frm_DirittiGruppiDitta);
    /// una ditta si elimina dopo la conferma e la password dell'utente collegato, non quella in uso.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class DitteTests : IClassFixture<DatabaseDitte>
    {
        /// <summary>
        /// xunit gives every test in the class this one fixture instance, so rows written by one
        /// test are still there for the next.
        /// </summary>
        private readonly DatabaseDitte db;
        public DitteTests(DatabaseDitte db) { this.db = db; }

        /// <summary>
        /// Inserts the company with description "Ditta " + codice only when no row has that code.
        /// For example, DittaDiProva("SEDE") leaves a SEDE row described "Ditta SEDE" whatever ran
        /// before, and the duplicate-code test compares against that description.
        /// </summary>
        private void DittaDiProva(string codice)
        {
            if (db.Conta("SELECT COUNT(*) FROM Ditte WHERE Codice = @p0", codice) == 0)
                db.Esegui("INSERT INTO Ditte (Codice, Descrizione) VALUES (@p0, @p1)", codice, "Ditta " + codice);
        }

        [Fact]
        public void CreaUnaDitta()
        {
            using (Frm_Ditte frm = Schermate.Apri<Frm_Ditte>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                // The connected company must already be listed before a row is added, which shows
                // that the grid was filled.
                Assert.Contains(DatabaseSchermate.Ditta, Finestre.Valori(grd, "Codice"));
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                // The code goes into the grid's current editor, while the description below is
                // written straight into the cell value.
                grd.EditingControl.Text = "ACME";
                grd.CurrentRow.Cells["Descrizione"].Value = "Acme srl";
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                Schermate.NessunMessaggio();
            }

            // This is read after the form is disposed, so it checks what reached Ditte and not
            // what the grid shows.
            Assert.Equal("Acme srl", db.Valore("SELECT Descrizione FROM Ditte WHERE Codice = 'ACME'"));
        }

        [Fact]
        public void DaAiGruppiIDirittiSullaDitta()
        {
            DittaDiProva("FILIALE");
            // The callback fills this. It stays null if Frm_DirittiGruppiDitta never opens, and
            // the Contains check below then fails.
            string[] gruppi = null;
            using (Frm_Ditte frm = Schermate.Apri<Frm_Ditte>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "Codice", "FILIALE");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnDirittiGruppi_Click"), f =>
                {
                    // Returns false for any window that is not the rights dialog, so only that
                    // dialog is driven here.
                    if (!(f is Frm_DirittiGruppiDitta)) return false;
                    gruppi = Finestre.Valori(Finestre.Trova<RadGridView>(f, "grd"), "CodGruppo");
                    // After read rights are selected and the dialog saves and quits, ADMIN on
                    // FILIALE is expected to have Lettura 'S' and Scrittura 'N'.
                    Schermate.Evento(f, "rdmSelezionaLettura_Click");
                    Schermate.Evento(f, "rdmSaveQuit_Click");
                    return true;
                });
                Schermate.NessunMessaggio();
            }

            Assert.Contains("ADMIN", gruppi);
            Assert.Equal("S", db.Valore("SELECT Lettura FROM DirittiGruppiDitta WHERE CodGruppo = 'ADMIN' AND CodiceDitta = 'FILIALE'"));
            Assert.Equal("N", db.Valore("SELECT Scrittura FROM DirittiGruppiDitta WHERE CodGruppo = 'ADMIN' AND CodiceDitta = 'FILIALE'"));
        }

        [Fact]
        public void EliminaUnaDittaConLaPasswordDellUtente()
        {
            DittaDiProva("CHIUSA");
            using (Frm_Ditte frm = Schermate.Apri<Frm_Ditte>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Finestre.Seleziona(grd, "Codice", "CHIUSA");
                // The answers come in order: the confirmation box gets btnYes, then the password
                // dialog is filled with DatabaseSchermate.Pwd and confirmed with its button.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnEliminaRiga_Click"), Finestre.Tasto("btnYes"), f =>
                {
                    if (!(f is Frm_RichiediPassword)) return false;
                    Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                    Finestre.Trova<RadButton>(f, "btnConferma").PerformClick();
                    return true;
                });
                Schermate.NessunMessaggio();
                // This is checked while the form is open: the grid must drop the row, not only the
                // table.
                Assert.DoesNotContain("CHIUSA", Finestre.Valori(grd, "Codice"));
            }

            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM Ditte WHERE Codice = 'CHIUSA'"));
        }

        /// <summary>Una riga nuova con il codice di una ditta che c'e' e' rifiutata: la ditta che c'e' resta com'era.</summary>
        [Fact]
        public void RifiutaUnaDittaNuovaConIlCodiceDiUnaCheCe()
        {
            DittaDiProva("SEDE");
            using (Frm_Ditte frm = Schermate.Apri<Frm_Ditte>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                grd.EditingControl.Text = "SEDE";
                Schermate.Scrivi(grd, "Descrizione", "Altra sede");
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                // The refusal must show up as this message. The query after the form closes shows
                // that the existing row still reads "Ditta SEDE" and not "Altra sede".
                Assert.Contains("Codice esistente.", Schermate.Messaggi());
            }

            Assert.Equal("Ditta SEDE", db.Valore("SELECT Descrizione FROM Ditte WHERE Codice = 'SEDE'"));
        }

        /// <summary>Ripristina rilegge i diritti salvati: il salvataggio che segue non scrive le scelte annullate.</summary>
        [Fact]
        public void RipristinaAnnullaIDirittiNonSalvati()
        {
            DittaDiProva("AGENZIA");
            using (Frm_Ditte frm = Schermate.Apri<Frm_Ditte>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "Codice", "AGENZIA");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnDirittiGruppi_Click"), f =>
                {
                    if (!(f is Frm_DirittiGruppiDitta)) return false;
                    // Write rights are chosen and Ripristina runs before the save. If the save
                    // kept that choice, at least one AGENZIA row would have Scrittura 'S', but the
                    // count must be 0.
                    Schermate.Evento(f, "rdmSelezionaScrittura_Click");
                    Schermate.Evento(f, "rdmRipristina_Click");
                    Schermate.Evento(f, "rdmSaveQuit_Click");
                    return true;
                });
                Schermate.NessunMessaggio();
            }

            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM DirittiGruppiDitta WHERE CodiceDitta = 'AGENZIA' AND Scrittura = 'S'"));
        }

        /// <summary>L'ultima riga eliminata: la griglia, data di nuovo la stessa lista, mostra le altre ditte senza errori.</summary>
        [Fact]
        public void EliminaLaDittaDellUltimaRiga()
        {
            DittaDiProva("ZZ_ULTIMA");
            using (Frm_Ditte frm = Schermate.Apri<Frm_Ditte>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Finestre.Seleziona(grd, "Codice", "ZZ_ULTIMA");
                // This is the precondition of the case: the selected row must be the grid's last.
                // With 3 rows, for example, CurrentRow.Index must be 2, or the test would not
                // delete a last row.
                Assert.Equal(grd.Rows.Count - 1, grd.CurrentRow.Index);
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnEliminaRiga_Click"), Finestre.Tasto("btnYes"), f =>
                {
                    if (!(f is Frm_RichiediPassword)) return false;
                    Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                    Finestre.Trova<RadButton>(f, "btnConferma").PerformClick();
                    return true;
                });
                Schermate.NessunMessaggio();
                // After the delete the connected company must still be listed, so the grid shows
                // the remaining rows rather than being left empty.
                Assert.Contains(DatabaseSchermate.Ditta, Finestre.Valori(grd, "Codice"));
                Assert.DoesNotContain("ZZ_ULTIMA", Finestre.Valori(grd, "Codice"));
            }

            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM Ditte WHERE Codice = 'ZZ_ULTIMA'"));
        }

        /// <summary>Una ditta con un lotto chiuso non si elimina: resta nella griglia, con il motivo.</summary>
        [Fact]
        public void NonEliminaUnaDittaConLottiChiusi()
        {
            DittaDiProva("CONLOTTO");
            // A closed lot (code 9001, Stato 'C') is added only once, and the existence check has
            // the same purpose as in DittaDiProva.
            if (db.Conta("SELECT COUNT(*) FROM AS_Lotti_Testata WHERE CodiceDitta = 'CONLOTTO'") == 0)
                db.Esegui("INSERT INTO AS_Lotti_Testata (Codice, CodiceDitta, Stato) VALUES (9001, 'CONLOTTO', 'C')");
            using (Frm_Ditte frm = Schermate.Apri<Frm_Ditte>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Finestre.Seleziona(grd, "Codice", "CONLOTTO");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnEliminaRiga_Click"), Finestre.Tasto("btnYes"), f =>
                {
                    if (!(f is Frm_RichiediPassword)) return false;
                    Finestre.Trova<RadTextBox>(f, "txtPassword").Text = DatabaseSchermate.Pwd;
                    Finestre.Trova<RadButton>(f, "btnConferma").PerformClick();
                    return true;
                });
                // The full confirmation and password path runs, and the refusal must appear as
                // this message while CONLOTTO stays in the grid and in Ditte.
                Assert.Contains("La ditta possiede dei lotti chiusi. Cancellazione non possibile.", Schermate.Messaggi());
                Assert.Contains("CONLOTTO", Finestre.Valori(grd, "Codice"));
            }

            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM Ditte WHERE Codice = 'CONLOTTO'"));
        }

        [Fact]
        public void NonEliminaLaDittaInUso()
        {
            using (Frm_Ditte frm = Schermate.Apri<Frm_Ditte>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "Codice", DatabaseSchermate.Ditta);
                // The handler is fired directly with no ConRisposte, so the refusal is expected
                // without any confirmation or password dialog, and the message carries the company
                // code.
                Schermate.Evento(frm, "btnEliminaRiga_Click");
                Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_DITTA_CORRENTE, DatabaseSchermate.Ditta), Schermate.Messaggi());
            }
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM Ditte WHERE Codice = @p0", DatabaseSchermate.Ditta));
        }
    }
}
