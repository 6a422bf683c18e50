using System;
using System.Threading;
using DB;
using Tests.Programmi;
using Tests.Sdk;
using Utility;
using Xunit;

namespace Tests.DB
{
    public class DatabaseGdprLog : DatabaseDiProva
    {
        public DatabaseGdprLog() : base("bf_test_db_gdprlog") { }
    }

    /// <summary>
    /// GDPR_Log.InsertLog, la via di ogni registrazione del log GDPR: il record porta il nome del PC e l'id della macchina
    /// (la matricola del volume di sistema, 8 cifre esadecimali come la da' Windows).
    /// </summary>
    [Collection("Accessodb.ini")]
    public class GdprLogTests : IClassFixture<DatabaseGdprLog>
    {
        [Fact]
        public void IlLogRegistraIlPcELaMacchina()
        {
            ProgrammaElreVan.Avvia(); // il log scrive il nome del programma che lo chiama (l'assembly d'ingresso)
            Assert.Equal(1, GDPR_Log.InsertLog(ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, "Admin", "DEFAULT", ClsStrutture.enumEventoLog.LOGIN, ""));

            GDPR_Log log = GDPR_Log.GetByPk(1);
            Assert.Equal("LOGIN", log.Evento);
            Assert.Equal(Environment.MachineName, log.NomePC);
            Assert.Matches("^[0-9A-F]{8}$", log.IdMacchina);
        }

        /// <summary>Il filtro "diverso da" una data trova i record degli altri giorni e non quelli del giorno dato.</summary>
        [Fact]
        public void IlFiltroDiversoDaUnaDataTrovaGliAltriGiorni()
        {
            ProgrammaElreVan.Avvia();
            Assert.Equal(1, GDPR_Log.InsertLog(ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, "Admin", "DEFAULT", ClsStrutture.enumEventoLog.LOGIN, ""));

            Assert.Empty(GDPR_Log.GetAllFiltro("*", "*", "", "*", "-1", "*", "*", "*", DateTime.Today, TipoFiltro.AddWhereDiverso, DateTime.MinValue));
            Assert.NotEmpty(GDPR_Log.GetAllFiltro("*", "*", "", "*", "-1", "*", "*", "*", DateTime.Today.AddDays(-1), TipoFiltro.AddWhereDiverso, DateTime.MinValue));
        }

        /// <summary>Due client che scrivono il log nello stesso momento: nessuna voce va persa per un id preso dall'altro.</summary>
        [Fact]
        public void DueClientInsiemeNonPerdonoVoci()
        {
            ProgrammaElreVan.Avvia();
            int prima = GDPR_Log.GetMax();
            int[] esiti = new int[40];
            Thread[] client = new Thread[2];
            for (int c = 0; c < client.Length; c++)
            {
                int primo = c;
                client[c] = new Thread(() =>
                {
                    for (int i = primo; i < esiti.Length; i += 2)
                        esiti[i] = GDPR_Log.InsertLog(ClsStrutture.enumTipoProvenienzaLog.INTERFACCIA, "Admin", "DEFAULT", ClsStrutture.enumEventoLog.LOGIN, "");
                });
                client[c].Start();
            }
            foreach (Thread t in client)
                t.Join();

            Assert.All(esiti, e => Assert.Equal(1, e));
            Assert.Equal(prima + esiti.Length, GDPR_Log.GetMax());
        }
    }
}
