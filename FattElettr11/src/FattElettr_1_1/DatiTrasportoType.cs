/*
 * Carries transport data: the carrier as DatiAnagraficiVettoreType, the delivery address as
 * IndirizzoType, and descriptive strings. The decimal weights and the DateTime fields are value
 * types, so each is paired with an XmlIgnore Specified flag that decides whether its element is
 * written. Null strings and objects are simply omitted.
 */
namespace FattElettr_1_1
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;

    [Serializable, GeneratedCode("xsd", "2.0.50727.3038"), DebuggerStepThrough, DesignerCategory("code"), XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DatiTrasportoType
    {
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DatiAnagraficiVettoreType DatiAnagraficiVettore;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string MezzoTrasporto;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CausaleTrasporto;
        /// <summary>
        /// The count is kept as text under the integer schema type, so the serializer writes the
        /// string exactly as it is given.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="integer")]
        public string NumeroColli;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Descrizione;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string UnitaMisuraPeso;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PesoLordo;
        /// <summary>
        /// When this flag is false, PesoLordo is not written even if it is non-zero.
        /// </summary>
        [XmlIgnore]
        public bool PesoLordoSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PesoNetto;
        [XmlIgnore]
        public bool PesoNettoSpecified;
        /// <summary>
        /// With no DataType, this is written as a full date and time, unlike DataInizioTrasporto.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DateTime DataOraRitiro;
        [XmlIgnore]
        public bool DataOraRitiroSpecified;
        /// <summary>
        /// DataType date drops the time of day on writing, and DataInizioTrasportoSpecified must be
        /// true for the element to appear.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataInizioTrasporto;
        [XmlIgnore]
        public bool DataInizioTrasportoSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string TipoResa;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IndirizzoType IndirizzoResa;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public DateTime DataOraConsegna;
        [XmlIgnore]
        public bool DataOraConsegnaSpecified;
    }
}
