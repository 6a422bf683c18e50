/*
 * Tests FEGateway processing against the shared test database and a local DocEasy REST stub. The
 * constructor starts ElreVan.exe's Main when the test domain has no entry assembly, so the gateway
 * can resolve its program folder. It then saves ElreVan_Gui.xml and notes whether the
 * VELTADEX_FE_Gateway folder already existed, and seeds the user password, an impronta company and
 * its FE parameters once per database. Dispose puts those files back. Each test builds a gateway
 * through Gateway(). It either calls the public, licence-checked processing or the
 * FEGatewayDiProva steps that run from the post-login state.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Text;
using System.Xml.Linq;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using VELTADEX.Dll;
using Xunit;

namespace Tests.Sdk
{
    /// <summary>
    /// FEGateway lavora nella cartella del programma che lo esegue (ElreVan.exe: la cartella dell'assembly d'ingresso, dove stanno
    /// ElreVan_Gui.xml e VELTADEX_FE_Gateway). Nel dominio dei test di xunit non c'è un assembly d'ingresso: il test avvia il Main di
    /// ElreVan in questo dominio con un'opzione che il programma non tratta (nessuna elaborazione, nessuna finestra), come parte il
    /// programma, e da lì FEGateway trova la sua cartella (bin/Debug).
    /// </summary>
    public static class ProgrammaElreVan
    {
        /// <summary>
        /// An entry assembly is present when ElreVan itself is running, or after an earlier call in
        /// this domain. In either case the program is not started again; the constructor relies on
        /// it being set afterwards to find the program folder.
        /// </summary>
        public static void Avvia()
        {
            if (Assembly.GetEntryAssembly() == null)
                AppDomain.CurrentDomain.ExecuteAssembly(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "ElreVan.exe"), new[] { "/nessuna" });
        }
    }

    /// <summary>FEGateway con i passi che le elaborazioni pubbliche fanno dopo l'inizializzazione dell'SDK (login con licenza).</summary>
    public class FEGatewayDiProva : FEGateway
    {
        /// <summary>
        /// The gateway's working folder under its program directory; subfolders such as FE Log, FE
        /// Ricevute and FE Emesse are resolved from here.
        /// </summary>
        public string Radice { get { return Path.Combine(ApplicationDirectory, "VELTADEX_FE_Gateway"); } }

        /// <summary>I passi di SDK_ElaboraFattureRicevute dopo SDK_FEGateway_Initialize, per le ditte con provider DocEasy.</summary>
        public bool RiceviDaDocEasy(out string err)
        {
            // Reads one parameter set per company linked to an impronta; if the SDK call fails,
            // its err is returned with false.
            List<ClsFE_Parametri> parametri;
            if (!oSdk.SDK_FEGateway_GetParametriDitteImpInf(out parametri, out err)) return false;
            foreach (ClsFE_Parametri item in parametri)
            {
                // Per-company gateway state is set before the DocEasy steps, and each iteration
                // overwrites the previous company's values.
                GetDittaBfCod = item.DittaBfCod;
                GetDittaBfDescr = item.DittaBfDescr;
                IsPubbAmm = IsCodUffPa(item.Passive_CodDest);
                // The VAT id is the country code joined to the code, e.g. "IT" + "01234567890"
                // gives "IT01234567890".
                GetCessionarioCommPivaDittaImpInf = item.Cedente_IdPaese + item.Cedente_IdCodice;
                // A null fiscal code becomes an empty string.
                GetCessionarioCommCodFiscDittaImpInf = item.Cedente_CodiceFiscale ?? "";
                List<DocumentoPassivoApiModel> fatture = null;
                string token, cartella;
                // The && chain stops at the first failing step, which ends the whole loop with
                // that step's err, so later companies are not processed. The login token feeds the
                // client switch and both read steps. The list step fills fatture, the read step
                // completes it by ref, and the import consumes it.
                if (!(LeggiParametriFattElettrRicevuteDocEasy(item, out err) && LoginApiDocEasy(out token, out err)
                    && CambioClientiApiDocEasy(token, item.Cedente_IdCodice, out err)
                    && LeggiElencoFattureRicevuteDocEasy(token, ref fatture, ElaboraFepaMancantiDoceasy, out err)
                    && LeggiFattureRicevuteDocEasy(token, out cartella, ref fatture, out err)
                    && ImportaFattElettrRicevuteDocEasy(fatture, out err)))
                    return false;
            }
            // Also reached with an empty parameter list, in which case nothing is downloaded.
            return true;
        }

        /// <summary>I passi di SDK_ElaboraFattureEmesse dopo SDK_FEGateway_Initialize: le fatture della cartella FE Emesse.</summary>
        public bool ElaboraEmesse(out string err)
        {
            List<ClsFE_Parametri> parametri;
            // Issued invoices are processed only if the company parameters were read; otherwise
            // err comes from the SDK call.
            return oSdk.SDK_FEGateway_GetParametriDitteImpInf(out parametri, out err) && ElaboraFattureEmesse(parametri, out err);
        }
    }

    /// <summary>
    /// Le elaborazioni di FEGateway (ElreVan): fatture emesse, fatture ricevute, notifiche. Ogni elaborazione pubblica comincia con il
    /// login dell'SDK che controlla la licenza: senza licenza rifiuta. Il lavoro che viene dopo gira dallo stato dopo il login
    /// (ClsSecurity.ImpostaDatiLogin) contro il servizio REST di DocEasy del banco di prova.
    /// </summary>
    public class FEGatewayTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        /// <summary>
        /// Password is the plain user password: it is stored encrypted in the database and as a
        /// SHA-2 hash in the settings. UtenteApi and PasswordApi go both into the FE parameters and
        /// into the DocEasy stub, so the gateway's API login matches the stub.
        /// </summary>
        private const string Impronta = "IMPRFEGW", PartitaIva = "01234567890", UtenteApi = "apiditta", PasswordApi = "Segreta.1", Password = "Gateway.7";
        /// <summary>
        /// FatturaPA 1.2 namespace used for the root element of the generated invoices.
        /// </summary>
        private const string NS = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2";
        private readonly string configurazione, radice;
        /// <summary>
        /// The field initializer captures the message setting before the constructor turns it off,
        /// so Dispose can restore the caller's value.
        /// </summary>
        private readonly bool radiceEsisteva, visualizzaMessaggio = ClsGestioneMessaggi.VisualizzaMessaggio;
        /// <summary>
        /// Null when ElreVan_Gui.xml did not exist before the test; Dispose then deletes the file
        /// instead of rewriting it.
        /// </summary>
        private readonly byte[] configurazionePrecedente;

        public FEGatewayTests(DatabaseSdk database) : base(database)
        {
            // Must run before the entry assembly's location is read below, which would otherwise
            // be null.
            ProgrammaElreVan.Avvia();
            ClsEncryptionSecurity.valorizzaInitGDPR(); // le regole GDPR sono quelle di questo database
            ClsGestioneMessaggi.VisualizzaMessaggio = false; // ElreVan lavora senza finestre: i messaggi si raccolgono
            string cartellaProgramma = Path.GetDirectoryName(Assembly.GetEntryAssembly().Location);
            configurazione = Path.Combine(cartellaProgramma, "ElreVan_Gui.xml");
            radice = Path.Combine(cartellaProgramma, "VELTADEX_FE_Gateway");
            // The configuration bytes and whether the root folder existed are captured so Dispose
            // can return the program folder to this state.
            if (File.Exists(configurazione)) configurazionePrecedente = File.ReadAllBytes(configurazione);
            radiceEsisteva = Directory.Exists(radice);

            // The class fixture shares one database across the tests, so the seeding below runs
            // only while the FE parameter row keyed by Impronta is absent.
            if (ClsFE_Parametri.GetByPk(Impronta) != null) return;
            // La password dell'utente come la salva Business File (cifrata); in ElreVan_Gui.xml va il suo hash SHA-512.
            string cifrata = "", errore = "";
            // Encrypts the plain password the way it is stored for the user; on failure the
            // assertion message is the returned error.
            Assert.True(ClsEncryptionSecurity.EncryptDataOne(Password, ref cifrata, ref errore), errore);
            Utenti utente = Utenti.GetByPk(DatabaseSdk.Utente);
            utente.Password = cifrata;
            // Exactly one user row must be updated.
            Assert.Equal(1, utente.Update());
            new AS_ImprontaInf_AnagrafiDitte { Codice = Impronta, Descrizione = "Impronta FEGateway" }.Insert();
            // Links the test company to the new impronta as its default ("S").
            new AS_ImprontaInf_DitteBFDitteImpronta { CodiceDittaBF = DatabaseSdk.Ditta, CodiceAnagrafeDittaImprInf = Impronta, Predefinito = "S" }.Insert();
            // The cedente VAT code equals PartitaIva. That makes invoices from IT01234567890 match
            // the company, and it is the client code the DocEasy steps switch to.
            Assert.True(new ClsFE_Parametri
            {
                DittaImprontaInf = Impronta, Tramisttente_IdPaese = "IT", Tramisttente_IdCodice = PartitaIva, ProgressivoInvio = "00001",
                Cedente_IdPaese = "IT", Cedente_IdCodice = PartitaIva, Cedente_CodiceFiscale = PartitaIva, Cedente_Denominazione = "Ditta di Prova Srl", Cedente_RegimeFiscale = "RF01",
                Cedente_Indirizzo = "Via Roma", Cedente_NumeroCivico = "1", Cedente_Cap = "20100", Cedente_Comune = "Milano", Cedente_Provincia = "MI", Cedente_Nazione = "IT",
                Cedente_Organiz_Presente = false, Cedente_Rea_Presente = false, Cedente_Contatti_Presente = false, Rappresent_Presente = false, Terzo_Presente = false,
                UtenteDocEasyApi = UtenteApi, PasswordDocEasyApi = PasswordApi
            }.Insert());
        }

        public override void Dispose()
        {
            // Base cleanup runs first; then the message setting, the configuration file and the
            // working folder are restored.
            base.Dispose();
            ClsGestioneMessaggi.VisualizzaMessaggio = visualizzaMessaggio;
            if (configurazionePrecedente != null) File.WriteAllBytes(configurazione, configurazionePrecedente);
            else File.Delete(configurazione);
            // The working folder is removed, with all it contains, only when this test created it.
            if (!radiceEsisteva && Directory.Exists(radice)) Directory.Delete(radice, true);
        }

        /// <summary>Le impostazioni di ElreVan_Gui.xml: utente e ditta di Business File, provider DocEasy.</summary>
        private static FEGatewayDiProva Gateway()
        {
            var gateway = new FEGatewayDiProva();
            // The password setting holds the SHA-2 hash of the plain password, not the encrypted
            // value saved on the user.
            gateway.SDK_SetSetting("username", DatabaseSdk.Utente);
            gateway.SDK_SetSetting("password", ClsSecurity.ComputeHashSHA2(Password));
            gateway.SDK_SetSetting("ditta", DatabaseSdk.Ditta);
            // The provider setting is the integer value of the DOC driver written as a string.
            gateway.SDK_SetSetting("id_provider_invio_fatture_emesse", ((int)FEGateway.EnumTipoDriverFornitore.DOC).ToString());
            return gateway;
        }

        /// <summary>Una fattura FatturaPA 1.2 di un fornitore per il cessionario indicato.</summary>
        private static byte[] Fattura(string pivaCedente, string denominazioneCedente, string pivaCessionario, string numero, decimal totale)
        {
            // Only the root carries the namespace, with prefix p; every child element is created
            // without a namespace. The number and total vary per call, while lines and summary
            // stay fixed.
            XNamespace p = NS;
            var fattura = new XElement(p + "FatturaElettronica", new XAttribute("versione", "FPR12"), new XAttribute(XNamespace.Xmlns + "p", NS),
                new XElement("FatturaElettronicaHeader",
                    new XElement("DatiTrasmissione",
                        new XElement("IdTrasmittente", new XElement("IdPaese", "IT"), new XElement("IdCodice", pivaCedente)),
                        new XElement("ProgressivoInvio", "00007"), new XElement("FormatoTrasmissione", "FPR12"), new XElement("CodiceDestinatario", "0000000")),
                    new XElement("CedentePrestatore",
                        new XElement("DatiAnagrafici",
                            new XElement("IdFiscaleIVA", new XElement("IdPaese", "IT"), new XElement("IdCodice", pivaCedente)),
                            new XElement("CodiceFiscale", pivaCedente),
                            new XElement("Anagrafica", new XElement("Denominazione", denominazioneCedente)),
                            new XElement("RegimeFiscale", "RF01")),
                        new XElement("Sede", new XElement("Indirizzo", "Via Po"), new XElement("CAP", "10100"), new XElement("Comune", "Torino"), new XElement("Nazione", "IT"))),
                    new XElement("CessionarioCommittente",
                        new XElement("DatiAnagrafici",
                            new XElement("IdFiscaleIVA", new XElement("IdPaese", "IT"), new XElement("IdCodice", pivaCessionario)),
                            new XElement("Anagrafica", new XElement("Denominazione", "Cliente"))),
                        new XElement("Sede", new XElement("Indirizzo", "Via Roma"), new XElement("CAP", "20100"), new XElement("Comune", "Milano"), new XElement("Nazione", "IT")))),
                new XElement("FatturaElettronicaBody",
                    new XElement("DatiGenerali",
                        new XElement("DatiGeneraliDocumento",
                            new XElement("TipoDocumento", "TD01"), new XElement("Divisa", "EUR"), new XElement("Data", "2024-03-15"), new XElement("Numero", numero),
                            new XElement("ImportoTotaleDocumento", totale.ToString("0.00", System.Globalization.CultureInfo.InvariantCulture)))),
                    new XElement("DatiBeniServizi",
                        new XElement("DettaglioLinee", new XElement("NumeroLinea", "1"), new XElement("Descrizione", "Merce"),
                            new XElement("PrezzoUnitario", "100.00"), new XElement("PrezzoTotale", "100.00"), new XElement("AliquotaIVA", "22.00")),
                        new XElement("DatiRiepilogo", new XElement("AliquotaIVA", "22.00"), new XElement("ImponibileImporto", "100.00"), new XElement("Imposta", "22.00")))));
            // An XML declaration, a newline and the element text are concatenated and encoded as
            // UTF-8. The total is formatted with invariant culture, e.g. 122m becomes "122.00".
            return Encoding.UTF8.GetBytes(new XDeclaration("1.0", "UTF-8", null) + Environment.NewLine + fattura);
        }

        private static XElement FatturaNelLog(string radice, string nome)
        {
            XDocument log = XDocument.Load(Path.Combine(radice, "FE Log", "FATTURE_RICEVUTE.xml"));
            // Returns null when no entry carries that id and throws when more than one does.
            return log.Root.Elements("fattura").SingleOrDefault(f => (string)f.Element("id_fattura") == nome);
        }

        /// <summary>Il rifiuto del controllo di licenza (dati di licenza assenti o modulo non abilitato).</summary>
        public static bool RifiutoDiLicenza(string testo)
        {
            // Case-sensitive match on either word; a null text is never a licence refusal.
            return testo != null && (testo.Contains("licenza") || testo.Contains("Modulo"));
        }

        /// <summary>Il log del giorno di FEGateway (per i messaggi delle asserzioni).</summary>
        private static string Log(string radice)
        {
            // Joins every .txt file under FE Log; used only as assertion text, so a failing check
            // shows what the gateway logged.
            return string.Join(Environment.NewLine, Directory.GetFiles(Path.Combine(radice, "FE Log"), "*.txt").Select(File.ReadAllText));
        }

        [Fact]
        public void SenzaLicenzaLeElaborazioniPubblicheSonoRifiutate()
        {
            string emesse, ricevute, notifiche;
            using (FEGatewayDiProva gateway = Gateway())
            {
                Assert.False(gateway.SDK_ElaboraFattureEmesse(out emesse));
                Assert.False(gateway.SDK_ElaboraFattureRicevute(out ricevute));
                Assert.False(gateway.SDK_ElaboraNotificheFattureEmesse(out notifiche));
                Assert.True(RifiutoDiLicenza(emesse), emesse);
                Assert.True(RifiutoDiLicenza(ricevute), ricevute);
                Assert.True(RifiutoDiLicenza(notifiche), notifiche);

                // Ogni elaborazione annota data, esito KO e motivo nelle ultime elaborazioni; nessun semaforo resta indietro.
                XElement ultime = XDocument.Load(Path.Combine(gateway.Radice, "FE Log", "ULTIME_ELABORAZIONI.xml")).Root;
                // The three keys are the last-run entries of issued invoices, received invoices
                // and notifications. Each must record KO, a licence refusal as its error attribute
                // and a non-empty value.
                foreach (string chiave in new[] { "dt_fa", "dt_fp", "dt_na" })
                {
                    Assert.Equal("KO", (string)ultime.Element(chiave).Attribute("stato"));
                    Assert.True(RifiutoDiLicenza((string)ultime.Element(chiave).Attribute("errore")));
                    Assert.False(string.IsNullOrEmpty(ultime.Element(chiave).Value));
                }
                // No BLOCCO_ file may remain in the working folder after the refused runs.
                Assert.Empty(Directory.GetFiles(gateway.Radice, "BLOCCO_*.txt"));
                Assert.True(RifiutoDiLicenza(Log(gateway.Radice)));
            }
        }

        [Fact]
        public void DopoIlLoginLeFattureRicevuteSiScaricanoDaDocEasyESiRegistrano()
        {
            // Puts the SDK in the post-login state, so the steps called directly by
            // FEGatewayDiProva can run.
            database.EntraDopoIlLogin();
            using (var docEasy = new WebServices.DocEasyApi(UtenteApi, PasswordApi))
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();
                // Points the DocEasy API URL in the parameters at the stub before the gateway
                // reads it.
                parametri.urlWsDocEasyApi = docEasy.Url;
                Assert.Equal(1, parametri.Update());
                docEasy.RiceviFattura("IT" + PartitaIva, "IT09876543210_00007.xml", Fattura("09876543210", "Fornitore Spa", PartitaIva, "F-7", 122m));
                // An invoice for a different DocEasy client (IT11111111111); only the company's
                // own invoice is expected to be registered.
                docEasy.RiceviFattura("IT11111111111", "IT09876543210_00008.xml", Fattura("09876543210", "Fornitore Spa", "11111111111", "F-8", 50m));

                string err;
                using (FEGatewayDiProva gateway = Gateway())
                {
                    Assert.True(gateway.RiceviDaDocEasy(out err), err);

                    // La fattura del cliente della ditta (non quella di un altro cliente DocEasy) è registrata con i dati del fornitore.
                    DataTable fatture = TnetSql.ExecuteReader("SELECT * FROM FE_FEPA_Fatture");
                    // On a wrong count, the gateway log is shown as the failure message.
                    Assert.True(fatture.Rows.Count == 1, Log(gateway.Radice));
                    DataRow fattura = fatture.Rows[0];
                    Assert.Equal("IT09876543210_00007", fattura["ie_nome_fattura"].ToString());
                    Assert.Equal(DatabaseSdk.Ditta, fattura["dittabf"].ToString());
                    Assert.Equal("IT09876543210", fattura["ie_piva"].ToString());
                    Assert.Equal("Fornitore Spa", fattura["ie_ragSoc"].ToString());
                    Assert.Equal("F-7", fattura["ie_numDoc"].ToString());
                    Assert.Equal(122m, Convert.ToDecimal(fattura["ie_totale"]));
                    Assert.Equal("DOC", fattura["ie_id_provider"].ToString());
                    // Id 1 is the first document the stub received.
                    Assert.Equal("1", fattura["ie_id_doc_provider"].ToString());
                    // The first registered invoice takes protocol number 1.
                    Assert.Equal(1, Convert.ToInt32(fattura["ie_progr_protocollo"]));

                    // Il file è nella cartella FE Ricevute con la sua stampa in PDF; il log delle ricevute la dà elaborata.
                    Assert.True(File.Exists(Path.Combine(gateway.Radice, "FE Ricevute", "IT09876543210_00007.xml")));
                    Assert.True(File.Exists(Path.Combine(gateway.Radice, "FE Ricevute", "PDF", "IT09876543210_00007.pdf")));
                    XElement log = FatturaNelLog(gateway.Radice, "IT09876543210_00007");
                    Assert.Equal("OK", (string)log.Element("elaborazione").Element("stato"));

                    // Una seconda elaborazione non trova nulla di nuovo; una fattura arrivata dopo è la sola che si aggiunge.
                    Assert.True(gateway.RiceviDaDocEasy(out err), err);
                    // A second run with no new documents leaves the table unchanged.
                    Assert.Equal(1, TnetSql.ExecuteReader("SELECT COUNT(*) FROM FE_FEPA_Fatture").Rows[0].Field<int>(0));
                    docEasy.RiceviFattura("IT" + PartitaIva, "IT09876543210_00009.xml", Fattura("09876543210", "Fornitore Spa", PartitaIva, "F-9", 61m));
                    Assert.True(gateway.RiceviDaDocEasy(out err), err);
                    DataRow nuova = TnetSql.ExecuteReader("SELECT * FROM FE_FEPA_Fatture WHERE ie_nome_fattura = 'IT09876543210_00009'").Rows.Cast<DataRow>().Single();
                    // The expected id 3 counts the other client's invoice, which the stub received
                    // in between, while the protocol number only counts registered invoices and
                    // moves to 2.
                    Assert.Equal("3", nuova["ie_id_doc_provider"].ToString());
                    Assert.Equal(2, Convert.ToInt32(nuova["ie_progr_protocollo"]));
                    Assert.Equal(2, TnetSql.ExecuteReader("SELECT COUNT(*) FROM FE_FEPA_Fatture").Rows[0].Field<int>(0));
                }
            }
        }

        [Fact]
        public void SeDocEasyNonRispondeLaRicezioneFinisceConLErrore()
        {
            database.EntraDopoIlLogin();
            ClsParametri parametri = ClsParametri.GetRecordParametri();
            // Port 1 on the loopback address has no listener, so the first HTTP call to DocEasy
            // fails.
            parametri.urlWsDocEasyApi = "http://127.0.0.1:1"; // nessun servizio in ascolto
            Assert.Equal(1, parametri.Update());

            string err;
            using (FEGatewayDiProva gateway = Gateway())
                Assert.False(gateway.RiceviDaDocEasy(out err));
            // The error is checked after the gateway is disposed; it was assigned by the failed
            // run.
            Assert.False(string.IsNullOrEmpty(err));
        }

        [Fact]
        public void DopoIlLoginLeFattureEmesseSonoSmistatePerDittaELImportazioneInConsolleChiedeLaLicenza()
        {
            database.EntraDopoIlLogin();
            string err;
            using (FEGatewayDiProva gateway = Gateway())
            {
                string emesse = Path.Combine(gateway.Radice, "FE Emesse"), scartate = Path.Combine(gateway.Radice, "FE Emesse Scartate");
                // An issued invoice whose cedente is the test company, and one below from a
                // cedente with no matching company.
                File.WriteAllBytes(Path.Combine(emesse, "IT01234567890_00011.xml"), Fattura(PartitaIva, "Ditta di Prova Srl", "07777777777", "V-11", 244m));
                File.WriteAllBytes(Path.Combine(emesse, "IT05555555555_00003.xml"), Fattura("05555555555", "Altra Ditta Srl", "07777777777", "A-3", 10m));

                // The run succeeds even though both invoices are rejected: per-invoice outcomes go
                // to the FATTURE_EMESSE log and the discarded folder instead.
                Assert.True(gateway.ElaboraEmesse(out err), err);

                // La fattura di un cedente che non è la ditta non si carica; quella della ditta va alla consolle, il cui caricamento
                // (SDK_FEGateway_ImportaFattElettManuale) rifà il login dell'SDK e senza licenza rifiuta: entrambe finiscono tra le scartate.
                Assert.Empty(Directory.GetFiles(emesse));
                Assert.True(File.Exists(Path.Combine(scartate, "IT05555555555_00003.xml")));
                Assert.True(File.Exists(Path.Combine(scartate, "IT01234567890_00011.xml")));
                // The console table stays empty because the manual import is refused.
                Assert.Equal(0, TnetSql.ExecuteReader("SELECT COUNT(*) FROM FE_Consolle").Rows[0].Field<int>(0));

                XElement log = XDocument.Load(Path.Combine(gateway.Radice, "FE Log", "FATTURE_EMESSE.xml")).Root;
                XElement altra = log.Elements("fattura").Single(f => (string)f.Element("id_fattura") == "IT05555555555_00003");
                Assert.Equal("KO", (string)altra.Element("elaborazione").Element("stato"));
                Assert.Contains("Non ci sono corrispondenze con la Ditta Impronta Informatica", (string)altra.Element("elaborazione").Element("descrizione"));
                XElement propria = log.Elements("fattura").Single(f => (string)f.Element("id_fattura") == "IT01234567890_00011");
                Assert.Equal("KO", (string)propria.Element("elaborazione").Element("stato"));
                Assert.Equal("IT01234567890", (string)propria.Element("partita_iva"));
                // The description starts with the console import prefix followed by the licence
                // refusal text checked on the next line.
                Assert.Contains("Errore importazione manuale nella consolle: ", (string)propria.Element("elaborazione").Element("descrizione"));
                Assert.True(RifiutoDiLicenza((string)propria.Element("elaborazione").Element("descrizione")));
            }
        }
    }
}
