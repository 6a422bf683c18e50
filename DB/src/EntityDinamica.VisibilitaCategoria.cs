/*
 * Builds and runs SQL for a category's per-user visibility rules and for reading and creating the
 * physical category tables. Two private builders read UTENTEVISIBILITA rows, either for the groups
 * a login belongs to or for the login itself and the '*' wildcard user. Each row goes through
 * PreparaFiltro, and rows that share a key are chained with AND inside parentheses, with the
 * groups joined by OR into a WHERE fragment. ChekPermessiInsert tests candidate values against the
 * fragment from EstraiWhereVisibilitaEstesa through a one-row derived table. The read methods load
 * the category header and structure, then query the table named by the CategorieProspettive prefix
 * plus QuotaNome of the header's Descrizione. CreaNuovaCategoriaOld queues its inserts, the CREATE
 * TABLE and the rights rows into one command collection and executes them as a single transaction.
 */
using Utility;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public static partial class EntityDinamica
    {
        /// <summary>
        /// Returns a WHERE fragment built from the visibility rules of every group the login
        /// belongs to. Rows come back ordered by CodGruppo, then Ordinamento. Each run of rows with
        /// the same pair becomes one parenthesised AND group, and the groups are joined with OR.
        /// Example: group G rows with Ordinamento 1 (condition A), 1 (B) and 2 (C) give " ( A AND
        /// B) OR ( C)". The result is "" when no row matches or anything throws.
        /// </summary>
        private static string EstraiWhereVisibilitaUtenteByGruppo(string login, int idCategoria, bool bFiltraPermessi, ClsStrutture.enumPermessi sPermesso)
        {
            try
            {
                // Accumulates the OR-joined groups; it stays "" when no rule applies, so callers
                // receive an empty fragment rather than null.
                string sReturn = "";


                // The join with Gruppi_AssociazioneUtenti keeps only rules of groups the login
                // belongs to. The join with strutturaprospettive supplies the field name (nomeF)
                // and type letter (TipoF) for each rule's Codcampo. idCategoria is an int
                // concatenated into the text, while the login travels as the @login parameter.
                string str = " SELECT      [UTENTEVISIBILITA].[CodGruppo], [VALOREATTRIBUTO] ,[Operatore]  ,[VALOREATTRIBUTO2]    ,[Ordinamento]  ,strutturaprospettive.nome as nomeF, strutturaprospettive.tipo as TipoF FROM [UTENTEVISIBILITA]   inner join Gruppi_AssociazioneUtenti on Gruppi_AssociazioneUtenti.CodGruppo=[UTENTEVISIBILITA].CodGruppo "
                    + " inner join strutturaprospettive on [UTENTEVISIBILITA].Codcategoria = strutturaprospettive.codscheda and [UTENTEVISIBILITA].Codcampo = strutturaprospettive.numcampo "
                    + " where codCategoria=" + idCategoria + " and Gruppi_AssociazioneUtenti.utente=@login";

                // With no permission filter, a rule counts if any one of its read, write or copy
                // flags is 'S'.
                if (!bFiltraPermessi)
                {
                    str += " and  ([LETTURA]='S' or  [SCRITTURA]='S' or [COPIAFILE]='S' )";
                }
                else
                {
                    // With a filter, only the flag matching sPermesso is required, and Visibilta
                    // is checked against LETTURA just like Lettura. A value outside these four
                    // adds no flag condition at all.
                    if (sPermesso == ClsStrutture.enumPermessi.Lettura)
                    {
                        str += " and  ([LETTURA]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.Scrittura)
                    {
                        str += " and  ([SCRITTURA]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.Copia)
                    {
                        str += " and  ([COPIAFILE]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.Visibilta)
                    {
                        str += " and  ([LETTURA]='S') ";
                    }
                }

                // The grouping loop depends on this order, because it only compares each row with
                // the previous one. Rows with the same group and Ordinamento that were not
                // adjacent would end up in separate OR groups.
                str += " order by [UTENTEVISIBILITA].CodGruppo,[UTENTEVISIBILITA].Ordinamento";
            
                SqlCommand cmd = new SqlCommand(str);
                cmd.Parameters.AddWithValue("@login", login ?? "");
                DataTable tabella = TnetSql.ExecuteReader(cmd);
                if ((tabella != null) && (tabella.Rows.Count > 0))
                {
                    // codGruppo and nOrdinamento hold the key of the group being built. The first
                    // row normally differs from these starting values, which opens its group
                    // without emitting anything, since strOrWhere is still empty.
                    string codGruppo = "";
                    int? nOrdinamento = -1;
                    // Collects the AND-joined conditions of the current group until the key
                    // changes and the group is flushed into sReturn.
                    string strOrWhere = "";
                    foreach (DataRow riga in tabella.Rows)
                    {
                        ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                        filtro.CodCategoria = idCategoria;
                        filtro.NomeFiltro = riga["nomeF"].ToString();
                        filtro.Operatore = riga["Operatore"].ToString();
                        // Single quotes are doubled, as inside a T-SQL string literal, before the
                        // value is handed to PreparaFiltro.
                        filtro.Valore = riga["VALOREATTRIBUTO"].ToString().Replace("'", "''"); ;
                        // A SQL NULL comes back from a DataRow as DBNull.Value, whose ToString()
                        // is an empty string. A NULL second value therefore becomes "", and the
                        // single-value branch further down is taken.
                        if (riga["VALOREATTRIBUTO2"] != null)
                        {
                            filtro.Valore2 = riga["VALOREATTRIBUTO2"].ToString().Replace("'", "''"); ;
                        }
                        // The type letter from strutturaprospettive is mapped to a generic type so
                        // that PreparaFiltro can format the values for that field type.
                        filtro.Tipo = Tipo.GetTipoGenericByLettera(riga["TipoF"].ToString());
                        
                        string sNomeCampo;
                        string sValore;
                        string sValore2;
                        string sOperatore;
                        // PreparaFiltro supplies the column expression, the two formatted values
                        // and the SQL operator, and these are concatenated verbatim into the
                        // condition below.
                        PreparaFiltro(filtro, out sNomeCampo, out sValore, out sValore2, out sOperatore);




                        // int.TryParse writes 0 when it fails, so a NULL (empty string) or
                        // non-numeric Ordinamento is grouped as 0, not as the initial -1.
                        int nOrd = -1;
                        if (riga["Ordinamento"]!=null)
                        {
                            int.TryParse(riga["Ordinamento"].ToString(), out nOrd);
                        }
                        // A change of either group code or ordering closes the previous AND group.
                        // That group is appended to sReturn, with " OR" added in front unless it
                        // is the first one.
                        if ((!(riga["CodGruppo"].ToString() == codGruppo)) || (!(nOrd == nOrdinamento)))
                        {
                            if (!String.IsNullOrEmpty(strOrWhere))
                            {
                                if (!String.IsNullOrEmpty(sReturn))
                                {
                                    sReturn += " OR";
                                }
                                sReturn += " ( " + strOrWhere + ")";
                                strOrWhere = "";
                            }
                            codGruppo = riga["CodGruppo"].ToString();
                            nOrdinamento = nOrd;
                        }

                        // Conditions inside one group are chained with AND.
                        if (!String.IsNullOrEmpty(strOrWhere))
                        {
                            strOrWhere += " AND ";
                        }

                        // The two-value forms are used only when Valore2 contains something
                        // besides '%' characters; a value such as "%%" counts as empty and falls
                        // through to the single-value form.
                        if (filtro.Valore2 != null && !filtro.Valore2.Equals(String.Empty) && !filtro.Valore2.Replace("%", "").Equals(String.Empty))
                        {


                            // A BETWEEN operator produces "(campo BETWEEN v1 AND v2)" from the two
                            // formatted values.
                            if (sOperatore.Contains("BETWEEN"))
                            {
                                strOrWhere += "(" + sNomeCampo + " " + sOperatore + " " + sValore + " AND " + sValore2 + ") ";
                            }
                            else
                            {
                                // When the original operator text contains "DA" in any case, a
                                // range is built from the operator with the first value and "<="
                                // with the second, each side only when its value is non-empty.
                                // Example: sOperatore ">=", sValore "10", sValore2 "20" give "
                                // (campo >= 10 AND campo<=20  )".
                                if (filtro.Operatore.ToUpper().Contains("DA"))
                                {
                                    if (!string.IsNullOrEmpty(sValore))
                                    {
                                        strOrWhere += " (" + sNomeCampo + " " + sOperatore + " " + sValore;
                                    }
                                    if (!string.IsNullOrEmpty(sValore2))
                                    {
                                        if (!string.IsNullOrEmpty(sValore))
                                            strOrWhere += " AND ";
                                        else
                                            strOrWhere += " ( ";
                                        strOrWhere += sNomeCampo + "<=" + sValore2 + " ";

                                    }
                                    if ((!string.IsNullOrEmpty(sValore)) || (!string.IsNullOrEmpty(sValore2)))
                                    {
                                        strOrWhere += " )";
                                    }
                                }
                                else
                                {
                                    // Any other operator is applied to both values, and the two
                                    // comparisons are joined with AND.
                                    strOrWhere += " (" + sNomeCampo + " " + sOperatore + " " + sValore + " AND " + sNomeCampo + sOperatore + sValore2 + ") ";
                                }
                            }

                        }
                        else
                        {
                            // Single-value rule: field, operator and the first value.
                            strOrWhere += sNomeCampo + " " + sOperatore + " " + sValore;
                        }
                    }
                    // Groups are flushed only when the key changes, so the last group is appended
                    // here after the loop.
                    if (!String.IsNullOrEmpty(strOrWhere))
                    {
                        if (!String.IsNullOrEmpty(sReturn))
                        {
                            sReturn += " OR";
                        }
                        sReturn += " ( " + strOrWhere + ")";
                        strOrWhere = "";
                    }
                }
                return sReturn;


            }
            catch (Exception ex)
            {
                // Any exception gives the same "" as having no rules, so callers cannot tell the
                // two cases apart.
                return "";
            }
        }

        /// <summary>
        /// Same fragment building as the group variant, but it reads rules assigned to the login
        /// directly or to the wildcard user '*'. Consecutive rows are grouped by Ordinamento alone.
        /// The result is "" when there are no rows or an exception occurs.
        /// </summary>
        private static string EstraiWhereVisibilitaUtenteByUtente(string login, int idCategoria, bool bFiltraPermessi, ClsStrutture.enumPermessi sPermesso)
        {
            try
            {
                string sReturn = "";


                // For a wildcard row whose value is also '*', the CASE substitutes the caller's
                // login as the value. This lets one shared rule compare a field with each user's
                // own login: for a login L, that row's condition uses L as its value.
                string str = " SELECT      [UTENTEVISIBILITA].[CodGruppo]," +
                    "    CASE " +
                    " WHEN Codutente = '*' and[VALOREATTRIBUTO] = '*' " +
                    " THEN @login" +
                    " ELSE[VALOREATTRIBUTO] " +
                    " END AS[VALOREATTRIBUTO] , [Operatore]  ," +
                    "                    [VALOREATTRIBUTO2]    ,[Ordinamento]  ,strutturaprospettive.nome as nomeF, strutturaprospettive.tipo as TipoF FROM [UTENTEVISIBILITA]    inner join strutturaprospettive on [UTENTEVISIBILITA].Codcategoria = strutturaprospettive.codscheda and [UTENTEVISIBILITA].Codcampo = strutturaprospettive.numcampo "
                    + " where codCategoria=" + idCategoria +
                    " and ( UTENTEVISIBILITA.Codutente=@login or UTENTEVISIBILITA.Codutente= '*')";

                // The permission flags are filtered exactly as in the group variant.
                if (!bFiltraPermessi)
                {
                    str += " and  ([LETTURA]='S' or  [SCRITTURA]='S' or [COPIAFILE]='S' )";
                }
                else
                {
                    if (sPermesso == ClsStrutture.enumPermessi.Lettura)
                    {
                        str += " and  ([LETTURA]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.Scrittura)
                    {
                        str += " and  ([SCRITTURA]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.Copia)
                    {
                        str += " and  ([COPIAFILE]='S') ";
                    }
                    if (sPermesso == ClsStrutture.enumPermessi.Visibilta)
                    {
                        str += " and  ([LETTURA]='S') ";
                    }
                }

                // Rows are ordered only by Ordinamento, so the user's own rules and the wildcard
                // rules with the same Ordinamento fall into one AND group.
                str += " order by [UTENTEVISIBILITA].Ordinamento";

                SqlCommand cmd = new SqlCommand(str);
                cmd.Parameters.AddWithValue("@login", login ?? "");
                DataTable tabella = TnetSql.ExecuteReader(cmd);
                if ((tabella != null) && (tabella.Rows.Count > 0))
                {
                    // With no group code in play, only the previous Ordinamento is remembered. Its
                    // starting value -1 differs from any parsed value that is not -1.
                    int? nOrdinamento = -1;
                    string strOrWhere = "";
                    foreach (DataRow riga in tabella.Rows)
                    {
                        ClsFiltroGenerico filtro = new ClsFiltroGenerico();
                        filtro.CodCategoria = idCategoria;
                        filtro.NomeFiltro = riga["nomeF"].ToString();
                        filtro.Operatore = riga["Operatore"].ToString();
                        filtro.Valore = riga["VALOREATTRIBUTO"].ToString().Replace("'", "''"); ;
                        if (riga["VALOREATTRIBUTO2"] != null)
                        {
                            filtro.Valore2 = riga["VALOREATTRIBUTO2"].ToString().Replace("'", "''"); ;
                        }
                        filtro.Tipo = Tipo.GetTipoGenericByLettera(riga["TipoF"].ToString());

                        string sNomeCampo;
                        string sValore;
                        string sValore2;
                        string sOperatore;
                        PreparaFiltro(filtro, out sNomeCampo, out sValore, out sValore2, out sOperatore);




                        int nOrd = -1;
                        if (riga["Ordinamento"] != null)
                        {
                            int.TryParse(riga["Ordinamento"].ToString(), out nOrd);
                        }
                        // A new AND group begins only when Ordinamento changes from the previous
                        // row.
                        if (!(nOrd == nOrdinamento))
                        {
                            if (!String.IsNullOrEmpty(strOrWhere))
                            {
                                if (!String.IsNullOrEmpty(sReturn))
                                {
                                    sReturn += " OR";
                                }
                                sReturn += " ( " + strOrWhere + ")";
                                strOrWhere = "";
                            }
                            nOrdinamento = nOrd;
                        }

                        if (!String.IsNullOrEmpty(strOrWhere))
                        {
                            strOrWhere += " AND ";
                        }

                        // The two-value handling is identical to the group variant: BETWEEN, a
                        // "DA" range with "<=", or the same operator applied to both values.
                        if (filtro.Valore2 != null && !filtro.Valore2.Equals(String.Empty) && !filtro.Valore2.Replace("%", "").Equals(String.Empty))
                        {


                            if (sOperatore.Contains("BETWEEN"))
                            {
                                strOrWhere += "(" + sNomeCampo + " " + sOperatore + " " + sValore + " AND " + sValore2 + ") ";
                            }
                            else
                            {
                                if (filtro.Operatore.ToUpper().Contains("DA"))
                                {
                                    if (!string.IsNullOrEmpty(sValore))
                                    {
                                        strOrWhere += " (" + sNomeCampo + " " + sOperatore + " " + sValore;
                                    }
                                    if (!string.IsNullOrEmpty(sValore2))
                                    {
                                        if (!string.IsNullOrEmpty(sValore))
                                            strOrWhere += " AND ";
                                        else
                                            strOrWhere += " ( ";
                                        strOrWhere += sNomeCampo + "<=" + sValore2 + " ";

                                    }
                                    if ((!string.IsNullOrEmpty(sValore)) || (!string.IsNullOrEmpty(sValore2)))
                                    {
                                        strOrWhere += " )";
                                    }
                                }
                                else
                                {
                                    strOrWhere += " (" + sNomeCampo + " " + sOperatore + " " + sValore + " AND " + sNomeCampo + sOperatore + sValore2 + ") ";
                                }
                            }

                        }
                        else
                        {
                            strOrWhere += sNomeCampo + " " + sOperatore + " " + sValore;
                        }
                    }
                    // Appends the last pending group, which the loop itself never flushes.
                    if (!String.IsNullOrEmpty(strOrWhere))
                    {
                        if (!String.IsNullOrEmpty(sReturn))
                        {
                            sReturn += " OR";
                        }
                        sReturn += " ( " + strOrWhere + ")";
                        strOrWhere = "";
                    }
                }
                return sReturn;


            }
            catch (Exception ex)
            {
                // An exception again yields an empty fragment, the same as having no rules.
                return "";
            }
        }

        /// <summary>
        /// Returns the distinct field descriptions that have visibility rules for this category. It
        /// first lists the fields with write rules assigned directly to the login, then appends the
        /// fields with read rules reached through the login's groups that are not already listed.
        /// Direct-user fields therefore come first.
        /// </summary>
        public static List<string> GetCampiControllatiPermessiEstesi(string login, int idCategoria)
        {
            List<string> campi = new List<string>();
            SqlCommand cmd = new SqlCommand(" SELECT      strutturaprospettive.Descrizione  as campo "
                    + " FROM [UTENTEVISIBILITA]    inner join strutturaprospettive on [UTENTEVISIBILITA].Codcategoria = strutturaprospettive.codscheda and [UTENTEVISIBILITA].Codcampo = strutturaprospettive.numcampo "
                    + " where codCategoria=" + idCategoria + " and UTENTEVISIBILITA.Codutente=@login" +
                    " and  ([SCRITTURA]='S') " +
                    "  group by strutturaprospettive.Descrizione");
            // Each new SqlCommand needs its own @login parameter, and a null login is sent as an
            // empty string.
            cmd.Parameters.AddWithValue("@login", login ?? "");
            DataTable tabella = TnetSql.ExecuteReader(cmd);
            if (tabella != null)
            {
                foreach (DataRow riga in tabella.Rows)
                {
                    string nomeCampo = riga["campo"].ToString();
                    campi.Add(nomeCampo);
                }
            }

            // The second query goes through group membership and checks LETTURA, whereas the first
            // query checks SCRITTURA on the user's own rows.
            cmd = new SqlCommand(" SELECT      strutturaprospettive.Descrizione  as campo "
                + "   FROM [UTENTEVISIBILITA]   inner join Gruppi_AssociazioneUtenti on Gruppi_AssociazioneUtenti.CodGruppo=[UTENTEVISIBILITA].CodGruppo "
                + " inner join strutturaprospettive on [UTENTEVISIBILITA].Codcategoria = strutturaprospettive.codscheda and [UTENTEVISIBILITA].Codcampo = strutturaprospettive.numcampo "
                + " where codCategoria=" + idCategoria + " and Gruppi_AssociazioneUtenti.utente=@login" +
                    " and  ([LETTURA]='S') " +
                    "  group by strutturaprospettive.Descrizione");
            cmd.Parameters.AddWithValue("@login", login ?? "");
            tabella = TnetSql.ExecuteReader(cmd);
            if (tabella != null)
            {
                foreach (DataRow riga in tabella.Rows)
                {
                    string nomeCampo = riga["campo"].ToString();
                    // The GROUP BY makes each query distinct on its own; this check removes names
                    // the two queries have in common.
                    if (!campi.Contains(nomeCampo))
                    {
                        campi.Add(nomeCampo);
                    }
                }
            }
            return campi;
        }

        /// <summary>
        /// Returns true only when the supplied values, laid out as one row, satisfy the
        /// write-permission visibility fragment from EstraiWhereVisibilitaEstesa. It returns false
        /// when the category header is not found or the query returns no rows.
        /// </summary>
        public static bool ChekPermessiInsert(string login, int iCodiceCategoria, List<ClsValoriCorpoCategoria> lstValori)
        {
            bool ret = false;
            SqlCommand cmd = new SqlCommand();
            // Without the category header nothing is built, and the method returns false.
            TestataProspettiva reg = TestataProspettiva.GetByPk(iCodiceCategoria);
            if (reg != null)
            {
                string strNomiParametri = string.Empty;
                bool bFirstRow = true;
                foreach (ClsValoriCorpoCategoria valore in lstValori)
                {
                    SqlParameter parametro;
                    string parameterNome = "";
                    // A null value is sent as an empty-string parameter, so the derived row still
                    // has a column for that field.
                    if (valore.Valore == null)
                    {
                        parameterNome = "@" + GetFormatParameterName(valore.RecordStutturaProspettive.Nome);
                        parametro = new SqlParameter(parameterNome, "");
                    }
                    else
                    {
                        parameterNome = "@" + GetFormatParameterName(valore.RecordStutturaProspettive.Nome);
                        // Non-null values get a typed parameter, with the type chosen from the
                        // field's type letter after uppercasing it.
                        parametro = GetSqlParameter(Tipo.GetTipoOperatoreByLettera(valore.RecordStutturaProspettive.Tipo.ToUpper()), parameterNome, valore.Valore);
                    }
                    cmd.Parameters.Add(parametro);
                    if (!bFirstRow)
                    {
                        strNomiParametri += ",";
                    }
                    else
                    {
                        bFirstRow = false;
                    }
                    // Each value becomes a column of the derived row, aliased with the field's
                    // Nome and bound to its parameter. The pairs are separated by commas:
                    // "[Anno]=@Anno,[Stato]=@Stato".
                    strNomiParametri += "[" + valore.RecordStutturaProspettive.Nome + "]=" + parameterNome;
                }
                strNomiParametri = strNomiParametri.Trim();
                // Example: for the two fields above the text is "Select * from  ( select
                // [Anno]=@Anno,[Stato]=@Stato) der where " followed by the fragment. The derived
                // table holds exactly one row, which is returned only if it passes the write
                // visibility rules.
                cmd.CommandText = "Select * from  ( select " + strNomiParametri + ") der where  " + EstraiWhereVisibilitaEstesa(login, iCodiceCategoria, true, ClsStrutture.enumPermessi.Scrittura);
                DataTable tabellaResult = TnetSql.ExecuteReader(cmd);
                // Any returned row means the values would be visible for writing, so the insert is
                // allowed.
                if (tabellaResult != null && tabellaResult.Rows.Count > 0)
                {
                    return true;
                }
            }
            return ret;
        }

        /// <summary>
        /// Returns the given document ids reordered by the column of the field whose NumCampo
        /// equals idNumCapOrdinamento. If that field is not found, the ids come back in whatever
        /// order the query yields. Ids not present in the table are dropped, and any failure of the
        /// query returns the input list unchanged.
        /// </summary>
        public static List<int> GetListSort(List<int> lstIdDocNotSort, int idCategoria, int idNumCapOrdinamento)
        {
            List<int> lstResult = new List<int>();
            TestataProspettiva testata = TestataProspettiva.GetByPk(idCategoria);
            StrutturaProspettive_Collection corpo = StrutturaProspettive.GetByCodice(idCategoria);
            string nomecampoOrdinamento = string.Empty;
            try
            {
                // Find returns null when no field matches, and reading .Nome then throws. The
                // catch leaves the name empty, so no ORDER BY is added.
                nomecampoOrdinamento = corpo.Find(x => x.NumCampo.Value == idNumCapOrdinamento).Nome;
            }
            catch (Exception ex)
            {

            }
            string sql = string.Empty;
            string select = "SELECT IdCampo";
            // The physical table name is the CategorieProspettive prefix followed by QuotaNome of
            // the header's Descrizione, the same naming used when the table is created.
            string from = "  FROM [" + Utility.ClsStrutture.Prefisso.CategorieProspettive + QuotaNome(testata.Descrizione) + "]";
            string[] ids = lstIdDocNotSort.Select(i => i.ToString()).ToArray();
            string listIds = string.Join(",", ids);
            // The ids are integers joined with commas. An empty list produces "IN ( )", which SQL
            // Server rejects, and the catch then returns the input list.
            string where = " WHERE IdCampo in (" + listIds + " )";
            try
            {
                sql = select + from + where;
                if (nomecampoOrdinamento != string.Empty)
                {
                    // The field name is wrapped in brackets and used as the ORDER BY column.
                    sql += " Order by  [" + nomecampoOrdinamento + "]";

                }

                // Each returned row contributes its first column, IdCampo, converted to int, in
                // the query's order.
                lstResult = TnetSql.ExecuteReader(sql).AsEnumerable()
                            .Select(x => Convert.ToInt32(x[0]))
                            .ToList();
            }
            catch
            {
                // Any failure in building or running the query returns the original, unsorted
                // list.
                return lstIdDocNotSort;
            }
            return lstResult;
        }

        /// <summary>
        /// Loads the rows of category iCodice through the filtering GetValori overload, passing the
        /// ordering and visible-column strings as given. It returns an empty DataTable when the
        /// header does not exist. On an exception it returns null and puts the exception text in
        /// errore.
        /// </summary>
        public static DataTable GetCategoria(bool bIsPaginato, int iCodice, List<ClsFiltroGenerico> lstFiltro, string campiOrdinamento, string campiVisibili, string filtroAndOr, bool bVisibilitaEstesa, string login, int idCategoria, out string errore)
        {
            errore = string.Empty;
            // The default row limit is evaluated before the try. A failure here propagates to the
            // caller instead of being reported through errore.
            int iTop = Convert.ToInt32(Parametri.GetTopGriglia());
            {
                try
                {
                    // For paged grids the limit comes from TopGriglia of parameter record 0, and a
                    // missing value becomes 0.
                    if (bIsPaginato)
                    {
                        Parametri rp = Parametri.GetByPk(0);
                        iTop = !rp.TopGriglia.HasValue ? 0 : rp.TopGriglia.Value;
                    }
                    // If the header is missing, the empty DataTable created below is returned
                    // instead of null.
                    TestataProspettiva record = TestataProspettiva.GetByPk(iCodice);
                    DataTable table = new DataTable();
                    if (record != null)
                    {
                        List<StrutturaProspettive> listaColonne = StrutturaProspettive.GetByCodice(iCodice);

                        if (errore.Equals(string.Empty))
                        {
                            GetValori(iTop, ClsStrutture.Prefisso.CategorieProspettive.ToString(), record.Descrizione, lstFiltro, filtroAndOr, listaColonne, campiOrdinamento, campiVisibili, bVisibilitaEstesa, login, idCategoria, out table);
                        }
                        else
                        {
                            table = null;
                        }
                    }
                    return table;
                }
                catch (Exception ex)
                {
                    // The full exception text, including the stack trace, is returned in errore.
                    errore = ex.ToString();
                    return null;
                }
            }
        }

        /// <summary>
        /// Returns the category table rows that belong to lot icodLotto. It gives an empty
        /// DataTable when the header is missing, and null with errore set on an exception.
        /// </summary>
        public static DataTable GetCategoriaByCodiceLotto(int icodiceCategoria, int icodLotto, out string errore)
        {
            errore = string.Empty;
            {
                try
                {
                    TestataProspettiva record = TestataProspettiva.GetByPk(icodiceCategoria);
                    DataTable table = new DataTable();
                    if (record != null)
                    {
                        List<StrutturaProspettive> listaColonne = StrutturaProspettive.GetByCodice(icodiceCategoria);

                        if (errore.Equals(string.Empty))
                        {
                            // Calls the lot overload of GetValori with the table prefix, the
                            // header description and the lot and category codes.
                            GetValori(ClsStrutture.Prefisso.CategorieProspettive.ToString(), record.Descrizione, icodLotto, icodiceCategoria, out table);
                        }
                        else
                        {
                            table = null;
                        }
                    }
                    return table;
                }
                catch (Exception ex)
                {
                    errore = ex.ToString();
                    return null;
                }
            }
        }

        /// <summary>
        /// Runs the lot query and returns its result table through the out parameter; the initial
        /// empty table is replaced by whatever ExecuteReader returns.
        /// </summary>
        private static void GetValori(string strPrefisso, string strNomeTabella, int icodLotto, int CodCategoria, out DataTable table)
        {

            table = new DataTable();
            DataTable tb = TnetSql.ExecuteReader(GetSql_SelectWhereTabellaInnerLotti(strPrefisso, strNomeTabella, icodLotto, CodCategoria));
            table = tb;


        }

        /// <summary>
        /// Builds a SELECT * over the category table. It keeps rows whose IdCampo is listed in
        /// AS_Lotti_Corpo for this lot and category, and whose CodiceDitta matches the CodiceDitta
        /// of that lot's AS_Lotti_Testata row. Both codes are integers concatenated into the text.
        /// </summary>
        private static string GetSql_SelectWhereTabellaInnerLotti(string strPrefisso, string strNomeTabella, int icodLotto, int CodCategoria)
        {
            string str =
                "SELECT * FROM    [" + strPrefisso + QuotaNome(strNomeTabella) + "]";

            // Example: lot 7 and category 3 give "WHERE IdCampo IN ( SELECT CodCampo FROM
            // AS_Lotti_Corpo WHERE CodLotto=7 AND CodCategoria=3)".
            str = str + " WHERE IdCampo IN " +
                " ( SELECT CodCampo  FROM AS_Lotti_Corpo " +
                " WHERE CodLotto=" + icodLotto + " AND CodCategoria=" + CodCategoria + ") ";

            // The second condition also requires the row's company code to be one of those on the
            // lot header, so a field code listed for the lot but held under another company is
            // excluded.
            str = str + " \tand CodiceDitta in (\tSELECT CodiceDitta " +
                " FROM AS_Lotti_Testata " +
                " WHERE Codice=" + icodLotto + ") ";



            return str;

        }


        /// <summary>
        /// Runs the same query preparation as the array-based GetCategoria, but calls GetValori
        /// with an extra true argument. It then reads the first cell of the first row as an
        /// integer. It returns true only when that integer is greater than 0, and false on no rows,
        /// a non-numeric value, an ordering error or an exception.
        /// </summary>
        public static bool ControlloEsistenzaRecordInCategoria(bool bIsPaginato, int iTop, int iCodice, List<ClsFiltroGenerico> lstFiltro, string[] campiOrdinamento, string campiVisibili, string filtroAndOr, bool bVisibilitaEstesa, string login, int idCategoria, out string errore)
        {
            errore = string.Empty;
            { try
                {
                    // GetOrderByCategoria turns the ordering fields into ORDER BY text; a
                    // non-empty errore from it stops the method before any query runs.
                    string order = GetOrderByCategoria(campiOrdinamento, iCodice, out errore);

                    // For paged grids the caller's iTop is replaced by TopGriglia of parameter
                    // record 0, and a missing value becomes 0.
                    if (bIsPaginato)
                    {
                        Parametri rp = Parametri.GetByPk(0);
                        iTop = !rp.TopGriglia.HasValue ? 0 : rp.TopGriglia.Value;
                    }
                    // A negative iTop is also replaced by the configured TopGriglia, so callers
                    // can pass -1 to mean the configured limit.
                    if (iTop < 0)
                    {
                        Parametri rp = Parametri.GetByPk(0);
                        iTop = !rp.TopGriglia.HasValue ? 0 : rp.TopGriglia.Value;
                    }
                    TestataProspettiva record = TestataProspettiva.GetByPk(iCodice);
                    DataTable table = new DataTable();
                    if (record != null)
                    {
                        List<StrutturaProspettive> listaColonne = StrutturaProspettive.GetByCodice(iCodice);

                        // errore can only be non-empty here because of GetOrderByCategoria, and in
                        // that case the method returns false.
                        if (errore.Equals(string.Empty))
                        {
                            GetValori(iTop, ClsStrutture.Prefisso.CategorieProspettive.ToString(), record.Descrizione, lstFiltro, filtroAndOr, listaColonne, order, campiVisibili, bVisibilitaEstesa, login, idCategoria, true, out table);
                        }
                        else
                        {
                            return false;
                        }
                    }

                    // A missing header leaves the empty DataTable in place, which fails this test
                    // and returns false.
                    if (table != null && table.Rows.Count > 0)
                    {
                        int contatore = 0;
                        // The first column of the first row is parsed as an integer, and any value
                        // that does not parse returns false.
                        if (int.TryParse(table.Rows[0][0].ToString(), out contatore))
                        {
                            if (contatore > 0)
                                return true;
                        }
                    }
                    return false;
                }
                catch (Exception ex)
                {
                    errore = ex.ToString();
                    return false;
                }
            }
        }

        /// <summary>
        /// Array-based overload: it turns campiOrdinamento into ORDER BY text and resolves the row
        /// limit, then returns the rows from GetValori. It returns null when ordering fails or an
        /// exception occurs, and an empty table when the header is missing.
        /// </summary>
        public static DataTable GetCategoria(bool bIsPaginato, int iTop, int iCodice, List<ClsFiltroGenerico> lstFiltro, string[] campiOrdinamento, string campiVisibili, string filtroAndOr, bool bVisibilitaEstesa, string login, int idCategoria, out string errore)
        {
            errore = string.Empty;
            { try
                {
                    // An error from building the ORDER BY text is carried through errore and makes
                    // the method return a null table without querying.
                    string order = GetOrderByCategoria(campiOrdinamento, iCodice, out errore);

                    if (bIsPaginato)
                    {
                        Parametri rp = Parametri.GetByPk(0);
                        iTop = !rp.TopGriglia.HasValue ? 0 : rp.TopGriglia.Value;
                    }
                    // A negative iTop is replaced by the configured TopGriglia, with 0 when it is
                    // not set.
                    if (iTop < 0)
                    {
                        Parametri rp = Parametri.GetByPk(0);
                        iTop = !rp.TopGriglia.HasValue ? 0 : rp.TopGriglia.Value;
                    }
                    TestataProspettiva record = TestataProspettiva.GetByPk(iCodice);
                    DataTable table = new DataTable();
                    if (record != null)
                    {
                        List<StrutturaProspettive> listaColonne = StrutturaProspettive.GetByCodice(iCodice);

                        if (errore.Equals(string.Empty))
                        {
                            // GetValori receives the computed ORDER BY text rather than the raw
                            // field array.
                            GetValori(iTop, ClsStrutture.Prefisso.CategorieProspettive.ToString(), record.Descrizione, lstFiltro, filtroAndOr, listaColonne, order, campiVisibili, bVisibilitaEstesa, login, idCategoria, out table);
                        }
                        else
                        {
                            table = null;
                        }
                    }
                    return table;
                }
                catch (Exception ex)
                {
                    errore = ex.ToString();
                    return null;
                }
            }
        }





        /// <summary>
        /// Creates a category in one transaction: the header insert, one insert per structure row,
        /// the CREATE TABLE with its key and defaults, and the group and company rights, which
        /// replace any existing Tipo "C" rights for the code. It fails when the code already
        /// exists, the structure does not validate, a group or company is not found, or a rights
        /// row has another code or Tipo. It returns true and errore empty on success; on an
        /// exception, errore holds the exception message.
        /// </summary>
        public static bool CreaNuovaCategoriaOld(TestataProspettiva recordTestataProspettiva, List<StrutturaProspettive> lstStrutturaProspettiva, List<DirittiGruppi> lstDirittiGruppi, List<DirittiDitta> lstDirittiDitta, List<RegolaNomeFile> lstRegolaNomeFile, List<UtenteVisibilita> lstUtenteVisibilita, out string errore)
        {


            errore = string.Empty;
            bool ret = true;
            try
            {
                // A null Codice skips all the work, and ret keeps its initial value true.
                if (recordTestataProspettiva.Codice != null)
                {
                    // An existing header with the same code stops creation with "Categoria
                    // esistente.".
                    TestataProspettiva rec = TestataProspettiva.GetByPk(recordTestataProspettiva.Codice);
                    if (rec != null)
                    {
                        errore = "Categoria esistente.";
                        ret = false;
                    }
                    else
                    {
                        rec = recordTestataProspettiva;
                        // The table name is the CategorieProspettive prefix plus QuotaNome of the
                        // description, the same name the read methods query.
                        string strQueryCreazioneTabella = " CREATE TABLE [" + ClsStrutture.Prefisso.CategorieProspettive.ToString() + QuotaNome(recordTestataProspettiva.Descrizione) + " ](";
                        string strftieldCorpo = string.Empty;


                        string strChiusuraCreate = string.Empty;
                        string strUlterioreDefault = string.Empty;
                        string Chiave = string.Empty;
                        // An empty structure list queues and runs nothing, and ret stays true.
                        if (lstStrutturaProspettiva.Count() > 0)
                        {
                            // ValidaCorpoCategoria reports problems through errore; on failure,
                            // ret becomes false and nothing is queued.
                            if (ValidaCorpoCategoria(lstStrutturaProspettiva, recordTestataProspettiva.Codice, out errore))
                            {
                                // Every command is collected here and executed only at the end, so
                                // nothing reaches the database before all the checks have run.
                                TnetSqlCommandCollection noQueryCollections = new TnetSqlCommandCollection();
                                SqlCommand insTestProsp = rec.GetInsertCommand();
                                noQueryCollections.AddCommand(insTestProsp);
                                SqlCommand insCorpProsp;
                                for (int i = 0; i < lstStrutturaProspettiva.Count; i++)
                                {
                                    insCorpProsp = lstStrutturaProspettiva[i].GetInsertCommand();
                                    noQueryCollections.AddCommand(insCorpProsp);
                                }
                                foreach (StrutturaProspettive riga in lstStrutturaProspettiva)
                                {
                                    // Each column is "[Nome]" followed by the type text from
                                    // CostruisciTipo and the nullability text from
                                    // CostruisciObbligatorio, ending with a comma.
                                    strftieldCorpo += "[" + riga.Nome + "]" + CostruisciTipo(riga.Tipo, riga.Lunghezza) + CostruisciObbligatorio(riga.Obbligatorio) + ",";
                                    // Fields with ChiavePrimaria "S" become key columns, in the
                                    // order of the structure list.
                                    if (riga.ChiavePrimaria.Equals("S"))
                                    {
                                        Chiave += "[" + riga.Nome + "] ASC,";
                                    }
                                    // Each default becomes its own ALTER TABLE ... ADD DEFAULT,
                                    // appended after the CREATE TABLE in the same command text.
                                    // The value is formatted by the field type's
                                    // GetFormatoParametroByOperatore.
                                    if (riga.ValDefault != null)
                                    {
                                        Tipo tipoLogico = Tipo.GetTipoGenericByLettera(riga.Tipo);
                                        strUlterioreDefault = strUlterioreDefault + " ALTER TABLE [" + ClsStrutture.Prefisso.CategorieProspettive.ToString() + QuotaNome(recordTestataProspettiva.Descrizione) + "] ADD DEFAULT ( " + tipoLogico.GetFormatoParametroByOperatore(riga.ValDefault) + ") FOR [" + riga.Nome + "]";
                                    }
                                }
                                // The trailing comma is removed from the key list. With no key
                                // fields, a message is added to errore and the CREATE gets no
                                // constraint clause, while ret is left unchanged.
                                if (Chiave != string.Empty)
                                {
                                    Chiave = Chiave.TrimEnd(',');
                                    // Example: key fields A and B give "CONSTRAINT
                                    // [PK_<prefix><name>] PRIMARY KEY CLUSTERED (" plus a newline
                                    // plus "[A] ASC,[B] ASC) ON [PRIMARY]".
                                    strChiusuraCreate = "CONSTRAINT [PK_" + ClsStrutture.Prefisso.CategorieProspettive.ToString() + QuotaNome(recordTestataProspettiva.Descrizione) +
                                        "] PRIMARY KEY CLUSTERED (" + Environment.NewLine + Chiave +
                                        ") ON [PRIMARY]";
                                }
                                else
                                {
                                    errore = errore + "Lo script per la costruzione della chiave è vuoto";
                                }
                                // The command text is the CREATE header, the column list, the key
                                // constraint, ")" and then any ALTER TABLE default statements.
                                strQueryCreazioneTabella = strQueryCreazioneTabella + strftieldCorpo + strChiusuraCreate + ")" + strUlterioreDefault;
                                SqlCommand createTable = new SqlCommand(strQueryCreazioneTabella);
                                noQueryCollections.AddCommand(createTable);


                                int? Codice;
                                {
                                    //................. Diritti
                                    for (int i = 0; i < lstDirittiGruppi.Count; i++)
                                    {
                                        // Rights rows with Codice 0 are given the new category
                                        // code, so the uniformity check below accepts them.
                                        Codice = lstDirittiGruppi[i].Codice;
                                        if (Codice == 0)
                                        {
                                            lstDirittiGruppi[i].Codice = recordTestataProspettiva.Codice;
                                        }
                                    }
                                    foreach (DirittiGruppi rec1 in lstDirittiGruppi)
                                    {
                                        // Every referenced group must exist in Gruppi_Anagrafe; a
                                        // missing one adds a message and sets ret to false.
                                        if (Gruppi_Anagrafe.GetByPk(rec1.CodGruppo) == null)
                                        {
                                            errore = errore + Environment.NewLine + "Gruppo non trovato";
                                            ret = false;
                                        }
                                        else
                                        {
                                            Codice = rec1.Codice;
                                            // Each group rights row must point to this category
                                            // and have Tipo "C"; otherwise a message is added and
                                            // ret becomes false.
                                            if (Codice != recordTestataProspettiva.Codice || rec1.Tipo != "C")
                                            {
                                                errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                                                ret = false;
                                            }
                                        }
                                    }
                                    // Group rights are queued only when all checks so far passed.
                                    // The existing Tipo "C" rights for this code are deleted first
                                    // and the new rows inserted after them, so the set is replaced
                                    // as a whole.
                                    if (ret)
                                    {
                                        if (recordTestataProspettiva.Codice != 0)
                                        {
                                            // The delete commands are queued before the inserts,
                                            // so within the transaction the old rows are removed
                                            // before the new rows are written.
                                            DirittiGruppi_Collection ZrecordVecchi = DirittiGruppi.GetByTipoCodice("C", recordTestataProspettiva.Codice);
                                            if (ZrecordVecchi != null)
                                            {
                                                foreach (DirittiGruppi riga in ZrecordVecchi)
                                                {
                                                    noQueryCollections.AddCommand(riga.GetDeleteCommand());
                                                }
                                            }
                                            foreach (DirittiGruppi riga in lstDirittiGruppi)
                                            {
                                                // The insert command is built from a new
                                                // DirittiGruppi holding only the copied group, code,
                                                // copy, read, write and type fields.
                                                DirittiGruppi Dg = new DirittiGruppi();
                                                Dg.CodGruppo = riga.CodGruppo;
                                                Dg.Codice = riga.Codice;
                                                Dg.CopiaFile = riga.CopiaFile;
                                                Dg.Lettura = riga.Lettura;
                                                Dg.Scrittura = riga.Scrittura;
                                                Dg.Tipo = riga.Tipo;
                                                noQueryCollections.AddCommand(Dg.GetInsertCommand());
                                            }
                                        }
                                    }
                                    //............. Fine Diritti

                                    //............. Diritti Ditta
                                    for (int i = 0; i < lstDirittiDitta.Count; i++)
                                    {
                                        // Company rights rows with Codice 0 also receive the new
                                        // category code.
                                        Codice = lstDirittiDitta[i].Codice;
                                        if (Codice == 0)
                                        {
                                            lstDirittiDitta[i].Codice = recordTestataProspettiva.Codice;
                                        }
                                    }
                                    // Each company must exist in Ditte and each row must match the
                                    // category code and Tipo "C"; any failure sets ret to false.
                                    foreach (DirittiDitta rec1 in lstDirittiDitta)
                                    {
                                        if (Ditte.GetByPk(rec1.Ditta) == null)
                                        {
                                            errore = errore + Environment.NewLine + "Ditta non trovata";
                                            ret = false;
                                        }
                                        else
                                        {
                                            Codice = rec1.Codice;
                                            if (Codice != recordTestataProspettiva.Codice || rec1.Tipo != "C")
                                            {
                                                errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + Environment.NewLine;
                                                ret = false;
                                            }
                                        }
                                    }
                                    // These deletes and inserts are queued without checking ret,
                                    // but they only run if ret is still true when the transaction
                                    // is executed.
                                    if (recordTestataProspettiva.Codice != 0)
                                    {
                                        DirittiDitta_Collection ZrecordVecchi = DirittiDitta.GetByTipoCodice("C", recordTestataProspettiva.Codice);
                                        if (ZrecordVecchi != null)
                                        {
                                            foreach (DirittiDitta riga in ZrecordVecchi)
                                            {
                                                noQueryCollections.AddCommand(riga.GetDeleteCommand());
                                            }
                                        }
                                        foreach (DirittiDitta riga in lstDirittiDitta)
                                        {
                                            DirittiDitta Dg = new DirittiDitta();
                                            Dg.Ditta = riga.Ditta;
                                            Dg.Codice = riga.Codice;
                                            Dg.Lettura = riga.Lettura;
                                            Dg.Scrittura = riga.Scrittura;
                                            Dg.Tipo = riga.Tipo;
                                            noQueryCollections.AddCommand(Dg.GetInsertCommand());
                                        }

                                    }
                                    if (ret)
                                    {
                                        // The header and structure inserts, the CREATE TABLE with
                                        // its defaults, and all rights deletes and inserts are
                                        // executed together by ExecuteTransaction.
                                        TnetSql.ExecuteTransaction(noQueryCollections);
                                    }
                                }

                            }
                            else
                            {
                                ret = false;

                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // Only the exception message is kept, replacing any messages gathered earlier.
                errore = ex.Message;
                ret = false;
            }
            return ret;
        }



        /// <summary>
        /// Returns the ALTER TABLE text that adds a clustered primary key named PK_ plus the table
        /// name on the given column list, without executing it. Example: "T" and "[A],[B]" give
        /// "ALTER TABLE [dbo].[T] ADD CONSTRAINT [PK_T] PRIMARY KEY CLUSTERED ([A],[B])".
        /// </summary>
        public static string InserisciChiavePrimaria(string NomeTabella, string listaCampi, out string errore)
        {
            string strResult = string.Empty;
            errore = string.Empty;
            try
            {
                // The column list is inserted verbatim, so the caller supplies the brackets,
                // commas and any ASC or DESC.
                strResult = "ALTER TABLE [dbo].[" + NomeTabella + "] ADD CONSTRAINT [PK_" + NomeTabella + "] PRIMARY KEY CLUSTERED (" + listaCampi + ")";
            }
            catch (Exception ex)
            {
                errore = "Si è verificata la seguente eccezione nel momento della creazione della chiave primaria: " + ex.Message;
            }
            return strResult;

        }

    }
}
