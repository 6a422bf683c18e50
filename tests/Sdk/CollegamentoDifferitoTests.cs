using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Windows.Forms;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using Telerik.WinControls.UI;
using Tests.Programmi;
using TorroTia;
using Utility;
using VelnoZo;
using Xunit;

namespace Tests.Sdk
{
    /// <summary>
    /// Il motore del collegamento differito (VelnoZo.clsLD_Engine): per ogni documento del gestionale nell'intervallo scelto cerca
    /// nella categoria collegata all'oggetto il documento di Business File con gli stessi valori nei campi collegati; se lo trova e
    /// non è ancora collegato, lo collega con l'archiviazione differita dell'SDK; scrive nel log (DIFF_log) che cosa ha fatto.
    /// Le tabelle del gestionale stanno qui nello stesso database (la ditta non ha un'azienda di Business con connessione propria).
    /// L'archiviazione differita fa il login dell'SDK: senza licenza il collegamento è rifiutato e il motore lo annota.
    /// </summary>
    public class CollegamentoDifferitoTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        private const string Categoria = "DdtGestionale", Oggetto = "ERPDDT", Tabella = "erp_ddt", Tipo = "V", Ditta2 = "SDKDITTA2", DittaBus2 = "DITTABUS2";
        private readonly string archivio;
        private readonly string aziendaPrecedente;
        private readonly bool visualizzaMessaggio = ClsGestioneMessaggi.VisualizzaMessaggio;

