using System;
using System.Xml.Serialization;

namespace AlneNex
{
    [System.Xml.Serialization.XmlTypeAttribute(AnonymousType=true)]
    [System.Xml.Serialization.XmlRootAttribute(Namespace="", IsNullable=false)]
    [System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [System.SerializableAttribute()]
    [System.Diagnostics.DebuggerStepThroughAttribute()]
    [System.ComponentModel.DesignerCategoryAttribute("code")]
    public class parametri_mail_pec {
        
        private string utenteField;

        private string cod_dittaField;

        private string cartella_appoggioField;

        private string cartella_logField;

        private string mail_esistenteField;

        private string[] elenco_mittentiField;

        private System.DateTime data_inizio_recuperoField;

        private System.DateTime data_fine_recuperoField;
        
        private byte giornirecuperoField;
        
        public string utente {
            get {
                return this.utenteField;
            }
            set {
                this.utenteField = value;
            }
        }
        
        public string cod_ditta {
            get {
                return this.cod_dittaField;
            }
            set {
                this.cod_dittaField = value;
            }
        }
        
        public string cartella_appoggio {
            get {
                return this.cartella_appoggioField;
            }
            set {
                this.cartella_appoggioField = value;
            }
        }
        
        public string cartella_log {
            get {
                return this.cartella_logField;
            }
            set {
                this.cartella_logField = value;
            }
        }
        
        public string mail_esistente {
            get {
                return this.mail_esistenteField;
            }
            set {
                this.mail_esistenteField = value;
            }
        }
        
        [System.Xml.Serialization.XmlArrayItemAttribute("mittente", IsNullable=false)]
        public string[] elenco_mittenti {
            get {
                return this.elenco_mittentiField;
            }
            set {
                this.elenco_mittentiField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime data_inizio_recupero {
            get {
                return this.data_inizio_recuperoField;
            }
            set {
                this.data_inizio_recuperoField = value;
            }
        }
        
        [System.Xml.Serialization.XmlElementAttribute(DataType="date")]
        public System.DateTime data_fine_recupero {
            get {
                return this.data_fine_recuperoField;
            }
            set {
                this.data_fine_recuperoField = value;
            }
        }
        
        public byte giornirecupero {
            get {
                return this.giornirecuperoField;
            }
            set {
                this.giornirecuperoField = value;
            }
        }
    }
}
