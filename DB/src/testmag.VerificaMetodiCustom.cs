/*
 * Holds the column length limits for testmag's string fields and a set of static read helpers.
 * Verifica enforces the limits before an insert or update command is built, and GetLength reports
 * the same limits by column name, so the two lists must change together. The custom queries return
 * DataTables through TnetSql.ExecuteReaderBus for a given database id. They read document keys
 * from testmag, line data from movmag or movprb, or whole rows from testprb. GetByPk goes through
 * testmag_Query to return a single entity, and GetByDataReader turns a testmag command into a
 * testmag_Collection, reading an optional total-row column for paging.
 */
using System;
using System.Data;
using System.Data.Common;
using System.Data.SqlClient;
namespace DB
{
    /* ################################################################ */
    public partial class testmag : EntityGeneric
    {
        #region "metodi"
        /// <summary>
        /// Checks each length-limited string field in a fixed order and throws a plain Exception at
        /// the first field that is too long; the Italian message names the field and its limit.
        /// Null or empty strings are skipped, so emptiness is never rejected here. Values are not
        /// trimmed, and non-string fields are not examined.
        /// </summary>
        private void Verifica()
        {
            // codditt allows 12 characters: a 12-character value passes, and a 13-character one
            // throws before any later field is looked at.
            if (!(string.IsNullOrEmpty(_codditt)))
            {
                if (_codditt.Length > 12) throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_tipork)))
            {
                if (_tm_tipork.Length > 1) throw new Exception("Campo tm_tipork: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_serie)))
            {
                if (_tm_serie.Length > 1) throw new Exception("Campo tm_serie: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_riferim)))
            {
                if (_tm_riferim.Length > 50) throw new Exception("Campo tm_riferim: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flfatt)))
            {
                if (_tm_flfatt.Length > 1) throw new Exception("Campo tm_flfatt: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_alffat)))
            {
                if (_tm_alffat.Length > 1) throw new Exception("Campo tm_alffat: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_codport)))
            {
                if (_tm_codport.Length > 1) throw new Exception("Campo tm_codport: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_scorpo)))
            {
                if (_tm_scorpo.Length > 1) throw new Exception("Campo tm_scorpo: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_acuradi)))
            {
                if (_tm_acuradi.Length > 1) throw new Exception("Campo tm_acuradi: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_aspetto)))
            {
                if (_tm_aspetto.Length > 30) throw new Exception("Campo tm_aspetto: la lunghezza eccede i 30 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flprov)))
            {
                if (_tm_flprov.Length > 1) throw new Exception("Campo tm_flprov: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flcont)))
            {
                if (_tm_flcont.Length > 1) throw new Exception("Campo tm_flcont: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flagiva_1)))
            {
                if (_tm_flagiva_1.Length > 1) throw new Exception("Campo tm_flagiva_1: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flagiva_2)))
            {
                if (_tm_flagiva_2.Length > 1) throw new Exception("Campo tm_flagiva_2: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flagiva_3)))
            {
                if (_tm_flagiva_3.Length > 1) throw new Exception("Campo tm_flagiva_3: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flagiva_4)))
            {
                if (_tm_flagiva_4.Length > 1) throw new Exception("Campo tm_flagiva_4: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flagiva_5)))
            {
                if (_tm_flagiva_5.Length > 1) throw new Exception("Campo tm_flagiva_5: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flagiva_6)))
            {
                if (_tm_flagiva_6.Length > 1) throw new Exception("Campo tm_flagiva_6: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flagiva_7)))
            {
                if (_tm_flagiva_7.Length > 1) throw new Exception("Campo tm_flagiva_7: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flagiva_8)))
            {
                if (_tm_flagiva_8.Length > 1) throw new Exception("Campo tm_flagiva_8: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_alfpar)))
            {
                if (_tm_alfpar.Length > 1) throw new Exception("Campo tm_alfpar: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_porto)))
            {
                if (_tm_porto.Length > 1) throw new Exception("Campo tm_porto: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flspinc)))
            {
                if (_tm_flspinc.Length > 1) throw new Exception("Campo tm_flspinc: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flbolli)))
            {
                if (_tm_flbolli.Length > 1) throw new Exception("Campo tm_flbolli: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_proforma)))
            {
                if (_tm_proforma.Length > 1) throw new Exception("Campo tm_proforma: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flscdb)))
            {
                if (_tm_flscdb.Length > 1) throw new Exception("Campo tm_flscdb: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_fleleff)))
            {
                if (_tm_fleleff.Length > 1) throw new Exception("Campo tm_fleleff: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flelvuo)))
            {
                if (_tm_flelvuo.Length > 1) throw new Exception("Campo tm_flelvuo: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_tiporkfat)))
            {
                if (_tm_tiporkfat.Length > 1) throw new Exception("Campo tm_tiporkfat: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_subcommeca)))
            {
                if (_tm_subcommeca.Length > 2) throw new Exception("Campo tm_subcommeca: la lunghezza eccede i 2 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_vistato)))
            {
                if (_tm_vistato.Length > 1) throw new Exception("Campo tm_vistato: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_banc1)))
            {
                if (_tm_banc1.Length > 35) throw new Exception("Campo tm_banc1: la lunghezza eccede i 35 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_banc2)))
            {
                if (_tm_banc2.Length > 35) throw new Exception("Campo tm_banc2: la lunghezza eccede i 35 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_flevas)))
            {
                if (_tm_flevas.Length > 1) throw new Exception("Campo tm_flevas: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_andescr1)))
            {
                if (_tm_andescr1.Length > 30) throw new Exception("Campo tm_andescr1: la lunghezza eccede i 30 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_andescr2)))
            {
                if (_tm_andescr2.Length > 30) throw new Exception("Campo tm_andescr2: la lunghezza eccede i 30 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_anindir)))
            {
                if (_tm_anindir.Length > 35) throw new Exception("Campo tm_anindir: la lunghezza eccede i 35 caratteri consentiti");
            }
            // Each limit here must equal the one GetLength returns for the same column; for
            // example, tm_ancap is 5 in both.
            if (!(string.IsNullOrEmpty(_tm_ancap)))
            {
                if (_tm_ancap.Length > 5) throw new Exception("Campo tm_ancap: la lunghezza eccede i 5 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_ancitta)))
            {
                if (_tm_ancitta.Length > 28) throw new Exception("Campo tm_ancitta: la lunghezza eccede i 28 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_anprov)))
            {
                if (_tm_anprov.Length > 2) throw new Exception("Campo tm_anprov: la lunghezza eccede i 2 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_ancodfis)))
            {
                if (_tm_ancodfis.Length > 16) throw new Exception("Campo tm_ancodfis: la lunghezza eccede i 16 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_fattsep)))
            {
                if (_tm_fattsep.Length > 1) throw new Exception("Campo tm_fattsep: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_salriemrf)))
            {
                if (_tm_salriemrf.Length > 1) throw new Exception("Campo tm_salriemrf: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_salacceva)))
            {
                if (_tm_salacceva.Length > 1) throw new Exception("Campo tm_salacceva: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_opnome)))
            {
                if (_tm_opnome.Length > 20) throw new Exception("Campo tm_opnome: la lunghezza eccede i 20 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_autpag)))
            {
                if (_tm_autpag.Length > 1) throw new Exception("Campo tm_autpag: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!(string.IsNullOrEmpty(_tm_codcfam)))
            {
                if (_tm_codcfam.Length > 4) throw new Exception("Campo tm_codcfam: la lunghezza eccede i 4 caratteri consentiti");
            }
        }
        /// <summary>
        /// Returns the maximum length of a string column whose name matches exactly, compared
        /// case-sensitively and ordinally; for example, "tm_banc1" gives 35. Any other name gives
        /// -1, including a different casing such as "TM_BANC1", a column with no listed limit such
        /// as tm_anno, or null.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "codditt") return 12;
            if (campo == "tm_tipork") return 1;
            if (campo == "tm_serie") return 1;
            if (campo == "tm_riferim") return 50;
            if (campo == "tm_flfatt") return 1;
            if (campo == "tm_alffat") return 1;
            if (campo == "tm_codport") return 1;
            if (campo == "tm_scorpo") return 1;
            if (campo == "tm_acuradi") return 1;
            if (campo == "tm_aspetto") return 30;
            if (campo == "tm_flprov") return 1;
            if (campo == "tm_flcont") return 1;
            if (campo == "tm_flagiva_1") return 1;
            if (campo == "tm_flagiva_2") return 1;
            if (campo == "tm_flagiva_3") return 1;
            if (campo == "tm_flagiva_4") return 1;
            if (campo == "tm_flagiva_5") return 1;
            if (campo == "tm_flagiva_6") return 1;
            if (campo == "tm_flagiva_7") return 1;
            if (campo == "tm_flagiva_8") return 1;
            if (campo == "tm_alfpar") return 1;
            if (campo == "tm_porto") return 1;
            if (campo == "tm_flspinc") return 1;
            if (campo == "tm_flbolli") return 1;
            if (campo == "tm_proforma") return 1;
            if (campo == "tm_flscdb") return 1;
            if (campo == "tm_fleleff") return 1;
            if (campo == "tm_flelvuo") return 1;
            if (campo == "tm_tiporkfat") return 1;
            if (campo == "tm_subcommeca") return 2;
            if (campo == "tm_vistato") return 1;
            if (campo == "tm_banc1") return 35;
            if (campo == "tm_banc2") return 35;
            if (campo == "tm_flevas") return 1;
            if (campo == "tm_andescr1") return 30;
            if (campo == "tm_andescr2") return 30;
            if (campo == "tm_anindir") return 35;
            if (campo == "tm_ancap") return 5;
            if (campo == "tm_ancitta") return 28;
            if (campo == "tm_anprov") return 2;
            if (campo == "tm_ancodfis") return 16;
            if (campo == "tm_fattsep") return 1;
            if (campo == "tm_salriemrf") return 1;
            if (campo == "tm_salacceva") return 1;
            if (campo == "tm_opnome") return 20;
            if (campo == "tm_autpag") return 1;
            if (campo == "tm_codcfam") return 4;
            // -1 marks a name absent from the list above, which holds only the string columns that
            // Verifica checks.
            return -1;
        }
        #region "Metodi di GetBy..."
        #region "metodi custom"
        /// <summary>
        /// Lists, for one company, the distinct document keys (type, year, series, number) of the
        /// testmag rows whose tm_datregef and tm_numregef equal the given registration date and
        /// number. The query runs on the database chosen by idDb.
        /// </summary>
        public static System.Data.DataTable PrimaNota_GetDocumentiDiMagazzino(Object par_codditt, Object par_dataReg, Object par_numReg, string idDb)
        {
            string tsql = "SELECT DISTINCT tm_tipork, tm_anno, tm_serie, tm_numdoc\r\n" +
                            "FROM testmag\r\n" +
                            "WHERE codditt=@codditt\r\n" +
                                "AND tm_datregef=@pn_datreg\r\n" +
                                "AND tm_numregef=@pn_numreg";

            SqlCommand cmd = new SqlCommand {CommandText = tsql};
            // The parameters are typed explicitly and their values are passed through as objects,
            // so callers may pass DBNull.Value or boxed values. The date is sent as DateTime and
            // the registration number as Int.
            cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmd.Parameters.Add("@pn_datreg", SqlDbType.DateTime).Value = par_dataReg;
            cmd.Parameters.Add("@pn_numreg", SqlDbType.Int).Value = par_numReg;
            return TnetSql.ExecuteReaderBus(cmd, idDb);
        }

        // METODI
        public static System.Data.DataTable GetDistinctCommesse(Object par_codditt, Object par_tm_tipork, Object par_tm_anno, Object par_tm_serie, Object par_tm_numdoc, string idDb)
        {
            // Returns the distinct mm_commeca values, aliased ec_commeca, from one document's
            // lines. The query is built in pieces because the FROM table depends on the document
            // type. Each appended piece starts with a space, so the clauses stay separated even
            // where the previous piece has no trailing space.
            string tsql = "SELECT DISTINCT codditt, mm_commeca AS ec_commeca ";
            // Type W in either case (the value is upper-cased) reads lines from movprb, and every
            // other type reads from movmag; for example, "w" selects movprb and "B" selects
            // movmag. par_tm_tipork must not be null, because ToString is called on it.
            if (par_tm_tipork.ToString().ToUpper() != "W")
            {
                tsql += " " +
                            "FROM movmag ";
            }
            else
            {
                tsql += " " +
                        "FROM movprb ";
            }
            tsql += " " +
                    "WHERE codditt =@codditt " +
                    "   AND mm_tipork=@tm_tipork " +
                    "   AND mm_anno=@tm_anno " +
                    "   AND mm_serie=@tm_serie " +
                    "   AND mm_numdoc=@tm_numdoc";

            // All five key values are bound as parameters, so the type test above only picks the
            // table and never puts a caller value into the SQL text.
            SqlCommand cmd = new SqlCommand {CommandText = tsql};
            cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
            cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
            cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
            cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;
            return TnetSql.ExecuteReaderBus(cmd, idDb);
        }
        /// <summary>
        /// Follows the same pattern as GetDistinctCommesse but returns the distinct mm_codcena
        /// values, aliased ec_codcena, from one document's lines.
        /// </summary>
        public static System.Data.DataTable GetDistinctCentri(Object par_codditt, Object par_tm_tipork, Object par_tm_anno, Object par_tm_serie, Object par_tm_numdoc, string idDb)
        {
            string tsql = "SELECT DISTINCT codditt, mm_codcena AS ec_codcena ";
            if (par_tm_tipork.ToString().ToUpper() != "W")
            {
                tsql += " " +
                            "FROM movmag";
            }
            else
            {
                tsql += " " +
                        "FROM movprb ";
            }
            tsql += " " +
                    "WHERE codditt =@codditt " +
                    "   AND mm_tipork=@tm_tipork " +
                    "   AND mm_anno=@tm_anno " +
                    "   AND mm_serie=@tm_serie " +
                    "   AND mm_numdoc=@tm_numdoc";

            SqlCommand cmd = new SqlCommand {CommandText = tsql};
            cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
            cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
            cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
            cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;
            return TnetSql.ExecuteReaderBus(cmd, idDb);
        }
        /// <summary>
        /// Returns the distinct article codes mm_codart, aliased ec_codart, from one document's
        /// lines. Here each branch holds the whole statement instead of appending pieces, and the
        /// two differ only in the table name.
        /// </summary>
        public static System.Data.DataTable GetDistinctArticoli(Object par_codditt, Object par_tm_tipork, Object par_tm_anno, Object par_tm_serie, Object par_tm_numdoc, string idDb)
        {
            string tsql = "";
            if (par_tm_tipork.ToString().ToUpper() != "W")
            {
                tsql = "SELECT DISTINCT codditt, mm_codart AS ec_codart \r\n" +
                        "FROM movmag\r\n" +
                        "WHERE codditt=@codditt\r\n" +
                            "AND mm_tipork=@tm_tipork\r\n" +
                            "AND mm_anno=@tm_anno\r\n" +
                            "AND mm_serie=@tm_serie\r\n" +
                            "AND mm_numdoc=@tm_numdoc";
            }
            else
            {
                tsql = "SELECT DISTINCT codditt, mm_codart AS ec_codart \r\n" +
                        "FROM movprb\r\n" +
                        "WHERE codditt=@codditt\r\n" +
                            "AND mm_tipork=@tm_tipork\r\n" +
                            "AND mm_anno=@tm_anno\r\n" +
                            "AND mm_serie=@tm_serie\r\n" +
                            "AND mm_numdoc=@tm_numdoc";
            }
            SqlCommand cmd = new SqlCommand {CommandText = tsql};
            cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
            cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
            cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
            cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;
            return TnetSql.ExecuteReaderBus(cmd, idDb);
        }
        
        /// <summary>
        /// Reads every column of the testprb rows carrying the given five-part key. Unlike the
        /// other helpers, it never touches movmag or movprb and does not depend on the document
        /// type.
        /// </summary>
        public static System.Data.DataTable GetByNotePrelievo(Object par_codditt, Object par_tm_tipork, Object par_tm_anno, Object par_tm_serie, Object par_tm_numdoc, string idDb)
        {
            string tsql = "SELECT * FROM dbo.testprb\r\n" +
                            "WHERE codditt = @codditt\r\n" +
                                "AND tm_tipork = @tm_tipork\r\n" +
                                "AND tm_anno = @tm_anno\r\n" +
                                "AND tm_serie = @tm_serie\r\n" +
                                "AND tm_numdoc = @tm_numdoc";
            

            SqlCommand cmd = new SqlCommand { CommandText = tsql };
            cmd.Parameters.Add("@codditt", SqlDbType.VarChar).Value = par_codditt;
            cmd.Parameters.Add("@tm_tipork", SqlDbType.VarChar).Value = par_tm_tipork;
            cmd.Parameters.Add("@tm_anno", SqlDbType.Int).Value = par_tm_anno;
            cmd.Parameters.Add("@tm_serie", SqlDbType.VarChar).Value = par_tm_serie;
            cmd.Parameters.Add("@tm_numdoc", SqlDbType.Int).Value = par_tm_numdoc;
            return TnetSql.ExecuteReaderBus(cmd, idDb);
        }

        #endregion
        /// <summary>
        /// Looks up one record by its five-part key through testmag_Query and returns the first
        /// match, or null when none exists, so callers must check for null before use.
        /// </summary>
        public static testmag GetByPk(Object par_codditt, Object par_tm_tipork, Object par_tm_anno, Object par_tm_serie, Object par_tm_numdoc, string idDb)
        {
            testmag_Query myQuery = new testmag_Query();
            myQuery.AddWhereUguale("codditt", par_codditt);
            myQuery.AddWhereUguale("tm_tipork", par_tm_tipork);
            myQuery.AddWhereUguale("tm_anno", par_tm_anno);
            myQuery.AddWhereUguale("tm_serie", par_tm_serie);
            myQuery.AddWhereUguale("tm_numdoc", par_tm_numdoc);
            // GetCollection runs the query on the database named by idDb; if more than one row
            // matched, only the first in collection order is returned.
            testmag_Collection result = myQuery.GetCollection(idDb);
            if (result.Count > 0)
            {
                return result[0];
            }
            else
            {
                return null;
            }
        }
        /// <summary>
        /// Executes a caller-built command on a fresh connection for idDb and maps each row into a
        /// testmag_Collection with GetByReaderRow. The command's Connection is overwritten. After
        /// return it still refers to the closed and disposed connection, so reusing cmd needs a new
        /// connection.
        /// </summary>
        public static testmag_Collection GetByDataReader(SqlCommand cmd, string idDb)
        {
            testmag_Collection collectionResult = new testmag_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
            SqlDataReader reader = null;
            cmd.Connection = conn;
            conn.Open();
            // The flag limits the paging-total probe to the first row.
            bool bFirstRow = true;
            try
            {
                reader = cmd.ExecuteReader();
                while (reader.Read())
                {
                    if (bFirstRow)
                    {
                        // colonna virtuale 
                        bFirstRow = false;
                        try
                        {
                            // Reads the optional totaleRigheQuery column. If the command did not
                            // select it, or the value is not an Int32 (the unboxing cast needs
                            // exactly int, so a bigint fails), the empty catch leaves
                            // TotaleRighePerPaginazione unchanged and reading continues.
                            collectionResult.TotaleRighePerPaginazione = (int)reader["totaleRigheQuery"];
                        }
                        catch{}
                    }
                    collectionResult.Add(GetByReaderRow(reader));
                }
            }
            catch (SqlException sqlException)
            {
                // Errors are rethrown as a plain Exception with the same message and the original
                // as InnerException. A caller catching SqlException will not catch it at the top
                // level.
                throw new Exception(sqlException.Message, sqlException);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // Runs on success and failure alike: it closes the reader if one was opened, then
                // closes and disposes the connection, so the returned collection holds no open
                // database resources.
                if (reader != null && !reader.IsClosed) { reader.Close(); }
                conn.Close();
                conn.Dispose();
            }
            // An empty result set returns an empty collection, never null, unlike GetByPk.
            return collectionResult;
        }
	    #endregion
	    #endregion
    }
    /* ################################################################ */
} // fine namespace
