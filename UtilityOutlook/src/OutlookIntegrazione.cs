using System;
using System.Xml;
using System.Xml.Serialization;

namespace UtilityOutlook
{
    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace = "", IsNullable = false)]
    public class OutlookIntegrazione
    {
        private string msgIDField;

        private string dataCreazioneField;

        private string pathFileField;

        private string pathCartellaTmpField;

        private string senderField;

        private string[] receivesField;

        private string mailCreationTimeField;

        private string mailSenderReceivedField;

        private string mailEntryIDField;

        private string oggettoField;

        private string mailBodyField;

        private OutlookIntegrazioneImpostazioni impostazioniField;

        private string usaCategoriaForzataField;

        private string bloccaOggettoBusinessField;

        private OutlookIntegrazioneCategoria categoriaField;

        private string logUserField;

        /// <remarks/>
        public string MsgID
        {
            get
            {
                return this.msgIDField;
            }
            set
            {
                this.msgIDField = value;
            }
        }

        /// <remarks/>
        public string DataCreazione
        {
            get
            {
                return this.dataCreazioneField;
            }
            set
            {
                this.dataCreazioneField = value;
            }
        }

        /// <remarks/>
        public string PathFile
        {
            get
            {
                return this.pathFileField;
            }
            set
            {
                this.pathFileField = value;
            }
        }

        /// <remarks/>
        public string PathCartellaTmp
        {
            get
            {
                return this.pathCartellaTmpField;
            }
            set
            {
                this.pathCartellaTmpField = value;
            }
        }

        /// <remarks/>
        public string Sender
        {
            get
            {
                return this.senderField;
            }
            set
            {
                this.senderField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute("Receive", IsNullable = false)]
        public string[] Receives
        {
            get
            {
                return this.receivesField;
            }
            set
            {
                this.receivesField = value;
            }
        }

        /// <remarks/>
        public string MailCreationTime
        {
            get
            {
                return this.mailCreationTimeField;
            }
            set
            {
                this.mailCreationTimeField = value;
            }
        }

        /// <remarks/>
        public string MailSenderReceived
        {
            get
            {
                return this.mailSenderReceivedField;
            }
            set
            {
                this.mailSenderReceivedField = value;
            }
        }

        /// <remarks/>
        public string MailEntryID
        {
            get
            {
                return this.mailEntryIDField;
            }
            set
            {
                this.mailEntryIDField = value;
            }
        }

        /// <remarks/>
        public string Oggetto
        {
            get
            {
                return this.oggettoField;
            }
            set
            {
                this.oggettoField = value;
            }
        }

        /// <remarks/>
        public string MailBody
        {
            get
            {
                return this.mailBodyField;
            }
            set
            {
                this.mailBodyField = value;
            }
        }

        /// <remarks/>
        public OutlookIntegrazioneImpostazioni impostazioni
        {
            get
            {
                return this.impostazioniField;
            }
            set
            {
                this.impostazioniField = value;
            }
        }

        /// <remarks/>
        public string UsaCategoriaForzata
        {
            get
            {
                return this.usaCategoriaForzataField;
            }
            set
            {
                this.usaCategoriaForzataField = value;
            }
        }

        /// <remarks/>
        public string BloccaOggettoBusiness
        {
            get
            {
                return this.bloccaOggettoBusinessField;
            }
            set
            {
                this.bloccaOggettoBusinessField = value;
            }
        }

        /// <remarks/>
        public OutlookIntegrazioneCategoria Categoria
        {
            get
            {
                return this.categoriaField;
            }
            set
            {
                this.categoriaField = value;
            }
        }

        /// <remarks/>
        public string logUser
        {
            get
            {
                return this.logUserField;
            }
            set
            {
                this.logUserField = value;
            }
        }
    }

    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    public class OutlookIntegrazioneImpostazioni
    {

        private string utenteField;

        private string dittaField;

        private string salvataggioAutomaticoField;

        private string archiviazioneByCategoriaField;

        private string visualizzaScelteField;

        private OutlookIntegrazioneImpostazioniOggettoBUS[] bUSNESSField;

        /// <remarks/>
        public string utente
        {
            get
            {
                return this.utenteField;
            }
            set
            {
                this.utenteField = value;
            }
        }

        /// <remarks/>
        public string ditta
        {
            get
            {
                return this.dittaField;
            }
            set
            {
                this.dittaField = value;
            }
        }

        /// <remarks/>
        public string SalvataggioAutomatico
        {
            get
            {
                return this.salvataggioAutomaticoField;
            }
            set
            {
                this.salvataggioAutomaticoField = value;
            }
        }

        /// <remarks/>
        public string ArchiviazioneByCategoria
        {
            get
            {
                return this.archiviazioneByCategoriaField;
            }
            set
            {
                this.archiviazioneByCategoriaField = value;
            }
        }

        /// <remarks/>
        public string VisualizzaScelte
        {
            get
            {
                return this.visualizzaScelteField;
            }
            set
            {
                this.visualizzaScelteField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute("OggettoBUS", IsNullable = false)]
        public OutlookIntegrazioneImpostazioniOggettoBUS[] BUSNESS
        {
            get
            {
                return this.bUSNESSField;
            }
            set
            {
                this.bUSNESSField = value;
            }
        }
    }

    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    public class OutlookIntegrazioneImpostazioniOggettoBUS
    {
        private string codOggettoField;

        private string principaleField;

        private OutlookIntegrazioneImpostazioniOggettoBUSAttributo[] chiaveBusField;

        /// <remarks/>
        public string codOggetto
        {
            get
            {
                return this.codOggettoField;
            }
            set
            {
                this.codOggettoField = value;
            }
        }

        /// <remarks/>
        public string principale
        {
            get
            {
                return this.principaleField;
            }
            set
            {
                this.principaleField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute("Attributo", IsNullable = false)]
        public OutlookIntegrazioneImpostazioniOggettoBUSAttributo[] ChiaveBus
        {
            get
            {
                return this.chiaveBusField;
            }
            set
            {
                this.chiaveBusField = value;
            }
        }
    }

    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    public class OutlookIntegrazioneImpostazioniOggettoBUSAttributo
    {

        private string nomeCampoField;

        private string valoreField;

        /// <remarks/>
        public string nomeCampo
        {
            get
            {
                return this.nomeCampoField;
            }
            set
            {
                this.nomeCampoField = value;
            }
        }

        /// <remarks/>
        public string valore
        {
            get
            {
                return this.valoreField;
            }
            set
            {
                this.valoreField = value;
            }
        }
    }

    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    public class OutlookIntegrazioneCategoria
    {

        private byte codCategoriaField;

        private OutlookIntegrazioneCategoriaAttributo[] attributiCategoriaField;

        /// <remarks/>
        public byte CodCategoria
        {
            get
            {
                return this.codCategoriaField;
            }
            set
            {
                this.codCategoriaField = value;
            }
        }

        /// <remarks/>
        [System.Xml.Serialization.XmlArrayItemAttribute("Attributo", IsNullable = false)]
        public OutlookIntegrazioneCategoriaAttributo[] AttributiCategoria
        {
            get
            {
                return this.attributiCategoriaField;
            }
            set
            {
                this.attributiCategoriaField = value;
            }
        }
    }

    /// <remarks/>
    [System.SerializableAttribute()]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType = true)]
    public class OutlookIntegrazioneCategoriaAttributo
    {
        private byte numeroCampoField;

        private string valoreField;

        /// <remarks/>
        public byte numeroCampo
        {
            get
            {
                return this.numeroCampoField;
            }
            set
            {
                this.numeroCampoField = value;
            }
        }

        /// <remarks/>
        public string valore
        {
            get
            {
                return this.valoreField;
            }
            set
            {
                this.valoreField = value;
            }
        }
    }
}
