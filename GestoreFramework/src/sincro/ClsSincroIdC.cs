/*
 * Declares the classes that XmlSerializer uses to read and write a SInCRO index document, with IdC
 * as the root element and every type in the same XML namespace. Unless marked otherwise, each
 * property becomes a child element of the same name. Properties marked [XmlAttribute] become
 * attributes and [XmlText] properties become the element's text. Arrays marked [XmlElement] repeat
 * their element directly, with no wrapper element. The tree runs from IdC through SelfDescription,
 * VdC, FileGroup and Process down to files, hashes and agents.
 */
using System;
using System.Xml.Serialization;

namespace sincro
{
    // Indice di conservazione SInCRO (UNI 11386): elementi e attributi usati dal codice, nella forma delle classi generate da xsd.exe.

    /// <remarks/>
    [Serializable()]
    [XmlType(AnonymousType = true, Namespace = "http://www.uni.com/U3011/sincro/")]
    [XmlRoot(Namespace = "http://www.uni.com/U3011/sincro/", IsNullable = false)]
    public partial class IdC
    {
        public SelfDescription SelfDescription { get; set; }
        public VdC VdC { get; set; }

        /// <summary>
        /// Each array item is written as its own FileGroup element directly under IdC; a null array
        /// writes no FileGroup element at all.
        /// </summary>
        [XmlElement("FileGroup")]
        public FileGroup[] FileGroup { get; set; }

        public Process Process { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class SelfDescription
    {
        public Identifier ID { get; set; }
        public CreatingApplication CreatingApplication { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Identifier
    {
        /// <summary>
        /// The attribute plus the text give a single element, such as an ID element that carries a
        /// scheme attribute and has the identifier value as its content.
        /// </summary>
        [XmlAttribute]
        public string scheme { get; set; }

        [XmlText]
        public string Value { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class CreatingApplication
    {
        public string Name { get; set; }
        public string Version { get; set; }
        public string Producer { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class VdC
    {
        public Identifier ID { get; set; }
        public MoreInfo MoreInfo { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class MoreInfo
    {
        /// <summary>
        /// Only a MoreInfoBase value is mapped, and it is written as EmbeddedMetadata. A value of
        /// any other type cannot be serialized through this property.
        /// </summary>
        [XmlElement("EmbeddedMetadata", typeof(global::MoreInfoBase))]
        public object Item { get; set; }

        [XmlAttribute]
        public string XMLScheme { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class FileGroup
    {
        /// <summary>
        /// Like FileGroup under IdC, each File is a repeated sibling element inside its FileGroup,
        /// with no extra wrapper.
        /// </summary>
        [XmlElement("File")]
        public File[] File { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class File
    {
        public Identifier ID { get; set; }
        public string Path { get; set; }
        public Hash Hash { get; set; }
        public MoreInfo MoreInfo { get; set; }

        [XmlAttribute]
        public string format { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Hash
    {
        /// <summary>
        /// function is an attribute on the same Hash element, while the hash value itself is the
        /// element's text.
        /// </summary>
        [XmlAttribute]
        public string function { get; set; }

        [XmlText]
        public string Value { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Process
    {
        [XmlElement("Agent")]
        public Agent[] Agent { get; set; }

        public TimeReference TimeReference { get; set; }
        public LawAndRegulations LawAndRegulations { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Agent
    {
        public AgentName AgentName { get; set; }

        [XmlElement("Agent_ID")]
        public Agent_ID[] Agent_ID { get; set; }

        /// <summary>
        /// Both enum values are written as attribute text on the Agent element rather than as child
        /// elements.
        /// </summary>
        [XmlAttribute]
        public AgentType type { get; set; }

        [XmlAttribute]
        public AgentRole role { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class AgentName
    {
        /// <summary>
        /// The element name follows the runtime type of Item: a string is written as FormalName,
        /// and a NameAndSurname object as NameAndSurname with FirstName and LastName children. When
        /// reading, whichever element is present sets Item to that type.
        /// </summary>
        [XmlElement("FormalName", typeof(string))]
        [XmlElement("NameAndSurname", typeof(NameAndSurname))]
        public object Item { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class NameAndSurname
    {
        public string FirstName { get; set; }
        public string LastName { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class Agent_ID
    {
        [XmlAttribute]
        public Agent_IDScheme scheme { get; set; }

        [XmlText]
        public string Value { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class TimeReference
    {
        /// <summary>
        /// Item must hold a DateTime, which is written as a TimeInfo element in XML dateTime form
        /// and comes back boxed as DateTime when read.
        /// </summary>
        [XmlElement("TimeInfo", typeof(DateTime))]
        public object Item { get; set; }
    }

    /// <remarks/>
    [Serializable()]
    [XmlType(Namespace = "http://www.uni.com/U3011/sincro/")]
    public partial class LawAndRegulations
    {
        /// <summary>
        /// Text only: the value sits directly in the LawAndRegulations element, with no children or
        /// attributes.
        /// </summary>
        [XmlText]
        public string Value { get; set; }
    }
}
