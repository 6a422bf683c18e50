using System;
using System.Collections.Generic;

namespace VelnoZo
{
    /// <summary>
    /// Buffers diagnostic entries for one processing run in memory and writes them to the DIFF_log
    /// table in one batch. Call begin first, then any number of appendW/appendE/appendI, then
    /// commit. Every entry carries the numeric code in Esito and the formatted text in Note.
    /// </summary>
    public class clsGestione_Diff_Log : GestoreFramework.Cls_Base
    {
        /// <summary>
        /// Date of the run with the time part dropped, set by begin and copied into DataElab of
        /// every buffered entry. It is also the value printed in the failure message written by
        /// commit.
        /// </summary>
        private DateTime log_data;
        /// <summary>
        /// In-memory buffer of entries for the current run. It is null until begin runs, so any
        /// append call before begin throws NullReferenceException.
        /// </summary>
        private List<GestoreFramework.clsDiff_log> lDIFFlog;
        /// <summary>
        /// Row number within the run, reset to 1 by begin and increased once per row that commit
        /// turns into an insert command.
        /// </summary>
        private int _index;

        /// <summary>
        /// Warning codes. Each is a key into alert, and is what appendW stores in Esito.
        /// </summary>
        public const string W20 = "W20";
        public const string W25 = "W25";
        public const string W26 = "W26";
        /// <summary>
        /// Maps warning codes to message templates whose {0} placeholders are filled by appendW's
        /// args.
        /// </summary>
        public Dictionary<string, string> alert;

        /// <summary>
        /// Information codes. Each is a key into info, used by appendI and by begin/commit for the
        /// start, end and failure rows.
        /// </summary>
        public const string I1 = "I1";
        public const string I9 = "I9";
        public const string I31 = "I31";
        public const string I31A = "I31A";
        public const string I32A = "I32A";
        public const string I32B = "I32B";
        public const string I33 = "I33";
        /// <summary>
        /// Maps information codes to templates. For example, I31 with the argument "12" becomes
        /// "Sono stati collegati: 12 documenti".
        /// </summary>
        public Dictionary<string, string> info;

        /// <summary>
        /// Error codes. Each is a key into error, used by appendE.
        /// </summary>
        public const string E2 = "E2";
        public const string E3 = "E3";
        public const string E4 = "E4";
        public const string E5 = "E5";
        public const string E6 = "E6";
        public const string E7 = "E7";
        public const string E8 = "E8";
        public const string E9A = "E9A";
        public const string E9B = "E9B";
        public const string E10 = "E10";
        public const string E10A = "E10A";
        public const string E11 = "E11";
        public const string E12 = "E12";
        public const string E13 = "E13";
        public const string E14 = "E14";
        public const string E15 = "E15";
        public const string E16 = "E16";
        public const string E17 = "E17";
        public const string E18 = "E18";
        public const string E19 = "E19";
        public const string E21 = "E21";
        public const string E22 = "E22";
        public const string E23 = "E23";
        public const string E24 = "E24";
        public const string E26 = "E26";
        public const string E27 = "E27";
        public const string E27A = "E27A";
        public const string E28 = "E28";
        public const string E29 = "E29";
        public const string E30 = "E30";
        public const string E34 = "E34";
        public const string E35 = "E35";
        public const string E36 = "E36";
        public const string E37 = "E37";
        public const string E38 = "E38";
        public const string E39 = "E39";

        /// <summary>
        /// Maps error codes to templates with positional placeholders. Some use {0} to {3}, so
        /// callers must pass as many args as the highest index used.
        /// </summary>
        public Dictionary<string, string> error;

        public clsGestione_Diff_Log()
        {
            inizializeComponent();
        }

        /// <summary>
        /// Builds a new code-to-text map, for example to fill a filter list. An empty key labelled
        /// "&lt;Tutti&gt;" goes first, then each warning whose placeholders are filled with empty
        /// text: W25 becomes "Documento non presente in BF  ". Dictionary.Add throws if alert ever
        /// holds an empty key.
        /// </summary>
        public Dictionary<string, string> get_Alert()
        {
            Dictionary<string, string> lAlarm = new Dictionary<string, string>();
            lAlarm.Add("", "<Tutti>");
            foreach (KeyValuePair<string, string> di in alert)
            {
                lAlarm.Add(di.Key, string.Format(di.Value, ""));
            }

            return lAlarm;
        }

