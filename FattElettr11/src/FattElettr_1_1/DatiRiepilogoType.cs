/*
 * One summary row for serialization. Rate, taxable amount and tax are decimals that are always
 * written. Natura, SpeseAccessorie, Arrotondamento and EsigibilitaIVA are optional value fields,
 * each paired with an XmlIgnore Specified flag. RiferimentoNormativo is omitted when null.
 */
namespace FattElettr_1_1
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;

    [Serializable, GeneratedCode("xsd", "2.0.50727.3038"), DebuggerStepThrough, DesignerCategory("code"), XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DatiRiepilogoType
    {
        /// <summary>
        /// This field has no Specified flag, so it is written even when it is zero.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal AliquotaIVA;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public NaturaType Natura;
        /// <summary>
        /// The serializer writes Natura only when this flag is true and sets the flag when the
        /// element is read; leaving it false drops the element even if Natura holds a value.
        /// </summary>
        [XmlIgnore]
        public bool NaturaSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal SpeseAccessorie;
        [XmlIgnore]
        public bool SpeseAccessorieSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Arrotondamento;
        [XmlIgnore]
        public bool ArrotondamentoSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ImponibileImporto;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal Imposta;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public EsigibilitaIVAType EsigibilitaIVA;
        [XmlIgnore]
        public bool EsigibilitaIVASpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string RiferimentoNormativo;
    }
}
