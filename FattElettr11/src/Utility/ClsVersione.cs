/*
 * Loads an XML invoice file and maps the text of its FormatoTrasmissione element to a
 * VersioneFatturaElettronica value. It returns false with SDI99 when the text is not recognized.
 */
namespace Utility
{
    using System.Xml;
    using System.Xml.Serialization;
    using System;

    public class ClsVersione
    {
        public enum VersioneFatturaElettronica
        {
            SDI10,
            SDI11,
            SDI12,
            FPR12,
            SDI99 = 99,//Versione non riconosciuta
            /// <summary>
            /// Each alias shares the value of the member it names, so V1_2 and SDI12 compare equal.
            /// </summary>
            v1_0 = SDI10,
            V11 = SDI11, V1_1 = SDI11, v1_1 = SDI11, FattureElettroniche_v1_1 = SDI11,
            V12 = SDI12, V1_2 = SDI12, v1_2 = SDI12, FattureElettroniche_v1_2 = SDI12, FattElettr_1_2 = SDI12, VERSIONE_1_2 = SDI12, VER_1_2 = SDI12, VER_1_2_1 = SDI12
        }

        public static bool GetVersioneXmlFatturaElettr(string pathXml, out VersioneFatturaElettronica versione)
        {
            XmlDocument xdoc = new XmlDocument();
            // With no resolver, external references in the file are not fetched while loading.
            xdoc.XmlResolver = null;
            xdoc.Load(pathXml);

            // This matches the first FormatoTrasmissione element with no namespace. If none
            // exists, SelectSingleNode returns null and reading InnerText throws.
            string value = xdoc.SelectSingleNode("//FormatoTrasmissione").InnerText;
            switch (value.ToUpper())
            {
                case "SDI10":
                    versione = VersioneFatturaElettronica.SDI10;
                    break;

                case "SDI11":
                    versione = VersioneFatturaElettronica.SDI11;
                    break;

                // The texts FPA12 and FPR12 both give SDI12, never the separate FPR12 member.
                case "SDI12":
                case "FPA12":
                case "FPR12":
                    versione = VersioneFatturaElettronica.SDI12;
                    break;

                default:
                    
                    versione = VersioneFatturaElettronica.SDI99;
                    return false;
            }
            return true;
        }
    }
}
