using System;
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
    }
}
