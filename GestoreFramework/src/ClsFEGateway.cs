/*
 * Reads and writes local records of received electronic invoices and invoice batches, and looks up
 * outgoing invoices in the console. Each public static method makes its own database calls and
 * reports back through a bool result and an out or ref error string, which gets the exception text
 * on failure. An import first checks for duplicates with the Verifica methods, then gets
 * identifiers with the Leggi methods (a provider document id, a protocol number or a negative
 * local SDI id), and then stores rows with ScriviFatturaElettrImportata or ScriviLottoImportato.
 * Values put into hand-built SQL text go through EscapeSql, and name comparisons use a
 * case-sensitive collation.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using GestoreMessaggi;
using ZalvoLia;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Classe di gateway per accedere a fatture di business file in generale (non importate nè emesse)
    /// </summary>
    public class ClsFEGateway : Cls_Base
    {
        #region Attributi di classe
        private const string NomeClasse = "ClsFEGateway";
        #endregion

        #region Costruttori
        /// <summary>
        /// Passes the sender to the base class; apart from this constructor, the class holds only
        /// static members and a constant.
        /// </summary>
        public ClsFEGateway(object senderPerGestore)
            : base(senderPerGestore) { }
        #endregion

        #region Metodi di classe

        /// <summary>
        /// Builds one FE_FEPA_Fatture row from the arguments and inserts it; returns true on
        /// success, otherwise false with the exception text in err. The year and the position of
        /// the invoice inside its batch are narrowed to Int16. A value above 32767 raises an
        /// overflow, which lands in the catch and returns false before any command runs.
        /// </summary>
        public static bool ScriviFatturaElettrImportata(
                                     string dittabf, 
                                     string nomeFattura, 
                                     string nomeLottoRif,
                                     string idSdi, 
                                     string numFatt_perLotto, 
                                     int annoFatt_perLotto, 
                                     int posizFatt_perLotto,
                                     string codFisc, 
                                     string partIva, 
                                     string ragSoc, 
                                     string nome, 
                                     string cognome, 
                                     int contoBus, 
                                     string tipoDoc,
                                     string tipoDocBus, 
                                     string numDoc, 
                                     int numDocBus, 
                                     string serieBus, 
                                     DateTime dataDoc, 
                                     string numPar, 
                                     int numParBus, 
                                     string serieParBus, 
                                     DateTime dataPar, 
                                     decimal totale, 
                                     DateTime dataScarico, 
                                     string stato, 
                                     string flagAccettatoDaSdi,
                                     string fileName, 
                                     string versioneTracciato, 
                                     string note, 
                                     string idProvider, 
                                     string idDocProvider,
                                     int annoProtocollo, 
                                     int progrProtocollo, 
                                     DatiNotificheSdi notifica,
                                     out string err)
        {
            err = null;
            // All queued commands go to ExecuteTransaction together, and here the queue holds the
            // single insert.
            TnetSqlCommandCollection comandi = new TnetSqlCommandCollection();

            DB.FE_FEPA_Fatture fatturaElettr = new DB.FE_FEPA_Fatture();
            try
            {
                //Scrivo nella FE_FEPA_Fatture
                fatturaElettr.ie_nome_fattura = nomeFattura;
                fatturaElettr.ie_lotto_numFatt = numFatt_perLotto;
                fatturaElettr.ie_lotto_annoFatt = Convert.ToInt16(annoFatt_perLotto);
                fatturaElettr.ie_lotto_posizFatt = Convert.ToInt16(posizFatt_perLotto);

                fatturaElettr.dittabf = dittabf;
                // LeggiNuovoIdSdi hands out negative values for this column, below every negative
                // id already stored here or in FE_FEPA_Lotti.
                fatturaElettr.ie_id_sdi = idSdi;
                fatturaElettr.ie_codfisc = codFisc;
                fatturaElettr.ie_piva = partIva;
                fatturaElettr.ie_ragSoc = ragSoc;
                fatturaElettr.ie_nome = nome;
                fatturaElettr.ie_cognome = cognome;
                fatturaElettr.ie_contoBus = null;
                fatturaElettr.ie_tipoDoc = tipoDoc;
                fatturaElettr.ie_numDoc = numDoc;
                fatturaElettr.ie_tipoDocBus = null;
                fatturaElettr.ie_numDocBus = null;
                fatturaElettr.ie_serieBus = null;
                fatturaElettr.ie_dataDoc = dataDoc;
                fatturaElettr.ie_numPar = numPar;
                fatturaElettr.ie_numParBus = null;
                fatturaElettr.ie_serieParBus = null;
                fatturaElettr.ie_dataPar = dataPar;
                fatturaElettr.ie_totale = totale;
                // LeggiFattureScartate later returns this download date as the invoice's reception
                // date.
                fatturaElettr.ie_dataScarico = dataScarico;
                fatturaElettr.ie_stato = stato;
                fatturaElettr.ie_accettatoDaSdi = flagAccettatoDaSdi;
                fatturaElettr.ie_file_name = fileName;
                fatturaElettr.ie_versTracciato = versioneTracciato;
                fatturaElettr.ie_note = note;
                // LeggiNuovoIdDocProvider casts ie_id_doc_provider to int in SQL, so a non-numeric
                // value stored here makes that later query fail.
                fatturaElettr.ie_id_provider = idProvider;
                fatturaElettr.ie_id_doc_provider = idDocProvider;
                // LeggiNuovoProtocollo counts only rows where both the protocol year and the
                // progressive are non-zero.
                fatturaElettr.ie_anno_protocollo = annoProtocollo;
                fatturaElettr.ie_progr_protocollo = progrProtocollo;
                // EliminaFattElettrRicevuta uses this batch link to delete every invoice of the
                // same batch together with the batch row.
                fatturaElettr.ie_nome_lotto_rif = nomeLottoRif;

                //Mi salvo i comandi
                comandi.AddCommand(fatturaElettr.GetInsertCommand());

                //Eseguo i comandi
                TnetSql.ExecuteTransaction(comandi);

                return true;
            }
            catch (Exception ex)
            {
                // ToString keeps the exception type, message and stack trace, not only the
                // message.
                err = ex.ToString();
            }

            return false;
        }

        /// <summary>
        /// Verifica se la fattura sia stata già importata in Business File, in FE_FEPA_Fatture o in FE_FEPA_Lotti
        /// </summary>
        public static bool VerificaGiaImportataProvider( string dittabf, 
                                                string nomeFattura, 
                                                out bool bImportata,
                                                out string err)
        {
            // Returns true whenever both lookups ran, whether or not a match was found; bImportata
            // tells the caller which, and on a match err holds a readable message even though the
            // result is true. False means the query failed and err holds the exception text.
            err = null;
            bImportata = false;

            DataTable dt = null;
            try
            {
                if (bImportata == false)
                {
                    // The first lookup is scoped to the company and the exact file name; the
                    // collation makes the comparison case-sensitive, so ABC and abc count as
                    // different invoices.
                    dt = TnetSql.ExecuteReader("SELECT * FROM [FE_FEPA_Fatture] WHERE dittabf = '" + EscapeSql(dittabf) + "' AND ie_nome_fattura = '" + EscapeSql(nomeFattura) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        bImportata = true;
                        err = "La fattura " + nomeFattura + " risulta già importata";
                    }
                }

                if (bImportata == false)
                {
                    // The batch table is searched by name alone, with no company filter, and only
                    // when no single invoice matched.
                    dt = TnetSql.ExecuteReader("SELECT * FROM [FE_FEPA_Lotti] WHERE lo_nome_fattura = '" + EscapeSql(nomeFattura) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        bImportata = true;
                        err = "La fattura è un lotto " + nomeFattura + " e risulta già importata";
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Verifica se la fattura sia stata già importata in Business File, in FE_FEPA_Fatture o in FE_FEPA_Lotti
        /// </summary>
        public static bool VerificaGiaImportata(string dittabf,
                                                string nomeFattura, 
                                                int idSdi,
                                                out bool bImportata,
                                                out string err)
        {
            // Unlike VerificaGiaImportataProvider, this returns false when a match is found. False
            // with bImportata true means a duplicate; false with bImportata false means the lookup
            // failed and err holds the exception.
            err = null;
            bImportata = false;

            //Verifico se ho già importato la fattura 
            //Non è sufficiente il nome file perchè SDI rimanda lo stesso file più volte quindi devo cotrollare anche il suo id
            try
            {
                // Both name and SDI id must match: with file X stored under id 100, the same X
                // arriving with id 205 passes this check.
                DB.FE_FEPA_Fatture_Query qryFeFattura = new DB.FE_FEPA_Fatture_Query();
                qryFeFattura.AddWhereUguale("ie_nome_fattura", nomeFattura);
                qryFeFattura.AddWhereUguale("ie_id_sdi", idSdi);
                if (qryFeFattura.GetCollection().Count > 0)
                {
                    bImportata = true;
                    err = "La fattura " + nomeFattura + " risulta già importata";
                    return false;
                }

                // Batches are checked the same way on lo_nome_fattura and lo_idSdi, and only when
                // no single invoice matched.
                DB.FE_FEPA_Lotti_Query qryFeLotto = new DB.FE_FEPA_Lotti_Query();
                qryFeLotto.AddWhereUguale("lo_nome_fattura", nomeFattura);
                qryFeLotto.AddWhereUguale("lo_idSdi", idSdi);
                if (qryFeLotto.GetCollection().Count > 0)
                {
                    bImportata = true;
                    err = "La fattura è un lotto " + nomeFattura + " e risulta già importata";
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }

            return false;
        }

        /// <summary>
        /// Consente la verifica in BF se esiste il documento elettronico.
        /// </summary>
        public static  bool VerificaEsistenzaInBf(string dittabf,
                                                string nomeFattura,
                                                int codCateg,
                                                out bool isEsistente,
                                                out string err)
        {
            err = null;
            isEsistente = false;
            DataTable dt = null;
            try
            {
                string NomeCategoria = null;
                // The category code selects a TestataProspettiva row, and its description is
                // wrapped into a table name; for example, the description Acquisti gives
                // [P_Acquisti]. That table is then joined to FE_FEPA_Fatture on company code and
                // invoice name.
                dt = TnetSql.ExecuteReader("SELECT '[P_' + Descrizione + ']' AS NomeCategoria FROM TestataProspettiva WHERE Codice=" + codCateg);
                // With no category row the method still returns true and isEsistente stays false,
                // exactly as when the invoice is absent.
                if (dt != null && dt.Rows.Count > 0)
                {
                    NomeCategoria = dt.Rows[0]["NomeCategoria"].ToString();
                    // The WHERE clause filters on invoice name only; the join on CodiceDitta is
                    // what limits the match to rows whose company also appears in the category
                    // table.
                    dt = TnetSql.ExecuteReader("SELECT T1.ie_nome_fattura FROM FE_FEPA_Fatture T1 " +
                                                " INNER JOIN " + NomeCategoria + " T2 ON T1.dittabf = T2.CodiceDitta " +
                                                "    AND T1.ie_nome_fattura = T2.[E!Nome Fattura] COLLATE SQL_Latin1_General_CP1_CS_AS " +
                                                " WHERE t1.ie_nome_fattura = '" + EscapeSql(nomeFattura) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                    if (dt != null && dt.Rows.Count > 0)
                    {
                        isEsistente = true;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }



        /// <summary>
        /// Consente la verifica in BF se esiste il documento elettronico.
        /// </summary>
        public static bool VerificaEsistenzaFattElettrEmessa(string dittabf,
                                                        string nomeFattura,
                                                        out int idConsolle,
                                                        out bool importata,
                                                        out bool inviata,
                                                        out string err)
        {
            // Looks only at the first console row for the file name and company. Any row sets
            // importata and returns its id, and that row also counts as sent when either its SDI
            // state or its DocEasy state is set. err carries a message even when the result is
            // true, so callers must read importata and inviata, not err, to tell a match from a
            // failure.
            err = null;
            idConsolle = 0;
            importata = false;
            inviata = false;
            try
            {
                ClsFE_Consolle_Collection col = ClsFE_Consolle.GetByNomeFile(nomeFattura, dittabf);
                if (col != null && col.Count > 0)
                {
                    idConsolle = Convert.ToInt32(col[0].ID_Record);
                    err = "La fattura risulta già importata nella Consolle di Business File";
                    importata = true;
                    if (col[0].StatoSDI != null || col[0].StatoDocEasy != null)
                    {
                        // The second message replaces the first rather than appending to it.
                        err = "La fattura risulta già importata nella Consolle di Business File e inviata al provider";
                        inviata = true;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>
        /// Consente la scrittura del lotto ricevuto nell'apposita consolle in Business File.
        /// </summary>
        public static bool ScriviLottoImportato(string nomeFattura,
                                                int idSdi,
                                                byte[] streamFatturaFirmata,
                                                string fileName,
                                                string idProvider,
                                                string idDocProvider,
                                                string versioneTracciato,
                                                out string err)
        {
            // Stores a received batch as one FE_FEPA_Lotti row and then sets its signed file
            // bytes, both queued for the same ExecuteTransaction call.
            err = null;
            TnetSqlCommandCollection comandi = new TnetSqlCommandCollection();
            try
            {
                DB.FE_FEPA_Lotti feLotti = new DB.FE_FEPA_Lotti();
                feLotti.lo_nome_fattura = nomeFattura;
                // The SDI id is stored as text, and the update parameter below also sends it as
                // VarChar, so both sides compare as strings.
                feLotti.lo_idSdi = idSdi.ToString();
                feLotti.lo_versTracciato = versioneTracciato;
                feLotti.lo_file_name = fileName;

                feLotti.lo_id_provider = idProvider;
                feLotti.lo_id_doc_provider = idDocProvider;

                comandi.AddCommand(feLotti.GetInsertCommand());

                // The update finds the row just inserted by name and SDI id, so it has to come
                // after the insert in the command list.
                SqlCommand cmd = new SqlCommand("UPDATE FE_FEPA_Lotti SET lo_fatt_firm = @lo_fatt_firm "
                                                + "  WHERE lo_nome_fattura = @lo_nome_fattura "
                                                + "   AND lo_idSdi = @lo_idSdi");
                // The signed file bytes go in through a VarBinary parameter of this separate
                // update, not through the row object.
                cmd.Parameters.Add("@lo_fatt_firm", SqlDbType.VarBinary).Value = streamFatturaFirmata;
                cmd.Parameters.Add("@lo_nome_fattura", SqlDbType.VarChar).Value = nomeFattura;
                cmd.Parameters.Add("@lo_idSdi", SqlDbType.VarChar).Value = idSdi;

                comandi.AddCommand(cmd);
                TnetSql.ExecuteTransaction(comandi);

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>
        /// Legge il nuovo id del documento.
        /// </summary>
        public static bool LeggiNuovoIdDocProvider(string dittabf, string idProvider,
                                        out int idDocProvider,
                                        out string err)
        {
            // Returns the highest provider document id already stored for the company and
            // provider, not that value plus one; for example, stored ids 5 and 12 give 12. Null
            // ids count as 0 through ISNULL, and MAX over no rows yields NULL, which the DBNull
            // test leaves at 0.
            idDocProvider = 0;
            err = null;
            DataTable dt = null;
            try
            {
                dt = TnetSql.ExecuteReader("SELECT max(isnull(cast(ie_id_doc_provider as int),0)) as IdDocProvider "
                                            + "FROM [dbo].[FE_FEPA_Fatture] "
                                            + "WHERE dittabf = '" + EscapeSql(dittabf) + "' "
                                            + "AND ie_id_provider = '" + EscapeSql(idProvider) + "'");

                if (dt != null && dt.Rows.Count > 0)
                {
                    if (dt.Rows[0]["IdDocProvider"] != DBNull.Value)
                    {
                        idDocProvider = Convert.ToInt32(dt.Rows[0]["IdDocProvider"]);
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Legge i dati della fattura scartata
        /// </summary>
        public static bool LeggiFattureScartate( string dittabf,
                                                string nomeFattura,
                                                out int idSdi,
                                                out int annoProtocollo,
                                                out int progrProtocollo,
                                                out string piva,
                                                out DateTime dataRicezioneFattura,
                                                out string err)
        {
            // Reads the first FE_FEPA_Fatture row matching company and file name. Returns false
            // with err still null when no row matches, and false with the exception text when
            // something fails, so err tells the two apart. ie_id_sdi is converted to int, so a
            // stored id that is not a number ends in the catch.
            err = null;
            idSdi = 0;
            annoProtocollo = 0;
            progrProtocollo = 0;
            piva = null;
            dataRicezioneFattura = new DateTime();
            try
            {
                DB.FE_FEPA_Fatture_Query qryFeFattura = new DB.FE_FEPA_Fatture_Query();
                qryFeFattura.AddWhereUguale("dittabf", dittabf);
                qryFeFattura.AddWhereUguale("ie_nome_fattura", nomeFattura);
                DB.FE_FEPA_Fatture_Collection colFatt = qryFeFattura.GetCollection();
                if (colFatt.Count > 0)
                {
                    DB.FE_FEPA_Fatture fatt = colFatt[0];
                    if (fatt != null)
                    {
                        idSdi = Convert.ToInt32(fatt.ie_id_sdi);
                        annoProtocollo = fatt.NN_ie_anno_protocollo;
                        progrProtocollo = fatt.NN_ie_progr_protocollo;
                        piva = fatt.ie_piva;
                        // The reception date handed back is the stored download date,
                        // ie_dataScarico.
                        dataRicezioneFattura = fatt.NN_ie_dataScarico;
                    }
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;

        }

        /// <summary>
        /// Legge lo stato della fattura da Consolle
        /// </summary>
        public static bool LeggiStatoDocEasy(string dittabf,
                                            string nomeFattura,
                                            out string statoDocEasy,
                                            out string err)
        {
            // Uses only the first console row for file and company; false with err still null
            // means no row was found.
            err = null;
            statoDocEasy = null;
            try
            {
                ClsFE_Consolle_Collection colConsolle = ClsFE_Consolle.GetByNomeFile(nomeFattura, dittabf);
                if (colConsolle != null && colConsolle.Count > 0)
                {
                    // On a true result statoDocEasy can still be null when that row has no DocEasy
                    // state.
                    statoDocEasy = colConsolle[0].StatoDocEasy;
                    return true;
                }
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>
        /// Recupera l'elenco delle fatture elettroniche emesse e che possono essere analizzate dalla gestione aggiornamento stato fatture 
        /// </summary>
        public static bool LeggiFattElettEmesseAggiornareConsolle(string dittabf,
                                                            bool isPubbAmm,
                                                            bool elaboraTuttiStati,
                                                            out List<ClsFE_Consolle> fE_Consolle,
                                                            out string err)
        {
            err = null;
            fE_Consolle = new List<ClsFE_Consolle>();
            try
            {
                ClsFE_Consolle_Collection col = new ClsFE_Consolle_Collection();
                // When elaboraTuttiStati is set the wider console query runs and isPubbAmm is not
                // passed on; otherwise the query is narrowed by isPubbAmm.
                if (elaboraTuttiStati)
                {
                    col = ClsFE_Consolle.LeggiTutteFattureConsolleAggiornareStato(dittabf);
                }
                else
                {
                    col = ClsFE_Consolle.LeggiFattureConsolleAggiornareStato(dittabf, isPubbAmm);
                }

                // Only ID_Record and NomeFileOriginale are copied into fresh objects, so callers
                // must reload any other field they need.
                foreach(ClsFE_Consolle cls in col)
                {
                    fE_Consolle.Add(new ClsFE_Consolle()
                    {
                        ID_Record = cls.ID_Record,
                        NomeFileOriginale = cls.NomeFileOriginale
                    });
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }


        /// <summary>
        /// Legge il nuovo protocollo dell'anno indicato
        /// </summary>
        public static bool LeggiNuovoProtocollo(string dittabf, int anno,
                                        out int protocollo,
                                        out string err)
        {
            // The next protocol number for the company and year is the highest stored progressive
            // plus one; for example, 41 gives 42. Rows whose year or progressive is zero or null
            // are ignored.
            err = null;
            protocollo = 0;
            DataTable dt = null;
            try
            {
                dt = TnetSql.ExecuteReader(@"SELECT ie_anno_protocollo, max(ie_progr_protocollo) + 1 AS ie_progr_protocollo FROM FE_FEPA_Fatture WHERE  
                                                isnull(ie_anno_protocollo,0) <> 0 AND isnull(ie_progr_protocollo,0) <> 0 
                                                AND dittabf = '" + EscapeSql(dittabf) + @"'
                                                AND ie_anno_protocollo = " + anno
                                          + @"GROUP BY ie_anno_protocollo ");

                // With GROUP BY, a year that has no qualifying rows returns an empty table, and
                // that sends the method to the else branch, which starts the count at 1.
                if (dt != null && dt.Rows.Count > 0)
                {
                    protocollo = Convert.ToInt32(dt.Rows[0]["ie_progr_protocollo"]);
                }
                else
                {
                    protocollo = 1;
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Legge l'id sdi per la fattura da salvare.
        /// </summary>
        public static bool LeggiNuovoIdSdi(string dittabf,
                                        out int idSdi,
                                        out string err)
        {
            // Hands out locally generated SDI ids as negative numbers counting down from -1, below
            // every negative id in both FE_FEPA_Fatture and FE_FEPA_Lotti. With none stored it
            // gives -1; with -1 and -3 stored it gives -4. Neither table is filtered by company,
            // so one sequence serves all companies.
            idSdi = 0;
            err = null;
            DataTable dt = null;
            try
            {
                dt = TnetSql.ExecuteReader(
                                            "SELECT CASE " +
                                            "		WHEN COUNT(T.id_sdi) = 0 " +
                                            "			THEN - 1 " +
                                            "		ELSE (min(cast(T.id_sdi AS INT)) - 1) " +
                                            "		END AS id_sdi" +
                                            " FROM ( " +
                                            "	SELECT ie_id_sdi AS id_sdi " +
                                            "	    FROM FE_FEPA_Fatture " +
                                            "	    WHERE ie_id_sdi < 0 " +
                                            "	UNION ALL " +
                                            "	    SELECT lo_idSdi AS id_sdi " +
                                            "	    FROM FE_FEPA_Lotti " +
                                            "	    WHERE lo_idSdi < 0 " +
                                            "	) T ");

                // An aggregate without GROUP BY always returns exactly one row, so this branch
                // runs whenever the query succeeds.
                if (dt.Rows.Count > 0)
                {
                    idSdi = Convert.ToInt32(dt.Rows[0]["id_sdi"]);
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Elimina da consolle la fattura.
        /// </summary>
        public static bool EliminaFattElettrEmessaConsolle(int idConsolle, ref string err)
        {
            // err is a ref parameter: text already in it is kept and each outcome appends to it.
            // Returns false and leaves err unchanged when no console record has that id or its
            // ID_Record is null.
            try
            {
                ClsFE_Consolle cls = new ClsFE_Consolle();
                cls = cls.GetByPk(idConsolle);
                if (cls != null)
                {
                    if (cls.ID_Record != null)
                    {
                        string error = null;
                        // The console Delete receives two false flags as shown; its own error text
                        // comes back in error and is appended to err.
                        if (cls.Delete(false, false, ref error))
                        {
                            err = err + " La fattura è stata cancellata dalla Consolle di Business File";
                            return true;
                        }
                        else
                        {
                            err = err + " Errore nella cancellazione della fattura dalla Consolle di Business File: " + error;
                        }
                    }
                }

            }
            catch (Exception ex)
            {
                err = err + ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Consente l'eliminazione delle fatture o dei lotti ricevuti.
        /// </summary>
        public static bool EliminaFattElettrRicevuta(string nomeFattura, out bool isTrovata, out string err)
        {
            // Deletes a received invoice by file name, or its whole batch when the invoice belongs
            // to one. Returns true with isTrovata false when nothing matches.
            err = null;
            isTrovata = false;
            DataTable dt = null;
            string nomeLotto_Rif = null;
            try
            {
                // Everything from the first dot on is dropped, so IT01_ABC.xml.p7m is searched as
                // IT01_ABC; a name starting with a dot is left as it is.
                if (nomeFattura.IndexOf(".") > 0)
                {
                    nomeFattura = nomeFattura.Substring(0, nomeFattura.IndexOf("."));
                }
                dt = TnetSql.ExecuteReader("SELECT * FROM [FE_FEPA_Fatture] WHERE ie_nome_fattura = '" + EscapeSql(nomeFattura) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                if (dt != null && dt.Rows.Count > 0)
                {
                    // Only the first matching row decides. A database null reads as an empty
                    // string here and is treated as no batch.
                    nomeLotto_Rif = dt.Rows[0]["ie_nome_lotto_rif"].ToString();
                    if (string.IsNullOrEmpty(nomeLotto_Rif))
                    {
                        TnetSql.ExecuteNonQuery("DELETE FROM [FE_FEPA_Fatture] WHERE ie_nome_fattura = '" + EscapeSql(nomeFattura) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                    }
                    else
                    {
                        // Deleting by batch name removes every invoice of that batch, not only the
                        // requested one, and the next statement then removes the batch row itself.
                        TnetSql.ExecuteNonQuery("DELETE FROM [FE_FEPA_Fatture] WHERE ie_nome_lotto_rif = '" + EscapeSql(nomeLotto_Rif) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                        TnetSql.ExecuteNonQuery("DELETE FROM [FE_FEPA_Lotti] WHERE lo_nome_fattura = '" + EscapeSql(nomeLotto_Rif) + "' COLLATE SQL_Latin1_General_CP1_CS_AS");
                    }
                    isTrovata = true;
                }

                return true;
            }
            catch (Exception ex)
            {
                err = ex.ToString();
            }
            return false;
        }

        /// <summary>
        /// Raddoppia gli apici per l'uso del valore in una stringa SQL.
        /// </summary>
        private static string EscapeSql(string valore)
        {
            // Doubles each apostrophe so the value can sit inside a quoted SQL literal; for
            // example, l'anno becomes l''anno. Null stays null, and string concatenation then
            // turns it into the empty literal ''.
            return valore == null ? null : valore.Replace("'", "''");
        }

        #endregion
    }

    [Serializable]
    public class ClsFEGateway_Collection : List<ClsFEGateway>
    {
        /// <summary>
        /// Total row count for paging, held separately from the list's own Count and set by whoever
        /// fills the list.
        /// </summary>
        private int _totaleRighePerPaginazione = 0;

        public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }
    }
}
