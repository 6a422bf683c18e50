/*
 * Models the 1.2 body for XmlSerializer. DatiGenerali holds the document data and its
 * related-document lists, DatiBeniServizi holds the lines and summaries, and separate blocks carry
 * vehicle, payment and attachment data. All children are unqualified, lists become repeated
 * elements with no wrapper, and fields are written in declaration order. Optional value fields are
 * paired with a Specified flag that decides whether the element is written. Value fields without a
 * flag are always written, as 0, the first enum member or DateTime.MinValue when unset.
 */
namespace FattElettr_1_2
{
    using System;
    using System.Xml.Schema;
    using System.Xml.Serialization;

    // FatturaPA 1.2 body blocks: general data, lines and summary, vehicles, payment, attachments.
    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiGeneraliType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiGeneraliDocumentoType DatiGeneraliDocumento;
        /// <summary>
        /// DatiOrdineAcquisto, DatiContratto, DatiConvenzione, DatiRicezione and
        /// DatiFattureCollegate all use DatiDocumentiCorrelatiType and differ only by element name.
        /// Each array entry is written as one element under that name.
        /// </summary>
        [XmlElement("DatiOrdineAcquisto", Form=XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiOrdineAcquisto;
        [XmlElement("DatiContratto", Form=XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiContratto;
        [XmlElement("DatiConvenzione", Form=XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiConvenzione;
        [XmlElement("DatiRicezione", Form=XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiRicezione;
        [XmlElement("DatiFattureCollegate", Form=XmlSchemaForm.Unqualified)]
        public DatiDocumentiCorrelatiType[] DatiFattureCollegate;
        [XmlElement("DatiSAL", Form=XmlSchemaForm.Unqualified)]
        public DatiSALType[] DatiSAL;
        [XmlElement("DatiDDT", Form=XmlSchemaForm.Unqualified)]
        public DatiDDTType[] DatiDDT;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiTrasportoType DatiTrasporto;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public FatturaPrincipaleType FatturaPrincipale;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiGeneraliDocumentoType
    {
        /// <summary>
        /// TipoDocumento, Data and Numero have no flag. An unset type writes TD01, and an unset
        /// Data writes the day of DateTime.MinValue, since DataType date keeps only the day.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public TipoDocumentoType TipoDocumento;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string Divisa;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime Data;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Numero;
        /// <summary>
        /// DatiRitenuta and DatiBollo are omitted when null. Every inner field of both is a value
        /// without a flag, so each one is always written once the block exists.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiRitenutaType DatiRitenuta;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiBolloType DatiBollo;
        [XmlElement("DatiCassaPrevidenziale", Form=XmlSchemaForm.Unqualified)]
        public DatiCassaPrevidenzialeType[] DatiCassaPrevidenziale;
        [XmlElement("ScontoMaggiorazione", Form=XmlSchemaForm.Unqualified)]
        public ScontoMaggiorazioneType[] ScontoMaggiorazione;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ImportoTotaleDocumento;
        /// <summary>
        /// Without this flag the total is not written even when set. For example,
        /// ImportoTotaleDocumento set to 122.00 with the flag left false produces no element.
        /// Arrotondamento follows the same rule with its own flag.
        /// </summary>
        [XmlIgnore]
        public bool ImportoTotaleDocumentoSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal Arrotondamento;
        [XmlIgnore]
        public bool ArrotondamentoSpecified;
        /// <summary>
        /// Each string becomes its own Causale element, in array order.
        /// </summary>
        [XmlElement("Causale", Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string[] Causale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public Art73Type Art73;
        /// <summary>
        /// SI is the only member of Art73Type, so setting this flag is what makes the Art73 element
        /// appear.
        /// </summary>
        [XmlIgnore]
        public bool Art73Specified;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiRitenutaType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public TipoRitenutaType TipoRitenuta;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ImportoRitenuta;
        /// <summary>
        /// ImportoRitenuta and AliquotaRitenuta are independent decimals. Nothing here derives one
        /// from the other, so a rate of 20.00 on a base of 1000.00 still needs 200.00 set
        /// explicitly.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal AliquotaRitenuta;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public CausalePagamentoType CausalePagamento;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiBolloType
    {
        /// <summary>
        /// BolloVirtuale has only SI and no flag, so any DatiBollo that is written always states
        /// SI.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public BolloVirtualeType BolloVirtuale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ImportoBollo;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiCassaPrevidenzialeType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public TipoCassaType TipoCassa;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal AlCassa;
        /// <summary>
        /// ImportoContributoCassa is not computed from AlCassa and ImponibileCassa; each decimal is
        /// written exactly as assigned.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ImportoContributoCassa;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ImponibileCassa;
        [XmlIgnore]
        public bool ImponibileCassaSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal AliquotaIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public RitenutaType Ritenuta;
        [XmlIgnore]
        public bool RitenutaSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public NaturaType Natura;
        /// <summary>
        /// ImponibileCassa, Ritenuta and Natura each depend on their own flag. An unflagged Natura
        /// is omitted even though the field holds N1 by default.
        /// </summary>
        [XmlIgnore]
        public bool NaturaSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string RiferimentoAmministrazione;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class ScontoMaggiorazioneType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public TipoScontoMaggiorazioneType Tipo;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal Percentuale;
        /// <summary>
        /// Tipo is always written, as SC when unset. A discount given only as a percentage sets
        /// Percentuale and PercentualeSpecified and leaves ImportoSpecified false, so no Importo
        /// element is written.
        /// </summary>
        [XmlIgnore]
        public bool PercentualeSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal Importo;
        [XmlIgnore]
        public bool ImportoSpecified;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiDocumentiCorrelatiType
    {
        /// <summary>
        /// Line numbers are xs:integer values held as strings. Each entry becomes its own
        /// RiferimentoNumeroLinea element.
        /// </summary>
        [XmlElement("RiferimentoNumeroLinea", Form=XmlSchemaForm.Unqualified, DataType="integer")]
        public string[] RiferimentoNumeroLinea;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string IdDocumento;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime Data;
        /// <summary>
        /// Data is written only when this flag is true, and as an xs:date it drops the time of day.
        /// </summary>
        [XmlIgnore]
        public bool DataSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NumItem;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodiceCommessaConvenzione;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodiceCUP;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodiceCIG;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiSALType
    {
        /// <summary>
        /// If RiferimentoFase is null it is omitted, and the DatiSAL entry is written as an empty
        /// element.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="integer")]
        public string RiferimentoFase;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiDDTType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NumeroDDT;
        /// <summary>
        /// DataDDT has no flag, so it is always written; when unset it gives the day of
        /// DateTime.MinValue.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataDDT;
        [XmlElement("RiferimentoNumeroLinea", Form=XmlSchemaForm.Unqualified, DataType="integer")]
        public string[] RiferimentoNumeroLinea;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiTrasportoType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DatiAnagraficiVettoreType DatiAnagraficiVettore;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string MezzoTrasporto;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CausaleTrasporto;
        /// <summary>
        /// NumeroColli is integer text held as a string, so no numeric conversion happens here.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="integer")]
        public string NumeroColli;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Descrizione;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string UnitaMisuraPeso;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal PesoLordo;
        [XmlIgnore]
        public bool PesoLordoSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal PesoNetto;
        [XmlIgnore]
        public bool PesoNettoSpecified;
        /// <summary>
        /// DataOraRitiro and DataOraConsegna have no DataType, so they are written as full
        /// xs:dateTime values with the time of day, while DataInizioTrasporto keeps only the day.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DateTime DataOraRitiro;
        [XmlIgnore]
        public bool DataOraRitiroSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataInizioTrasporto;
        [XmlIgnore]
        public bool DataInizioTrasportoSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string TipoResa;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IndirizzoType IndirizzoResa;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public DateTime DataOraConsegna;
        [XmlIgnore]
        public bool DataOraConsegnaSpecified;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiAnagraficiVettoreType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NumeroLicenzaGuida;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class FatturaPrincipaleType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NumeroFatturaPrincipale;
        /// <summary>
        /// DataFatturaPrincipale has no flag, so it is always written whenever FatturaPrincipale is
        /// present.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataFatturaPrincipale;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiBeniServiziType
    {
        [XmlElement("DettaglioLinee", Form=XmlSchemaForm.Unqualified)]
        public DettaglioLineeType[] DettaglioLinee;
        [XmlElement("DatiRiepilogo", Form=XmlSchemaForm.Unqualified)]
        public DatiRiepilogoType[] DatiRiepilogo;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DettaglioLineeType
    {
        /// <summary>
        /// NumeroLinea is plain string text. Nothing here checks that line numbers are unique or
        /// consecutive.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="integer")]
        public string NumeroLinea;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public TipoCessionePrestazioneType TipoCessionePrestazione;
        [XmlIgnore]
        public bool TipoCessionePrestazioneSpecified;
        [XmlElement("CodiceArticolo", Form=XmlSchemaForm.Unqualified)]
        public CodiceArticoloType[] CodiceArticolo;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Descrizione;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal Quantita;
        /// <summary>
        /// Quantita is written only with this flag. PrezzoUnitario and PrezzoTotale have no flag
        /// and are always written. PrezzoTotale is not derived here from quantity, price and
        /// discounts, so 3 units at 10.00 still need 30.00 set.
        /// </summary>
        [XmlIgnore]
        public bool QuantitaSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string UnitaMisura;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataInizioPeriodo;
        [XmlIgnore]
        public bool DataInizioPeriodoSpecified;
        /// <summary>
        /// The period bounds are day-only xs:date values with separate flags, so either bound can
        /// be sent without the other.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataFinePeriodo;
        [XmlIgnore]
        public bool DataFinePeriodoSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal PrezzoUnitario;
        [XmlElement("ScontoMaggiorazione", Form=XmlSchemaForm.Unqualified)]
        public ScontoMaggiorazioneType[] ScontoMaggiorazione;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal PrezzoTotale;
        /// <summary>
        /// AliquotaIVA has no flag, so a line with no rate set writes 0. In that case Natura is
        /// sent through NaturaSpecified.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal AliquotaIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public RitenutaType Ritenuta;
        [XmlIgnore]
        public bool RitenutaSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public NaturaType Natura;
        [XmlIgnore]
        public bool NaturaSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string RiferimentoAmministrazione;
        /// <summary>
        /// Each entry is written as its own AltriDatiGestionali element after
        /// RiferimentoAmministrazione, following declaration order.
        /// </summary>
        [XmlElement("AltriDatiGestionali", Form=XmlSchemaForm.Unqualified)]
        public AltriDatiGestionaliType[] AltriDatiGestionali;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class CodiceArticoloType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodiceTipo;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodiceValore;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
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
        /// RiferimentoData keeps only the day. It and RiferimentoNumero are written only when their
        /// flags are true.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime RiferimentoData;
        [XmlIgnore]
        public bool RiferimentoDataSpecified;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiRiepilogoType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal AliquotaIVA;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public NaturaType Natura;
        [XmlIgnore]
        public bool NaturaSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal SpeseAccessorie;
        [XmlIgnore]
        public bool SpeseAccessorieSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal Arrotondamento;
        [XmlIgnore]
        public bool ArrotondamentoSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ImponibileImporto;
        /// <summary>
        /// AliquotaIVA, ImponibileImporto and Imposta are always written. Imposta is not computed
        /// here, so 100.00 taxable at 22.00 still needs 22.00 set by the caller.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal Imposta;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public EsigibilitaIVAType EsigibilitaIVA;
        /// <summary>
        /// With only this flag set and the field left unassigned, EsigibilitaIVA writes D, the zero
        /// member.
        /// </summary>
        [XmlIgnore]
        public bool EsigibilitaIVASpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string RiferimentoNormativo;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiVeicoliType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime Data;
        /// <summary>
        /// Both fields are written whenever the block exists. Data is a day-only xs:date, and
        /// TotalePercorso is text, not a number.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string TotalePercorso;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DatiPagamentoType
    {
        /// <summary>
        /// No flag, so an unset CondizioniPagamento writes TP01.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public CondizioniPagamentoType CondizioniPagamento;
        [XmlElement("DettaglioPagamento", Form=XmlSchemaForm.Unqualified)]
        public DettaglioPagamentoType[] DettaglioPagamento;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class DettaglioPagamentoType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Beneficiario;
        /// <summary>
        /// ModalitaPagamento and ImportoPagamento have no flag and are always written; an unset
        /// mode writes MP01.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public ModalitaPagamentoType ModalitaPagamento;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataRiferimentoTerminiPagamento;
        [XmlIgnore]
        public bool DataRiferimentoTerminiPagamentoSpecified;
        /// <summary>
        /// GiorniTerminiPagamento is integer text held as a string and is omitted when null.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="integer")]
        public string GiorniTerminiPagamento;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataScadenzaPagamento;
        /// <summary>
        /// DataScadenzaPagamento is left out unless this flag is true, even if the field was
        /// assigned.
        /// </summary>
        [XmlIgnore]
        public bool DataScadenzaPagamentoSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ImportoPagamento;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodUfficioPostale;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CognomeQuietanzante;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NomeQuietanzante;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CFQuietanzante;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string TitoloQuietanzante;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string IstitutoFinanziario;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string IBAN;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string ABI;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string CAB;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public string BIC;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal ScontoPagamentoAnticipato;
        /// <summary>
        /// ScontoPagamentoAnticipato and PenalitaPagamentiRitardati are optional amounts that are
        /// written only with their flags.
        /// </summary>
        [XmlIgnore]
        public bool ScontoPagamentoAnticipatoSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataLimitePagamentoAnticipato;
        [XmlIgnore]
        public bool DataLimitePagamentoAnticipatoSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified)]
        public decimal PenalitaPagamentiRitardati;
        [XmlIgnore]
        public bool PenalitaPagamentiRitardatiSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataDecorrenzaPenale;
        [XmlIgnore]
        public bool DataDecorrenzaPenaleSpecified;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodicePagamento;
    }

    [Serializable, XmlType(Namespace="http://ivaservizi.agenziaentrate.gov.it/docs/xsd/fatture/v1.2")]
    public class AllegatiType
    {
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NomeAttachment;
        /// <summary>
        /// AlgoritmoCompressione and FormatoAttachment are plain text. Nothing here compresses the
        /// bytes or checks them against these values.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string AlgoritmoCompressione;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string FormatoAttachment;
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string DescrizioneAttachment;
        /// <summary>
        /// The bytes are written as base64 text inside the element and decoded back on read. Base64
        /// turns every 3 bytes into 4 characters, so a 300-byte file becomes 400 characters of XML.
        /// </summary>
        [XmlElement(Form=XmlSchemaForm.Unqualified, DataType="base64Binary")]
        public byte[] Attachment;
    }
}
