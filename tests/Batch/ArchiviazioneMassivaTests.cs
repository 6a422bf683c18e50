/*
 * Builds one throwaway MariaDB database for every test class in the "Batch" collection, then
 * drives the mass-archiving routine of ClsArchiviazioneMassiva against temporary folders.
 * DatabaseBatch creates and seeds the database once, points the document archive at a temporary
 * folder, and on disposal drops the database, puts the connection file back as it was and deletes
 * the archive. Each test gets its own input folder, collects messages in ClsGestioneMessaggi's
 * list, runs under Italian culture, and undoes all of these in Dispose. A test logs in, creates a
 * category, writes an XML mapping from parts of the file name to the category's fields, and then
 * archives either directly or through the batch entry that reads a settings XML.
 */
using System;
using System.Collections.Generic;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Threading;
using System.Xml.Serialization;
using DB;
using GestoreFramework;
using GestoreMessaggi;
using MySqlConnector;
using Utility;
using Xunit;

namespace Tests.Batch
{
    /// <summary>
    /// Un database MariaDB di prova per i programmi batch, creato come fa il programma (ClsSecurityDB.CreaNuovoDatabase e lo
    /// script dello schema), con una ditta, un utente del gruppo con i diritti sulla ditta e i tipi di file del gruppo,
    /// l'archivio dei file su una cartella temporanea; cancellato alla fine. Nessuna licenza: i dati di licenza restano vuoti.
    /// </summary>
    public class DatabaseBatch : IDisposable
    {
        /// <summary>
        /// The same server and credentials are used to create the database and, in Dispose, to drop
        /// it, so the account needs rights for both.
        /// </summary>
        public const string Server = "127.0.0.1", UtenteDb = "bf", PasswordDb = "bf";
        public const string Ditta = "BATCH", Utente = "batch", Gruppo = "BATCHGRP";

        /// <summary>
        /// Eight hex characters from a new Guid keep each run's database apart from databases left
        /// by earlier runs, and the archive folder name is built from it.
        /// </summary>
        public readonly string NomeDb = "bf_test_batch_" + Guid.NewGuid().ToString("N").Substring(0, 8);
        public readonly string Archivio;
        /// <summary>
        /// The constructor snapshots this file and Dispose restores it, so the tests leave the
        /// application's connection settings as they found them.
        /// </summary>
        private readonly string fileConnessione = ClsSecurityDB.PATH_APPLICAZIONE + ClsSecurityDB.NOME_FILE_CONN;
        private readonly byte[] connessionePrecedente;

