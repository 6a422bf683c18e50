/*
 * Holds an XML fragment as a string, so XmlSerializer reads an element's inner markup verbatim and
 * writes Value back unescaped as raw markup.
 */
using System.Xml.Serialization;
using System.Xml;
using System.Xml.Schema;

namespace GestoreFramework
{
    public class RawString : IXmlSerializable
    {
        public string Value { get; set; }

        public System.Xml.Schema.XmlSchema GetSchema()
        {
            return null;
        }

        public void ReadXml(System.Xml.XmlReader reader)
        {
            Value = reader.ReadInnerXml();
        }

        public void WriteXml(System.Xml.XmlWriter writer)
        {
            writer.WriteRaw(Value);
        }
    }
}
