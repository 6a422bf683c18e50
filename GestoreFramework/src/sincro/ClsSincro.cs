using System;
using System.Xml.Serialization;
using System.CodeDom.Compiler;

namespace sincro
{
    /// <remarks/>
    [GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [Serializable()]
    [XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro/")]
    public enum AgentType
    {

        /// <remarks/>
        person,

        /// <remarks/>
        organization,
    }

    /// <remarks/>
    [GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [Serializable()]
    [XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro/")]
    public enum Agent_IDScheme
    {

        /// <remarks/>
        TaxCode,

        /// <remarks/>
        VATRegistrationNumber,

        /// <remarks/>
        NationalHealthCareAuthority,

        /// <remarks/>
        OtherScheme,
    }



    /// <remarks/>
    [GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [SerializableAttribute()]
    [XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro/")]
    public enum AgentRole
    {

        /// <remarks/>
        PreservationManager,

        /// <remarks/>
        Operator,

        /// <remarks/>
        PublicOfficer,

        /// <remarks/>
        Delegate,

        /// <remarks/>
        OtherRole,
    }


    /// <remarks/>
    [GeneratedCodeAttribute("xsd", "2.0.50727.3038")]
    [Serializable()]
    [XmlTypeAttribute(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro/")]
    public enum FileEncoding
    {

        /// <remarks/>
        [XmlEnumAttribute("7bit")]
        Item7bit,

        /// <remarks/>
        [XmlEnumAttribute("8bit")]
        Item8bit,

        /// <remarks/>
        base64,

        /// <remarks/>
        binary,

        /// <remarks/>
        quotedprintable,

        /// <remarks/>
        xtoken,
    }






}
