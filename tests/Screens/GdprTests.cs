/*
 * Checks the GDPR screens against data seeded by the fixture: category "Contratti" (code 1) and
 * two log entries by the connected user on PC1, a login and a deletion in that category.
 * frm_ImpostazioniGDPR saves the password rules and the per-group event logging, and it verifies
 * categories. frm_RicercaLog filters the log and resets its filters. All the tests share one
 * database through the class fixture.
 */
using System;
using System.Linq;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    public class DatabaseGdpr : DatabaseSchermate
    {
        public DatabaseGdpr() : base("bf_test_schermi_gdpr")
        {
            Esegui("INSERT INTO TestataProspettiva (Codice, Descrizione, DocumentiCriptati) VALUES (1, 'Contratti', 'N')");
            // il log: un accesso e una cancellazione di un documento della categoria
            Esegui("INSERT INTO GDPR_Log (id, Login, Evento, CodiceDitta, categoria, Data, NomePC, NomeProgramma, IdMacchina) VALUES (1, @p0, 'Login', @p1, NULL, @p2, 'PC1', 'BusinessFile', 'M1')", Login, Ditta, new DateTime(2024, 3, 1, 9, 0, 0));
            Esegui("INSERT INTO GDPR_Log (id, Login, Evento, CodiceDitta, categoria, Data, NomePC, NomeProgramma, IdMacchina) VALUES (2, @p0, 'Cancellazione', @p1, 1, @p2, 'PC1', 'BusinessFile', 'M1')", Login, Ditta, new DateTime(2024, 3, 1, 9, 5, 0));
        }
    }

    /// <summary>
    /// frm_RicercaLog: i filtri elencano i valori presenti nel log; Trova mostra gli eventi che li rispettano.
    /// frm_ImpostazioniGDPR: le regole delle password e del modulo GDPR e, per il gruppo scelto, gli eventi delle categorie da
    /// registrare nel log; il salvataggio scrive le une in GDPR_Parametri, gli altri in GDPR_ParametriCategorie.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class GdprTests : IClassFixture<DatabaseGdpr>
    {
        private readonly DatabaseGdpr db;
        public GdprTests(DatabaseGdpr db) { this.db = db; }

        [Fact]
        public void SalvaLeRegoleELaRegistrazioneDegliEventiDelGruppo()
        {
            string[] categorie;
            using (frm_ImpostazioniGDPR frm = Schermate.Apri<frm_ImpostazioniGDPR>())
            {
                Schermate.NessunMessaggio();
                Finestre.Trova<RadCheckBox>(frm, "chkModuloGDPR").Checked = true;
                // Reset runs before the length is typed, so 10 overrides Reset's value while the
                // other rules keep what Reset set.
                Schermate.Evento(frm, "btnReset_Click"); // le regole raccomandate
                Finestre.Trova<RadMaskedEditBox>(frm, "txtLunghezzaMinimaPassword").Text = "10";
                Finestre.Trova<RadDropDownList>(frm, "cmbGruppi").SelectedValue = "ADMIN";
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdCategorie");
                categorie = Finestre.Valori(grd, "DescrizioneCategoria");
                // Row 0 is the only category, Contratti, as the captured list confirms.
                grd.Rows[0].IsCurrent = true;
                Schermate.Scrivi(grd, "EventoVisualizzazione", true);
                Schermate.Evento(frm, "btnSalva_Click");
                string messaggi = Schermate.Messaggi();
                // The collected messages serve as the failure text. The check looks for the enum
                // name ErroreSalva within them.
                Assert.True(messaggi.Contains(clsErrori.enumTipoErrore.ErroreSalva.ToString()), messaggi);
            }

            Assert.Equal(new[] { "Contratti" }, categorie);
            // The fields come in this order: ModuloGDPR 'S' from the check box, PasswordStrong
            // 'S', the typed length 10, then 42, 24 and 180 as left by Reset.
            Assert.Equal("S|S|10|42|24|180", db.Valore("SELECT CONCAT(ModuloGDPR, '|', PasswordStrong, '|', LunghezzaMinimaPassword, '|', GiorniScadenzaPassword, '|', NumeroPasswordUsate, '|', GiorniMaxNoLogin) FROM GDPR_Parametri"));
            Assert.Equal("S", db.Valore("SELECT EventoVisualizzazione FROM GDPR_ParametriCategorie WHERE CodiceCategoria = 1 AND CodiceGruppo = 'ADMIN'"));
        }

        // Verifica categoria, Tutte: una categoria senza file fuori posto e' data come scaricabile
        [Fact]
        public void LaVerificaDiTutteDaScaricabileLaCategoriaIntegra()
        {
            // An empty P_Contratti table with these columns gives the category no file rows at
            // all.
            db.Esegui("CREATE TABLE [P_Contratti] ([IdCampo] INT, [PathFile] VARCHAR(255), [FirmaDigitale] CHAR(1), [CodiceDitta] VARCHAR(20), [Documento Criptato] CHAR(1))");
            using (frm_ImpostazioniGDPR frm = Schermate.Apri<frm_ImpostazioniGDPR>())
            {
                // The dialog opened by the verification is answered with btnAll.
                Schermate.ConRisposte(() => Schermate.Evento(frm, "btnVerificaCategoria_Click"), Finestre.Tasto("btnAll"));
                string messaggi = Schermate.Messaggi();
                // Concatenating the enum value with a string yields its name, so the text must
                // contain "CategoriaScaricabile: Contratti".
                Assert.True(messaggi.Contains(clsErrori.enumTipoErrore.CategoriaScaricabile + ": Contratti"), messaggi);
            }
        }

        [Fact]
        public void IlLogMostraGliEventiScelti()
        {
            using (frm_RicercaLog frm = Schermate.Apri<frm_RicercaLog>())
            {
                Schermate.NessunMessaggio();
                RadDropDownList eventi = Finestre.Trova<RadDropDownList>(frm, "cmbEvento");
                // The event filter must offer "*" followed by exactly the two events found in the
                // log.
                Assert.Equal(new[] { "*", "Login", "Cancellazione" }, eventi.Items.Select(i => i.Text));
                eventi.SelectedValue = "Cancellazione";
                Schermate.Evento(frm, "btnTrova_Click");
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdLog");
                // Only log entry 2, the deletion, matches, and its category 1 shows as Contratti.
                Assert.Equal(new[] { "Contratti" }, Finestre.Valori(grd, "DescrizioneCategoria"));
                Assert.Equal(new[] { DatabaseSchermate.Login }, Finestre.Valori(grd, "Login"));
                Schermate.NessunMessaggio();
            }
        }

        // Reset Filtri rimette "*" in ogni filtro; Trova dopo di lui elenca tutto il log
        [Fact]
        public void DopoResetFiltriTrovaElencaTuttoIlLog()
        {
            // These are the seven filter lists that Reset Filtri must set back to "*".
            string[] filtri = { "cmbDitta", "cmbEvento", "cmbNomePc", "cmbNomeProgramma", "cmbUtente", "cmbCategorie", "cmbIdMacchina" };
            using (frm_RicercaLog frm = Schermate.Apri<frm_RicercaLog>())
            {
                // Two filters are set first so the reset has something to undo.
                Finestre.Trova<RadDropDownList>(frm, "cmbCategorie").SelectedValue = 1;
                Finestre.Trova<RadDropDownList>(frm, "cmbNomePc").SelectedValue = "PC1";
                Schermate.Evento(frm, "btnResetFiltri_Click");
                Assert.Equal(filtri.Select(f => "*"), filtri.Select(f => Finestre.Trova<RadDropDownList>(frm, f).Text));
                Schermate.Evento(frm, "btnTrova_Click");
                // The count is compared with a live count of GDPR_Log rather than a fixed number,
                // so the check holds whatever the shared log contains.
                Assert.Equal(db.Valore("SELECT COUNT(*) FROM GDPR_Log"), Finestre.Trova<RadGridView>(frm, "grdLog").Rows.Count.ToString());
                Schermate.NessunMessaggio();
            }
        }
    }
}
