/*
 * Reads and writes objects as XML with XmlSerializer, from a file path or from an XmlDocument in
 * memory, using the Type passed in rather than the object's own type.
 */
using System;
using System.IO;
using System.Xml;
using System.Xml.Serialization;

namespace Utility
{
    public static class ClsUtilityXml
    {
        public static object DeSerializeFromFile(string pathFile, Type tipo)
        {
            using (StreamReader sr = new StreamReader(pathFile))
            {
                return new XmlSerializer(tipo).Deserialize(sr);
            }
        }

        /// <summary>
        /// Overwrites any existing file, because append is false. Failure is reported through the
        /// return value and errore rather than thrown, unlike the two readers, which let exceptions
        /// propagate.
        /// </summary>
        public static bool SerializeToFile(string pathFile, object oggetto, Type tipo, ref string errore)
        {
            try
            {
                using (StreamWriter sw = new StreamWriter(pathFile, false))
                {
                    new XmlSerializer(tipo).Serialize(sw, oggetto);
                }
                return true;
            }
            catch (Exception ex)
            {
                errore = ex.Message;
                return false;
            }
        }

        public static T Deserialize<T>(XmlDocument documento, Type tipo)
        {
            using (XmlNodeReader reader = new XmlNodeReader(documento))
            {
                return (T)new XmlSerializer(tipo).Deserialize(reader);
            }
        }
    }
}