        /// <summary>
        /// Fills the three code-to-template dictionaries. The constructor calls it, so the maps
        /// exist before any append call. Adding the same code twice here would throw from
        /// Dictionary.Add.
        /// </summary>
        private void inizializeComponent()
        {
            string message = "";
            alert = new Dictionary<string, string>();

            alert.Add(W20, "Documenti Business non trovati");
            alert.Add(W25, "Documento non presente in BF {0} ");
            alert.Add(W26, "Anomalia collegamento : Documento con presenza multipla in BF:{0}");


            info = new Dictionary<string, string>();
            message = "Inizio elaborazione: {0} ";
            info.Add(I1, message);
            message = "Login= {0} ,        dataInizio={1}, dataFine={2},',   Oggetto={3}, TipiDocumento={4}";
            info.Add(I9, message);
            message = "Sono stati collegati: {0} documenti";
            info.Add(I31, message);
            message = " Non sono stati collegati: {0} documenti";
            info.Add(I31A, message);
            message = "Elaborazione terminata con successo";
            info.Add(I32A, message);
            message = "Elaborazione terminata con errori";
            info.Add(I32B, message);
            message = " Fine elaborazione: {0} ";
            info.Add(I33, message);

            error = new Dictionary<string, string>();
            message = "Parametro batch: {0} non è un numero";
            error.Add(E2, message);
            message = "Id schedula: {0} non definito sulla tabella di schedulazione";
            error.Add(E3, message);
            message = "Login non specificato per Id schedulazione: {0}";
            error.Add(E4, message);
            message = "Password non specificato per Id schedulazione: {0}";
            error.Add(E5, message);
            message = "DittaBF non specificata per Id schedula: {0}";
            error.Add(E6, message);
            message = "Elenco Tipi documento non specificato per Id schedulazione: {0} ";
            error.Add(E7, message);
            message = "Data inizio deve essere precendente alla data fine per Id schedulazione: {0}";
            error.Add(E8, message);
            message = "Data inizio non valida: {0}";
            error.Add(E9A, message);
            message = "Data fine non valida: {0}";
            error.Add(E9B, message);
            message = "DittaBF={0} inesistente ";
            error.Add(E10, message);
            message = "Tabella in datatabase alternativo non presente";
            error.Add(E10A, message);
            message = "Non esistono Oggetti Business";
            error.Add(E11, message);
            message = "Oggetto Business: {0} inesistente";
            error.Add(E12, message);
            message = "Nessuna delle ditte di Business File non è associata ad una ditta di Business";
            error.Add(E13, message);
            message = "DittaBF= {0} non associata ad una ditta di Business";
            error.Add(E14, message);
            message = "L'oggetto Business={0} non include i tipi di documento - {1} ";
            error.Add(E15, message);
            message = "Stringa di Connessione mancante per l'azienda Business= {0} associata alla dittaBF= {1}";
            error.Add(E16, message);
            message = "Password non corretta per la connessione con l'azienda Business= {0} dalla dittaBF={1} ";
            error.Add(E17, message);
            message = "Errore di connessione alla azienda Business= {0} dalla dittaBF={1} ";
            error.Add(E18, message);
            message = "Tabella= {0} inesistente nella ditta Business={1} associata alla DittaBF = {2} ";
            error.Add(E19, message);
            message = "Associazione mancante per Oggetti-Categorie: Azienda Business= {0} ', Oggetto Business={1} - {2} serie= {3} ";
            error.Add(E21, message);
            message = "Associazione mancante per CampiOggetti-CampiCategorie: Azienda Business={0} , Oggetto Business= {1} serie= {2} ";
            error.Add(E22, message);
            message = "Codice categoria non trovato nel db";
            error.Add(E23, message);
            message = "La Categoria non possiede nessun record per la dittaBF={1} ";
            error.Add(E24, message);

            message = "Anomalia collegamento : Documento con presenza multipla in BF!{0}";
            error.Add(E26, message);

            message = "Errore durante l'associazione del documento: Ditta BF= {0}, Tipo documento={1} --> Categoria= {2} (numero={3})";
            error.Add(E27, message);

            message = "Errore durante l'associazione del documento: Conto= {0}, Data Documento={1}  Numero partita= {2}";
            error.Add(E27A, message);

            message = "Associazione errata Documento BF: {0} associato ad un altro documento di Business";
            error.Add(E28, message);
            message = "Associazione errata, documento BF: Categoria={0} (numero={1}) con chiave business: Tipo documento={2}'  è associato a più documenti di Business diversi dalla chiave cercata";
            error.Add(E29, message);
            message = "Associazione errata, documento BF: Categoria={0} (numero= {1} ) con chaive business: Tipo documento={2}   è associato a più documenti di Business, fra quali la chiave cercata";
            error.Add(E30, message);
            message = "Errore durante login dell'utente: '{0}' sulla ditta BusinessFile: '{1}'";
            error.Add(E34, message);
            message = "Errore durante lettura dettaglio articoli.{0}";
            error.Add(E35, message);
            message = "Errore durante lettura dettaglio commesse.{0}";
            error.Add(E36, message);
            message = "Errore lettura dettaglio clienti/Fornitori.{0}";
            error.Add(E37, message);
            message = "Errore lettura dati registro.{0}";
            error.Add(E38, message);
        }

