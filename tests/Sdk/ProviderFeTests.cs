/*
 * Sends invoices from the FE console to two kinds of provider and checks what each send leaves in
 * the database. The class fixture logs in first. The constructor then seeds the shared database
 * once: a document category, the TD01 document type tied to gateway folder 5, the impronta company
 * with its gateway credentials, and provider 3 with URL and token parameters. Importa turns a
 * generated FPR12 file into a saved document and a console row, and Consolle reloads that row
 * marked as selected. Each test stores the URL of a local service in the parameters, sends once
 * with rejected credentials and once with accepted ones, and asserts counters, errors and the
 * console state.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using System.Linq;
using System.Text;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using SelmeNix;
using TelerikWinFormGriglie;
using Tests.FatturaPA;
using Utility;
using WelreNia;
using Xunit;
using V1 = Alias.Braviro.WSG.COMProxy.DocEasyWSG;
using V2 = WelreNia.DoceasyWS;

namespace Tests.Sdk
{
    /// <summary>
    /// L'invio delle fatture emesse della consolle ai provider: a DocEasy (SelmeNix.doceasy sul WSGateway) con il controllo dello stato,
    /// come fanno ElreVan /e e /s (FEGateway) dopo il login dell'SDK, e ad Archiva (WelreNia, il provider di invio della ditta impronta).
    /// Le fatture entrano in consolle come le importa SDK_FEGateway_ImportaFattElettManuale dopo il suo login (che senza licenza rifiuta).
    /// </summary>
    public class ProviderFeTests : TestSdk, IClassFixture<DatabaseSdk>
    {
        /// <summary>
        /// UtenteWs, PasswordWs and Dominio are both seeded as the company's gateway credentials
        /// and given to the accepting WebServices.DocEasyWSGateway, so a session opens only when
        /// the two agree. Token is seeded as provider 3's token and is the one the accepting
        /// WebServices.Archiva expects.
        /// </summary>
        private const string Impronta = "IMPRPROV", UtenteWs = "wsditta", PasswordWs = "Wsg.2024", Dominio = "DITTA", Token = "tok-archiva";
        /// <summary>
        /// Namespace in which ValidazioneFatturaTests.Fattura writes the generated FPR12 invoices.
        /// </summary>
        private const string NS = "http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2";
        /// <summary>
        /// A temporary folder named after the database. It holds the imported invoice files and is
        /// also stored as PathBaseFileIndicizzati; Dispose deletes it recursively.
        /// </summary>
        private readonly string archivio;
        /// <summary>
        /// Read when the instance is created, before the constructor switches the flag off, so
        /// Dispose can put the global value back.
        /// </summary>
        private readonly bool visualizzaMessaggio = ClsGestioneMessaggi.VisualizzaMessaggio;

        public ProviderFeTests(DatabaseSdk database) : base(database)
        {
            // Every framework call below, from the seeding onward, runs after the fixture's login.
            database.EntraDopoIlLogin();
            ClsEncryptionSecurity.valorizzaInitGDPR();
            ClsGestioneMessaggi.VisualizzaMessaggio = false;
            // CreateDirectory also succeeds when the folder already exists, so each test instance
            // can call it again for the same database.
            archivio = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), database.NomeDb + "_fe")).FullName;
            // xUnit builds a new instance for every test while the fixture database is shared. The
            // FE parameters row for Impronta shows the seeding has already run, and returning here
            // avoids inserting every row a second time.
            if (ClsFE_Parametri.GetByPk(Impronta) != null) return;

            ClsParametri parametri = ClsParametri.GetRecordParametri();
            parametri.PathBaseFileIndicizzati = archivio;
            // Update has to report exactly one changed row for the new base path.
            Assert.Equal(1, parametri.Update());
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = "FattureEmesse";
            categoria.CorpoCAT = new List<CorpoCategoria>
            {
                new CorpoCategoria(null) { Nome = "Numero", Descrizione = "Numero", Tipo = "A", Lunghezza = 20, Posizione = 1, Visibile = true, ValDefault = "" }
            };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            // When the save fails, the assertion message carries the database errors collected by
            // DatabaseSdk.
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            // The generated category code is read back by description. Single fails if the
            // category is missing or duplicated.
            int codCategoria = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "FattureEmesse").Codice.Value;
            // Series '*' with TD01 maps to the new category and to folder '5'. The gateway test
            // expects that value as CartellaID after sending.
            Esegui("INSERT INTO FE_TipoDocumento (Serie, CodFE, CodiceCategoria, idCartellaDocEasy) VALUES ('*', 'TD01', @p0, '5')", codCategoria);

            new AS_ImprontaInf_AnagrafiDitte { Codice = Impronta, Descrizione = "Impronta provider" }.Insert();
            // Links the test company to the impronta as its default ('S'). ChekPreInvioFE
            // therefore resolves the invoice's company to Impronta, as the provider test asserts.
            new AS_ImprontaInf_DitteBFDitteImpronta { CodiceDittaBF = DatabaseSdk.Ditta, CodiceAnagrafeDittaImprInf = Impronta, Predefinito = "S" }.Insert();
            Assert.True(new ClsFE_Parametri { DittaImprontaInf = Impronta, userDocEasy = UtenteWs, passwordDocEasy = PasswordWs, dominioDocEasy = Dominio }.Insert());

            // Archiva: provider di invio della ditta impronta, con l'indirizzo e il token delle sue API
            Esegui("INSERT INTO FE_Provider (Codice, Descrizione, flServizioFirma, flServizioInvio, flServizioRicezione, classe) VALUES (3, 'ARCHIVA', 'N', 'S', 'N', 'clsArchiva')");
            // Both parameters belong to the INVIO group and are stored unencrypted, so the values
            // inserted next are read as they stand.
            Esegui("INSERT INTO FE_ProviderParametri (CodiceProvider, Parametro, DescrizioneParametro, Tipo, flCriptato) VALUES (3, 'URL', 'Url', 'INVIO', 'N'), (3, 'TOKEN_AUTENTICAZIONE', 'Token', 'INVIO', 'N')");
            // The URL starts empty. Each test overwrites it with the address of its running
            // service before sending. @p0 is bound once and used in both rows.
            Esegui("INSERT INTO FE_ProviderParametriValori (DittaImprontaInf, CodiceProvider, Parametro, Valore) VALUES (@p0, 3, 'URL', ''), (@p0, 3, 'TOKEN_AUTENTICAZIONE', @p1)", Impronta, Token);
            // Provider 3 is active for sending only, not for signing or receiving.
            Esegui("INSERT INTO FE_ProviderDittaImp (CodiceProvider, CodiceDittaImp, flAttivoFirma, flAttivoRicezione, flAttivoInvio) VALUES (3, @p0, 'N', 'N', 'S')", Impronta);
        }

        /// <summary>
        /// The message flag is restored first and the base class is disposed next. The archive
        /// folder and everything in it is deleted last.
        /// </summary>
        public override void Dispose()
        {
            ClsGestioneMessaggi.VisualizzaMessaggio = visualizzaMessaggio;
            base.Dispose();
            Directory.Delete(archivio, true);
        }

        private static void Esegui(string sql, params object[] valori)
        {
            var comando = new SqlCommand(sql);
            for (int i = 0; i < valori.Length; i++) comando.Parameters.Add(new SqlParameter("@p" + i, valori[i]));
            TnetSql.ExecuteNonQuery(comando);
        }

        /// <summary>Una fattura FPR12 importata in consolle (i passi di SDK_FEGateway_ImportaFattElettManuale dopo il login).</summary>
        private ClsFE_Consolle_Collection Importa(string nome)
        {
            // The same name becomes the file on disk and the name the providers receive. The tests
            // look the invoice up by it in Oggetti and in Fatture.
            string file = Path.Combine(archivio, nome);
            ValidazioneFatturaTests.Fattura(NS, "FPR12", "FPR12", true).Save(file);
            string ditta = null, err = null, cf = null, piva = null, numero = null, ragione = null, tipoGestionale = null, cfPrestatore = null, msg = null;
            bool firmato = false;
            DateTime data = DateTime.MinValue;
            var tipo = new ClsFE_TipoDocumento();
            var doc = new ClsDocumento(null);
            int id = 0;
            // Reads the file into the ref variables: company, signed flag, document type, document
            // and header fields. If it fails, err becomes the assertion message.
            Assert.True(ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(file, false, true, ref ditta, ref firmato, ref tipo, ref err, ref doc, ref data,
                ref cf, ref piva, ref numero, ref ragione, ref tipoGestionale, ref cfPrestatore), err);
            doc.SetNomeFile(nome);
            doc.MantieniFileOriginale = true;
            // The document is saved before the console is updated. AggiornaConsollePostImport uses
            // the saved doc and writes the new console row id into id.
            Assert.True(doc.SalvaDocumentoNoMessaggiVideo(ref msg), msg + string.Join(Environment.NewLine, DatabaseSdk.Errori()));
            Assert.True(ClsFE_Consolle.AggiornaConsollePostImport(true, ditta, firmato, tipo, doc, ref id, ref msg), msg);
            return Consolle(id);
        }

        private static ClsFE_Consolle_Collection Consolle(int id)
        {
            // Reloads the row and marks it as selected. The one-item collection is what the
            // ChekPreInvio calls receive.
            ClsFE_Consolle consolle = new ClsFE_Consolle().GetByPk(id);
            consolle.Selezionato = true;
            return new ClsFE_Consolle_Collection { consolle };
        }

        [Fact]
        public void ElreVanInviaLeFattureEmesseADocEasyEAggiornaIlLoroStato()
        {
            // Each test uses its own progressive number in the file name, so the two imports into
            // the shared database give different names.
            const string nome = "IT01234567890_00021.xml";
            ClsFE_Consolle_Collection consolle = Importa(nome);
            int id = consolle[0].ID_Record.Value, inviate = 0;
            string ditta = DatabaseSdk.Ditta, err = "";
            var documenti = new List<DocumentoFE>();
            ClsParametri parametri = ClsParametri.GetRecordParametri();

            // Credenziali della ditta che DocEasy non riconosce: la sessione è rifiutata e nulla parte.
            using (var altro = new WebServices.DocEasyWSGateway(UtenteWs, "Altra.1", Dominio))
            {
                // The rejecting service's URL is saved before ChekPreInvioDocEasy builds
                // documenti. That list is reused for the accepted send below.
                parametri.urlWsDocEasy = altro.Url;
                parametri.Update();
                Assert.True(FE_Utility.ChekPreInvioDocEasy(consolle, false, true, ref ditta, ref documenti, ref err, true), err);
                new doceasy().DocEasy_InvioFatture(documenti, ditta, ref inviate, ref err);
                // A rejection comes back in err as the user name, a colon, the service message and
                // a newline, and nothing is counted as sent.
                Assert.Equal(UtenteWs + ": Credenziali non valide" + Environment.NewLine, err);
                Assert.Equal(0, inviate);
                Assert.Empty(altro.Servizio.Oggetti);
            }

            using (var docEasy = new WebServices.DocEasyWSGateway(UtenteWs, PasswordWs, Dominio))
            {
                parametri.urlWsDocEasy = docEasy.Url; // il servizio può riavere la stessa porta: nessuna riga cambiata
                parametri.Update();

                // /e: i passi di SDK_FEGateway_InviaFattElettDocEasy dopo il login. La fattura va nella cartella DocEasy del suo tipo documento.
                err = "";
                // err is reset first because the rejected call wrote into it, and emptiness is
                // then the success check.
                new doceasy().DocEasy_InvioFatture(documenti, ditta, ref inviate, ref err);
                Assert.True(err == "", err);
                Assert.Equal(1, inviate);
                WebServices.ServizioDocEasy.Oggetto fattura = docEasy.Servizio.Oggetti.Values.Single();
                // 5 is the idCartellaDocEasy seeded for TD01.
                Assert.Equal(5, fattura.CartellaID);
                Assert.Equal(nome, fattura.Nome);
                // The row is read again from the database, because the send updates the stored
                // state and not the loaded object.
                Assert.Equal("InCarico", new ClsFE_Consolle().GetByPk(id).StatoDocEasy);

                // /s (senza /a: la fattura presa in carico, in attesa dell'esito) e /s /a: le fatture inviate a DocEasy della ditta;
                // per ognuna i passi di SDK_FEGateway_ControllaStatoDocEasy e LeggiStatoDocEasy.
                List<ClsFE_Consolle> daAggiornare;
                Assert.True(ClsFEGateway.LeggiFattElettEmesseAggiornareConsolle(DatabaseSdk.Ditta, false, false, out daAggiornare, out err), err);
                Assert.Equal(id, daAggiornare.Single().ID_Record);
                Assert.True(ClsFEGateway.LeggiFattElettEmesseAggiornareConsolle(DatabaseSdk.Ditta, false, true, out daAggiornare, out err), err);
                Assert.Equal(id, daAggiornare.Single().ID_Record);
                ditta = DatabaseSdk.Ditta;
                err = "";
                // Rebuilds documenti from a freshly loaded row. The last argument is false here,
                // whereas the sending check passed true.
                Assert.True(FE_Utility.ChekPreInvioDocEasy(Consolle(id), false, true, ref ditta, ref documenti, ref err, false), err);
                new doceasy().DocEasy_CheckStatoFattureDocEasy(documenti, ditta, ref err);
                Assert.True(err == "", err);
                string stato;
                // The state is looked up by file name, and it matches the enum name returned by
                // the gateway.
                Assert.True(ClsFEGateway.LeggiStatoDocEasy(DatabaseSdk.Ditta, nome, out stato, out err), err);
                Assert.Equal(V2.WSGFatturaPAStatoFatturaEnum.ConsegnatoSDI.ToString(), stato);
                // consegnata: /s la rilegge solo per una pubblica amministrazione, che deve ancora dare l'esito
                Assert.True(ClsFEGateway.LeggiFattElettEmesseAggiornareConsolle(DatabaseSdk.Ditta, false, false, out daAggiornare, out err), err);
                Assert.Empty(daAggiornare);
                Assert.True(ClsFEGateway.LeggiFattElettEmesseAggiornareConsolle(DatabaseSdk.Ditta, true, false, out daAggiornare, out err), err);
                Assert.Equal(id, daAggiornare.Single().ID_Record);
            }
        }

        [Fact]
        public void IlProviderArchivaRiceveLeFattureEmesseColTokenDellaDitta()
        {
            const string nome = "IT01234567890_00022.xml";
            ClsFE_Consolle_Collection consolle = Importa(nome);
            int id = consolle[0].ID_Record.Value, inviate = 0;
            string ditta = "", err = "";
            var documenti = new List<DocumentoFE>();
            // I passi di SDK_FE_InvioFattureProvider dopo il login: fatture archiviate o firmate della stessa ditta impronta.
            Assert.True(FE_Utility.ChekPreInvioFE(consolle, false, true, ref ditta, ref documenti, ref err), err);
            Assert.Equal(Impronta, ditta);

            // Un token che Archiva non riconosce: la fattura resta da inviare, con la risposta nelle note.
            using (var altro = new WebServices.Archiva("altro-token"))
            {
                // Updates every URL row. Provider 3 is the only provider seeded with one.
                Esegui("UPDATE FE_ProviderParametriValori SET Valore = @p0 WHERE Parametro = 'URL'", altro.Url);
                // With the wrong token the call returns false and the service's reply becomes err.
                Assert.False(new clsProvider_FE_Attive().Provider_InvioFatture(documenti, ditta, ref inviate, ref err));
                Assert.Equal("Unauthorized", err);
                Assert.Equal(0, inviate);
                ClsFE_Consolle rifiutata = new ClsFE_Consolle().GetByPk(id);
                Assert.Equal("ARC", rifiutata.StatoCodice);
                // The note is the fixed send text followed directly by the service reply, with no
                // separator.
                Assert.Equal("Inviato da Noninviato a providerUnauthorized", rifiutata.Note);
            }

            using (var archiva = new WebServices.Archiva(Token))
            {
                // The URL is updated again before the second send.
                Esegui("UPDATE FE_ProviderParametriValori SET Valore = @p0 WHERE Parametro = 'URL'", archiva.Url);
                // err is cleared of the rejected reply. inviate is still 0 from the rejected call.
                err = "";
                Assert.True(new clsProvider_FE_Attive().Provider_InvioFatture(documenti, ditta, ref inviate, ref err), err);
                Assert.Equal(1, inviate);
                // Archiva files what it receives under the file name. The bytes are read as UTF-8
                // and must contain the number written by ValidazioneFatturaTests.Fattura.
                Assert.Contains("<Numero>9</Numero>", Encoding.UTF8.GetString(archiva.Fatture[nome]));
                ClsFE_Consolle inviata = new ClsFE_Consolle().GetByPk(id);
                // After an accepted send, both the console state and the SDI state are PRO, and
                // the row records provider 3.
                Assert.Equal("PRO", inviata.StatoCodice);
                Assert.Equal("PRO", inviata.StatoSDI);
                Assert.Equal(3, inviata.IdProvider);
            }
        }
    }

    /// <summary>
    /// Il proxy COM del WSGateway di DocEasy (ProgId DocEasyWSGateway.COMProxy) come lo usa un programma esterno: indirizzo, sessione,
    /// invio della fattura come testo UTF-8, controllo dello stato, fine sessione.
    /// </summary>
    public class ProxyComDocEasyTests
    {
        /// <summary>
        /// Uses no database fixture. The COM proxy talks only to the local gateway service.
        /// </summary>
        [Fact]
        public void IlProxyEntraInviaLaFatturaENeControllaLoStato()
        {
            var proxy = new Alias.Braviro.WSG.COMProxy.Proxy();
            // Opening a session before SetWSGUrl throws instead of returning a failed response.
            Assert.Throws<ApplicationException>(() => proxy.inizializzaSessione("wsditta", "Wsg.2024", "DITTA")); // indirizzo non impostato

            using (var docEasy = new WebServices.DocEasyWSGateway("wsditta", "Wsg.2024", "DITTA"))
            {
                proxy.SetWSGUrl(docEasy.UrlV1);
                // Wrong credentials come back as a response with Stato false and the message, not
                // as an exception.
                V1.WSGSessione rifiutata = proxy.inizializzaSessione("wsditta", "sbagliata", "DITTA");
                Assert.False(rifiutata.Risposta.Stato);
                Assert.Equal("Credenziali non valide", rifiutata.Risposta.Messaggio);

                V1.WSGSessione sessione = proxy.inizializzaSessione("wsditta", "Wsg.2024", "DITTA");
                Assert.True(sessione.Risposta.Stato, sessione.Risposta.Messaggio);
                string xml = ValidazioneFatturaTests.Fattura("http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", "FPR12", "FPR12", true).ToString();
                // The XML goes in as a string for folder 5, named without an extension. OggettoID
                // is returned as text.
                V1.WSGRispostaGenerica inviata = proxy.fatturaInviaDocumentoStringa(sessione.SessioneID, xml, 5, "IT01234567890_00023");
                Assert.True(inviata.Risposta.Stato, inviata.Risposta.Messaggio);
                // OggettoID is parsed to find the stored object. Its bytes must decode as UTF-8 to
                // exactly the string that was sent.
                Assert.Equal(xml, Encoding.UTF8.GetString(docEasy.Servizio.Oggetti[int.Parse(inviata.OggettoID)].Dati));

                V1.WSGFatturaStatoInvio stato = proxy.fatturaControllaInvio(sessione.SessioneID, inviata.OggettoID);
                // The status check reports the invoice as delivered and the send as successful.
                Assert.Equal(V1.WSGFatturaPAStatoFatturaEnum.ConsegnatoSDI, stato.StatoFattura);
                Assert.Equal(V1.WSGFatturaPAStatoInvioEnum.Riuscito, stato.StatoInvio);

                proxy.terminaSessione(sessione.SessioneID);
                // After terminaSessione the old session id is refused through Stato false, not
                // through an exception.
                Assert.False(proxy.fatturaControllaInvio(sessione.SessioneID, inviata.OggettoID).Risposta.Stato);
            }
        }
    }
}
