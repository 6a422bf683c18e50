/*
 * Tests the database creation behind CreaDataBaseBF. Each instance picks a fresh database name,
 * keeps the current Accessodb.ini bytes and creates a temporary folder; Dispose drops the
 * database, resets the cached connection string and puts the ini file back. The static helpers
 * NuovoNome, Crea and EliminaDatabase are shared with the other program fixtures, which build
 * their databases the same way. Being in the "Accessodb.ini" collection, these tests run one at a
 * time with the others that rewrite that file.
 */
using System;
using System.IO;
using System.Linq;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using Xunit;

namespace Tests.Programmi
{
    /// <summary>
    /// CreaDataBaseBF.exe: Frm_ParametriDB salva le cartelle iniziali e crea il database con ClsGestioneDB.CreaNuovoDatabase
    /// (lo schema dello script, alla versione del programma, con l'utente Admin); un database che esiste gia' non si ricrea.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class CreaDataBaseBFTests : IDisposable
    {
        /// <summary>
        /// Crea and EliminaDatabase both connect with these values; the drop goes through the
        /// master database.
        /// </summary>
        public const string Server = "127.0.0.1", Utente = "bf", Password = "bf";
        private readonly string nome = NuovoNome("bf_test_creadatabasebf");
        private readonly string fileIni = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
        /// <summary>
        /// Stays null when no ini existed before the test, so Dispose deletes the file rather than
        /// rewriting it.
        /// </summary>
        private readonly byte[] iniPrecedente;
        private readonly string cartella;

        public CreaDataBaseBFTests()
        {
            if (File.Exists(fileIni)) iniPrecedente = File.ReadAllBytes(fileIni);
            cartella = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), nome)).FullName;
            // Paired with GettMessaggiArray(true) at the start of Dispose.
            ClsGestioneMessaggi.SetMessaggiArray(true);
        }

        public void Dispose()
        {
            ClsGestioneMessaggi.GettMessaggiArray(true);
            // Uses its own connection to master, so it does not depend on the connection string
            // reset on the next line.
            EliminaDatabase(nome);
            TnetSql.ResetStringaConnessione();
            if (iniPrecedente != null) File.WriteAllBytes(fileIni, iniPrecedente);
            else File.Delete(fileIni);
            Directory.Delete(cartella, true);
        }

        /// <summary>Un nome di database nuovo per ogni prova (le connessioni restano in pool anche dopo DROP DATABASE).</summary>
        public static string NuovoNome(string prefisso)
        {
            // The GUID's first 8 hex digits, without dashes, are appended: for example prefix
            // bf_test_creadatabasebf gives bf_test_creadatabasebf_3f2a9c1e.
            return prefisso + "_" + Guid.NewGuid().ToString("N").Substring(0, 8);
        }

        /// <summary>Il database creato come lo crea CreaDataBaseBF (Frm_ParametriDB, pulsante Salva); Accessodb.ini punta a lui.</summary>
        public static bool Crea(string nome)
        {
            using (ClsGestioneDB gestioneDB = new ClsGestioneDB(null))
            {
                // Returns false when a database with this name already exists, as the second Crea
                // in the test shows.
                return gestioneDB.CreaNuovoDatabase(Server, nome, Utente, Password, "SQLSERVER");
            }
        }

        public static void EliminaDatabase(string nome)
        {
            using (var cn = new System.Data.SqlClient.SqlConnection(TnetSql.getStringaConnessione("SQLSERVER", Server, "master", Utente, Password)))
            {
                cn.Open();
                // IF EXISTS lets Dispose run even when the test failed before the database was
                // created.
                new System.Data.SqlClient.SqlCommand("DROP DATABASE IF EXISTS [" + nome + "]", cn).ExecuteNonQuery();
            }
        }

        private static string[] Messaggi()
        {
            // Only the descriptions are kept, so the assertions compare whole message texts.
            return ClsGestioneMessaggi.GetListaMessaggiErrore().Select(m => m.Descrizione).ToArray();
        }

        [Fact]
        public void CreaIlDatabaseAllaVersioneDelProgrammaESalvaLeCartelleIniziali()
        {
            string indicizzati = Directory.CreateDirectory(Path.Combine(cartella, "Indicizzati")).FullName;
            string aggiornamenti = Directory.CreateDirectory(Path.Combine(cartella, "Aggiornamenti")).FullName;
            ClsGestioneDB gestioneDB = new ClsGestioneDB(null);

            // The base settings are saved before the database exists; the folder settings are
            // saved after it, since they are then read back through Utenti and Parametri.
            Assert.True(gestioneDB.SalvaImpostazioniIniziali(cartella, indicizzati, aggiornamenti));
            Assert.True(Crea(nome), string.Join(Environment.NewLine, Messaggi()));
            Assert.True(gestioneDB.SalvaImpostazioniInizialiCartelleDb(cartella, indicizzati, aggiornamenti));

            // Creation must leave exactly one message, the success text.
            Assert.Equal(new[] { "Database creato correttamente." }, Messaggi());
            foreach (string nomeCartella in new[] { "Sorgente", "Scollegati", "Reindicizzati", "Modificati" })
                Assert.True(Directory.Exists(Path.Combine(cartella, nomeCartella)), nomeCartella);
            Assert.True(ClsFramework.IsVersionedatabaseCorretta());
            // The expected path is joined with a backslash, not with Path.Combine.
            Assert.Equal(cartella + @"\Sorgente", Utenti.GetByPk("Admin").CartellaSorgente);
            Parametri parametri = Parametri.GetAllCollection()[0];
            Assert.Equal(aggiornamenti, parametri.CartellaAggiornamenti);
            Assert.Equal(indicizzati, parametri.PathBaseFileIndicizzati);
            Assert.Equal("S", parametri.AggiornamentiAutomatici);

            // Frm_ParametriIniziali: le cartelle dell'utente admin scelte una per una
            string[] sotto = new[] { "Sorgente", "Scollegati", "Reindicizzati", "Modificati" }.Select(c => Path.Combine(cartella, c)).ToArray();
            // The six-argument overload sets each admin folder on its own; the last argument is
            // left empty.
            Assert.True(gestioneDB.SalvaImpostazioniIniziali(sotto[0], sotto[1], sotto[2], sotto[3], indicizzati, ""));
            Utenti admin = Utenti.GetByPk("Admin");
            Assert.Equal(sotto, new[] { admin.CartellaSorgente, admin.CartellaScollegati, admin.CartellaReindicizzati, admin.CartellaModificati });

            // un secondo Salva con lo stesso nome non ricrea il database
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            // After the message list is cleared, a second creation with the same name fails and
            // leaves one message naming the database.
            Assert.False(Crea(nome));
            Assert.Equal(new[] { "Il database " + nome + " è già esistente! Scegliere un altro nome di database." }, Messaggi());
        }
    }
}
