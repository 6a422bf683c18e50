/*
 * Checks how the framework writes the Accessodb.ini connection file and reads it back. Each
 * instance copies the existing file's bytes, if there are any, and Dispose writes them back or
 * deletes the file, so the real file is left as it was found. The shared collection keeps the
 * classes in it from running in parallel on that file. Values go in through
 * SetParametriConnectionString and come back through GetParametriConnectionString or, through
 * LeggiParametriConnessione, the global g fields. A missing or unreadable file, or a SQL Server
 * entry with no user, leaves gTipoDB empty.
 */
using System;
using System.IO;
using DB;
using GestoreFramework;
using Xunit;

namespace Tests.Security
{
    /// <summary>
    /// Parametri di connessione letti dal framework: ClsFramework.SetParametriConnectionString scrive Accessodb.ini,
    /// GetParametriConnectionString e LeggiParametriConnessione rileggono gli stessi valori; un file mancante o rovinato,
    /// o parametri incompleti per il tipo di database, non danno una connessione.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class ConnessioneTests : IDisposable
    {
        /// <summary>
        /// This is the real file the framework uses, and the tests overwrite it in place.
        /// </summary>
        private readonly string fileConnessione = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
        private readonly byte[] filePrecedente;

        public ConnessioneTests()
        {
            // Stays null when there was no file, and Dispose then deletes whatever the test wrote.
            if (File.Exists(fileConnessione)) filePrecedente = File.ReadAllBytes(fileConnessione);
        }

        public void Dispose()
        {
            if (filePrecedente != null) File.WriteAllBytes(fileConnessione, filePrecedente);
            else File.Delete(fileConnessione);
        }

        [Fact]
        public void IParametriScrittiDalFrameworkSiRileggonoUguali()
        {
            // The password contains a colon, the separator used in the file's lines, and a space.
            // The test checks both survive the round trip unchanged.
            Assert.True(ClsFramework.SetParametriConnectionString("SQLSERVER", "127.0.0.1", "bf_prova", "utente_prova", "Pw:d1 segreta", "SQLSERVER"));

            string tipoDB, server, database, utente, password;
            Assert.True(ClsFramework.GetParametriConnectionString(out tipoDB, out server, out database, out utente, out password));
            Assert.Equal("SQLSERVER", tipoDB);
            Assert.Equal("127.0.0.1", server);
            Assert.Equal("bf_prova", database);
            Assert.Equal("utente_prova", utente);
            Assert.Equal("Pw:d1 segreta", password);
        }

        [Fact]
        public void LaLetturaImpostaIParametriGlobali()
        {
            ClsFramework.SetParametriConnectionString("SQLSERVER", "127.0.0.1", "bf_prova", "utente_prova", "segreta", "SQLSERVER");

            // A successful read fills the global gTipoDB, gNomeServer, gNomeDb, gUserid and
            // gPasswordDb fields.
            Assert.True(ClsFramework.LeggiParametriConnessione(string.Empty, false, false));
            Assert.Equal("SQLSERVER", ClsFramework.gTipoDB);
            Assert.Equal("127.0.0.1", ClsFramework.gNomeServer);
            Assert.Equal("bf_prova", ClsFramework.gNomeDb);
            Assert.Equal("utente_prova", ClsFramework.gUserid);
            Assert.Equal("segreta", ClsFramework.gPasswordDb);
        }

        [Fact]
        public void SenzaUtenteLaConnessioneSqlServerNonEValida()
        {
            ClsFramework.SetParametriConnectionString("SQLSERVER", "127.0.0.1", "bf_prova", "", "", "SQLSERVER");

            // Plain SQL Server with an empty user is refused, and the refused read leaves gTipoDB
            // empty.
            Assert.False(ClsFramework.LeggiParametriConnessione(string.Empty, false, false));
            Assert.Equal(string.Empty, ClsFramework.gTipoDB);
        }

        [Fact]
        public void LaSicurezzaIntegrataNonChiedeUtente()
        {
            // The integrated-security type is accepted with an empty user and password.
            ClsFramework.SetParametriConnectionString(ClsSecurityDB.TIPO_DB_SQL_SERVER_INTSEC, "127.0.0.1", "bf_prova", "", "", ClsSecurityDB.TIPO_DB_SQL_SERVER_INTSEC);

            Assert.True(ClsFramework.LeggiParametriConnessione(string.Empty, false, false));
            Assert.Equal(ClsSecurityDB.TIPO_DB_SQL_SERVER_INTSEC, ClsFramework.gTipoDB);
        }

        [Fact]
        public void FileMancanteNonDaUnaConnessione()
        {
            // File.Delete does not throw when the file is already gone.
            File.Delete(fileConnessione);

            string tipoDB, server, database, utente, password;
            Assert.False(ClsFramework.GetParametriConnectionString(out tipoDB, out server, out database, out utente, out password));
            Assert.False(ClsFramework.LeggiParametriConnessione(string.Empty, false, false));
            Assert.Equal(string.Empty, ClsFramework.gTipoDB);
        }

        [Fact]
        public void FileRovinatoNonDaUnaConnessione()
        {
            // Lines written in plain text, not in the form the framework writes, must be refused.
            File.WriteAllLines(fileConnessione, new[] { "questa riga non e' cifrata", "SERVER:in chiaro" });

            Assert.False(ClsFramework.LeggiParametriConnessione(string.Empty, false, false));
            Assert.Equal(string.Empty, ClsFramework.gTipoDB);
        }
    }
}
