/*
 * Models one document line: number, description, quantity and unit, period dates, prices, rate and
 * optional codes. Repeating parts are arrays, and optional value fields each pair with a Specified
 * flag. PrezzoUnitario, PrezzoTotale and AliquotaIVA have no flag and are always written.
 */
namespace FattElettr_1_1
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;

    [Serializable, GeneratedCode("xsd", "2.0.50727.3038"), DebuggerStepThrough, DesignerCategory("code"), XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DettaglioLineeType
    {
        /// <summary>
        /// The line number is held as text and is written unchanged under the integer schema type.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="integer")]
        public string NumeroLinea;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public TipoCessionePrestazioneType TipoCessionePrestazione;
        [XmlIgnore]
        public bool TipoCessionePrestazioneSpecified;
        /// <summary>
        /// Each array entry becomes its own CodiceArticolo element directly inside the line, with
        /// no wrapper element. A null array writes none.
        /// </summary>
        [XmlElement("CodiceArticolo", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public CodiceArticoloType[] CodiceArticolo;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Descrizione;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Quantita;
        [XmlIgnore]
        public bool QuantitaSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string UnitaMisura;
        /// <summary>
        /// Only the date part is serialized, and DataInizioPeriodoSpecified must be true for the
        /// element to appear.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataInizioPeriodo;
        [XmlIgnore]
        public bool DataInizioPeriodoSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataFinePeriodo;
        [XmlIgnore]
        public bool DataFinePeriodoSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PrezzoUnitario;
        [XmlElement("ScontoMaggiorazione", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ScontoMaggiorazioneType[] ScontoMaggiorazione;
        /// <summary>
        /// The value is stored as given; nothing here computes it from PrezzoUnitario, Quantita or
        /// ScontoMaggiorazione.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PrezzoTotale;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal AliquotaIVA;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public RitenutaType Ritenuta;
        [XmlIgnore]
        public bool RitenutaSpecified;
        /// <summary>
        /// This enum value only reaches the XML when NaturaSpecified is true.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public NaturaType Natura;
        [XmlIgnore]
        public bool NaturaSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string RiferimentoAmministrazione;
        [XmlElement("AltriDatiGestionali", Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AltriDatiGestionaliType[] AltriDatiGestionali;
    }
}
