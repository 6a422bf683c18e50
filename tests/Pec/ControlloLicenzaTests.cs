using System;
using System.Diagnostics;
using System.IO;
using System.Linq;
using DB;
using GestoreMessaggi;
using Utility;
using Xunit;

namespace Tests.Pec
{
    /// <summary>
    /// I lavori da riga di comando che chiedono la licenza prima di partire (NordaRio, il batch di AlneNex), lanciati come li lancia
    /// lo schedulatore sul database di prova: senza licenza si fermano al controllo e lo scrivono nel loro log. Il batch di AlneNex
    /// gira nel processo dei test, con i messaggi raccolti invece che mostrati (la lettura della licenza mancante apre un avviso).
    /// </summary>
    [Collection("Pec")]
    public class ControlloLicenzaTests
    {
        private readonly string cartellaLog = Directory.CreateDirectory(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "Log")).FullName;

        public ControlloLicenzaTests(DatabasePec database)
        {
            ClsSecurityDB.SetParametriConnectionString("SQLSERVER", DatabasePec.Server, database.NomeDb, DatabasePec.UtenteDb, DatabasePec.PasswordDb, "SQLSERVER");
            TnetSql.ResetStringaConnessione();
        }

        /// <summary>Il programma in un processo suo (mono), dalla cartella dei binari, come lo lancia lo schedulatore.</summary>
        private static void Esegui(string programma, params string[] argomenti)
        {
            var avvio = new ProcessStartInfo("mono", "\"" + programma + "\" " + string.Join(" ", argomenti.Select(a => "\"" + a + "\"")))
            {
                WorkingDirectory = AppDomain.CurrentDomain.BaseDirectory, UseShellExecute = false
            };
            using (Process processo = Process.Start(avvio))
            {
                bool terminato = processo.WaitForExit(120000);
                if (!terminato) processo.Kill();
                Assert.True(terminato, programma + " non termina");
            }
        }

        [Fact]
        public void NordaRioSenzaLicenzaNonEntraENonLeggeLeNotifiche()
        {
            Esegui("NordaRio.exe", "Admin", DatabasePec.Ditta);

            string log = File.ReadAllText(Path.Combine(cartellaLog, "VELTADEX_FE_Controlla_Notifiche.log"));
            Assert.Contains("Attenzione login non effettuato.", log);
        }

        [Fact]
        public void IlBatchDiAlneNexSenzaIlModuloPecScriveIlRifiutoNelLog()
        {
            string parametri = Path.Combine(Path.GetTempPath(), "parametri_mail_pec_" + Guid.NewGuid().ToString("N") + ".xml");
            File.WriteAllText(parametri, "<parametri_mail_pec><utente>Admin</utente><cod_ditta>DEFAULT</cod_ditta><cartella_appoggio>" + Path.GetTempPath() +
                "</cartella_appoggio><cartella_log>" + cartellaLog + "</cartella_log><mail_esistente>I</mail_esistente><giornirecupero>7</giornirecupero></parametri_mail_pec>");
            DateTime inizio = DateTime.Now.AddSeconds(-1);
            ClsStrutture.enumMessaggeType tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore;
            try
            {
                DatabasePec.Lancia("AlneNex.exe", parametri);
            }
            finally
            {
                ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
                File.Delete(parametri);
            }

            string log = new DirectoryInfo(cartellaLog).GetFiles("ErroriStartBatch_*.txt").Where(f => f.LastWriteTime >= inizio).OrderBy(f => f.LastWriteTime).Select(f => File.ReadAllText(f.FullName)).LastOrDefault();
            Assert.NotNull(log);
            Assert.Contains("LOG ELABORAZIONE BATCH NON LANCIATA CORRETTAMENTE", log);
            Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.errAccessoModuliHw), log);
        }
    }
}
