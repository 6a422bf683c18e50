/*
 * Maps SDI notification XML messages onto classes for XmlSerializer, which fills public fields by
 * matching element names. Each class with XmlRoot can be a whole document in the messaggi
 * namespace. Errore_Type and RiferimentoFattura_Type have no root and appear only nested.
 * NotificaEsitoCommittente_Type is both a root and the EsitoCommittente child of
 * NotificaEsito_Type. Child elements are unqualified, so they sit in no namespace while their root
 * is namespaced.
 */
namespace ZalvoLia.Notifiche {
    using System.Xml.Serialization;
    using System.Xml.Schema;

    // Notifiche SDI per le fatture verso la PA (schema MessaggiTypes, namespace http://www.fatturapa.gov.it/sdi/messaggi/v1.0): solo i campi usati.

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    [XmlRootAttribute("NotificaScarto", Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0", IsNullable=false)]
    public partial class NotificaScarto_Type {

        /// <summary>
        /// The schema type is integer but the field is a string, so the identifier is carried as
        /// element text.
        /// </summary>
        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NomeFile;

        /// <summary>
        /// Serializes as a ListaErrori element that wraps one Errore element per array item. On
        /// reading, the array is built from those children.
        /// </summary>
        [XmlArrayAttribute(Form=XmlSchemaForm.Unqualified)]
        [XmlArrayItemAttribute("Errore", Form=XmlSchemaForm.Unqualified, IsNullable=false)]
        public Errore_Type[] ListaErrori;
    }

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public partial class Errore_Type {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Codice;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Descrizione;
    }

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    [XmlRootAttribute("NotificaEsito", Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0", IsNullable=false)]
    public partial class NotificaEsito_Type {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NomeFile;

        /// <summary>
        /// When nested here, the element takes the field's name, EsitoCommittente, rather than the
        /// NotificaEsitoCommittente root name.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public NotificaEsitoCommittente_Type EsitoCommittente;
    }

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    [XmlRootAttribute("NotificaEsitoCommittente", Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0", IsNullable=false)]
    public partial class NotificaEsitoCommittente_Type {

        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public RiferimentoFattura_Type RiferimentoFattura;

        /// <summary>
        /// Esito is a value-type enum, so it is always written. If it was never set, the default
        /// EC01 is written, since that member has value 0.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public EsitoCommittente_Type Esito;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Descrizione;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string MessageIdCommittente;

        /// <summary>
        /// Written as an XML attribute of the root element rather than as a child element.
        /// </summary>
        [XmlAttributeAttribute()]
        public string versione;

        /// <summary>
        /// XmlSerializer needs this public parameterless constructor. It runs before the attributes
        /// are read, so a document without versione keeps "1.0".
        /// </summary>
        public NotificaEsitoCommittente_Type() {
            this.versione = "1.0";
        }
    }

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public partial class RiferimentoFattura_Type {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NumeroFattura;

        /// <summary>
        /// AnnoFattura and PosizioneFattura are integers in the schema but are held as strings.
        /// </summary>
        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string AnnoFattura;

        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string PosizioneFattura;
    }

    /// <summary>
    /// Members are written and read by their names as element text. Reading any other text makes
    /// XmlSerializer throw InvalidOperationException.
    /// </summary>
    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public enum EsitoCommittente_Type {
        EC01,
        EC02,
    }

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    [XmlRootAttribute("NotificaDecorrenzaTermini", Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0", IsNullable=false)]
    public partial class NotificaDecorrenzaTermini_Type {

        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public RiferimentoFattura_Type RiferimentoFattura;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NomeFile;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Descrizione;
    }

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    [XmlRootAttribute("ScartoEsitoCommittente", Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0", IsNullable=false)]
    public partial class ScartoEsitoCommittente_Type {

        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        /// <summary>
        /// Like Esito, this enum field is always written, with EN00 when unset.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public Scarto_Type Scarto;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string MessageIdCommittente;
    }

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    public enum Scarto_Type {
        EN00,
        EN01,
    }

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    [XmlRootAttribute("MetadatiInvioFile", Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0", IsNullable=false)]
    public partial class MetadatiInvioFile_Type {

        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NomeFile;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Formato;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Note;
    }

    [XmlTypeAttribute(Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0")]
    [XmlRootAttribute("AttestazioneTrasmissioneFattura", Namespace="http://www.fatturapa.gov.it/sdi/messaggi/v1.0", IsNullable=false)]
    public partial class AttestazioneTrasmissioneFattura_Type {

        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NomeFile;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Note;
    }

    // Firma XML (ds:Signature) delle notifiche: letta e non usata.
    [XmlTypeAttribute(Namespace="http://www.w3.org/2000/09/xmldsig#")]
    public partial class SignatureType {
    }
}
