// Stand-in for the DocEasy WSGateway V2 web service (SOAP, basicHttp): sessions, folders, documents and e-invoices sent to the SDI,
// served with WCF on 127.0.0.1 from the service contract the client uses (WelreNia.DoceasyWS.WSGateway); at UrlV1 the first
// contract (http://Alias.DocEasy.WSGateway) with the operations the COM proxy (Alias.Braviro.WSG.COMProxy) calls.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.ServiceModel;
using System.Threading;
using System.Xml;
using WelreNia.DoceasyWS;
using V1 = Alias.Braviro.WSG.COMProxy.DocEasyWSG;

namespace WebServices
{
    public class DocEasyWSGateway : IDisposable
    {
        private readonly ServiceHost host, hostV1;

        public string Url { get; private set; }

        public string UrlV1 { get; private set; }

        public ServizioDocEasy Servizio { get; private set; }

        public DocEasyWSGateway(string utente, string password, string dominio)
        {
            TcpListener libero = new TcpListener(IPAddress.Loopback, 0);
            libero.Start();
            int porta = ((IPEndPoint)libero.LocalEndpoint).Port;
            libero.Stop();
            Url = "http://127.0.0.1:" + porta + "/WSGateway.svc";
            Servizio = new ServizioDocEasy(utente, password, dominio);
            host = new ServiceHost(Servizio, new Uri(Url));
            host.AddServiceEndpoint(typeof(WSGateway), new BasicHttpBinding { MaxReceivedMessageSize = int.MaxValue }, "");
            UrlV1 = "http://127.0.0.1:" + porta + "/WSGatewayV1.svc";
            hostV1 = new ServiceHost(Servizio, new Uri(UrlV1));
            hostV1.AddServiceEndpoint(typeof(WSGatewayV1), new BasicHttpBinding { MaxReceivedMessageSize = int.MaxValue }, "");
            SuAltroThread(() => { host.Open(); hostV1.Open(); });
        }

        /// <summary>Mono's ServiceHost leaves an ambient transaction (TransactionScope) on the thread that opens or closes it: that is done
        /// on a thread of its own, so the caller's database connections do not find it.</summary>
        private static void SuAltroThread(Action azione)
        {
            Exception errore = null;
            Thread thread = new Thread(() => { try { azione(); } catch (Exception ex) { errore = ex; } });
            thread.Start();
            thread.Join();
            if (errore != null) throw errore;
        }

        public void Dispose()
        {
            SuAltroThread(() => { host.Close(); hostV1.Close(); });
        }
    }

    [ServiceContract(Namespace = "http://Alias.DocEasy.WSGateway", Name = "WSGateway")]
    public interface WSGatewayV1
    {
        [OperationContract] V1.WSGSessione inizializzaSessione(string NomeUtente, string Password, string Dominio);
        [OperationContract] void terminaSessione(string SessioneID);
        [OperationContract] V1.WSGRispostaGenerica fatturaInviaDocumento(string SessioneID, byte[] Fattura, int CartellaID, string FatturaID);
        [OperationContract] V1.WSGFatturaStatoInvio fatturaControllaInvio(string SessioneID, string FatturaID);
    }

    [ServiceBehavior(InstanceContextMode = InstanceContextMode.Single, ConcurrencyMode = ConcurrencyMode.Multiple)]
    public class ServizioDocEasy : WSGateway, WSGatewayV1
    {
        public class Oggetto
        {
            public int ID;
            public int CartellaID;
            public string Nome;
            public byte[] Dati;
            public WSGFatturaPAStatoFatturaEnum StatoFattura;
            public string Messaggio;
        }

        private readonly string utente, password, dominio;
        private readonly HashSet<string> sessioni = new HashSet<string>();
        private readonly Dictionary<int, string> cartelle = new Dictionary<int, string>();

        /// <summary>Documents and invoices received, by id.</summary>
        public Dictionary<int, Oggetto> Oggetti { get; } = new Dictionary<int, Oggetto>();

