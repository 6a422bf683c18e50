/*
 * Tests the user screen Frm_Utenti against its own test database: listing logins, adding a user
 * whose password is entered in the password dialog, resetting a user's password, and turning an
 * operator imported from a business connection into a user who can log in. Each screen test opens
 * the form, drives its grid and events through the Schermate and Finestre helpers, and closes the
 * form before querying the saved rows with db.Valore. Stored passwords are checked by encrypting
 * the same plain text with ClsEncryptionSecurity.
 */
using System;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using Tests.Programmi;
using Utility;
using Xunit;

namespace Tests.Screens
{
    /// <summary>
    /// xUnit creates one instance per test class through IClassFixture, so all three tests share
    /// this database and the rows they insert.
    /// </summary>
    public class DatabaseUtenti : DatabaseSchermate
    {
        public DatabaseUtenti() : base("bf_test_schermi_utenti") { }
    }

    /// <summary>
    /// Frm_Utenti: elenca gli utenti; una riga nuova con login e password (chiesta da Frm_RichiediPassword) diventa un utente
    /// con la password cifrata; la password di un utente si reimposta dalla sua colonna, e l'utente la dovra' cambiare.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class UtentiTests : IClassFixture<DatabaseUtenti>
    {
        private readonly DatabaseUtenti db;
        public UtentiTests(DatabaseUtenti db) { this.db = db; }

        /// <summary>
        /// The check on the Password column only holds if EncryptDataOne gives the same output for
        /// the same input. If encryption fails, the assert fails the test with the returned error
        /// text.
        /// </summary>
        private static string Cifrata(string password)
        {
            string cifrata = "", errore = "";
            Assert.True(ClsEncryptionSecurity.EncryptDataOne(password, ref cifrata, ref errore), errore);
            return cifrata;
        }

        /// <summary>Risposta a Frm_RichiediPassword: la nuova password, inserita due volte.</summary>
        private static Func<Form, bool> NuovaPassword(string password)
        {
            // Any form other than Frm_RichiediPassword is left untouched and gets false. For the
            // password dialog, both boxes get the same text before confirming, so the two entries
            // match.
            return f =>
            {
                if (!(f is Frm_RichiediPassword)) return false;
                Finestre.Trova<RadTextBox>(f, "txtPassword").Text = password;
                Finestre.Trova<RadTextBox>(f, "txtConferma").Text = password;
                Finestre.Trova<RadButton>(f, "btnConferma").PerformClick();
                return true;
            };
        }

        [Fact]
        public void ElencaGliUtenti()
        {
            using (Frm_Utenti frm = Schermate.Apri<Frm_Utenti>())
            {
                // Both the built-in Admin and the fixture's own login must appear among the grid's
                // Login values.
                string[] login = Finestre.Valori(Finestre.Trova<RadGridView>(frm, "grd"), "Login");
                Assert.Contains("Admin", login);
                Assert.Contains(DatabaseSchermate.Login, login);
            }
        }

        [Fact]
        public void AggiungeUnUtenteConLaSuaPassword()
        {
            using (Frm_Utenti frm = Schermate.Apri<Frm_Utenti>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Schermate.Evento(frm, "btnNuovaRiga_Click");
                GridViewRowInfo riga = grd.CurrentRow;
                grd.EditingControl.Text = "mrossi"; // il login si scrive nella cella che la riga nuova apre
                // Starting an edit on PasswordVista opens the password dialog, which ConRisposte
                // answers with the handler above.
                Schermate.ConRisposte(() => riga.Cells["PasswordVista"].BeginEdit(), NuovaPassword("Rossi.Prova1"));
                riga.Cells["Email"].Value = "m.rossi@example.it";
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                Schermate.NessunMessaggio();
            }

            Assert.Equal(Cifrata("Rossi.Prova1"), db.Valore("SELECT Password FROM Utenti WHERE Login = 'mrossi'"));
            Assert.Equal("m.rossi@example.it", db.Valore("SELECT email FROM Utenti WHERE Login = 'mrossi'"));
            // A user created from the screen is saved with ObbligoCambioPwd = "S".
            Assert.Equal("S", db.Valore("SELECT ObbligoCambioPwd FROM Utenti WHERE Login = 'mrossi'"));
            Assert.Equal(DatabaseSchermate.Login, db.Valore("SELECT Login FROM Utenti WHERE Login = @p0", DatabaseSchermate.Login));
        }

        [Fact]
        public void ReimpostaLaPasswordDiUnUtente()
        {
            // The user is seeded with ObbligoCambioPwd 'N', so reading 'S' afterwards shows that
            // the reset itself set the flag.
            db.Esegui("INSERT INTO Utenti (Login, Password, Disattivo, ObbligoCambioPwd) VALUES ('lbianchi', @p0, 'N', 'N')", Cifrata("Vecchia.Pwd1"));
            using (Frm_Utenti frm = Schermate.Apri<Frm_Utenti>())
            {
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grd");
                Finestre.Seleziona(grd, "Login", "lbianchi");
                Schermate.ConRisposte(() => grd.CurrentRow.Cells["PasswordVista"].BeginEdit(), NuovaPassword("Nuova.Pwd2"));
                Schermate.Evento(frm, "btnSalvaRiga_Click");
                Schermate.NessunMessaggio();
            }

            Assert.Equal(Cifrata("Nuova.Pwd2"), db.Valore("SELECT Password FROM Utenti WHERE Login = 'lbianchi'"));
            Assert.Equal("S", db.Valore("SELECT ObbligoCambioPwd FROM Utenti WHERE Login = 'lbianchi'"));
        }

        /// <summary>"Import utenti" (ClsOperat) fa l'utente ANNA dall'operatore dell'Arc Proc: entra con il suo nome e deve cambiare la password.</summary>
        [Fact]
        public void UnOperatoreImportatoDalGestionaleEntraEDeveCambiareLaPassword()
        {
            // Builds the operator source: an OPERAT table holding ANNA, a license row, and a
            // connection ARCP1 flagged IsArcProc that points back to this same test database.
            // Insert must report one row.
            db.Esegui("CREATE TABLE OPERAT (OpNome VARCHAR(20))");
            db.Esegui("INSERT INTO OPERAT (OpNome) VALUES ('ANNA')");
            db.Esegui("INSERT INTO KEY_DatiLicenza (Id, Codice) VALUES (1, 'CLIENTE')");
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = "ARCP1", Descrizione = "Arc Proc", Server = DatabaseSchermate.Server, Login = DatabaseSchermate.Utente,
                Password = DatabaseSchermate.Password, DataBase = db.Nome, IsArcProc = true, TipoDatabase = "SQLSERVER" }.Insert());
            Assert.True(new ClsOperat().ImportUtenti("ARCP1", DatabaseSchermate.Login, "ADMIN"));

            bool amministratore, cambioPassword = false;
            // Logs in as ANNA with password ANNA. On failure, the collected screen messages become
            // the assert text. cambioPassword is returned by ref and must come back true.
            Assert.True(ClsSecurity.ValidaLoginBusinessFile("ANNA", "ANNA", DatabaseSchermate.Ditta, out amministratore, true, true, false,
                ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, ref cambioPassword), Schermate.Messaggi());
            Assert.True(cambioPassword);
        }
    }
}