        /// <summary>
        /// Queues a warning entry and returns true once it is queued. A code missing from alert is
        /// stored with the code itself as Note and args ignored. Otherwise the template is
        /// formatted with args only when at least one is given, so templates keep their literal {0}
        /// when called with none.
        /// </summary>
        public bool appendW(string constAlert, string dittaBusiness, string utente, int codCategoria, string tipoElab, params string[] args)
        {
            string message = "";
            if (!alert.TryGetValue(constAlert, out message)) message = constAlert;
            else if (args.Length > 0) message = string.Format(message, args);


            GestoreFramework.clsDiff_log log = new GestoreFramework.clsDiff_log();

            log.DittaBusiness = dittaBusiness;
            log.CodCategoria = codCategoria;
            log.DataElab = log_data;
            log.Esito = constAlert;
            log.Note = message;
            log.TipoElab = tipoElab;
            log.Utente = utente;
            lDIFFlog.Add(log);


            return true;
        }

        /// <summary>
        /// Queues an error entry in the same way as appendW, except that string.Format is guarded.
        /// If formatting throws, the args are appended to the raw template instead.
        /// </summary>
        public bool appendE(string constErr, string dittaBusiness, string utente, int codCategoria, string tipoElab, params string[] args)
        {
            string message = "";
            if (!error.TryGetValue(constErr, out message)) message = constErr;
            else
            {
                // With no args the template is stored unformatted, placeholders included.
                if (args.Length > 0)
                {
                    // string.Format throws FormatException when a placeholder index is at or
                    // beyond the number of args. For example, a template with {1} and the single
                    // arg "7" reaches the catch.
                    try
                    {
                        message = string.Format(message, args);
                    }
                    catch
                    {
                        // Fallback: keep the unformatted template and append every argument to it
                        // with no separator. Template "Tabella= {0} ... DittaBF = {2} " with args
                        // "A","B" yields the template text followed by "AB".
                        foreach (string cosa in args)
                        {
                            message += cosa;
                        }
                    }
                }
            }


            GestoreFramework.clsDiff_log log = new GestoreFramework.clsDiff_log();

            log.DittaBusiness = dittaBusiness;
            log.CodCategoria = codCategoria;
            log.DataElab = log_data;
            log.Esito = constErr;
            log.Note = message;
            log.TipoElab = tipoElab;
            log.Utente = utente;
            lDIFFlog.Add(log);

            return true;
        }