        public ServizioDocEasy(string utente, string password, string dominio)
        {
            this.utente = utente;
            this.password = password;
            this.dominio = dominio;
        }

        private static T Esito<T>(T entita, bool stato, string messaggio) where T : WSGEntity
        {
            entita.Risposta = new WSGEntityResponse { Stato = stato, Messaggio = messaggio, CodiceErrore = stato ? 0 : 1 };
            return entita;
        }

        private bool SessioneValida(string sessioneID)
        {
            lock (sessioni) return sessioneID != null && sessioni.Contains(sessioneID);
        }

        private WSGRispostaGenerica Salva(string sessioneID, int cartellaID, string nome, byte[] dati, Oggetto esistente)
        {
            if (!SessioneValida(sessioneID))
                return Esito(new WSGRispostaGenerica(), false, "Sessione non valida");
            lock (Oggetti)
            {
                Oggetto oggetto = esistente ?? new Oggetto { ID = Oggetti.Count + cartelle.Count + 1 };
                oggetto.CartellaID = cartellaID;
                oggetto.Nome = nome;
                oggetto.Dati = dati;
                Oggetti[oggetto.ID] = oggetto;
                return Esito(new WSGRispostaGenerica { OggettoID = oggetto.ID.ToString() }, true, null);
            }
        }

        /// <summary>The SDI's first check of an invoice: a FatturaElettronica whose CodiceDestinatario has the length of its format (FPA12: 6, FPR12: 7).</summary>
        private static void Trasmetti(Oggetto fattura)
        {
            try
            {
                XmlDocument xml = new XmlDocument();
                xml.LoadXml(System.Text.Encoding.UTF8.GetString(fattura.Dati).TrimStart('\uFEFF'));
                string formato = xml.SelectSingleNode("//FormatoTrasmissione").InnerText;
                string destinatario = xml.SelectSingleNode("//CodiceDestinatario").InnerText;
                // Only this length rule decides between delivery and rejection here, and the state
                // is set at once. The real SDI also validates the file against the FatturaPA
                // schema and runs further checks on its contents, and it reports delivery or
                // rejection later through its own notifications.
                bool valida = (formato == "FPA12" && destinatario.Length == 6) || (formato == "FPR12" && destinatario.Length == 7);
                fattura.StatoFattura = valida ? WSGFatturaPAStatoFatturaEnum.ConsegnatoSDI : WSGFatturaPAStatoFatturaEnum.ScartoSDI;
                fattura.Messaggio = valida ? "Consegnata a " + destinatario : "CodiceDestinatario " + destinatario + " non valido per " + formato;
            }
            catch (Exception ex)
            {
                fattura.StatoFattura = WSGFatturaPAStatoFatturaEnum.ScartoSDI;
                fattura.Messaggio = "File non conforme: " + ex.Message;
            }
        }

        public WSGSessione inizializzaSessione(string NomeUtente, string Password, string Dominio)
        {
            if (NomeUtente != utente || Password != password || !string.Equals(Dominio, dominio, StringComparison.OrdinalIgnoreCase))
                return Esito(new WSGSessione(), false, "Credenziali non valide");
            string id = Guid.NewGuid().ToString("N");
            lock (sessioni) sessioni.Add(id);
            return Esito(new WSGSessione { SessioneID = id, NomeUtente = NomeUtente }, true, null);
        }

        public void terminaSessione(string SessioneID)
        {
            lock (sessioni) sessioni.Remove(SessioneID);
        }

        public WSGSessione selezionaCliente(string SessioneID, string Dominio)
        {
            return Esito(new WSGSessione { SessioneID = SessioneID, NomeUtente = utente }, SessioneValida(SessioneID), Dominio);
        }

        public WSGCartellaColl recuperaElencoCartelle(string SessioneID, int? RadiceID)
        {
            lock (Oggetti)
                return Esito(new WSGCartellaColl { Cartelle = cartelle.Select(c => new WSGCartella { ID = c.Key, Nome = c.Value }).ToArray() }, SessioneValida(SessioneID), null);
        }

