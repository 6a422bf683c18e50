/*
 * Builds SQL text by string concatenation and runs it through TnetSql.ExecuteReader to read three
 * things: business documents, the links between business objects and archive categories, and the
 * state of saved documents. Two private helpers guard values spliced into queries. SqlText doubles
 * single quotes for text placed inside quotes, and SqlLiteralList accepts only a comma-separated
 * list of quoted strings or numbers. The link lookups first try the given series and then fall
 * back to rows with Serie '*'. All methods are static and share no state, and caught exceptions
 * are rethrown with the inner message appended to a routine label.
 */
using System;
using System.Collections.Generic;

using System.Data;
using System.Data.Sql;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
using Utility;

namespace AccessoDB.LinkDiff
{
    public class clsLD_Engine
    {
        public clsLD_Engine()
        {
        }

        /// <summary>
        /// Doubles every single quote so the value can sit between quotes in the SQL text; e.g.
        /// O'Neil becomes O''Neil. Null stays null, which concatenation then turns into an empty
        /// string.
        /// </summary>
        private static string SqlText(string value)
        {
            return value == null ? null : value.Replace("'", "''");
        }

        private static string SqlLiteralList(string value)
        {
            // One item is either a quoted string, optionally prefixed with N, where inner quotes
            // appear doubled, or a signed decimal number with an optional fraction and exponent,
            // such as -1.5e3 or .5.
            const string item = @"(?:N?'(?:[^']|'')*'|[-+]?(?:\d+(?:\.\d*)?|\.\d+)(?:[eE][-+]?\d+)?)";
            // The whole value must be blank or a series of items separated by commas, and \z
            // anchors the true end, so a trailing newline fails. E.g. "1, 'A', N'B''C'" passes
            // while "1)" throws ArgumentException. Null is returned unchanged.
            if (value != null && !Regex.IsMatch(value, @"^\s*(?:" + item + @"\s*(?:,\s*" + item + @"\s*)*)?\z"))
                throw new ArgumentException("Valore non valido: " + value);
            return value;
        }

        #region Dati Business
        /// <summary>
        /// Reads a company's business document rows from a table in the given company database,
        /// optionally filtered by document type and by a range on one search column, and ordered by
        /// that column. Column types from GetElencoCampiBUS decide how each value is quoted.
        /// </summary>
        public static DataTable get_DocBusiness(string codDittaBus, string tabellaBus, string campoTipoDoc, string valueTipoDoc, string campoRicerca,
                                                string ValueRicerca1, string ValueRicerca2, bool ammettiTipoDoc, string DBAzienda)
        {
            string sqlSearch = "";
            string sqlOrdine = "";

            foreach (DB.Campo dtrColumns_Bus in DB.DB_InfoBus.GetElencoCampiBUS(tabellaBus, DBAzienda))
            {
                // The type filter is added only when ammettiTipoDoc is true and the column appears
                // in the table's field list; if the column is absent, no type filter is added.
                if (ammettiTipoDoc && dtrColumns_Bus.Nome.Equals(campoTipoDoc))
                {
                    switch (dtrColumns_Bus.Tipo)
                    {
                        case "datetime":
                        case "varchar":
                        case "nvarchar":
                            // For text and date columns the value is wrapped in quotes before
                            // validation, so valueTipoDoc may itself be a list: A','B becomes
                            // 'A','B', giving IN ('A','B').
                            sqlSearch += " AND " + campoTipoDoc + " IN (" + SqlLiteralList("'" + valueTipoDoc + "'") + ")";
                            break;
                        default:
                            // For other types the value is taken as given, so it must already be a
                            // literal list such as 1,2.
                            sqlSearch += " AND " + campoTipoDoc + " IN (" + SqlLiteralList(valueTipoDoc) + ")";
                            break;
                    }
                }
                if (dtrColumns_Bus.Nome.Equals(campoRicerca))
                {
                    switch (dtrColumns_Bus.Tipo)
                    {
                        case "varchar":
                        case "nvarchar":
                            sqlSearch += " AND " + campoRicerca + " between '" + SqlText(ValueRicerca1) +
                                    "'  AND '" + SqlText(ValueRicerca2) + "'";
                            break;
                        case "datetime":
                            // Dates are parsed with Convert.ToDateTime under the current culture
                            // and written as yyyy-MM-dd, which drops the time. Text that does not
                            // parse throws FormatException.
                            sqlSearch += " AND " + campoRicerca + " between '" + Convert.ToDateTime(ValueRicerca1).ToString("yyyy-MM-dd") +
                                    "'  AND '" + Convert.ToDateTime(ValueRicerca2).ToString("yyyy-MM-dd") + "'";
                            break;
                        default:
                            // Other types insert the validated bounds unquoted; e.g. 10 and 20
                            // give "between 10 AND 20".
                            sqlSearch += " AND " + campoRicerca + " between " + SqlLiteralList(ValueRicerca1) +
                                        "  AND " + SqlLiteralList(ValueRicerca2) + "";
                            break;
                    }


                }
            }

            string sql = string.Empty;

            //costruisco la query corretta in base alla tabella su cui devo fare la ricerca
            if (tabellaBus.ToLower().Trim() == @"prinot")
            {
                // For prinot, ROW_NUMBER numbers each pn_datreg/pn_numreg group by pn_riga and
                // only number 1 is kept, so each registration yields one row; the extra xx_num
                // column appears in the result.
                sql = @"SELECT *
                            FROM
                            (
                                SELECT *,
                                      ROW_NUMBER() OVER(PARTITION BY pn_datreg, pn_numreg ORDER BY pn_riga ASC) AS xx_num
                                FROM " + tabellaBus + @"
                                WHERE codditt='" + SqlText(codDittaBus) + @"'
                            ) A
                            WHERE A.xx_num = 1";
            }
            else
            {
                sql = "SELECT * FROM [" + tabellaBus + "]  WHERE codditt = '" + SqlText(codDittaBus) + "'";
            }
            // sqlSearch starts with " AND", so it chains straight after the codditt condition.
            sql += " " + sqlSearch;

            //aggiungo l'order by eventuale
            sqlOrdine += campoRicerca;
            // ORDER BY is added whenever campoRicerca is non-empty, even when that column was not
            // found among the table fields.
            if (!String.IsNullOrEmpty(sqlOrdine))
                sql += " ORDER BY " + sqlOrdine;

            return TnetSql.ExecuteReader(sql, DBAzienda);
        }
        #endregion

