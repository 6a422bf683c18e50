using System;
using System.IO;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using Xunit;

namespace Tests.Programmi
{
    /// <summary>Il database di AggiornaDataBaseBFTests, creato da CreaDataBaseBF e tolto alla fine; Accessodb.ini torna com'era.</summary>
    public class DatabaseAggiornaDataBaseBF : IDisposable
    {
        public readonly string Nome = CreaDataBaseBFTests.NuovoNome("bf_test_aggiornadatabasebf");
        private readonly string fileIni = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
        private readonly byte[] iniPrecedente;

        public DatabaseAggiornaDataBaseBF()
        {
            if (File.Exists(fileIni)) iniPrecedente = File.ReadAllBytes(fileIni);
            ClsGestioneMessaggi.SetMessaggiArray(true);
            Assert.True(CreaDataBaseBFTests.Crea(Nome), ClsGestioneMessaggi.GettMessaggiArray(true));
        }

        public void Dispose()
        {
            CreaDataBaseBFTests.EliminaDatabase(Nome);
            TnetSql.ResetStringaConnessione();
            if (iniPrecedente != null) File.WriteAllBytes(fileIni, iniPrecedente);
            else File.Delete(fileIni);
        }
    }

    /// <summary>
    /// AggiornaDataBaseBF.exe /s: aggiorna senza finestre il database di Accessodb.ini (creato da CreaDataBaseBF) alla versione
    /// del programma e restituisce i codici del suo Main: 1 aggiornato; -2 con l'errore tra $$ se il database e' gia' alla versione.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class AggiornaDataBaseBFTests : IClassFixture<DatabaseAggiornaDataBaseBF>
    {
        /// <summary>Il Main del programma con la riga di comando "/s"; restituisce il codice d'uscita e quanto scrive sulla console.</summary>
        private static int AggiornaSilente(out string console)
        {
            var tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
            TextWriter consolePrecedente = Console.Out;
            var uscita = new StringWriter();
            Console.SetOut(uscita);
            try
            {
                return (int)typeof(AggiornaDataBaseBF.Frm_AggiornaDB).Assembly.EntryPoint.Invoke(null, new object[] { new[] { "/s" } });
            }
            finally
            {
                Console.SetOut(consolePrecedente);
                ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
                console = uscita.ToString();
            }
        }

        private static double Versione()
        {
            double versione;
            Assert.True(ClsFramework.TrovaVersioneDatabase(out versione));
            return versione;
        }

        [Fact]
        public void AggiornaUnDatabaseDiVersionePrecedente()
        {
            TnetSql.ExecuteNonQuery("UPDATE Parametri SET Versione = 80330");

            string console;
            Assert.Equal(1, AggiornaSilente(out console));

            Assert.Equal("", console);
            Assert.Equal(ClsFramework.Versione_Double(), Versione());
        }

        [Fact]
        public void UnDatabaseGiaAllaVersioneDaMenoDueEIlMessaggio()
        {
            string console;
            Assert.Equal(-2, AggiornaSilente(out console));

            Assert.StartsWith("$$Il database è già aggiornato alla versione 8.4.0", console);
            Assert.EndsWith("$$" + Environment.NewLine, console);
            Assert.Equal(ClsFramework.Versione_Double(), Versione());
        }
    }
}
