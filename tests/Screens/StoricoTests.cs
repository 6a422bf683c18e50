using System;
using System.Data;
using System.IO;
using System.Reflection;
using DB;
using GestoreMessaggi;
using Utility;
using Telerik.WinControls.UI;
using TelerikWinFormGriglie;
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
                Finestre.Seleziona(grd, "CodiceBackUp", "STORICO 2020");
                Schermate.Evento(frm, "grdElencoBackUp_DoubleClick");
                Assert.Equal(db.Nome, Finestre.Trova<RadMaskedEditBox>(frm, "txtConnessioniDATABASE").Text);
                Assert.Equal("/srv/storico", Finestre.Trova<RadMaskedEditBox>(frm, "txtBackUpCartellaIndicizzati").Text);
                Schermate.NessunMessaggio();

                Schermate.Evento(frm, "btnConnessione_Click"); // la prova della connessione dello storico riesce
                Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err_302), Schermate.Messaggi());
            }
        }

        // lo storico dei file di un documento firmato e marcato: il .p7m e il .tsd vanno nella cartella dello storico, ciascuno col suo nome
        [Fact]
        public void StoricizzaIlFileFirmatoEQuelloMarcato()
        {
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
                documenti.Rows.Add("1.pdf", "S");

                object[] argomenti = { "Contratti", storico, "", documenti, archivio, firmati };
                Assert.True((bool)typeof(BackUpStorico).GetMethod("SpostaFile", BindingFlags.NonPublic | BindingFlags.Static).Invoke(null, argomenti), (string)argomenti[2]);
                Assert.Equal("p7m", File.ReadAllText(Path.Combine(storico, "1.pdf.p7m")));
                Assert.Equal("tsd", File.ReadAllText(Path.Combine(storico, "1.pdf.tsd")));
            }
            finally
            {
                Directory.Delete(cartella, true);
            }
        }
    }
}
