/*
 * Identifies which of the elements Cognome, Denominazione or Nome a choice holds;
 * IncludeInSchema=false keeps the enum out of exported schemas.
 */
namespace FattElettrScambio
{
    using System;
    using System.CodeDom.Compiler;
    using System.Xml.Serialization;

    [XmlType(Namespace="http://www.lanveren.it/fe/scambioDati", IncludeInSchema=false), Serializable, GeneratedCode("xsd", "2.0.50727.3038")]
    public enum ItemsChoiceType1
    {
        [XmlEnum(":Cognome")]
        Cognome,
        [XmlEnum(":Denominazione")]
        Denominazione,
        [XmlEnum(":Nome")]
        Nome
    }
}
