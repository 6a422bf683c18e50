/*
 * Runs TnetSql against a database of its own that the DatabaseTnetSql fixture creates once for the
 * class. Single statements go through ExecuteNonQuery, ExecuteScalar and ExecuteReader. Batches go
 * through TnetSqlCommandCollection and ExecuteTransaction, and the tests check that a batch
 * commits whole, leaves no rows when one command fails, and leaves none in simulation mode. The
 * Accessodb.ini collection keeps these tests from running in parallel with other classes in that
 * collection.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using Tests.Programmi;
using Xunit;

namespace Tests.DB
{
    public class DatabaseTnetSql : DatabaseDiProva
    {
        /// <summary>
        /// Passes the database name to DatabaseDiProva; all tests of the class share this one
        /// database through IClassFixture.
        /// </summary>
        public DatabaseTnetSql() : base("bf_test_tnetsql") { }
    }

    /// <summary>TnetSql sul database del programma (MariaDB): lettura, scrittura e transazioni sulla tabella Ditte.</summary>
    [Collection("Accessodb.ini")]
    public class TnetSqlTests : IClassFixture<DatabaseTnetSql>
    {
        /// <summary>
        /// Returns the command unexecuted, so it can go either straight to ExecuteNonQuery or into
        /// a transaction collection.
        /// </summary>
        private static SqlCommand Inserisci(string codice, string descrizione)
        {
            SqlCommand cmd = new SqlCommand("INSERT INTO Ditte (Codice, Descrizione) VALUES (@codice, @descrizione)");
            cmd.Parameters.AddWithValue("@codice", codice);
            cmd.Parameters.AddWithValue("@descrizione", descrizione);
            return cmd;
        }

        /// <summary>
        /// Returns what ExecuteScalar gives for the code; the tests expect null when no row
        /// matches.
        /// </summary>
        private static object Descrizione(string codice)
        {
            SqlCommand cmd = new SqlCommand("SELECT Descrizione FROM Ditte WHERE Codice = @codice");
            cmd.Parameters.AddWithValue("@codice", codice);
            return TnetSql.ExecuteScalar(cmd);
        }

        [Fact]
        public void LaRigaScrittaSiRilegge()
        {
            // ExecuteNonQuery returns the number of affected rows, so one insert gives 1.
            Assert.Equal(1, TnetSql.ExecuteNonQuery(Inserisci("LETTA", "Ditta letta")));
            DataTable dt = TnetSql.ExecuteReader("SELECT Codice, Descrizione FROM Ditte WHERE Codice = 'LETTA'");
            Assert.Equal("Ditta letta", ((DataRow)Assert.Single(dt.Rows))["Descrizione"]);
        }

        [Fact]
        public void LaTransazioneScriveTutteLeRigheOppureNessuna()
        {
            TnetSqlCommandCollection riuscita = new TnetSqlCommandCollection();
            riuscita.AddCommand(Inserisci("TR1", "Prima"));
            riuscita.AddCommand(Inserisci("TR2", "Seconda"));
            // Both inserts run in one transaction; reading TR2 afterwards shows the batch was
            // committed.
            TnetSql.ExecuteTransaction(riuscita);
            Assert.Equal("Seconda", Descrizione("TR2"));

            TnetSqlCommandCollection fallita = new TnetSqlCommandCollection();
            fallita.AddCommand(Inserisci("TR3", "Terza"));
            // TR1 was already written by the first batch, so this second insert fails on the
            // duplicate key. TR3, inserted earlier in the same batch, must then be rolled back.
            // The test relies on Codice being unique in Ditte.
            fallita.AddCommand(Inserisci("TR1", "Chiave doppia"));
            Assert.Throws<Exception>(() => TnetSql.ExecuteTransaction(fallita));
            Assert.Null(Descrizione("TR3"));
        }

        [Fact]
        public void LaSimulazioneNonLasciaRighe()
        {
            TnetSqlCommandCollection simulata = new TnetSqlCommandCollection();
            simulata.AddCommand(Inserisci("SIM", "Simulata"));
            // The true flag runs the batch as a simulation; the row it inserts must not remain
            // afterwards.
            TnetSql.ExecuteTransaction(simulata, true);
            Assert.Null(Descrizione("SIM"));
        }

        [Fact]
        public void LaTransazioneScriveUnSiNoNonIndicato()
        {
            SqlCommand cmd = new SqlCommand("INSERT INTO FE_Parametri (DittaImprontaInf, Cedente_Organiz_Presente) VALUES (@ditta, @presente)");
            cmd.Parameters.AddWithValue("@ditta", "SINONULL");
            // Added with an explicit SqlDbType.Bit because a DBNull value gives AddWithValue no
            // type to infer.
            cmd.Parameters.Add("@presente", SqlDbType.Bit).Value = DBNull.Value;
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            coll.AddCommand(cmd);
            TnetSql.ExecuteTransaction(coll);
            // Convert.ToInt32 turns the boxed COUNT result into an int before comparing it with 1.
            Assert.Equal(1, Convert.ToInt32(TnetSql.ExecuteScalar(new SqlCommand("SELECT COUNT(*) FROM FE_Parametri WHERE DittaImprontaInf = 'SINONULL' AND Cedente_Organiz_Presente IS NULL"))));
        }
    }
}
