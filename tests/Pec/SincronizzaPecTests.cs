/*
 * Runs LanlaFen in-process against the shared Pec database and checks its captured console output.
 * The /a and /p synchronisations must reach the ditta and stop when the mail component cannot be
 * unlocked, leaving the notifications unsynchronised. Two further tests call private download
 * steps of ClsSyncPec by reflection against a CasellaImap on loopback, reached through an
 * ImapWrapper connected and logged in by hand. The constructor points the data layer at the
 * fixture database, redirects Console.Out and switches messages to the collected mode; Dispose
 * restores both. The decorrenza-termini test leaves its category, parameter changes and new
 * notification in the shared database.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using ChilkatWrapper;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using Utility;
using Xunit;

namespace Tests.Pec
{
    /// <summary>
    /// LanlaFen /a e /p (sincronizzazione delle notifiche PEC delle fatture emesse e ricevute): per ogni ditta con una ditta Impronta
    /// Informatica predefinita entra come utente di servizio, legge i parametri PEC e le notifiche non ancora sincronizzate e apre la
    /// casella IMAP. L'apertura chiede lo sblocco del componente di posta (licenza del fornitore Chilkat), che qui non c'e': il lavoro
    /// si ferma li', lo scrive nel log e le notifiche restano da sincronizzare. Il primo passo dopo lo sblocco (la PEC della notifica
    /// cercata e scaricata dalla casella) e' provato a parte, su una casella di prova.
    /// </summary>
    [Collection("Pec")]
    public class SincronizzaPecTests : IDisposable
    {
        /// <summary>
        /// The collection fixture, shared with the other Pec test classes. Its NotificaAttiva and
        /// NotificaPassiva identify the rows it seeded.
        /// </summary>
        private readonly DatabasePec database;
        /// <summary>
        /// Field initializers run before the constructor body, so this and tipoMessaggio hold the
        /// console writer and message mode in force before the test changes them, and Dispose puts
        /// them back.
        /// </summary>
        private readonly TextWriter consolePrecedente = Console.Out;
        /// <summary>
        /// LanlaFen runs in this process through DatabasePec.Lancia, so what it writes to the
        /// console lands here and becomes the log the assertions read. The console and the message
        /// mode are process-wide, which is why the collection runs without parallelism.
        /// </summary>
        private readonly StringWriter console = new StringWriter();
        private readonly ClsStrutture.enumMessaggeType tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;

        public SincronizzaPecTests(DatabasePec database)
        {
            this.database = database;
            ClsSecurityDB.SetParametriConnectionString("SQLSERVER", DatabasePec.Server, database.NomeDb, DatabasePec.UtenteDb, DatabasePec.PasswordDb, "SQLSERVER");
            TnetSql.ResetStringaConnessione();
            Console.SetOut(console);
            // Messages go to the collected list instead of being shown. The list is emptied, so
            // the GettMessaggiArray text used as an assertion message holds only this test's
            // messages.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
        }

        public void Dispose()
        {
            Console.SetOut(consolePrecedente);
            ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
        }

        [Theory]
        [InlineData("/a", "ElaboraNotificheAttive")]
        [InlineData("/p", "ElaboraNotifichePassive")]
        public void LaSincronizzazioneLeggeLaDittaESiFermaAlloSbloccoDellaCasella(string opzione, string elaborazione)
        {
            // /a or /p picks the active or passive run, as the elaboration name paired in each
            // InlineData shows; /s is passed in both cases.
            DatabasePec.Lancia("LanlaFen.exe", opzione, "/s");

            string log = console.ToString();
            Assert.Contains("Esecuzione " + elaborazione + "() iniziata", log);
            Assert.Contains("Elaborazione ditta: " + DatabasePec.Ditta, log);
            Assert.Contains("Esecuzione " + elaborazione + "() errore: UnlockComponent", log);
            Assert.Contains("Esecuzione " + elaborazione + "() terminata", log);

            // A null SyncroPec counts as "N". Either way, the seeded rows must not have been
            // marked as synchronised.
            Assert.Equal("N", FE_Consolle_Notifiche.GetByPk(database.NotificaAttiva).SyncroPec ?? "N");
            Assert.Equal("N", FE_Consolle_Notifiche_Passive.GetByPk(database.NotificaPassiva).SyncroPec ?? "N");
        }

        [Theory]
        [InlineData("/a", "ElaboraNotificheAttive")]
        [InlineData("/p", "ElaboraNotifichePassive")]
        public void UnaNotificaSenzaCategoriaNonFermaLaLetturaDelleNotifiche(string opzione, string elaborazione)
        {
            // le colonne della categoria ammettono NULL (una notifica di un documento non archiviato)
            TnetSql.ExecuteNonQuery("INSERT INTO FE_Consolle_Notifiche (ID_Record, Tipo, U_IdNotifica, SyncroPec) VALUES (1, 'S', 'opec3@pec.fatturapa.it', 'N')");
            // Like the active row above, the passive row leaves CodiceCategoria and
            // ChiaveRecordCategoria out. The ditta code is a constant concatenated into the SQL.
            TnetSql.ExecuteNonQuery("INSERT INTO FE_Consolle_Notifiche_Passive (CodiceDitta, NomeFattura, Id_Sdi, Tipo, U_IdNotifica, SyncroPec) VALUES ('" + DatabasePec.Ditta + "', 'IT09876543210_00002', '223', 'F', 'opec4@pec.fatturapa.it', 'N')");
            try
            {
                // The run must still reach the unlock, which shows that reading the notifications
                // copes with the NULL category columns.
                DatabasePec.Lancia("LanlaFen.exe", opzione, "/s");

                Assert.Contains("Esecuzione " + elaborazione + "() errore: UnlockComponent", console.ToString());
            }
            finally
            {
                // These rows are deleted by their own identifiers in finally. That leaves the
                // shared database with only the seeded notifications for later tests, even when
                // the assertion fails.
                TnetSql.ExecuteNonQuery("DELETE FROM FE_Consolle_Notifiche WHERE U_IdNotifica = 'opec3@pec.fatturapa.it'");
                TnetSql.ExecuteNonQuery("DELETE FROM FE_Consolle_Notifiche_Passive WHERE U_IdNotifica = 'opec4@pec.fatturapa.it'");
            }
        }

        /// <summary>Una PEC di ricevuta dello SDI, con i dati di certificazione (daticert.xml) e l'identificativo della notifica.</summary>
        private static string Pec(string idNotifica)
        {
            // The Message-ID, the text part and the daticert identificativo all carry the id, so a
            // BODY search for it finds this message. Line endings here follow the source file, and
            // CasellaImap turns them into CRLF.
            return @"From: ""Per conto di: sdi01@pec.fatturapa.it"" <posta-certificata@pec.fatturapa.it>
To: ditta@pec.example.it
Subject: POSTA CERTIFICATA: Ricevuta di consegna 00001
Date: Mon, 01 Jul 2024 10:00:00 +0200
Message-ID: <" + idNotifica + @">
MIME-Version: 1.0
Content-Type: multipart/mixed; boundary=""b1""

--b1
Content-Type: text/plain; charset=utf-8

Messaggio di posta certificata " + idNotifica + @"
--b1
Content-Type: application/xml; name=""daticert.xml""
Content-Disposition: attachment; filename=""daticert.xml""

<?xml version=""1.0"" encoding=""UTF-8""?>
<postacert tipo=""posta-certificata"" errore=""nessuno""><dati><identificativo>" + idNotifica + @"</identificativo></dati></postacert>
--b1--
";
        }

        private static object Valore(object oggetto, string proprieta)
        {
            // GetProperty returns null for a missing or non-public property, so a renamed property
            // shows up here as a NullReferenceException.
            return oggetto.GetType().GetProperty(proprieta).GetValue(oggetto);
        }

        [Fact]
        public void DietroLoSbloccoLaNotificaSiCercaESiScaricaDallaCasella()
        {
            const string idNotifica = "opec9@pec.fatturapa.it";
            using (var casella = new CasellaImap())
            using (var sincronizza = new ClsSyncPec(null))
            {
                // The other PEC is added first and gets UID 1, and the wanted one gets UID 2. The
                // later check on UID "2" therefore proves the download picked the message by its
                // id, not by its position.
                casella.Aggiungi("INBOX", Pec("opec8@pec.fatturapa.it"));
                casella.Aggiungi("INBOX", Pec(idNotifica));
                Directory.CreateDirectory(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App"));

                // i passi di ClsSyncPec.InizializzaImap dopo lo sblocco (la casella di prova non usa TLS)
                var imap = new ImapWrapper(UtilityBF.PathChilkat()) { Port = casella.Porta };
                Assert.True(imap.Connect("127.0.0.1"), imap.LastErrorText);
                Assert.True(imap.Login("ditta@pec.example.it", "segreta"), imap.LastErrorText);
                Assert.True(imap.SelectMailbox("INBOX"), imap.LastErrorText);
                // CasellaImap's summary names UID FETCH BODY.PEEK[] as the download it answers,
                // and peek mode is set before ScaricaPec fetches.
                imap.PeekMode = true;

                // ElaboraPec scarica per prima la PEC della notifica: quella, con l'impronta MD5 dei suoi dati di certificazione
                object[] argomenti = { idNotifica, imap, null, "daticert.xml", null };
                // Invoke copies out and ref values back into the array. After the call, slot 2
                // holds the downloaded PECs and slot 4 the error text, which serves as the
                // assertion message.
                Assert.True((bool)typeof(ClsSyncPec).GetMethod("ScaricaPec", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(sincronizza, argomenti), (string)argomenti[4]);
                imap.Disconnect();

                object pec = Assert.Single((IEnumerable<object>)argomenti[2]);
                Assert.Equal("2", Valore(pec, "UID"));
                Assert.Equal("POSTA CERTIFICATA: Ricevuta di consegna 00001", ((EmailWrapper)Valore(pec, "EmailObject")).Subject);
                // The expected attachment is the XML between the part headers and the next
                // boundary, with the CRLF that Aggiungi put between its two lines. Its MD5 is
                // compared as lowercase hex without dashes.
                string daticert = "<?xml version=\"1.0\" encoding=\"UTF-8\"?>\r\n<postacert tipo=\"posta-certificata\" errore=\"nessuno\"><dati><identificativo>" + idNotifica + "</identificativo></dati></postacert>";
                object allegato = Assert.Single((IEnumerable<object>)Valore(pec, "AllegatiObject"));
                using (var md5 = System.Security.Cryptography.MD5.Create())
                    Assert.Equal(BitConverter.ToString(md5.ComputeHash(System.Text.Encoding.UTF8.GetBytes(daticert))).Replace("-", "").ToLowerInvariant(), Valore(allegato, "Md5"));
                // Fetching leaves both messages in the mailbox.
                Assert.Equal(2, casella.Conta("INBOX"));
            }
        }

        /// <summary>La PEC dello SDI con la notifica di decorrenza termini (DT) di una fattura ricevuta, nel messaggio di posta certificata.</summary>
        private static string PecDecorrenzaTermini(string idNotifica)
        {
            // The outer PEC carries daticert.xml and, as postacert.eml, the SDI message. That
            // message's attachment holds IdentificativoSdI 33333 and NomeFile
            // IT09876543210_00007.xml, the two values the final assertion looks the notification
            // up by.
            return @"From: ""Per conto di: sdi01@pec.fatturapa.it"" <posta-certificata@pec.fatturapa.it>
To: ditta@pec.example.it
Subject: POSTA CERTIFICATA: Notifica di decorrenza termini 33333
Date: Mon, 01 Jul 2024 10:00:00 +0200
Message-ID: <" + idNotifica + @">
MIME-Version: 1.0
Content-Type: multipart/mixed; boundary=""b1""

--b1
Content-Type: text/plain; charset=utf-8

Messaggio di posta certificata " + idNotifica + @"
--b1
Content-Type: application/xml; name=""daticert.xml""
Content-Disposition: attachment; filename=""daticert.xml""

<?xml version=""1.0"" encoding=""UTF-8""?>
<postacert tipo=""posta-certificata"" errore=""nessuno""><intestazione><mittente>sdi01@pec.fatturapa.it</mittente></intestazione><dati><identificativo>" + idNotifica + @"</identificativo></dati></postacert>
--b1
Content-Type: message/rfc822; name=""postacert.eml""
Content-Disposition: attachment; filename=""postacert.eml""

From: sdi01@pec.fatturapa.it
To: ditta@pec.example.it
Subject: Notifica di decorrenza termini 33333
MIME-Version: 1.0
Content-Type: multipart/mixed; boundary=""b2""

--b2
Content-Type: text/plain; charset=utf-8

Decorrenza termini
--b2
Content-Type: application/xml; name=""IT09876543210_00007_DT_001.xml""
Content-Disposition: attachment; filename=""IT09876543210_00007_DT_001.xml""

<?xml version=""1.0"" encoding=""UTF-8""?>
<types:NotificaDecorrenzaTermini xmlns:types=""http://www.fatturapa.gov.it/sdi/messaggi/v1.0""><IdentificativoSdI>33333</IdentificativoSdI><NomeFile>IT09876543210_00007.xml</NomeFile><Descrizione>Decorsi i termini</Descrizione></types:NotificaDecorrenzaTermini>
--b2--
--b1--
";
        }

        [Fact]
        public void DietroLoSbloccoLaDecorrenzaTerminiDiUnaFatturaRicevutaEntraTraLeNotifiche()
        {
            const string idNotifica = "opec30@pec.fatturapa.it";
            bool cambioPassword = false;
            // l'utente di servizio con cui /n entra nella ditta, poi la categoria delle notifiche ricevute e dove archiviarle
            Assert.True(ClsSecurity.ImpostaDatiLogin("admin", "", DatabasePec.Ditta, false, false, true, ClsStrutture.enumTipoProvenienzaLog.Servizio, ref cambioPassword, true));
            // The archive folder is named after the fixture database and deleted at the end.
            // PathBaseFileIndicizzati points at it while ScaricaNotifica runs.
            string archivio = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), database.NomeDb + "_notifiche")).FullName;
            // A category with the single field Oggetto. The rule, visibility and barcode lists are
            // set empty rather than left unset before saving.
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = "NotificheRicevute";
            categoria.CorpoCAT = new List<CorpoCategoria> { new CorpoCategoria(null) { Nome = "Oggetto", Descrizione = "Oggetto", Tipo = "A", Lunghezza = 200, Posizione = 1, Visibile = true, ValDefault = "" } };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), ClsGestioneMessaggi.GettMessaggiArray(true));
            ClsParametri parametri = ClsParametri.GetRecordParametri();
            parametri.PathBaseFileIndicizzati = archivio;
            // Single throws unless exactly one category has this description, so the category can
            // be saved only once per database.
            parametri.idCategoriaNotifichePassive = ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == "NotificheRicevute").Codice;
            // Update must change exactly one parameters record.
            Assert.Equal(1, parametri.Update());

            using (var casella = new CasellaImap())
            using (var sincronizza = new ClsSyncPec(null))
            {
                casella.Aggiungi("INBOX", PecDecorrenzaTermini(idNotifica));
                Directory.CreateDirectory(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App"));
                var imap = new ImapWrapper(UtilityBF.PathChilkat()) { Port = casella.Porta };
                // The three steps are chained with &&, so the first failure stops the chain and
                // LastErrorText describes that step.
                Assert.True(imap.Connect("127.0.0.1") && imap.Login("ditta@pec.example.it", "segreta") && imap.SelectMailbox("INBOX"), imap.LastErrorText);

                // ElaboraArchiviazioneFePassive scarica la notifica che in Business File manca, con i dati SDI della ditta
                var impronta = new ClsImpInf { NomeXMLAllegatoCertificazione = "daticert.xml", IndirizzoPecSdi = "sdi01@pec.fatturapa.it", CodiceTrasmittente = "IT01234567890",
                    TestoPreavvisoNonConsegna = "", PassiveCodDest = "0000000" };
                // Slot 3 receives the error text back from Invoke. The ClsImpInf values repeat the
                // SDI address, transmitter code and certification file name that DatabasePec
                // stored in FE_Parametri.
                object[] argomenti = { idNotifica, imap, impronta, null };
                Assert.True((bool)typeof(ClsSyncPec).GetMethod("ScaricaNotifica", BindingFlags.NonPublic | BindingFlags.Instance).Invoke(sincronizza, argomenti), (string)argomenti[3]);
                imap.Disconnect();
            }
            // The folder is removed only after the mailbox is closed, while the rows written
            // meanwhile stay in the database.
            Directory.Delete(archivio, true);

            // la notifica c'e' ora per la fattura e l'identificativo SDI con cui /n la cerca
            FE_Consolle_Notifiche_Passive notifica = Assert.Single(FE_Consolle_Notifiche_Passive.GetByPkNomeFatturaId_Sdi("IT09876543210_00007", "33333"));
            // Id and TipoSDI are compared as one string, so a failure shows both values at once.
            Assert.Equal(idNotifica + " 7", notifica.U_IdNotifica + " " + notifica.TipoSDI);
        }
    }
}
