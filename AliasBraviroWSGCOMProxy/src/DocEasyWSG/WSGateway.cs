namespace Alias.Braviro.WSG.COMProxy.DocEasyWSG
{
    using System.Runtime.Serialization;
    using System;


    /// <summary>
    /// WSGEntity
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "WSGEntity", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    [System.SerializableAttribute()]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGSessione))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGRispostaGenerica))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGDocumento))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGMetadato))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGJobStato))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGFatturaStatoInvio))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGCartella))]
    public class WSGEntity : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    {
        
        [System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [System.Runtime.Serialization.OptionalFieldAttribute()]
        private Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntityResponse RispostaField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData
        {
            get
            {
                return this.extensionDataField;
            }
            set
            {
                this.extensionDataField = value;
            }
        }

        [System.Runtime.Serialization.DataMemberAttribute()]
        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntityResponse Risposta
        {
            get
            {
                return this.RispostaField;
            }
            set
            {
                if ((object.ReferenceEquals(this.RispostaField, value) != true))
                {
                    this.RispostaField = value;
                    this.RaisePropertyChanged("Risposta");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName)
        {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null))
            {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }

    /// <summary>
    /// WSGEntityResponse
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "WSGEntityResponse", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    [System.SerializableAttribute()]
    public class WSGEntityResponse : object, System.Runtime.Serialization.IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    {
        
        [global::System.NonSerializedAttribute()]
        private System.Runtime.Serialization.ExtensionDataObject extensionDataField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private int CodiceErroreField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MessaggioField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string StackTraceField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool StatoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string TransactionIDField;
        
        [global::System.ComponentModel.BrowsableAttribute(false)]
        public System.Runtime.Serialization.ExtensionDataObject ExtensionData
        {
            get
            {
                return this.extensionDataField;
            }
            set
            {
                this.extensionDataField = value;
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public int CodiceErrore
        {
            get
            {
                return this.CodiceErroreField;
            }
            set
            {
                if ((this.CodiceErroreField.Equals(value) != true))
                {
                    this.CodiceErroreField = value;
                    this.RaisePropertyChanged("CodiceErrore");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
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

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string StackTrace
        {
            get
            {
                return this.StackTraceField;
            }
            set
            {
                if ((object.ReferenceEquals(this.StackTraceField, value) != true))
                {
                    this.StackTraceField = value;
                    this.RaisePropertyChanged("StackTrace");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public bool Stato
        {
            get
            {
                return this.StatoField;
            }
            set
            {
                if ((this.StatoField.Equals(value) != true))
                {
                    this.StatoField = value;
                    this.RaisePropertyChanged("Stato");
                }
            }
        }

        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string TransactionID
        {
            get
            {
                return this.TransactionIDField;
            }
            set
            {
                if ((object.ReferenceEquals(this.TransactionIDField, value) != true))
                {
                    this.TransactionIDField = value;
                    this.RaisePropertyChanged("TransactionID");
                }
            }
        }

        public event System.ComponentModel.PropertyChangedEventHandler PropertyChanged;

        protected void RaisePropertyChanged(string propertyName)
        {
            System.ComponentModel.PropertyChangedEventHandler propertyChanged = this.PropertyChanged;
            if ((propertyChanged != null))
            {
                propertyChanged(this, new System.ComponentModel.PropertyChangedEventArgs(propertyName));
            }
        }
    }


    /// <summary>
    /// WSGRispostaGenerica
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "WSGRispostaGenerica", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    [System.SerializableAttribute()]
    public class WSGRispostaGenerica : Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntity {
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string OggettoIDField;
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string OggettoID {
            get {
                return this.OggettoIDField;
            }
            set {
                if ((object.ReferenceEquals(this.OggettoIDField, value) != true)) {
                    this.OggettoIDField = value;
                    this.RaisePropertyChanged("OggettoID");
                }
            }
        }
    }

    /// <summary>
    /// WSGFatturaStatoInvio
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "WSGFatturaStatoInvio", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    [System.SerializableAttribute()]
    public class WSGFatturaStatoInvio : Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntity {
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string FatturaIDField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MessaggioField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGFatturaPAStatoFatturaEnum StatoFatturaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGFatturaPAStatoInvioEnum StatoInvioField;
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string FatturaID {
            get {
                return this.FatturaIDField;
            }
            set {
                if ((object.ReferenceEquals(this.FatturaIDField, value) != true)) {
                    this.FatturaIDField = value;
                    this.RaisePropertyChanged("FatturaID");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Messaggio {
            get {
                return this.MessaggioField;
            }
            set {
                if ((object.ReferenceEquals(this.MessaggioField, value) != true)) {
                    this.MessaggioField = value;
                    this.RaisePropertyChanged("Messaggio");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGFatturaPAStatoFatturaEnum StatoFattura {
            get {
                return this.StatoFatturaField;
            }
            set {
                if ((this.StatoFatturaField.Equals(value) != true)) {
                    this.StatoFatturaField = value;
                    this.RaisePropertyChanged("StatoFattura");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGFatturaPAStatoInvioEnum StatoInvio {
            get {
                return this.StatoInvioField;
            }
            set {
                if ((this.StatoInvioField.Equals(value) != true)) {
                    this.StatoInvioField = value;
                    this.RaisePropertyChanged("StatoInvio");
                }
            }
        }
    }

    /// <summary>
    /// WSGCartella
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "WSGCartella", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    [System.SerializableAttribute()]
    public class WSGCartella : Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntity {
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Collections.Generic.List<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGCartella> FigliField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IDField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeField;
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public System.Collections.Generic.List<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGCartella> Figli {
            get {
                return this.FigliField;
            }
            set {
                if ((object.ReferenceEquals(this.FigliField, value) != true)) {
                    this.FigliField = value;
                    this.RaisePropertyChanged("Figli");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string ID {
            get {
                return this.IDField;
            }
            set {
                if ((object.ReferenceEquals(this.IDField, value) != true)) {
                    this.IDField = value;
                    this.RaisePropertyChanged("ID");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Nome {
            get {
                return this.NomeField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeField, value) != true)) {
                    this.NomeField = value;
                    this.RaisePropertyChanged("Nome");
                }
            }
        }
    }

    /// <summary>
    /// WSGDocumento
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "WSGDocumento", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    [System.SerializableAttribute()]
    public class WSGDocumento : Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntity {
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.Collections.Generic.List<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGMetadato> AttributiField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataCreazioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private System.DateTime DataModificaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string IDField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsFirmatoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsSolaLetturaField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGDocumentoTipoDocumentoEnum TipoDocumentoField;
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public System.Collections.Generic.List<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGMetadato> Attributi {
            get {
                return this.AttributiField;
            }
            set {
                if ((object.ReferenceEquals(this.AttributiField, value) != true)) {
                    this.AttributiField = value;
                    this.RaisePropertyChanged("Attributi");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public System.DateTime DataCreazione {
            get {
                return this.DataCreazioneField;
            }
            set {
                if ((this.DataCreazioneField.Equals(value) != true)) {
                    this.DataCreazioneField = value;
                    this.RaisePropertyChanged("DataCreazione");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public System.DateTime DataModifica {
            get {
                return this.DataModificaField;
            }
            set {
                if ((this.DataModificaField.Equals(value) != true)) {
                    this.DataModificaField = value;
                    this.RaisePropertyChanged("DataModifica");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string ID {
            get {
                return this.IDField;
            }
            set {
                if ((object.ReferenceEquals(this.IDField, value) != true)) {
                    this.IDField = value;
                    this.RaisePropertyChanged("ID");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsFirmato {
            get {
                return this.IsFirmatoField;
            }
            set {
                if ((this.IsFirmatoField.Equals(value) != true)) {
                    this.IsFirmatoField = value;
                    this.RaisePropertyChanged("IsFirmato");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsSolaLettura {
            get {
                return this.IsSolaLetturaField;
            }
            set {
                if ((this.IsSolaLetturaField.Equals(value) != true)) {
                    this.IsSolaLetturaField = value;
                    this.RaisePropertyChanged("IsSolaLettura");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGDocumentoTipoDocumentoEnum TipoDocumento {
            get {
                return this.TipoDocumentoField;
            }
            set {
                if ((this.TipoDocumentoField.Equals(value) != true)) {
                    this.TipoDocumentoField = value;
                    this.RaisePropertyChanged("TipoDocumento");
                }
            }
        }
    }

    /// <summary>
    /// WSGMetadato
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "WSGMetadato", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGFatturaPAStatoFatturaEnum))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGFatturaPAStatoInvioEnum))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGMetadatoTipoEnum))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGDocumentoTipoDocumentoEnum))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGJobStatoStatoEnum))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(System.Collections.Generic.List<string>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(System.Collections.Generic.List<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGCartella>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(System.Collections.Generic.List<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGDocumento>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(System.Collections.Generic.List<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGMetadato>))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGSessione))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntity))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntityResponse))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGRispostaGenerica))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGFatturaStatoInvio))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGCartella))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGDocumento))]
    [System.Runtime.Serialization.KnownTypeAttribute(typeof(Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGJobStato))]
    [System.SerializableAttribute()]
    public class WSGMetadato : Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntity {
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGMetadatoTipoEnum TipoField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private object ValoreField;
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Nome {
            get {
                return this.NomeField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeField, value) != true)) {
                    this.NomeField = value;
                    this.RaisePropertyChanged("Nome");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGMetadatoTipoEnum Tipo {
            get {
                return this.TipoField;
            }
            set {
                if ((this.TipoField.Equals(value) != true)) {
                    this.TipoField = value;
                    this.RaisePropertyChanged("Tipo");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public object Valore {
            get {
                return this.ValoreField;
            }
            set {
                if ((object.ReferenceEquals(this.ValoreField, value) != true)) {
                    this.ValoreField = value;
                    this.RaisePropertyChanged("Valore");
                }
            }
        }
    }

    /// <summary>
    /// WSGJobStato
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "WSGJobStato", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    [System.SerializableAttribute()]
    public class WSGJobStato : Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntity {
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string DataField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private bool IsEsecuzioneField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string JobIDField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string MessaggioField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGJobStatoStatoEnum StatoField;
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Data {
            get {
                return this.DataField;
            }
            set {
                if ((object.ReferenceEquals(this.DataField, value) != true)) {
                    this.DataField = value;
                    this.RaisePropertyChanged("Data");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public bool IsEsecuzione {
            get {
                return this.IsEsecuzioneField;
            }
            set {
                if ((this.IsEsecuzioneField.Equals(value) != true)) {
                    this.IsEsecuzioneField = value;
                    this.RaisePropertyChanged("IsEsecuzione");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string JobID {
            get {
                return this.JobIDField;
            }
            set {
                if ((object.ReferenceEquals(this.JobIDField, value) != true)) {
                    this.JobIDField = value;
                    this.RaisePropertyChanged("JobID");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string Messaggio {
            get {
                return this.MessaggioField;
            }
            set {
                if ((object.ReferenceEquals(this.MessaggioField, value) != true)) {
                    this.MessaggioField = value;
                    this.RaisePropertyChanged("Messaggio");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGJobStatoStatoEnum Stato {
            get {
                return this.StatoField;
            }
            set {
                if ((this.StatoField.Equals(value) != true)) {
                    this.StatoField = value;
                    this.RaisePropertyChanged("Stato");
                }
            }
        }
    }

    /// <summary>
    /// WSGSessione
    /// </summary>
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [System.Runtime.Serialization.DataContractAttribute(Name = "WSGSessione", Namespace = "http://schemas.datacontract.org/2004/07/Alias.Braviro.WSGateway.Classes")]
    [System.SerializableAttribute()]
    public class WSGSessione : Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGEntity {
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string NomeUtenteField;
        
        [global::System.Runtime.Serialization.OptionalFieldAttribute()]
        private string SessioneIDField;
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string NomeUtente {
            get {
                return this.NomeUtenteField;
            }
            set {
                if ((object.ReferenceEquals(this.NomeUtenteField, value) != true)) {
                    this.NomeUtenteField = value;
                    this.RaisePropertyChanged("NomeUtente");
                }
            }
        }
        
        [global::System.Runtime.Serialization.DataMemberAttribute()]
        public string SessioneID {
            get {
                return this.SessioneIDField;
            }
            set {
                if ((object.ReferenceEquals(this.SessioneIDField, value) != true)) {
                    this.SessioneIDField = value;
                    this.RaisePropertyChanged("SessioneID");
                }
            }
        }
    }

    [System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    public class WSGatewayClient : System.ServiceModel.ClientBase<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGateway>, Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGateway {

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

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGSessione inizializzaSessione(string NomeUtente, string Password, string Dominio) {
            return base.Channel.inizializzaSessione(NomeUtente, Password, Dominio);
        }

        public void terminaSessione(string SessioneID) {
            base.Channel.terminaSessione(SessioneID);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGRispostaGenerica fatturaInviaDocumento(string SessioneID, byte[] Fattura, int CartellaID, string FatturaID) {
            return base.Channel.fatturaInviaDocumento(SessioneID, Fattura, CartellaID, FatturaID);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGFatturaStatoInvio fatturaControllaInvio(string SessioneID, string FatturaID) {
            return base.Channel.fatturaControllaInvio(SessioneID, FatturaID);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGCartella getElencoCartelle(string SessioneID, string RadiceID) {
            return base.Channel.getElencoCartelle(SessioneID, RadiceID);
        }

        public System.Collections.Generic.List<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGDocumento> getDocumenti(string SessioneID, string CartellaID, System.Collections.Generic.List<string> Attributi) {
            return base.Channel.getDocumenti(SessioneID, CartellaID, Attributi);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGDocumento getDocumentoSingolo(string SessioneID, string DocumentoID, bool Firma) {
            return base.Channel.getDocumentoSingolo(SessioneID, DocumentoID, Firma);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGRispostaGenerica saveCartella(string SessioneID, string CartellaID, string CartellaPadreID, string TipoContenutoID, string NomeCartella, short Ordine) {
            return base.Channel.saveCartella(SessioneID, CartellaID, CartellaPadreID, TipoContenutoID, NomeCartella, Ordine);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGRispostaGenerica saveDocumento(string SessioneID, string CartellaID, string TipoContenutoID, string IDDocumento, System.Collections.Generic.List<Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGMetadato> Attributi, byte[] Documento, bool SovrascriviFirma) {
            return base.Channel.saveDocumento(SessioneID, CartellaID, TipoContenutoID, IDDocumento, Attributi, Documento, SovrascriviFirma);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGJobStato jobControllaStato(string SessioneID, string JobID) {
            return base.Channel.jobControllaStato(SessioneID, JobID);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGRispostaGenerica jobFirmaDocumenti(string SessioneID, System.Collections.Generic.List<string> DocumentiIDs) {
            return base.Channel.jobFirmaDocumenti(SessioneID, DocumentiIDs);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGRispostaGenerica jobPortaInSostitutiva(string SessioneID, System.Collections.Generic.List<string> DocumentiIDs) {
            return base.Channel.jobPortaInSostitutiva(SessioneID, DocumentiIDs);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGRispostaGenerica jobRecuperaDaSostitutiva(string SessioneID, System.Collections.Generic.List<string> DocumentiIDs) {
            return base.Channel.jobRecuperaDaSostitutiva(SessioneID, DocumentiIDs);
        }

        public Alias.Braviro.WSG.COMProxy.DocEasyWSG.WSGRispostaGenerica jobStartCustom(string SessioneID, string OperationeID, string OperationData) {
            return base.Channel.jobStartCustom(SessioneID, OperationeID, OperationData);
        }
    }
}