        public WSGClasseDocumentaleColl getElencoClassiDocumentali(string SessioneID)
        {
            return Esito(new WSGClasseDocumentaleColl { ClassiDocumentali = new WSGClasseDocumentale[0] }, SessioneValida(SessioneID), null);
        }

        public WSGDocumentoColl recuperaElencoDocumenti(string SessioneID, int CartellaID, string Filtri)
        {
            lock (Oggetti)
                return Esito(new WSGDocumentoColl { Documenti = Oggetti.Values.Where(o => o.CartellaID == CartellaID).Select(o => recuperaDocumento(SessioneID, o.ID)).ToArray() }, SessioneValida(SessioneID), null);
        }

        public WSGDocumento recuperaDocumento(string SessioneID, int DocumentoID)
        {
            Oggetto oggetto;
            lock (Oggetti) Oggetti.TryGetValue(DocumentoID, out oggetto);
            if (oggetto == null || !SessioneValida(SessioneID))
                return Esito(new WSGDocumento(), false, "Documento " + DocumentoID + " non trovato");
            return Esito(new WSGDocumento { ID = oggetto.ID.ToString(), DatiDocumento = oggetto.Dati, EstensioneDocumento = System.IO.Path.GetExtension(oggetto.Nome) }, true, null);
        }

        public WSGRispostaGenerica salvaCartella(string SessioneID, int? CartellaID, int? CartellaPadreID, string NomeCartella)
        {
            if (!SessioneValida(SessioneID))
                return Esito(new WSGRispostaGenerica(), false, "Sessione non valida");
            lock (Oggetti)
            {
                int id = CartellaID ?? Oggetti.Count + cartelle.Count + 1;
                cartelle[id] = NomeCartella;
                return Esito(new WSGRispostaGenerica { OggettoID = id.ToString() }, true, null);
            }
        }

        public WSGRispostaGenerica salvaDocumento(string SessioneID, int CartellaID, string ClasseDocumentale, int? PadreID, WSGMetadato[] Attributi, int? IDDocumento, byte[] Documento, string NomeFile)
        {
            Oggetto esistente = null;
            lock (Oggetti) if (IDDocumento.HasValue) Oggetti.TryGetValue(IDDocumento.Value, out esistente);
            return Salva(SessioneID, CartellaID, NomeFile, Documento, esistente);
        }

        public WSGRispostaGenerica fatturaPASalvaDocumento(string SessioneID, byte[] Fattura, int CartellaID, int? FatturaID, bool Invia, bool Archivia, string NomeFile)
        {
            Oggetto esistente = null;
            lock (Oggetti) if (FatturaID.HasValue) Oggetti.TryGetValue(FatturaID.Value, out esistente);
            WSGRispostaGenerica risposta = Salva(SessioneID, CartellaID, NomeFile, Fattura, esistente);
            if (risposta.Risposta.Stato)
            {
                Oggetto fattura = Oggetti[int.Parse(risposta.OggettoID)];
                fattura.StatoFattura = WSGFatturaPAStatoFatturaEnum.InCarico;
                if (Invia)
                    Trasmetti(fattura);
            }
            return risposta;
        }

        public WSGRispostaGenerica fatturaPAInviaDocumento(string SessioneID, int FatturaID)
        {
            Oggetto fattura;
            lock (Oggetti) Oggetti.TryGetValue(FatturaID, out fattura);
            if (fattura == null || !SessioneValida(SessioneID))
                return Esito(new WSGRispostaGenerica(), false, "Fattura " + FatturaID + " non trovata");
            Trasmetti(fattura);
            return Esito(new WSGRispostaGenerica { OggettoID = FatturaID.ToString() }, true, fattura.Messaggio);
        }

