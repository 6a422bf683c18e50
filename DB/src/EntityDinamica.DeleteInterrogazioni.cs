/*
 * Builds and runs SQL Server statements against dynamic per-category tables named with a prefix
 * plus a stored description, and against fixed tables for lots, users, rights and schema metadata.
 * The private Get*Command builders produce a SqlCommand, and the public Delete* methods pass it to
 * TnetSql.ExecuteNonQuery. Header and structure records looked up by code give the table name and
 * columns. Filters come from CostruisciFiltri. Dynamic table and column names are bracketed after
 * EscapeIdentificatoreSql, and quoted literals go through EscapeApiciSql. Most readers catch every
 * exception and fall back to a default value, false or null, so callers cannot tell a missing row
 * from a failed query.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using Utility;
using System.Linq;
namespace DB
{
    public static partial class EntityDinamica
    {
        static SqlCommand GetUpdateCommandCategoria(int iCodice, List<ClsValoriCorpoCategoria> lstValori, List<ClsFiltroGenerico> lstFiltri)
        {
            SqlCommand cm = new SqlCommand();
            ClsStrutture.Prefisso prefisso = ClsStrutture.Prefisso.P_;
            TestataProspettiva tstProsp = TestataProspettiva.GetByPk(iCodice);
            if (tstProsp != null)
            {
                string strFiltro = String.Empty;
                string strCampi = string.Empty;
                foreach (var item in lstValori)
                {
                    SqlParameter pr;
                    // A null value is sent as DBNull so the column is set to NULL. A non-null
                    // value is typed by the operator type that Tipo derives from the structure's
                    // upper-cased type letter.
                    if (item.Valore == null)
                    {
                        string nomeParam = "@" + GetFormatParameterName(item.RecordStutturaProspettive.Nome);
                        pr = new SqlParameter(nomeParam, DBNull.Value);
                    }
                    else
                    {
                        string nomeParam = "@" + GetFormatParameterName(item.RecordStutturaProspettive.Nome);
                        pr = GetSqlParameter(Tipo.GetTipoOperatoreByLettera(item.RecordStutturaProspettive.Tipo.ToUpper()), nomeParam, item.Valore);
                    }
                    cm.Parameters.Add(pr);

                    // Each pass appends a trailing " ,". Two columns A and B give " [A] = @a , [B]
                    // = @b ,". The TrimEnd(',') below removes only the final comma, which leaves a
                    // valid SET list.
                    strCampi = strCampi + " [" + EscapeIdentificatoreSql(item.RecordStutturaProspettive.Nome) + "] = @" + GetFormatParameterName(item.RecordStutturaProspettive.Nome) + " ,";
                }
                foreach (ClsFiltroGenerico item in lstFiltri)
                {
                    if (item.Valore != null)
                    {
                        SqlParameter nuovoParametro = new SqlParameter("@" + GetFormatParameterName(item.NomeFiltro), item.Valore);
                        // A SqlCommand cannot hold two parameters with the same name. When a
                        // filter's formatted name matches one already added (a SET column or an
                        // earlier filter), only the first parameter is kept.
                        if (!cm.Parameters.Contains(nuovoParametro.ParameterName))
                        {
                            cm.Parameters.Add(nuovoParametro);
                        }
                    }
                }
                if (lstFiltri != null && lstFiltri.Count > 0)
                {
                    StrutturaProspettive.GetByCodice(iCodice);
                    strFiltro = CostruisciFiltri(lstFiltri, " AND ");
                }

                // strFiltro stays empty without filters, so the UPDATE then applies to every row
                // of the table.
                string strSql = " UPDATE [" + EscapeIdentificatoreSql(prefisso.ToString() + tstProsp.Descrizione) + "] SET " + strCampi.TrimEnd(',') + strFiltro;



                cm.CommandText = strSql;
            }
            return cm;
        }
        /// <summary>
        /// Deletes the rows of the named table whose instid equals the given value. instid is a
        /// long, so it is concatenated as a number, and the table name is escaped for brackets.
        /// </summary>
        static SqlCommand GetDeleteCommand(long instid, string nomeTabella)
        {
            SqlCommand cm = new SqlCommand();
            cm.CommandText = " DELETE [" + EscapeIdentificatoreSql(nomeTabella) + "] where instid = " + instid + " ";
            return cm;
        }
        /// <summary>
        /// Builds a DELETE for a base table, named with the P_table prefix rather than the category
        /// prefix P_. The table's field definitions are passed to CostruisciFiltri along with the
        /// filters.
        /// </summary>
        static SqlCommand GetDeleteCommandTabelleBase(int iCodice, List<ClsFiltroGenerico> lstFiltri)
        {
            SqlCommand cm = new SqlCommand();
            Tabelle tstProsp = Tabelle.GetByPk(iCodice);
            string strFiltro = string.Empty;
            if (tstProsp != null)
            {
                List<CampiTabella> lstCampi = CampiTabella.GetByCodice(iCodice);
                // With a null or empty filter list strFiltro stays empty, and the resulting DELETE
                // removes every row of the table.
                if (lstFiltri != null && lstFiltri.Count > 0)
                {
                    strFiltro = CostruisciFiltri(lstFiltri, " AND ", lstCampi);
                }

            }

            string sql = " DELETE [" + EscapeIdentificatoreSql(ClsStrutture.Prefisso.P_table.ToString() + tstProsp.Descrizione) + "]" + strFiltro + " ";
            cm.CommandText = sql;

            return cm;
        }
        /// <summary>
        /// Category counterpart of GetDeleteCommandTabelleBase. It uses prefix P_ and the
        /// TestataProspettiva header, and builds filters without the field list. Empty filters
        /// delete the whole table.
        /// </summary>
        static SqlCommand GetDeleteCommandCategorie(int iCodice, List<ClsFiltroGenerico> lstFiltri)
        {
            SqlCommand cm = new SqlCommand();
            ClsStrutture.Prefisso prefisso = ClsStrutture.Prefisso.P_;
            TestataProspettiva tstProsp = TestataProspettiva.GetByPk(iCodice);
            string strFiltro = string.Empty;
            if (tstProsp != null)
            {
                List<StrutturaProspettive> lstStuttura = StrutturaProspettive.GetByCodice(iCodice);
                if (lstFiltri != null && lstFiltri.Count > 0)
                {
                    strFiltro = CostruisciFiltri(lstFiltri, " AND ");
                }
            }

            string sql = " DELETE [" + EscapeIdentificatoreSql(prefisso.ToString() + tstProsp.Descrizione) + "]" + strFiltro + " ";
            cm.CommandText = sql;
            return cm;
        }

        /// <summary>
        /// Each Delete* wrapper only builds its command and returns whatever
        /// TnetSql.ExecuteNonQuery reports for it.
        /// </summary>
        public static int DeleteTabDinamicaTabBase(int iCodice, List<ClsFiltroGenerico> lstFiltri)
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommandTabelleBase(iCodice, lstFiltri));
        }

        public static int DeleteTabDinamicaCategorie(int iCodice, List<ClsFiltroGenerico> lstFiltri)
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommandCategorie(iCodice, lstFiltri));
        }
        public static int DeleteTabDinamica(long instid, string nomeTabella)
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand(instid, nomeTabella));
        }
        /// <summary>
        /// Tests existence by running SELECT COUNT(*) on the trimmed name. Any exception returns
        /// false, whether the table is missing or the query fails for another reason. The count
        /// itself is discarded.
        /// </summary>
        public static bool IsTabellaEsistente(string strNomeTabella)
        {
            try
            {
                strNomeTabella = strNomeTabella.Trim();
                int a = Convert.ToInt32(TnetSql.ExecuteReader("SELECT COUNT(*) FROM [" + EscapeIdentificatoreSql(strNomeTabella) + "]").Rows[0].Field<int>(0).ToString());
                return true;
            }
            catch (Exception Ex)
            {
                return false;
            }
        }
        /// <summary>
        /// Looks up the Codice of a row in Tabelle by exact Descrizione, with a null name sent as
        /// an empty string.
        /// </summary>
        public static long GetCodiceTabellaByNome(string nomeTabella)
        {
            SqlCommand cm = new SqlCommand("SELECT Codice FROM Tabelle WHERE Descrizione=@Descrizione");
            cm.Parameters.Add(new SqlParameter("@Descrizione", nomeTabella ?? string.Empty));
            try
            {
                DataTable Tabella = TnetSql.ExecuteReader(cm);
                if (Tabella.Rows.Count > 0)
                {
                    // The value is read as int and widened to long. A NULL or non-int Codice
                    // throws and is caught below, giving -1 just like a missing row.
                    return Convert.ToInt64(Tabella.Rows[0].Field<int>(0).ToString());
                }
                else
                {
                    return -1;
                }
            }
            catch (Exception)
            {
                return -1;

            }
        }
        /// <summary>
        /// Runs a single-value count query and returns the first cell. Any failure yields 0:
        /// execution errors, no row, or a NULL or non-int cell. That includes the empty string
        /// CreSqlPermessoIndirettoTabellaBase returns for users without groups.
        /// </summary>
        static private int GetPermessoIndirettoTabBase(string sql)
        {
            int a;
            try
            {
                DataTable Tabella = TnetSql.ExecuteReader(sql);
                a = Tabella.Rows[0].Field<int>(0);
                a = Convert.ToInt32(a.ToString());
            }
            catch (Exception Ex)
            {
                a = 0;

            }
            return a;
        }

        /// <summary>
        /// Counts structure rows of base table codiceTabBase that the company, and for
        /// non-administrators the user's groups, may read. A result of 0 covers both "no rows" and
        /// "query failed".
        /// </summary>
        public static int GetPermessoIndirettoTabBase(bool bIsAmministratore, string codiceDitta, string utente, int codiceTabBase)
        {
            string sql = CreSqlPermessoIndirettoTabellaBase(bIsAmministratore, codiceDitta, utente, codiceTabBase);
            return GetPermessoIndirettoTabBase(sql);
        }

        /// <summary>
        /// Composes the count query. Ditta rights (Tipo 'C', Lettura 'S') always apply. For
        /// non-administrators, the group rights join is added as well.
        /// </summary>
        static private string CreSqlPermessoIndirettoTabellaBase(bool bIsUtenteAmministratore, string codiceDitta, string utente, int codiceTabBase)
        {
            string sql = string.Empty;
            string gruppiUtente = string.Empty;

            // For non-administrators the group list must be obtained first. When
            // GetGruppiAppartenenzaUtente returns false, an empty SQL string is returned.
            if (!bIsUtenteAmministratore && !Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(utente, out gruppiUtente))
            {

                return sql;
            }

            sql = @"SELECT COUNT(*) FROM Tabelle T JOIN StrutturaProspettive SC ON T.Codice = SC.CodTabella ";
            if (!bIsUtenteAmministratore)
            {
                // gruppiUtente is inserted as-is inside IN (...), so it must already be a valid
                // SQL list as produced by GetGruppiAppartenenzaUtente.
                sql += "LEFT JOIN DirittiGruppi DG ON SC.CodScheda = DG.Codice AND DG.CodGruppo IN (" + gruppiUtente + ") AND DG.Tipo='C' AND DG.Lettura='S' ";
            }
            sql += @" JOIN DirittiDitta DD  ON SC.CodScheda = DD.Codice  WHERE T.Codice=" + codiceTabBase + " AND DD.Ditta='" + EscapeApiciSql(codiceDitta) + "' AND DD.Tipo='C' AND DD.Lettura='S'";
            if (!bIsUtenteAmministratore)
            {
                // The LEFT JOIN keeps schede without a matching group right with DG columns NULL.
                // This condition drops them, so only schede readable by at least one of the user's
                // groups are counted.
                sql += @" AND DG.CodGruppo IS NOT NULL";
            }

            return sql;
        }

        /// <summary>
        /// Doubles single quotes so a value can sit inside a '...' literal. For example, l'anno
        /// becomes l''anno. Null stays null, and concatenating null then adds nothing.
        /// </summary>
        static private string EscapeApiciSql(string valore)
        {
            return valore == null ? null : valore.Replace("'", "''");
        }

        /// <summary>
        /// Doubles closing brackets so a name can sit inside [ ... ]. For example, a]b becomes
        /// a]]b. Null stays null.
        /// </summary>
        static private string EscapeIdentificatoreSql(string nome)
        {
            return nome == null ? null : nome.Replace("]", "]]");
        }

        /// <summary>
        /// Counts lot body rows linked to the category whose lot header has the given state. A null
        /// state is sent as an empty string.
        /// </summary>
        public static int GetNumeroRecordAssociazioneLottoCategoria(int CodiceCategoria, string statoLottoFiltro, string CodiceDitta)
        {
            SqlCommand cm = new SqlCommand();
            string sql = "SELECT COUNT(*) FROM AS_Lotti_Corpo C JOIN AS_Lotti_Testata T ON C.CodLotto=T.Codice WHERE C.CodCategoria=" + CodiceCategoria + " AND T.Stato=@Stato";
            cm.Parameters.Add(new SqlParameter("@Stato", statoLottoFiltro ?? string.Empty));
            // An empty CodiceDitta means no company filter, so lots of every company are counted.
            if (!CodiceDitta.Equals(string.Empty))
            {
                sql = sql + " AND T.CodiceDitta=@CodiceDitta";
                cm.Parameters.Add(new SqlParameter("@CodiceDitta", CodiceDitta));
            }
            cm.CommandText = sql;

            // The query runs outside the try, so execution errors reach the caller. Only reading
            // the first cell falls back to 0.
            DataTable Tabella = TnetSql.ExecuteReader(cm);
            int a;
            try
            {
                a = Tabella.Rows[0].Field<int>(0);
                a = Convert.ToInt32(a.ToString());
            }
            catch (Exception)
            {
                a = 0;
            }
            return a;
        }

        /// <summary>
        /// Torna un datatable con PathFile e FirmaDigitale
        /// </summary>
        /// <param name="descrizioneCat"></param>
        /// <param name="codiceDitta"></param>
        /// <returns></returns>
        public static DataTable GetFileCollegatiACategoria(string descrizioneCat, string codiceDitta)
        {
            // Checking existence first makes a missing P_ table return null instead of throwing.
            if (IsTabellaEsistente("P_" + descrizioneCat))
            {
                // PathFile <> '' excludes both empty strings and NULL paths, because a comparison
                // with NULL is not true.
                SqlCommand cm = new SqlCommand("SELECT [PathFile],FirmaDigitale FROM [" + EscapeIdentificatoreSql("P_" + descrizioneCat) + "] WHERE [PathFile]<>'' AND CodiceDitta=@CodiceDitta");
                cm.Parameters.Add(new SqlParameter("@CodiceDitta", codiceDitta ?? string.Empty));
                return TnetSql.ExecuteReader(cm);
            }

            return null;
        }
        /// <summary>
        /// Reads the user's CartellaScollegati by login. The loop returns on its first row, so only
        /// the first match is used. A NULL column becomes an empty string through ToString while
        /// the result is still true.
        /// </summary>
        public static bool GetCartellaScollegatiByUtenteCorrente(string login, out string cartellaScollegati, out string errore)
        {
            errore = string.Empty;
            cartellaScollegati = string.Empty;
            SqlCommand cm = new SqlCommand("SELECT CartellaScollegati FROM Utenti WHERE Login=@Login");
            cm.Parameters.Add(new SqlParameter("@Login", login ?? string.Empty));
            DataTable dtLetto = TnetSql.ExecuteReader(cm);
            if (dtLetto.Rows.Count > 0)
            {
                foreach (DataRow rw in dtLetto.Rows)
                {
                    cartellaScollegati = rw["CartellaScollegati"].ToString();

                    return true;
                }
                return false;
            }
            else
            {
                errore = "ATTENZIONE: l'utente " + login + " non è più un utente valido.Contattare l'amministratore!";
                return false;
            }
        }
        /// <summary>
        /// Lists the primary key constraint columns of a table by joining the two
        /// INFORMATION_SCHEMA views on constraint name. It returns every column of both views, or
        /// null if the query throws.
        /// </summary>
        public static DataTable getKeyColumns(string TableName)
        {

            SqlCommand cm = new SqlCommand(" SELECT *  FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS tc  JOIN INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE ccu ON tc.CONSTRAINT_NAME = ccu.Constraint_name  WHERE tc.CONSTRAINT_TYPE = 'Primary Key'   and tc.table_name = @TableName");
            cm.Parameters.Add(new SqlParameter("@TableName", TableName ?? string.Empty));

            try
            {
                return TnetSql.ExecuteReader(cm);
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Same query as the overload above, but with the table name inlined as a quote-escaped
        /// literal. idDBalternativo is passed to TnetSql.ExecuteReader, which selects the database.
        /// It returns null on any exception.
        /// </summary>
        public static DataTable getKeyColumns(string TableName, string idDBalternativo)
        {

            string sqlK = " SELECT *  FROM INFORMATION_SCHEMA.TABLE_CONSTRAINTS tc  JOIN INFORMATION_SCHEMA.CONSTRAINT_COLUMN_USAGE ccu ON tc.CONSTRAINT_NAME = ccu.Constraint_name  WHERE tc.CONSTRAINT_TYPE = 'Primary Key'   and tc.table_name = '" + EscapeApiciSql(TableName) + "'";

            try
            {
                return TnetSql.ExecuteReader(sqlK, idDBalternativo);
            }
            catch (Exception)
            {
                return null;
            }
        }
        /// <summary>
        /// Returns the earliest nomeCampo value in the P_ category table. Only rows whose
        /// nomeCampoId appears as CodCampo in a matching lot are considered: lot state 'F', the
        /// given fiscal year, company and anagrafica, document type mapped to codTipoDocImpronta,
        /// and category codCategoria.
        /// </summary>
        public static DateTime GetDataInizioValiditaCategoriaInLottiDiUnaTipologiaImprontaInformatica(string nomeCategoria, string nomeCampo, string nomeCampoId,
            int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf,
            int codTipoDocImpronta, int codCategoria)
        {

            // Returned unchanged when nothing matches.
            DateTime data = new DateTime(1900, 1, 1);

            SqlCommand cm = new SqlCommand(@"SELECT MIN([" + EscapeIdentificatoreSql(nomeCampo) + @"]) FROM [" + EscapeIdentificatoreSql("P_" + nomeCategoria) + @"] WHERE [" + EscapeIdentificatoreSql(nomeCampoId) + @"] IN (SELECT DISTINCT CodCampo FROM AS_Lotti_Testata AS L_TESTA INNER JOIN AS_TipiDocumento_Testata AS TIP_DOC ON L_TESTA.TipoDocumento = TIP_DOC.Codice JOIN AS_Lotti_Corpo AS L_CORPO ON L_TESTA.Codice = L_CORPO.CodLotto WHERE L_TESTA.AnnoImpostaImprontaInf=@AnnoImpostaImprontaInf AND L_TESTA.CodiceDitta=@CodiceDitta AND L_TESTA.Stato='F' " +
                                                                                                                                                                                                                                                                                                                                                                                     @" AND L_TESTA.CodiceAnagraficaDittaImprontaInf=@CodiceAnagraficaDittaImprontaInf AND TIP_DOC.TipoDocImprontaInf=@TipoDocImprontaInf AND L_CORPO.CodCategoria=@CodCategoria)");
            SqlParameter pars = new SqlParameter("@AnnoImpostaImprontaInf", annoFiscale);
            pars.SqlDbType = SqlDbType.Int;
            cm.Parameters.Add(pars);
            pars = new SqlParameter("@CodiceDitta", codiceDitta);
            pars.SqlDbType = SqlDbType.VarChar;
            cm.Parameters.Add(pars);
            pars = new SqlParameter("@CodiceAnagraficaDittaImprontaInf", codAnagrafeDittaImprInf);
            pars.SqlDbType = SqlDbType.VarChar;
            cm.Parameters.Add(pars);
            pars = new SqlParameter("@CodCategoria", codCategoria);
            pars.SqlDbType = SqlDbType.Int;
            cm.Parameters.Add(pars);
            pars = new SqlParameter("@TipoDocImprontaInf", codTipoDocImpronta);
            pars.SqlDbType = SqlDbType.Int;
            cm.Parameters.Add(pars);

            DataTable tbl = TnetSql.ExecuteReader(cm);
            // MIN without GROUP BY always returns one row, holding NULL when no row matches. The
            // DBNull test, not the row count, is what keeps the 1900-01-01 default in that case.
            if (tbl != null && tbl.Rows.Count > 0 && tbl.Rows[0][0] != DBNull.Value)
            {
                data = Convert.ToDateTime(tbl.Rows[0][0]);
            }

            return data;

        }
        /// <summary>
        /// Mirror of the start-date query using MAX. The same lot conditions pick the rows, and the
        /// default is 2099-12-31 when the aggregate is NULL.
        /// </summary>
        public static DateTime GetDataFineValiditaCategoriaInLottiDiUnaTipologiaImprontaInformatica(string nomeCategoria, string nomeCampo, string nomeCampoId,
            int annoFiscale, string codiceDitta, string codAnagrafeDittaImprInf,
            int codTipoDocImpronta, int codCategoria)
        {

            DateTime data = new DateTime(2099, 12, 31);

            SqlCommand cm = new SqlCommand(@"SELECT MAX([" + EscapeIdentificatoreSql(nomeCampo) + @"]) FROM [" + EscapeIdentificatoreSql("P_" + nomeCategoria) + @"] WHERE [" + EscapeIdentificatoreSql(nomeCampoId) + @"] IN (SELECT DISTINCT CodCampo FROM AS_Lotti_Testata AS L_TESTA INNER JOIN AS_TipiDocumento_Testata AS TIP_DOC ON L_TESTA.TipoDocumento = TIP_DOC.Codice JOIN AS_Lotti_Corpo AS L_CORPO ON L_TESTA.Codice = L_CORPO.CodLotto WHERE L_TESTA.AnnoImpostaImprontaInf=@AnnoImpostaImprontaInf AND L_TESTA.CodiceDitta=@CodiceDitta AND L_TESTA.Stato='F' " +
                                                                                                                                                                                                                                                                                                                                                                                     @" AND L_TESTA.CodiceAnagraficaDittaImprontaInf=@CodiceAnagraficaDittaImprontaInf AND TIP_DOC.TipoDocImprontaInf=@TipoDocImprontaInf AND L_CORPO.CodCategoria=@CodCategoria)");
            SqlParameter pars = new SqlParameter("@AnnoImpostaImprontaInf", annoFiscale);
            pars.SqlDbType = SqlDbType.Int;
            cm.Parameters.Add(pars);
            pars = new SqlParameter("@CodiceDitta", codiceDitta);
            pars.SqlDbType = SqlDbType.VarChar;
            cm.Parameters.Add(pars);
            pars = new SqlParameter("@CodiceAnagraficaDittaImprontaInf", codAnagrafeDittaImprInf);
            pars.SqlDbType = SqlDbType.VarChar;
            cm.Parameters.Add(pars);
            pars = new SqlParameter("@CodCategoria", codCategoria);
            pars.SqlDbType = SqlDbType.Int;
            cm.Parameters.Add(pars);
            pars = new SqlParameter("@TipoDocImprontaInf", codTipoDocImpronta);
            pars.SqlDbType = SqlDbType.Int;
            cm.Parameters.Add(pars);

            DataTable tbl = TnetSql.ExecuteReader(cm);
            if (tbl != null && tbl.Rows.Count > 0 && tbl.Rows[0][0] != DBNull.Value)
            {
                data = Convert.ToDateTime(tbl.Rows[0][0]);
            }

            return data;

        }

        /// <summary>
        /// Collects PathFile and IdCampo from the category table as Documento items. It combines
        /// the caller's filters with mandatory company and last-revision filters. It returns false
        /// on any exception inside the try, leaving the list empty.
        /// </summary>
        public static bool GetPathFileByCategoria(string login, string codDitta, string AzinedaBusiness, int idCategoria, List<Utility.ClsFiltroGenerico> lstFiltri, bool btutti, bool bPrimo,  out List<Documento> strPathFile)
        {
            strPathFile = new List< Documento>();
            TestataProspettiva tstProsp = TestataProspettiva.GetByPk(idCategoria);
            StrutturaProspettive_Collection strProspettive = StrutturaProspettive.GetByCodice(idCategoria);
            string strSql = string.Empty;
            string strSqlF = "SELECT ";
            // Without btutti the query is limited to one row, and the ORDER BY below decides which
            // one.
            if (!btutti)
                strSqlF += " TOP 1 ";
            strSqlF += "PathFile,IdCampo";
            // The header is read outside the try, so an unknown idCategoria is not caught here.
            string strSqlT = "  FROM [" + EscapeIdentificatoreSql(ClsStrutture.Prefisso.P_.ToString() + tstProsp.Descrizione) + "]";
            string strFiltro = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                strFiltro = CostruisciFiltri(lstFiltri, "AND");
            }
            try
            {
                string strFiltroSup = "";
                List<Utility.ClsFiltroGenerico> Lstfiltri = new List<ClsFiltroGenerico>();
                // The company filter always uses the CodiceDitta column and the DittaBed value
                // mapped from codDitta and AzinedaBusiness. If the structure has no CodiceDitta
                // column, the null access throws and the method returns false.
                StrutturaProspettive stpCodDitta = strProspettive.Find(c => c.Nome.Equals("CodiceDitta"));
                Utility.ClsFiltroGenerico objFiltro = new Utility.ClsFiltroGenerico();
                objFiltro.NomeFiltro = stpCodDitta.Nome;
                objFiltro.Tipo = Tipo.GetTipoGenericByLettera("A");
                objFiltro.Operatore = "=";
                objFiltro.Valore = BUS_Ditte.GetByDittaBusiness(codDitta, AzinedaBusiness).DittaBed;
                Lstfiltri.Add(objFiltro);

                objFiltro = new Utility.ClsFiltroGenerico();
                // The "Ultima Revisione" = 'S' filter is added only when the category has such a
                // column, restricting results to the latest revision rows.
                StrutturaProspettive stpUltRev = strProspettive.Find(c => c.Nome == "Ultima Revisione");
                if (stpUltRev != null)
                {
                    objFiltro.NomeFiltro = stpUltRev.Nome;
                    objFiltro.Tipo = Tipo.GetTipoGenericByLettera(stpUltRev.Tipo);
                    objFiltro.Operatore = "=";
                    objFiltro.Valore = "S";
                    Lstfiltri.Add(objFiltro);
                }

                // CostruisciFiltri returns text containing WHERE. The caller's clause gets "WHERE
                // (" plus a closing ")", so an OR among its conditions stays grouped. The
                // mandatory clause has WHERE turned into AND and is appended, giving WHERE
                // (caller) AND mandatory.
                if (strFiltro != string.Empty)
                {
                    strFiltroSup = CostruisciFiltri(Lstfiltri, " AND ").Replace("WHERE", "AND");
                    strFiltro = strFiltro.Replace("WHERE", "WHERE (") + ")";
                    strFiltro = strFiltro + " " + strFiltroSup;
                }
                else
                {
                    strFiltro = CostruisciFiltri(Lstfiltri, " AND ");
                }

                strSql = strSqlF + strSqlT + strFiltro + " ";
                // Only with btutti false and bPrimo false is the order descending, so TOP 1
                // returns the most recently modified row, with the highest IdCampo breaking ties.
                // With bPrimo true it returns the oldest row. With btutti true, all rows come back
                // oldest first.
                if (!btutti && !bPrimo)
                {
                    strSql += " Order by DataUltimaModifica  DESC , IdCampo DESC";
                }
                else
                {
                    strSql += " Order by DataUltimaModifica   , IdCampo ";
                }


                DataTable dt = TnetSql.ExecuteReader(strSql);
                if (dt.Rows.Count > 0)
                {
                    // Column 1 (IdCampo) becomes idDocumento and column 0 (PathFile) becomes
                    // nomeFile. An empty result leaves the list empty but still returns true.
                    strPathFile = dt.AsEnumerable().Select(rw => new Documento()
                                                                            {
                                                                                idDocumento = Convert.ToInt32(rw[1]),
                                                                                nomeFile = Convert.ToString(rw[0]),
                                                                            }).ToList();
                    
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }

        /// <summary>
        /// Uses the same combined filters as GetPathFileByCategoria and returns DataUltimaModifica
        /// from the first row returned. It falls back to 1900-01-01 when no row matches or anything
        /// inside the try throws.
        /// </summary>
        public static DateTime GetDataULtMod(string login, string codDitta, string AzinedaBusiness, int idCategoria, List<Utility.ClsFiltroGenerico> lstFiltri)
        {
            DateTime dataModifica = DateTime.Parse("1900-01-01");
            TestataProspettiva tstProsp = TestataProspettiva.GetByPk(idCategoria);
            StrutturaProspettive_Collection strProspettive = StrutturaProspettive.GetByCodice(idCategoria);
            string strSqlF = "SELECT DataUltimaModifica";
            string strSqlT = "  FROM [" + EscapeIdentificatoreSql(ClsStrutture.Prefisso.P_.ToString() + tstProsp.Descrizione) + "]";
            string strFiltro = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                strFiltro = CostruisciFiltri(lstFiltri, "AND");
            }
            try
            {
                string strFiltroSup = "";
                List<Utility.ClsFiltroGenerico> Lstfiltri = new List<ClsFiltroGenerico>();
                StrutturaProspettive stpCodDitta = strProspettive.Find(c => c.Nome.Equals("CodiceDitta"));
                Utility.ClsFiltroGenerico objFiltro = new Utility.ClsFiltroGenerico();
                objFiltro.NomeFiltro = stpCodDitta.Nome;
                objFiltro.Tipo = Tipo.GetTipoGenericByLettera("A");
                objFiltro.Operatore = "=";
                objFiltro.Valore = BUS_Ditte.GetByDittaBusiness(codDitta, AzinedaBusiness).DittaBed;
                Lstfiltri.Add(objFiltro);

                objFiltro = new Utility.ClsFiltroGenerico();
                StrutturaProspettive stpUltRev = strProspettive.Find(c => c.Nome == "Ultima Revisione");
                if (stpUltRev != null)
                {
                    objFiltro.NomeFiltro = stpUltRev.Nome;
                    objFiltro.Tipo = Tipo.GetTipoGenericByLettera(stpUltRev.Tipo);
                    objFiltro.Operatore = "=";
                    objFiltro.Valore = "S";
                    Lstfiltri.Add(objFiltro);
                }

                if (strFiltro != string.Empty)
                {
                    strFiltroSup = CostruisciFiltri(Lstfiltri, " AND ").Replace("WHERE", "AND");
                    strFiltro = strFiltro.Replace("WHERE", "WHERE (") + ")";
                    strFiltro = strFiltro + " " + strFiltroSup;
                }
                else
                {
                    strFiltro = CostruisciFiltri(Lstfiltri, " AND ");
                }
                DataTable dt = TnetSql.ExecuteReader(strSqlF + strSqlT + strFiltro);
                if (dt.Rows.Count > 0)
                {
                    // The value goes through ToString and DateTime.Parse. A NULL cell gives an
                    // empty string, which fails to parse and is caught, yielding the default date.
                    dataModifica = DateTime.Parse(dt.Rows[0][0].ToString());
                    
                }
                
            }
            catch (Exception)
            {
                dataModifica = DateTime.Parse("1900-01-01");
            }
            return dataModifica;
        }

        /// <summary>
        /// Uses the same combined company and last-revision filters and returns the PathFile of the
        /// first row in ascending DataUltimaModifica order, that is, the oldest match. It returns
        /// true with an empty path when nothing matches, and false only on exception.
        /// </summary>
        public static bool setZipByCategoria(string login, string codDitta, string AzinedaBusiness, int idCategoria, List<Utility.ClsFiltroGenerico> lstFiltri, out string strPathFile)
        {
            strPathFile = "";
            TestataProspettiva tstProsp = TestataProspettiva.GetByPk(idCategoria);
            StrutturaProspettive_Collection strProspettive = StrutturaProspettive.GetByCodice(idCategoria);
            string strSqlF = "SELECT TOP 1 PathFile";
            string strSqlT = "  FROM [" + EscapeIdentificatoreSql(ClsStrutture.Prefisso.P_.ToString() + tstProsp.Descrizione) + "]";
            string strFiltro = string.Empty;
            if (lstFiltri != null && lstFiltri.Count > 0)
            {
                strFiltro = CostruisciFiltri(lstFiltri, "AND");
            }
            try
            {
                string strFiltroSup = "";
                List<Utility.ClsFiltroGenerico> Lstfiltri = new List<ClsFiltroGenerico>();
                StrutturaProspettive stpCodDitta = strProspettive.Find(c => c.Nome.Equals("CodiceDitta"));
                Utility.ClsFiltroGenerico objFiltro = new Utility.ClsFiltroGenerico();
                objFiltro.NomeFiltro = stpCodDitta.Nome;
                objFiltro.Tipo = Tipo.GetTipoGenericByLettera("A");
                objFiltro.Operatore = "=";
                objFiltro.Valore = BUS_Ditte.GetByDittaBusiness(codDitta, AzinedaBusiness).DittaBed;
                Lstfiltri.Add(objFiltro);

                objFiltro = new Utility.ClsFiltroGenerico();
                StrutturaProspettive stpUltRev = strProspettive.Find(c => c.Nome == "Ultima Revisione");
                if (stpUltRev != null)
                {
                    objFiltro.NomeFiltro = stpUltRev.Nome;
                    objFiltro.Tipo = Tipo.GetTipoGenericByLettera(stpUltRev.Tipo);
                    objFiltro.Operatore = "=";
                    objFiltro.Valore = "S";
                    Lstfiltri.Add(objFiltro);
                }

                if (strFiltro != string.Empty)
                {
                    strFiltroSup = CostruisciFiltri(Lstfiltri, " AND ").Replace("WHERE", "AND");
                    strFiltro = strFiltro.Replace("WHERE", "WHERE (") + ")";
                    strFiltro = strFiltro + " " + strFiltroSup;
                }
                else
                {
                    strFiltro = CostruisciFiltri(Lstfiltri, " AND ");
                }
                DataTable dt = TnetSql.ExecuteReader(strSqlF + strSqlT + strFiltro + " Order by DataUltimaModifica ");
                if (dt.Rows.Count > 0)
                {
                    strPathFile = dt.Rows[0][0].ToString();
                }
                return true;
            }
            catch (Exception)
            {
                return false;
            }
        }


        /// <summary>
        /// Loads digitally signed rows (FirmaDigitale 'S') whose certificate expiry is NULL or the
        /// sentinel 2099-12-31, the same date used as the open-ended default elsewhere here. On
        /// exception, Errore receives the exception text and the result is false.
        /// </summary>
        public static bool GetDocumentiFirmatiSenzaScadenzaCertificato(string NomeCategoria, ref DataTable dt, ref string Errore)
        {
            try
            {
                Boolean bRetVal = true;
                string strSqlT = "   [" + EscapeIdentificatoreSql(ClsStrutture.Prefisso.P_.ToString() + NomeCategoria) + "]";
                string strSqlinCondition = @" SELECT        PathFile,  IdCampo, CodiceDitta,  [Data scadenza certificato]  as dtScadenza FROM "
                                           + strSqlT +
                                           " WHERE        (FirmaDigitale = N'S') AND ([Data scadenza certificato] = CONVERT(DATETIME, '2099-12-31 00:00:00', 102) or [Data scadenza certificato]  is null)";

                dt = TnetSql.ExecuteReader(strSqlinCondition);


                return bRetVal;
            }
            catch (Exception EX)
            {
                Errore = EX.ToString();
                return false;
            }

        }


        /// <summary>
        /// Like the signed-documents query, but for rows with FirmaDigitale 'N' whose PathFile
        /// contains ".xml" anywhere, not only as the extension.
        /// </summary>
        public static bool GetDocumentiXmlFirmatiSenzaScadenzaCertificato(string NomeCategoria, ref DataTable dt, ref string Errore)
        {
            try
            {
                Boolean bRetVal = true;

                string strSqlT = "[" + EscapeIdentificatoreSql(ClsStrutture.Prefisso.P_.ToString() + NomeCategoria) + "]";
                string strSqlinCondition = " SELECT PathFile, IdCampo, CodiceDitta, [Data scadenza certificato] as dtScadenza " +
                                           " FROM " + strSqlT +
                                          " WHERE (FirmaDigitale=N'N') " +
                                            "   AND (" +
                                              "       [Data scadenza certificato] = CONVERT(DATETIME, '2099-12-31 00:00:00', 102)" +
                                              "        OR [Data scadenza certificato] IS NULL" +
                                            "        )" +
                                            "   AND CHARINDEX('.xml', PathFile) > 0";

                dt = TnetSql.ExecuteReader(strSqlinCondition);


                return bRetVal;
            }
            catch (Exception EX)
            {
                Errore = EX.ToString();
                return false;
            }

        }

        /// <summary>
        /// Sets the certificate expiry of the row identified by IdCampo and CodiceDitta, the pair
        /// returned by the two queries above. NomeCategoria is an object and is turned into text by
        /// concatenation.
        /// </summary>
        public static bool UpdateDataScadenzaCertificato(object CodiceDitta, object NomeCategoria, object IdCampo, object datascadenza, ref string Errore)
        {
            try
            {
                Boolean bRetVal = true;


                string strSqlT = "   [" + EscapeIdentificatoreSql(ClsStrutture.Prefisso.P_.ToString() + NomeCategoria) + "]";
                string strSqlCondition = "Update " + strSqlT + " set [Data scadenza certificato] =@datascadenza where IdCampo=@IdCampo and CodiceDitta=@CodiceDitta";


                SqlCommand cmd = new SqlCommand();
                cmd.CommandText = strSqlCondition;

                SqlParameter p = new SqlParameter("@datascadenza", datascadenza);
                p.SqlDbType = SqlDbType.DateTime;
                cmd.Parameters.Add(p);


                SqlParameter pCategoria = new SqlParameter("@IdCampo", IdCampo);
                pCategoria.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(pCategoria);

                SqlParameter pCodDitta = new SqlParameter("@CodiceDitta", CodiceDitta);
                pCodDitta.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pCodDitta);


                // The statement runs through ExecuteReader and its result is discarded. True is
                // returned even when no row matched, and false only when an exception occurs.
                TnetSql.ExecuteReader(cmd);


                return bRetVal;
            }
            catch (Exception EX)
            {
                Errore = EX.ToString();
                return false;
            }

        }


        /// <summary>
        /// Sets FirmaDigitale on the row matched by IdCampo and CodiceDitta, typed as Int and
        /// NVarChar. As with the expiry update, the outcome is true unless an exception puts its
        /// text into Errore.
        /// </summary>
        public static bool UpdateFlagFirmaDigitaleXml(object CodiceDitta, object NomeCategoria, object IdCampo, object firmaDigitale, ref string Errore)
        {
            try
            {
                Boolean bRetVal = true;


                string strSqlT = "[" + EscapeIdentificatoreSql(ClsStrutture.Prefisso.P_.ToString() + NomeCategoria) + "]";
                string strSqlCondition = "UPDATE " + strSqlT + " SET [FirmaDigitale]=@firmaDigitale WHERE IdCampo=@IdCampo and CodiceDitta=@CodiceDitta";

                SqlCommand cmd = new SqlCommand();
                cmd.CommandText = strSqlCondition;

                SqlParameter p = new SqlParameter("@firmaDigitale", firmaDigitale);
                p.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(p);

                SqlParameter pCategoria = new SqlParameter("@IdCampo", IdCampo);
                pCategoria.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(pCategoria);

                SqlParameter pCodDitta = new SqlParameter("@CodiceDitta", CodiceDitta);
                pCodDitta.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(pCodDitta);

                TnetSql.ExecuteReader(cmd);

                return bRetVal;
            }
            catch (Exception EX)
            {
                Errore = EX.ToString();
                return false;
            }
        }
    }

}
