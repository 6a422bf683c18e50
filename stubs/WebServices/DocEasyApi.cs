// Stand-in for the DocEasy REST API (received invoices): login, client change, list and download of the invoices received for a VAT number, the buyer's outcome on one.
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Text;
using Newtonsoft.Json;

namespace WebServices
{
    public class DocEasyApi : ServizioHttp
    {
        private class FatturaRicevuta
        {
            public int ID;
            public string PartitaIva;
            public string NomeFile;
            public byte[] Contenuto;
            public DateTime DataRicezione;
            public string Stato = "RICEVUTO";
        }

        private readonly string utente, password;
        private readonly Dictionary<string, string> sessioni = new Dictionary<string, string>();
        private readonly List<FatturaRicevuta> fatture = new List<FatturaRicevuta>();

        public DocEasyApi(string utente, string password)
        {
            this.utente = utente;
            this.password = password;
        }

        /// <summary>An invoice that reached DocEasy for the client with this VAT number; returns its id.</summary>
        public int RiceviFattura(string partitaIva, string nomeFile, byte[] contenuto)
        {
            lock (fatture)
            {
                FatturaRicevuta fattura = new FatturaRicevuta { ID = fatture.Count + 1, PartitaIva = partitaIva, NomeFile = nomeFile, Contenuto = contenuto, DataRicezione = DateTime.Now };
                fatture.Add(fattura);
                return fattura.ID;
            }
        }

        protected override void Rispondi(HttpListenerRequest richiesta, byte[] corpo, HttpListenerResponse risposta)
        {
            string[] parti = richiesta.Url.AbsolutePath.Trim('/').ToLowerInvariant().Split('/');
            if (parti.Length == 3 && parti[1] == "identita" && parti[2] == "login")
            {
                LoginRequestApi login = JsonConvert.DeserializeObject<LoginRequestApi>(Encoding.UTF8.GetString(corpo));
                if (login == null || login.Username != utente || login.Password != password)
                {
                    Json(risposta, 401, new { Messaggio = "Credenziali non valide" });
                    return;
                }
                string token = Guid.NewGuid().ToString("N");
                lock (sessioni) sessioni[token] = null;
                Json(risposta, 200, new { AuthenticationToken = token, ApplicationVersion = GetType().Assembly.GetName().Version.ToString() });
                return;
            }
            string sessione = richiesta.Headers["Authentication"];
            string cliente;
            lock (sessioni)
            {
                if (sessione == null || !sessioni.TryGetValue(sessione, out cliente))
                {
                    Json(risposta, 401, new { Messaggio = "Sessione non valida" });
                    return;
                }
                if (parti.Length == 3 && parti[2] == "logout")
                {
                    sessioni.Remove(sessione);
                    Json(risposta, 200, new { });
                    return;
                }
                if (parti.Length == 4 && parti[2] == "cambiocliente")
                {
                    if (!System.Text.RegularExpressions.Regex.IsMatch(parti[3], "^[0-9]{11}$"))
                    {
                        Json(risposta, 422, new { Messaggio = "Partita IVA " + parti[3] + " non valida" });
                        return;
                    }
                    sessioni[sessione] = parti[3];
                    Json(risposta, 200, new { });
                    return;
                }
            }
            List<FatturaRicevuta> delCliente;
            lock (fatture) delCliente = fatture.Where(f => cliente != null && f.PartitaIva.EndsWith(cliente, StringComparison.OrdinalIgnoreCase)).ToList();
            int id;
            if (parti.Length == 4 && parti[1] == "documentopassivo" && parti[2] == "elenco" && int.TryParse(parti[3], out id))
            {
                Json(risposta, 200, delCliente.Where(f => f.ID > id).Select(f => new { f.ID, f.NomeFile, f.PartitaIva, f.DataRicezione, StatoDocumento = f.Stato }));
                return;
            }
            if (parti.Length == 4 && parti[1] == "documentopassivo" && parti[3] == "file" && int.TryParse(parti[2], out id))
            {
                FatturaRicevuta fattura = delCliente.FirstOrDefault(f => f.ID == id);
                if (fattura == null)
                    Json(risposta, 404, new { Messaggio = "Documento " + id + " non trovato" });
                else
                    Scrivi(risposta, 200, "application/octet-stream", fattura.Contenuto);
                return;
            }
            if (parti.Length == 4 && parti[1] == "documentopassivo" && parti[3] == "esito" && int.TryParse(parti[2], out id))
            {
                FatturaRicevuta fattura = delCliente.FirstOrDefault(f => f.ID == id);
                EsitoApi esito = JsonConvert.DeserializeObject<EsitoApi>(Encoding.UTF8.GetString(corpo));
                if (fattura == null)
                    Json(risposta, 404, new { Messaggio = "Documento " + id + " non trovato" });
                else if (esito?.Esito == null)
                    Json(risposta, 422, new { Messaggio = "Esito mancante" });
                else
                {
                    lock (fatture) fattura.Stato = esito.Esito.Value ? "ACCETTATO" : "RIFIUTATO";
                    Json(risposta, 200, new { });
                }
                return;
            }
            Json(risposta, 404, new { Messaggio = richiesta.Url.AbsolutePath });
        }

        private static void Json(HttpListenerResponse risposta, int codice, object dati)
        {
            Scrivi(risposta, codice, "application/json", Encoding.UTF8.GetBytes(JsonConvert.SerializeObject(dati)));
        }

        private class EsitoApi
        {
            public bool? Esito { get; set; }
        }

        private class LoginRequestApi
        {
            public string Username { get; set; }
            public string Password { get; set; }
        }
    }
}
