/*
 * Checks an XML file against one or more XSD schemas kept in the Xsd folder under the application
 * path. The three properties build paths to known schema files. The single-path overload wraps its
 * schema in a one-item list and calls the list overload. That overload loads the schemas into
 * reader settings, reads the whole document and writes any problems to the ref string. It returns
 * false on a missing schema, on any reported validation event or on an exception.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Xml;
using System.Xml.Schema;

namespace GestoreFramework
{
    /// <summary>
    /// Validazione dei file xml con gli schemi xsd della cartella Xsd dell'applicazione
    /// </summary>
    public class ClsXml
    {
        /// <summary>
        /// Schema con cui validare: namespace (null = quello dichiarato nello schema) e percorso del file xsd
        /// </summary>
        public class XsdValidazione
        {
            public string strNamespace { get; set; }
            public string pathXsd { get; set; }
        }

        public string XsdFatturaElettronica_v1_1
        {
            get { return PathXsd("FatturaPA_versione_1.1.xsd"); }
        }

        public string XsdFatturaElettronica_v1_2
        {
            get { return PathXsd("FatturaPA_versione_1.2.xsd"); }
        }

        public string XsdScambioDati
        {
            get { return PathXsd("ScambioDati.xsd"); }
        }

        /// <summary>
        /// For example, an application path "C:\App" and "ScambioDati.xsd" give
        /// "C:\App\Xsd\ScambioDati.xsd".
        /// </summary>
        private static string PathXsd(string nomeFile)
        {
            return Path.Combine(Path.Combine(ClsFramework.PathApplicazione, "Xsd"), nomeFile);
        }

        /// <summary>
        /// Valida il file xml con lo schema dato
        /// </summary>
        public bool ValidazioneXml(string pathXml, string pathXsd, ref string errore)
        {
            return ValidazioneXml(pathXml, new List<XsdValidazione> { new XsdValidazione { strNamespace = null, pathXsd = pathXsd } }, ref errore);
        }

        /// <summary>
        /// Valida il file xml con gli schemi dati; in errore le anomalie trovate
        /// </summary>
        public bool ValidazioneXml(string pathXml, List<XsdValidazione> lstXsd, ref string errore)
        {
            try
            {
                XmlReaderSettings settings = new XmlReaderSettings();
                settings.ValidationType = ValidationType.Schema;
                // A document with a DOCTYPE throws here, and the catch below turns that into an
                // error.
                settings.DtdProcessing = DtdProcessing.Prohibit;
                foreach (XsdValidazione xsd in lstXsd)
                {
                    // Checking stops at the first missing schema, before the XML is opened.
                    if (!File.Exists(xsd.pathXsd))
                    {
                        errore = "Schema xsd non trovato: " + xsd.pathXsd;
                        return false;
                    }
                    settings.Schemas.Add(xsd.strNamespace, xsd.pathXsd);
                }

                List<string> anomalie = new List<string>();
                // With a handler attached, validation errors are reported here and do not throw,
                // so reading goes on and every anomaly is collected.
                settings.ValidationEventHandler += delegate (object sender, ValidationEventArgs e)
                {
                    anomalie.Add(e.Severity + " riga " + e.Exception.LineNumber + ", colonna " + e.Exception.LinePosition + ": " + e.Message);
                };
                using (XmlReader reader = XmlReader.Create(pathXml, settings))
                {
                    // Validation happens as the reader moves forward, so the document must be read
                    // to its end.
                    while (reader.Read()) { }
                }
                // The string is only written on failure, so a true result leaves its old value in
                // place.
                if (anomalie.Count > 0)
                {
                    errore = string.Join(Environment.NewLine, anomalie);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Catches a missing or malformed XML file or an invalid schema; only the exception
                // message is kept.
                errore = ex.Message;
                return false;
            }
        }
    }
}
