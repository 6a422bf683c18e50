using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.ServiceModel;

namespace WelreNia.DoceasyWS {
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public class WSGatewayClient : System.ServiceModel.ClientBase<WSGateway>, WSGateway {
        
        public WSGatewayClient() {
        }
        
        public WSGatewayClient(string endpointConfigurationName) : 
                base(endpointConfigurationName) {
        }
        
        public WSGatewayClient(string endpointConfigurationName, string remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public WSGatewayClient(string endpointConfigurationName, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(endpointConfigurationName, remoteAddress) {
        }
        
        public WSGatewayClient(System.ServiceModel.Channels.Binding binding, System.ServiceModel.EndpointAddress remoteAddress) : 
                base(binding, remoteAddress) {
        }
        
        public WSGSessione inizializzaSessione(string NomeUtente, string Password, string Dominio) {
            return base.Channel.inizializzaSessione(NomeUtente, Password, Dominio);
        }
        
        public void terminaSessione(string SessioneID) {
            base.Channel.terminaSessione(SessioneID);
        }
        
        public WSGSessione selezionaCliente(string SessioneID, string Dominio) {
            return base.Channel.selezionaCliente(SessioneID, Dominio);
        }
        
        public WSGCartellaColl recuperaElencoCartelle(string SessioneID, System.Nullable<int> RadiceID) {
            return base.Channel.recuperaElencoCartelle(SessioneID, RadiceID);
        }
        
        public WSGClasseDocumentaleColl getElencoClassiDocumentali(string SessioneID) {
            return base.Channel.getElencoClassiDocumentali(SessioneID);
        }
        
        public WSGDocumentoColl recuperaElencoDocumenti(string SessioneID, int CartellaID, string Filtri) {
            return base.Channel.recuperaElencoDocumenti(SessioneID, CartellaID, Filtri);
        }
        
        public WSGDocumento recuperaDocumento(string SessioneID, int DocumentoID) {
            return base.Channel.recuperaDocumento(SessioneID, DocumentoID);
        }
        
        public WSGRispostaGenerica salvaCartella(string SessioneID, System.Nullable<int> CartellaID, System.Nullable<int> CartellaPadreID, string NomeCartella) {
            return base.Channel.salvaCartella(SessioneID, CartellaID, CartellaPadreID, NomeCartella);
        }
        
        public WSGRispostaGenerica salvaDocumento(string SessioneID, int CartellaID, string ClasseDocumentale, System.Nullable<int> PadreID, WSGMetadato[] Attributi, System.Nullable<int> IDDocumento, byte[] Documento, string NomeFile) {
            return base.Channel.salvaDocumento(SessioneID, CartellaID, ClasseDocumentale, PadreID, Attributi, IDDocumento, Documento, NomeFile);
        }

        public WSGRispostaGenerica fatturaPASalvaDocumento(string SessioneID, byte[] Fattura, int CartellaID, System.Nullable<int> FatturaID, bool Invia, bool Archivia, string NomeFile)
        {
            return base.Channel.fatturaPASalvaDocumento(SessioneID, Fattura, CartellaID, FatturaID, Invia, Archivia, NomeFile);
        }
        
        public WSGRispostaGenerica fatturaPAInviaDocumento(string SessioneID, int FatturaID) {
            return base.Channel.fatturaPAInviaDocumento(SessioneID, FatturaID);
        }
        
        public WSGFatturaPAStatoInvio fatturaPAControllaInvio(string SessioneID, int FatturaID) {
            return base.Channel.fatturaPAControllaInvio(SessioneID, FatturaID);
        }
        
        public WSGRispostaGenerica fatturaPASalvaRicevuta(string SessioneID, byte[] Ricevuta, System.Nullable<int> FatturaID, string NomeFile) {
            return base.Channel.fatturaPASalvaRicevuta(SessioneID, Ricevuta, FatturaID, NomeFile);
        }
        
        public WSGRispostaGenerica conservaCreaPacchettoVersamento(string SessioneID, string[] Documenti, int RicevutaModalitaRecapito, string WebCallback) {
            return base.Channel.conservaCreaPacchettoVersamento(SessioneID, Documenti, RicevutaModalitaRecapito, WebCallback);
        }
    }
}
