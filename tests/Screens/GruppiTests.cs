/*
 * Drives the group screen Frm_Gruppo and the dialogs it opens, which associate users, grant
 * company rights and list managed file types. The results are checked in the database that the
 * class shares. Groups other than ADMIN are added through GruppoDiProva only when missing, so the
 * tests can run in any order. The file also calls ClsFramework.TipiFileGestiti directly and checks
 * that the exit menu item closes the screen.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    public class DatabaseGruppi : DatabaseSchermate
    {
        public DatabaseGruppi() : base("bf_test_schermi_gruppi") { }
    }

    /// <summary>
    /// Frm_Gruppo: una riga nuova diventa un gruppo; dal gruppo scelto si associano gli utenti (Frm_AssociazioneGruppoUtenti)
    /// e si danno i diritti sulle ditte (Frm_DirittiGruppiDitta); quelli del gruppo amministratore non si toccano.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class GruppiTests : IClassFixture<DatabaseGruppi>
    {
        private readonly DatabaseGruppi db;
        public GruppiTests(DatabaseGruppi db) { this.db = db; }

        /// <summary>
        /// Adds a non-administrator group (flagAmministratore 'N') only when the code is not there
        /// yet.
        /// </summary>
        private void GruppoDiProva(string codice)
        {
            if (db.Conta("SELECT COUNT(*) FROM Gruppi_Anagrafe WHERE CodGruppo = @p0", codice) == 0)
                db.Esegui("INSERT INTO Gruppi_Anagrafe (CodGruppo, DescrizioneEstesa, flagAmministratore) VALUES (@p0, 'Gruppo di prova', 'N')", codice);
        }

        [Fact]
        public void CreaUnGruppo()
        {
            using (Frm_Gruppo frm = Schermate.Apri<Frm_Gruppo>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                // ADMIN must already be listed before a row is added.
                Assert.Contains("ADMIN", Finestre.Valori(grd, "CodGruppo"));
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                grd.EditingControl.Text = "UFFICIO";
                grd.CurrentRow.Cells["DescrizioneEstesa"].Value = "Ufficio acquisti";
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                Schermate.NessunMessaggio();
            }

            Assert.Equal("Ufficio acquisti", db.Valore("SELECT DescrizioneEstesa FROM Gruppi_Anagrafe WHERE CodGruppo = 'UFFICIO'"));
            // A group created from the screen must not be an administrator.
            Assert.Equal("N", db.Valore("SELECT flagAmministratore FROM Gruppi_Anagrafe WHERE CodGruppo = 'UFFICIO'"));
        }

        [Fact]
        public void AssociaUnUtenteAlGruppo()
        {
            GruppoDiProva("SEGRETERIA");
            // gverdi is inserted without an existence check, so only this test may add that user.
            db.Esegui("INSERT INTO Utenti (Login, Disattivo, ObbligoCambioPwd) VALUES ('gverdi', 'N', 'N')");
            string[] utenti = null;
            using (Frm_Gruppo frm = Schermate.Apri<Frm_Gruppo>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "CodGruppo", "SEGRETERIA");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnAssociaUtentiGruppo_Click"), f =>
                {
                    if (!(f is Frm_AssociazioneGruppoUtenti)) return false;
                    RadGridView grd = Finestre.Trova<RadGridView>(f, "grd");
                    utenti = Finestre.Valori(grd, "Utente");
                    // Single fails unless exactly one row shows gverdi, and only that row is
                    // ticked.
                    grd.Rows.Single(r => (string)r.Cells["Utente"].Value == "gverdi").Cells["IsAssociato"].Value = true;
                    Schermate.Evento(f, "btnSalvaEsci_Click");
                    return true;
                });
                Schermate.NessunMessaggio();
            }

            Assert.Contains("gverdi", utenti);
            Assert.Contains(DatabaseSchermate.Login, utenti);
            Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM Gruppi_AssociazioneUtenti WHERE CodGruppo = 'SEGRETERIA' AND Utente = 'gverdi'"));
            // The dialog lists both the logged-in user and gverdi, but only gverdi is ticked, so
            // SEGRETERIA may have no other association.
            Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM Gruppi_AssociazioneUtenti WHERE CodGruppo = 'SEGRETERIA' AND Utente <> 'gverdi'"));
        }

        [Fact]
        public void DaAlGruppoIDirittiSulleDitte()
        {
            GruppoDiProva("CONTABILITA");
            string[] ditte = null;
            using (Frm_Gruppo frm = Schermate.Apri<Frm_Gruppo>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "CodGruppo", "CONTABILITA");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnDirittiDitte_Click"), f =>
                {
                    if (!(f is Frm_DirittiGruppiDitta)) return false;
                    ditte = Finestre.Valori(Finestre.Trova<RadGridView>(f, "grd"), "CodiceDitta");
                    // Selecting write rights must also store read rights: both columns are
                    // expected to be 'S'.
                    Schermate.Evento(f, "rdmSelezionaScrittura_Click");
                    Schermate.Evento(f, "rdmSaveQuit_Click");
                    return true;
                });
                Schermate.NessunMessaggio();
            }

            // The rights dialog must list only the connected company.
            Assert.Equal(new[] { DatabaseSchermate.Ditta }, ditte);
            Assert.Equal("S", db.Valore("SELECT Scrittura FROM DirittiGruppiDitta WHERE CodGruppo = 'CONTABILITA' AND CodiceDitta = @p0", DatabaseSchermate.Ditta));
            Assert.Equal("S", db.Valore("SELECT Lettura FROM DirittiGruppiDitta WHERE CodGruppo = 'CONTABILITA' AND CodiceDitta = @p0", DatabaseSchermate.Ditta));
        }

        [Fact]
        public void SalvaITipiDiFileSenzaLaRigaSenzaEstensione()
        {
            GruppoDiProva("ARCHIVIO");
            using (Frm_Gruppo frm = Schermate.Apri<Frm_Gruppo>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "CodGruppo", "ARCHIVIO");
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnTipiFileGestibili_Click"), f =>
                {
                    if (!(f is Frm_TipiFileGestiti)) return false;
                    RadGridView grd = Finestre.Trova<RadGridView>(f, "grd");
                    // Two rows are entered: one with extension "pdf" and one with only a
                    // description.
                    Schermate.Evento(f, "btnNuovaRiga_Click");
                    Schermate.Scrivi(grd, "Estensione", "pdf");
                    Schermate.Evento(f, "btnSalvaRiga_Click");
                    Schermate.Evento(f, "btnNuovaRiga_Click");
                    Schermate.Scrivi(grd, "Descrizione", "Da completare");
                    Schermate.Evento(f, "btnSalvaRiga_Click");
                    Schermate.Evento(f, "btnSalvaEsci_Click");
                    // Salva Esci must hide the dialog.
                    Assert.False(f.Visible);
                    return true;
                });
                Schermate.NessunMessaggio();
            }

            // GROUP_CONCAT over the group's rows returning only "pdf" shows that the row without
            // an extension was not stored.
            Assert.Equal("pdf", db.Valore("SELECT GROUP_CONCAT(Estensione) FROM TipiFileGestiti WHERE CodGruppo = 'ARCHIVIO'"));
        }

        /// <summary>ClsFramework.TipiFileGestiti restituisce le estensioni gestite dai gruppi dell'utente collegato, separate da virgola.</summary>
        [Fact]
        public void RestituisceLeEstensioniGestiteDaiGruppiDellUtente()
        {
            // Both extensions go to ADMIN. Because the test expects both back, it relies on the
            // connected user belonging to ADMIN.
            db.Esegui("INSERT INTO TipiFileGestiti (CodGruppo, Estensione, Descrizione) VALUES ('ADMIN', '.tif', 'TIFF'), ('ADMIN', '.p7m', 'Firmato')");
            string estensioni;
            // If the call returns false, the collected messages become the failure text.
            Assert.True(ClsFramework.TipiFileGestiti(out estensioni), ClsGestioneMessaggi.GettMessaggiArray(true));
            // The result is split on commas, so each extension must appear as a whole item.
            Assert.Contains(".tif", estensioni.Split(','));
            Assert.Contains(".p7m", estensioni.Split(','));
        }

        [Fact]
        public void NonCambiaIDirittiDelGruppoAmministratore()
        {
            using (Frm_Gruppo frm = Schermate.Apri<Frm_Gruppo>())
            {
                Finestre.Seleziona(Finestre.Trova<RadGridView>(frm, "grd"), "CodGruppo", "ADMIN");
                // The handler is fired directly, and for ADMIN it must report that the
                // administrator cannot be changed.
                Schermate.Evento(frm, "btnDirittiDitte_Click");
                Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.AMMINISTRATORE_NON_SI_PUO_MODIFICARE), Schermate.Messaggi());
            }
        }

        [Fact]
        public void EsciChiudeLaSchermataSenzaLasciareApertoIlMenuDellaVoce()
        {
            // The form is not wrapped in using, because the exit item itself must dispose it, and
            // the assert checks that.
            Frm_Gruppo frm = Schermate.Apri<Frm_Gruppo>();
            // btnEsci is looked up by name among the top-level items of the radMenuMetadato
            // MenuStrip.
            var esci = (ToolStripMenuItem)Finestre.Trova<MenuStrip>(frm, "radMenuMetadato").Items["btnEsci"];
            esci.ShowDropDown(); // la pressione apre il menu della voce (il designer le ha dato una voce figlia)
            esci.PerformClick();

            Assert.True(frm.IsDisposed);
            Assert.False(esci.DropDown.Visible); // aperto, Mono lo disegnerebbe senza la voce e chiuderebbe il programma
        }
    }
}