        public CollegamentoDifferitoTests(DatabaseSdk database) : base(database)
        {
            archivio = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), database.NomeDb + "_diff")).FullName;
            aziendaPrecedente = ClsFramework.AziendaBusiness;
            ClsEncryptionSecurity.valorizzaInitGDPR(); // le regole GDPR sono quelle di questo database
            ClsGestioneMessaggi.VisualizzaMessaggio = false; // il motore gira in batch: i messaggi si raccolgono
        }

        public override void Dispose()
        {
            ClsFramework.AziendaBusiness = aziendaPrecedente;
            ClsGestioneMessaggi.VisualizzaMessaggio = visualizzaMessaggio;
            base.Dispose();
            Directory.Delete(archivio, true);
        }

        internal static void Esegui(string sql, params object[] valori)
        {
            var comando = new SqlCommand(sql);
            for (int i = 0; i < valori.Length; i++) comando.Parameters.Add(new SqlParameter("@p" + i, valori[i]));
            TnetSql.ExecuteNonQuery(comando);
        }

        /// <summary>Un documento archiviato nella categoria (senza chiavi del gestionale), con il numero del DDT tra gli attributi.</summary>
        private static int Archivia(int codCategoria, int campoNumero, string numero, string file)
        {
            File.WriteAllText(file, "DDT " + numero);
            using (ClsDocumento documento = ClsDocumento.GetDocumentoById(codCategoria, 0))
            {
                documento.ValoriCorpo.Find(c => c.CorpoCat.NumCampo == campoNumero).Valore = numero;
                documento.LoadStreamFromfile(file);
                documento.PathCompletoFile = file;
                documento.SetNomeFile(Path.GetFileName(file));
                documento.MantieniFileOriginale = true;
                Assert.True(documento.SalvaDocumento(), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
                return documento.IdDocumento.Value;
            }
        }

        [Fact]
        public void IlMotoreTrovaIDocumentiDelGestionaleInBusinessFileEAnnotaCollegamentiEMancanze()
        {
            // La ditta di Business File è del gestionale nello stesso database: azienda di Business vuota; così una seconda ditta.
            Esegui("UPDATE BUS_Ditte SET AziendaBusiness = @p0 WHERE DittaBed = @p1", "", DatabaseSdk.Ditta);
            new Ditte { Codice = Ditta2, Descrizione = "Seconda ditta" }.Insert();
            new BUS_Ditte { DittaBed = Ditta2, AziendaBusiness = "", DittaBusiness = DittaBus2 }.Insert();
            database.EntraDopoIlLogin();
            ClsFramework.AziendaBusiness = "";

            ClsParametri parametri = ClsParametri.GetRecordParametri();
            parametri.PathBaseFileIndicizzati = archivio;
            Assert.Equal(1, parametri.Update());
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = Categoria;
            categoria.CorpoCAT = new List<CorpoCategoria>
            {
                new CorpoCategoria(null) { Nome = "NumeroDdt", Descrizione = "Numero DDT", Tipo = "A", Lunghezza = 10, Posizione = 1, Visibile = true, ValDefault = "" }
            };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            int codCategoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == Categoria).Codice.Value;
            var letta = new ClsCategoria(null);
            Assert.True(letta.ValorizzaClasseCategoriaByCodice(codCategoria));
            int campoNumero = letta.CorpoCAT.Single(c => c.Nome == "NumeroDdt").NumCampo.Value;

            // Il gestionale: i suoi DDT di vendita; l'oggetto di Business con la sua tabella, i campi di ricerca e di collegamento.
            Esegui("CREATE TABLE [" + Tabella + "] ([codditt] NVARCHAR(12) NOT NULL, [tm_tipork] NVARCHAR(1) NOT NULL, [tm_anno] SMALLINT NOT NULL, " +
                   "[tm_numdoc] INT NOT NULL, [cliente] NVARCHAR(60) NULL, CONSTRAINT [PK_" + Tabella + "] PRIMARY KEY ([codditt], [tm_tipork], [tm_anno], [tm_numdoc]))");
            Esegui("INSERT INTO [" + Tabella + "] VALUES (@p0, @p1, 2023, 11, 'Rossi'), (@p2, @p1, 2024, 12, 'Verdi'), (@p0, @p1, 2024, 40, 'Neri')", DatabaseSdk.DittaBus, Tipo, DittaBus2);
            Esegui("INSERT INTO BUS_Oggetti (Codice, Descrizione, Visibile, TabellaGestionale, Fl_Diff, AmmetteSerie, AmmetteTipoDoc, CampiSalvataggioDoc, CampoRicerca, CampoTipoDoc) " +
                   "VALUES (@p0, 'DDT del gestionale', 'S', @p1, 'S', 'N', 'S', 'codditt,tm_tipork,tm_anno', 'tm_numdoc', 'tm_tipork')", Oggetto, Tabella);
            Esegui("INSERT INTO BUS_CodificaInternaOggetti (CodOggetto, TipologiaOggetto, CodificaInterna, DescrizioneEstesa) VALUES (@p0, @p1, 'DDT', 'DDT di vendita')", Oggetto, Tipo);
            Esegui("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie, Registro, TabellaGestionale) " +
                   "VALUES ('', @p0, @p1, @p2, '*', '*', @p3)", Oggetto, Tipo, codCategoria, Tabella);
            Esegui("INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) " +
                   "VALUES ('', @p0, @p1, @p2, 'tm_numdoc', @p3, '*', '*')", Oggetto, Tipo, codCategoria, campoNumero);

            // In Business File: i DDT 11 e 12 (questo della seconda ditta) sono archiviati, non ancora collegati al gestionale; il 40 no.
            Archivia(codCategoria, campoNumero, "11", Path.Combine(archivio, "ddt11.txt"));
            Esegui("UPDATE [P_" + Categoria + "] SET CodiceDitta = @p0 WHERE IdCampo = @p1", Ditta2, Archivia(codCategoria, campoNumero, "12", Path.Combine(archivio, "ddt12.txt")));

            var motore = new clsLD_Engine { tipoElaborazione = "Manuale", assMultipla = false };
            // "(Tutte)" in Frm_ElaboraLink: tutte le ditte, senza la voce stessa; quelle senza configurazione (DEFAULT) sono annotate E10.
            List<ClsDitte> ditte;
            Assert.True(new ClsDitte().GetDitte(out ditte));
            var tipi = new List<object> { new ClsBus_CodificaInternaOggetti { CodOggetto = Oggetto, TipologiaOggetto = Tipo } };
            Assert.True(motore.CD_Engine(ditte, ClsBusOggetti.GetByPK(Oggetto), tipi, 1, 100, true), string.Join(Environment.NewLine, DatabaseSdk.Errori()));

            // Tre DDT elaborati: l'11 e il 12 sono in Business File ma il collegamento (archiviazione differita, login dell'SDK) senza
            // licenza è rifiutato; il 40 non è in Business File. Nessun collegamento è stato scritto.
            Assert.Equal(3, motore.getDocElaborati);
            Assert.Equal(0, motore.getDocCollegati);
            Assert.Equal(0, TnetSql.ExecuteReader("SELECT COUNT(*) FROM BUS_SalvataggioDoc").Rows[0].Field<int>(0));
            Assert.Contains(DatabaseSdk.Errori(), FEGatewayTests.RifiutoDiLicenza);

            // Il log dell'elaborazione: una riga per ogni passo, con la ditta di Business e la categoria.
            List<DataRow> log = TnetSql.ExecuteReader("SELECT * FROM DIFF_log ORDER BY NRiga").Rows.Cast<DataRow>().ToList();
            Assert.Equal(new[] { "I1", "E10", "E27", "I31", "I31A", "W25", "E27", "I31", "I31A", "I33" }, log.Select(r => r["Esito"].ToString()).ToArray());
            Assert.Single(log.Select(r => r["Id_Elab"]).Distinct());
            Assert.Equal(new[] { 6 }, Enumerable.Range(0, log.Count).Where(i => log[i]["DittaBusiness"].ToString() != DatabaseSdk.DittaBus));
            Assert.Equal("DittaBF=DEFAULT inesistente", log[1]["Note"].ToString().Trim());
            Assert.EndsWith(":='11'", log[2]["Note"].ToString());
            Assert.Equal(codCategoria, Convert.ToInt32(log[2]["CodCategoria"]));
            Assert.Equal("Documento non presente in BF tm_numdoc=  :='40'", log[5]["Note"].ToString().Trim());
            Assert.EndsWith(":='12'", log[6]["Note"].ToString()); // della seconda ditta, trovato sotto di lei

            // Il tipo di documento dato come causale del gestionale (ClsTabcauc) per lo stesso oggetto: il motore elabora gli stessi tre DDT.
            var motoreCausale = new clsLD_Engine { tipoElaborazione = "Manuale", assMultipla = false };
            Assert.True(motoreCausale.CD_Engine(ditte, ClsBusOggetti.GetByPK(Oggetto), new List<object> { new ClsTabcauc { tb_Codcauc = Tipo } }, 1, 100, true), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            Assert.Equal(3, motoreCausale.getDocElaborati);
        }
    }

    /// <summary>
    /// Le schermate di TorroTia, aperte dietro il login come le apre il menu: Visualizza Log mostra le elaborazioni della ditta del
    /// gestionale e le loro righe, e coi filtri Errori e Avvertimenti le sole righe E e W; Schedulazione si apre sulla schedulazione salvata, con Id, utente
    /// e i tipi del suo oggetto (a destra quelli scelti); NUOVO ne salva una con due tipi e il codice finale scritto per ultimo, senza ditta la rifiuta.
    /// </summary>
    public class SchermateCollegamentoDifferitoTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        private readonly string aziendaPrecedente = ClsFramework.AziendaBusiness;

        public SchermateCollegamentoDifferitoTests(DatabaseSdk database) : base(database) { }

        public override void Dispose()
        {
            ClsFramework.AziendaBusiness = aziendaPrecedente;
            base.Dispose();
        }

        internal static T Apri<T>() where T : Form, new()
        {
            T frm = new T();
            frm.Show();
            Application.DoEvents();
            return frm;
        }

        [Fact]
        public void VisualizzaLogMostraLElaborazioneELeSueRighe()
        {
            database.EntraDopoIlLogin();
            new clsLD_Engine { tipoElaborazione = "M" }.CD_Engine(new List<ClsDitte> { new ClsDitte("ALL", "(Tutte)") }, null, new List<object>(), 1, 100, false);
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_log (Id_Elab, NRiga, DataElab, TipoElab, Utente, Esito, Note, CodCategoria, DittaBusiness) " +
                "SELECT Id_Elab, 4, DataElab, TipoElab, Utente, 'W25', 'Documento non presente in BF', 0, DittaBusiness FROM DIFF_log WHERE Esito = 'I33'");
            using (Frm_VisualizzaLog frm = Apri<Frm_VisualizzaLog>())
            {
                Assert.Equal(1, Finestre.Trova<RadDropDownList>(frm, "cmdDataLog").Items.Count);
                Assert.Equal(new[] { "I1", "E10", "I33", "W25" }, Finestre.Valori(Finestre.Trova<RadGridView>(frm, "grdLog"), "Esito"));
                // i filtri Errori e Avvertimenti (un clic sulla loro opzione; tra gli avvertimenti <Tutti>) mostrano le righe E e W
                foreach (var filtro in new[] { Tuple.Create("opErrori", "E10"), Tuple.Create("opAvvertimenti", "W25") })
                {
                    typeof(Control).GetMethod("OnMouseClick", BindingFlags.NonPublic | BindingFlags.Instance)
                        .Invoke(Finestre.Trova<RadRadioButton>(frm, filtro.Item1), new object[] { new MouseEventArgs(MouseButtons.Left, 1, 5, 5, 0) });
                    Assert.Equal(new[] { filtro.Item2 }, Finestre.Valori(Finestre.Trova<RadGridView>(frm, "grdLog"), "Esito"));
                }
            }
            Assert.Empty(DatabaseSdk.Errori());
        }

        [Fact]
        public void SchedulazioneSiApreSullaSchedulazioneSalvataENuovoNeSalvaUnaConDueTipi()
        {
            // il gestionale e' nello stesso database (azienda di Business vuota), come nel test del motore
            CollegamentoDifferitoTests.Esegui("UPDATE BUS_Ditte SET AziendaBusiness = @p0 WHERE DittaBed = @p1", "", DatabaseSdk.Ditta);
            database.EntraDopoIlLogin();
            ClsFramework.AziendaBusiness = "";
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_Oggetti (Codice, Descrizione, Visibile, TabellaGestionale, Fl_Diff, AmmetteSerie, AmmetteTipoDoc) VALUES ('DOC_MAG', 'DDT', 'S', 'erp_ddt', 'S', 'N', 'S')");
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_CodificaInternaOggetti (CodOggetto, TipologiaOggetto, CodificaInterna, DescrizioneEstesa) VALUES ('DOC_MAG', 'V', 'DDT', 'DDT di vendita'), ('DOC_MAG', 'A', 'DDA', 'DDT di acquisto')");
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_Schedulazione (Id, Login, DittaBF, OggettoBusiness, ElencoTipiDoc, assMultipla) VALUES (7, @p0, @p1, 'DOC_MAG', 'A', 'N')", DatabaseSdk.OperatoreBus, DatabaseSdk.Ditta);
            using (Frm_Schedula frm = Apri<Frm_Schedula>())
            {
                Assert.Equal("7", Finestre.Trova<RadTextBox>(frm, "txtid").Text);
                Assert.Equal(DatabaseSdk.OperatoreBus, Finestre.Trova<RadTextBox>(frm, "txtUtente").Text);
                Assert.Equal(new[] { "V - DDT di vendita" }, Finestre.Trova<RadListControl>(frm, "lstCodOggettiInterna").Items.Select(i => i.Text));
                Assert.Equal(new[] { "A - DDT di acquisto" }, Finestre.Trova<RadListControl>(frm, "lstCodOggettiInternaadd").Items.Select(i => i.Text));

                // NUOVO (le domande di salvataggio della 7 e della nuova: no), due tipi a destra, SALVA (si', poi no alla ricarica)
                RadListControl tipi = Finestre.Trova<RadListControl>(frm, "lstCodOggettiInterna");
                Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenuMetadato", "btnNuovo"), Finestre.Tasto("btnNo"), Finestre.Tasto("btnNo"));
                tipi.SetSelected(0, true);
                tipi.SetSelected(1, true);
                Finestre.Trova<RadButton>(frm, "btnAdd").PerformClick();
                RadTextBox codFine = Finestre.Trova<RadTextBox>(frm, "txtcodfine");
                codFine.Focus();
                codFine.Text = "70"; // SALVA con il cursore ancora nella casella
                Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenuMetadato", "btnSalva"), Finestre.Tasto("btnYes"), Finestre.Tasto("btnNo"));
                Assert.Empty(DatabaseSdk.Errori());
                DataRow nuova = TnetSql.ExecuteReader("SELECT * FROM DIFF_Schedulazione WHERE Id = 8").Rows[0];
                Assert.Equal(new object[] { DatabaseSdk.Ditta, "DOC_MAG", "A,V", "70" }, new[] { nuova["DittaBF"], nuova["OggettoBusiness"], nuova["ElencoTipiDoc"], nuova["codFine"] });

                // la ditta del gestionale non porta a una ditta di Business File: la nuova schedulazione senza ditta non si salva
                CollegamentoDifferitoTests.Esegui("UPDATE BUS_Ditte SET DittaBed = @p0 WHERE DittaBed = @p1", "", DatabaseSdk.Ditta);
                Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenuMetadato", "btnNuovo"), Finestre.Tasto("btnNo"));
                Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenuMetadato", "btnSalva"), Finestre.Tasto("btnYes"));
                Assert.Equal(2, TnetSql.ExecuteReader("SELECT COUNT(*) FROM DIFF_Schedulazione").Rows[0].Field<int>(0));
                Assert.Single(DatabaseSdk.Errori());
                CollegamentoDifferitoTests.Esegui("UPDATE BUS_Ditte SET DittaBed = @p0 WHERE DittaBed = @p1", DatabaseSdk.Ditta, "");
            }
        }

        /// <summary>Mappatura gestionale: il collegamento di un oggetto con i tipi documento (tipo V) si salva con SALVA RIGA e si rivede riaprendo.</summary>
        [Fact]
        public void CollegamentoDiUnOggettoConTipiSiSalvaColSuoTipo()
        {
            database.EntraDopoIlLogin();
            ClsFramework.AziendaBusiness = DatabaseSdk.AziendaBus; // l'azienda di Business e' il gestionale in questo database
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = DatabaseSdk.AziendaBus, Descrizione = "Gestionale", Server = DatabaseSdk.Server, Login = DatabaseSdk.UtenteDb,
                Password = DatabaseSdk.PasswordDb, DataBase = database.NomeDb, IsBusiness = true, TipoDatabase = "SQLSERVER" }.Insert());
            CollegamentoDifferitoTests.Esegui("INSERT INTO KEY_DatiLicenza (Id, Codice) VALUES (1, 'CLIENTE')"); // il codice cliente che cifra le connessioni
            CollegamentoDifferitoTests.Esegui("CREATE TABLE IF NOT EXISTS erp_doc ([codditt] NVARCHAR(12), [tm_tipork] NVARCHAR(1), [tm_numdoc] INT)");
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_Oggetti (Codice, Descrizione, Visibile, TabellaGestionale, Fl_Diff, AmmetteSerie, AmmetteTipoDoc) VALUES ('ERPDOC', 'Documenti', 'S', 'erp_doc', 'S', 'N', 'S')");
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_CodificaInternaOggetti (CodOggetto, TipologiaOggetto, CodificaInterna, DescrizioneEstesa) VALUES ('ERPDOC', 'V', 'DDT', 'DDT di vendita')");
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = "DocumentiGestionale";
            categoria.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria(null) { Nome = "Numero", Descrizione = "Numero", Tipo = "A", Lunghezza = 10, Posizione = 1, Visibile = true, ValDefault = "" } };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            int codCategoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "DocumentiGestionale").Codice.Value;
            try
            {
                using (frm_DiffAssociaCategorieLink frm = Apri<frm_DiffAssociaCategorieLink>())
                {
                    RadGridView grd = Finestre.Trova<RadGridView>(frm, "grdCategorieOggetti");
                    grd.Focus(); // SALVA RIGA salva la griglia attiva
                    grd.CurrentRow = grd.MasterView.TableAddNewRow; // un clic sulla riga nuova
                    Tests.Screens.Schermate.Scrivi(grd, "Categoria", codCategoria);
                    Tests.Screens.Schermate.Scrivi(grd, "Tipologia Oggetto", "V");
                    grd.EndEdit();
                    Tests.Screens.Schermate.Evento(frm, "radMenuItem3_Click"); // SALVA RIGA
                }
                Assert.Empty(DatabaseSdk.Errori());
                Assert.Equal("V", TnetSql.ExecuteReader("SELECT TipologiaOggetto FROM DIFF_LinkOggettiCategorie WHERE CodOggetto = 'ERPDOC'").Rows.Cast<DataRow>().Single()[0]);
                using (frm_DiffAssociaCategorieLink frm = Apri<frm_DiffAssociaCategorieLink>())
                    Assert.Equal(new[] { "V" }, Finestre.Valori(Finestre.Trova<RadGridView>(frm, "grdCategorieOggetti"), "TipologiaOggetto"));
            }
            finally
            {
                // le altre prove della classe hanno il loro oggetto, nessuna connessione e nessun dato di licenza
                CollegamentoDifferitoTests.Esegui("DELETE FROM DIFF_LinkOggettiCategorie WHERE CodOggetto = 'ERPDOC'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_CodificaInternaOggetti WHERE CodOggetto = 'ERPDOC'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_Oggetti WHERE Codice = 'ERPDOC'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_Connessioni");
                CollegamentoDifferitoTests.Esegui("DELETE FROM KEY_DatiLicenza");
            }
        }

        /// <summary>Mappatura gestionale, griglia dei campi: un campo della categoria già collegato non si collega a un secondo campo del
        /// gestionale (rifiutata la riga, No torna ai valori salvati e l'altro collegamento resta com'era); un altro campo del gestionale si salva.</summary>
        [Fact]
        public void UnCampoDellaCategoriaGiaCollegatoNonSiCollegaDueVolte()
        {
            database.EntraDopoIlLogin();
            ClsFramework.AziendaBusiness = DatabaseSdk.AziendaBus;
            Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = DatabaseSdk.AziendaBus, Descrizione = "Gestionale", Server = DatabaseSdk.Server, Login = DatabaseSdk.UtenteDb,
                Password = DatabaseSdk.PasswordDb, DataBase = database.NomeDb, IsBusiness = true, TipoDatabase = "SQLSERVER" }.Insert());
            CollegamentoDifferitoTests.Esegui("INSERT INTO KEY_DatiLicenza (Id, Codice) VALUES (1, 'CLIENTE')");
            CollegamentoDifferitoTests.Esegui("CREATE TABLE IF NOT EXISTS erp_campi ([codditt] NVARCHAR(12), [tm_numdoc] INT, [cliente] NVARCHAR(60))");
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_Oggetti (Codice, Descrizione, Visibile, TabellaGestionale, Fl_Diff, AmmetteSerie, AmmetteTipoDoc) VALUES ('ERPCAMPI', 'Documenti', 'S', 'erp_campi', 'S', 'N', 'S')");
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_CodificaInternaOggetti (CodOggetto, TipologiaOggetto, CodificaInterna, DescrizioneEstesa) VALUES ('ERPCAMPI', 'V', 'DDT', 'DDT di vendita')");
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = "CampiGestionale";
            categoria.CorpoCAT = new List<CorpoCategoria>
            {
                new CorpoCategoria(null) { Nome = "Numero", Descrizione = "Numero", Tipo = "A", Lunghezza = 10, Posizione = 1, Visibile = true, ValDefault = "" },
                new CorpoCategoria(null) { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 60, Posizione = 2, Visibile = true, ValDefault = "" }
            };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            int codCategoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "CampiGestionale").Codice.Value;
            var letta = new ClsCategoria(null);
            Assert.True(letta.ValorizzaClasseCategoriaByCodice(codCategoria));
            int numero = letta.CorpoCAT.Single(c => c.Nome == "Numero").NumCampo.Value, cliente = letta.CorpoCAT.Single(c => c.Nome == "Cliente").NumCampo.Value;
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie, Registro, TabellaGestionale) VALUES (@p0, 'ERPCAMPI', 'V', @p1, '*', '*', 'erp_campi')", DatabaseSdk.AziendaBus, codCategoria);
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) " +
                "VALUES (@p0, 'ERPCAMPI', 'V', @p1, 'tm_numdoc', @p2, '*', '*'), (@p0, 'ERPCAMPI', 'V', @p1, 'cliente', @p3, '*', '*')", DatabaseSdk.AziendaBus, codCategoria, numero, cliente);
            Func<string> collegati = () => Convert.ToString(TnetSql.ExecuteScalar(new SqlCommand("SELECT GROUP_CONCAT(CONCAT(NomeCampoBus, '=', CodiceCampoBed) ORDER BY CodiceCampoBed) FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE CodOggetto = 'ERPCAMPI'")));
            string salvati = "tm_numdoc=" + numero + ",cliente=" + cliente;
            try
            {
                using (frm_DiffAssociaCategorieLink frm = Apri<frm_DiffAssociaCategorieLink>())
                {
                    RadGridView campi = Finestre.Trova<RadGridView>(frm, "grdCampi");
                    Assert.Equal(new[] { "tm_numdoc", "cliente" }, Finestre.Valori(campi, "NomeCampoBus"));
                    campi.Focus();
                    campi.CurrentRow = campi.Rows[1];
                    Tests.Screens.Schermate.Scrivi(campi, "CodiceCampoBed", numero); // il campo Cliente della categoria diventa Numero, già collegato
                    campi.EndEdit();
                    Finestre.ConRisposte(() => campi.CurrentRow = campi.Rows[0], Finestre.Tasto("btnNo"));
                    Assert.Equal(salvati, collegati());
                    // un altro campo del gestionale per il campo Cliente si salva
                    campi.CurrentRow = campi.Rows[1];
                    Tests.Screens.Schermate.Scrivi(campi, "NomeCampoBus", "codditt");
                    campi.EndEdit();
                    campi.CurrentRow = campi.Rows[0];
                }
                Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err354), DatabaseSdk.Errori());
                Assert.Equal("tm_numdoc=" + numero + ",codditt=" + cliente, collegati());
            }
            finally
            {
                CollegamentoDifferitoTests.Esegui("DELETE FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE CodOggetto = 'ERPCAMPI'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM DIFF_LinkOggettiCategorie WHERE CodOggetto = 'ERPCAMPI'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_CodificaInternaOggetti WHERE CodOggetto = 'ERPCAMPI'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_Oggetti WHERE Codice = 'ERPCAMPI'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_Connessioni");
                CollegamentoDifferitoTests.Esegui("DELETE FROM KEY_DatiLicenza");
            }
        }

        /// <summary>Le copie tra aziende (l'oggetto corrente con Sì, tutti gli oggetti con OK) fanno nella seconda azienda i collegamenti
        /// dell'oggetto e i loro campi, ciascuno col suo tipo; No e Annulla non copiano.</summary>
        [Fact]
        public void DuplicaTraAziendeCopiaICollegamentiColLoroTipo()
        {
            database.EntraDopoIlLogin();
            ClsFramework.AziendaBusiness = DatabaseSdk.AziendaBus;
            CollegamentoDifferitoTests.Esegui("INSERT INTO KEY_DatiLicenza (Id, Codice) VALUES (1, 'CLIENTE')"); // il codice cliente che cifra le connessioni
            foreach (string azienda in new[] { DatabaseSdk.AziendaBus, "AZIENDA2" })
                Assert.Equal(1, new ClsBusConnessioni { AziendaBusiness = azienda, Descrizione = "Gestionale", Server = DatabaseSdk.Server, Login = DatabaseSdk.UtenteDb,
                    Password = DatabaseSdk.PasswordDb, DataBase = database.NomeDb, IsBusiness = true, TipoDatabase = "SQLSERVER" }.Insert());
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_Oggetti (Codice, Descrizione, Visibile, TabellaGestionale, Fl_Diff, AmmetteSerie, AmmetteTipoDoc) VALUES ('ERPCOPIA', 'Documenti', 'S', 'erp_copia', 'S', 'N', 'S')");
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_CodificaInternaOggetti (CodOggetto, TipologiaOggetto, CodificaInterna, DescrizioneEstesa) VALUES ('ERPCOPIA', 'V', 'DDT', 'DDT di vendita'), ('ERPCOPIA', 'A', 'DDA', 'DDT di acquisto')");
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_LinkOggettiCategorie (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie, Registro) VALUES (@p0, 'ERPCOPIA', 'V', 1, '*', '*'), (@p0, 'ERPCOPIA', 'A', 1, '*', '*')", DatabaseSdk.AziendaBus);
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_Link_CampiOggetto_CampiCategoria (AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, NomeCampoBus, CodiceCampoBed, Serie, Registro) " +
                "VALUES (@p0, 'ERPCOPIA', 'V', 1, 'tm_numdoc', 1, '*', '*'), (@p0, 'ERPCOPIA', 'A', 1, 'tm_numdoc', 1, '*', '*')", DatabaseSdk.AziendaBus);
            Func<string, string> copiati = tabella => Convert.ToString(TnetSql.ExecuteScalar(new SqlCommand("SELECT GROUP_CONCAT(TipologiaOggetto ORDER BY TipologiaOggetto) FROM " + tabella + " WHERE AziendaBusiness = 'AZIENDA2' AND CodOggetto = 'ERPCOPIA'")));
            try
            {
                using (frm_DiffAssociaCategorieLink frm = Apri<frm_DiffAssociaCategorieLink>())
                {
                    foreach (var voce in new[] { Tuple.Create("radDuplicaAssociazioniOggettiTraAziende_Click", "btnYes", "btnNo"), Tuple.Create("radbtnDuplicaImpostazTuttiOggettiTraAziende_Click", "btnOK", "btnCancel") })
                    {
                        Finestre.ConRisposte(() => Tests.Screens.Schermate.Evento(frm, voce.Item1), Tests.Screens.IntegrazioneTests.Azienda("AZIENDA2"), Finestre.Tasto(voce.Item3));
                        Assert.Equal("", copiati("DIFF_LinkOggettiCategorie"));
                        Finestre.ConRisposte(() => Tests.Screens.Schermate.Evento(frm, voce.Item1), Tests.Screens.IntegrazioneTests.Azienda("AZIENDA2"), Finestre.Tasto(voce.Item2));
                        Assert.Equal(new[] { "A,V", "A,V" }, new[] { copiati("DIFF_LinkOggettiCategorie"), copiati("DIFF_Link_CampiOggetto_CampiCategoria") });
                        CollegamentoDifferitoTests.Esegui("DELETE FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE AziendaBusiness = 'AZIENDA2'");
                        CollegamentoDifferitoTests.Esegui("DELETE FROM DIFF_LinkOggettiCategorie WHERE AziendaBusiness = 'AZIENDA2'");
                    }
                }
            }
            finally
            {
                CollegamentoDifferitoTests.Esegui("DELETE FROM DIFF_Link_CampiOggetto_CampiCategoria WHERE CodOggetto = 'ERPCOPIA'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM DIFF_LinkOggettiCategorie WHERE CodOggetto = 'ERPCOPIA'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_CodificaInternaOggetti WHERE CodOggetto = 'ERPCOPIA'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_Oggetti WHERE Codice = 'ERPCOPIA'");
                CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_Connessioni");
                CollegamentoDifferitoTests.Esegui("DELETE FROM KEY_DatiLicenza");
            }
        }

        /// <summary>TorroTia.exe (il suo Main): il login rifiutato (nessuna licenza) chiude il menu gia' nel caricamento e il programma finisce.</summary>
        [Fact]
        public void TorroTiaDopoIlLoginRifiutatoFinisce()
        {
            typeof(ClsFramework).GetField("gLogin", BindingFlags.NonPublic | BindingFlags.Static).SetValue(null, ""); // nessuno collegato, come all'avvio
            Finestre.ConRisposte(() => typeof(FrmMenu).Assembly.EntryPoint.Invoke(null, null), f =>
            {
                if (!(f is Login.FrmLogin)) return false;
                Finestre.Trova<RadTextBox>(f, "txtUtente").Text = DatabaseSdk.Utente;
                f.BeginInvoke(new Action(Finestre.Trova<RadButton>(f, "btnAccedi").PerformClick));
                return true;
            });
            Assert.Contains("Errore lettura dati licenza DB.", DatabaseSdk.Errori());
        }
    }

    /// <summary>Schedulazione in un database il cui oggetto del gestionale non e' DOC_MAG, quello che NUOVO propone; ogni test mette le sue schedulazioni.</summary>
    public class SchedulazioneCollegamentoDifferitoTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        private readonly string aziendaPrecedente = ClsFramework.AziendaBusiness;

        public SchedulazioneCollegamentoDifferitoTests(DatabaseSdk database) : base(database)
        {
            // l'oggetto configurato non e' DOC_MAG, quello che NUOVO propone: la nuova schedulazione non ha oggetto nella lista
            CollegamentoDifferitoTests.Esegui("UPDATE BUS_Ditte SET AziendaBusiness = @p0 WHERE DittaBed = @p1", "", DatabaseSdk.Ditta);
            database.EntraDopoIlLogin();
            ClsFramework.AziendaBusiness = "";
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_Oggetti (Codice, Descrizione, Visibile, TabellaGestionale, Fl_Diff, AmmetteSerie, AmmetteTipoDoc) VALUES ('ERPDDT', 'DDT', 'S', 'erp_ddt', 'S', 'N', 'S')");
            CollegamentoDifferitoTests.Esegui("INSERT INTO BUS_CodificaInternaOggetti (CodOggetto, TipologiaOggetto, CodificaInterna, DescrizioneEstesa) VALUES ('ERPDDT', 'V', 'DDT', 'DDT di vendita'), ('ERPDDT', 'A', 'DDA', 'DDT di acquisto')");
        }

        public override void Dispose()
        {
            CollegamentoDifferitoTests.Esegui("DELETE FROM DIFF_Schedulazione");
            CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_CodificaInternaOggetti WHERE CodOggetto = @p0", "ERPDDT");
            CollegamentoDifferitoTests.Esegui("DELETE FROM BUS_Oggetti WHERE Codice = @p0", "ERPDDT");
            ClsFramework.AziendaBusiness = aziendaPrecedente;
            base.Dispose();
        }

        [Fact]
        public void SchedulazioneSalvaColSiERestaAperta()
        {
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_Schedulazione (Id, Login, DittaBF, OggettoBusiness, ElencoTipiDoc, assMultipla) VALUES (7, @p0, @p1, 'ERPDDT', 'A', 'N')", DatabaseSdk.OperatoreBus, DatabaseSdk.Ditta);
            using (Frm_Schedula frm = SchermateCollegamentoDifferitoTests.Apri<Frm_Schedula>())
            {
                // un tipo in piu' alla 7, poi NUOVO: si' salva la 7, no alla nuova; la schermata resta aperta
                Finestre.Trova<RadListControl>(frm, "lstCodOggettiInterna").SetSelected(0, true);
                Finestre.Trova<RadButton>(frm, "btnAdd").PerformClick();
                Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenuMetadato", "btnNuovo"), Finestre.Tasto("btnYes"), Finestre.Tasto("btnNo"));
                Assert.Equal("A,V", TnetSql.ExecuteReader("SELECT ElencoTipiDoc FROM DIFF_Schedulazione WHERE Id = 7").Rows[0][0]);
                Assert.True(frm.Visible);
            }
        }

        [Fact]
        public void EsciColNoAlSalvataggioChiudeLaSchedulazione()
        {
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_Schedulazione (Id, Login, DittaBF, OggettoBusiness, ElencoTipiDoc, assMultipla) VALUES (7, @p0, @p1, 'ERPDDT', 'A', 'N')", DatabaseSdk.OperatoreBus, DatabaseSdk.Ditta);
            using (Frm_Schedula frm = SchermateCollegamentoDifferitoTests.Apri<Frm_Schedula>())
            {
                // un tipo in piu' alla 7, poi ESCI: no al salvataggio; la schermata si chiude e la 7 resta com'era
                Finestre.Trova<RadListControl>(frm, "lstCodOggettiInterna").SetSelected(0, true);
                Finestre.Trova<RadButton>(frm, "btnAdd").PerformClick();
                Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenuMetadato", "btnEsci"), Finestre.Tasto("btnNo"));
                Assert.False(frm.Visible);
                Assert.Equal("A", TnetSql.ExecuteReader("SELECT ElencoTipiDoc FROM DIFF_Schedulazione WHERE Id = 7").Rows[0][0]);
            }
        }

        [Fact]
        public void LaNuovaSchedulazioneSalvataDiNuovoSiAggiorna()
        {
            // SALVA e la domanda della ricarica che segue salvano la stessa schedulazione nuova: la seconda volta la aggiorna
            clsDIFF_Schedulazione nuova = new clsDIFF_Schedulazione().setDIFF_Schedulazione_New();
            Assert.True(nuova.setDIFF_Schedulazione_Save(nuova));
            nuova.CodFine = "70";
            Assert.True(nuova.setDIFF_Schedulazione_Save(nuova));
            Assert.Equal(new object[] { 1, "70" }, TnetSql.ExecuteReader("SELECT Id, codFine FROM DIFF_Schedulazione").Rows.Cast<DataRow>().Single().ItemArray);
        }

        [Fact]
        public void EliminaLUltimaSchedulazioneERestaAperta()
        {
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_Schedulazione (Id, Login, DittaBF, OggettoBusiness, ElencoTipiDoc, assMultipla) VALUES " +
                "(1, @p0, @p1, 'ERPDDT', 'V', 'N'), (2, @p0, @p1, 'ERPDDT', 'A', 'N'), (3, @p0, @p1, 'ERPDDT', 'V,A', 'N')", DatabaseSdk.OperatoreBus, DatabaseSdk.Ditta);
            using (Frm_Schedula frm = SchermateCollegamentoDifferitoTests.Apri<Frm_Schedula>())
            {
                // all'ultima, ELIMINA: si' (no alle domande di salvataggio); la 3 e' cancellata e la schermata resta aperta sulla 2
                Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenuMetadato", "btnUltimaRiga"), Finestre.Tasto("btnNo"), Finestre.Tasto("btnNo"));
                Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenuMetadato", "btnElimina"), Finestre.Tasto("btnYes"), Finestre.Tasto("btnNo"));
                Assert.Equal(new object[] { 1, 2 }, TnetSql.ExecuteReader("SELECT Id FROM DIFF_Schedulazione ORDER BY Id").Rows.Cast<DataRow>().Select(r => r[0]));
                Assert.True(frm.Visible);
                Assert.Equal("2", Finestre.Trova<RadTextBox>(frm, "txtid").Text);
            }
        }

        [Fact]
        public void UnTipoToltoDaiSceltiTornaAiTipiENonSiSalva()
        {
            CollegamentoDifferitoTests.Esegui("INSERT INTO DIFF_Schedulazione (Id, Login, DittaBF, OggettoBusiness, ElencoTipiDoc, assMultipla) VALUES (7, @p0, @p1, 'ERPDDT', 'V,A', 'N')", DatabaseSdk.OperatoreBus, DatabaseSdk.Ditta);
            using (Frm_Schedula frm = SchermateCollegamentoDifferitoTests.Apri<Frm_Schedula>())
            {
                // A tolto dai scelti con <, poi NUOVO: si' salva la 7, no alla nuova
                RadListControl scelti = Finestre.Trova<RadListControl>(frm, "lstCodOggettiInternaadd");
                scelti.SetSelected(1, true);
                Finestre.Trova<RadButton>(frm, "btnRemove").PerformClick();
                Assert.Equal(new[] { "V - DDT di vendita" }, scelti.Items.Select(i => i.Text));
                Assert.Equal(new[] { "A - DDT di acquisto" }, Finestre.Trova<RadListControl>(frm, "lstCodOggettiInterna").Items.Select(i => i.Text));
                Finestre.ConRisposte(() => Finestre.Premi(frm, "radMenuMetadato", "btnNuovo"), Finestre.Tasto("btnYes"), Finestre.Tasto("btnNo"));
                Assert.Equal("V", TnetSql.ExecuteReader("SELECT ElencoTipiDoc FROM DIFF_Schedulazione WHERE Id = 7").Rows[0][0]);
            }
        }
    }
}
