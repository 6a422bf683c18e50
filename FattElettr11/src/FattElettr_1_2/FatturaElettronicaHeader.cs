/*
 * Maps the header parties of an electronic invoice onto classes that XmlSerializer reads and
 * writes: the transmission data, the supplier with its registry data, addresses, company-register
 * entry and contacts, the supplier's fiscal representative, the customer with its own
 * representative, and the third-party issuer. XmlSerializer writes each class's fields in
 * declaration order, so that order has to follow the schema's element sequence, and reordering
 * fields produces XML the schema rejects. Every type sits in the v1.2 invoice namespace while the
 * child elements are unqualified, so they are written without a namespace prefix. Optional
 * reference fields are left out when null, and optional value-type fields are paired with a bool
 * ...Specified flag.
 */
namespace FattElettr_1_2
{
    using System;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    // FatturaPA 1.2 header blocks: transmission, supplier, fiscal representative, customer, third party.
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiTrasmissioneType
    {
        /// <summary>
        /// Identifier of the transmitting subject, using the same country-plus-code pair as every
        /// IdFiscaleIVA further down.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdTrasmittente;
        /// <summary>
        /// Typed as normalizedString for the serializer; the value stays a plain string and no
        /// length or character checks happen in this class.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string ProgressivoInvio;
        /// <summary>
        /// Enum declared elsewhere and written as its XML enum text; being a value type with no
        /// Specified companion, it is always emitted.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public FormatoTrasmissioneType FormatoTrasmissione;
        /// <summary>
        /// Recipient code and PECDestinatario below are both plain strings; which of them gets
        /// filled is left to the code that builds the object.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceDestinatario;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public ContattiTrasmittenteType ContattiTrasmittente;
        /// <summary>
        /// XmlSerializer skips null reference fields, which is how this optional element is left
        /// out of the XML.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string PECDestinatario;
    }

    /// <summary>
    /// Country code plus identifier pair, reused for the transmitter and for each party's VAT
    /// identifier.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class IdFiscaleType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string IdPaese;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string IdCodice;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class ContattiTrasmittenteType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Telefono;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string Email;
    }

    /// <summary>
    /// Supplier block. Sede and StabileOrganizzazione share IndirizzoType, so a permanent
    /// establishment is just a second address that stays null when there is none.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class CedentePrestatoreType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiAnagraficiCedenteType DatiAnagrafici;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IndirizzoType Sede;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IndirizzoType StabileOrganizzazione;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IscrizioneREAType IscrizioneREA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public ContattiType Contatti;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string RiferimentoAmministrazione;
    }

    /// <summary>
    /// Supplier registry data. Unlike the representative, customer and third-party variants it adds
    /// the professional-register fields and the fiscal regime.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiAnagraficiCedenteType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string AlboProfessionale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string ProvinciaAlbo;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NumeroIscrizioneAlbo;
        /// <summary>
        /// DataType date makes the serializer write only the calendar date, as yyyy-MM-dd, and drop
        /// any time part.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataIscrizioneAlbo;
        /// <summary>
        /// DataIscrizioneAlbo is written only when this is true, and XmlSerializer sets it to true
        /// when it reads the element; left false, the DateTime value is ignored.
        /// </summary>
        [XmlIgnore]
        public bool DataIscrizioneAlboSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public RegimeFiscaleType RegimeFiscale;
    }

    /// <summary>
    /// Name block shared by the supplier, the supplier's representative, the customer and the third
    /// party.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class AnagraficaType
    {
        /// <summary>
        /// Choice array: each entry is written as Cognome, Denominazione or Nome, according to the
        /// entry at the same index in ItemsElementName. Items {"A","B"} with names {Cognome, Nome}
        /// writes Cognome A, then Nome B. Both arrays must have the same length and be aligned.
        /// </summary>
        [XmlElement("Cognome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Denominazione", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Nome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        /// <summary>
        /// XmlIgnore keeps this array out of the XML itself. It only picks the element name for
        /// each Items entry, and it is filled in on deserialization.
        /// </summary>
        [XmlElement("ItemsElementName"), XmlIgnore]
        public ItemsChoiceType3[] ItemsElementName;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Titolo;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodEORI;
    }

    /// <summary>
    /// Address used for both the seat and the permanent establishment. Every part is a string, so
    /// CAP keeps its leading zeros.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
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

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class IscrizioneREAType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string Ufficio;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NumeroREA;
        /// <summary>
        /// Written as a decimal in invariant format, and only when CapitaleSocialeSpecified is
        /// true.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal CapitaleSociale;
        /// <summary>
        /// With this false, CapitaleSociale is not written at all, even when it holds a nonzero
        /// amount.
        /// </summary>
        [XmlIgnore]
        public bool CapitaleSocialeSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public SocioUnicoType SocioUnico;
        /// <summary>
        /// Same Specified pattern for the SocioUnico enum: the element appears only when this flag
        /// is true.
        /// </summary>
        [XmlIgnore]
        public bool SocioUnicoSpecified;
        /// <summary>
        /// StatoLiquidazione has no Specified flag, so it is always written with whatever enum
        /// value it holds, including the default one.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public StatoLiquidazioneType StatoLiquidazione;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class ContattiType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Telefono;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Fax;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string Email;
    }

    /// <summary>
    /// The supplier's fiscal representative carries registry data only, with no address or
    /// contacts.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class RappresentanteFiscaleType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiAnagraficiRappresentanteType DatiAnagrafici;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiAnagraficiRappresentanteType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
    }

    /// <summary>
    /// Customer block. Its RappresentanteFiscale is RappresentanteFiscaleCessionarioType, a flatter
    /// type than the supplier-side RappresentanteFiscaleType.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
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

    /// <summary>
    /// Same three fields as the representative's registry data, but a separate XML type name, so
    /// each maps to its own schema type.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiAnagraficiCessionarioType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
    }

    /// <summary>
    /// Holds the name choice directly instead of through an AnagraficaType, so there is no Titolo
    /// or CodEORI here.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class RappresentanteFiscaleCessionarioType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        /// <summary>
        /// Same choice mechanism as AnagraficaType.Items, keyed by the parallel ItemsChoiceType4
        /// array instead.
        /// </summary>
        [XmlElement("Cognome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Denominazione", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlElement("Nome", typeof(string), Form=XmlSchemaForm.Unqualified, DataType="normalizedString"), XmlChoiceIdentifier("ItemsElementName")]
        public string[] Items;
        [XmlElement("ItemsElementName"), XmlIgnore]
        public ItemsChoiceType4[] ItemsElementName;
    }

    /// <summary>
    /// Third party or issuer, stored in the header field TerzoIntermediarioOSoggettoEmittente.
    /// </summary>
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class TerzoIntermediarioSoggettoEmittenteType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiAnagraficiTerzoIntermediarioType DatiAnagrafici;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiAnagraficiTerzoIntermediarioType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
    }
}
