/*
 * Exercises ClsSecurityDB against the real connection file at PATH_APPLICAZIONE plus
 * NOME_FILE_CONN, not a per-test copy. The constructor backs up any existing file and Dispose puts
 * it back or deletes what the test wrote. Each test therefore starts from the machine's own file
 * and leaves it as found. The "Accessodb.ini" collection keeps these tests from running in
 * parallel with other classes in the same collection, which rely on the same file.
 */
using System;
using System.IO;
using DB;
using Xunit;

namespace Tests.DB
{
    /// <summary>
    /// Il file di connessione Accessodb.ini: ClsSecurityDB.SetParametriConnectionString lo scrive (cinque righe cifrate TIPO:valore),
    /// GetParametriConnectionString rilegge gli stessi valori; un file mancante e' segnalato con false.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class ConnessioneDbTests : IDisposable
    {
        private readonly string fileIni = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
        private readonly string copia;

        public ConnessioneDbTests()
        {
            if (File.Exists(fileIni))
            {
                // GetTempFileName already creates an empty file, which is why the Copy passes
                // overwrite true.
                copia = Path.GetTempFileName();
                File.Copy(fileIni, copia, true);
            }
        }

        public void Dispose()
        {
            // A null copia means no file existed before the test. The else branch removes any file
            // the test created, so no test inherits one.
            if (copia != null)
            {
                File.Copy(copia, fileIni, true);
                File.Delete(copia);
            }
            else if (File.Exists(fileIni))
            {
                File.Delete(fileIni);
            }
        }

        [Fact]
        public void I_parametri_scritti_si_rileggono_uguali()
        {
            // The password holds ':' (the separator of the TIPO:valore lines), ';' and a non-ASCII
            // letter. The round trip must bring all of them back unchanged.
            Assert.True(ClsSecurityDB.SetParametriConnectionString("SQLSERVER", @"127.0.0.1\SQL", "BusinessFile", "sa", "p@ss:w0rd;è", "SQLSERVER"));

            Assert.True(ClsSecurityDB.GetParametriConnectionString(out string tipoDB, out string server, out string db, out string utente, out string password));
            Assert.Equal("SQLSERVER", tipoDB);
            Assert.Equal(@"127.0.0.1\SQL", server);
            Assert.Equal("BusinessFile", db);
            Assert.Equal("sa", utente);
            Assert.Equal("p@ss:w0rd;è", password);
        }

        [Fact]
        public void Il_file_ha_cinque_righe_senza_valori_in_chiaro()
        {
            // The return value is ignored here; the assertions look only at the written file.
            ClsSecurityDB.SetParametriConnectionString("SQLSERVER_INTSEC", "server1", "archivio", "utente1", "segreta", "SQLSERVER_INTSEC");

            string[] righe = File.ReadAllLines(fileIni);
            Assert.Equal(5, righe.Length);
            foreach (string riga in righe)
            {
                Assert.DoesNotContain("server1", riga);
                Assert.DoesNotContain("segreta", riga);
                // The type value "SQLSERVER_INTSEC" also contains "SERVER", so this check fails if
                // either the type or a plain SERVER label appears in any line.
                Assert.DoesNotContain("SERVER", riga);
            }
        }

        [Fact]
        public void Una_nuova_scrittura_sostituisce_i_valori_precedenti()
        {
            ClsSecurityDB.SetParametriConnectionString("SQLSERVER", "vecchio", "db1", "u1", "p1", "SQLSERVER");
            // After two writes the file must still have five lines. The second write replaces the
            // first five instead of appending to them.
            ClsSecurityDB.SetParametriConnectionString("SQLSERVER", "nuovo", "db2", "u2", "p2", "SQLSERVER");

            Assert.True(ClsSecurityDB.GetParametriConnectionString(out _, out string server, out string db, out string utente, out string password));
            Assert.Equal("nuovo", server);
            Assert.Equal("db2", db);
            Assert.Equal("u2", utente);
            Assert.Equal("p2", password);
            Assert.Equal(5, File.ReadAllLines(fileIni).Length);
        }

        [Fact]
        public void Il_file_mancante_e_segnalato()
        {
            if (File.Exists(fileIni))
            {
                File.Delete(fileIni);
            }

            // On a missing file the out values are empty strings rather than null, as the server
            // assertion shows.
            Assert.False(ClsSecurityDB.GetParametriConnectionString(out _, out string server, out _, out _, out _));
            Assert.Equal(string.Empty, server);
        }

        [Fact]
        public void Il_file_danneggiato_non_da_parametri_e_viene_riscritto()
        {
            // Neither line is in the encrypted form, and the second imitates a plain TIPO:valore
            // line.
            File.WriteAllLines(fileIni, new[] { "riga danneggiata", "SERVER:in chiaro" });

            // Nessuna riga si decifra: la lettura non trova parametri e riscrive il file nel formato cifrato (cinque righe vuote).
            Assert.True(ClsSecurityDB.GetParametriConnectionString(out string tipoDB, out string server, out string db, out string utente, out string password));
            // Concatenating the five values yields an empty string only if each is null or empty.
            Assert.Equal(string.Empty, tipoDB + server + db + utente + password);
            Assert.Equal(5, File.ReadAllLines(fileIni).Length);
            // The second read goes through the rewritten file and must succeed, so the rewritten
            // form is itself a valid, readable file.
            Assert.True(ClsSecurityDB.GetParametriConnectionString(out _, out server, out _, out _, out _));
            Assert.Equal(string.Empty, server);
        }
    }
}
