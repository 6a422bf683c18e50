/*
 * Builds SQL SELECT text by string concatenation for base tables and category views, runs it
 * through TnetSql.ExecuteReader and returns DataTables. Filter lists of ClsFiltroGenerico become
 * WHERE clauses through the CostruisciFiltri overloads, and PreparaFiltro formats each operand.
 * The GetOrderBy helpers produce ORDER BY text after checking each column against the table's
 * field list. Multifile associations add joins to MultiFile_Associazione and T_Tmp_Multifile, and
 * for category views a second query is joined with UNION. Filter objects are changed in place
 * (wildcards, Suffisso, cleared values), so callers that reuse a list see the changed values.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using Utility;
using System.Data;

namespace DB
{
    public static partial class EntityDinamica
    {
         /// <summary>
         /// Builds the association-grid query as a derived table TAB_T: the base table
         /// [strPrefisso+strNomeTabella] is right-outer-joined to MultiFile_Associazione, so every
         /// base row is returned whether or not it is linked to the given category, field and
         /// company. A link to T_Tmp_Multifile under KeyDinanamica marks rows held in the temporary
         /// selection. The outer SELECT is a count, all columns, one DISTINCT column or a TOP n.
         /// The filters, and the optional "selected rows stay visible" clause, apply to TAB_T.
         /// </summary>
         private static string GetSql_SelectWhereTabellaBaseMultifileAssociazione(int iTop, string strPrefisso, string strNomeTabella,
           List<ClsFiltroGenerico> filtri, string strFiltroAndOr, 
            List<CampiTabella> lstCampiTabella, string campoKey, 
            bool bTabGenerica, int idCategoria, int idDocumento, string CodiceDitta, string CampoSelectDistinct,Guid KeyDinanamica, string statoDocumento,bool bcount,bool bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI)
        {
           
            // Count mode clears the TOP and the DISTINCT column, so the outer select becomes
            // count(*) and no ORDER BY is appended at the end.
            if (bcount)
            {
                iTop = 0;
                CampoSelectDistinct = "";
            }
            string strSql = string.Empty;
            


            // The outer prefix is put in front of this and the inner column list follows it,
            // giving "Select ... from ( SELECT <columns> FROM ... ) TAB_T".
            string strSelect = " from ( SELECT ";

            if (string.IsNullOrEmpty(CampoSelectDistinct))
            {
                if (bcount)
                {
                    strSelect = " Select count(*) "+strSelect;
                }
                else
                {
                    strSelect = " Select * " + strSelect;
                }
            }
            else
            {
                // Example: CampoSelectDistinct "Nome" gives " Select distinct [Nome] from ( SELECT
                // ". This text is used only when iTop is 0; otherwise strSelectTop is used
                // instead.
                strSelect = " Select distinct [" + CampoSelectDistinct + "]" + strSelect;
            }
            // Example: iTop 50 gives " Select TOP 50 * from ( SELECT  ". When a DISTINCT column is
            // set, the next branch replaces it with the DISTINCT TOP form.
            string strSelectTop = " Select TOP " + iTop.ToString() + " * from ( SELECT  ";
            if (!string.IsNullOrEmpty(CampoSelectDistinct))
            {
                strSelectTop = " Select distinct TOP  " + iTop.ToString() + " [" + CampoSelectDistinct + "] from ( SELECT  ";
            }
            
            // AssociatoMFBF is the text 'true' or 'false', depending on whether the outer join
            // found an association row. ValoreStringa exposes the temporary-selection value, which
            // the WHERE below reads as TAB_T.ValoreStringa.
            string selectAssociato = @" CASE WHEN (A.ValoreKeyTabBase IS NULL)   THEN 'false' WHEN (A.ValoreKeyTabBase IS NOT NULL)   THEN 'true' END AS AssociatoMFBF, A.IdAssociazione , T.* ,T_Tmp_Multifile.ValoreStringa ";


            // An iTop of 0 means no row limit. In count mode iTop has already been forced to 0.
            if (iTop == 0)
                strSql += strSelect;
            else               
                strSql += strSelectTop;
            // The base row key is converted to nvarchar so it can be compared with
            // ValoreKeyTabBase, which is compared as text. Because of the right outer join, base
            // rows with no matching association still appear, with NULL association columns.
            string strFrom = @" FROM MultiFile_Associazione A right outer JOIN " +
                  "[" + strPrefisso + strNomeTabella + "] AS T  on A.valorekeytabbase = convert(nvarchar,T.[" + campoKey + "] ) ";
            // Tables that are not generic hold rows per company, so the association must also
            // match the row's CodiceDitta.
            if (!bTabGenerica)
                strFrom += "   and T.CodiceDitta = A.CodiceDittaTabBase ";

            // These conditions sit in the ON clause of the outer join rather than in a WHERE.
            // Associations for other categories or companies therefore only leave the A columns
            // NULL and never remove base rows. A null CodiceDitta becomes an empty string, and
            // single quotes are doubled.
            strFrom += "and   (A.CodiceCategoria = " + idCategoria + ") AND (A.CodCampoCategoria = " + idDocumento + ") AND (A.CodiceDittaCategoria = '" + (CodiceDitta ?? string.Empty).Replace("'", "''") + "')";
            // statoDocumento chooses one of three modes. A value equal to "true" (trimmed, any
            // case) keeps only rows present in T_Tmp_Multifile for KeyDinanamica. Any other
            // non-empty value keeps only rows absent from it. Null or empty keeps every row and
            // only attaches ValoreStringa.
            if (!string.IsNullOrEmpty(statoDocumento))
            {
                // (true).ToString() is "True", so after trimming and lowering both sides the test
                // compares against "true".
                if (statoDocumento.Trim().ToLower() == (true).ToString().Trim().ToLower())
                {
                    // The inner join drops every base row whose key has no temporary entry under
                    // this Id_Key_Tmp, so only the selected rows remain.
                    strFrom += " inner join T_Tmp_Multifile on  convert(nvarchar,T.[" + campoKey + "]) =convert(nvarchar,T_Tmp_Multifile.ValoreStringa)  and Id_Key_Tmp='" + KeyDinanamica.ToString() + "'";
                }
                else
                {
                    //predendo quelli non selezionati
                    strFrom += " LEFT join T_Tmp_Multifile on  convert(nvarchar,T.[" + campoKey + "]) =convert(nvarchar,T_Tmp_Multifile.ValoreStringa)  and Id_Key_Tmp='" + KeyDinanamica.ToString() + "'"+
                    "    where  T_Tmp_Multifile.ValoreStringa is  null";
                }
            }
            else
            {
                //tutti i record
                strFrom += " LEFT join T_Tmp_Multifile on  convert(nvarchar,T.[" + campoKey + "]) =convert(nvarchar,T_Tmp_Multifile.ValoreStringa)  and Id_Key_Tmp='" + KeyDinanamica.ToString() + "' " ;
            }
            // The inner query is closed and aliased TAB_T. The filters and ORDER BY that follow
            // therefore refer to its columns by bare name.
            strSql = strSql + selectAssociato + strFrom+" ) TAB_T";

		
            string strWhere = string.Empty;
            if (filtri != null && filtri.Count > 0)
            {
                // Uses the flat overload, which joins every filter with strFiltroAndOr and returns
                // text that starts with " WHERE ".
                strWhere = CostruisciFiltri(filtri, strFiltroAndOr, lstCampiTabella);                       
            }

            // Rows already in the temporary selection are kept visible whatever the filters say,
            // but only when no selection mode was requested. In SQL, AND binds tighter than OR.
            // Example: filters A and B joined with AND give "WHERE A AND B OR TAB_T.ValoreStringa
            // is not null", which reads as (A AND B) OR selected.
            if (bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI && string.IsNullOrEmpty(statoDocumento))
            {
                if (string.IsNullOrEmpty(strWhere))
                    strWhere = " WHERE ";
                else strWhere += " OR ";

                // ValoreStringa is non-null only where the left join to T_Tmp_Multifile found the
                // row's key.
                strWhere += " TAB_T.ValoreStringa is not null ";      
            }
            
		    strSql = strSql + " " + strWhere;
            if (!string.IsNullOrEmpty(CampoSelectDistinct))
            {
                // Sorts on the DISTINCT column. In count mode that column was cleared earlier, so
                // no ORDER BY is added to the count query.
                strSql += " ORDER BY [" + CampoSelectDistinct + "]";
            }
            return strSql;
        }

        /// <summary>
        /// Public entry point for the association grid. It loads the table definition by iCodice
        /// and its field list, adds a company filter for tables that are not general, and passes
        /// everything to GetValoriFromTabBaseMultifileAssociazione, which assigns Tabella. It
        /// returns an empty DataTable when no definition is found. On an exception it returns null
        /// and puts the exception text in errore.
        /// </summary>
        public static System.Data.DataTable GetTabellaBaseMultifileAssociazione(
            int iTop,
            int iCodice,
            List<ClsFiltroGenerico> lstFiltro,
            string strFiltroAndOr,
            string codiceDittaBusinessFile,
            int idCategoria, 
            int idDocumento,
            string CampoSelectDistinct,
            Guid KeyDinanamica,
            string statoDocumento,
            bool bCount,
            bool bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI,
            out string errore)
        {

            errore = string.Empty;

            try
            {

                // The record's Descrizione is used as the physical table name after the prefix,
                // and Generale decides whether rows are per company.
                var Categoria = DB.Tabelle.GetByPk(iCodice);
                DataTable Tabella = new DataTable();

                if (Categoria != null)
                {
                    //Carica i filtri sulle colonne della tabella
                    List<CampiTabella> lstCampiTabella = DB.CampiTabella.GetByCodice(iCodice);

                    if (errore.Equals(string.Empty))
                    {
                        bool bUseCodiceDitta = true;

                        // For a non-general table ("N"), a CodiceDitta = codiceDittaBusinessFile
                        // filter is appended to the caller's own list, or to a new list when none
                        // was given. The flag passed on as bUseCodiceDitta becomes false.
                        if (Categoria.Generale == "N")
                        {
                            var filtro = new ClsFiltroGenerico();
                            filtro.NomeFiltro = "CodiceDitta";
                            filtro.Operatore = "=";
                            // The filter's type is looked up by the letter "A". PreparaFiltro and
                            // CostruisciFiltri use that type to format the value.
                            filtro.Tipo = Tipo.GetTipoGenericByLettera("A");
                            filtro.Valore = codiceDittaBusinessFile;
                            if (lstFiltro == null)
                            {
                                lstFiltro = new List<ClsFiltroGenerico>();
                            }                           
                            lstFiltro.Add(filtro);
                            bUseCodiceDitta = false;
                        }

                        // The prefix is the enum member's name text ("tabelle"), so the queried
                        // table is "tabelle" followed by Categoria.Descrizione.
                        GetValoriFromTabBaseMultifileAssociazione(
                            iTop, 
                            ClsStrutture.Prefisso.tabelle.ToString(), 
                            Categoria.Descrizione, 
                            lstFiltro,
                            strFiltroAndOr, 
                            lstCampiTabella, 
                            bUseCodiceDitta,
                            idCategoria,
                            idDocumento,
                            codiceDittaBusinessFile,
                            CampoSelectDistinct,
                            KeyDinanamica,statoDocumento,bCount,bMULTIFILE_SELEZIONATI_SEMPRE_VISIBILI,
                            out Tabella);
                    }
                    else
                    {
                        Tabella = null;
                    }
                }

                // When Categoria was null, this is still the empty DataTable created above, not
                // null. Callers can therefore tell "not found" (empty) apart from "failed" (null).
                return Tabella;
            }
            catch (Exception ex)
            {
                // ex.ToString() includes the exception type, message and stack trace, not only the
                // message.
                errore = ex.ToString();
                return null;
            }
        }

        
        /// <summary>
        /// Runs the plain base-table query built by GetSql_SelectWhereTabellaBase. Any failure
        /// during execution turns into a null table, with no error text, so callers must check for
        /// null rather than catch.
        /// </summary>
        private static void GetValoriFromTabBase(int iTop, string strPrefisso, string strNomeTabella,
            List<ClsFiltroGenerico> filtri, string strFiltroAndOr
            , List<CampiTabella> lstCampiTabella, out DataTable table)
        {
            string strSql = string.Empty;

            table = new DataTable();

            strSql = strSql = GetSql_SelectWhereTabellaBase(iTop, strPrefisso, strNomeTabella, filtri, strFiltroAndOr, lstCampiTabella);

            try
            {
                DataTable dtLocal = TnetSql.ExecuteReader(strSql);                
                table = dtLocal;
            }
            catch
            {
                table = null;
            }
        }
        
        /// <summary>
        /// Produces "SELECT [TOP n] * FROM [prefix+name]" followed by the flat WHERE. Example: iTop
        /// 10, prefix "tabelle", name "Clienti" and no filters give "SELECT TOP 10 * FROM
        /// [tabelleClienti] " with a trailing space. GetValori relies on that space when it appends
        /// an ORDER BY.
        /// </summary>
        private static string GetSql_SelectWhereTabellaBase(int iTop, string strPrefisso, string strNomeTabella,
            List<ClsFiltroGenerico> filtri, string strFiltroAndOr
            , List<CampiTabella> lstCampiTabella)
        {
            string strSql = string.Empty;
            string strSelect = "SELECT ";
            string strSelectTop = "SELECT TOP " + iTop.ToString();

            if (iTop == 0)
                strSql = strSelect + " * " + "FROM [" + strPrefisso + strNomeTabella + "]";
            else
                strSql = strSelectTop + " * " + "FROM [" + strPrefisso + strNomeTabella + "]";

            string strWhere = string.Empty;
            // A null or empty filter list produces no WHERE clause at all.
            if (filtri != null && filtri.Count > 0)
            {
                strWhere = CostruisciFiltri(filtri, strFiltroAndOr, lstCampiTabella);
            }

            strSql = strSql + " " + strWhere;

            return strSql;
        }

        /// <summary>
        /// Restutuisce la Query - o la select o la select TOP aggiungendo le union se previste
        /// </summary>
        /// <returns></returns>
        private static string GetSql_SelectWhereCategoria(int iTop, string campiVisibili
            , string strPrefisso, string strNomeTabella
            , List<ClsFiltroGenerico> filtri, string strFiltroAndOr
            , List<StrutturaProspettive> lstStrutturaProspettive, bool bVisibilita, string login, int idCategoria, out string strSQLUnion)
        {
            // Returns the main category-view query and, through strSQLUnion, a second query for
            // UNION. The main query selects the requested columns plus the real columns of the
            // joined base tables. The second selects '-' placeholders under the same aliases, so
            // both have the same column count. Both get the same multifile joins, WHERE and
            // visibility clause. The union text is emptied when there are no multifile joins.
            string strSql = string.Empty;
            strSQLUnion = string.Empty; //se diverso da vuoto devo creare la query altrimenti esce con l'errore (Dividendo 1)
            string strSelect = "SELECT distinct  ";
            // Example: iTop 20 gives "SELECT distinct TOP (20) ". Both the main and the union
            // query start with the same prefix.
            string strSelectTop = "SELECT distinct TOP (" + iTop.ToString() + ") ";

            string campiDaSelezionare = string.Empty;
            string campiUnion = string.Empty;

            // An empty campiVisibili selects every column of the view through "[prefix+name].* ".
            // The Equals call means campiVisibili must not be null.
            if (campiVisibili.Equals(string.Empty))
                campiDaSelezionare = "[" + strPrefisso + strNomeTabella + "].* ";
            else
                campiDaSelezionare = campiVisibili;

            campiUnion = campiDaSelezionare;

            /*Join multifile e filtro multifile*/
            string sCampiMultifileValore = "";
            string sCampiMultifileIntestazione = "";
            string sWhereMultifileAggiuntiva = "";
          
            // The three out values are the real base-table columns for the main query, the
            // matching '-' placeholder columns for the union, and an extra condition that the
            // filter builders do not produce.
            string innerMultifile = GetsqlInnerTabMultifile(strPrefisso, strNomeTabella, filtri, 
                idCategoria, out sCampiMultifileValore, out sCampiMultifileIntestazione, out sWhereMultifileAggiuntiva);
            if (!string.IsNullOrEmpty(sCampiMultifileValore))
            {
                // The multifile columns go in front of the visible columns in both lists, in the
                // same order, so the two SELECTs of the UNION line up column by column.
                campiUnion = sCampiMultifileIntestazione + "," + campiUnion;
                campiDaSelezionare = sCampiMultifileValore + "," + campiDaSelezionare;
            }



            if (iTop == 0)
            {
                strSql = strSelect + campiDaSelezionare + " FROM [" + strPrefisso + strNomeTabella + "]";
                strSQLUnion = strSelect + campiUnion + " FROM [" + strPrefisso + strNomeTabella + "]";
            }
            else
            {
                strSql = strSelectTop + campiDaSelezionare + " FROM [" + strPrefisso + strNomeTabella + "]";
                strSQLUnion = strSelectTop + campiUnion + " FROM [" + strPrefisso + strNomeTabella + "]";
            }

            //Join multifile
            strSql += innerMultifile;
            strSQLUnion = strSQLUnion + innerMultifile;

            string strWhere = string.Empty;
            string strWHereUnion = string.Empty;
            if (filtri != null && filtri.Count > 0)
            {
                // Uses the main builder with progressive grouping bypassed and the bracketed view
                // name as prefix. Filters without their own Suffisso therefore become
                // "[prefix+name].[Field]". Multifile filters are skipped inside the builder.
                strWhere = CostruisciFiltri(filtri, strFiltroAndOr, true, "[" + strPrefisso + strNomeTabella + "]");
                // When every filter is a multifile one, the builder returns only " WHERE ". That
                // text is dropped so that no empty WHERE is produced.
                if (strWhere.Trim() == "WHERE")
                    strWhere = string.Empty;

                if (!string.IsNullOrEmpty(sWhereMultifileAggiuntiva))
                {
                   // Only the union query receives the extra multifile condition. It is ANDed
                   // after the normal filters, or starts its own WHERE when there are none.
                   strWHereUnion = (string.IsNullOrEmpty(strWhere) ? " WHERE " : strWhere + " AND ") + sWhereMultifileAggiuntiva;
                }
                else
                strWHereUnion = strWhere;
            }

            strSql = strSql + " " + strWhere;
            strSQLUnion = strSQLUnion + " " + strWHereUnion;


            string whereVisibilita = "";

            // When bVisibilita is true, no visibility clause is added at all.
            if (!bVisibilita)
            {
                //LE QUERY DEL VISUALIZZATORE ADMINISTRATOR HANNO GIA VERIF
                whereVisibilita = EstraiWhereVisibilitaEstesa(login, idCategoria, false);
            }
            

                          //Inserisco se presenti le chiause di visibilità
            if (!string.IsNullOrEmpty(whereVisibilita))
            {
                // The connector is chosen separately for each query. The union query may already
                // have a WHERE from the multifile condition even when the main query has none, so
                // in that case it gets "and" while the main query gets "where".
                if (!string.IsNullOrEmpty(strWhere))
                { 
                    strSql += " and  ";
                    strSQLUnion = strSQLUnion + " and  ";
                }
                else
                {
                    strSql += " where ";
                    strSQLUnion = strSQLUnion + (string.IsNullOrEmpty(strWHereUnion) ? "  where   " : " and  ");
                }

                // The visibility clause is wrapped in parentheses, so an OR inside it cannot
                // escape the AND that precedes it.
                strSql = strSql + "  ( " + whereVisibilita + " ) ";
                strSQLUnion = strSQLUnion + "  ( " + whereVisibilita + " ) ";

            }
            // Without multifile joins there is nothing to union. The empty text makes GetValori
            // append the ORDER BY instead.
            if (string.IsNullOrEmpty(innerMultifile))
                strSQLUnion = "";

            return strSql;
        }
       
        /// <summary>
        /// Crea la join per i multifile
        /// </summary>
        /// <param name="strPrefisso"></param>
        /// <param name="strNomeTabella"></param>
        /// <param name="filtri"></param>
        /// <param name="codCategoria"></param>
        /// <param name="VisualizzaCampiAggiuntivi"></param>
        /// <param name="selectUnion"></param>
        /// <returns></returns>
        private static string  GetsqlInnerTabMultifile(string strPrefisso, string strNomeTabella, List<ClsFiltroGenerico> filtri, int codCategoria, out string VisualizzaCampiAggiuntivi, out string selectUnion ,out string whereAggiuntiva )
        {
            // Walks the filters twice. Each "MultiFile_Associazione.ValoreKeyTabBase" filter with
            // CodTabBase > 0 adds an inner join that keeps only view rows associated with the
            // given key values. When a "Visualizzazione" filter exists for the same base table, it
            // also joins that table and adds its columns. The second pass left-joins the base
            // tables that are only to be displayed. Aliases t1, t2, and so on come from one
            // counter shared by both passes.
            string sqlInner = "";
            int idTab = 0;
            // Records the base tables already joined with their display columns in the first pass,
            // so the second pass does not join them again.
            List<int> lstTABbaseGiaAggiunte = new List<int>();
            VisualizzaCampiAggiuntivi = "";
            selectUnion = "";
            whereAggiuntiva = "";
            // A null filter list returns an empty join and three empty out strings.
            if (filtri != null)
            {
                foreach (ClsFiltroGenerico dr in filtri)
                {
                    if (dr.NomeFiltro == "MultiFile_Associazione.ValoreKeyTabBase" && dr.CodTabBase>0)
                    {


                        string multiValore = "";
                        // Example: Valore "A1,B2" becomes "'A1' , 'B2'". Items are not trimmed, so
                        // "A1, B2" yields "' B2'" with a leading space. Valore must not be null
                        // here.
                        foreach (string elemento in dr.Valore.Split(','))
                        {
                            if (!string.IsNullOrEmpty(multiValore))
                                multiValore += " , ";
                            multiValore += "'" + elemento.Replace("'", "''") + "'";
                        }


                        idTab++;
                        var alias = "t" + idTab;

                        // Returns the view columns linked to this base table's key. Each column's
                        // "Nome" builds one IN test for the union query's extra WHERE.
                        DataTable dtcategorieCapmpo = GetCampiCategorieAssociateAlCampoKeyTabellaBase(codCategoria, dr.CodTabBase);
                        string whereCampi = "";
                        if (dtcategorieCapmpo != null)
                        {
                            foreach (DataRow drfiltro in dtcategorieCapmpo.Rows)
                            {
                                if (!string.IsNullOrEmpty(whereCampi))
                                    whereCampi += " OR ";

                                // The view is referenced here as [P_<strNomeTabella>] whatever
                                // strPrefisso is, and the column tests for one filter are ORed
                                // together.
                                whereCampi += " [P_" + strNomeTabella + "].[" + drfiltro["Nome"] + "] in (" + multiValore + ")";
                            }

                        }

                        // Conditions coming from different value filters are ANDed together.
                        if (!string.IsNullOrEmpty(whereAggiuntiva))
                            whereAggiuntiva += " AND ";

                        if (!string.IsNullOrEmpty(whereCampi))
                            whereAggiuntiva += "(" + whereCampi + ")";

                        
                        bool trovato = false;
                        /*Aggiunge la visualizzazione anche se non chiede il filtro*/
                        foreach (ClsFiltroGenerico filtro in filtri)
                        {
                            if (filtro.NomeFiltro == "MultiFile_Associazione.Visualizzazione" && filtro.CodTabBase == dr.CodTabBase)
                            {
                                trovato = true;
                                lstTABbaseGiaAggiunte.Add(dr.CodTabBase);
                            }
                        }



                        if (trovato)
                        {

                            Tabelle TabellaBase = Tabelle.GetByPk(dr.CodTabBase);
                            var campoKey = DB.CampiTabella.GetCampoKeyTabella(dr.CodTabBase).Nome;
                            var alias2 = "T_" + TabellaBase.Descrizione;

                            // Chain of joins: the association row must belong to the filter's
                            // category, match the view row's idcampo, have one of the given key
                            // values and point to this base table. The base table, aliased by the
                            // name T_<Descrizione>, is then joined on its key column.
                            sqlInner = sqlInner + "  inner   join [MultiFile_Associazione] " + alias + "  on " + alias + ".codiceCategoria=" + dr.CodCategoria + "  and [" + strPrefisso + strNomeTabella + "].idcampo=" + alias + ".codCampoCategoria  and " + alias + ".ValoreKeyTabBase in (" + multiValore + ")  and " + alias + ".CodiceTabbase =" + dr.CodTabBase + "  inner  join " + alias2 + " on " + alias2 + ".[" + campoKey + "]=" + alias + ".ValoreKeyTabBase";
                            // Base tables whose Generale is not "S" (after trim and upper-case)
                            // also have to match the company stored on the association row.
                            if (TabellaBase.Generale.Trim().ToUpper() != "S")
                                sqlInner = sqlInner + " AND " + alias2 + ".CodiceDitta=" + alias + ".CodiceDittaTabBase";

                            // The return value is ignored. The columns arrive through the two ref
                            // strings.
                            GetSelectTabBase(codCategoria, ref VisualizzaCampiAggiuntivi, ref selectUnion, dr.CodTabBase, alias2, TabellaBase.Descrizione);
                        }
                        else
                        {

                            // Without a display request, the association join only restricts the
                            // rows and adds no columns.
                            sqlInner = sqlInner + "  inner join [MultiFile_Associazione] " + alias + "  on " + alias + ".codiceCategoria=" + dr.CodCategoria + "\t and [" + strPrefisso + strNomeTabella + "].idcampo=" + alias + ".codCampoCategoria  and " + alias + ".ValoreKeyTabBase in (" + multiValore + ")  and " + alias + ".CodiceTabbase =" + dr.CodTabBase;

                        }
                    }
                }


                /*Aggiunge la visualizzazione anche se non chiede il filtro*/
                foreach (ClsFiltroGenerico filtro in filtri)
                {
                    // Display-only base tables use left outer joins, so view rows with no
                    // association are kept and show NULL in the base-table columns.
                    if (filtro.NomeFiltro == "MultiFile_Associazione.Visualizzazione" && !lstTABbaseGiaAggiunte.Contains(filtro.CodTabBase))
                    {
                        Tabelle TabellaBase = Tabelle.GetByPk(filtro.CodTabBase);

                        idTab++;
                        var alias = "t" + idTab;
                        
                        var campoKey = DB.CampiTabella.GetCampoKeyTabella(filtro.CodTabBase).Nome;
                        var alias2 = "T_" + TabellaBase.Descrizione;

                        sqlInner = sqlInner + "  left outer  join [MultiFile_Associazione] " + alias + "  on " + alias + ".codiceCategoria=" + filtro.CodCategoria + "\t and [" + strPrefisso + strNomeTabella + "].idcampo=" + alias + ".codCampoCategoria  and " + alias + ".CodiceTabbase =" + filtro.CodTabBase + "  left outer join " + alias2 + " on " + alias2 + ".[" + campoKey + "]=" + alias + ".ValoreKeyTabBase";
                        if (TabellaBase.Generale.Trim().ToUpper() != "S")
                            sqlInner = sqlInner + " AND " + alias2 + ".CodiceDitta=" + alias + ".CodiceDittaTabBase";

                        GetSelectTabBase(codCategoria, ref VisualizzaCampiAggiuntivi, ref selectUnion, filtro.CodTabBase, alias2, TabellaBase.Descrizione);
                    }
                }


             
            }
            // Returns an empty string when no filter asked for a multifile join or display.
            // GetSql_SelectWhereCategoria uses that to drop the UNION.
            return sqlInner;
        }

        /// <summary>
        /// Aggiunge le stringe delle select per le query
        /// </summary>
        /// <param name="codCategoria"></param>
        /// <param name="VisualizzaCampiAggiuntivi"></param>
        /// <param name="selectCampiUnion"></param>
        /// <param name="CodTabBase"></param>
        /// <param name="NomeTabellaBase"></param>
        /// <param name="DescrizioneTabella"></param>
        /// <returns></returns>
        private static string GetSelectTabBase(int codCategoria, ref string VisualizzaCampiAggiuntivi,ref string selectCampiUnion,int CodTabBase,string NomeTabellaBase, string DescrizioneTabella)
        {
            // Appends one base table's display columns to both ref lists. For each field with
            // Selezionato = 1, the main list gets the real column and the union list gets '-'
            // under the same alias. Example: alias T_Prodotti, description "Prodotti" and field
            // "Codice" give "T_Prodotti.[Codice] as [Prodotti_Codice]" and "'-'  as
            // [Prodotti_Codice]".
            string select = "";
            string selectUnion = "";
            DataTable dtCampi = MultiFile_ViewCampiTabBase.GetDatatableCampiTabBase(codCategoria, CodTabBase);
            // When the field list is null or empty, both lists receive "<alias>.* ", so the UNION
            // repeats the real columns instead of placeholders.
            if (dtCampi != null && dtCampi.Rows.Count > 0)
            {
                foreach (DataRow drSingoloCampo in dtCampi.Rows)
                {
                    if (Convert.ToInt32(drSingoloCampo["Selezionato"]) == 1)
                    {
                        if (!string.IsNullOrEmpty(select))
                        {
                            select += ",";
                            selectUnion += ",";
                        }
                        select += NomeTabellaBase + ".[" + drSingoloCampo["Nome"] + "] as [" + DescrizioneTabella + "_" + drSingoloCampo["Nome"] + "]";
                        selectUnion += "'-'  as [" + DescrizioneTabella + "_" + drSingoloCampo["Nome"] + "]";
                    }
                }
            }
            else
            {
                select += NomeTabellaBase + ".* ";
                selectUnion += NomeTabellaBase + ".* ";
                //tutti i campi
            }

            // A comma is added only when both the accumulated list and the new part are non-empty,
            // which avoids a leading or doubled comma.
            if (!string.IsNullOrEmpty(VisualizzaCampiAggiuntivi) && !string.IsNullOrEmpty(select))
                VisualizzaCampiAggiuntivi += ",";

            VisualizzaCampiAggiuntivi += select;

            if (!string.IsNullOrEmpty(selectCampiUnion) && !string.IsNullOrEmpty(selectUnion))
                selectCampiUnion += ",";

            selectCampiUnion += selectUnion;
            return VisualizzaCampiAggiuntivi;
        }


        /// <summary>
        /// Base-table overload. campiOrdinamento is appended right after the WHERE, so it must be
        /// empty or a complete "ORDER BY ..." clause such as the one from GetOrderByTabellaBase.
        /// The query text ends with a space, so no separator is needed.
        /// </summary>
        private static void GetValori(int iTop, string strPrefisso, string strNomeTabella, 
            List<ClsFiltroGenerico> filtri, string strFiltroAndOr, List<CampiTabella> lstCampiTabella
            , string campiOrdinamento, out DataTable table)
        {
            string strSql = string.Empty;

            table = new DataTable();

            strSql = GetSql_SelectWhereTabellaBase(iTop, strPrefisso, strNomeTabella, filtri, strFiltroAndOr
                , lstCampiTabella);
            strSql += campiOrdinamento;

            try
            {
                DataTable dtLocal = TnetSql.ExecuteReader(strSql);
                table = dtLocal;
            }
            catch
            {
                table = null;
            }

        }


        /// <summary>
        /// Builds an ORDER BY from the requested columns after removing duplicates, checking each
        /// against the table's fields in CampiTabella. A null array gives "". A non-empty unknown
        /// name sets errore and returns null. A null or empty entry returns "", dropping the
        /// ordering altogether. Example: ["Nome","Nome","Citta"] gives "ORDER BY  [Nome] , [Citta]
        /// ".
        /// </summary>
        private static string GetOrderByTabellaBase(String[] campiOrdinamento, int iCodice, out string errore)
        {
            errore = string.Empty;
            string orderBy = "ORDER BY ";
            if (campiOrdinamento == null)
                return string.Empty;

            {
                List<string> ColonneOrdinamento = new List<string>();
                for (int i = 0; i < campiOrdinamento.Count(); i++)
                {
                    // Duplicates are removed keeping the first position, so the sort priority
                    // follows the first time each name appears.
                    if (!ColonneOrdinamento.Contains(campiOrdinamento[i]))
                    {
                        ColonneOrdinamento.Add(campiOrdinamento[i].ToString());
                    }
                }
                campiOrdinamento = ColonneOrdinamento.ToArray();
            }

            for (int i = 0; i < campiOrdinamento.Count(); i++)
            {
                // The name comparison is ordinal and case-sensitive, and the field list is loaded
                // again for each column.
                if (DB.CampiTabella.GetByCodice(iCodice).Find(c => c.Nome.Equals(campiOrdinamento[i].ToString())) != null)
                {
                    orderBy += " [" + campiOrdinamento[i].ToString() + "] ,";
                }
                else
                {
                    if (campiOrdinamento[i] != null && !campiOrdinamento[i].ToString().Equals(string.Empty))
                    {
                        errore = "Campo ordinamento non esistente";
                        return null;
                    }
                    else
                        return string.Empty;
                }
            }
            // Removes the trailing comma left by the last " [col] ," piece.
            orderBy = orderBy.TrimEnd(',');
            return orderBy;

        }
        /// <summary>
        /// Same algorithm as GetOrderByTabellaBase, but the names are checked against the
        /// StrutturaProspettive fields of the category view rather than the base-table fields.
        /// </summary>
        private static string GetOrderByCategoria(String[] campiOrdinamento, int iCodice, out string errore)
        {
            errore = string.Empty;
            string orderBy = "ORDER BY ";
            if (campiOrdinamento == null)
                return string.Empty;
            {
                List<string> ColonneOrdinamento = new List<string>();
                for (int i = 0; i < campiOrdinamento.Count(); i++)
                {
                    if (!ColonneOrdinamento.Contains(campiOrdinamento[i]))
                    {
                        ColonneOrdinamento.Add(campiOrdinamento[i].ToString());
                    }
                }
                campiOrdinamento = ColonneOrdinamento.ToArray();
            }

            for (int i = 0; i < campiOrdinamento.Count(); i++)
            {
                if (DB.StrutturaProspettive.GetByCodice(iCodice).Find(c => c.Nome.Equals(campiOrdinamento[i].ToString())) != null)
                {
                    orderBy += " [" + campiOrdinamento[i].ToString() + "] ,";
                }
                else
                {
                    if (campiOrdinamento[i] != null && !campiOrdinamento[i].ToString().Equals(string.Empty))
                    {
                        errore = "Campo ordinamento non esistente";
                        return null;
                    }
                    else
                        return string.Empty;
                }
            }
            orderBy = orderBy.TrimEnd(',');
            return orderBy;

        }


        /// <summary>
        /// Category overload without counting. It passes bCount = false to the full version.
        /// </summary>
        private static void GetValori(int iTop, string strPrefisso, string strNomeCategoria,
            List<ClsFiltroGenerico> filtri, string filtroAndOr
            , List<StrutturaProspettive> lstStrutturaProspettive, string campiOrdinamento
            , string campiVisibili
            , bool bVisibilita, string login, int idCategoria, out DataTable table)
        {
            GetValori(iTop, strPrefisso, strNomeCategoria, filtri, filtroAndOr, lstStrutturaProspettive, campiOrdinamento, campiVisibili, bVisibilita, login, idCategoria, false, out table);
        }
        /// <summary>
        /// Runs the category-view query. When a union query exists, it is joined with UNION and
        /// campiOrdinamento is not appended. Otherwise the ordering is appended. In count mode the
        /// whole text is wrapped, for example "Select count(*) from (&lt;query&gt;) as a". Any
        /// failure during execution yields a null table.
        /// </summary>
        private static void GetValori(int iTop, string strPrefisso, string strNomeCategoria,
            List<ClsFiltroGenerico> filtri, string filtroAndOr
            , List<StrutturaProspettive> lstStrutturaProspettive, string campiOrdinamento
            , string campiVisibili
            , bool bVisibilita, string login, int idCategoria, bool bCount, out DataTable table)
        {
            string strSql = string.Empty;

            table = new DataTable();

            string SqlDOppiaBase = "";
            strSql = GetSql_SelectWhereCategoria(iTop, campiVisibili, strPrefisso, strNomeCategoria, filtri, filtroAndOr,
                lstStrutturaProspettive, bVisibilita, login, idCategoria, out SqlDOppiaBase);
            if (!string.IsNullOrEmpty(SqlDOppiaBase))
                strSql += " union " + SqlDOppiaBase;
            else
                strSql += campiOrdinamento;
            try
            {
                if (bCount)
                {
                    strSql = "Select count(*) from (" + strSql + ") as a";
                }
                DataTable dtLocal = TnetSql.ExecuteReader(strSql);
                table = dtLocal;
            }
            catch
            {
                table = null;
            }
        }

        /// <summary>
        /// Main builder with progressive grouping bypassed and no column prefix.
        /// </summary>
        public static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr)
        {
            return CostruisciFiltri(filtri, filtroAndOr, true,"");
        }
        /// <summary>
        /// Main builder with progressive grouping bypassed, using NomeCategoria as the prefix for
        /// filters without a Suffisso.
        /// </summary>
        public static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr,string NomeCategoria)
        {
            return CostruisciFiltri(filtri, filtroAndOr, true, NomeCategoria);
        }

        /// <summary>
        /// Main builder with the caller's grouping choice and no column prefix.
        /// </summary>
        public static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr,bool ByPassProgressivi)
        {
            return CostruisciFiltri(filtri, filtroAndOr, ByPassProgressivi, "");
        }

        /// <summary>
        /// Turns filters into " WHERE ...", skipping unnamed filters and the two multifile filter
        /// names. With ByPassProgressivi it makes one pass that joins every condition with
        /// filtroAndOr. Otherwise it makes one parenthesised group per Progressivo from 1 to the
        /// highest: conditions inside a group are ORed, and groups are joined with the original
        /// filtroAndOr. Example: A and B with Progressivo 1, C with 2, and " AND " give roughly
        /// WHERE ((A) OR (B)) AND ((C)).
        /// </summary>
        public static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr,bool ByPassProgressivi, string NomeCategoria)
        {
            string strWhere = " WHERE ";
            // Starts at 1, so with grouping on, filters whose Progressivo is 0 or negative never
            // match a pass and are left out.
            int maxProgressivo = 1;
            string originalAndOr;
            
            if (!ByPassProgressivi)
            {
                foreach (ClsFiltroGenerico filtro in filtri)
                {
                    if (filtro.Progressivo > maxProgressivo)
                        maxProgressivo = filtro.Progressivo;
                }
            }

            originalAndOr = filtroAndOr;

            for (int progressivoDaEvadere = 1; progressivoDaEvadere <= maxProgressivo; progressivoDaEvadere++)
            {
                bool primo_filtro = true;
                if (!ByPassProgressivi)
                {
                    // Inside a group the connector is forced to OR. originalAndOr keeps the
                    // caller's value for joining groups.
                    filtroAndOr = " OR ";

                    // Only groups after the first are preceded by the connector between groups,
                    // because strWhere is still exactly " WHERE " before the first group.
                    if (strWhere != " WHERE ")
                        strWhere = strWhere + " " + originalAndOr + " ";

                    strWhere += " ( ";
                }
                foreach (ClsFiltroGenerico filtro in filtri)
                {
                    if (!string.IsNullOrEmpty(filtro.NomeFiltro) && 
                       filtro.NomeFiltro != "MultiFile_Associazione.ValoreKeyTabBase" &&
                       filtro.NomeFiltro != "MultiFile_Associazione.Visualizzazione" && 
                        (filtro.Progressivo == progressivoDaEvadere | ByPassProgressivi))
                    {
                        // The prefix is written into the filter object itself, so it remains in
                        // place for later uses of the same filter.
                        if (!string.IsNullOrEmpty(NomeCategoria) && string.IsNullOrEmpty(filtro.Suffisso))
                        {
                            filtro.Suffisso = NomeCategoria + ".";
                        }

                        string descrizione;
                        string strValore1Formattato;
                        string strValore2Formattato;
                        string strOperat;

                        // After this call, a Valore2 that was empty can be "%%" because of
                        // wildcard wrapping. The check below strips "%" so such filters are still
                        // treated as single-value.
                        PreparaFiltro(filtro,
                            out descrizione, 
                            out strValore1Formattato, 
                            out strValore2Formattato, 
                            out strOperat);
                        
                        // raggruppa tra parentesi le due condizioni dove l'operatore è between
                        if (filtro.Valore2 != null && !filtro.Valore2.Equals(string.Empty) && !filtro.Valore2.Replace("%", "").Equals(string.Empty))
                        {
                            if (!primo_filtro)
                            {
                                // Two-value filters become either "col BETWEEN v1 AND v2" or "col
                                // op v1 AND col <= v2". Both are wrapped in parentheses so the AND
                                // stays bound to this filter.
                                if (strOperat.ToUpper().Contains("BETWEEN"))
                                    strWhere = strWhere + filtroAndOr + " (" + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + strValore2Formattato + ") ";
                                else
                                    strWhere = strWhere + filtroAndOr + " (" + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + descrizione + "<=" + strValore2Formattato + " ) ";
                            }

                            else if (strOperat.ToUpper().Contains("BETWEEN"))
                                strWhere = strWhere + " (" + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + strValore2Formattato + " ) ";

                            else if (filtro.Operatore.ToUpper().Contains("DA"))
                            {
                                if (strValore1Formattato != null)
                                    strWhere = strWhere + " (" + descrizione + " " + strOperat + " " + strValore1Formattato;

                                if (strValore2Formattato != string.Empty)
                                {
                                    if (strValore1Formattato != null)
                                        strWhere += " AND ";

                                    strWhere = strWhere + descrizione + "<=" + strValore2Formattato + " ";

                                }
                                strWhere += " ) ";

                            }
                            else
                                strWhere = strWhere + " (" + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + descrizione + strOperat + strValore2Formattato + ") ";
                        }
                        else if (!primo_filtro)
                            strWhere = strWhere + filtroAndOr + "( " + descrizione + " " + strOperat + " " + strValore1Formattato + " ) ";
                        else
                            strWhere = strWhere + "( " + descrizione + " " + strOperat + " " + strValore1Formattato + " ) ";
                        // From here on every condition is preceded by the connector, including
                        // inside later groups. primo_filtro is reset at the start of each group.
                        primo_filtro = false;
                    }
                }
                // Closes the group opened at the start of this pass.
                if (!ByPassProgressivi)
                    strWhere += " ) ";
            }
            //END OF PARENTESI!!!!!!!!!!!!!!!!!!
            return strWhere;
        }


        /// <summary>
        /// Computes the column expression, the SQL operator and the two formatted values for one
        /// filter, and rewrites Valore and Valore2 on the filter itself. The caller puts them
        /// together as "(descrizione op v1 ...)".
        /// </summary>
        private static void PreparaFiltro(ClsFiltroGenerico filtro, out string descrizione, out string strValore1Formattato, out string strValore2Formattato, out string strOperat)
        {
            Tipo tipoFiltro = filtro.Tipo;

            descrizione = filtro.Suffisso + "[" + filtro.NomeFiltro + "]";

            // For type letter "D" the column is converted to text with style 101 (mm/dd/yyyy) and
            // back to datetime, which drops the time of day so comparisons work by date only.
            if (tipoFiltro.Lettera == "D")
                descrizione = "convert(datetime, convert(varchar(10)," + descrizione + ", 101))";

            strValore1Formattato = string.Empty;
            strValore2Formattato = string.Empty;

            strOperat = ClsOperatoreFiltro.GetOperatoreSql(filtro.Operatore);
            if (filtro.Operatore.Equals("contiene") || filtro.Operatore.Equals("non contiene") || filtro.Operatore.Equals("not like"))
            {
                // Example: "contiene" with Valore "ros" becomes "%ros%". A null Valore2 becomes
                // "%%", because concatenating null gives an empty string.
                filtro.Valore = "%" + filtro.Valore + "%";
                filtro.Valore2 = "%" + filtro.Valore2 + "%";
            }
            if (filtro.Operatore.Equals("finisce per"))
            {
                filtro.Valore = "%" + filtro.Valore;
                filtro.Valore2 = "%" + filtro.Valore2;
            }
            if (filtro.Operatore.Equals("inizia per"))
            {
                filtro.Valore = filtro.Valore + "%";
                filtro.Valore2 = filtro.Valore2 + "%";
            }
            
            strValore1Formattato = tipoFiltro.GetFormatoParametroByOperatore(filtro.Valore);
            strValore2Formattato = tipoFiltro.GetFormatoParametroByOperatore(filtro.Valore2);
            // For "in", the quotes that formatting put around a parenthesised list are removed:
            // "'(1,2)'" becomes "(1,2)".
            if (filtro.Operatore.ToLower().Trim().Equals("in"))
                strValore1Formattato = strValore1Formattato.Replace("'(", "(").Replace(")'", ")");
            // An "in" value without parentheses is wrapped, so "5" becomes "(5)".
            if (filtro.Operatore.ToLower().Trim().Equals("in") && !strValore1Formattato.Contains("("))
            {
                strValore1Formattato = "(" + strValore1Formattato + ")";
            }
            // The whole predicate moves into descrizione and the operator and values are blanked,
            // so the caller's "( desc op v )" produces "( NOT ([x] IS NULL )   )". Clearing
            // Valore2 also sends the caller down the single-value branch.
            if (filtro.Operatore.Equals("non nullo"))
            {
                filtro.Valore = string.Empty;
                filtro.Valore2 = string.Empty;
                strOperat = string.Empty;
                descrizione = "NOT (" + descrizione + " IS NULL ) ";
                strValore1Formattato = string.Empty; strValore2Formattato = string.Empty;
            }
            if (filtro.Operatore.Equals("nullo"))
            {
                filtro.Valore = string.Empty;
                filtro.Valore2 = string.Empty;
                strOperat = string.Empty;
                descrizione = "(" + descrizione + " IS NULL) ";
                strValore1Formattato = string.Empty; strValore2Formattato = string.Empty;
            }
        }

        /// <summary>
        /// Flat builder used for base tables. It joins every filter with filtroAndOr, without
        /// column prefixes or Progressivo groups and without skipping the multifile names. It
        /// rewrites filter values in place just like PreparaFiltro, and it also handles the "da"
        /// range and "in" lists.
        /// </summary>
        private static string CostruisciFiltri(List<ClsFiltroGenerico> filtri, string filtroAndOr, List<CampiTabella> lstCampiTabella)
        {
            string strWhere = " WHERE ";
            bool primo_filtro = true;
            foreach (ClsFiltroGenerico filtro in filtri)
            {
                string descrizione = "[" + filtro.NomeFiltro + "]";
                string strValore1Formattato = string.Empty;
                string strValore2Formattato = string.Empty;

                string strOperat = ClsOperatoreFiltro.GetOperatoreSql(filtro.Operatore);
                Tipo tipoFiltro = filtro.Tipo;

                if (filtro.Operatore.Equals("contiene") || filtro.Operatore.Equals("non contiene") || filtro.Operatore.Equals("not like"))
                {
                    filtro.Valore = "%" + filtro.Valore + "%";
                    filtro.Valore2 = "%" + filtro.Valore2 + "%";
                }
                if (filtro.Operatore.Equals("finisce per"))
                {
                    filtro.Valore = "%" + filtro.Valore;
                    filtro.Valore2 = "%" + filtro.Valore2;
                }
                if (filtro.Operatore.Equals("inizia per"))
                {
                    filtro.Valore = filtro.Valore + "%";
                    filtro.Valore2 = filtro.Valore2 + "%";
                }

                strValore1Formattato = tipoFiltro.GetFormatoParametroByOperatore(filtro.Valore);
                strValore2Formattato = tipoFiltro.GetFormatoParametroByOperatore(filtro.Valore2);
                if (filtro.Operatore.Equals("non nullo"))
                {
                    filtro.Valore = string.Empty;
                    filtro.Valore2 = string.Empty;
                    strOperat = string.Empty;
                    descrizione = "NOT (" + descrizione + " IS NULL ) ";
                    strValore1Formattato = string.Empty; strValore2Formattato = string.Empty;
                }
                if (filtro.Operatore.Equals("nullo"))
                {
                    filtro.Valore = string.Empty;
                    filtro.Valore2 = string.Empty;
                    strOperat = string.Empty;
                    descrizione = "(" + descrizione + " IS NULL) ";
                    strValore1Formattato = string.Empty; strValore2Formattato = string.Empty;
                }
                // "da" builds a range with ">=" for the first value and "<=" for the second.
                // Either bound may be missing. The two bounds are joined with filtroAndOr itself.
                if (filtro.Operatore.Equals("da"))
                {
                    string whereTraDate = "";
                    if (strValore1Formattato != string.Empty)
                    {
                        whereTraDate = " " + descrizione + " >= " + strValore1Formattato + " ";
                    }
                    if (strValore2Formattato != string.Empty)
                    {
                        if (strValore1Formattato != string.Empty)
                            whereTraDate += " " + filtroAndOr;
                        whereTraDate += " " + descrizione + " <= " + strValore2Formattato + " ";
                    }
                    // When both bounds are empty, the filter adds nothing, but it still counts as
                    // the first filter once this iteration ends.
                    if (whereTraDate != string.Empty)
                    {
                        if (!primo_filtro)
                            strWhere += filtroAndOr;
                        strWhere += whereTraDate;
                    }
                }
                else
                {
                    // raggruppa tra parentesi le due condizioni dove l'operatore è between
                    if (filtro.Valore2 != null && !filtro.Valore2.Equals(string.Empty))
                    {
                        // The two-value forms are not wrapped in parentheses here, unlike in the
                        // grouped builder. Precedence then follows SQL's AND-before-OR rule.
                        if (!primo_filtro)
                        {
                            if (strOperat.Contains("BETWEEN"))
                                strWhere = strWhere + filtroAndOr + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + strValore2Formattato + " ";
                            else
                                strWhere = strWhere + filtroAndOr + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + descrizione + strOperat + strValore2Formattato + " ";
                        }

                        else if (strOperat.Contains("BETWEEN"))
                            strWhere = strWhere + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + strValore2Formattato + " ";
                        else
                            strWhere = strWhere + descrizione + " " + strOperat + " " + strValore1Formattato + " AND " + descrizione + strOperat + strValore2Formattato + " ";
                    }
                    else
                        if (!primo_filtro)
                            strWhere = strWhere + filtroAndOr + descrizione + " " + strOperat + " " + (strOperat.Trim().ToUpper() == "IN" ? strValore1Formattato.Replace("'(", "(").Replace(")'", ")") : strValore1Formattato) + " ";
                        else
                        { 

                            // Same removal of quotes around parentheses as in PreparaFiltro, so
                            // "IN '(1,2)'" becomes "IN (1,2)". Unlike there, no parentheses are
                            // added when the value has none.
                            if(strOperat.Trim().ToUpper() == "IN")
                            {
                                strValore1Formattato = strValore1Formattato.Replace("'(", "(");
                                strValore1Formattato = strValore1Formattato.Replace(")'", ")");
                            }


                                strWhere = strWhere + descrizione + " " + strOperat + " " + strValore1Formattato + " ";


                        }

                }
                primo_filtro = false;
            }
            // Returns " WHERE " followed by the conditions. The callers here add it after the FROM
            // or derived-table text with a separating space.
            return strWhere;
        }



    }
}