        /// <summary>
        /// Queues an information entry and uses the same lookup and formatting rules as appendW.
        /// </summary>
        public bool appendI(string constInfo, string dittaBusiness, string utente, int codCategoria, string tipoElab, params string[] args)
        {
            string message = "";
            if (!info.TryGetValue(constInfo, out message)) message = constInfo;
            else if (args.Length > 0) message = string.Format(message, args);


            GestoreFramework.clsDiff_log log = new GestoreFramework.clsDiff_log();


            log.DittaBusiness = dittaBusiness;
            log.CodCategoria = codCategoria;
            log.DataElab = log_data;
            log.Esito = constInfo;
            log.Note = message;
            log.TipoElab = tipoElab;
            log.Utente = utente;
            lDIFFlog.Add(log);

            return true;
        }

        /// <summary>
        /// Starts a run by discarding any previous buffer and fixing log_data to today's date. The
        /// first entry queued is the I1 start message with the current date and time. Id_Elab is
        /// then taken from DB.DIFF_log.GetProgressivoDIFF_log and row numbering restarts at 1.
        /// </summary>
        public void begin(string dittaBusiness, string Utente, int codCategoria, string tipoElab)
        {
            lDIFFlog = new List<GestoreFramework.clsDiff_log>();
            log_data = DateTime.Now.Date;
            appendI(I1, dittaBusiness, Utente, codCategoria, tipoElab, DateTime.Now.ToString());

            //esecuzione della query
            Id_Elab = DB.DIFF_log.GetProgressivoDIFF_log();
            _index = 1;
        }

        /// <summary>
        /// Run identifier stamped on every row that commit inserts. Together with _index it numbers
        /// the rows of one run.
        /// </summary>
        public int Id_Elab { get; set; }

        /// <summary>
        /// Queues the I33 end message, converts every buffered entry into an insert command and
        /// hands them to TnetSql.ExecuteTransaction in one call. The result is true on success. Any
        /// exception in this sequence is swallowed and yields false.
        /// </summary>
        public bool commit(string dittaBusiness, string Utente, int codCategoria, string tipoElab)
        {
            TnetSqlCommandCollection sqls = null;
            bool isOk = false;
            try
            {
                // The end message is queued before the loop, so it is written as the last row of
                // the run.
                appendI(I33, dittaBusiness, Utente, codCategoria, tipoElab, DateTime.Now.ToString());
                sqls = new TnetSqlCommandCollection();

                foreach (GestoreFramework.clsDiff_log log in lDIFFlog)
                {
                    // Rows take Id_Elab and the running _index, so three buffered entries get
                    // indexes 1, 2 and 3, and _index ends at 4.
                    DB.DIFF_log row = new DB.DIFF_log(Id_Elab, _index, log.DataElab, log.TipoElab, log.Utente, log.Esito, log.Note, log.CodCategoria, log.DittaBusiness);
                    sqls.AddCommand(row.GetInsertCommand());
                    _index++;
                }

                TnetSql.ExecuteTransaction(sqls);
                isOk = true;
            }
            catch
            {
                isOk = false;
            }
            finally
            {
                // On failure the buffer is replaced by a list holding only the I32B message, and
                // that single row is written. Its index continues from wherever _index stopped:
                // after the example above it would be 4.
                if (!isOk)
                {
                    lDIFFlog = new List<GestoreFramework.clsDiff_log>();

                    //Elaborazione terminata con errori
                    appendI(I32B, dittaBusiness, Utente, codCategoria, tipoElab, log_data.ToString());
                    sqls = new TnetSqlCommandCollection();
                    foreach (GestoreFramework.clsDiff_log log in lDIFFlog)
                    {
                        DB.DIFF_log row = new DB.DIFF_log(Id_Elab, _index, log.DataElab, log.TipoElab, log.Utente, log.Esito, log.Note, log.CodCategoria, log.DittaBusiness);
                        sqls.AddCommand(row.GetInsertCommand());
                        _index++;
                    }
                    // A failure while writing the error row is swallowed too, so commit reports
                    // false instead of throwing.
                    try
                    {
                        TnetSql.ExecuteTransaction(sqls);
                    }
                    catch
                    {
                    }
                }
            }

            return isOk;
        }
    }
}
