using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Runtime.Serialization;
using System.ServiceModel;

namespace WelreNia.DoceasyWS
{
    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGClasseDocumentale", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGClasseDocumentale : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGMetadato[] AttributiField;

        [OptionalFieldAttribute()]
        private string CodiceField;

        [OptionalFieldAttribute()]
        private string EstensioniAmmesseField;

        [OptionalFieldAttribute()]
        private string NomeField;

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGMetadato[] Attributi
        {
            get
            {
                return this.AttributiField;

            }
            set
            {
                if ((object.ReferenceEquals(this.AttributiField, value) != true))
                {
                    this.AttributiField = value;
                    this.RaisePropertyChanged("Attributi");
                }

            }

        }

        [DataMemberAttribute()]
        public string Codice
        {
            get
            {
                return this.CodiceField;
            }
            set
            {
                if ((object.ReferenceEquals(this.CodiceField, value) != true))
                {
                    this.CodiceField = value;
                    this.RaisePropertyChanged("Codice");
                }

            }

        }

        [DataMemberAttribute()]
        public string EstensioniAmmesse
        {
            get
            {
                return this.EstensioniAmmesseField;
            }
            set
            {
                if ((object.ReferenceEquals(this.EstensioniAmmesseField, value) != true))
                {
                    this.EstensioniAmmesseField = value;
                    this.RaisePropertyChanged("EstensioniAmmesse");
                }
            }

        }

