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
            SDI99 = 99//Versione non riconosciuta
        }

        public static bool GetVersioneXmlFatturaElettr(string pathXml, out VersioneFatturaElettronica versione)
        {
            XmlDocument xdoc = new XmlDocument();
            xdoc.XmlResolver = null;
            xdoc.Load(pathXml);

            string value = xdoc.SelectSingleNode("//FormatoTrasmissione").InnerText;
            switch (value.ToUpper())
            {
                case "SDI10":
                    versione = VersioneFatturaElettronica.SDI10;
                    break;

                case "SDI11":
                    versione = VersioneFatturaElettronica.SDI11;
                    break;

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
