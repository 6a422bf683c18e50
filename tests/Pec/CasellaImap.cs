/*
 * Serves a fake IMAP mailbox over plain TCP on the loopback interface, so an IMAP client in a test
 * can be pointed at Porta. The constructor starts the listener and a background thread. That
 * thread accepts clients one after another and runs a line-based session for each. Meanwhile the
 * test thread adds or counts messages through Aggiungi and Conta. Both threads touch the folder
 * map and the UID counter only under one lock. Dispose stops the listener, which ends the accept
 * loop.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Net;
using System.Net.Sockets;
using System.Text;
using System.Text.RegularExpressions;
using System.Threading;

namespace Tests.Pec
{
    /// <summary>
    /// Una casella di posta di prova: un piccolo server IMAP (senza TLS) su 127.0.0.1 con la cartella INBOX, per un client alla
    /// volta. Risponde ai comandi che il client di posta manda per entrare, scegliere la cartella, cercare un testo nei messaggi
    /// (UID SEARCH BODY) e scaricarli (UID FETCH BODY.PEEK[]).
    /// </summary>
    public class CasellaImap : IDisposable
    {
        /// <summary>
        /// Port 0 lets the system pick a free port. Porta reads it back from the bound endpoint, so
        /// it is meaningful only after Start in the constructor.
        /// </summary>
        private readonly TcpListener listener = new TcpListener(IPAddress.Loopback, 0);
        private readonly Thread thread;
        private readonly object blocco = new object();
        /// <summary>
        /// Maps each folder name to its messages in arrival order, each paired with its UID. Only
        /// INBOX exists, so Aggiungi, Conta or SELECT with any other name throws.
        /// </summary>
        private readonly Dictionary<string, List<KeyValuePair<uint, byte[]>>> Cartelle = new Dictionary<string, List<KeyValuePair<uint, byte[]>>>
        {
            { "INBOX", new List<KeyValuePair<uint, byte[]>>() }
        };
        /// <summary>
        /// One counter serves all folders. UIDs start at 1 and grow by one per added message, and
        /// SELECT reports the next one as UIDNEXT.
        /// </summary>
        private uint prossimoUid = 1;

        public CasellaImap()
        {
            listener.Start();
            thread = new Thread(Servi) { IsBackground = true };
            thread.Start();
        }

        public int Porta { get { return ((IPEndPoint)listener.LocalEndpoint).Port; } }

        public void Aggiungi(string cartella, string eml)
        {
            // Line endings are first folded to LF and then expanded, so LF, CRLF or mixed text all
            // end up as CRLF without doubling. These UTF-8 bytes are what FETCH sends and SEARCH
            // scans.
            lock (blocco) Cartelle[cartella].Add(new KeyValuePair<uint, byte[]>(prossimoUid++, Encoding.UTF8.GetBytes(eml.Replace("\r\n", "\n").Replace("\n", "\r\n"))));
        }

        public int Conta(string cartella)
        {
            lock (blocco) return Cartelle[cartella].Count;
        }

        public void Dispose()
        {
            listener.Stop();
        }

        private void Servi()
        {
            try
            {
                // Clients are served strictly one at a time: the next accept happens only after a
                // session returns. When Dispose stops the listener, the pending accept throws, and
                // the catches below let the thread end quietly.
                while (true)
                    using (TcpClient client = listener.AcceptTcpClient())
                        Sessione(client.GetStream());
            }
            catch (SocketException) { }
            catch (ObjectDisposedException) { }
        }

        private void Sessione(Stream stream)
        {
            var reader = new StreamReader(stream, Encoding.ASCII);
            Action<string> scrivi = riga => { byte[] b = Encoding.ASCII.GetBytes(riga + "\r\n"); stream.Write(b, 0, b.Length); };
            scrivi("* OK IMAP4rev1 casella di prova");
            string selezionata = null;
            string linea;
            // Each command line is split into tag and command at its first space. For UID commands
            // the second word joins the verb, so "a5 UID FETCH 2 (BODY.PEEK[])" gives the verb
            // "UID FETCH". Unrecognised verbs fall through the switch and still get a tagged OK.
            while ((linea = reader.ReadLine()) != null)
            {
                int spazio = linea.IndexOf(' ');
                string tag = linea.Substring(0, spazio), comando = linea.Substring(spazio + 1);
                string verbo = comando.Split(' ')[0].ToUpperInvariant();
                if (verbo == "UID") verbo = "UID " + comando.Split(' ')[1].ToUpperInvariant();
                lock (blocco)
                {
                    switch (verbo)
                    {
                        case "CAPABILITY":
                            scrivi("* CAPABILITY IMAP4rev1");
                            break;
                        case "LOGOUT":
                            scrivi("* BYE");
                            scrivi(tag + " OK LOGOUT");
                            return;
                        case "LIST":
                            // The last quoted argument is the pattern. An empty one gets the root
                            // entry with \Noselect and the "/" delimiter, "*" or "%" lists every
                            // folder, and anything else matches one folder ignoring case.
                            string nome = Regex.Match(comando, "\"([^\"]*)\"\\s*$").Groups[1].Value;
                            if (nome == "") scrivi("* LIST (\\Noselect) \"/\" \"\"");
                            foreach (string cartella in Cartelle.Keys.Where(c => nome == "*" || nome == "%" || string.Equals(c, nome, StringComparison.OrdinalIgnoreCase)))
                                scrivi("* LIST () \"/\" \"" + cartella + "\"");
                            break;
                        case "SELECT":
                        case "EXAMINE":
                            // Picks the folder whose name equals the argument stripped of quotes,
                            // ignoring case. UID SEARCH and UID FETCH read this choice, so a
                            // SELECT or EXAMINE must come first.
                            selezionata = Cartelle.Keys.First(c => string.Equals(c, comando.Split(new[] { ' ' }, 2)[1].Trim('"'), StringComparison.OrdinalIgnoreCase));
                            scrivi("* FLAGS (\\Seen \\Deleted)");
                            scrivi("* " + Cartelle[selezionata].Count + " EXISTS");
                            scrivi("* 0 RECENT");
                            scrivi("* OK [UIDVALIDITY 1] UIDs");
                            scrivi("* OK [UIDNEXT " + prossimoUid + "] prossimo");
                            scrivi(tag + " OK [READ-WRITE] SELECT");
                            // continue skips the generic tagged OK, since SELECT has already sent
                            // its own with READ-WRITE.
                            continue;
                        case "UID SEARCH":
                            // Only a quoted BODY criterion is read. It is matched case-sensitively
                            // against the whole raw message, headers included. Without one the
                            // text is empty and every UID in the folder is returned.
                            string testo = Regex.Match(comando, "BODY \"([^\"]*)\"", RegexOptions.IgnoreCase).Groups[1].Value;
                            scrivi("* SEARCH" + string.Concat(Cartelle[selezionata].Where(m => Encoding.UTF8.GetString(m.Value).Contains(testo)).Select(m => " " + m.Key)));
                            break;
                        case "UID FETCH":
                            foreach (uint uid in Uid(comando.Split(' ')[2]))
                            {
                                // UIDs absent from the folder are skipped, as are most of those a
                                // "*" range produces.
                                int i = Cartelle[selezionata].FindIndex(m => m.Key == uid);
                                if (i < 0) continue;
                                byte[] corpo = Cartelle[selezionata][i].Value;
                                // The sequence number is the 1-based position in the folder. The
                                // body goes out as an IMAP literal whose {n} is the byte count,
                                // written straight to the stream so the exact bytes are sent. The
                                // reply says BODY[] even for BODY.PEEK[], and nothing is flagged
                                // or removed.
                                byte[] testa = Encoding.ASCII.GetBytes("* " + (i + 1) + " FETCH (UID " + uid + " BODY[] {" + corpo.Length + "}\r\n");
                                stream.Write(testa, 0, testa.Length);
                                stream.Write(corpo, 0, corpo.Length);
                                scrivi(")");
                            }
                            break;
                    }
                }
                scrivi(tag + " OK " + verbo);
            }
        }

        // Un insieme di UID: "1:3,7"
        private static IEnumerable<uint> Uid(string insieme)
        {
            foreach (string parte in insieme.Split(','))
            {
                string[] estremi = parte.Split(':');
                // A single number serves as both ends. "*" means no upper end, but the loop stops
                // below 100000, so "2:*" yields 2 through 99999, while "1:3,7" yields 1, 2, 3, 7.
                uint primo = uint.Parse(estremi[0]), ultimo = estremi[estremi.Length - 1] == "*" ? uint.MaxValue : uint.Parse(estremi[estremi.Length - 1]);
                for (uint uid = primo; uid <= ultimo && uid < 100000; uid++) yield return uid;
            }
        }
    }
}
