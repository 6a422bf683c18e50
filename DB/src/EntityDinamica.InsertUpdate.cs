/*
 * Reads and writes rows of tables whose names are built at run time from a Prefisso value (sTB or
 * scat) followed by the Descrizione found for a numeric code in Tabelle or TestataProspettiva. The
 * read overloads work out a row limit and any extra filters, then hand off to GetValori or
 * GetValoriFromTabBase. The insert and update methods build SQL text one column at a time from
 * value lists, using GetFormatParameterName to name the parameters and GetSqlParameter to type
 * them. A category insert can take the next protocol number in the same transaction as the insert,
 * then check that number with ControlloUnivocitaProtocollo and delete the new row if the check
 * fails. The per-protocol counter in the Protocollo table is moved by UpdateProtocollo and
 * AssegnaProtocolloProtocollo, and both log the SQL of the counter update.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

namespace DB
{
    public static partial class EntityDinamica
    {
        #region GetValori

        /// <summary>
        /// Returns the rows of the sTB table for code iCodice in the order given by
        /// campiOrdinamento. When bIsPaginato is false the row limit stays 0. If no Tabelle row
        /// matches, an empty DataTable is returned. If the ORDER BY builder reports an error or
        /// anything throws, the result is null and errore holds the message or the exception text.
        /// </summary>
        public static DataTable GetTabellaBase(bool bIsPaginato, Int32 iCodice, List<Utility.ClsFiltroGenerico> lstFiltro, String strFiltroAndOr, String[] campiOrdinamento, out String errore)
        {
            errore = String.Empty;
            Int32 iTop = 0;
            

            try
            {


                // This call overwrites errore, and errore is tested below before any query runs,
                // so an ORDER BY problem stops the read.
                String strOrderBy = GetOrderByTabellaBase(campiOrdinamento, iCodice, out errore);
                if (bIsPaginato)
                {
                    // The grid limit comes from the Parametri record with key 0, and a missing
                    // TopGriglia gives 0.
                    Parametri p = Parametri.GetByPk(0);
                    iTop = (!p.TopGriglia.HasValue) ? 0 : p.TopGriglia.Value;
                }
                // Descrizione of this Tabelle row, after the sTB prefix, is the name of the table
                // that is read.
                Tabelle tabella = Tabelle.GetByPk(iCodice);
                DataTable tableRet = new DataTable();
                if (tabella != null)
                {
                    List<CampiTabella> lstCampi = CampiTabella.GetByCodice(iCodice);
                    // A table was found, but an error from the ORDER BY builder still makes the
                    // result null instead of running the query.
                    if (errore.Equals(String.Empty))
                    {
                        GetValori(iTop, Utility.ClsStrutture.Prefisso.sTB.ToString(), tabella.Descrizione, lstFiltro, strFiltroAndOr, lstCampi, strOrderBy, out tableRet);
                    }
                    else
                        tableRet = null;
                }
                // If tabella was null this is the empty DataTable made above, not null.
                return tableRet;

            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return null;
            }
        }

        /// <summary>
        /// Same as the overload above, except that the caller supplies iTop. It is replaced by
        /// TopGriglia when bIsPaginato is true or when iTop is 0 or less. For example, iTop 50 with
        /// bIsPaginato false keeps 50, while iTop 0 becomes TopGriglia, such as 100, or 0 if
        /// TopGriglia is unset.
        /// </summary>
        public static DataTable GetTabellaBase(bool bIsPaginato, Int32 iTop, Int32 iCodice, List<Utility.ClsFiltroGenerico> lstFiltro, String strFiltroAndOr, String[] campiOrdinamento, out String errore)
        {
            errore = String.Empty;


            try
            {
                String strOrderBy = GetOrderByTabellaBase(campiOrdinamento, iCodice, out errore);
                if (bIsPaginato)
                {
                    Parametri p = Parametri.GetByPk(0);
                    iTop = (!p.TopGriglia.HasValue) ? 0 : p.TopGriglia.Value;
                }
                // This fallback means a non-paginated caller can still pass 0 and get the
                // configured grid limit.
                if (iTop <= 0)
                {
                    Parametri p = Parametri.GetByPk(0);
                    iTop = (!p.TopGriglia.HasValue) ? 0 : p.TopGriglia.Value;
                }
                Tabelle tabella = Tabelle.GetByPk(iCodice);
                DataTable tableRet = new DataTable();
                if (tabella != null)
                {
                    List<CampiTabella> lstCampi = CampiTabella.GetByCodice(iCodice);
                    if (errore.Equals(String.Empty))
                    {
                        GetValori(iTop, Utility.ClsStrutture.Prefisso.sTB.ToString(), tabella.Descrizione, lstFiltro, strFiltroAndOr, lstCampi,strOrderBy, out tableRet);
                    }
                    else
                        tableRet = null;
                }
                return tableRet;

            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return null;
            }
        }

        /// <summary>
        /// Va bene anche per multi-entita di TabellaBase
        /// </summary>
        /// <returns></returns>
        public static DataTable GetTabellaBase(bool bIsPaginato, Int32 iCodice, List<Utility.ClsFiltroGenerico> lstFiltro, String strFiltroAndOr, String codiceDittaBusinessFile, out String errore)
        {
            // Reads TopGriglia only when paginated, then delegates to the overload below. That
            // overload uses iTop exactly as given, so a non-paginated call passes 0 to
            // GetValoriFromTabBase.
            Int32 iTop = 0;
            if (bIsPaginato)
            {
                Parametri p = Parametri.GetByPk(0);
                iTop = (!p.TopGriglia.HasValue) ? 0 : p.TopGriglia.Value;
            }
            return GetTabellaBase(bIsPaginato,iCodice, lstFiltro, strFiltroAndOr, codiceDittaBusinessFile, iTop, out errore);
        }

        /// <summary>
        /// Reads sTB rows through GetValoriFromTabBase without any ORDER BY. For tables not marked
        /// as general, the read is limited to one company. The result is an empty table when the
        /// code is unknown, and null with errore set when an exception is thrown.
        /// </summary>
        public static DataTable GetTabellaBase(bool bIsPaginato, Int32 iCodice, List<Utility.ClsFiltroGenerico> lstFiltro, String strFiltroAndOr, String codiceDittaBusinessFile, Int32 iTop, out String errore)
        {
            errore = String.Empty;

            try
            {
                Tabelle tabella = Tabelle.GetByPk(iCodice);
                DataTable tableRet = new DataTable();
                if (tabella != null)
                {
                    List<CampiTabella> lstCampi = CampiTabella.GetByCodice(iCodice);
                    if (errore.Equals(String.Empty))
                    {
                        // When Generale is "N", rows belong to a company, so a CodiceDitta =
                        // codiceDittaBusinessFile filter is added. It is added to the caller's own
                        // list, so that list gains one entry on every such call.
                        if (tabella.Generale == "N")
                        {
                            Utility.ClsFiltroGenerico filtro = new Utility.ClsFiltroGenerico();
                            filtro.NomeFiltro = "CodiceDitta";
                            filtro.Operatore = "=";
                            filtro.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                            filtro.Valore = codiceDittaBusinessFile;
                            // A null filter list is replaced by a new list so that the company
                            // filter always has somewhere to go.
                            if (lstFiltro == null)
                            {
                                lstFiltro = new List<Utility.ClsFiltroGenerico>();
                            }
                            lstFiltro.Add(filtro);
                        }

                        GetValoriFromTabBase(iTop, Utility.ClsStrutture.Prefisso.sTB.ToString(), tabella.Descrizione, lstFiltro, strFiltroAndOr, lstCampi, out tableRet);
                    }
                    else
                        tableRet = null;
                }
                return tableRet;

            }
            catch (Exception ex)
            {
                errore = ex.ToString();
                return null;
            }
        }

        #endregion

        #region InserimentoTabellaBase
        /// <summary>
        /// Inserimento su tabella Base
        /// </summary>
        /// <returns>Numero di record inseriti</returns>
        public static int InsertTabDinamicaTabelleBase(Int32 iCodice, List<ClsValoriCorpoTabellaBase> lstValori, Boolean bTestEsistenza)
        {
            // Runs the INSERT built by GetInsertCommandTabellaBase and returns the count from
            // ExecuteNonQuery. With bTestEsistenza set and at least one key value given, an
            // existing row with the same key makes the IF NOT EXISTS guard skip the insert.
            return TnetSql.ExecuteNonQuery(GetInsertCommandTabellaBase(iCodice, lstValori, bTestEsistenza));
        }
        #endregion

        /// <summary>
        /// Gives the bare Descrizione, without the prefix, for a code. For scat it comes from
        /// TestataProspettiva and for sTB from Tabelle. Any other prefix, or no matching row, gives
        /// an empty string.
        /// </summary>
        private static String GetNomeTabella(Int32 iCodice, Utility.ClsStrutture.Prefisso prefisso)
        {
            if (prefisso == Utility.ClsStrutture.Prefisso.scat) //Categoria
            {
                TestataProspettiva testata=TestataProspettiva.GetByPk(iCodice);
                if (testata != null)
                {
                    return testata.Descrizione;
                }
            }
            if (prefisso == Utility.ClsStrutture.Prefisso.sTB)//TabellaBase
            {
                Tabelle testata = Tabelle.GetByPk(iCodice);
                if (testata != null)
                {
                    return testata.Descrizione;
                }
            }
            return String.Empty;
        }

      
        /// <summary>
        /// Asks a stored procedure for the descriptive protocol text of a document, given company,
        /// category and document id. It returns the first column of the first row as text, or ""
        /// when the result is null or has no rows.
        /// </summary>
        public static String GetProtocolloDescrittivoByFunction(String CodiceDitta, Int32 idCategoria, Int32 idDocumento)
        {
            SqlCommand sqlCmd = new SqlCommand();
            sqlCmd.CommandText = "VELTADEX_SP_GetProtocollo";
            sqlCmd.Parameters.Add("@CodiceDitta", SqlDbType.NVarChar).Value = CodiceDitta;
            sqlCmd.Parameters.Add("@CodiceCategoria", SqlDbType.Int).Value = idCategoria;
            sqlCmd.Parameters.Add("@idCampo", SqlDbType.Int).Value = idDocumento;
            // StoredProcedure makes CommandText count as a procedure name, and the three
            // parameters are bound by name.
            sqlCmd.CommandType = CommandType.StoredProcedure;
            DataTable dt=TnetSql.ExecuteReader(sqlCmd);
            if (dt!=null && dt.Rows.Count>0)
            {
                return  dt.Rows[0][0].ToString();
            }
            return "";
 

        }


        /// <summary>
        /// Checks whether the protocol number of a document is already used by another document
        /// with the same protocol type, series and year. It returns false with Errore set only when
        /// the protocol is missing or the document has no number to check. Otherwise it returns
        /// true, and TrovatoDuplicato tells whether a clash was found. The document's number is
        /// read from its own category table, then every category that shares the protocol's type
        /// and series is searched.
        /// </summary>
        public static Boolean ControlloUnivocitaProtocollo(Int32 par_ProtocoloID, String codditta, Int32 iCodiceCategoria, Int32 idDocumento, Boolean bUpdate, ref Boolean TrovatoDuplicato,Int32? numeroProtocolloChek, ref String Errore)
        {
            TrovatoDuplicato = false;
            Protocollo prot = Protocollo.GetByPk(par_ProtocoloID);
            if (prot == null)
            {
                Errore = "Protocollo non trovato";
                return false;
            }
            // An update of an existing document (bUpdate with a non-zero idDocumento) follows
            // DisbilitaUnivocitaUpdate. Every other call follows DisabilitaUnivocitaInsert. A flag
            // of "S" returns true with no search and TrovatoDuplicato false.
            if (bUpdate && idDocumento != 0)
            {
                if (prot.DisbilitaUnivocitaUpdate == "S")
                {
                    return true;
                }
            }
            else
            {
                if (prot.DisabilitaUnivocitaInsert == "S")
                {
                    return true;
                }
            }
            // Category tables are named with the scat prefix followed by Descrizione.
            Utility.ClsStrutture.Prefisso prefisso = Utility.ClsStrutture.Prefisso.scat;

            TestataProspettiva testata = TestataProspettiva.GetByPk(iCodiceCategoria);



            SqlCommand sqlCmd = new SqlCommand();

            // Reads the protocol number, series and type stored on the document row, which is
            // identified by company and IdCampo.
            String strQuery = " " +
            " select    [Numero Protocollo] as numero " +
            " ,[Serie Protocollo] " +
            " ,[Tipo Protocollo] " +
            "   from   [" + prefisso + testata.Descrizione + "]   where     [CodiceDitta]=@codditta and " +
            "   [IdCampo]=@idCampo ";
            SqlParameter param1 = new SqlParameter("@idCampo", idDocumento); param1.SqlDbType = SqlDbType.Int;
            sqlCmd.Parameters.Add(param1);
            SqlParameter param2 = new SqlParameter("@codditta", codditta); param2.SqlDbType = SqlDbType.NVarChar;
            sqlCmd.Parameters.Add(param2);
            sqlCmd.CommandText = strQuery;
            DataTable dttmp = TnetSql.ExecuteReader(sqlCmd);
            // A missing document row is only accepted when the caller gives numeroProtocolloChek,
            // because that value is then used as the number to search for.
            if (dttmp == null || dttmp.Rows.Count == 0)
            {
                if(!numeroProtocolloChek.HasValue)
                {
                    Errore = "Documento senza protocollo";
                    return false;
                }
            }

            SqlCommand sqlCmd2 = new SqlCommand();
            // Finds every category whose TipoProtocollo and SerieProtocollo match this protocol.
            // These categories share the same numbering, so a clash in any of them counts.
            String strQuery2 = "SELECT [Codice] from [TestataProspettiva] ";
            strQuery2 += "where  [TipoProtocollo] =@tipo and [SerieProtocollo] =@serie";
            SqlParameter param1x = new SqlParameter("@tipo", prot.Tipo); param1x.SqlDbType = SqlDbType.NVarChar;
            sqlCmd2.Parameters.Add(param1x);
            SqlParameter param2x = new SqlParameter("@serie", prot.Serie); param2x.SqlDbType = SqlDbType.NVarChar;
            sqlCmd2.Parameters.Add(param2x);
            sqlCmd2.CommandText = strQuery2;
            DataTable dt2 = TnetSql.ExecuteReader(sqlCmd2);
            foreach (DataRow dr in dt2.Rows)
            {
                Int32 id = Convert.ToInt32(dr["Codice"].ToString());
                TestataProspettiva testata2 = TestataProspettiva.GetByPk(id);

                String strQuery3 = " " +
                    "  select    *   from   ["
                    + prefisso + testata2.Descrizione + "]   where  [CodiceDitta]=@codditta " +
                    " and [Ultima Revisione]='S'  "+
                    " and    [Tipo Protocollo] =@tipo   " +
                    " and    [Serie Protocollo] =@serie   " +
                    " and    [Numero Protocollo] =@numero " +
                    " and   year( [DataCreazione]) =@anno"; 
                SqlCommand sqlCmd3 = new SqlCommand();
                SqlParameter param1_3 = new SqlParameter("@codditta", codditta); param1_3.SqlDbType = SqlDbType.NVarChar;
                sqlCmd3.Parameters.Add(param1_3);
                SqlParameter param2_3 = new SqlParameter("@tipo", prot.Tipo); param2_3.SqlDbType = SqlDbType.NVarChar;
                sqlCmd3.Parameters.Add(param2_3);
                SqlParameter param3 = new SqlParameter("@serie", prot.Serie); param3.SqlDbType = SqlDbType.NVarChar;
                sqlCmd3.Parameters.Add(param3);
                // The search is limited to rows whose DataCreazione year equals prot.Anno, so the
                // same number in another year is not a duplicate. Only rows with Ultima Revisione
                // 'S' take part.
                SqlParameter param4 = new SqlParameter("@anno", prot.Anno); param4.SqlDbType = SqlDbType.Int;
                sqlCmd3.Parameters.Add(param4);
                SqlParameter param5 = new SqlParameter(); param5.ParameterName = "@numero";
                // An explicit numeroProtocolloChek wins. Otherwise the number stored on the
                // document is used: with no check value and a stored 42, rows numbered 42 are
                // searched for.
                if (numeroProtocolloChek.HasValue)
                {
                    param5.Value = numeroProtocolloChek.Value;
                }
                else
                {
                    param5.Value = dttmp.Rows[0]["numero"];
                }
               
                // The number is sent as NVarChar whatever its source, so the comparison with the
                // column follows SQL Server conversion rules.
                param5.SqlDbType = SqlDbType.NVarChar;
                sqlCmd3.Parameters.Add(param5);
                // In the document's own category its own row is left out, so a document is never
                // counted as a duplicate of itself.
                if (id == iCodiceCategoria)
                {
                    strQuery3 += " and  [IdCampo]<>@idCampo ";
                    SqlParameter param1_3tris = new SqlParameter("@idCampo", idDocumento);
                    param1_3tris.SqlDbType = SqlDbType.Int;
                    sqlCmd3.Parameters.Add(param1_3tris);
                }
                sqlCmd3.CommandText = strQuery3;
                DataTable dt3 = TnetSql.ExecuteReader(sqlCmd3);
                // The first category with a match stops the scan, reporting the duplicate with a
                // true return.
                if (dt3 != null && dt3.Rows.Count > 0)
                {
                    TrovatoDuplicato = true;
                    return true;

                }


            }

            // No category held a clashing row, so the number counts as unique.
            return true;
        }

        /// <summary>
        /// Sets the Protocollo counter for par_ProtocoloID to numeroProtocollo without comparing it
        /// to the current value, so the counter can move down. The change runs as a one-command
        /// transaction and the executed SQL is then logged for codDitta and _login.
        /// </summary>
        public static void AssegnaProtocolloProtocollo(Int32 par_ProtocoloID, Int32 numeroProtocollo, String tipoProtocollo, String serieProtocollo, String codDitta, String _login)
        {
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            SqlCommand sqlCmd3 = new SqlCommand();
            String strQuery = " update Protocollo set" +
            " [NumeroProtocollo]=@NumeroProtocollo " +
            " where     ProtocoloID=@idProtocollo ";
            sqlCmd3.CommandText = strQuery;

            SqlParameter param3x = new SqlParameter("@idProtocollo", par_ProtocoloID);
            param3x.SqlDbType = SqlDbType.Int;
            sqlCmd3.Parameters.Add(param3x);


            SqlParameter param3 = new SqlParameter("@NumeroProtocollo", numeroProtocollo);
            param3.SqlDbType = SqlDbType.Int;
            sqlCmd3.Parameters.Add(param3);

            coll.AddCommand(sqlCmd3);

            TnetSql.ExecuteTransaction(coll);
            String errore = "";
            // The errore filled by the logger stays local to this method, and the message is
            // logged only after ExecuteTransaction returns.
            LOG_ATTIVITA_BUSINESSFILE.LogAttivita(codDitta, _login, LOG_TIPO_OPERAZIONE.MODIFICA_PROTOCOLLO_DOCUMENTO, "OPERAZIONE EFFETTUTA",TnetSql.GetSqlQuery(sqlCmd3), "UpdateProtocollo", ref errore);


        

        }
        /// <summary>
        /// Writes number, type and series onto the document row in its scat table, and in the same
        /// transaction raises the Protocollo counter only if the new number is higher. For example,
        /// with the counter at 10, number 7 updates only the document, while 12 also sets the
        /// counter to 12.
        /// </summary>
        public static void UpdateProtocollo(Int32 idDocumento, Int32 iCodiceCategoria, Int32 par_ProtocoloID, Int32 numeroProtocollo, String tipoProtocollo, String serieProtocollo, String codDitta, String _login)
        {

            
            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            Utility.ClsStrutture.Prefisso prefisso = Utility.ClsStrutture.Prefisso.scat;
            // testata must exist, because its Descrizione names the table to update.
            TestataProspettiva testata = TestataProspettiva.GetByPk(iCodiceCategoria);
            SqlCommand sqlCmd = new SqlCommand();
            String strQuery = " update  [" + prefisso + testata.Descrizione + "]" +
            "  set [Numero Protocollo]=@NumeroProtocollo " +
            " ,     [Tipo Protocollo]=@TipoProtocollo " +
            " ,     [Serie Protocollo]=@SerieProtocollo " +
            "  where     [CodiceDitta]=@codditta and " +
            "   [IdCampo]=@idCampo ";
            sqlCmd.CommandText = strQuery;
            SqlParameter param1 = new SqlParameter("@NumeroProtocollo", numeroProtocollo);
            param1.SqlDbType = SqlDbType.Int;
            sqlCmd.Parameters.Add(param1);
            SqlParameter param2 = new SqlParameter("@TipoProtocollo", tipoProtocollo);
            param2.SqlDbType = SqlDbType.NVarChar;
            sqlCmd.Parameters.Add(param2);
            SqlParameter param3 = new SqlParameter("@SerieProtocollo", serieProtocollo);
            param3.SqlDbType = SqlDbType.NVarChar;
            sqlCmd.Parameters.Add(param3);
            SqlParameter param4 = new SqlParameter("@codditta", codDitta);
            param4.SqlDbType = SqlDbType.NVarChar;
            sqlCmd.Parameters.Add(param4);
            SqlParameter param5 = new SqlParameter("@idCampo", idDocumento);
            param5.SqlDbType = SqlDbType.Int;
            sqlCmd.Parameters.Add(param5);
            coll.AddCommand(sqlCmd);

            SqlCommand sqlCmd3 =new SqlCommand();
            // The NumeroProtocollo<@NumeroProtocollo condition keeps the counter from ever going
            // down.
            strQuery = " update Protocollo set"+
            " [NumeroProtocollo]=@NumeroProtocollo "+
            " where     ProtocoloID=@idProtocollo and NumeroProtocollo<@NumeroProtocollo";
            sqlCmd3.CommandText = strQuery;

            SqlParameter param3x = new SqlParameter("@idProtocollo", par_ProtocoloID);
            param3x.SqlDbType = SqlDbType.Int;
            sqlCmd3.Parameters.Add(param3x);


            SqlParameter param3y = new SqlParameter("@NumeroProtocollo", numeroProtocollo);
            param3y.SqlDbType = SqlDbType.Int;
            sqlCmd3.Parameters.Add(param3y);

            coll.AddCommand(sqlCmd3);

            TnetSql.ExecuteTransaction(coll);
            String errore = "";
            // Only the counter statement is logged, not the update of the document row.
            LOG_ATTIVITA_BUSINESSFILE.LogAttivita(codDitta, _login, LOG_TIPO_OPERAZIONE.MODIFICA_PROTOCOLLO_DOCUMENTO, "OPERAZIONE EFFETTUTA",TnetSql.GetSqlQuery(sqlCmd3), "UpdateProtocollo", ref errore);


        


        }


        /// <summary>
        /// Inserts one category row and, when par_ProtocoloID &gt; 0, may give it the next protocol
        /// number in the same transaction. It then checks that number for uniqueness and removes
        /// the row again on failure. It returns true on success, and false with Errore set on a
        /// failed check, a duplicate or an exception.
        /// </summary>
        public static bool InsertTabDinamicaCategorie(Int32 iProgressivo, Int32 iCodice, List<ClsValoriCorpoCategoria> lstValori, Int32 par_ProtocoloID, Boolean bUpdate, ref String Errore)
        {




            TnetSqlCommandCollection coll = new TnetSqlCommandCollection();
            SqlCommand sqlCmd = GetInsertCommandCategorie(iProgressivo, iCodice, lstValori);
            coll.AddCommand(sqlCmd);
            Boolean bAttivaGeneraProgressivo = true;
            Utility.ClsStrutture.Prefisso prefisso = Utility.ClsStrutture.Prefisso.scat;
            TestataProspettiva testata = TestataProspettiva.GetByPk(iCodice);



            // lstValori must hold a CodiceDitta entry. This lookup runs before the try block, so a
            // missing entry is not caught below.
            String strCodiceDitta = lstValori.Find(delegate(ClsValoriCorpoCategoria c) { return c.RecordStutturaProspettive.Nome.Equals("CodiceDitta"); }).Valore;
            if (par_ProtocoloID > 0)
            {
                // In a category with Versioning "S" (any case, trimmed), a row that already has a
                // positive Numero Protocollo and a positive Numero Revisione keeps its number. For
                // example, protocol "15" with revision "2" skips numbering and the later check,
                // while revision "0" still gets a new number.
                if (testata.Versioning.Trim().ToLower() == "S".ToLower())
                {
                    String strNumeroProtocollox = lstValori.Find(delegate(ClsValoriCorpoCategoria c) { return c.RecordStutturaProspettive.Nome.Equals("Numero Protocollo"); }).Valore;
                    Int32 numeroProtocolloX = 0;
                    // Text that does not parse counts as 0, the same as no number.
                    Int32.TryParse(strNumeroProtocollox, out numeroProtocolloX);
                    if (numeroProtocolloX > 0)
                    {
                        String strNumeroRevisione = lstValori.Find(delegate(ClsValoriCorpoCategoria c) { return c.RecordStutturaProspettive.Nome.Equals("Numero Revisione"); }).Valore;
                        Int32 numeroRevisione = 0;
                        Int32.TryParse(strNumeroRevisione, out numeroRevisione);
                        if (numeroRevisione > 0)
                        {
                            bAttivaGeneraProgressivo = false;
                        }
                    }
                }
                if (bAttivaGeneraProgressivo)
                {


                    // The IdCampo value picks out the just-inserted row in the numbering batch,
                    // and is bound as Int below.
                    String strcampo = lstValori.Find(delegate(ClsValoriCorpoCategoria c) { return c.RecordStutturaProspettive.Nome.Equals("IdCampo"); }).Valore;
                    SqlCommand sqlCmd2 = new SqlCommand();
                    // In one batch, the next number is computed as the current NumeroProtocollo
                    // plus 1, or 1 when it is null, and written to both the new row and the
                    // counter. For example, a counter at 41 gives the row 42 and sets the counter
                    // to 42. Because it is added after the insert, the row exists when it is
                    // updated.
                    String strQuery = " declare @numProt as int " +
                        "  select  @numProt=isnull(max(NumeroProtocollo),0)+1    from Protocollo where ProtocoloID=@idProtocollo" +
                        " update  [" + prefisso + testata.Descrizione + "]" +
                        "  set [Numero Protocollo]=@numProt " +
                        "  where     [CodiceDitta]=@codditta and " +
                        "   [IdCampo]=@idCampo " +
                        " update Protocollo set" +
                        " [NumeroProtocollo]=@numProt " +
                        " where     ProtocoloID=@idProtocollo";
                    sqlCmd2.CommandText = strQuery;
                    SqlParameter param2x = new SqlParameter("@idProtocollo", par_ProtocoloID);
                    param2x.SqlDbType = SqlDbType.Int;
                    sqlCmd2.Parameters.Add(param2x);
                    SqlParameter param2 = new SqlParameter("@idCampo", strcampo);
                    param2.SqlDbType = SqlDbType.Int;
                    sqlCmd2.Parameters.Add(param2);
                    SqlParameter param3 = new SqlParameter("@codditta", strCodiceDitta);
                    param3.SqlDbType = SqlDbType.NVarChar;
                    sqlCmd2.Parameters.Add(param3);

                    coll.AddCommand(sqlCmd2);

                }
            }

            try
            {
                // Runs the insert and, if added, the numbering batch in order as one transaction.
                TnetSql.ExecuteTransaction(coll);
                if (par_ProtocoloID > 0 & bAttivaGeneraProgressivo)
                {
                    Boolean TrovatoDuplicato = false;
                    Boolean bErrore = false;
                    // iProgressivo is passed as the document id and no check number is given, so
                    // the check reads back the number just written to the row.
                    if (!ControlloUnivocitaProtocollo(par_ProtocoloID, strCodiceDitta, iCodice, iProgressivo, bUpdate, ref TrovatoDuplicato, default(Nullable<Int32>), ref Errore))
                    {
                        bErrore = true;
                    }
                    else
                    {
                        if (TrovatoDuplicato)
                        {
                            bErrore = true;
                            Errore = "Numero protocollo duplicato.";
                            
                        }
                    }



                    // The delete runs outside the committed transaction and touches only the
                    // category row. The Protocollo counter keeps the value the batch gave it.
                    if (bErrore)
                    {

                        String strIdCampo = lstValori.Find(delegate(ClsValoriCorpoCategoria c) { return c.RecordStutturaProspettive.Nome.Equals("IdCampo"); }).Valore;

                        SqlCommand sqlCmdDelete = new SqlCommand();
                        sqlCmdDelete.CommandText = "" +
                        "  delete  [" + prefisso + testata.Descrizione + "]" +
                        "  where     [CodiceDitta]=@codditta and " +
                        "   [IdCampo]=@idCampo ";
                        // A null company or IdCampo is sent as DBNull.
                        SqlParameter paramDitta = new SqlParameter("@codditta", (object)strCodiceDitta ?? DBNull.Value);
                        paramDitta.SqlDbType = SqlDbType.NVarChar;
                        sqlCmdDelete.Parameters.Add(paramDitta);
                        SqlParameter paramIdCampo = new SqlParameter("@idCampo", (object)strIdCampo ?? DBNull.Value);
                        paramIdCampo.SqlDbType = SqlDbType.Int;
                        sqlCmdDelete.Parameters.Add(paramIdCampo);
                        TnetSql.ExecuteNonQuery(sqlCmdDelete);
                        // Errore holds either the message from ControlloUnivocitaProtocollo or the
                        // duplicate message set above.
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions from the transaction, the check or the delete all end here, with the
                // exception text in Errore.
                Errore = ex.ToString();
                return false;
            }
           
        }

        #region Insert
        /// <summary>
        /// Builds the INSERT for the sTB table of iCodice, with one named parameter per value. When
        /// tabella is not found, CommandText is never assigned. Non-null values of columns with
        /// ChiavePrimaria "S" make up the key filter used by the optional existence guard.
        /// </summary>
        private static SqlCommand GetInsertCommandTabellaBase(Int32 iCodice, List<ClsValoriCorpoTabellaBase> lstValori, Boolean bTestEsistenza)
        {
            SqlCommand cmd = new SqlCommand();
            Utility.ClsStrutture.Prefisso prefisso = Utility.ClsStrutture.Prefisso.sTB;
            Tabelle tabella = Tabelle.GetByPk(iCodice);
            String strFiltro = "";
            if (tabella != null)
            {
                String strNomiCampi = string.Empty;
                String strParametriValoriCampo = String.Empty;

                foreach (ClsValoriCorpoTabellaBase item in lstValori)
                {
                    SqlParameter param;
                    // A null value becomes a DBNull parameter. Null key values are not added to
                    // the filter.
                    if (item.Valore == null)
                    {
                        String strParameterName = "@" + GetFormatParameterName(item.RecordCampiTabella.Nome);
                        strParametriValoriCampo = strParametriValoriCampo + " " + strParameterName + ",";
                        param = new SqlParameter(strParameterName, System.DBNull.Value);
                    }
                    else
                    {
                        String strParameterName = "@" + GetFormatParameterName(item.RecordCampiTabella.Nome);
                        strParametriValoriCampo = strParametriValoriCampo + " " + strParameterName + ",";
                        // The Tipo letter is upper-cased before it is mapped to a parameter type.
                        param = GetSqlParameter(Utility.Tipo.GetTipoOperatoreByLettera(item.RecordCampiTabella.Tipo.ToUpper()), strParameterName, item.Valore);
                        if (item.RecordCampiTabella.ChiavePrimaria == "S")
                        {
                        
                            if (!string.IsNullOrEmpty(strFiltro))
                            {
                                strFiltro += " AND ";
                            }
                            // Two keys give a filter such as [Codice] =  @Codice AND [Anno] =
                            // @Anno.
                            strFiltro += "[" + item.RecordCampiTabella.Nome + "] =  " + strParameterName;
                        }
                    }
                    
                    cmd.Parameters.Add(param);
                    strNomiCampi = strNomiCampi + "[" + item.RecordCampiTabella.Nome + "]" + ",";
                }
                cmd.CommandText = "";

                // The guard is added only when requested and when at least one key had a value.
                // Otherwise a plain INSERT is built even if bTestEsistenza is true.
                if (bTestEsistenza && !string.IsNullOrEmpty(strFiltro))
                {
                    cmd.CommandText =  " IF NOT EXISTS(  select * from [" + prefisso + tabella.Descrizione + "] ";
                    cmd.CommandText += " where " + strFiltro;
                    cmd.CommandText += " ) begin ";
                }
                // Running the placeholder list through GetFormatParameterName again strips its
                // spaces. For example, columns Codice and Nota give INSERT INTO
                // [prefix+Descrizione]([Codice],[Nota]) VALUES ( @Codice,@Nota).
                cmd.CommandText += " INSERT INTO [" + prefisso + tabella.Descrizione + "](" + strNomiCampi.TrimEnd(',') + ")  VALUES ( " + GetFormatParameterName(strParametriValoriCampo).TrimEnd(',') + ")";
                if (bTestEsistenza && !string.IsNullOrEmpty(strFiltro))
                {
                    cmd.CommandText += " end";
                }
            }
            return cmd;
        }

        /// <summary>
        /// Builds the INSERT for the scat table of iCodice from every value given, typing non-null
        /// values by their field's Tipo letter. It adds no existence guard, and CommandText stays
        /// unset when the category is not found.
        /// </summary>
        private static SqlCommand GetInsertCommandCategorie(Int32 iProgressivo, Int32 iCodice, List<ClsValoriCorpoCategoria> lstValori)
        {
            SqlCommand cmd = new SqlCommand();
            Utility.ClsStrutture.Prefisso prefisso = Utility.ClsStrutture.Prefisso.scat;
            TestataProspettiva tabella = TestataProspettiva.GetByPk(iCodice);
            if (tabella != null)
            {
                String strNomiCampi = string.Empty;
                String strParametriValoriCampo = String.Empty;

                foreach (ClsValoriCorpoCategoria item in lstValori)
                {
                    SqlParameter param;
                    if (item.Valore == null)
                    {
                        String strParameterName = "@" + GetFormatParameterName(item.RecordStutturaProspettive.Nome);
                        strParametriValoriCampo = strParametriValoriCampo + " " + strParameterName + ",";
                        param = new SqlParameter(strParameterName, System.DBNull.Value);
                    }
                    else
                    {
                        String strParameterName = "@" + GetFormatParameterName(item.RecordStutturaProspettive.Nome);
                        strParametriValoriCampo = strParametriValoriCampo + " " + strParameterName + ",";
                        param = GetSqlParameter(Utility.Tipo.GetTipoOperatoreByLettera(item.RecordStutturaProspettive.Tipo.ToUpper()), strParameterName, item.Valore);
                    }
                    cmd.Parameters.Add(param);
                    strNomiCampi = strNomiCampi + "[" + item.RecordStutturaProspettive.Nome + "]" + ",";
                }

              

                // The column list keeps the raw names in brackets, and the placeholders use the
                // formatted parameter names, so the two lists match by position.
                cmd.CommandText = "INSERT INTO [" + prefisso + tabella.Descrizione + "](" + strNomiCampi.TrimEnd(',') + ")  VALUES ( " + strParametriValoriCampo.TrimEnd(',').Replace("!", "_") + ")";
            }
            return cmd;
        }

        /// <summary>
        /// Turns a column name into text usable in a parameter name. It removes '-' and spaces and
        /// turns ! . / \ ° ( ) into '_'. For example, "Numero Protocollo" becomes NumeroProtocollo,
        /// and "Data (ins.)" becomes Data_ins__.
        /// </summary>
        private static String GetFormatParameterName(String strDaFormattare)
        {
            return strDaFormattare.Replace("!", "_").Replace("-", "").Replace(" ", "").Replace(".", "_").Replace("/", "_").Replace("\\", "_").Replace("°", "_").Replace("(", "_").Replace(")", "_").Trim();
        }

        private static SqlParameter GetSqlParameter(Utility.Tipo.TipoOperatore tipoOperat, String strParameterName, Object valore)
        {
            SqlParameter param = new SqlParameter(strParameterName, valore);
            switch (tipoOperat)
            {
                case Utility.Tipo.TipoOperatore.Stringa:
                    param.SqlDbType = System.Data.SqlDbType.NVarChar;
                    param.Value = valore;
                    break;
                case Utility.Tipo.TipoOperatore.Intero:
                    param.SqlDbType = System.Data.SqlDbType.Int;
                    param.Value = valore;
                    break;
                case Utility.Tipo.TipoOperatore.Data:
                    param.SqlDbType = System.Data.SqlDbType.DateTime;
                    // Every Data value goes through Convert.ToDateTime, so text that does not
                    // parse throws even for the two names whose value is kept unchanged.
                    DateTime date = Convert.ToDateTime(valore);
                    if (strParameterName.ToLower() == "@DataUltimaModifica".ToLower() || strParameterName.ToLower() == "@DataCreazione".ToLower())
                    {
                        param.Value = valore;
                    }
                    else
                    {
                        String strDataTraduzione = date.Year + "-" + date.Month + "-" + date.Day;
                        param.Value = strDataTraduzione;
                    }
                    break;
                case Utility.Tipo.TipoOperatore.Decimal:
                    param.SqlDbType = System.Data.SqlDbType.Float;
                    param.Value = valore;
                    break;
                default:
                    param.SqlDbType = System.Data.SqlDbType.Int;
                    param.Value = valore;
                    break;
            }
            return param;
        }
        #endregion

        #region Progressivi
        /// <summary>
        /// Ritorna il valore dell'ID su cui salvare il progressivo
        /// </summary>
        /// <param name="strNomeTabella"></param>
        /// <returns></returns>
        private static Int32 GetProgressivoIdCampo(String strNomeTabella, Utility.ClsStrutture.Prefisso prefisso)
        {
            if (prefisso == Utility.ClsStrutture.Prefisso.scat)
            {
                return Convert.ToInt32(TnetSql.ExecuteReader("SELECT MAX(IdCampo) AS massimo FROM  [" + prefisso.ToString() + strNomeTabella + "]").Rows[0].Field<Int32?>(0).GetValueOrDefault().ToString()) + 1;
            }
            return -1;
        }

        #endregion

        #region UPDATE

        /// <summary>
        /// Metodo per la gestione dell'update su tabelle dinamiche categorie (destinati sia a Base che AB)
        /// </summary>
        /// <param name="iCodice"></param>
        /// <param name="lstValori"></param>
        /// <returns></returns>
        public static int UpdateTabDinamica(Int32 iCodice, List<ClsValoriCorpoCategoria> lstValori, List<Utility.ClsFiltroGenerico> lstFiltri)
        {
            // Executes the category UPDATE built by GetUpdateCommandCategoria and returns the
            // count from ExecuteNonQuery.
            return TnetSql.ExecuteNonQuery(GetUpdateCommandCategoria(iCodice, lstValori, lstFiltri));
        }

        /// <summary>
        /// Metodo per la gestione dell'update su tabelle dinamiche Tabelle Base
        /// </summary>
        /// <param name="iCodice"></param>
        /// <param name="lstValori"></param>
        /// <param name="lstFiltri"></param>
        /// <returns></returns>
        public static int UpdateTabDinamica(Int32 iCodice, List<ClsValoriCorpoTabellaBase> lstValori, List<Utility.ClsFiltroGenerico> lstFiltri)
        {
            // Executes the sTB UPDATE built below and returns the count from ExecuteNonQuery.
            return TnetSql.ExecuteNonQuery(GetUpdateCommandTabellaBase(iCodice, lstValori, lstFiltri));
        }

        /// <summary>
        /// Builds an UPDATE that sets every listed column of the sTB table to a parameter. The
        /// WHERE text comes from CostruisciFiltri over lstFiltri, joined with AND. CommandText
        /// stays unset when the table is not found.
        /// </summary>
        private static SqlCommand GetUpdateCommandTabellaBase(Int32 iCodice, List<ClsValoriCorpoTabellaBase> lstValori, List<Utility.ClsFiltroGenerico> lstFiltri)
        {
            //UPDATE table
            //SET column1 = [value-1], column2 = [value-2],...
            //WHERE condition;
            SqlCommand cmd = new SqlCommand();
            Utility.ClsStrutture.Prefisso prefisso = Utility.ClsStrutture.Prefisso.sTB;
            Tabelle tabella = Tabelle.GetByPk(iCodice);
            if (tabella != null)
            {
                String strNomeCampiChiavi = string.Empty;
                String strUpdateSet = string.Empty;
                String strNomeCampiNormali = string.Empty;

                foreach (ClsValoriCorpoTabellaBase item in lstValori)
                {
                    SqlParameter param;
                    if (item.Valore == null)
                    {
                        String strParameterName = "@" + GetFormatParameterName(item.RecordCampiTabella.Nome);
                        strNomeCampiNormali = strNomeCampiNormali + " " + strParameterName + ",";
                        param = new SqlParameter(strParameterName, System.DBNull.Value);
                    }
                    else
                    {
                        String strParameterName = "@" + GetFormatParameterName(item.RecordCampiTabella.Nome);
                        strNomeCampiNormali = strNomeCampiNormali + " " + strParameterName + ",";
                        // Unlike the insert builders, the Tipo letter is passed here without
                        // upper-casing.
                        param = GetSqlParameter(Utility.Tipo.GetTipoOperatoreByLettera(item.RecordCampiTabella.Tipo), strParameterName, item.Valore);
                    }

                    cmd.Parameters.Add(param);
                    // The SET column name is bracketed as it stands, and its parameter uses the
                    // same formatted name as the parameter added just above.
                    strUpdateSet = strUpdateSet + " [" + item.RecordCampiTabella.Nome + "] = @" + GetFormatParameterName(item.RecordCampiTabella.Nome) + " ,";
                }

                // lstFiltri must not be null, because it is enumerated here before the count check
                // below.
                foreach (Utility.ClsFiltroGenerico filtro in lstFiltri)
                {
                    // Filters with a null Valore get no parameter from this loop.
                    if (filtro.Valore != null)
                    {
                        SqlParameter paramx = new SqlParameter("@" + GetFormatParameterName(filtro.NomeFiltro), filtro.Valore);
                        // When a filter's formatted name matches a column being set, the parameter
                        // already added for the new value is kept, so SET and the filter both use
                        // that value.
                        if (!cmd.Parameters.Contains(paramx.ParameterName))
                        {
                            cmd.Parameters.Add(paramx);
                        }
                    }
                }

                if (lstFiltri != null && lstFiltri.Count > 0)
                {
                    List<CampiTabella> lstCampi = CampiTabella.GetByCodice(iCodice);
                    strNomeCampiChiavi = CostruisciFiltri(lstFiltri, " AND ", lstCampi);
                }

                // The filter text is appended right after the SET list. With no filters it is
                // empty, the statement has no condition, and every row of the table is updated.
                var strQuery = " UPDATE [" + prefisso.ToString() + tabella.Descrizione + "] " + "SET " + strUpdateSet.TrimEnd(',') + strNomeCampiChiavi;
                cmd.CommandText = strQuery;
            }
            return cmd;

        }
        #endregion
    }
}