        public DatabaseBatch()
        {
            // A null snapshot means there was no file, and Dispose then deletes the file instead
            // of writing it back.
            if (File.Exists(fileConnessione)) connessionePrecedente = File.ReadAllBytes(fileConnessione);
            Archivio = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), NomeDb + "_archivio")).FullName;
            CultureInfo cultura = Thread.CurrentThread.CurrentCulture;
            // Creation and seeding run under the program's Italian culture; the finally block
            // restores the caller's culture even when an Assert throws.
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT");
            try
            {
                string errore;
                // The schema script can only run once the empty database exists, and each Assert
                // carries the returned error text so a failure shows its cause.
                Assert.True(ClsSecurityDB.CreaNuovoDatabase(Server, NomeDb, UtenteDb, PasswordDb, "SQLSERVER", true, out errore), errore);
                Assert.True(ClsSecurityDB.EseguiScriptSuDatabase(Server, NomeDb, UtenteDb, PasswordDb, "SQLSERVER",
                    ClsFramework.PATH_APPLICAZIONE + "Crea database BusinessFile8_4_0.SQL", true, out errore), errore);

                // The seed rows link up as follows: the user joins the group, the group gets read,
                // write and preservation rights on the ditta, and the group manages only ".txt"
                // files, which is why the test expects "scartato.doc" to be discarded.
                new Ditte { Codice = Ditta, Descrizione = "Ditta batch" }.Insert();
                new Utenti { Login = Utente, Disattivo = "N", ObbligoCambioPwd = "N" }.Insert();
                new Gruppi_Anagrafe { CodGruppo = Gruppo, DescrizioneEstesa = "Gruppo batch", flagAmministratore = "S" }.Insert();
                new Gruppi_AssociazioneUtenti { CodGruppo = Gruppo, Utente = Utente }.Insert();
                new DirittiGruppiDitta { CodiceDitta = Ditta, CodGruppo = Gruppo, Lettura = "S", Scrittura = "S", ConservazioneSost = "S" }.Insert();
                new TipiFileGestiti { CodGruppo = Gruppo, Estensione = ".txt", Descrizione = "Testo" }.Insert();

                // The parameter row with key 0 is read back after the schema script; its archive
                // root is moved to the temporary folder so archived files land where the tests can
                // search them and Dispose can remove them.
                Parametri parametri = Parametri.GetByPk(0);
                parametri.PathBaseFileIndicizzati = Archivio;
                parametri.Update();
            }
            finally
            {
                Thread.CurrentThread.CurrentCulture = cultura;
            }
        }

        /// <summary>Lo stato dopo un login riuscito, come lo impostano i programmi (senza il controllo dei moduli della licenza).</summary>
        public void EntraDopoIlLogin()
        {
            bool cambioPassword = false;
            // Each test calls this before touching categories or documents; the password is empty
            // because none was set on the seeded user, and the result must be true.
            Assert.True(ClsSecurity.ImpostaDatiLogin(Utente, "", Ditta, false, false, true, ClsStrutture.enumTipoProvenienzaLog.BATCH, ref cambioPassword, true));
        }

        public void Dispose()
        {
            // The connection names no database, so it stays valid while NomeDb is dropped; IF
            // EXISTS keeps Dispose from failing when the database is already gone.
            using (var connessione = new MySqlConnection(new MySqlConnectionStringBuilder { Server = Server, UserID = UtenteDb, Password = PasswordDb }.ConnectionString))
            {
                connessione.Open();
                new MySqlCommand("DROP DATABASE IF EXISTS `" + NomeDb + "`", connessione).ExecuteNonQuery();
            }
            if (connessionePrecedente != null) File.WriteAllBytes(fileConnessione, connessionePrecedente);
            else File.Delete(fileConnessione);
            // Runs after the connection file is restored, so TnetSql's connection string is reset
            // only once the file is back in place.
            TnetSql.ResetStringaConnessione();
            // Recursive, because the archive may hold subfolders created while documents were
            // stored.
            Directory.Delete(Archivio, true);
        }
    }

    /// <summary>
    /// One DatabaseBatch is shared by all classes in this collection, and they also share static
    /// message settings, the thread culture and the connection file, so the collection runs without
    /// parallel tests.
    /// </summary>
    [CollectionDefinition("Batch", DisableParallelization = true)]
    public class CollezioneBatch : ICollectionFixture<DatabaseBatch> { }

    /// <summary>
    /// LanviRa: l'archiviazione massiva di una cartella in una categoria. Il nome di ogni file, diviso dal separatore della
    /// mappatura XML, dà gli attributi del documento; il log dell'elaborazione va nella cartella. Lanciata con l'XML delle
    /// impostazioni, senza licenza si ferma al login e lo scrive nel suo log.
    /// </summary>
    [Collection("Batch")]
    public class ArchiviazioneMassivaTests : IDisposable
    {
        private readonly DatabaseBatch database;
        private readonly string cartella;
        /// <summary>
        /// Field initializers run before the constructor body, so these three capture the values
        /// from before the constructor changes them, and Dispose puts them back.
        /// </summary>
        private readonly ClsStrutture.enumMessaggeType tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
        private readonly string nomeFileLog = ClsGestioneMessaggi.NomeFileLog;
        private readonly CultureInfo cultura = Thread.CurrentThread.CurrentCulture;

        public ArchiviazioneMassivaTests(DatabaseBatch database)
        {
            this.database = database;
            // A new folder per test, so the files one test leaves cannot be archived by the next.
            cartella = Directory.CreateDirectory(Path.Combine(Path.GetTempPath(), "Massiva_" + Guid.NewGuid().ToString("N"))).FullName;
            // Errors are collected into the list that Messaggi reads; clearing it drops messages
            // left by an earlier test, so assertion texts show only this test's messages.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            Thread.CurrentThread.CurrentCulture = new CultureInfo("it-IT"); // la cultura del programma
        }

        private static string Messaggi()
        {
            // One description per line; with no messages the result is an empty string.
            return string.Join(Environment.NewLine, ClsGestioneMessaggi.GetListaMessaggiErrore().Select(e => e.Descrizione));
        }

        public void Dispose()
        {
            ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
            // NomeFileLog is restored even though the constructor leaves it alone, so a change
            // made during a test does not reach the next one.
            ClsGestioneMessaggi.NomeFileLog = nomeFileLog;
            Thread.CurrentThread.CurrentCulture = cultura;
            Directory.Delete(cartella, true);
        }

        /// <summary>
        /// Both fields are alphanumeric ("A"), Cliente up to 40 characters and Anno up to 4,
        /// matching the lengths the mapping cuts from the file name.
        /// </summary>
        private int CreaCategoria(string descrizione)
        {
            var categoria = new ClsCategoria(null);
            categoria.TestataCAT.Descrizione = descrizione;
            categoria.CorpoCAT = new List<CorpoCategoria>
            {
                new CorpoCategoria(null) { Nome = "Cliente", Descrizione = "Cliente", Tipo = "A", Lunghezza = 40, Posizione = 1, Visibile = true, ValDefault = "" },
                new CorpoCategoria(null) { Nome = "Anno", Descrizione = "Anno", Tipo = "A", Lunghezza = 4, Posizione = 2, Visibile = true, ValDefault = "" }
            };
            categoria.RegolaNomeFile = new List<ClsRegolaNomeFile>();
            categoria.UtenteVisibilita = new List<ClsUtenteVisibilita>();
            categoria.BarcodeMappatura = new List<global::GestoreFramework.ClsBarcodeMappatura>();
            // On failure the collected messages become the assertion text.
            Assert.True(categoria.SalvaCategoria(ClsStrutture.enumOperazione.Nuovo), Messaggi());
            // The code assigned on save is found by description, and Single throws if two
            // categories share it; since the database is shared, each test uses its own
            // description ("Massiva", "MassivaBatch").
            return ClsCategoria.GetTestateOrderBy("Descrizione").Single(t => t.Descrizione == descrizione).Codice.Value;
        }

        /// <summary>
        /// Reloads the saved category to read the field number given to the named field on save;
        /// the mapping refers to fields only by these numbers.
        /// </summary>
        private static int NumCampo(int codCategoria, string nome)
        {
            var categoria = new ClsCategoria(null);
            Assert.True(categoria.ValorizzaClasseCategoriaByCodice(codCategoria));
            return categoria.CorpoCAT.Single(c => c.Nome == nome).NumCampo.Value;
        }

        /// <summary>La mappatura: dal nome "Cliente_Anno.txt" la prima parte (fino a 40 caratteri) va nel Cliente, i primi 4 caratteri della seconda nell'Anno.</summary>
        private string ScriviMappatura(int codCategoria)
        {
            // With separator "_", "Rossi_2023.txt" splits into part 0 "Rossi" and part 1 "2023";
            // both attributes are required ("S"). XmlSerializer writes INIZIO and LUNGHEZZA only
            // when their Specified flags are true, so those flags are set.
            var mappatura = new CATEGORIA_ELAB
            {
                CODCAT = codCategoria,
                SEPARATORE = "_",
                ITEMS = new[]
                {
                    new CATEGORIA_ELABITEM { INDICE = "0", ATTRIBUTI = new[] { new CATEGORIA_ELABITEMATTRIBUTO { CODCAMPO = NumCampo(codCategoria, "Cliente"), INIZIO = 0, INIZIOSpecified = true, LUNGHEZZA = 40, LUNGHEZZASpecified = true, OBBLIGATORIO = "S" } } },
                    new CATEGORIA_ELABITEM { INDICE = "1", ATTRIBUTI = new[] { new CATEGORIA_ELABITEMATTRIBUTO { CODCAMPO = NumCampo(codCategoria, "Anno"), INIZIO = 0, INIZIOSpecified = true, LUNGHEZZA = 4, LUNGHEZZASpecified = true, OBBLIGATORIO = "S" } } }
                }
            };
            // Written in the temp folder rather than the test's input folder, so the archiving run
            // never sees the mapping as a file to process; the callers delete it in finally.
            string file = Path.Combine(Path.GetTempPath(), "Mappatura_" + Guid.NewGuid().ToString("N") + ".xml");
            // The using block closes the writer, so the file is complete before its path is
            // returned.
            using (var scrittore = new StreamWriter(file)) new XmlSerializer(typeof(CATEGORIA_ELAB)).Serialize(scrittore, mappatura);
            return file;
        }

        private static string Valore(ClsDocumento documento, string campo)
        {
            // Single fails when the field is missing or appears more than once among the
            // document's values.
            return documento.ValoriCorpo.Single(v => v.CorpoCat.Nome == campo).Valore;
        }

        [Fact]
        public void IFileDellaCartellaSonoArchiviatiConGliAttributiDelNome()
        {
            database.EntraDopoIlLogin();
            int codCategoria = CreaCategoria("Massiva");
            string mappatura = ScriviMappatura(codCategoria);
            File.WriteAllText(Path.Combine(cartella, "Rossi_2023.txt"), "documento di Rossi");
            File.WriteAllText(Path.Combine(cartella, "Bianchi_2024.txt"), "documento di Bianchi");
            // ".doc" is not among the group's managed extensions, so this file tests the discard
            // path.
            File.WriteAllText(Path.Combine(cartella, "scartato.doc"), "estensione non gestita");
            try
            {
                string log;
                Assert.True(ClsArchiviazioneMassiva.ArchiviazioneMassiva(cartella, mappatura, codCategoria, false, false, false, out log));

                // Il log dell'elaborazione, nella cartella dei file
                Assert.Equal(Path.Combine(cartella, ClsArchiviazioneMassiva.C_NomeFileLog), log);
                // The log is read after the run has returned, and it must name the discarded file,
                // report the insert for Rossi and count two inserted files, one for each ".txt".
                string testoLog = File.ReadAllText(log);
                Assert.Contains("scartato.doc scartato", testoLog);
                Assert.True(testoLog.Contains("Elaborazione File:Rossi_2023.txt Inserimento effettuato."), testoLog);
                Assert.Contains("File Inseriti:2", testoLog);

                // I documenti della categoria, con gli attributi presi dal nome del file e il file nell'archivio
                List<int> documenti = ClsDocumento.GetAllListaDocumentiByCodDitta(codCategoria, DatabaseBatch.Ditta);
                // Exactly the two ".txt" files became documents of this category for the seeded
                // ditta.
                Assert.Equal(2, documenti.Count);
                var archiviati = documenti.Select(id => ClsDocumento.GetDocumentoById(codCategoria, id, false)).ToList();
                ClsDocumento rossi = archiviati.Single(d => Valore(d, "Cliente") == "Rossi");
                Assert.Equal("2023", Valore(rossi, "Anno"));
                Assert.Equal("Rossi_2023.txt", Valore(rossi, "NomeFileOriginale"));
                Assert.Equal("2024", Valore(archiviati.Single(d => Valore(d, "Cliente") == "Bianchi"), "Anno"));
                // The search goes through every subfolder of the archive and matches the stored
                // copy by its content.
                Assert.Contains(Directory.GetFiles(database.Archivio, "*", SearchOption.AllDirectories), f => File.ReadAllText(f) == "documento di Rossi");

                // Senza "mantieni file" gli originali archiviati lasciano la cartella
                Assert.False(File.Exists(Path.Combine(cartella, "Rossi_2023.txt")));
                // Files that are discarded stay in the folder, unlike the archived originals.
                Assert.True(File.Exists(Path.Combine(cartella, "scartato.doc")));
            }
            finally
            {
                // Only the mapping needs deleting here; the input folder goes in Dispose.
                File.Delete(mappatura);
            }
        }

        [Fact]
        public void IlBatchSenzaLicenzaNonArchiviaEScriveIlRifiutoNelLog()
        {
            database.EntraDopoIlLogin();
            int codCategoria = CreaCategoria("MassivaBatch");
            string mappatura = ScriviMappatura(codCategoria);
            File.WriteAllText(Path.Combine(cartella, "Verdi_2022.txt"), "documento di Verdi");
            // The settings XML is written into the input folder and points back at that same
            // folder, the mapping and the category; the log of the batch run is created beside it.
            string impostazioni = Path.Combine(cartella, "impostazioni.xml");
            var elab = new ELAB { LOGIN = DatabaseBatch.Utente, CODDITTABF = DatabaseBatch.Ditta, PATH = cartella, FILEMAPPA = mappatura, CODCAT = codCategoria, OPERAZIONESUESISTENTE = "N", ELIMINAORIGINALE = "N" };
            using (var scrittore = new StreamWriter(impostazioni)) new XmlSerializer(typeof(ELAB)).Serialize(scrittore, elab);
            try
            {
                // Come LanviRa.exe con un argomento: il log accanto all'XML, poi l'elaborazione batch
                string log = Path.Combine(cartella, ClsArchiviazioneMassiva.C_NomeFileLog);
                // The log must exist before the batch call, which writes its rejection into it.
                Assert.True(ClsGestioneMessaggi.CreateFileLog(log));
                bool cambioPassword = false;
                // The call returns nothing, so the outcome is checked through the log, the
                // document list and the files left in the folder.
                ClsArchiviazioneMassiva.ArchiviazioneMassivaBatch(impostazioni, false, ClsStrutture.enumTipoProvenienzaLog.BATCH, ref cambioPassword);

                Assert.Contains("Utente non abilitato.", File.ReadAllText(log));
                // No document was created, and the input file was not moved.
                Assert.Empty(ClsDocumento.GetAllListaDocumentiByCodDitta(codCategoria, DatabaseBatch.Ditta));
                Assert.True(File.Exists(Path.Combine(cartella, "Verdi_2022.txt")));
            }
            finally
            {
                File.Delete(mappatura);
            }
        }
    }
}
