/*
 * Describes one payment entry: beneficiary, ModalitaPagamento, terms and due dates, amount, the
 * Quietanzante fields, IBAN, ABI, CAB and BIC, and the early-payment and penalty values.
 * ModalitaPagamento and ImportoPagamento are the only value fields written every time. The other
 * value fields are written only when their Specified flag is true, and each string is left out
 * when null.
 */
namespace FattElettr_1_1
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;

    [Serializable, GeneratedCode("xsd", "2.0.50727.3038"), DebuggerStepThrough, DesignerCategory("code"), XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DettaglioPagamentoType
    {
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string Beneficiario;
        /// <summary>
        /// This enum has no Specified flag, so its zero value is written even if it is never
        /// assigned.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public ModalitaPagamentoType ModalitaPagamento;
        /// <summary>
        /// This is a date-only element. Set DataRiferimentoTerminiPagamentoSpecified to true or it
        /// is not written; after reading, the flag shows whether the element was present.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataRiferimentoTerminiPagamento;
        [XmlIgnore]
        public bool DataRiferimentoTerminiPagamentoSpecified;
        /// <summary>
        /// The value is held as text under the integer schema type; a null value omits the element.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="integer")]
        public string GiorniTerminiPagamento;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataScadenzaPagamento;
        [XmlIgnore]
        public bool DataScadenzaPagamentoSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ImportoPagamento;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodUfficioPostale;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CognomeQuietanzante;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NomeQuietanzante;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CFQuietanzante;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string TitoloQuietanzante;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string IstitutoFinanziario;
        /// <summary>
        /// IBAN, ABI, CAB and BIC are plain strings with no schema data type, so no format is
        /// checked by this class.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string IBAN;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string ABI;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CAB;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string BIC;
        /// <summary>
        /// With the flag false, 0 writes nothing; with the flag true, 0 writes the element with the
        /// value 0.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal ScontoPagamentoAnticipato;
        [XmlIgnore]
        public bool ScontoPagamentoAnticipatoSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataLimitePagamentoAnticipato;
        [XmlIgnore]
        public bool DataLimitePagamentoAnticipatoSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public decimal PenalitaPagamentiRitardati;
        [XmlIgnore]
        public bool PenalitaPagamentiRitardatiSpecified;
        /// <summary>
        /// Like the other date fields here, only the day is kept, and the time portion of the
        /// DateTime is dropped on writing.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="date")]
        public DateTime DataDecorrenzaPenale;
        [XmlIgnore]
        public bool DataDecorrenzaPenaleSpecified;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string CodicePagamento;
    }
}
