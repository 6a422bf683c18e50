// Stand-in for the AggiornamentoBF update web service (SOAP 1.1, http://tempuri.org/): tells a Business File installation whether
// a newer release (or newer components) than the one it sends exists; it holds no setup packages to download.
using System;
using System.Net;
using System.Text;
using System.Xml;

namespace WebServices
{
    public class AggiornamentoBF : ServizioHttp
    {
        private const string NS = "http://tempuri.org/";

        /// <summary>Latest release and latest components release this service knows.</summary>
        public int UltimaRelease { get; set; }
        public int UltimaReleaseComponenti { get; set; }

        public AggiornamentoBF(int ultimaRelease, int ultimaReleaseComponenti)
        {
            UltimaRelease = ultimaRelease;
            UltimaReleaseComponenti = ultimaReleaseComponenti;
        }

        protected override void Rispondi(HttpListenerRequest richiesta, byte[] corpo, HttpListenerResponse risposta)
        {
            XmlDocument busta = new XmlDocument();
            busta.LoadXml(Encoding.UTF8.GetString(corpo));
            XmlNamespaceManager ns = new XmlNamespaceManager(busta.NameTable);
            ns.AddNamespace("s", "http://schemas.xmlsoap.org/soap/envelope/");
            XmlElement chiamata = (XmlElement)busta.SelectSingleNode("/s:Envelope/s:Body/*", ns);
            string metodo = chiamata.LocalName;
            Func<string, string> parametro = nome => chiamata[nome, NS] == null ? null : chiamata[nome, NS].InnerText;

            string licenza = parametro("licenza");
            int build = Convert.ToInt32(parametro("build") ?? "0");
            int buildComponenti = Convert.ToInt32(parametro("buildComponenti") ?? "0");
            string risultato;
            if (metodo != "ScaricaAggiornamentoTest" && string.IsNullOrEmpty(licenza))
                risultato = Errore("Licenza non indicata");
            else if (metodo == "VerificaAggiornamenti")
                risultato = "<Risultato xmlns=\"\" esito=\"1\">" + (build < UltimaRelease ? "<Integrazioni><BusinessFile vers=\"" + UltimaRelease + "\" /></Integrazioni>" : "") + "</Risultato>";
            else if (metodo == "VerificaAggiornamentiComponenti")
                risultato = "<Risultato xmlns=\"\" esito=\"1\">" + (build == UltimaRelease && buildComponenti < UltimaReleaseComponenti ? "<Componente idComp=\"" + UltimaReleaseComponenti + "\" soloScript=\"0\" />" : "") + "</Risultato>";
            else if (metodo.StartsWith("ScaricaAggiornamento"))
                risultato = Errore("Nessun pacchetto di installazione per la release " + (build == 0 ? UltimaRelease : build) + " su questo servizio");
            else
            {
                Scrivi(risposta, 500, "text/plain", Encoding.UTF8.GetBytes("Metodo sconosciuto: " + metodo));
                return;
            }
            string xml = "<?xml version=\"1.0\" encoding=\"utf-8\"?><soap:Envelope xmlns:soap=\"http://schemas.xmlsoap.org/soap/envelope/\"><soap:Body>"
                + "<" + metodo + "Response xmlns=\"" + NS + "\"><" + metodo + "Result>" + risultato + "</" + metodo + "Result></" + metodo + "Response></soap:Body></soap:Envelope>";
            Scrivi(risposta, 200, "text/xml; charset=utf-8", Encoding.UTF8.GetBytes(xml));
        }

        private static string Errore(string messaggio)
        {
            return "<Risultato xmlns=\"\" esito=\"0\"><Errore messaggio=\"" + System.Security.SecurityElement.Escape(messaggio) + "\" /></Risultato>";
        }
    }
}