        #region Link Oggetti Business-File
        /// <summary>
        /// Fills codCategoria with the categories linked to an object for a company and type. If
        /// nothing is found even with Serie '*', the list holds the single value -1 and the result
        /// is false.
        /// </summary>
        public static bool get_LinkOggettiCategorie(string codAzienda, string codOggetto, string tipologiaOggetto, string serie, out List<int> codCategoria)
        {
            try
            {
                codCategoria = new List<int>();
                string sql = "SELECT * From DIFF_LinkOggettiCategorie WHERE AziendaBusiness = '" + SqlText(codAzienda) + "' AND CodOggetto = '" + SqlText(codOggetto) + "' AND TipologiaOggetto = '" + SqlText(tipologiaOggetto) + "'";
                // An empty serie means no series filter, so the first query matches every series.
                if (!serie.Equals(""))
                    sql += " AND Serie = '" + SqlText(serie) + "'";
                DataTable dtbRiferimentoCategorie = TnetSql.ExecuteReader(sql);

                if (dtbRiferimentoCategorie.Rows.Count == 0)
                {
                    sql = "SELECT * From DIFF_LinkOggettiCategorie WHERE AziendaBusiness = '" + SqlText(codAzienda) + "' AND CodOggetto = '" + SqlText(codOggetto) + "' AND TipologiaOggetto = '" + SqlText(tipologiaOggetto) + "' AND Serie = '*'";
                    dtbRiferimentoCategorie = TnetSql.ExecuteReader(sql);
                    if (dtbRiferimentoCategorie.Rows.Count == 0)
                    {
                        codCategoria.Add(-1);
                        return false;
                    }
                }
                foreach (DataRow dtrCategorie in dtbRiferimentoCategorie.Rows)
                    codCategoria.Add((int)dtrCategorie["CodCategoria"]);
                return true;
            }
            catch (Exception ex)
            {
                // Any failure, including the cast, is rethrown as a new Exception that carries
                // only the original message.
                throw new Exception("Si è verificata la seguente eccezione nella routine LinkOggettiCategorie:" + ex.Message);
            }
        }
        /// <summary>
        /// Builds three comma-joined lists in matching order: business field names, archive field
        /// names and their types, for one object and category. For example, rows (NUM,Numero,N) and
        /// (DATA,Data,D) give "NUM,DATA", "Numero,Data" and "N,D".
        /// </summary>
        public static bool get_LinkCampiOggetto_CampiCategorie(string codAzienda, string codOggetto, string tipologiaOggetto, string serie, int codCategoria,
                                                               out string campiBusiness, out string campiBF, out string tipoCampi)
        {
            try
            {
                campiBusiness = "";
                campiBF = "";
                tipoCampi = "";
                string virgola = "";
                string sql = "SELECT DIFF_Link_CampiOggetto_CampiCategoria.NomeCampoBus, StrutturaProspettive.Nome, StrutturaProspettive.Tipo " +
                           "FROM DIFF_Link_CampiOggetto_CampiCategoria INNER JOIN StrutturaProspettive ON StrutturaProspettive.NumCampo = DIFF_Link_CampiOggetto_CampiCategoria.CodiceCampoBed AND StrutturaProspettive.CodScheda = DIFF_Link_CampiOggetto_CampiCategoria.codCategoria WHERE AziendaBusiness = '" + SqlText(codAzienda) + "' AND CodOggetto = '" + SqlText(codOggetto) + "' AND TipologiaOggetto = '" + SqlText(tipologiaOggetto) + "' " +
                            "AND codCategoria = " + codCategoria;
                if (!serie.Equals(""))
                    sql += " AND Serie = '" + SqlText(serie) + "'";

                DataTable dtbRiferimentoCampi = TnetSql.ExecuteReader(sql);
                // The Serie '*' fallback also runs when serie is empty and the first query found
                // no rows.
                if (dtbRiferimentoCampi.Rows.Count == 0)
                {
                    dtbRiferimentoCampi = new DataTable();
                    sql = "SELECT DIFF_Link_CampiOggetto_CampiCategoria.NomeCampoBus, StrutturaProspettive.Nome, StrutturaProspettive.Tipo " +
                          "FROM DIFF_Link_CampiOggetto_CampiCategoria INNER JOIN StrutturaProspettive ON StrutturaProspettive.NumCampo = DIFF_Link_CampiOggetto_CampiCategoria.CodiceCampoBed AND StrutturaProspettive.CodScheda = DIFF_Link_CampiOggetto_CampiCategoria.codCategoria WHERE AziendaBusiness = '" + SqlText(codAzienda) + "' AND CodOggetto = '" + SqlText(codOggetto) + "' AND TipologiaOggetto = '" + SqlText(tipologiaOggetto) + "' " +
                          "AND Serie = '*' AND codCategoria = " + codCategoria;
                    dtbRiferimentoCampi = TnetSql.ExecuteReader(sql);
                }
                // Returning false leaves all three out strings empty.
                if (dtbRiferimentoCampi.Rows.Count == 0)
                    return false;
                
                foreach (DataRow dtrCampi in dtbRiferimentoCampi.Rows)
                {
                    campiBusiness += virgola + dtrCampi["NomeCampoBus"].ToString();
                    campiBF += virgola + dtrCampi["Nome"].ToString();
                    tipoCampi += virgola + dtrCampi["Tipo"].ToString();
                    // The separator is turned on only after campiBusiness holds non-blank text, so
                    // rows with an empty business name that come before the first named one add no
                    // leading commas.
                    if (!campiBusiness.Trim().Equals(""))
                        virgola = ",";
                }
                return true;
            }
            catch (Exception ex)
            {
                throw new Exception("Si è verificata la seguente eccezione nella routine LinkOggettiCategorie:" + ex.Message);
            }
        }
        #endregion