        public WSGFatturaPAStatoInvio fatturaPAControllaInvio(string SessioneID, int FatturaID)
        {
            Oggetto fattura;
            lock (Oggetti) Oggetti.TryGetValue(FatturaID, out fattura);
            if (fattura == null || !SessioneValida(SessioneID))
                return Esito(new WSGFatturaPAStatoInvio(), false, "Fattura " + FatturaID + " non trovata");
            WSGFatturaPAStatoInvioEnum invio = fattura.StatoFattura == WSGFatturaPAStatoFatturaEnum.InCarico ? WSGFatturaPAStatoInvioEnum.Attesa
                : fattura.StatoFattura == WSGFatturaPAStatoFatturaEnum.ScartoSDI ? WSGFatturaPAStatoInvioEnum.Fallito : WSGFatturaPAStatoInvioEnum.Riuscito;
            return Esito(new WSGFatturaPAStatoInvio { FatturaID = FatturaID.ToString(), StatoFattura = fattura.StatoFattura, StatoInvio = invio, Messaggio = fattura.Messaggio }, true, null);
        }

        public WSGRispostaGenerica fatturaPASalvaRicevuta(string SessioneID, byte[] Ricevuta, int? FatturaID, string NomeFile)
        {
            return Salva(SessioneID, 0, NomeFile, Ricevuta, null);
        }

        public WSGRispostaGenerica conservaCreaPacchettoVersamento(string SessioneID, string[] Documenti, int RicevutaModalitaRecapito, string WebCallback)
        {
            bool tutti;
            lock (Oggetti) tutti = Documenti.All(d => { int id; return int.TryParse(d, out id) && Oggetti.ContainsKey(id); });
            if (!tutti)
                return Esito(new WSGRispostaGenerica(), false, "Documenti non trovati");
            return Salva(SessioneID, 0, "PdV_" + string.Join("_", Documenti), System.Text.Encoding.UTF8.GetBytes(string.Join(",", Documenti)), null);
        }

        private static T EsitoV1<T>(T entita, WSGEntity v2) where T : V1.WSGEntity
        {
            entita.Risposta = new V1.WSGEntityResponse { Stato = v2.Risposta.Stato, Messaggio = v2.Risposta.Messaggio, CodiceErrore = v2.Risposta.CodiceErrore };
            return entita;
        }

        V1.WSGSessione WSGatewayV1.inizializzaSessione(string NomeUtente, string Password, string Dominio)
        {
            WSGSessione sessione = inizializzaSessione(NomeUtente, Password, Dominio);
            return EsitoV1(new V1.WSGSessione { SessioneID = sessione.SessioneID, NomeUtente = sessione.NomeUtente }, sessione);
        }

        V1.WSGRispostaGenerica WSGatewayV1.fatturaInviaDocumento(string SessioneID, byte[] Fattura, int CartellaID, string FatturaID)
        {
            int id;
            WSGRispostaGenerica risposta = fatturaPASalvaDocumento(SessioneID, Fattura, CartellaID, int.TryParse(FatturaID, out id) ? id : (int?)null, true, false, FatturaID);
            return EsitoV1(new V1.WSGRispostaGenerica { OggettoID = risposta.OggettoID }, risposta);
        }

        V1.WSGFatturaStatoInvio WSGatewayV1.fatturaControllaInvio(string SessioneID, string FatturaID)
        {
            int id;
            WSGFatturaPAStatoInvio stato = fatturaPAControllaInvio(SessioneID, int.TryParse(FatturaID, out id) ? id : 0);
            return EsitoV1(new V1.WSGFatturaStatoInvio { FatturaID = stato.FatturaID, Messaggio = stato.Messaggio,
                StatoFattura = (V1.WSGFatturaPAStatoFatturaEnum)Enum.Parse(typeof(V1.WSGFatturaPAStatoFatturaEnum), stato.StatoFattura.ToString()),
                StatoInvio = (V1.WSGFatturaPAStatoInvioEnum)stato.StatoInvio }, stato);
        }
    }
}
