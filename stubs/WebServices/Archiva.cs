// Stand-in for the Archiva REST API: POST /api/b2b/SogeiInvoices takes an invoice file (multipart "file") with a Bearer token.
using System;
using System.Collections.Generic;
using System.Net;
using System.Text;
using System.Xml;

namespace WebServices
{
    public class Archiva : ServizioHttp
    {
        private readonly string token;

        /// <summary>Invoices received, by file name.</summary>
        public Dictionary<string, byte[]> Fatture { get; } = new Dictionary<string, byte[]>();

        public Archiva(string token)
        {
            this.token = token;
        }

        protected override void Rispondi(HttpListenerRequest richiesta, byte[] corpo, HttpListenerResponse risposta)
        {
            if (richiesta.HttpMethod != "POST" || !richiesta.Url.AbsolutePath.Equals("/api/b2b/SogeiInvoices", StringComparison.OrdinalIgnoreCase))
            {
                Scrivi(risposta, 404, "text/plain", Encoding.UTF8.GetBytes(richiesta.Url.AbsolutePath));
                return;
            }
            if (richiesta.Headers["Authorization"] != "Bearer " + token)
            {
                Scrivi(risposta, 401, "text/plain", Encoding.UTF8.GetBytes("Token non valido"));
                return;
            }
            // multipart/form-data: the part named "file" holds the invoice
            string testo = Encoding.UTF8.GetString(corpo);
            string confine = "--" + richiesta.ContentType.Substring(richiesta.ContentType.IndexOf("boundary=") + 9).Trim('"');
            foreach (string parte in testo.Split(new[] { confine }, StringSplitOptions.RemoveEmptyEntries))
            {
                int fineIntestazione = parte.IndexOf("\r\n\r\n");
                if (fineIntestazione < 0 || parte.IndexOf("name=\"file\"") < 0)
                    continue;
                string intestazione = parte.Substring(0, fineIntestazione);
                int inizioNome = intestazione.IndexOf("filename=\"") + 10;
                string nome = intestazione.Substring(inizioNome, intestazione.IndexOf('"', inizioNome) - inizioNome);
                string contenuto = parte.Substring(fineIntestazione + 4).TrimEnd('\r', '\n', '-');
                try
                {
                    new XmlDocument().LoadXml(contenuto.TrimStart('\uFEFF'));
                }
                catch (XmlException ex)
                {
                    Scrivi(risposta, 422, "text/plain", Encoding.UTF8.GetBytes(ex.Message));
                    return;
                }
                lock (Fatture) Fatture[nome] = Encoding.UTF8.GetBytes(contenuto);
                Scrivi(risposta, 200, "application/json", Encoding.UTF8.GetBytes("{\"NomeFile\":\"" + nome + "\"}"));
                return;
            }
            Scrivi(risposta, 422, "text/plain", Encoding.UTF8.GetBytes("Parte 'file' mancante"));
        }
    }
}
