/*
 * Root of the invoice document for XmlSerializer: one header, an array of bodies, an optional XML
 * signature and the versione attribute. Serializing a FatturaElettronicaType yields a
 * FatturaElettronica element in the v1.2 namespace, and the sub-blocks come from the other types
 * in this namespace.
 */
namespace FattElettr_1_2
{
    using System;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    // FatturaPA 1.2 / 1.2.1 (Agenzia delle Entrate): root, header and body, in the element order of the schema.
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2"), XmlRoot("FatturaElettronica", Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2", IsNullable=false)]
    public class FatturaElettronicaType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public FatturaElettronicaHeaderType FatturaElettronicaHeader;
        /// <summary>
        /// Each array entry becomes its own FatturaElettronicaBody element, in array order; a null
        /// array writes none.
        /// </summary>
        [XmlElement("FatturaElettronicaBody", Form=XmlSchemaForm.Unqualified)]
        public FatturaElettronicaBodyType[] FatturaElettronicaBody;
        /// <summary>
        /// Qualified in the XML-DSig namespace, unlike its unqualified siblings; when left null, no
        /// Signature element is written.
        /// </summary>
        [XmlElement(Namespace="http://www.w3.org/2000/09/xmldsig#")]
        public SignatureType Signature;
        /// <summary>
        /// Written as the versione attribute, using the same enum as
        /// DatiTrasmissione.FormatoTrasmissione.
        /// </summary>
        [XmlAttribute]
        public FormatoTrasmissioneType versione;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class FatturaElettronicaHeaderType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiTrasmissioneType DatiTrasmissione;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public CedentePrestatoreType CedentePrestatore;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public RappresentanteFiscaleType RappresentanteFiscale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public CessionarioCommittenteType CessionarioCommittente;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public TerzoIntermediarioSoggettoEmittenteType TerzoIntermediarioOSoggettoEmittente;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public SoggettoEmittenteType SoggettoEmittente;
        /// <summary>
        /// Controls whether the value-type SoggettoEmittente is written, and is set when that
        /// element is read.
        /// </summary>
        [XmlIgnore]
        public bool SoggettoEmittenteSpecified;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class FatturaElettronicaBodyType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiGeneraliType DatiGenerali;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiBeniServiziType DatiBeniServizi;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiVeicoliType DatiVeicoli;
        [XmlElement("DatiPagamento", Form=XmlSchemaForm.Unqualified)]
        public DatiPagamentoType[] DatiPagamento;
        [XmlElement("Allegati", Form=XmlSchemaForm.Unqualified)]
        public AllegatiType[] Allegati;
    }

    // ds:Signature of a signed invoice: only the signature value is read.
    [Serializable, XmlType(Namespace="http://www.w3.org/2000/09/xmldsig#")]
    public class SignatureType
    {
        /// <summary>
        /// Has no attribute, so the element takes the field name and the XML-DSig namespace of
        /// SignatureType.
        /// </summary>
        public SignatureValueType SignatureValue;
    }

    [Serializable, XmlType(Namespace="http://www.w3.org/2000/09/xmldsig#")]
    public class SignatureValueType
    {
        /// <summary>
        /// The element text is base64-decoded into bytes when read and encoded when written.
        /// </summary>
        [XmlText(DataType="base64Binary")]
        public byte[] Value;
    }
}
