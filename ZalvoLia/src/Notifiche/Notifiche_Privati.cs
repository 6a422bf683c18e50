/*
 * Declares XmlSerializer mappings for the SDI notice messages exchanged between private parties,
 * all in one XML namespace, with child elements read and written unqualified. RicevutaConsegna,
 * FileMetadati, RicevutaImpossibilitaRecapito and RicevutaScarto can each be a document root.
 * Errore_Type has no root attribute, so it appears only as an item inside RicevutaScarto's error
 * list. When deserializing the PA notice type throws, GestorePEC's AnalizzaNotifica* methods retry
 * the same file with the matching type here and copy its fields, including Hash, into
 * DatiNotificheSdi.
 */
namespace ZalvoLia.Notifiche_Privati {
    using System.Xml.Serialization;
    using System.Xml.Schema;

    // Notifiche SDI per le fatture tra privati (schema MessaggiFatturaTypes, namespace http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0): solo i campi usati.

    [XmlTypeAttribute(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0")]
    [XmlRootAttribute("RicevutaConsegna", Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0", IsNullable=false)]
    public partial class RicevutaConsegna_Type {

        /// <summary>
        /// Typed as an XML integer but held as a string, so the identifier's digits stay text
        /// rather than a numeric value.
        /// </summary>
        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NomeFile;

        /// <summary>
        /// Only these private-party types carry Hash; the PA branches in GestorePEC leave dati.hash
        /// unset.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Hash;

        /// <summary>
        /// A value type: if the element is missing it stays DateTime.MinValue instead of null, and
        /// that value is still copied into dati.dataConsegna.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public System.DateTime DataOraConsegna;
    }

    [XmlTypeAttribute(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0")]
    [XmlRootAttribute("FileMetadati", Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0", IsNullable=false)]
    public partial class FileMetadati_Type {

        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        /// <summary>
        /// AnalizzaNotificaMetadatiFattura passes this name to CercaFileFattura as a
        /// Directory.GetFiles pattern; two or more matches count as an error.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NomeFile;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Hash;

        /// <summary>
        /// Not compared with ownCodDestinatario, because that check runs only for the PA metadata
        /// type.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Formato;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Note;
    }

    [XmlTypeAttribute(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0")]
    [XmlRootAttribute("RicevutaImpossibilitaRecapito", Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0", IsNullable=false)]
    public partial class RicevutaImpossibilitaRecapito_Type {

        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NomeFile;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Hash;

        /// <summary>
        /// AnalizzaNotificaMancataConsegna reads this field, while
        /// AnalizzaNotificaAttestazioneMancataConsegna fills descrizione from Note instead.
        /// </summary>
        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Descrizione;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Note;
    }

    [XmlTypeAttribute(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0")]
    [XmlRootAttribute("RicevutaScarto", Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0", IsNullable=false)]
    public partial class RicevutaScarto_Type {

        [XmlElementAttribute(DataType="integer", Form=XmlSchemaForm.Unqualified)]
        public string IdentificativoSdI;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string NomeFile;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Hash;

        /// <summary>
        /// Maps a ListaErrori wrapper holding Errore items. If the wrapper is absent the array
        /// stays null, which AnalizzaNotificaScarto checks before looping; each item becomes
        /// "Codice - Descrizione".
        /// </summary>
        [XmlArrayAttribute(Form=XmlSchemaForm.Unqualified)]
        [XmlArrayItemAttribute("Errore", Form=XmlSchemaForm.Unqualified, IsNullable=false)]
        public Errore_Type[] ListaErrori;
    }

    [XmlTypeAttribute(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fattura/messaggi/v1.0")]
    public partial class Errore_Type {

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Codice;

        [XmlElementAttribute(Form=XmlSchemaForm.Unqualified)]
        public string Descrizione;
    }
}