        [DataMemberAttribute()]
        public string Nome
        {
            get
            {
                return this.NomeField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NomeField, value) != true))
                {
                    this.NomeField = value;
                    this.RaisePropertyChanged("Nome");
                }
            }

        }

    }

    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGMetadato", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    [KnownType(typeof(string[]))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGEntityResponse))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGMetadatoTipoEnum))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGDocumentoTipoDocumentoEnum))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGFatturaPAStatoFatturaEnum))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGFatturaPAStatoInvioEnum))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGSessione))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGEntity))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGCartellaColl))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGCartella[]))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGCartella))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGClasseDocumentaleColl))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGClasseDocumentale[]))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGClasseDocumentale))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGMetadato[]))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGDocumentoColl))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGDocumento[]))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGDocumento))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGRispostaGenerica))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGFatturaPAStatoInvio))]
    public class WSGMetadato : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private string EtichettaField;

        [OptionalFieldAttribute()]
        private string NomeField;

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGMetadatoTipoEnum TipoField;

        [OptionalFieldAttribute()]
        private object ValoreField;

        [DataMemberAttribute()]
        public string Etichetta
        {
            get
            {
                return this.EtichettaField;
            }
            set
            {
                if ((object.ReferenceEquals(this.EtichettaField, value) != true))
                {
                    this.EtichettaField = value;
                    this.RaisePropertyChanged("Etichetta");
                }
            }
        }

        [DataMemberAttribute()]
        public string Nome
        {
            get
            {
                return this.NomeField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NomeField, value) != true))
                {
                    this.NomeField = value;
                    this.RaisePropertyChanged("Nome");
                }
            }
        }

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGMetadatoTipoEnum Tipo
        {
            get
            {
                return this.TipoField;
            }
            set
            {
                if ((this.TipoField.Equals(value) != true))
                {
                    this.TipoField = value;
                    this.RaisePropertyChanged("Tipo");
                }
            }
        }

        [DataMemberAttribute()]
        public object Valore
        {
            get
            {
                return this.ValoreField;
            }
            set
            {
                if ((object.ReferenceEquals(this.ValoreField, value) != true))
                {
                    this.ValoreField = value;
                    this.RaisePropertyChanged("Valore");
                }
            }
        }

    }

    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGDocumentoTipoDocumentoEnum", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.R3.WSGateway.V2.Classes")]
    public enum WSGDocumentoTipoDocumentoEnum
    {

        [EnumMemberAttribute()]
        DocumentoStandard = 0,

        [EnumMemberAttribute()]
        FatturaPA = 1,

        [EnumMemberAttribute()]
        RicevutaFatturaPA = 2,
    }

    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGFatturaPAStatoFatturaEnum", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.R3.WSGateway.V2.Classes")]
    public enum WSGFatturaPAStatoFatturaEnum
    {

        [EnumMemberAttribute()]
        InCarico = 0,

        [EnumMemberAttribute()]
        ConsegnatoSDI = 1,

        [EnumMemberAttribute()]
        ScartoSDI = 2,

        [EnumMemberAttribute()]
        ImpossibileRecapitare = 3,

        [EnumMemberAttribute()]
        MancataConsegna = 4,

        [EnumMemberAttribute()]
        EsitoPAPositivo = 5,

        [EnumMemberAttribute()]
        ScartoPA = 6,

        [EnumMemberAttribute()]
        DecorrenzaTermini = 7,

        [EnumMemberAttribute()]
        Importante = 8,
    }

    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGFatturaPAStatoInvioEnum", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.R3.WSGateway.V2.Classes")]
    public enum WSGFatturaPAStatoInvioEnum
    {

        [EnumMemberAttribute()]
        DaApprovare = 0,

        [EnumMemberAttribute()]
        Attesa = 1,

        [EnumMemberAttribute()]
        Invio = 2,

        [EnumMemberAttribute()]
        Fallito = 3,

        [EnumMemberAttribute()]
        Riuscito = 4,

        [EnumMemberAttribute()]
        Archiviata = 5,
    }

    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGMetadatoTipoEnum", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.R3.WSGateway.V2.Classes")]
    public enum WSGMetadatoTipoEnum
    {

        [EnumMemberAttribute()]
        Undefined = 0,

        [EnumMemberAttribute()]
        Data = 1,

        [EnumMemberAttribute()]
        Numerico = 2,

        [EnumMemberAttribute()]
        Decimale = 3,

        [EnumMemberAttribute()]
        Testo = 4,
    }

    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGDocumentoColl", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGDocumentoColl : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGDocumento[] DocumentiField;

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGDocumento[] Documenti
        {
            get
            {
                return this.DocumentiField;
            }
            set
            {
                if ((object.ReferenceEquals(this.DocumentiField, value) != true))
                {
                    this.DocumentiField = value;
                    this.RaisePropertyChanged("Documenti");
                }
            }
        }
    }

    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGDocumento", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGDocumento : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGMetadato[] AttributiField;

        [OptionalFieldAttribute()]
        private System.DateTime DataCreazioneField;

        [OptionalFieldAttribute()]
        private System.DateTime DataModificaField;

        [OptionalFieldAttribute()]
        private byte[] DatiDocumentoField;

        [OptionalFieldAttribute()]
        private string EstensioneDocumentoField;

        [OptionalFieldAttribute()]
        private string IDField;

        [OptionalFieldAttribute()]
        private bool IsConservatoField;

        [OptionalFieldAttribute()]
        private bool IsFirmatoField;

        [OptionalFieldAttribute()]
        private bool IsSolaLetturaField;

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGDocumentoTipoDocumentoEnum TipoDocumentoField;

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGMetadato[] Attributi
        {
            get
            {
                return this.AttributiField;
            }
            set
            {
                if ((object.ReferenceEquals(this.AttributiField, value) != true))
                {
                    this.AttributiField = value;
                    this.RaisePropertyChanged("Attributi");
                }
            }
        }

        [DataMemberAttribute()]
        public System.DateTime DataCreazione
        {
            get
            {
                return this.DataCreazioneField;
            }
            set
            {
                if ((this.DataCreazioneField.Equals(value) != true))
                {
                    this.DataCreazioneField = value;
                    this.RaisePropertyChanged("DataCreazione");
                }
            }
        }

        [DataMemberAttribute()]
        public System.DateTime DataModifica
        {
            get
            {
                return this.DataModificaField;
            }
            set
            {
                if ((this.DataModificaField.Equals(value) != true))
                {
                    this.DataModificaField = value;
                    this.RaisePropertyChanged("DataModifica");
                }
            }
        }

        [DataMemberAttribute()]
        public byte[] DatiDocumento
        {
            get
            {
                return this.DatiDocumentoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.DatiDocumentoField, value) != true))
                {
                    this.DatiDocumentoField = value;
                    this.RaisePropertyChanged("DatiDocumento");
                }
            }
        }

        [DataMemberAttribute()]
        public string EstensioneDocumento
        {
            get
            {
                return this.EstensioneDocumentoField;
            }
            set
            {
                if ((object.ReferenceEquals(this.EstensioneDocumentoField, value) != true))
                {
                    this.EstensioneDocumentoField = value;
                    this.RaisePropertyChanged("EstensioneDocumento");
                }
            }
        }

        [DataMemberAttribute()]
        public string ID
        {
            get
            {
                return this.IDField;
            }
            set
            {
                if ((object.ReferenceEquals(this.IDField, value) != true))
                {
                    this.IDField = value;
                    this.RaisePropertyChanged("ID");
                }
            }
        }

        [DataMemberAttribute()]
        public bool IsConservato
        {
            get
            {
                return this.IsConservatoField;
            }
            set
            {
                if ((this.IsConservatoField.Equals(value) != true))
                {
                    this.IsConservatoField = value;
                    this.RaisePropertyChanged("IsConservato");
                }
            }
        }

        [DataMemberAttribute()]
        public bool IsFirmato
        {
            get
            {
                return this.IsFirmatoField;
            }
            set
            {
                if ((this.IsFirmatoField.Equals(value) != true))
                {
                    this.IsFirmatoField = value;
                    this.RaisePropertyChanged("IsFirmato");
                }
            }
        }

        [DataMemberAttribute()]
        public bool IsSolaLettura
        {
            get
            {
                return this.IsSolaLetturaField;
            }
            set
            {
                if ((this.IsSolaLetturaField.Equals(value) != true))
                {
                    this.IsSolaLetturaField = value;
                    this.RaisePropertyChanged("IsSolaLettura");
                }
            }
        }

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGDocumentoTipoDocumentoEnum TipoDocumento
        {
            get
            {
                return this.TipoDocumentoField;
            }
            set
            {
                if ((this.TipoDocumentoField.Equals(value) != true))
                {
                    this.TipoDocumentoField = value;
                    this.RaisePropertyChanged("TipoDocumento");
                }
            }
        }
    }

    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGRispostaGenerica", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGRispostaGenerica : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private string OggettoIDField;

        [DataMemberAttribute()]
        public string OggettoID
        {
            get
            {
                return this.OggettoIDField;
            }
            set
            {
                if ((object.ReferenceEquals(this.OggettoIDField, value) != true))
                {
                    this.OggettoIDField = value;
                    this.RaisePropertyChanged("OggettoID");
                }
            }
        }
    }

    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGFatturaPAStatoInvio", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGFatturaPAStatoInvio : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private string FatturaIDField;

        [OptionalFieldAttribute()]
        private string MessaggioField;

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGFatturaPAStatoFatturaEnum StatoFatturaField;

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGFatturaPAStatoInvioEnum StatoInvioField;

        [DataMemberAttribute()]
        public string FatturaID
        {
            get
            {
                return this.FatturaIDField;
            }
            set
            {
                if ((object.ReferenceEquals(this.FatturaIDField, value) != true))
                {
                    this.FatturaIDField = value;
                    this.RaisePropertyChanged("FatturaID");
                }
            }
        }

        [DataMemberAttribute()]
        public string Messaggio
        {
            get
            {
                return this.MessaggioField;
            }
            set
            {
                if ((object.ReferenceEquals(this.MessaggioField, value) != true))
                {
                    this.MessaggioField = value;
                    this.RaisePropertyChanged("Messaggio");
                }
            }
        }

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGFatturaPAStatoFatturaEnum StatoFattura
        {
            get
            {
                return this.StatoFatturaField;
            }
            set
            {
                if ((this.StatoFatturaField.Equals(value) != true))
                {
                    this.StatoFatturaField = value;
                    this.RaisePropertyChanged("StatoFattura");
                }
            }
        }

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGFatturaPAStatoInvioEnum StatoInvio
        {
            get
            {
                return this.StatoInvioField;
            }
            set
            {
                if ((this.StatoInvioField.Equals(value) != true))
                {
                    this.StatoInvioField = value;
                    this.RaisePropertyChanged("StatoInvio");
                }
            }
        }
    }

    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGSessione", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGSessione : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private string NomeUtenteField;

        [OptionalFieldAttribute()]
        private string SessioneIDField;

        [DataMemberAttribute()]
        public string NomeUtente
        {
            get
            {
                return this.NomeUtenteField;
            }
            set
            {
                if ((object.ReferenceEquals(this.NomeUtenteField, value) != true))
                {
                    this.NomeUtenteField = value;
                    this.RaisePropertyChanged("NomeUtente");
                }
            }
        }

        [DataMemberAttribute()]
        public string SessioneID
        {
            get
            {
                return this.SessioneIDField;
            }
            set
            {
                if ((object.ReferenceEquals(this.SessioneIDField, value) != true))
                {
                    this.SessioneIDField = value;
                    this.RaisePropertyChanged("SessioneID");
                }
            }
        }
    }

    [GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [ServiceContractAttribute(Namespace="http://Alias.DocEasy.WSGateway.V2", ConfigurationName="DoceasyWS.WSGateway")]
    public interface WSGateway
    {

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/inizializzaSessione", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/inizializzaSessioneResponse")]
        WelreNia.DoceasyWS.WSGSessione inizializzaSessione(string NomeUtente, string Password, string Dominio);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/terminaSessione", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/terminaSessioneResponse")]
        void terminaSessione(string SessioneID);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/selezionaCliente", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/selezionaClienteResponse")]
        WelreNia.DoceasyWS.WSGSessione selezionaCliente(string SessioneID, string Dominio);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/recuperaElencoCartelle", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/recuperaElencoCartelleResponse")]
        WelreNia.DoceasyWS.WSGCartellaColl recuperaElencoCartelle(string SessioneID, System.Nullable<int> RadiceID);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/getElencoClassiDocumentali", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/getElencoClassiDocumentaliResponse")]
        WelreNia.DoceasyWS.WSGClasseDocumentaleColl getElencoClassiDocumentali(string SessioneID);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/recuperaElencoDocumenti", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/recuperaElencoDocumentiResponse")]
        WelreNia.DoceasyWS.WSGDocumentoColl recuperaElencoDocumenti(string SessioneID, int CartellaID, string Filtri);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/recuperaDocumento", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/recuperaDocumentoResponse")]
        WelreNia.DoceasyWS.WSGDocumento recuperaDocumento(string SessioneID, int DocumentoID);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/salvaCartella", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/salvaCartellaResponse")]
        WelreNia.DoceasyWS.WSGRispostaGenerica salvaCartella(string SessioneID, System.Nullable<int> CartellaID, System.Nullable<int> CartellaPadreID, string NomeCartella);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/salvaDocumento", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/salvaDocumentoResponse")]
        WelreNia.DoceasyWS.WSGRispostaGenerica salvaDocumento(string SessioneID, int CartellaID, string ClasseDocumentale, System.Nullable<int> PadreID, WelreNia.DoceasyWS.WSGMetadato[] Attributi, System.Nullable<int> IDDocumento, byte[] Documento, string NomeFile);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/fatturaPASalvaDocumento", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/fatturaPASalvaDocumentoResponse")]
        WelreNia.DoceasyWS.WSGRispostaGenerica fatturaPASalvaDocumento(string SessioneID, byte[] Fattura, int CartellaID, System.Nullable<int> FatturaID, bool Invia, bool Archivia, string NomeFile);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/fatturaPAInviaDocumento", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/fatturaPAInviaDocumentoResponse")]
        WelreNia.DoceasyWS.WSGRispostaGenerica fatturaPAInviaDocumento(string SessioneID, int FatturaID);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/fatturaPAControllaInvio", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/fatturaPAControllaInvioResponse")]
        WelreNia.DoceasyWS.WSGFatturaPAStatoInvio fatturaPAControllaInvio(string SessioneID, int FatturaID);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/fatturaPASalvaRicevuta", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/fatturaPASalvaRicevutaResponse")]
        WelreNia.DoceasyWS.WSGRispostaGenerica fatturaPASalvaRicevuta(string SessioneID, byte[] Ricevuta, System.Nullable<int> FatturaID, string NomeFile);

        [OperationContractAttribute(Action="http://Alias.DocEasy.WSGateway.V2/WSGateway/conservaCreaPacchettoVersamento", ReplyAction="http://Alias.DocEasy.WSGateway.V2/WSGateway/conservaCreaPacchettoVersamentoResponse")]
        WelreNia.DoceasyWS.WSGRispostaGenerica conservaCreaPacchettoVersamento(string SessioneID, string[] Documenti, int RicevutaModalitaRecapito, string WebCallback);
    }
}
