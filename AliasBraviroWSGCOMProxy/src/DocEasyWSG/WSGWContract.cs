namespace Alias.Braviro.WSG.COMProxy.DocEasyWSG {
    using System.Runtime.Serialization;
    using System;
    
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGDocumentoTipoDocumentoEnum", Namespace="http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    public enum WSGDocumentoTipoDocumentoEnum : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Normale = 0,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        DocumentSet = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        FatturaElettronica = 2,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGFatturaPAStatoFatturaEnum", Namespace="http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    public enum WSGFatturaPAStatoFatturaEnum : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        NonDefinito = 0,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        InCarico = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        ConsegnatoSDI = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        ScartoSDI = 3,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        ImpossibileRecapitare = 4,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        MancataConsegna = 5,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        EsitoPAPositivo = 6,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        ScartoPA = 7,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        DecorrenzaTermini = 8,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGFatturaPAStatoInvioEnum", Namespace="http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    public enum WSGFatturaPAStatoInvioEnum : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        NonDefinito = 0,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Pending = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Invio = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Fallito = 3,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Riuscito = 4,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGJobStatoStatoEnum", Namespace="http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    public enum WSGJobStatoStatoEnum : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Pronto = 0,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Esecuzione = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Errore = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Completato = 3,
    }
    
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name="WSGMetadatoTipoEnum", Namespace="http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    public enum WSGMetadatoTipoEnum : int {
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Data = 1,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Numerico = 2,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Decimale = 3,
        
        [System.Runtime.Serialization.EnumMemberAttribute()]
        Testo = 4,
    }
}

namespace Alias.Braviro.WSG.COMProxy.DocEasyWSG
{
    #region Service Contract
    [System.ServiceModel.ServiceContractAttribute(Namespace="http://Alias.DocEasy.WSGateway", ConfigurationName="DocEasyWSG.WSGateway")]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    public interface WSGateway
    {
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/inizializzaSessione", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/inizializzaSessioneResponse")]
        WSGSessione inizializzaSessione(string NomeUtente, string Password, string Dominio);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/terminaSessione", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/terminaSessioneResponse")]
        void terminaSessione(string SessioneID);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/fatturaInviaDocumento", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/fatturaInviaDocumentoResponse")]
        WSGRispostaGenerica fatturaInviaDocumento(string SessioneID, byte[] Fattura, int CartellaID, string FatturaID);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/fatturaControllaInvio", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/fatturaControllaInvioResponse")]
        WSGFatturaStatoInvio fatturaControllaInvio(string SessioneID, string FatturaID);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/getElencoCartelle", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/getElencoCartelleResponse")]
        WSGCartella getElencoCartelle(string SessioneID, string RadiceID);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/getDocumenti", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/getDocumentiResponse")]
        System.Collections.Generic.List<WSGDocumento> getDocumenti(string SessioneID, string CartellaID, System.Collections.Generic.List<string> Attributi);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/getDocumentoSingolo", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/getDocumentoSingoloResponse")]
        WSGDocumento getDocumentoSingolo(string SessioneID, string DocumentoID, bool Firma);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/saveCartella", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/saveCartellaResponse")]
        WSGRispostaGenerica saveCartella(string SessioneID, string CartellaID, string CartellaPadreID, string TipoContenutoID, string NomeCartella, short Ordine);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/saveDocumento", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/saveDocumentoResponse")]
        WSGRispostaGenerica saveDocumento(string SessioneID, string CartellaID, string TipoContenutoID, string IDDocumento, System.Collections.Generic.List<WSGMetadato> Attributi, byte[] Documento, bool SovrascriviFirma);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/jobControllaStato", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/jobControllaStatoResponse")]
        WSGJobStato jobControllaStato(string SessioneID, string JobID);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/jobFirmaDocumenti", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/jobFirmaDocumentiResponse")]
        WSGRispostaGenerica jobFirmaDocumenti(string SessioneID, System.Collections.Generic.List<string> DocumentiIDs);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/jobPortaInSostitutiva", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/jobPortaInSostitutivaResponse")]
        WSGRispostaGenerica jobPortaInSostitutiva(string SessioneID, System.Collections.Generic.List<string> DocumentiIDs);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/jobRecuperaDaSostitutiva", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/jobRecuperaDaSostitutivaResponse")]
        WSGRispostaGenerica jobRecuperaDaSostitutiva(string SessioneID, System.Collections.Generic.List<string> DocumentiIDs);
        
        [System.ServiceModel.OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway/WSGateway/jobStartCustom", ReplyAction="http://Alias.DocEasy.WSGateway/WSGateway/jobStartCustomResponse")]
        WSGRispostaGenerica jobStartCustom(string SessioneID, string OperationeID, string OperationData);
    }
    #endregion
}
