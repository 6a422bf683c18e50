/*
 * Holds one invoice attachment for XML serialization: its name, compression algorithm, format and
 * description as normalized strings, plus the file content. Every element is written without a
 * namespace prefix, and a null string field leaves its element out.
 */
namespace FattElettr_1_1
{
    using System.CodeDom.Compiler;
    using System.ComponentModel;
    using System.Diagnostics;
    using System.Xml.Serialization;
    using System;

    [Serializable, GeneratedCode("xsd", "2.0.50727.3038"), DebuggerStepThrough, DesignerCategory("code"), XmlType(Namespace="http://www.fatturapa.gov.it/sdi/fatturapa/v1.1")]
    public class AllegatiType
    {
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string NomeAttachment;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string AlgoritmoCompressione;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string FormatoAttachment;
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="normalizedString")]
        public string DescrizioneAttachment;
        /// <summary>
        /// The bytes are written and read as base64 text; a null array omits the element.
        /// </summary>
        [XmlElement(Form=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType="base64Binary")]
        public byte[] Attachment;
    }
}
