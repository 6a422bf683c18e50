using System;
using System.CodeDom.Compiler;
using System.Diagnostics;
using System.Runtime.Serialization;

namespace WelreNia.DoceasyWS
{
    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGEntity", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGSessione))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGRispostaGenerica))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGFatturaPAStatoInvio))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGDocumento))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGDocumentoColl))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGMetadato))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGCartella))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGCartellaColl))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGClasseDocumentale))]
    [KnownType(typeof(WelreNia.DoceasyWS.WSGClasseDocumentaleColl))]
    public class WSGEntity : object, IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    {

        [NonSerializedAttribute()]
        private ExtensionDataObject extensionDataField;

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGEntityResponse RispostaField;

        [global::System.ComponentModel.BrowsableAttribute(false)]
        public ExtensionDataObject ExtensionData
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

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGEntityResponse Risposta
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

    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGEntityResponse", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGEntityResponse : object, IExtensibleDataObject, System.ComponentModel.INotifyPropertyChanged
    {

        [NonSerializedAttribute()]
        private ExtensionDataObject extensionDataField;

        [OptionalFieldAttribute()]
        private int CodiceErroreField;

        [OptionalFieldAttribute()]
        private string MessaggioField;

        [OptionalFieldAttribute()]
        private bool StatoField;

        [DataMemberAttribute()]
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

        [global::System.ComponentModel.BrowsableAttribute(false)]
        public ExtensionDataObject ExtensionData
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

    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGCartella", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGCartella : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private int IDField;

        [OptionalFieldAttribute()]
        private string NomeField;

        [DataMemberAttribute()]
        public int ID
        {
            get
            {
                return this.IDField;
            }
            set
            {
                if ((this.IDField.Equals(value) != true))
                {
                    this.IDField = value;
                    this.RaisePropertyChanged("ID");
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
    [DataContractAttribute(Name = "WSGCartellaColl", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGCartellaColl : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGCartella[] CartelleField;

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGCartella[] Cartelle
        {
            get
            {
                return this.CartelleField;
            }
            set
            {
                if ((object.ReferenceEquals(this.CartelleField, value) != true))
                {
                    this.CartelleField = value;
                    this.RaisePropertyChanged("Cartelle");
                }
            }
        }
    }

    [Serializable()]
    [DebuggerStepThrough()]
    [GeneratedCodeAttribute("System.Runtime.Serialization", "4.0.0.0")]
    [DataContractAttribute(Name = "WSGClasseDocumentaleColl", Namespace = "http://Alias.DocEasy.WSGateway.V2.Classes")]
    public class WSGClasseDocumentaleColl : WelreNia.DoceasyWS.WSGEntity
    {

        [OptionalFieldAttribute()]
        private WelreNia.DoceasyWS.WSGClasseDocumentale[] ClassiDocumentaliField;

        [DataMemberAttribute()]
        public WelreNia.DoceasyWS.WSGClasseDocumentale[] ClassiDocumentali
        {
            get
            {
                return this.ClassiDocumentaliField;
            }
            set
            {
                if ((object.ReferenceEquals(this.ClassiDocumentaliField, value) != true))
                {
                    this.ClassiDocumentaliField = value;
                    this.RaisePropertyChanged("ClassiDocumentali");
                }
            }
        }
    }
}
