namespace FattElettrScambio
{
    using System;
    using System.CodeDom.Compiler;
    using System.Xml.Serialization;

    [GeneratedCode("xsd", "2.0.50727.3038"), Serializable, XmlType(Namespace="http://www.lanveren.it/fe/scambioDati")]
    public enum FormatoTrasmissioneType
    {
        FPA12,
        FPR12
    }
}
