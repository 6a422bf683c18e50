namespace FattElettrScambio
{
    using System;
    using System.CodeDom.Compiler;
    using System.Xml.Serialization;

    [GeneratedCode("xsd", "2.0.50727.3038"), XmlType(Namespace="http://www.lanveren.it/fe/scambioDati", IncludeInSchema=false), Serializable]
    public enum ItemsChoiceType
    {
        [XmlEnum(":Cognome")]
        Cognome,
        [XmlEnum(":Denominazione")]
        Denominazione,
        [XmlEnum(":Nome")]
        Nome
    }
}
