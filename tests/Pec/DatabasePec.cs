using System;
using System.IO;
using System.Reflection;
using DB;
using GestoreFramework;
using MySqlConnector;
using Xunit;

namespace Tests.Pec
{
    /// <summary>
    /// Un database MariaDB di prova per i programmi PEC, creato come fa il programma (ClsSecurityDB.CreaNuovoDatabase e lo script
    /// dello schema, che porta la ditta DEFAULT e l'utente Admin): la ditta DEFAULT ha come predefinita una ditta Impronta Informatica
    /// con i parametri PEC (casella IMAP su 127.0.0.1), una fattura emessa inviata allo SDI con una notifica non sincronizzata e una
    /// notifica di fattura ricevuta non sincronizzata. Nessuna licenza: i dati di licenza restano vuoti. Cancellato alla fine.
    /// </summary>
    public class DatabasePec : IDisposable
    {
        public const string Server = "127.0.0.1", UtenteDb = "bf", PasswordDb = "bf";
        public const string Ditta = "DEFAULT", DittaImpronta = "IMP1";
        public const string IdNotificaAttiva = "opec1@pec.fatturapa.it", IdNotificaPassiva = "opec2@pec.fatturapa.it";

        public readonly string NomeDb = "bf_test_pec_" + Guid.NewGuid().ToString("N").Substring(0, 8);
        private readonly string fileConnessione = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
        private readonly byte[] connessionePrecedente;
        public readonly int NotificaAttiva, NotificaPassiva;

        public DatabasePec()
        {
            if (File.Exists(fileConnessione)) connessionePrecedente = File.ReadAllBytes(fileConnessione);
            string errore;
            Assert.True(ClsSecurityDB.CreaNuovoDatabase(Server, NomeDb, UtenteDb, PasswordDb, "SQLSERVER", true, out errore), errore);
            Assert.True(ClsSecurityDB.EseguiScriptSuDatabase(Server, NomeDb, UtenteDb, PasswordDb, "SQLSERVER",
                ClsFramework.PATH_APPLICAZIONE + "Crea database BusinessFile8_4_0.SQL", true, out errore), errore);

            new AS_ImprontaInf_AnagrafiDitte { Codice = DittaImpronta, Descrizione = "Impronta di prova" }.Insert();
            new AS_ImprontaInf_DitteBFDitteImpronta { CodiceDittaBF = Ditta, CodiceAnagrafeDittaImprInf = DittaImpronta, Predefinito = "S", DescrDittaImpronta = "Impronta di prova" }.Insert();
            new FE_Parametri
            {
                DittaImprontaInf = DittaImpronta, Tramisttente_IdPaese = "IT", Tramisttente_IdCodice = "01234567890",
                indirizzoPecSdi = "sdi01@pec.fatturapa.it", userNamePec = "ditta@pec.example.it", passwordPec = "segreta",
                imapAddress = "127.0.0.1", imapPort = "10993", mailbox = "INBOX", mailboxArchivio = "Archivio", nomeXMLAllegatoCertificazione = "daticert.xml",
                Passive_CodDest = "0000000", Passive_IndirizzoPecSdi = "sdi01@pec.fatturapa.it", Passive_UsernamePec = "ditta@pec.example.it", Passive_PasswordPec = "segreta",
                Passive_ImapAddress = "127.0.0.1", Passive_ImapPort = "10993", Passive_Mailbox = "INBOX", Passive_MailboxArchivio = "Archivio", Passive_NomeAllegatoCert = "daticert.xml"
            }.Insert();
            new FE_Consolle { ID_Record = 1, CodiceDitta = Ditta, CodiceDittaImprontaInformatica = DittaImpronta, NomeFileOriginale = "IT01234567890_00001.xml", StatoSDI = "INV", StatoCodice = "INV" }.Insert();
            // le notifiche con SQL proprio: l'INSERT delle classi DB ("... VALUES (...) SELECT @@IDENTITY", senza ';') non passa su MariaDB
            Esegui("INSERT INTO FE_Consolle_Notifiche (ID_Record, CodiceCategoria, ChiaveRecordCategoria, Tipo, U_IdNotifica, SyncroPec) VALUES (1, 1, 1, 'S', @id, 'N')", IdNotificaAttiva);
            Esegui("INSERT INTO FE_Consolle_Notifiche_Passive (CodiceDitta, NomeFattura, Id_Sdi, CodiceCategoria, ChiaveRecordCategoria, Tipo, U_IdNotifica, SyncroPec) VALUES (@ditta, 'IT09876543210_00001', '222', 1, 2, 'F', @id, 'N')", IdNotificaPassiva);
            NotificaAttiva = FE_Consolle_Notifiche.GetNotificheByCodiceDitta(Ditta)[0].Id_Notifica.Value;
            NotificaPassiva = FE_Consolle_Notifiche_Passive.GetBy___CodiceDitta(Ditta)[0].Id_Notifica.Value;
        }

        private MySqlConnection Connessione()
        {
            var connessione = new MySqlConnection(new MySqlConnectionStringBuilder { Server = Server, UserID = UtenteDb, Password = PasswordDb }.ConnectionString);
            connessione.Open();
            return connessione;
        }

        private void Esegui(string sql, string id)
        {
            using (MySqlConnection connessione = Connessione())
            {
                connessione.ChangeDatabase(NomeDb);
                var comando = new MySqlCommand(sql, connessione);
                comando.Parameters.AddWithValue("@id", id);
                comando.Parameters.AddWithValue("@ditta", Ditta);
                comando.ExecuteNonQuery();
            }
        }

        /// <summary>Il programma (exe della cartella dei binari) lanciato dal suo punto di ingresso con gli argomenti della riga di comando.</summary>
        public static void Lancia(string programma, params string[] argomenti)
        {
            Assembly exe = Assembly.LoadFrom(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, programma));
            exe.EntryPoint.Invoke(null, new object[] { argomenti });
        }

        public void Dispose()
        {
            using (MySqlConnection connessione = Connessione())
            {
                new MySqlCommand("DROP DATABASE IF EXISTS `" + NomeDb + "`", connessione).ExecuteNonQuery();
            }
            if (connessionePrecedente != null) File.WriteAllBytes(fileConnessione, connessionePrecedente);
            else File.Delete(fileConnessione);
            TnetSql.ResetStringaConnessione();
        }
    }

    [CollectionDefinition("Pec", DisableParallelization = true)]
    public class CollezionePec : ICollectionFixture<DatabasePec> { }
}
