/*
 * Checks two windows of the RegistrazioneBF program against a test database from the
 * DatabaseRegistrazione class fixture: the licence registration form and the connection parameters
 * form. Program messages are collected from the constructor to Dispose. The tests compare them
 * with the texts returned by clsErrori.GetErrorDescription, then check what the form left in the
 * database or in Accessodb.ini. The "Accessodb.ini" collection makes xUnit run this class one at a
 * time with the other classes that rewrite that file.
 */
using System;
using System.IO;
using System.Windows.Forms;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using RegistrazioneBF;
using Telerik.WinControls.UI;
using Utility;
using Xunit;

namespace Tests.Programmi
{
    public class DatabaseRegistrazione : DatabaseDiProva
    {
        public DatabaseRegistrazione() : base("bf_test_registrazione") { }
    }

    /// <summary>
    /// RegistrazioneBF.exe: Frm_Registrazione rifiuta un file di licenza che non supera i controlli (non scrive nulla sul database
    /// e resta aperta); Frm_ParametriConnessione salva i parametri di connessione in Accessodb.ini e li ripristina dal file.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class RegistrazioneBFTests : IClassFixture<DatabaseRegistrazione>, IDisposable
    {
        private readonly DatabaseRegistrazione db;

        public RegistrazioneBFTests(DatabaseRegistrazione db)
        {
            this.db = db;
            // Turned on again for each test, since xUnit builds a new instance per test; Dispose
            // reads the collected array back.
            ClsGestioneMessaggi.SetMessaggiArray(true);
        }

        public void Dispose()
        {
            ClsGestioneMessaggi.GettMessaggiArray(true);
        }

        [Fact]
        public void UnFileDiLicenzaInventatoERifiutato()
        {
            // A fixed name in the temp folder; the finally block deletes the file even when an
            // assertion fails.
            string file = Path.Combine(Path.GetTempPath(), "licenza_inventata.dat");
            // One KEY:value pair per line. VEP takes the running version from
            // ClsFramework.Versione_StringConPunto, while the CHECK and KEYCLI values are
            // invented.
            File.WriteAllLines(file, new[]
            {
                "RSC:Cliente di prova", "PIC:01234567890", "COC:Torino", "PRC:TO",
                "RSR:Rivenditore di prova", "PIR:09876543210", "COR:Milano", "PRR:MI",
                "VEP:" + ClsFramework.Versione_StringConPunto(), "LIM:BF01(5)", "DAS:31/12/2099",
                "CHECK:0123456789ABCDEF", "KEYCLI:INVENTATA"
            });
            try
            {
                using (Frm_Registrazione frm = new Frm_Registrazione())
                {
                    frm.Show();
                    Application.DoEvents();
                    // The form fills in the computer name from the machine it runs on.
                    Assert.Equal(Environment.MachineName, Finestre.Trova<RadTextBox>(frm, "edNomeComputer").Text);

                    Finestre.Trova<RadTextBox>(frm, "edFileLicenza").Text = file;
                    // Elabora is an item of the radMenuMetadato menu strip; Finestre.Premi clicks
                    // it directly.
                    Finestre.Premi(frm, "radMenuMetadato", "btnElabora");

                    // The file is rejected: the form stays visible and reports exit code 1.
                    Assert.True(frm.Visible);
                    Assert.Equal(1, frm.exitCode);
                }
                string messaggi = ClsGestioneMessaggi.GettMessaggiArray(true);
                Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.FRAMEWORK_LICENZANONVALIDA), messaggi);
                Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ECO_Errore0885), messaggi);
                // Nothing from the licence was written: both licence tables in the shared fixture
                // database are empty.
                Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM KEY_DatiLicenza"));
                Assert.Equal(0, db.Conta("SELECT COUNT(*) FROM KEY_ModuliAcquistati"));
            }
            finally
            {
                File.Delete(file);
            }
        }

        [Fact]
        public void SenzaFileDiLicenzaNonElaboraNulla()
        {
            using (Frm_Registrazione frm = new Frm_Registrazione())
            {
                frm.Show();
                Application.DoEvents();
                // Elabora is pressed with the licence path left empty.
                Finestre.Premi(frm, "radMenuMetadato", "btnElabora");
                Assert.Equal(1, frm.exitCode);
            }
            // This case raises a different message, ECO_Errore0371, with the same exit code 1.
            Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ECO_Errore0371), ClsGestioneMessaggi.GettMessaggiArray(true));
        }

        [Fact]
        public void IParametriDiConnessioneSiSalvanoESiRipristinano()
        {
            using (Frm_ParametriConnessione frm = new Frm_ParametriConnessione())
            {
                frm.Show();
                Application.DoEvents();
                // The assertions expect the server and database name that the fixture's database
                // setup stored in Accessodb.ini.
                RadMaskedEditBox server = Finestre.Trova<RadMaskedEditBox>(frm, "txtServer"), database = Finestre.Trova<RadMaskedEditBox>(frm, "txtDATABASE");
                Assert.Equal(DatabaseDiProva.Server, server.Text);
                Assert.Equal(db.Nome, database.Text);
                Assert.Equal("SQLSERVER", Finestre.Trova<RadDropDownList>(frm, "cmbTipoDB").SelectedValue);

                // Ripristina rilegge Accessodb.ini
                database.Text = "altro_database";
                Finestre.Premi(frm, "radMenu", "btnRipristina");
                // The edited name is discarded and the stored name comes back.
                Assert.Equal(db.Nome, database.Text);

                // Salva prova la connessione e scrive Accessodb.ini
                Finestre.Trova<RadMaskedEditBox>(frm, "txtUTENTE").Text = DatabaseDiProva.Utente;
                Finestre.Trova<RadTextBox>(frm, "txtPASSWORD").Text = DatabaseDiProva.Password;
                server.Text = "localhost";
                Finestre.Premi(frm, "radMenu", "btnSalva");
                // A successful save hides the form.
                Assert.False(frm.Visible);
            }
            string tipo, srv, nomeDb, utente, password;
            // Reads back the stored parameters. They must match the values typed in, with the
            // database name unchanged.
            Assert.True(ClsFramework.GetParametriConnectionString(out tipo, out srv, out nomeDb, out utente, out password));
            Assert.Equal(new[] { "SQLSERVER", "localhost", db.Nome, DatabaseDiProva.Utente, DatabaseDiProva.Password }, new[] { tipo, srv, nomeDb, utente, password });
            Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MODIFICA_PARAMETRI_CONNESSIONE_SUCCESS), ClsGestioneMessaggi.GettMessaggiArray(true));
        }
    }
}