        #region Certificazione analogica
        /// <summary>
        /// Looks up a category description by code and returns it, together with the archive table
        /// name made by prefixing Prefisso.BF_. codErr is "23" when the category is missing and
        /// "24" when the count query returns no row.
        /// </summary>
        public static bool Get_TabellaDocBF(string dittaBusFile, int codCategoria, out string nomeCategoria, out string NomeTable, out string codErr)
        {
            nomeCategoria = "";
            NomeTable = "";
            codErr = "";
            try
            {
                DataTable oTableBF = TnetSql.ExecuteReader("SELECT Descrizione FROM TestataProspettiva WHERE Codice = " + codCategoria);
                
                if (oTableBF.Rows.Count == 0)
                {
                    codErr = "23";
                    return false;
                }

                string strNomeCategoria = "";
                // If several rows come back, the last description wins.
                foreach (DataRow dtrDati in oTableBF.Rows)
                    strNomeCategoria = dtrDati[0].ToString();

                oTableBF = TnetSql.ExecuteReader("SELECT COUNT(*)  FROM [" + Utility.ClsStrutture.Prefisso.BF_ + strNomeCategoria + "]  WHERE CodiceDitta = '" + SqlText(dittaBusFile) + "'");
                if (oTableBF.Rows.Count == 0)
                {
                    codErr = "24";
                    return false;
                }

                nomeCategoria = strNomeCategoria;
                NomeTable = Utility.ClsStrutture.Prefisso.BF_ + nomeCategoria;
                return true;
            }
            catch (Exception ex)
            {
                throw new Exception("Get_TabellaDocBF()" + ex.Message);
            }
        }
        public static DataTable Get_DocBF(string TableNameBF, string strKeySearch)
        {
            try
            {
                // strKeySearch follows WHERE with no space added, so it must begin with a space or
                // an opening parenthesis.
                return TnetSql.ExecuteReader("SELECT * From [" + TableNameBF + "] WHERE" + strKeySearch);
            }
            catch (Exception ex)
            {
                throw new Exception("Get_TabellaDocBF()" + ex.Message);
            }
        }
        /// <summary>
        /// Returns true when at least one saved-document row matches the category, the record key
        /// and the caller's condition StringSql, which is appended as raw SQL.
        /// </summary>
        public static bool get_EsistenzaSuArchivioBF(string StringSql, string codOggetto, long codCategoria, long idCampo)
        {
            try
            {
                DataTable oTable = TnetSql.ExecuteReader("SELECT Count(*) As nRecord FROM BUS_SalvataggioDoc WHERE CodiceCategoria = " + codCategoria +
                                                    " AND ChiaveRecordCategoria = " + idCampo + " AND " + StringSql);
                // An empty result and a zero count both give false.
                if (oTable.Rows.Count == 0 || Convert.ToInt32(oTable.Rows[0]["nRecord"]) == 0) return false;
                return true;
            }
            catch (Exception ex)
            {
                throw new Exception("Get_TabellaDocBF()" + ex.Message);
            }
        }

