using System;
using System.Diagnostics;
using System.Windows.Forms;
using GestoreMessaggi;
using MidaNix;
using Telerik.WinControls.UI;
using Utility;
using Xunit;

namespace Tests.Programmi
{
    public class DatabaseMidaNix : DatabaseDiProva
    {
        public DatabaseMidaNix() : base("bf_test_midanix") { }
    }

    /// <summary>
    /// MidaNix.exe /u /a /s: FrmAggiornaBf lancia AggiornaDataBaseBF.exe /s e ne legge il codice di uscita e la riga $$messaggio$$;
    /// su un database gia' alla versione corrente AggiornaDataBaseBF esce con l'avviso (-2) e il passaggio e' segnato "Avviso".
    /// </summary>
    [Collection("Accessodb.ini")]
    public class MidaNixTests : IClassFixture<DatabaseMidaNix>
    {
        [Fact]
        public void LAvvisoDiAggiornaDataBaseBFFinisceNelPassaggio()
        {
            ClsGestioneMessaggi.SetMessaggiArray(true);
            string messaggi;
            using (FrmAggiornaBf frm = new FrmAggiornaBf())
            {
                // come Program.ElaboraParametriInput per /u /a /s
                frm.Param_NuovaInstallazione = false;
                frm.Param_AggiornaDb = true;
                frm.Param_InstallazioneStandard = true;
                frm.Show();

                RadButton fine = Finestre.Trova<RadButton>(frm, "BtnFine");
                Stopwatch attesa = Stopwatch.StartNew();
                while (!fine.Enabled && attesa.Elapsed < TimeSpan.FromMinutes(3)) { Application.DoEvents(); System.Threading.Thread.Sleep(50); }
                Assert.True(fine.Enabled);

                RadGridView passaggi = Finestre.Trova<RadGridView>(frm, "GridPassaggi");
                Assert.Equal(1, passaggi.Rows.Count);
                Assert.Equal("Aggiornamento del database...completato", passaggi.Rows[0].Cells[0].Value);
                Assert.Equal("Avviso", passaggi.Rows[0].Cells[1].Value);
                Assert.NotEqual("Nessuno", Convert.ToString(passaggi.Rows[0].Cells[2].Value));
                Assert.DoesNotContain("$$", Convert.ToString(passaggi.Rows[0].Cells[2].Value));
                messaggi = ClsGestioneMessaggi.GettMessaggiArray(true);
            }
            Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.OPERAZIONE_BF_TERMINATA), messaggi);
        }
    }
}
