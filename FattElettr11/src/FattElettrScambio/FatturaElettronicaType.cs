/*
 * Maps the exchange XML to plain objects for XmlSerializer. The root and its types share one
 * namespace, but every child element is unqualified, so only the root element carries the
 * namespace prefix. A document is one header block followed by any number of body blocks, and a
 * nested object left null is simply not written. Value fields such as enums and bools are always
 * written unless a matching Specified flag turns them off. Fields are written in declaration
 * order.
 */
namespace FattElettrScambio
{
    using System;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    // The exchange form of an invoice that the ERP hands to the SDK, which turns it into FatturaPA 1.2:
    // the FatturaPA blocks with the codes still as text, plus the recipient data the SDK completes.
    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati"), XmlRoot("FatturaElettronica", Namespace="http://www.lanveren.it/fe/scambioDati", IsNullable=false)]
    public class FatturaElettronicaType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public FatturaElettronicaHeaderType FatturaElettronicaHeader;
        /// <summary>
        /// Each array item becomes its own FatturaElettronicaBody element directly under the root,
        /// with no wrapper element. On read, items come back in document order.
        /// </summary>
        [XmlElement("FatturaElettronicaBody", Form=XmlSchemaForm.Unqualified)]
        public FatturaElettronicaBodyType[] FatturaElettronicaBody;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class FatturaElettronicaHeaderType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiTrasmissioneType DatiTrasmissione;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public CedentePrestatoreType CedentePrestatore;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public CessionarioCommittenteType CessionarioCommittente;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public TerzoIntermediarioSoggettoEmittenteType TerzoIntermediarioOSoggettoEmittente;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public SoggettoEmittenteType SoggettoEmittente;
        /// <summary>
        /// XmlSerializer pairs this flag with SoggettoEmittente by name. The element is written
        /// only when the flag is true, and the flag is set to true on read when the element
        /// appears. Without the flag the enum would always be written, as CC when never assigned,
        /// since CC is its first and therefore zero member.
        /// </summary>
        [XmlIgnore]
        public bool SoggettoEmittenteSpecified;
        /// <summary>
        /// A bool with no Specified flag, so it is always written, as false when never set. A
        /// reader cannot tell an unset value from an explicit false.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public bool ClientePrivato;
        /// <summary>
        /// The header has its own recipient code, next to ClientePrivato and PECClientePrivato,
        /// apart from the CodiceDestinatario inside DatiTrasmissione. All of them are plain
        /// strings, so no format is imposed during serialization.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string PECClientePrivato;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string RiferimentoAmministrazione;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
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

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class DatiTrasmissioneType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdTrasmittente;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public FormatoTrasmissioneType FormatoTrasmissione;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public ContattiTrasmittenteType ContattiTrasmittente;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class IdFiscaleType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string IdPaese;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string IdCodice;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class ContattiTrasmittenteType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Telefono;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string Email;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class CedentePrestatoreType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiAnagraficiCedenteType DatiAnagrafici;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IndirizzoType Sede;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class DatiAnagraficiCedenteType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
        /// <summary>
        /// RegimeFiscale has no Specified flag and is always written. An unset value goes out as
        /// RF01, the first member of RegimeFiscaleType, because an enum field starts at zero.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public RegimeFiscaleType RegimeFiscale;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class AnagraficaType
    {
        /// <summary>
        /// The name is held as a choice. Each entry of Items is written under the element name
        /// found at the same index in ItemsElementName, so both arrays must have the same length
        /// and order. For example, two strings paired with the names Nome and Cognome write a Nome
        /// element then a Cognome element, while a single Denominazione entry writes one element.
        /// </summary>
        [XmlElement("Cognome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Denominazione", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Nome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        /// <summary>
        /// XmlIgnore keeps this array out of the XML itself. It only supplies the element names for
        /// Items, and on read it is filled from the element names actually found.
        /// </summary>
        [XmlElement("ItemsElementName"), XmlIgnore]
        public ItemsChoiceType[] ItemsElementName;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Titolo;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodEORI;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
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

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class CessionarioCommittenteType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiAnagraficiCessionarioType DatiAnagrafici;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IndirizzoType Sede;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IndirizzoType StabileOrganizzazione;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public RappresentanteFiscaleCessionarioType RappresentanteFiscale;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class DatiAnagraficiCessionarioType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class RappresentanteFiscaleCessionarioType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        /// <summary>
        /// This is the same name choice as in AnagraficaType, keyed by ItemsChoiceType1. Entries
        /// pair with ItemsElementName by index and are written after IdFiscaleIVA, following
        /// declaration order.
        /// </summary>
        [XmlElement("Cognome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Denominazione", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Nome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        [XmlElement("ItemsElementName"), XmlIgnore]
        public ItemsChoiceType1[] ItemsElementName;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class TerzoIntermediarioSoggettoEmittenteType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiAnagraficiTerzoIntermediarioType DatiAnagrafici;
    }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public class DatiAnagraficiTerzoIntermediarioType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
    }

    /// <summary>
    /// Members are serialized by name, so renaming one changes the XML text, and reordering changes
    /// which code an unset field defaults to. The list goes from RF02 straight to RF04, so RF03
    /// text cannot be read into this type and makes deserialization fail.
    /// </summary>
    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public enum RegimeFiscaleType { RF01, RF02, RF04, RF05, RF06, RF07, RF08, RF09, RF10, RF11, RF12, RF13, RF14, RF15, RF16, RF17, RF18, RF19 }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public enum SoggettoEmittenteType { CC, TZ }

    /// <summary>
    /// A single-member code list: a field of this type can only hold SI, so whether the element is
    /// present carries the meaning.
    /// </summary>
    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public enum RitenutaType { SI }

    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public enum TipoScontoMaggiorazioneType { SC, MG }

    /// <summary>
    /// SC is the zero member, so an unset field of this type serializes as SC.
    /// </summary>
    [Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public enum TipoCessionePrestazioneType { SC, PR, AB, AC }
}
