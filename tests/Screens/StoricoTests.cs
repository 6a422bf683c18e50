/*
 * Tests the history screen and the BackUpStorico routines. The fixture stores a history entry
 * whose connection points at the test database itself. The screen test opens that entry and tests
 * its connection. The other tests call BackUpStorico directly: a private file move through
 * reflection, a lot backup that must fail and leave no backup transaction, and a restore of a
 * category whose field type differs between databases. CreaDbStorico builds the second database on
 * the same server; EliminaDbStorico clears the backup setting and drops it, and runs before each
 * creation as well as after.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Reflection;
using DB;
using GestoreMessaggi;
using Utility;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
using GestoreFramework;
using Tests.Programmi;
using Xunit;

namespace Tests.Screens
{
    public class DatabaseStorico : DatabaseSchermate
    {
        public DatabaseStorico() : base("bf_test_schermi_storico")
        {
            // uno storico fatto su questo stesso server
            Esegui("INSERT INTO BackUpStorico (IdBAckUp, CodiceBackUp, DataEsecuzione, Server, Login, Password, Db, TipoAutenticazione, CartellaBackupIndicizzati, DataInizio, DataFine) " +
                "VALUES (1, 'STORICO 2020', @p0, @p1, @p2, @p3, @p4, 'SQLSERVER', '/srv/storico', @p5, @p0)", new DateTime(2021, 1, 10), Server, Utente, Password, Nome, new DateTime(2020, 1, 1));
        }
    }

    /// <summary>
    /// frmImpostaNavigazione: elenca gli storici; il doppio click su uno ne mostra i dati e la connessione, che si prova.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class StoricoTests : IClassFixture<DatabaseStorico>
    {
        private readonly DatabaseStorico db;
        public StoricoTests(DatabaseStorico db) { this.db = db; }

        [Fact]
        public void MostraLoStoricoScelto()
        {
            using (frmImpostaNavigazione frm = Schermate.Apri<frmImpostaNavigazione>())
            {
                Schermate.NessunMessaggio();
                RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdElencoBackUp");
                // Selects the row by its CodiceBackUp, then runs the double-click handler that
                // fills the detail fields checked below.
                Finestre.Seleziona(grd, "CodiceBackUp", "STORICO 2020");
                Schermate.Evento(frm, "grdElencoBackUp_DoubleClick");
                Assert.Equal(db.Nome, Finestre.Trova<RadMaskedEditBox>(frm, "txtConnessioniDATABASE").Text);
                Assert.Equal("/srv/storico", Finestre.Trova<RadMaskedEditBox>(frm, "txtBackUpCartellaIndicizzati").Text);
                Schermate.NessunMessaggio();

                Schermate.Evento(frm, "btnConnessione_Click"); // la prova della connessione dello storico riesce
                // Success is read from the description of Err_302 among the collected messages.
                Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err_302), Schermate.Messaggi());
            }
        }

        // lo storico dei file di un documento firmato e marcato: il .p7m e il .tsd vanno nella cartella dello storico, ciascuno col suo nome
        [Fact]
        public void StoricizzaIlFileFirmatoEQuelloMarcato()
        {
            // A unique temporary folder per run, deleted in finally even when an assertion fails.
            string cartella = Path.Combine(Path.GetTempPath(), "bf_storico_" + Guid.NewGuid().ToString("N"));
            string archivio = Path.Combine(cartella, "archivio"), firmati = Path.Combine(cartella, "firmati"), storico = Path.Combine(cartella, "storico");
            Directory.CreateDirectory(archivio);
            Directory.CreateDirectory(firmati);
            try
            {
                File.WriteAllText(Path.Combine(archivio, "1.pdf"), "pdf");
                File.WriteAllText(Path.Combine(firmati, "1.pdf.p7m"), "p7m");
                File.WriteAllText(Path.Combine(firmati, "1.pdf.tsd"), "tsd");
                DataTable documenti = new DataTable();
                documenti.Columns.Add("PathFile");
                documenti.Columns.Add("FirmaDigitale");
                // One document whose FirmaDigitale is S; the plain file is in archivio and both
                // signed files are in firmati.
                documenti.Rows.Add("1.pdf", "S");

                // Passed as an array so that, if SpostaFile has a ref or out parameter there, its
                // value comes back in argomenti[2], used as the failure text.
                object[] argomenti = { "Contratti", storico, "", documenti, archivio, firmati };
                Assert.True((bool)typeof(BackUpStorico).GetMethod("SpostaFile", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, argomenti), (string)argomenti[2]);
                // The storico folder is never created by the test, so the call must create it and
                // place each file under its own name.
                Assert.Equal("p7m", File.ReadAllText(Path.Combine(storico, "1.pdf.p7m")));
                Assert.Equal("tsd", File.ReadAllText(Path.Combine(storico, "1.pdf.tsd")));
            }
            finally
            {
                Directory.Delete(cartella, true);
            }
        }
            // il lotto chiuso la cui cartella non si copia nello storico (vi e' gia' un suo file): lo storico si ferma e la transazione del lotto si chiude
        [Fact]
        public void LaCopiaFallitaDellaCartellaDelLottoChiudeLaTransazione()
        {
            string cartella = Path.Combine(Path.GetTempPath(), "bf_storico_" + Guid.NewGuid().ToString("N"));
            string firmati = Path.Combine(cartella, "lotti"), storico = Path.Combine(cartella, "storico");
            Directory.CreateDirectory(Path.Combine(firmati, "Lotto_L1"));
            Directory.CreateDirectory(Path.Combine(storico, "LOTTI", "Lotto_L1"));
            // Created before BackUpLotti because it sets the backup database whose connection and
            // transaction are checked afterwards.
            string dbStorico = CreaDbStorico();
            try
            {
                File.WriteAllText(Path.Combine(firmati, "Lotto_L1", "indice.xml"), "lotto");
                File.WriteAllText(Path.Combine(storico, "LOTTI", "Lotto_L1", "indice.xml"), "prima");
                // Points the lot base path at the temporary folder where Lotto_L1 was made.
                db.Esegui("UPDATE RALVENIA_Parametri SET PathBaseLottiFirmati = @p0", firmati);
                // A lot with Stato F and a closing date inside the range passed to BackUpLotti,
                // for company DEFAULT.
                db.Esegui("INSERT INTO AS_Lotti_Testata (Codice, CodiceDitta, CodDescrittivo, Stato, DataChiusura) VALUES (1, 'DEFAULT', 'L1', 'F', @p0)", new DateTime(2020, 6, 1));
                List<Documento> notifiche = new List<Documento>(), daCancellare = new List<Documento>();
                string errore, log = "";
                // Must return false; the lists and the log go by ref and the error comes back
                // through out.
                Assert.False(BackUpStorico.BackUpLotti("DEFAULT", storico, new DateTime(2020, 1, 1), new DateTime(2020, 12, 31), false, false, "STORICO 2020", ref notifiche, ref daCancellare, out errore, ref log));
                Assert.Contains("copia cartella di lotto", errore);
                // Both static backup fields are null, so the failing path ended the transaction
                // and released the connection.
                Assert.Null(TnetSql.TrConnBackUp);
                Assert.Null(TnetSql._cnConnBackUp);
            }
            finally
            {
                if (TnetSql._cnConnBackUp != null) TnetSql._cnConnBackUp.Dispose(); // la transazione rimasta aperta terrebbe il database
                EliminaDbStorico(dbStorico);
                // Removes the lot so that no other test in the class finds it.
                db.Esegui("DELETE FROM AS_Lotti_Testata");
                Directory.Delete(cartella, true);
            }
        }

        // un campo della categoria cambiato di tipo dopo lo storico, con un valore di default: il restore lo riporta col default
        [Fact]
        public void IlRestoreRiportaIlCampoCambiatoColSuoDefault()
        {
            string dbStorico = CreaDbStorico();
            try
            {
                // Current database: field Premio is numeric, with the default '0'.
                db.Esegui("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (20, 'Polizze')");
                db.Esegui("INSERT INTO StrutturaProspettive (CodScheda, NumCampo, Nome, Tipo, Lunghezza, ValDefault) VALUES (20, 1, 'CodiceDitta', 'A', 15, NULL), (20, 2, 'IdCampo', 'N', 0, NULL), (20, 3, 'Premio', 'N', 0, '0')");
                db.Esegui("CREATE TABLE [P_Polizze] ([CodiceDitta] NVARCHAR(15) NULL, [IdCampo] INT NOT NULL PRIMARY KEY, [Premio] INT NULL)");
                // History database: the same category, but Premio is text of length 10 and holds
                // 'cento', which cannot be converted to a number.
                EseguiNelloStorico("INSERT INTO TestataProspettiva (Codice, Descrizione) VALUES (20, 'Polizze')");
                EseguiNelloStorico("INSERT INTO StrutturaProspettive (CodScheda, NumCampo, Nome, Tipo, Lunghezza, ValDefault) VALUES (20, 1, 'CodiceDitta', 'A', 15, NULL), (20, 2, 'IdCampo', 'N', 0, NULL), (20, 3, 'Premio', 'A', 10, NULL)");
                EseguiNelloStorico("CREATE TABLE [P_Polizze] ([CodiceDitta] NVARCHAR(15) NULL, [IdCampo] INT NOT NULL PRIMARY KEY, [Premio] NVARCHAR(10) NULL)");
                EseguiNelloStorico("INSERT INTO [P_Polizze] VALUES ('DEFAULT', 1, 'cento')");

                string errore, log = "";
                Assert.True(BackUpStorico.RestoreCategorie(20, "DEFAULT", out errore, ref log), errore);
                // The restored row keeps its key and company, while Premio takes the current
                // default 0 instead of the text.
                Assert.Equal(1, db.Conta("SELECT COUNT(*) FROM [P_Polizze] WHERE [IdCampo] = 1 AND [CodiceDitta] = 'DEFAULT' AND [Premio] = 0"));
            }
            finally
            {
                EliminaDbStorico(dbStorico);
                db.Esegui("DROP TABLE IF EXISTS [P_Polizze]");
                // The restore may leave this work table behind; IF EXISTS drops it either way.
                db.Esegui("DROP TABLE IF EXISTS [tmpBackUpRestore]");
                db.Esegui("DELETE FROM StrutturaProspettive WHERE CodScheda = 20");
                db.Esegui("DELETE FROM TestataProspettiva WHERE Codice = 20");
            }
        }

        /// <summary>Il database dello storico, fatto come quello del programma, sullo stesso server; diventa il database di back up.</summary>
        private string CreaDbStorico()
        {
            // The fixture's database name plus _bk; any database already carrying that name is
            // dropped first.
            string nome = db.Nome + "_bk", errore;
            EliminaDbStorico(nome);
            // Created on the same server with the same credentials, then built by the
            // application's creation script.
            Assert.True(ClsSecurityDB.CreaNuovoDatabase(DatabaseStorico.Server, nome, DatabaseStorico.Utente, DatabaseStorico.Password, "SQLSERVER", false, out errore), errore);
            Assert.True(ClsSecurityDB.EseguiScriptSuDatabase(DatabaseStorico.Server, nome, DatabaseStorico.Utente, DatabaseStorico.Password, "SQLSERVER",
                ClsSecurityDB.PATH_APPLICAZIONE + "Crea database BusinessFile8_4_0.SQL", false, out errore), errore);
            Assert.True(ClsFramework.CreaConnessioneAlDb(false));
            ClsSecurityDB.SetDbBackUp(DatabaseStorico.Server, nome, DatabaseStorico.Utente, DatabaseStorico.Password, "SQLSERVER");
            return nome;
        }

        /// <summary>
        /// Clears the backup setting before dropping; it also works when the database is absent,
        /// because of IF EXISTS.
        /// </summary>
        private void EliminaDbStorico(string nome)
        {
            ClsSecurityDB.ResetDbBackUp();
            db.Esegui("DROP DATABASE IF EXISTS [" + nome + "]");
        }

        /// <summary>
        /// Runs one statement on the backup database through its stored connection string, on a
        /// connection the using block closes.
        /// </summary>
        private static void EseguiNelloStorico(string sql)
        {
            using (SqlConnection cn = new SqlConnection(TnetSql._strConnBackUp))
            {
                cn.Open();
                new SqlCommand(sql, cn).ExecuteNonQuery();
            }
        }
    }
}
