/*
 * Integration tests for the SDK layer, run against a database created for the test run.
 * DatabaseSdk is a collection fixture: its constructor builds the database from the schema script
 * and seeds a company, a user, a group with rights on the company, and the rows mapping external
 * codes to them; Dispose drops the database and puts the connection file back. Every test class
 * joins the "IntegrazioneSdk" collection, so all of them share one database, and rows a test
 * inserts stay for later tests. That is why each test uses its own fixed ids (900, 910, 841 and so
 * on). TestSdk sets culture and message routing around each test. Most tests call EntraDopoIlLogin
 * first, because the SDK's own login refuses when there is no licence, and some tests reach
 * private steps through reflection.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Xml.Linq;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using IntegrazioneSdk;
using Utility;
using Xunit;
using Scambio = FattElettrScambio;

namespace Tests.Sdk
{
    /// <summary>
    /// Un database MariaDB di prova, creato come fa il programma (ClsSecurityDB.CreaNuovoDatabase e lo script dello schema),
    /// con una ditta, un utente del gruppo con i diritti sulla ditta e la loro associazione alla ditta e all'operatore di Business;
    /// cancellato alla fine. Nessuna licenza: la tabella dei dati di licenza resta vuota.
    /// </summary>
    public class DatabaseSdk : IDisposable
    {
        /// <summary>
        /// Connection settings used both to create the database and, in Dispose, to connect to
        /// master and drop it.
        /// </summary>
        public const string Server = "127.0.0.1", UtenteDb = "bf", PasswordDb = "bf";
        /// <summary>
        /// Codes of the seeded company, user and group. Login calls pass an empty password for this
        /// user.
        /// </summary>
        public const string Ditta = "SDKDITTA", Utente = "sdkutente", Gruppo = "SDKGRUPPO";
        /// <summary>
        /// External codes. The BUS_Ditte and BUS_Utenti rows map these to Ditta and Utente, and SDK
        /// calls receive these codes rather than the local ones.
        /// </summary>
        public const string AziendaBus = "AZIENDA1", DittaBus = "DITTABUS", OperatoreBus = "OPBUS";

        /// <summary>
        /// Takes the first 8 characters of a GUID formatted "N", which is 32 hex digits with no
        /// hyphens, so each fixture gets a name like "bf_test_sdk_" followed by 8 hex digits and
        /// does not clash with databases left by other runs.
        /// </summary>
        public readonly string NomeDb = "bf_test_sdk_" + Guid.NewGuid().ToString("N").Substring(0, 8);
        /// <summary>
        /// The connection file of the application folder. Its content is saved before the database
        /// is created so that Dispose can restore it.
        /// </summary>
        private readonly string fileConnessione = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
        /// <summary>
        /// Stays null when no connection file existed. Dispose then deletes the file instead of
        /// rewriting it.
        /// </summary>
        private readonly byte[] connessionePrecedente;

        public DatabaseSdk()
        {
            // Read before any database call, so the bytes are the ones present before the fixture
            // started.
            if (File.Exists(fileConnessione)) connessionePrecedente = File.ReadAllBytes(fileConnessione);
            // The current culture is saved and Italian is set for creation and seeding. The
            // finally block restores it even when an assertion throws.
            CultureInfo cultura = Thread.CurrentThread.CurrentCulture;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT");
            try
            {
                string errore;
                // Each Assert.True carries the out error text as its failure message, so a failed
                // creation or script run shows the reason.
                Assert.True(ClsSecurityDB.CreaNuovoDatabase(Server, NomeDb, UtenteDb, PasswordDb, "SQLSERVER", true, out errore), errore);
                // The schema script is found by FileDellaRepo, which searches upward from the test
                // output folder.
                Assert.True(ClsSecurityDB.EseguiScriptSuDatabase(Server, NomeDb, UtenteDb, PasswordDb, "SQLSERVER",
                    FileDellaRepo("GestoreFramework", "Crea database BusinessFile8_4_0.SQL"), true, out errore), errore);

                // Seeds an active user with no forced password change, a group flagged as
                // administrator, the user's membership, and read, write and conservation rights on
                // the company.
                new Ditte { Codice = Ditta, Descrizione = "Ditta di prova SDK" }.Insert();
                new Utenti { Login = Utente, Disattivo = "N", ObbligoCambioPwd = "N" }.Insert();
                new Gruppi_Anagrafe { CodGruppo = Gruppo, DescrizioneEstesa = "Gruppo di prova SDK", flagAmministratore = "S" }.Insert();
                new Gruppi_AssociazioneUtenti { CodGruppo = Gruppo, Utente = Utente }.Insert();
                new DirittiGruppiDitta { CodiceDitta = Ditta, CodGruppo = Gruppo, Lettura = "S", Scrittura = "S", ConservazioneSost = "S" }.Insert();
                // Mapping rows. The external company and operator codes lead to the local company
                // and user.
                new BUS_Ditte { DittaBed = Ditta, AziendaBusiness = AziendaBus, DittaBusiness = DittaBus }.Insert();
                new BUS_Utenti { UtenteBed = Utente, UtenteBusiness = OperatoreBus }.Insert();
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = cultura;
            }
        }

        /// <summary>Lo stato dopo un login riuscito, come lo impostano i programmi della suite (senza il controllo dei moduli).</summary>
        public void EntraDopoIlLogin()
        {
            // The ref argument is required by the signature. Its value after the call is not
            // checked.
            bool cambioPassword = false;
            // On failure, the assertion message is every collected error description, one per
            // line.
            Assert.True(ClsSecurity.ImpostaDatiLogin(Utente, "", Ditta, false, false, true, ClsStrutture.enumTipoProvenienzaLog.DaIntegrazioneSDK, ref cambioPassword, true),
                string.Join(Environment.NewLine, Errori()));
        }

        /// <summary>
        /// Collects only the descriptions of the errors gathered by ClsGestioneMessaggi, in list
        /// order. A null list gives an empty result. It depends on TestSdk routing messages to this
        /// list.
        /// </summary>
        public static List<string> Errori()
        {
            var errori = new List<string>();
            foreach (ClsErrore errore in ClsGestioneMessaggi.GetListaMessaggiErrore() ?? new List<ClsErrore>()) errori.Add(errore.Descrizione);
            return errori;
        }

        /// <summary>
        /// Walks from the application base directory up to the filesystem root, trying the path
        /// built from parti under each ancestor. The first folder where the file exists wins. For
        /// example, from a bin output folder it climbs until some ancestor contains
        /// GestoreFramework with the script in it. If no ancestor has it, it throws
        /// FileNotFoundException with the relative path.
        /// </summary>
        public static string FileDellaRepo(params string[] parti)
        {
            for (DirectoryInfo cartella = new DirectoryInfo(AppDomain.CurrentDomain.BaseDirectory); cartella != null; cartella = cartella.Parent)
            {
                string file = Path.Combine(cartella.FullName, Path.Combine(parti));
                if (File.Exists(file)) return file;
            }
            throw new FileNotFoundException(Path.Combine(parti));
        }

        /// <summary>
        /// Connects to master, because the test database cannot be dropped while it is the one in
        /// use. The name is bracketed as an identifier. IF EXISTS keeps Dispose from failing when
        /// the database is already gone.
        /// </summary>
        public void Dispose()
        {
            using (var connessione = new SqlConnection(TnetSql.getStringaConnessione("SQLSERVER", Server, "master", UtenteDb, PasswordDb)))
            {
                connessione.Open();
                new SqlCommand("DROP DATABASE IF EXISTS [" + NomeDb + "]", connessione).ExecuteNonQuery();
            }
            // Puts back the original connection file, or removes the one created during the run
            // when none existed before.
            if (connessionePrecedente != null) File.WriteAllBytes(fileConnessione, connessionePrecedente);
            else File.Delete(fileConnessione);
            // Called last, after the connection file has been restored or removed.
            TnetSql.ResetStringaConnessione();
        }
    }

    /// <summary>
    /// Every class marked with Collection("IntegrazioneSdk") receives the same DatabaseSdk
    /// instance. It is created before the first of these tests and disposed after the last.
    /// DisableParallelization keeps this collection from running alongside others, since the
    /// message list, message type and login are static state shared by the whole process.
    /// </summary>
    [CollectionDefinition("IntegrazioneSdk", DisableParallelization = true)]
    public class CollezioneIntegrazioneSdk : ICollectionFixture<DatabaseSdk> { }

    /// <summary>I test dell'SDK girano con la cultura italiana del programma e con i messaggi raccolti per il chiamante.</summary>
    public abstract class TestSdk : IDisposable
    {
        /// <summary>
        /// The shared fixture injected by xUnit. Derived tests use it to set the logged-in state.
        /// </summary>
        protected readonly DatabaseSdk database;
        /// <summary>
        /// Field initializers run before the constructor body, so these hold the culture and
        /// message type in force before the test changed them, and Dispose restores them.
        /// </summary>
        private readonly CultureInfo cultura = Thread.CurrentThread.CurrentCulture;
        private readonly ClsStrutture.enumMessaggeType tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;

        protected TestSdk(DatabaseSdk database)
        {
            this.database = database;
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT");
            // Messages are gathered in the list that DatabaseSdk.Errori reads, so assertions can
            // inspect them.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore;
            // Cleared so each test sees only the errors raised during its own run.
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
        }

        /// <summary>
        /// Virtual so derived classes can add their own cleanup. Clearing the list first keeps
        /// errors from one test out of the next.
        /// </summary>
        public virtual void Dispose()
        {
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
            Thread.CurrentThread.CurrentCulture = cultura;
        }
    }

    /// <summary>
    /// SDKLogin: l'operatore e la ditta di Business portano all'utente e alla ditta di Business File; senza licenza (nessun
    /// modulo attivo su questo computer) il login è rifiutato.
    /// </summary>
    [Collection("IntegrazioneSdk")]
    public class LoginSdkTests : TestSdk
    {
        public LoginSdkTests(DatabaseSdk database) : base(database) { }

        [Fact]
        public void SenzaLicenzaIlLoginSdkERifiutato()
        {
            // ClsIntegrazioneSdk is disposable, so each test scopes it with using.
            using (var sdk = new ClsIntegrazioneSdk())
            {
                Assert.False(sdk.SDKLogin(DatabaseSdk.OperatoreBus, DatabaseSdk.AziendaBus, DatabaseSdk.DittaBus));
            }
            Assert.Contains("Errore lettura dati licenza DB.", DatabaseSdk.Errori());

            // Lo stesso utente, senza il controllo dei moduli, è valido: a rifiutare è la licenza.
            bool amministratore, cambioPassword = false;
            // The out value amministratore is not checked. Only the validation result matters
            // here.
            Assert.True(ClsSecurity.ValidaLoginBusinessFile(DatabaseSdk.Utente, "", DatabaseSdk.Ditta, out amministratore, false, false, false,
                ClsStrutture.enumTipoProvenienzaLog.DaIntegrazioneSDK, ref cambioPassword));
        }

        [Fact]
        public void UnOperatoreNonAssociatoERifiutatoConIlSuoMessaggio()
        {
            using (var sdk = new ClsIntegrazioneSdk())
            {
                // An operator code with no BUS_Utenti row.
                Assert.False(sdk.SDKLogin("SCONOSCIUTO", DatabaseSdk.AziendaBus, DatabaseSdk.DittaBus));
            }
            // The expected text is built through clsErrori with the same operator code, so the
            // test does not depend on the literal wording.
            Assert.Contains(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.UtenteNonAssociatoAIntegrazioneBusiness, "SCONOSCIUTO"), DatabaseSdk.Errori());
        }
    }

    /// <summary>
    /// SDKIndicizzazioneAutomatica archivia un file nella categoria collegata all'oggetto di Business (categoria creata dal test,
    /// la tabella P_ la crea il programma), con le chiavi del documento di Business e gli attributi dati dal chiamante; la ricerca
    /// dell'SDK lo ritrova. Il chiamante è già entrato (file da SDK): SDKRicerca, che fa sempre il login, senza licenza rifiuta.
    /// </summary>
    [Collection("IntegrazioneSdk")]
    public class ArchiviazioneSdkTests : TestSdk
    {
        /// <summary>
        /// Object code, type, series and register. DocumentoDiBusiness and the
        /// BUS_LinkOggettiCategorie row both use them, and they must match for the link between
        /// document and category to be found.
        /// </summary>
        private const string Categoria = "FattureSDK", Oggetto = "BSVEBOLL", Tipo = "A", Serie = "A", Registro = "R";
        private readonly string archivio;
        private readonly string file;

        public ArchiviazioneSdkTests(DatabaseSdk database) : base(database)
        {
            // The archive folder and the source file are named after the fixture's database, so
            // they are unique to the run. The constructor runs again for each test.
            archivio = Path.Combine(Path.GetTempPath(), database.NomeDb + "_archivio");
            Directory.CreateDirectory(archivio);
            file = Path.Combine(Path.GetTempPath(), database.NomeDb + "_fattura_17.txt");
            // This content is later compared with the archived copy and the checked-out copy.
            File.WriteAllText(file, "Fattura 17 del 15/03/2024 - Rossi Mario");
        }

        /// <summary>
        /// Base cleanup runs first. The archive folder is deleted recursively because archiving
        /// writes subfolders and files into it.
        /// </summary>
        public override void Dispose()
        {
            base.Dispose();
            File.Delete(file);
            Directory.Delete(archivio, true);
        }

        /// <summary>
        /// Builds a fresh object on each call, so a test that adds keys to ListaInfoSalvataggio
        /// does not change what other calls return. Its single principal entry, on table testmag,
        /// carries the key fields codditt, tm_tipork, tm_anno, tm_serie and tm_numdoc.
        /// </summary>
        private ClsBusSalvataggio DocumentoDiBusiness()
        {
            var chiavi = new Dictionary<string, string>
            {
                { "codditt", DatabaseSdk.DittaBus }, { "tm_tipork", Tipo }, { "tm_anno", "2024" }, { "tm_serie", Serie }, { "tm_numdoc", "17" }
            };
            return new ClsBusSalvataggio
            {
                AziendaBus = DatabaseSdk.AziendaBus, DittaBUS = DatabaseSdk.DittaBus, UtenteBUS = DatabaseSdk.OperatoreBus,
                CodiceOggetto = Oggetto, TipoOggetto = Tipo, Serie = Serie, Registro = Registro,
                Provenienza = enumTipoProvenienza.ProvenienzaFilesSDK,
                ListaInfoSalvataggio = new List<ClsInfoSalvataggio> { new ClsInfoSalvataggio { bPrincipale = true, TabellaGestionale = "testmag", ListCampiValore = chiavi } }
            };
        }

        [Fact]
        public void IlFileArchiviatoNellaCategoriaSiRitrova()
        {
            // Sets the logged-in state directly, because the SDK's own login would refuse without
            // a licence.
            database.EntraDopoIlLogin();

            // La cartella dell'archivio, la categoria con due attributi e il suo collegamento ai documenti di Business.
            ClsParametri parametri = ClsParametri.GetRecordParametri();
            // Points the indexed-file root at the temporary archive. Update must report exactly
            // one row changed.
            parametri.PathBaseFileIndicizzati = archivio;
            Assert.Equal(1, parametri.Update());
            // A new category with two text attributes. The lists for file-name rules, visibility
            // and barcode mappings are set to empty before saving.
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = Categoria;
            categoria.CorpoCAT = new List<CorpoCategoria>
            {
                new CorpoCategoria(null) { Nome = "NumeroDocumento", Descrizione = "Numero documento", Tipo = "A", Lunghezza = 30, Posizione = 1, Visibile = true, ValDefault = "" },
                new CorpoCategoria(null) { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 60, Posizione = 2, Visibile = true, ValDefault = "" }
            };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            // SalvaCategoria returns only a bool, so the new code is found by description. Single
            // fails if the description occurs more than once in the shared database.
            int codCategoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == Categoria).Codice.Value;

            // Links the object, type, series and register to the category with automatic archiving
            // on, so SDKIndicizzazioneAutomatica can resolve the target category from the
            // document.
            new BUS_LinkOggettiCategorie
            {
                AziendaBusiness = DatabaseSdk.AziendaBus, CodOggetto = Oggetto, ProgressivoTipo = 1, CodCategoria = codCategoria, TipologiaOggetto = Tipo,
                Serie = Serie, Registro = Registro, FiltroWhere = "", TabellaGestionale = "testmag",
                ArchiviazioneAutomatica = "S", ArchiviazioneAutomaticaMassiva = "N", ArchiviazioneConBarcode = "N", FascicoloAutomatico = "N"
            }.Insert();

            // The category is reloaded to get the NumCampo numbers given to the attributes on
            // save. The attribute values passed to the SDK are keyed by those numbers.
            var letta = new ClsCategoria(null);
            Assert.True(letta.ValorizzaClasseCategoriaByCodice(codCategoria));
            var attributi = new Dictionary<int, string>
            {
                { letta.CorpoCAT.Single(c => c.Nome == "NumeroDocumento").NumCampo.Value, "FT-17/2024" },
                { letta.CorpoCAT.Single(c => c.Nome == "Cliente").NumCampo.Value, "Rossi Mario" }
            };

            using (var sdk = new ClsIntegrazioneSdk())
            {
                int idDocumento;
                string errore;
                // On failure the out error becomes the assertion message. A positive idDocumento
                // is the id the search must return.
                Assert.True(sdk.SDKIndicizzazioneAutomatica(DocumentoDiBusiness(), file, false, codCategoria, attributi, string.Empty, false, true, out idDocumento, out errore), errore);
                Assert.True(idDocumento > 0);

                // La ricerca dell'SDK per testo trova il documento con i suoi attributi e il file nell'archivio.
                DataTable trovati;
                // Searches the category for the text of the first attribute and expects exactly
                // one matching row.
                Assert.True(sdk.SDK_BFile_RicercaByFilterText(codCategoria, "FT-17/2024", 0, 10, out trovati, out errore), errore);
                DataRow riga = Assert.Single(trovati.Rows.Cast<DataRow>());
                Assert.Equal(idDocumento, Convert.ToInt32(riga["IdCampo"]));
                Assert.Equal("Rossi Mario", riga["Cliente"].ToString());
                Assert.Equal(Path.GetFileName(file), riga["NomeFileOriginale"].ToString());
                Assert.Equal(DatabaseSdk.Utente, riga["OperatoreCreatore"].ToString());
                // PathFile is relative to the archive root and uses backslashes. They are replaced
                // with the current separator before the archived copy is read.
                string archiviato = Path.Combine(archivio, riga["PathFile"].ToString().Replace('\\', Path.DirectorySeparatorChar));
                Assert.Equal(File.ReadAllText(file), File.ReadAllText(archiviato));

                // Le chiavi del documento di Business portano allo stesso documento (la ricerca che SDKRicerca fa dopo il login).
                Dictionary<int, List<int>> perChiavi = ClsIntegrazioneSdk.SetBusSalvataggio(DocumentoDiBusiness()).GetRicercaDocumenti(false);
                Assert.Equal(new[] { idDocumento }, perChiavi[codCategoria]);

                // SDKRicerca fa il login dell'SDK: senza licenza non cerca.
                List<string> elenco;
                // No licence, so SDKRicerca's own login fails. The error must be the
                // LOGIN_NOT_VALID description, not a search error.
                Assert.False(sdk.SDKRicerca(DocumentoDiBusiness(), codCategoria, new Dictionary<int, string>(), archivio, true, false, false, out elenco, out errore));
                Assert.Equal(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.LOGIN_NOT_VALID), errore);
            }
        }

        [Fact]
        public void UnEstrattoNonScrittoNonLasciaIlDocumentoBloccato()
        {
            database.EntraDopoIlLogin();
            ClsParametri parametri = ClsParametri.GetRecordParametri();
            parametri.PathBaseFileIndicizzati = archivio;
            Assert.Equal(1, parametri.Update());
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = "EstrattiSDK";
            categoria.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria(null) { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 60, Posizione = 1, Visibile = true, ValDefault = "" } };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            int codCategoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "EstrattiSDK").Codice.Value;

            // Gets a ClsDocumento from the category code and loads the temporary file into it
            // before saving.
            ClsDocumento documento = ClsDocumento.GetDocumentoById(codCategoria);
            documento.LoadStreamFromfile(file);
            documento.PathCompletoFile = file;
            documento.PathCompletoFileDowload = file;
            documento.SetNomeFile(Path.GetFileName(file));
            documento.MantieniFileOriginale = true;
            Assert.True(documento.SalvaDocumento(), string.Join(Environment.NewLine, DatabaseSdk.Errori()));

            using (var sdk = new ClsIntegrazioneSdk())
            {
                // In una cartella che non c'è il file non si scrive: il documento non risulta estratto e si estrae dopo.
                string estratto = null, errore = null;
                // The folder does not exist, so the call returns false. The next call then
                // succeeds, which shows the failed attempt left the document free to check out.
                Assert.False(sdk.SDK_DocumentoCheckout(codCategoria, documento.IdDocumento.Value, Path.Combine(archivio, "manca"), ref estratto, ref errore));
                string cartella = Directory.CreateDirectory(Path.Combine(archivio, "estratti")).FullName;
                // estratto receives by ref the path of the written copy, whose content must equal
                // the source.
                Assert.True(sdk.SDK_DocumentoCheckout(codCategoria, documento.IdDocumento.Value, cartella, ref estratto, ref errore), errore);
                Assert.Equal(File.ReadAllText(file), File.ReadAllText(estratto));
            }
        }

        [Fact]
        public void LeChiaviDelDocumentoDiBusinessSiAssocianoComeValori()
        {
            database.EntraDopoIlLogin();
            // una riga gia' salvata, su cui l'associazione controlla che i campi ci siano
            TnetSql.ExecuteNonQuery("INSERT INTO BUS_SalvataggioDoc (Id, CodiceCategoria, ChiaveRecordCategoria) VALUES (900, 900, 1)");
            ClsInfoSalvataggio principale = DocumentoDiBusiness().ListaInfoSalvataggio[0];
            // Adds AziendaBusiness to the key fields, so it is stored with the others.
            principale.ListCampiValore.Add("AziendaBusiness", DatabaseSdk.AziendaBus);

            // IdDocumento is stored as ChiaveRecordCategoria, so the row is looked up below with
            // category 900 and key 2.
            var documento = new ClsDocumentoDaIntegrare(null) { IdCategoria = 900, IdDocumento = 2 };
            Assert.True(documento.SalvaDocumento(new List<ClsInfoSalvataggio> { principale }, false, false, false), string.Join(Environment.NewLine, DatabaseSdk.Errori()));

            // Single requires that the save wrote exactly one row for this category and key.
            DataRow riga = Assert.Single(TnetSql.ExecuteReader("SELECT AziendaBusiness, codditt, tm_tipork, tm_anno, tm_numdoc FROM BUS_SalvataggioDoc WHERE CodiceCategoria = 900 AND ChiaveRecordCategoria = 2").Rows.Cast<DataRow>());
            // Values are compared as strings in the order of the SELECT columns.
            Assert.Equal(new[] { DatabaseSdk.AziendaBus, DatabaseSdk.DittaBus, "A", "2024", "17" }, riga.ItemArray.Select(v => Convert.ToString(v)));
        }

        /// <summary>Un documento con un collegamento per la sua serie e uno per tutte le serie e i registri si fascicola con quello della serie.</summary>
        [Fact]
        public void LaFascicolazioneAutomaticaPreferisceIlCollegamentoDellaSerie()
        {
            // Two links for the same object: one with series "*" and one with the test's series,
            // both with register "*". TabellaGestionale is set differently on each so the result
            // shows which link was chosen.
            foreach (string serie in new[] { "*", Serie })
                new BUS_LinkOggettiCategorie
                {
                    AziendaBusiness = DatabaseSdk.AziendaBus, CodOggetto = "DOC_MAG", ProgressivoTipo = 1, CodCategoria = 1, TipologiaOggetto = Tipo,
                    Serie = serie, Registro = "*", FiltroWhere = "", TabellaGestionale = serie == "*" ? "generica" : "della_serie", FascicoloAutomatico = "S"
                }.Insert();

            int codWorkflow;
            string tabella, filtro;
            bool contabilizzazione;
            // Runs without a login. Of the out values, only tabella is checked.
            Assert.True(ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(DatabaseSdk.AziendaBus, "DOC_MAG", Tipo, Serie, Registro, null,
                out codWorkflow, out tabella, out filtro, out contabilizzazione));
            Assert.Equal("della_serie", tabella);
        }

        /// <summary>La ricerca dei documenti di Business (SDKBusDocRicerca) rende i documenti di tutte le categorie che li hanno, non solo dell'ultima.</summary>
        [Fact]
        public void LaRicercaDelDocumentoDiBusinessRendeOgniCategoria()
        {
            database.EntraDopoIlLogin();
            // Category 910 holds the pre-existing row. The loop then saves the same document key,
            // IdDocumento 3, under categories 911 and 912.
            TnetSql.ExecuteNonQuery("INSERT INTO BUS_SalvataggioDoc (Id, CodiceCategoria, ChiaveRecordCategoria) VALUES (910, 910, 1)");
            foreach (int categoria in new[] { 911, 912 })
            {
                ClsInfoSalvataggio principale = DocumentoDiBusiness().ListaInfoSalvataggio[0];
                principale.ListCampiValore.Add("AziendaBusiness", DatabaseSdk.AziendaBus);
                var documento = new ClsDocumentoDaIntegrare(null) { IdCategoria = categoria, IdDocumento = 3 };
                Assert.True(documento.SalvaDocumento(new List<ClsInfoSalvataggio> { principale }, false, false, false), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            }

            // Each returned row carries a CodiceCategoria, and both categories must appear.
            DataTable trovati = ClsIntegrazioneSdk.SetBusSalvataggio(DocumentoDiBusiness()).GetBusDocRicerca(false, "S");
            List<int> categorie = trovati.Rows.Cast<DataRow>().Select(r => Convert.ToInt32(r["CodiceCategoria"])).ToList();
            Assert.Contains(911, categorie);
            Assert.Contains(912, categorie);
        }

        /// <summary>Un utente senza diritti ne' visibilita' sulle categorie dei documenti di Business non ne trova nessuno.</summary>
        [Fact]
        public void UnUtenteSenzaDirittiSulleCategorieNonTrovaIDocumentiDiBusiness()
        {
            database.EntraDopoIlLogin();
            // Uses its own ids, 920 and 921, so rows left by the other tests in the shared
            // database do not affect it.
            TnetSql.ExecuteNonQuery("INSERT INTO BUS_SalvataggioDoc (Id, CodiceCategoria, ChiaveRecordCategoria) VALUES (920, 920, 1)");
            ClsInfoSalvataggio principale = DocumentoDiBusiness().ListaInfoSalvataggio[0];
            principale.ListCampiValore.Add("AziendaBusiness", DatabaseSdk.AziendaBus);
            var documento = new ClsDocumentoDaIntegrare(null) { IdCategoria = 921, IdDocumento = 3 };
            Assert.True(documento.SalvaDocumento(new List<ClsInfoSalvataggio> { principale }, false, false, false), string.Join(Environment.NewLine, DatabaseSdk.Errori()));

            // A second user in a non-administrator group with read-only rights on the company and
            // no visibility on categories. These rows stay in the shared database.
            new Utenti { Login = "sdkospite", Disattivo = "N", ObbligoCambioPwd = "N" }.Insert();
            new Gruppi_Anagrafe { CodGruppo = "SDKOSPITI", DescrizioneEstesa = "Gruppo senza diritti", flagAmministratore = "N" }.Insert();
            new Gruppi_AssociazioneUtenti { CodGruppo = "SDKOSPITI", Utente = "sdkospite" }.Insert();
            new DirittiGruppiDitta { CodiceDitta = DatabaseSdk.Ditta, CodGruppo = "SDKOSPITI", Lettura = "S", Scrittura = "N", ConservazioneSost = "N" }.Insert();
            bool cambioPassword = false;
            try
            {
                // Logs in as the guest user, so the search runs with that user's rights.
                Assert.True(ClsSecurity.ImpostaDatiLogin("sdkospite", "", DatabaseSdk.Ditta, false, false, true, ClsStrutture.enumTipoProvenienzaLog.DaIntegrazioneSDK, ref cambioPassword, true),
                    string.Join(Environment.NewLine, DatabaseSdk.Errori()));
                Assert.Empty(ClsIntegrazioneSdk.SetBusSalvataggio(DocumentoDiBusiness()).GetBusDocRicerca(false, "S").Rows);
            }
            finally
            {
                // Restores the main user's login even when an assertion fails, so this test does
                // not leave the guest logged in.
                database.EntraDopoIlLogin();
            }
        }

        /// <summary>Un lotto gia' chiuso, chiuso di nuovo senza riaprirlo, non si chiude: la chiamata lo dice e ne porta il motivo.</summary>
        [Fact]
        public void UnLottoCheNonSiChiudeNonRisultaChiuso()
        {
            database.EntraDopoIlLogin();
            // Inserts lot 841 directly in state 'C' for the company. The call below is expected to
            // refuse to close it again.
            TnetSql.ExecuteNonQuery("INSERT INTO AS_Lotti_Testata (Codice, CodiceDitta, CodDescrittivo, TipoDocumento, Stato) VALUES (841, 'SDKDITTA', 'LOTTO CHIUSO SDK', 1, 'C')");
            string errore = "";
            // The call returns false, and errore carries the reason that is compared next.
            Assert.False(IntegrazioneXML.SDKXML_ChiusuraLotto(841, false, ref errore));
            Assert.Equal("Il lotto risulta essere già chiuso.", errore);
        }

        /// <summary>Senza licenza il login dell'SDK rifiuta: il controllo dei file gia' archiviati e l'archiviazione con barcode generico non riescono.</summary>
        [Fact]
        public void SenzaLicenzaIlControlloDeiVecchiFileEIlBarcodeGenericoSonoRifiutati()
        {
            // No EntraDopoIlLogin here. Both calls go through the SDK login, which fails without a
            // licence. Only the return values are checked.
            using (var sdk = new ClsIntegrazioneSdk())
            {
                List<int> documenti;
                bool firmati, inLottiAperti, inLottiNonAperti;
                string errore;
                Assert.False(sdk.SDKCheckVecchiFilesArchiviatiAutomaticamente(DocumentoDiBusiness(), 1, out documenti, out firmati, out inLottiAperti, out inLottiNonAperti, out errore));
                Assert.False(sdk.SDKArchiviazioneTramiteBarcodeGenerici(DocumentoDiBusiness(), "BC0001", true, out errore));
            }
        }

        /// <summary>Un lotto aperto non si riapre: la chiamata lo dice e ne porta il motivo.</summary>
        [Fact]
        public void UnLottoApertoNonRisultaRiaperto()
        {
            database.EntraDopoIlLogin();
            // State 'A' marks the lot as open for this test, and the expected message says only
            // closed or signed lots can be reopened.
            TnetSql.ExecuteNonQuery("INSERT INTO AS_Lotti_Testata (Codice, CodiceDitta, CodDescrittivo, TipoDocumento, Stato) VALUES (842, 'SDKDITTA', 'LOTTO APERTO SDK', 1, 'A')");
            string errore = "";
            Assert.False(IntegrazioneXML.SDKXML_RiaperturaLotto(842, ref errore));
            Assert.Equal("Un lotto deve essere chiuso o firmato per poter essere riaperto.", errore);
        }

        /// <summary>Un lotto chiuso non si cancella: la chiamata non riesce e il lotto resta.</summary>
        [Fact]
        public void UnLottoChiusoNonRisultaCancellato()
        {
            database.EntraDopoIlLogin();
            TnetSql.ExecuteNonQuery("INSERT INTO AS_Lotti_Testata (Codice, CodiceDitta, CodDescrittivo, TipoDocumento, Stato) VALUES (843, 'SDKDITTA', 'LOTTO DA CANCELLARE SDK', 1, 'C')");
            Assert.False(IntegrazioneXML.SDKXML_CancellazioneLotto(843));
            // The row must still be found after the failed delete.
            Assert.NotNull(ClsASLottiTestata.GetByPk(843));
        }

        /// <summary>Un lotto che non c'è non risulta cancellato: la chiamata non riesce.</summary>
        [Fact]
        public void UnLottoInesistenteNonRisultaCancellato()
        {
            database.EntraDopoIlLogin();
            // Precondition: no lot with code 844 exists in the shared database.
            Assert.Null(ClsASLottiTestata.GetByPk(844));
            Assert.False(IntegrazioneXML.SDKXML_CancellazioneLotto(844));
        }
    }

    /// <summary>
    /// GenerazioneFatturaElettronica: dai dati di scambio del chiamante e dai parametri di trasmissione della ditta scrive la
    /// fattura FatturaPA 1.2. La chiamata pubblica fa il login e controlla il modulo: senza licenza rifiuta; i passi che vengono
    /// dopo quei controlli (parametri, creazione della fattura, progressivo d'invio, file finale) girano nel loro ordine.
    /// </summary>
    [Collection("IntegrazioneSdk")]
    public class FatturaElettronicaSdkTests : TestSdk
    {
        /// <summary>
        /// Code of the transmission parameters and of the company record they belong to.
        /// </summary>
        private const string Impronta = "IMPRSDK";
        private const string NS = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2";

        public FatturaElettronicaSdkTests(DatabaseSdk database) : base(database)
        {
            // xUnit builds this class once per test, but the database is shared, so the seed rows
            // are inserted only the first time. Later runs would hit existing keys.
            if (ClsFE_Parametri.GetByPk(Impronta) != null) return;
            new AS_ImprontaInf_AnagrafiDitte { Codice = Impronta, Descrizione = "Impronta SDK" }.Insert();
            new AS_ImprontaInf_DitteBFDitteImpronta { CodiceDittaBF = DatabaseSdk.Ditta, CodiceAnagrafeDittaImprInf = Impronta, Predefinito = "S" }.Insert();
            // ProgressivoInvio starts at "00041". DopoIControlliScriveLaFatturaPA expects "00042"
            // after GestioneProgressivoInvio.
            Assert.True(new ClsFE_Parametri
            {
                DittaImprontaInf = Impronta, Tramisttente_IdPaese = "IT", Tramisttente_IdCodice = "01234567890", ProgressivoInvio = "00041",
                Cedente_IdPaese = "IT", Cedente_IdCodice = "01234567890", Cedente_Denominazione = "Ditta di Prova Srl", Cedente_RegimeFiscale = "RF01",
                Cedente_Indirizzo = "Via Roma", Cedente_NumeroCivico = "1", Cedente_Cap = "20100", Cedente_Comune = "Milano", Cedente_Provincia = "MI", Cedente_Nazione = "IT",
                Cedente_Organiz_Presente = false, Cedente_Rea_Presente = false, Cedente_Contatti_Presente = false, Rappresent_Presente = false, Terzo_Presente = false
            }.Insert());
        }

        /// <summary>
        /// Exchange data from the caller: a private recipient, one body with one line of 2 × 50 =
        /// 100, VAT at 22% giving 22, and a total of 100 + 22 = 122, paid in full by one payment of
        /// 122.
        /// </summary>
        private static Scambio.FatturaElettronicaType Dati()
        {
            return new Scambio.FatturaElettronicaType
            {
                FatturaElettronicaHeader = new Scambio.FatturaElettronicaHeaderType
                {
                    ClientePrivato = true,
                    CodiceDestinatario = "ABC1234",
                    CessionarioCommittente = new Scambio.CessionarioCommittenteType
                    {
                        DatiAnagrafici = new Scambio.DatiAnagraficiCessionarioType
                        {
                            CodiceFiscale = "RSSMRA80A01F205X",
                            Anagrafica = new Scambio.AnagraficaType { Items = new[] { "Mario", "Rossi" }, ItemsElementName = new[] { Scambio.ItemsChoiceType.Nome, Scambio.ItemsChoiceType.Cognome } }
                        },
                        Sede = new Scambio.IndirizzoType { Indirizzo = "Via Verdi", NumeroCivico = "2", CAP = "10100", Comune = "Torino", Provincia = "TO", Nazione = "IT" }
                    }
                },
                FatturaElettronicaBody = new[]
                {
                    new Scambio.FatturaElettronicaBodyType
                    {
                        DatiGenerali = new Scambio.DatiGeneraliType
                        {
                            DatiGeneraliDocumento = new Scambio.DatiGeneraliDocumentoType
                            {
                                TipoDocumento = "TD01", Divisa = "EUR", Data = new DateTime(2024, 3, 15), Numero = "17",
                                ImportoTotaleDocumento = 122m, ImportoTotaleDocumentoSpecified = true
                            }
                        },
                        DatiBeniServizi = new Scambio.DatiBeniServiziType
                        {
                            DettaglioLinee = new[]
                            {
                                new Scambio.DettaglioLineeType { NumeroLinea = "1", Descrizione = "Consulenza", Quantita = 2m, QuantitaSpecified = true, PrezzoUnitario = 50m, PrezzoTotale = 100m, AliquotaIVA = 22m }
                            },
                            DatiRiepilogo = new[] { new Scambio.DatiRiepilogoType { AliquotaIVA = 22m, ImponibileImporto = 100m, Imposta = 22m } }
                        },
                        DatiPagamento = new[]
                        {
                            new Scambio.DatiPagamentoType
                            {
                                CondizioniPagamento = "TP02",
                                DettaglioPagamento = new[] { new Scambio.DettaglioPagamentoType { ModalitaPagamento = "MP05", ImportoPagamento = 122m, IBAN = "IT60X0542811101000000123456" } }
                            }
                        }
                    }
                }
            };
        }

        /// <summary>
        /// No login here, so the public entry point runs its own login and refuses for lack of a
        /// licence.
        /// </summary>
        [Fact]
        public void SenzaLicenzaLaGenerazioneERifiutata()
        {
            string percorso = null, errore = null;
            using (var sdk = new ClsIntegrazioneSdk())
            {
                Assert.False(sdk.SimulazioneGenerazioneFatturaElettronica(DatabaseSdk.AziendaBus, DatabaseSdk.DittaBus, DatabaseSdk.OperatoreBus, Dati(), false, 0, ref percorso, ref errore));
            }
            // The expected error names the local user and company. This shows the external codes
            // were already mapped to them when the login failed.
            Assert.Equal(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Login_businessfile_Errore, DatabaseSdk.Utente, DatabaseSdk.Ditta), errore);
            // The path stays null because the refusal comes before any file is written.
            Assert.Null(percorso);
        }

        /// <summary>
        /// Finds the single non-public instance method with this name and parameter count and
        /// invokes it with the array. Reflection writes out and ref results back into that array.
        /// The method must return true; the failure message is the last argument, the error text.
        /// The array is returned, so callers read results by index, for example element 1 after
        /// GetParametri(Impronta, null, "").
        /// </summary>
        private static object[] Passo(ClsIntegrazioneSdk sdk, string metodo, params object[] argomenti)
        {
            MethodInfo passo = typeof(ClsIntegrazioneSdk).GetMethods(BindingFlags.Instance | BindingFlags.NonPublic)
                .Single(m => m.Name == metodo && m.GetParameters().Length == argomenti.Length);
            Assert.True((bool)passo.Invoke(sdk, argomenti), metodo + ": " + argomenti[argomenti.Length - 1]);
            return argomenti;
        }

        [Fact]
        public void DopoIControlliScriveLaFatturaPA()
        {
            database.EntraDopoIlLogin();
            // The output folder under the application path is created first, because the
            // file-writing step writes there.
            Directory.CreateDirectory(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App", "Fatt_Elettr")); // la cartella dell'installazione
            string percorso = null;
            try
            {
                using (var sdk = new ClsIntegrazioneSdk())
                {
                    var parametri = (ClsFE_Parametri)Passo(sdk, "GetParametri", Impronta, null, "")[1];
                    // Element 2 holds the invoice converted from the exchange data into the 1.2
                    // type, using the parameters loaded by the previous step.
                    var fattura = (global::FattElettr_1_2.FatturaElettronicaType)Passo(sdk, "CreazioneOggettoFatturazioneElettronica", Dati(), parametri, null, "")[2];
                    // Element 2 of this call is the next progressive. The stored "00041" becomes
                    // "00042", which the assertions below check.
                    fattura.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio =
                        (string)Passo(sdk, "GestioneProgressivoInvio", Impronta, parametri, "00000", "")[2];
                    // File name from the transmitter's country and code plus the progressive,
                    // giving "IT01234567890_00042.xml".
                    string nome = parametri.Tramisttente_IdPaese + parametri.Tramisttente_IdCodice + "_" + fattura.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio + ".xml";
                    // The enum is private and nested, so it is found by reflection and its FINALE
                    // value is parsed by name.
                    object finale = Enum.Parse(typeof(ClsIntegrazioneSdk).GetNestedType("enumTipoXml", BindingFlags.NonPublic), "FINALE");
                    // Element 4 is the out path of the written file, kept outside the using block
                    // for the assertions and cleanup.
                    percorso = (string)Passo(sdk, "ScriviFileXml", finale, typeof(global::FattElettr_1_2.FatturaElettronicaType), fattura, nome, null, "")[4];
                }

                Assert.Equal("IT01234567890_00042.xml", Path.GetFileName(percorso));
                // The progressive is read back from the database, so the increment must have been
                // saved.
                Assert.Equal("00042", ClsFE_Parametri.GetByPk(Impronta).ProgressivoInvio);

                // The root is in the invoice namespace, while its children are looked up without
                // one. The assertions depend on the child elements being unqualified.
                XElement xml = XDocument.Load(percorso).Root;
                Assert.Equal(XName.Get("FatturaElettronica", NS), xml.Name);
                Assert.Equal("FPR12", (string)xml.Attribute("versione"));
                XElement testata = xml.Element("FatturaElettronicaHeader");
                XElement trasmissione = testata.Element("DatiTrasmissione");
                Assert.Equal("IT", (string)trasmissione.Element("IdTrasmittente").Element("IdPaese"));
                Assert.Equal("01234567890", (string)trasmissione.Element("IdTrasmittente").Element("IdCodice"));
                Assert.Equal("00042", (string)trasmissione.Element("ProgressivoInvio"));
                Assert.Equal("FPR12", (string)trasmissione.Element("FormatoTrasmissione"));
                Assert.Equal("ABC1234", (string)trasmissione.Element("CodiceDestinatario"));
                XElement cedente = testata.Element("CedentePrestatore");
                Assert.Equal("Ditta di Prova Srl", (string)cedente.Element("DatiAnagrafici").Element("Anagrafica").Element("Denominazione"));
                Assert.Equal("RF01", (string)cedente.Element("DatiAnagrafici").Element("RegimeFiscale"));
                Assert.Equal("Milano", (string)cedente.Element("Sede").Element("Comune"));
                XElement cessionario = testata.Element("CessionarioCommittente");
                Assert.Equal("RSSMRA80A01F205X", (string)cessionario.Element("DatiAnagrafici").Element("CodiceFiscale"));
                Assert.Equal("Rossi", (string)cessionario.Element("DatiAnagrafici").Element("Anagrafica").Element("Cognome"));
                Assert.Equal("Torino", (string)cessionario.Element("Sede").Element("Comune"));

                XElement corpo = xml.Element("FatturaElettronicaBody");
                XElement documento = corpo.Element("DatiGenerali").Element("DatiGeneraliDocumento");
                Assert.Equal("TD01", (string)documento.Element("TipoDocumento"));
                // The date is written in year-month-day form, regardless of the Italian culture of
                // the thread.
                Assert.Equal("2024-03-15", (string)documento.Element("Data"));
                Assert.Equal("17", (string)documento.Element("Numero"));
                // Amounts are parsed with the invariant culture because the XML uses a dot as
                // decimal separator. Under it-IT a dot would be read as a thousands separator.
                Assert.Equal(122m, decimal.Parse((string)documento.Element("ImportoTotaleDocumento"), CultureInfo.InvariantCulture));
                XElement linea = corpo.Element("DatiBeniServizi").Element("DettaglioLinee");
                Assert.Equal("Consulenza", (string)linea.Element("Descrizione"));
                Assert.Equal(100m, decimal.Parse((string)linea.Element("PrezzoTotale"), CultureInfo.InvariantCulture));
                Assert.Equal(22m, decimal.Parse((string)corpo.Element("DatiBeniServizi").Element("DatiRiepilogo").Element("Imposta"), CultureInfo.InvariantCulture));
                XElement pagamento = corpo.Element("DatiPagamento");
                Assert.Equal("TP02", (string)pagamento.Element("CondizioniPagamento"));
                Assert.Equal("MP05", (string)pagamento.Element("DettaglioPagamento").Element("ModalitaPagamento"));
            }
            finally
            {
                // The generated file is removed even when an assertion fails. The created folder
                // is left in place.
                if (percorso != null) File.Delete(percorso);
            }
        }

        [Fact]
        public void CedenteETerzoDelChiamanteVannoNellaFatturaComeDati()
        {
            database.EntraDopoIlLogin();
            Scambio.FatturaElettronicaType dati = Dati();
            dati.FatturaElettronicaHeader.CedentePrestatore = new Scambio.CedentePrestatoreType
            {
                DatiAnagrafici = new Scambio.DatiAnagraficiCedenteType
                {
                    IdFiscaleIVA = new Scambio.IdFiscaleType { IdPaese = "IT", IdCodice = "09876543210" },
                    Anagrafica = new Scambio.AnagraficaType { Items = new[] { "Bianchi Srl" }, ItemsElementName = new[] { Scambio.ItemsChoiceType.Denominazione } },
                    RegimeFiscale = Scambio.RegimeFiscaleType.RF01
                },
                Sede = new Scambio.IndirizzoType { Indirizzo = "Via Po", NumeroCivico = "3", CAP = "20121", Comune = "Milano", Provincia = "MI", Nazione = "IT" }
            };
            // Il terzo ha solo il codice fiscale: nessun IdFiscaleIVA (vuoto sarebbe fuori schema).
            dati.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente = new Scambio.TerzoIntermediarioSoggettoEmittenteType
            {
                DatiAnagrafici = new Scambio.DatiAnagraficiTerzoIntermediarioType
                {
                    CodiceFiscale = "VRDLGU70A01L219K",
                    Anagrafica = new Scambio.AnagraficaType { Items = new[] { "Verdi Servizi Srl" }, ItemsElementName = new[] { Scambio.ItemsChoiceType.Denominazione } }
                }
            };

            using (var sdk = new ClsIntegrazioneSdk())
            {
                // Only the parameter and conversion steps run. No progressive is consumed and no
                // file is written.
                var parametri = (ClsFE_Parametri)Passo(sdk, "GetParametri", Impronta, null, "")[1];
                var testata = ((global::FattElettr_1_2.FatturaElettronicaType)Passo(sdk, "CreazioneOggettoFatturazioneElettronica", dati, parametri, null, "")[2]).FatturaElettronicaHeader;
                Assert.Equal("MI", testata.CedentePrestatore.Sede.Provincia);
                // A third party with only a tax code must keep IdFiscaleIVA null rather than an
                // empty object.
                Assert.Null(testata.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA);
                Assert.Equal("VRDLGU70A01L219K", testata.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale);
            }
        }
    }
}