        /// <summary>
        /// Classifies a business document against saved records for one category and record key.
        /// The codes are 1 (replacement), 2 (single group already matched), 3 (association) and 4
        /// (already associated). The counts are grouped by groupBy, so Rows.Count is the number of
        /// groups.
        /// </summary>
        public static int set_NAssocSuArchivioBF(string chiaveRicerca, string chiaveNull, string groupBy, string codOggetto, int codCategoria,
                                                   long idCampo, DataRow dtrDocBus, string AziendaBusiness)
        {
            try
            {
                // The company condition is added only to the search key, so the first count spans
                // all companies.
                chiaveRicerca = chiaveRicerca + " AND AziendaBusiness='" + SqlText(AziendaBusiness) + "'";
                DataTable oTable = TnetSql.ExecuteReader("SELECT Count(*) As nRecord FROM BUS_SalvataggioDoc WHERE CodiceCategoria = " + codCategoria + " AND ChiaveRecordCategoria = " + idCampo + " AND " + chiaveNull + " GROUP BY " + groupBy);
                //posso ritornare solo più sostituire e 
                if (oTable.Rows.Count == 1)
                {
                    // With exactly one group, the result is 1 if the search key matches no group
                    // and 2 if it does.
                    if (TnetSql.ExecuteReader("SELECT Count(*) As nRecord FROM BUS_SalvataggioDoc WHERE CodiceCategoria = " + codCategoria + " AND ChiaveRecordCategoria = " + idCampo + " AND " + chiaveNull + " AND " + chiaveRicerca + " GROUP BY " + groupBy).Rows.Count == 0)
                        return 1; //sostituzione
                    return 2;
                }

                string SQL = "SELECT Count(*) As nRecord FROM BUS_SalvataggioDoc WHERE CodiceCategoria = " + codCategoria +
                           " AND ChiaveRecordCategoria = " + idCampo + " AND " + chiaveNull + " AND " + chiaveRicerca + " GROUP BY " + groupBy;
                TnetSql.ExecuteReader(SQL);

                // With zero or several groups, the result is 3 if the search key matches no group
                // and 4 if it does.
                oTable = TnetSql.ExecuteReader(SQL);
                if (oTable.Rows.Count == 0)
                    return 3; // Associazione

                return 4; //record già associato
            }

            catch (Exception ex)
            {
                throw new Exception("Get_TabellaDocBF()" + ex.Message);
            }
        }
        #endregion
    }
}
