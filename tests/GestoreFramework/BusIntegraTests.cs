using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using Telerik.WinControls.UI;
using Tests.Programmi;
using Tests.Screens;
using Xunit;

namespace Tests.GestoreFramework
{
    public class DatabaseBusIntegra : DatabaseSchermate
    {
        public DatabaseBusIntegra() : base("lorne_test_busintegra") { }
    }

    /// <summary>
    /// La pagina di verifica di LorneLin (ClsBusIntegra.VerificaCompatibilita) per le connessioni salvate: la release che busaggserver.txt
    /// (FRAM=) nomina nella cartella aggiornamenti dell'Arc Proc, con Aggnumber.txt, e' cercata in INTEGRAZIONE\IntegrazioneBusStd.xml
    /// accanto al programma sotto la versione del database; passa per la release elencata e si ferma su una che non c'e'.
    /// </summary>
    [Collection("Accessodb.ini")]
    public class BusIntegraTests : IClassFixture<DatabaseBusIntegra>
    {
        private readonly DatabaseBusIntegra db;
        public BusIntegraTests(DatabaseBusIntegra db) { this.db = db; }

        [Fact]
        public void LaVerificaPassaSoloPerUnaReleaseElencata()
        {
            string erp = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "lorne_erp_" + Guid.NewGuid().ToString("N"))).FullName;
            string agg = Directory.CreateDirectory(Path.Combine(erp, "Agg")).FullName, rpt = Directory.CreateDirectory(Path.Combine(erp, "Rpt")).FullName;
            Directory.CreateDirectory(Path.Combine(erp, "SCRIPT"));
            File.WriteAllText(Path.Combine(agg, "Aggnumber.txt"), "7");
            // l'Arc Proc (OPERAT) e l'azienda (tabanaz) del gestionale: tabelle sullo stesso server, connessioni salvate come le salva LorneLin
            db.Esegui("CREATE TABLE OPERAT (opnome VARCHAR(20))");
            db.Esegui("CREATE TABLE tabanaz (codditt VARCHAR(12))");
            db.Esegui("INSERT INTO KEY_DatiLicenza (Id, Codice) VALUES (1, 'CLIENTE')");
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = "ARCPROC", Descrizione = "Arc Proc", Server = DatabaseSchermate.Server, Login = DatabaseSchermate.Utente,
                Password = DatabaseSchermate.Password, DataBase = db.Nome, IsArcProc = true, TipoDatabase = "SQLSERVER", PathAgg = agg, PathRpt = rpt }.Insert());
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = "AZIENDA", Descrizione = "Azienda", Server = DatabaseSchermate.Server, Login = DatabaseSchermate.Utente,
                Password = DatabaseSchermate.Password, DataBase = db.Nome, IsBusiness = true, TipoDatabase = "SQLSERVER" }.Insert());
            try
            {
                List<ClsIntegrazioneBF_BUS> integrazioni = null;
                string errore = "";
                File.WriteAllText(Path.Combine(agg, "busaggserver.txt"), "FRAM=20\r\n");
                Assert.True(ClsBusIntegra.VerificaCompatibilita(ref integrazioni, ref errore), errore + integrazioni?[0].Dettaglio);
                Assert.Equal("Business NET 20", Assert.Single(integrazioni).VersioneBusiness);
                // l'aggiornamento passa la verifica e si ferma all'apertura del pacchetto (lo zip Chilkat rifiuta): "Visualizza log" ne mostra i passi
                int inizio = 0, fine = 0; bool aggiornato = false;
                Assert.True(new ClsBusIntegra().AggiornaIntegrazionBF(ref aggiornato, ref inizio, ref fine, ref errore));
                Assert.False(aggiornato);
                Assert.Equal(3, ClsBusIntegra.GetLogAggiornamentoIntegrazioneBus(inizio, fine).Rows.Count);

                File.WriteAllText(Path.Combine(agg, "busaggserver.txt"), "FRAM=19\r\n");
                Assert.False(ClsBusIntegra.VerificaCompatibilita(ref integrazioni, ref errore));
                Assert.Equal("Versione non compatibile.", Assert.Single(integrazioni).Dettaglio.Trim());
            }
            finally { Directory.Delete(erp, true); }
        }

        /// <summary>
        /// Le connessioni di LorneLin (frmImpostazioniConnessioni): tre Arc Proc scritte e confermate una dopo l'altra, poi ciascuna aperta
        /// con un click sulla sua riga mostra i suoi dati, le altre restano com'erano; Elimina -> Si' e Nuovo senza messaggi.
        /// </summary>
        [Fact]
        public void TreConnessioniSalvateSiApronoCiascunaConISuoiDati()
        {
            db.Esegui("CREATE TABLE IF NOT EXISTS OPERAT (opnome VARCHAR(20))"); // l'Arc Proc del gestionale
            string[] codici = { "CONN1", "CONN2", "CONN3" };
            try
            {
                using (var frm = Schermate.Apri<LorneLin.frmImpostazioniConnessioni>())
                {
                    RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdDatabase");
                    Func<string, Control> campo = nome => Finestre.Trova<Control>(frm, nome);
                    Action<string, object> scrivi = (nome, valore) =>
                    {
                        campo(nome).Focus();
                        if (campo(nome) is RadDropDownList tendina) tendina.SelectedValue = valore; else campo(nome).Text = (string)valore;
                    };
                    foreach (string codice in codici)
                    {
                        Schermate.Evento(frm, "btnNuovo_Click");
                        scrivi("ddlTipoConnesssione", "ARCP ROC");
                        scrivi("txtCodice", codice);
                        scrivi("txtDescrizione", "Arc Proc " + codice);
                        scrivi("txtServer", DatabaseSchermate.Server);
                        scrivi("txtDataBase", db.Nome);
                        scrivi("ddltipoAutenticazione", "SQLSERVER");
                        scrivi("txtUserName", DatabaseSchermate.Utente);
                        scrivi("txtPassword", DatabaseSchermate.Password);
                        scrivi("txtPathAgg", Path.GetTempPath());
                        scrivi("txtPathRpt", Path.GetTempPath());
                        Schermate.Evento(frm, "btnConferma_Click");
                    }
                    foreach (string codice in codici)
                    {
                        Finestre.Seleziona(grd, "AziendaBusiness", codice);
                        Assert.Equal(codice + "/Arc Proc " + codice, campo("txtCodice").Text + "/" + campo("txtDescrizione").Text);
                    }
                    Assert.Equal(codici.Select(c => c + "/Arc Proc " + c), grd.Rows.Select(r => r.Cells["AziendaBusiness"].Value + "/" + r.Cells["Descrizione"].Value).Where(r => r.StartsWith("CONN")));
                    Finestre.Seleziona(grd, "AziendaBusiness", "CONN3");
                    Schermate.ConRisposte(() => Schermate.Evento(frm, "btnCancella_Click"), Finestre.Tasto("btnYes"));
                    Schermate.Evento(frm, "btnNuovo_Click");
                    Schermate.NessunMessaggio();
                }

                // quella aperta per ultima e' eliminata, le altre salvate con i loro dati
                Assert.Equal(new[] { "Arc Proc CONN1", "Arc Proc CONN2", "" }, codici.Select(c => db.Valore("SELECT Descrizione FROM BUS_Connessioni WHERE AziendaBusiness = @p0", c)));
            }
            finally
            {
                db.Esegui("DELETE FROM BUS_Connessioni WHERE AziendaBusiness LIKE @p0", "CONN_");
                db.Esegui("DROP TABLE OPERAT");
            }
        }

        /// <summary>
        /// LorneLin /script, aperto a mano senza /s o /d: chiede il login (FrmLogin) e non entra da solo come Admin.
        /// </summary>
        [Fact]
        public void SenzaSlashSODLorneLinChiedeIlLogin()
        {
            var aperte = new List<Form>();
            var timer = new Timer { Interval = 100 };
            timer.Tick += (s, e) =>
            {
                foreach (Form f in Application.OpenForms.Cast<Form>().Where(f => f.Visible && !aperte.Contains(f)).ToArray())
                {
                    aperte.Add(f);
                    f.BeginInvoke(new Action(f.Close)); // fuori dal Tick, che non rientra
                }
            };
            timer.Start();
            typeof(LorneLin.frmImpostazioniConnessioni).Assembly.GetType("LorneLin.Program").GetMethod("Main").Invoke(null, new object[] { new[] { "/script" } });
            timer.Dispose();

            Assert.Contains(aperte, f => f is Login.FrmLogin);
        }

        /// <summary>
        /// Il log delle attivita' (LOG_ATTIVITA_BUSINESSFILE.LogAttivita) scritto da tre richieste insieme: ogni riga e' salvata,
        /// nessuna si perde perche' un'altra ha preso lo stesso Id (massimo + 1).
        /// </summary>
        [Fact]
        public void IlLogScrittoDaPiuRichiesteInsiemeTieneOgniRiga()
        {
            int falliti = 0;
            System.Threading.Thread[] richieste = Enumerable.Range(0, 3).Select(r => new System.Threading.Thread(() =>
            {
                for (int i = 0; i < 30; i++)
                {
                    int id = 0; string errore = "";
                    if (!global::DB.LOG_ATTIVITA_BUSINESSFILE.LogAttivita(DatabaseSchermate.Ditta, DatabaseSchermate.Login, global::DB.LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN,
                        "passo " + r + "." + i, "", "PROVA_CONCORRENZA", ref id, ref errore))
                        System.Threading.Interlocked.Increment(ref falliti);
                }
            })).ToArray();
            foreach (System.Threading.Thread t in richieste) t.Start();
            foreach (System.Threading.Thread t in richieste) t.Join();

            Assert.Equal(0, falliti);
            Assert.Equal(90, db.Conta("SELECT COUNT(*) FROM LOG_ATTIVITA_BUSINESSFILE WHERE Classe = @p0", "PROVA_CONCORRENZA"));
        }
    }
}
