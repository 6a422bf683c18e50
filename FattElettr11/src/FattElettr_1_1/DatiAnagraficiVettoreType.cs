/*
 * Describes the carrier through IdFiscaleType, a plain CodiceFiscale string, the name data in
 * AnagraficaType and NumeroLicenzaGuida as a normalized string. Null members are left out when
 * serialized, and every child element is unqualified.
 */
namespace FattElettr_1_1
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;

    [Serializable, GeneratedCode("xsd", "2.0.50727.3038"), DebuggerStepThrough, DesignerCategory("code"), XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class DatiAnagraficiVettoreType
    {
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public IdFiscaleType IdFiscaleIVA;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public string CodiceFiscale;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified)]
        public AnagraficaType Anagrafica;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NumeroLicenzaGuida;
    }
}
