/*
 * Reads FatturaPA 1.1 invoices with XmlSerializer through a reduced model. Only the body blocks
 * and the signature are mapped, and elements with no matching field, such as the header, are
 * skipped on read rather than rejected. Child elements are unqualified except the signature, which
 * is bound to the XML Signature namespace. Optional numbers and dates come with Specified flags,
 * so a caller checks the flag before trusting a zero or default value.
 */
namespace FattElettr_1_1
{
    using System;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    // FatturaPA 1.1 (read only): the path from the root to the document type, stamp duty, total, lines, payment and attachments, and the signature.
    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1"), XmlRoot("FatturaElettronica", Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1", IsNullable=false)]
    public class FatturaElettronicaType
    {
        /// <summary>
        /// Each FatturaElettronicaBody element becomes one array entry, in document order.
        /// </summary>
        [XmlElement("FatturaElettronicaBody", Form=XmlSchemaForm.Unqualified)]
        public FatturaElettronicaBodyType[] FatturaElettronicaBody;
        /// <summary>
        /// Unlike the other children, this element is qualified with the XML Signature namespace,
        /// so the ds:Signature of a signed invoice binds here. An unsigned invoice leaves the field
        /// null.
        /// </summary>
        [XmlElement(Namespace="http://www.w3.org/2000/09/xmldsig#")]
        public SignatureType Signature;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class FatturaElettronicaBodyType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiGeneraliType DatiGenerali;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiBeniServiziType DatiBeniServizi;
        [XmlElement("DatiPagamento", Form=XmlSchemaForm.Unqualified)]
        public DatiPagamentoType[] DatiPagamento;
        [XmlElement("Allegati", Form=XmlSchemaForm.Unqualified)]
        public AllegatiType[] Allegati;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DatiGeneraliType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiGeneraliDocumentoType DatiGeneraliDocumento;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiTrasportoType DatiTrasporto;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DatiGeneraliDocumentoType
    {
        /// <summary>
        /// TipoDocumento has no flag, so a missing element leaves it at TD01, the zero member. Any
        /// code outside TD01–TD06 makes deserialization fail.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public TipoDocumentoType TipoDocumento;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiBolloType DatiBollo;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ImportoTotaleDocumento;
        /// <summary>
        /// Set to true only when ImportoTotaleDocumento was present. Otherwise the decimal stays 0,
        /// which cannot be told apart from a real zero total without this flag.
        /// </summary>
        [XmlIgnore]
        public bool ImportoTotaleDocumentoSpecified;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DatiBolloType
    {
        /// <summary>
        /// No flag here: a DatiBollo element without ImportoBollo reads as 0.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ImportoBollo;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DatiBeniServiziType
    {
        [XmlElement("DettaglioLinee", Form=XmlSchemaForm.Unqualified)]
        public DettaglioLineeType[] DettaglioLinee;
        [XmlElement("DatiRiepilogo", Form=XmlSchemaForm.Unqualified)]
        public DatiRiepilogoType[] DatiRiepilogo;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DatiPagamentoType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public CondizioniPagamentoType CondizioniPagamento;
        [XmlElement("DettaglioPagamento", Form=XmlSchemaForm.Unqualified)]
        public DettaglioPagamentoType[] DettaglioPagamento;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class IdFiscaleType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string IdPaese;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string IdCodice;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class AnagraficaType
    {
        /// <summary>
        /// Items and ItemsElementName are parallel arrays. The n-th name records whether the n-th
        /// string came from Cognome, Denominazione or Nome, so a Nome plus Cognome pair yields two
        /// entries and a Denominazione yields one.
        /// </summary>
        [XmlElement("Cognome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Denominazione", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Nome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        /// <summary>
        /// XmlIgnore keeps this out of the XML. It is filled from the element names met while
        /// reading Items.
        /// </summary>
        [XmlElement("ItemsElementName"), XmlIgnore]
        public ItemsChoiceType3[] ItemsElementName;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Titolo;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodEORI;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class IndirizzoType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Indirizzo;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NumeroCivico;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CAP;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Comune;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string Provincia;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string Nazione;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class CodiceArticoloType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodiceTipo;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodiceValore;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class ScontoMaggiorazioneType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public TipoScontoMaggiorazioneType Tipo;
        /// <summary>
        /// Percentuale and Importo each have their own flag, so a row can carry a percentage, an
        /// amount, both or neither. An absent value reads as 0, and only the flag shows whether it
        /// was present.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal Percentuale;
        [XmlIgnore]
        public bool PercentualeSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal Importo;
        [XmlIgnore]
        public bool ImportoSpecified;
    }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class AltriDatiGestionaliType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string TipoDato;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string RiferimentoTesto;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal RiferimentoNumero;
        [XmlIgnore]
        public bool RiferimentoNumeroSpecified;
        /// <summary>
        /// RiferimentoData is an xs:date, so only the day is read and the time of day is midnight.
        /// RiferimentoNumero and RiferimentoData each count only when their flag is true.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime RiferimentoData;
        [XmlIgnore]
        public bool RiferimentoDataSpecified;
    }

    // ds:Signature of a signed invoice: only the signature value is read.
    [Serializable, XmlType(Namespace="http://www.w3.org/2000/09/xmldsig#")]
    public class SignatureType
    {
        /// <summary>
        /// With no XmlElement attribute, this element takes the declaring type's XML Signature
        /// namespace, matching ds:SignatureValue. Other ds children are skipped.
        /// </summary>
        public SignatureValueType SignatureValue;
    }

    [Serializable, XmlType(Namespace="http://www.w3.org/2000/09/xmldsig#")]
    public class SignatureValueType
    {
        /// <summary>
        /// The raw signature bytes, decoded from the base64 text of the element.
        /// </summary>
        [XmlText(DataType="base64Binary")]
        public byte[] Value;
    }

    /// <summary>
    /// Only TD01 to TD06 exist in this list, against the longer list in the 1.2 enum. Any other
    /// code fails deserialization here.
    /// </summary>
    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public enum TipoDocumentoType { TD01, TD02, TD03, TD04, TD05, TD06 }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public enum TipoCessionePrestazioneType { SC, PR, AB, AC }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public enum TipoScontoMaggiorazioneType { SC, MG }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public enum RitenutaType { SI }

    /// <summary>
    /// Plain N1–N7 only; a value such as N2.1 is not a member and cannot be read into this type.
    /// </summary>
    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public enum NaturaType { N1, N2, N3, N4, N5, N6, N7 }

    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public enum EsigibilitaIVAType { D, I, S }

    /// <summary>
    /// TP01 is the zero member, so a DatiPagamento element without CondizioniPagamento reads as
    /// TP01.
    /// </summary>
    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public enum CondizioniPagamentoType { TP01, TP02, TP03 }

    /// <summary>
    /// MP01–MP21; the 1.2 list adds MP22, which this type cannot read.
    /// </summary>
    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public enum ModalitaPagamentoType { MP01, MP02, MP03, MP04, MP05, MP06, MP07, MP08, MP09, MP10, MP11, MP12, MP13, MP14, MP15, MP16, MP17, MP18, MP19, MP20, MP21 }

    /// <summary>
    /// IncludeInSchema=false keeps this helper enum out of generated schemas. Each XmlEnum text has
    /// the form namespace:name with an empty namespace, matching the unqualified Cognome,
    /// Denominazione and Nome elements.
    /// </summary>
    [Serializable, XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1", IncludeInSchema=false)]
    public enum ItemsChoiceType3
    {
        [XmlEnum(":Cognome")]
        Cognome,
        [XmlEnum(":Denominazione")]
        Denominazione,
        [XmlEnum(":Nome")]
        Nome
    }
}
