using System;
using System.Collections.Generic;
using System.Linq;
using System.Data.SqlClient;
using System.Data;
using Utility;

namespace DB
{
    /// <summary>
    /// Rappresenta un record della tabella [AS_IndiciConser]
    /// </summary>
    public partial class AS_IndiciConser : EntityGeneric
    {
     
        /// <summary>
        /// Aggiorna la struttura della tabella indici per la conservazione se necessario
        /// </summary>
        /// <param name="idTipoDcumento">Id tipo documento</param>
        /// <param name="Error">errori in caso di incompatibilità con la tabella degli indici antecedentemente creata</param>
        /// <returns></returns>
        public static bool AggiornaStruturaTabellaIndiciConservazione(Object idTipoDcumento, ref string Error)
        {

            // Every ALTER is queued here and run together at the end, so an early return on a type
            // mismatch leaves the table untouched, even for fields checked before the mismatch.
            TnetSqlCommandCollection collAlter = new TnetSqlCommandCollection();
            // Each field definition of the document type becomes one index column; Tipo and
            // Lunghezza decide its SQL type and size.
            String cmdLeggiCampi = " select CodCampo,Descrizione, Tipo,Lunghezza from AS_TipiDocumento_Corpo where CodTipoDocumento=@idTipoDcumento";
            SqlCommand Dcmd = new SqlCommand() { CommandText = cmdLeggiCampi };
            SqlParameter Dpar = new SqlParameter("@idTipoDcumento", idTipoDcumento);
            Dpar.SqlDbType = System.Data.SqlDbType.Int;
            Dcmd.Parameters.Add(Dpar);
            System.Data.DataTable Ddt_mascheraTestataTipiEletto = TnetSql.ExecuteReader(Dcmd);
            // The current column list is read once, before the loop, so columns added by this same
            // call are not visible to later iterations.
            System.Data.DataTable Ddt = TnetSql.ExecuteReader("SELECT column_name,DATA_TYPE,CHARACTER_MAXIMUM_LENGTH\t\tFROM INFORMATION_SCHEMA.columns\t\tWHERE table_name = 'AS_IndiciConser'");
            
          foreach (DataRow Drow in Ddt_mascheraTestataTipiEletto.Rows)
          {
                // Builds the column name from the type id and the trimmed, lowercased field code;
                // type 12 with CodCampo " 3 " gives "12-3".
                string NomeColonna = idTipoDcumento.ToString() + "-" + Drow["CodCampo"].ToString().Trim().ToLower();

                // SingleOrDefault yields null when no column has this name and throws if more than
                // one row matches it.
                DataRow drCurr = Ddt.AsEnumerable().SingleOrDefault(r => r.Field<String>("column_name") == NomeColonna);

                string nuovoTipoColonna = "";
                string cmdalter = "";
                // Maps the type letter to a SQL type: A to nvarchar, N to int, V to float, D to
                // datetime; any other letter leaves the type empty.
                switch (Drow["Tipo"].ToString())
                {
                    case "A":
                        nuovoTipoColonna =  "nvarchar";
                        break;
                    case "N":
                        nuovoTipoColonna = "int";
                        break;
                    case "V":
                        nuovoTipoColonna = "float"; 
                        break;
                    case "D":
                        nuovoTipoColonna = "datetime";
                        break;                   
                }

                // A missing column is added as nullable, so rows already in the table stay valid
                // without a default value.
                if (drCurr == null)
                {
                    // For Tipo A and Lunghezza 50 this builds "ALTER TABLE dbo.AS_IndiciConser ADD
                    // [12-3] nvarchar (50) NULL"; only nvarchar gets a length.
                    cmdalter = "ALTER TABLE dbo.AS_IndiciConser ADD [" + NomeColonna +  "] " + nuovoTipoColonna;
                    if (nuovoTipoColonna == "nvarchar")
                    {
                        cmdalter = cmdalter + " (" + Drow["Lunghezza"].ToString() + ")";
                    }

                    cmdalter = cmdalter + " NULL";
                }
                else  
                {
                    // An existing column must keep its type; the two names are compared trimmed
                    // and lowercased against INFORMATION_SCHEMA's DATA_TYPE, and any difference
                    // ends the method with false and the field description in Error.
                    if (String.Compare(nuovoTipoColonna.ToString().Trim().ToLower(), drCurr["DATA_TYPE"].ToString().Trim().ToLower()) != 0)
                    {
                        Error = "Attenzione il tipo documento ha un campo :" + Drow["Descrizione"].ToString() + " con tipo campo non coernete nella tabella degli indici antecedentemente creata.";
                        return false;
                    }
                    // nvarchar columns are only widened, never narrowed. A length that does not
                    // parse counts as 0, so with 50 stored, 100 produces "ALTER COLUMN [12-3]
                    // nvarchar(100) Null", while 30 produces nothing.
                    if (nuovoTipoColonna == "nvarchar")
                    {
                        int num_nuovoTipoColonna=0;
                        int.TryParse(Drow["Lunghezza"].ToString(), out num_nuovoTipoColonna);
                        int num_ultimaLunghezza = 0;
                        int.TryParse(drCurr["CHARACTER_MAXIMUM_LENGTH"].ToString(), out num_ultimaLunghezza);
                        if (num_nuovoTipoColonna > num_ultimaLunghezza)
                        {
                            cmdalter = " ALTER TABLE [AS_IndiciConser] ALTER COLUMN [" + NomeColonna + "] nvarchar(" + num_nuovoTipoColonna + ") Null";
                        }
                    }
                }
                // An empty command means the column already exists with a compatible type and
                // size.
                if (!String.IsNullOrEmpty(cmdalter))
                {
                    SqlCommand cmdSqlAlter = new SqlCommand();
                    cmdSqlAlter.CommandText = cmdalter;
                    
                    collAlter.AddCommand(cmdSqlAlter);
                }
            }

            // All queued changes go to ExecuteTransaction in one call; exceptions from it are not
            // caught here, and true is returned also when nothing needed changing.
            if (collAlter.Count > 0)
            { 
              TnetSql.ExecuteTransaction(collAlter);
            }
           return true;
        }

        /// <summary>
        /// Popola la query di insert per il record indici
        /// </summary>
        /// <param name="idLotto">Lotto di interesse</param>
        /// <param name="elencoCampi">Indici da inserire</param>
        /// <param name="_NomeFile">Nome file di interesse</param>
        /// <param name="_IdCategoria">Identificativo della categoria</param>
        /// <param name="_IdCampo">Identificativo del documento</param>
        /// <param name="_CodiceDitta">Codice ditta da cui fare l'inserimento</param>
        /// <param name="Error">@Error Variabile di errore</param>
        /// <returns></returns>
        public static bool AddCmdInsert(Object idLotto, Dictionary<string, string> elencoCampi, string _NomeFile, Object _IdCategoria, Object _IdCampo, Object _CodiceDitta, ref string Error)
        {
            // Returns one row per field of the lot's document type. nomeCampoIndice arrives
            // already bracketed, e.g. "[12-3]", while codCampo comes from STR, which right-pads
            // the number with leading spaces, hence the Trim later.
            string strCmdIndiciRicerca = "select   AS_TipiDocumento_Corpo.AttributoConservazione as AttributoConservazione,  '['+ RTRIM( LTRIM( STR( isnull (AS_TipiDocumento_Corpo.CodTipoDocumento,''))))+'-'+ RTRIM( LTRIM( Str( isnull (AS_TipiDocumento_Corpo.CodCampo,        '')))) +']'as nomeCampoIndice,  str(AS_TipiDocumento_Corpo.CodCampo) as codCampo, AS_TipiDocumento_Corpo.Descrizione, AS_TipiDocumento_Corpo.Tipo, AS_TipiDocumento_Corpo.Lunghezza,  AS_TipiDocumento_Corpo.CodTipoDocumento as  CodTipoDocumento , AS_TipiDocumento_Corpo.Tipo,AS_TipiDocumento_Corpo.Lunghezza, AS_TipiDocumento_Corpo.CodTipoDocumento as CodTipoDocumento FROM            AS_TipiDocumento_Testata INNER JOIN           AS_Lotti_Testata ON AS_TipiDocumento_Testata.Codice = AS_Lotti_Testata.TipoDocumento  INNER JOIN                 AS_TipiDocumento_Corpo ON AS_TipiDocumento_Testata.Codice = AS_TipiDocumento_Corpo.CodTipoDocumento  WHERE        (AS_Lotti_Testata.Codice = @Codice)";

            SqlCommand Dcmd = new SqlCommand() { CommandText = strCmdIndiciRicerca };
            SqlParameter Dpar = new SqlParameter("@Codice", idLotto);
            Dpar.SqlDbType = System.Data.SqlDbType.Int;
            Dcmd.Parameters.Add(Dpar);
            System.Data.DataTable Ddt_mascheraTestataTipiEletto = TnetSql.ExecuteReader(Dcmd);

            // The column list and the value list grow in step: each index field found below
            // appends a column here and a parameter in strValueInsert.
            String strInsert = "INSERT INTO [AS_IndiciConser]   ([Id]  ,[CodiceLotto] ,[CodiceTipoDocumento]  ,[NomeFile]  ,[Id_Notifica] ,[Id_PadreNotifica] ,[MessageId]        ,[DataNotifica]  ,[Tipo]   ,[IdCategoria]           ,[IdCampo]\t              ,[CodiceDitta]";
            // INSERT ... SELECT with MAX over the whole table computes the new Id; an aggregate
            // without GROUP BY always returns one row, so on an empty table isnull gives 0 and the
            // first Id is 1.
            String strValueInsert = " SELECT isnull ( MAX( [Id]),0 )+1   ,@CodiceLotto , @CodiceTipoDocumento  ,@NomeFile  ,@identificativonotifica,@iddocumentopadre  ,@messaggeid  ,@datanotifica   , @tiponotifica        ,@IdCategoria           ,@IdCampo\t              ,@CodiceDitta";

            SqlCommand inCmd = new SqlCommand();

            SqlParameter pparCodiceLotto = new SqlParameter("@CodiceLotto", idLotto);
            pparCodiceLotto.SqlDbType = System.Data.SqlDbType.Int;
            inCmd.Parameters.Add(pparCodiceLotto);

            // The document type is taken from the first field row; if the lot's type has no
            // fields, Rows[0] throws and the exception leaves this method.
            SqlParameter pparCodiceTipoDocumento = new SqlParameter("@CodiceTipoDocumento", Ddt_mascheraTestataTipiEletto.Rows[0]["CodTipoDocumento"]);
            pparCodiceTipoDocumento.SqlDbType = System.Data.SqlDbType.Int;
            inCmd.Parameters.Add(pparCodiceTipoDocumento);

            SqlParameter pparNomeFile= new SqlParameter("@NomeFile", _NomeFile);
            pparNomeFile.SqlDbType = System.Data.SqlDbType.NVarChar;
            inCmd.Parameters.Add(pparNomeFile);

            SqlParameter pparIdCategoria = new SqlParameter("@IdCategoria", _IdCategoria);
            pparIdCategoria.SqlDbType = System.Data.SqlDbType.Int;
            inCmd.Parameters.Add(pparIdCategoria);

            SqlParameter pparIdCampo = new SqlParameter("@IdCampo", _IdCampo);
            pparIdCampo.SqlDbType = System.Data.SqlDbType.Int;
            inCmd.Parameters.Add(pparIdCampo);


            SqlParameter pparCodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
            pparCodiceDitta.SqlDbType = System.Data.SqlDbType.NVarChar;
            inCmd.Parameters.Add(pparCodiceDitta);            

            // Reserved keys are bound to fixed columns and then removed from the caller's
            // dictionary, so the loop below does not also treat them as index fields; an absent
            // key becomes DBNull.
            SqlParameter pparIdDocumentoPadre = new SqlParameter("@iddocumentopadre", System.Data.SqlDbType.NVarChar);
            if (elencoCampi.ContainsKey("iddocumentopadre"))
            {
                pparIdDocumentoPadre.Value = elencoCampi["iddocumentopadre"];
                elencoCampi.Remove("iddocumentopadre");
            }
            else
                pparIdDocumentoPadre.Value = DBNull.Value;
            inCmd.Parameters.Add(pparIdDocumentoPadre);

            // An empty datanotifica string is stored as NULL; any other string is handed to a
            // DateTime parameter and converted when the command runs.
            SqlParameter pparDataNotifica = new SqlParameter("@datanotifica", System.Data.SqlDbType.DateTime);
            pparDataNotifica.Value = DBNull.Value;
            if (elencoCampi.ContainsKey("datanotifica"))
            {
                if (!string.IsNullOrEmpty(elencoCampi["datanotifica"]))
                    pparDataNotifica.Value = elencoCampi["datanotifica"];
                elencoCampi.Remove("datanotifica");
            }
            inCmd.Parameters.Add(pparDataNotifica);

            SqlParameter pparTipoNotifica = new SqlParameter("@tiponotifica", System.Data.SqlDbType.NVarChar);
            if (elencoCampi.ContainsKey("tiponotifica"))
            {
                pparTipoNotifica.Value = elencoCampi["tiponotifica"];
                elencoCampi.Remove("tiponotifica");
            }
            else
                pparTipoNotifica.Value = DBNull.Value;
            inCmd.Parameters.Add(pparTipoNotifica);

            SqlParameter pparMessageId = new SqlParameter("@messaggeid", System.Data.SqlDbType.NVarChar);
            if (elencoCampi.ContainsKey("messaggeid"))
            {
                pparMessageId.Value = elencoCampi["messaggeid"];
                elencoCampi.Remove("messaggeid");
            }
            else
                pparMessageId.Value = DBNull.Value;
            inCmd.Parameters.Add(pparMessageId);

            SqlParameter pparIdentificativoNotifica = new SqlParameter("@identificativonotifica", System.Data.SqlDbType.NVarChar);
            if (elencoCampi.ContainsKey("identificativonotifica"))
            {
                pparIdentificativoNotifica.Value = elencoCampi["identificativonotifica"];
                elencoCampi.Remove("identificativonotifica");
            }
            else
                pparIdentificativoNotifica.Value = DBNull.Value;
            inCmd.Parameters.Add(pparIdentificativoNotifica);

            // RiferimentoNormativo is never stored; Remove on a missing key simply returns false.
            elencoCampi.Remove("RiferimentoNormativo");

            foreach (KeyValuePair<string, string> campo in elencoCampi)
            {
                string fieldname = campo.Key;

                // Dictionary keys are matched to AttributoConservazione without regard to case;
                // keys with no matching field are skipped silently.
                var righeCampo = Ddt_mascheraTestataTipiEletto.AsEnumerable().Where(r => r.Field<String>("AttributoConservazione") != null && r.Field<String>("AttributoConservazione").ToLower() == fieldname.ToLower());
                if (!righeCampo.Any())
                    continue;
                // If several field rows share the same attribute, only the first one's column,
                // type and code are used.
                String nomeCampoIndice = righeCampo.Select(r => r.Field<String>("nomeCampoIndice")).First();
                String tipo = righeCampo.Select(r => r.Field<String>("Tipo")).First();
                String CodCampoMetadato = righeCampo.Select(r => r.Field<String>("codCampo")).First();
                CodCampoMetadato = CodCampoMetadato.Trim();

                strInsert = strInsert + "," + nomeCampoIndice;
                // The parameter is named after the trimmed field code, so field 3 adds column
                // [12-3] and value @3.
                strValueInsert = strValueInsert + ",@" + CodCampoMetadato;

                // For text fields (A) the trimmed value is stored even when empty; for other types
                // a null or blank value becomes DBNull.
                object columnValue = DBNull.Value;
                if (tipo == "A")
                {
                    columnValue = campo.Value.Trim();
                }
                else if (campo.Value != null && campo.Value.Trim() != string.Empty)
                {
                    columnValue = campo.Value.Trim();
                }

                SqlParameter CurrParamUtente = new SqlParameter("@" + CodCampoMetadato, columnValue);
                CurrParamUtente.SqlDbType = Utility.ClsUtilityCompareCampi.GetSqlDbTypeFromTipoBF(tipo);
                inCmd.Parameters.Add(CurrParamUtente);
            }

            // The finished statement reads like "INSERT INTO [AS_IndiciConser] (..., [12-3])
            // SELECT isnull(MAX([Id]),0)+1, ..., @3 FROM [AS_IndiciConser]".
            strInsert = strInsert + ") " + strValueInsert + "  FROM [AS_IndiciConser]";
            inCmd.CommandText = strInsert;

            // The command is only queued; nothing reaches the database until AggiornaDatiIndici,
            // and this method always returns true.
            collInsertIndiciRicerca.AddCommand(inCmd);

            return true;
        }

       /// <summary>
       /// Effettua l'update degli indici per conservazione relativi ad un lotto
       /// </summary>
       /// <param name="errore">@Errore se causato</param>
       /// <returns></returns>
        public static bool AggiornaDatiIndici(ref String errore)
        {
            // Runs every queued insert in a single ExecuteTransaction call; ResetInsert(null) is
            // reached only if that call does not throw.
            try
            {
                TnetSql.ExecuteTransaction(collInsertIndiciRicerca);
                ResetInsert(null);
                return true;
            }
            catch (Exception Ex)
            {
                // On failure the full exception text goes into errore and false is returned,
                // without calling ResetInsert.
                errore = "AggiornaDatiIndici. Err:'" + Ex.ToString() + "'";
                return false;
                
            }

        }
        /// <summary>
        /// Restituisce la collection di figli dato un documento e una categoria
        /// </summary>
        /// <param name="par_CodDittaPadre">Codice ditta di interesse</param>
        /// <param name="idCategoriaPadre">Categoria del documento padre</param>
        /// <param name="idDocumentoPadre">Identificativo del documento padre</param>
        /// <returns>Ritorna una collection di tipo AS_IndiciConser</returns>
        public static AS_IndiciConser_Collection GetFigli(String par_CodDittaPadre, String idCategoriaPadre, String idDocumentoPadre)
        {
            String keyPadre = "";
           
                // The parent key has the form "ditta_categoria_documento", e.g. "D1_5_42"; a child
                // is a row whose Id_PadreNotifica equals that key and whose CodiceDitta matches
                // too.
                keyPadre = par_CodDittaPadre + "_" + idCategoriaPadre + "_" + idDocumentoPadre;
                // usa la query standard
                 AS_IndiciConser_Query PrgAllQuery = new AS_IndiciConser_Query();
                 PrgAllQuery.AddWhereUguale(DB.AS_IndiciConser.Columns.Id_PadreNotifica,keyPadre );
                  PrgAllQuery.AddWhereUguale(DB.AS_IndiciConser.Columns.CodiceDitta, par_CodDittaPadre);
                 AS_IndiciConser_Collection PrgRec = PrgAllQuery.GetCollection();
      
            return PrgRec;
        }

        /// <summary>
        /// Column name used in the visibility queries below.
        /// </summary>
        private const string Anno = "Anno";

        /// <summary>
        /// Restituisce i metadati dei documenti di un tipo documento e di una ditta che soddisfano i filtri indicati
        /// </summary>
        /// <param name="_parCodiceTipoDocumento">Tipo documento di interesse</param>
        /// <param name="par_CodDitta">Ditta di interesse</param>
        /// <param name="_filtri">Lista contenente gli oggetti utilizzati per selezionare e filtrare i dati</param>
        /// <param name="numRecTop">Numero massimo di record da restituire, 0 per nessun limite</param>
        /// <param name="FiltroVerificatore">Applica i filtri di visibilità del verificatore</param>
        /// <param name="Errore">@Errore se causato</param>
        /// <returns></returns>
        public static System.Data.DataTable GetMetadatiFiltrati(int _parCodiceTipoDocumento, string par_CodDitta, List<ClsFiltroGenerico> _filtri, int numRecTop, bool FiltroVerificatore, ref string Errore)
        {
            string strWhereVisibilita = "";
            // Visibility check: a row with Anno 9999 for this document type means no year
            // restriction; otherwise every row for the type is read, none at all means the user
            // may not see the type and null is returned.
            if (FiltroVerificatore == true)
            {

                string strCmdFiltriVisibilita0 = "select  * From AS_VisibilitaVerificatore Where  " + Anno + "=9999  and CodiceTipoDocumento=@CodiceTipoDocumento";

                SqlCommand cmdFiltriVisibilita0 = new SqlCommand(strCmdFiltriVisibilita0);

                // Declared NVarChar but given an int; the conversion happens when the command
                // runs.
                SqlParameter parCod0 = new SqlParameter("@CodiceTipoDocumento", System.Data.SqlDbType.NVarChar);
                parCod0.Value = _parCodiceTipoDocumento;
                cmdFiltriVisibilita0.Parameters.Add(parCod0);

                System.Data.DataTable dtVisibilita0 = TnetSql.ExcuteTransactionDataReader(cmdFiltriVisibilita0);

                if (dtVisibilita0 == null || dtVisibilita0.Rows.Count == 0)
                {
                    // verifico se ho filtri se propagati
                    strCmdFiltriVisibilita0 = "select  * From AS_VisibilitaVerificatore Where   CodiceTipoDocumento=@CodiceTipoDocumento";
                    cmdFiltriVisibilita0.CommandText = strCmdFiltriVisibilita0;

                    dtVisibilita0 = TnetSql.ExcuteTransactionDataReader(cmdFiltriVisibilita0);
                    if (dtVisibilita0 == null || dtVisibilita0.Rows.Count == 0)
                    {
                        Errore = "Utente non abilitato a visualizzare il tipo documento.";
                        return null;
                    }
                    else
                    {
                        // recupero il tipo dei dati
                        strCmdFiltriVisibilita0 = "select CodCampo,Tipo from AS_TipiDocumento_Corpo  where CodTipoDocumento=@CodiceTipoDocumento and DataInizioValiditaDocumenti='S'";
                        cmdFiltriVisibilita0.CommandText = strCmdFiltriVisibilita0;

                        DataTable dtfildatitipodati = TnetSql.ExcuteTransactionDataReader(cmdFiltriVisibilita0);
                        if (dtfildatitipodati != null && dtfildatitipodati.Rows.Count > 0)
                        {
                            // With Anno 2021 and 2022, type 12 and a date field 3 this yields "
                            // year(  AS_IndiciConser.[12-3] )  IN (2021,2022)"; a non-date field
                            // is compared directly.
                            string[] anni = dtVisibilita0.AsEnumerable().Select(s => s.Field<int>("Anno").ToString()).ToArray();
                            string valoriAnni = string.Join(",", anni);
                            strWhereVisibilita = " AS_IndiciConser.[" + _parCodiceTipoDocumento.ToString() + "-" + dtfildatitipodati.Rows[0]["CodCampo"].ToString() + "] ";
                            if (dtfildatitipodati.Rows[0]["Tipo"].ToString() == "D")
                            {
                                strWhereVisibilita = " year( " + strWhereVisibilita + ")";
                            }
                            strWhereVisibilita = strWhereVisibilita + "  IN (" + valoriAnni + ")";
                        }
                    }
                }
            }

            DataTable DtRisultati = new DataTable();
            SqlCommand cmd = new SqlCommand();
            String strCmd = "select distinct ";

            // numRecTop of 0 or less leaves out TOP, returning every matching row.
            if(numRecTop>0)
                strCmd = strCmd + " top " + numRecTop.ToString()+ " "; 

            strCmd = strCmd + " AS_Lotti_Testata.CodDescrittivo ";

            // Only top-level rows are returned: rows that carry a parent key, the children found
            // by GetFigli, are left out.
            String strwhere = " Where AS_IndiciConser.CodiceDitta =@CodiceDitta and  CodiceTipoDocumento=@CodiceTipoDocumento " +
                              " and (Id_PadreNotifica is null  or Id_PadreNotifica='') ";

            if (strWhereVisibilita != string.Empty)
            {
                strwhere = strwhere + " AND " + strWhereVisibilita;
            }

            SqlParameter parCod = new SqlParameter("@CodiceDitta", System.Data.SqlDbType.NVarChar);
            parCod.Value = par_CodDitta;
            cmd.Parameters.Add(parCod);
             
            SqlParameter parCodTipo = new SqlParameter("@CodiceTipoDocumento", System.Data.SqlDbType.Int);
            parCodTipo.Value = _parCodiceTipoDocumento;
            cmd.Parameters.Add(parCodTipo);
            int contPar = 0;
            // Each filter can add a selected column, a WHERE condition, or both; closing brackets
            // in names are doubled so the identifier stays inside its brackets.
            foreach (ClsFiltroGenerico Fltr in _filtri)
            {
                if (!string.IsNullOrEmpty(Fltr.CampoSelect))
                {
                    strCmd = strCmd + ",   AS_IndiciConser.[" + Fltr.CampoSelect.Replace("]", "]]") + "] ";
                    if (!string.IsNullOrEmpty(Fltr.Alias))
                    {
                        strCmd = strCmd + " as [" + Fltr.Alias.Replace("]", "]]") + "] ";
                    }
                }

                if (!string.IsNullOrEmpty(Fltr.NomeFiltro))
                {
                    // Parameters are numbered in sequence across filters; a filter with Valore2
                    // takes two numbers, so a first two-value filter uses @p1 and @p2 and the next
                    // filter starts at @p3.
                    contPar++;
                    int par1 = contPar;
                    int par2 = 0;
                    if (!string.IsNullOrEmpty(Fltr.Valore2))
                    {
                        contPar++;
                        par2 = contPar;
                    }
                    String stroOperatore = Fltr.Valore;
                    // The operator helper returns the SQL fragment and may rewrite the value
                    // through the ref argument; the result is written back into the caller's
                    // filter object.
                    String strFiltro = ClsOperatoreFiltro.GetStringWhereOperatoreSql(Fltr.Operatore, par1, par2, ref stroOperatore);
                    Fltr.Valore = stroOperatore;
                    strwhere = strwhere + " AND   AS_IndiciConser.[" + Fltr.NomeFiltro.Replace("]", "]]") + "]" + strFiltro;
                    SqlParameter CurrParamUtente = new SqlParameter();
                    CurrParamUtente.ParameterName = "@p" + par1;

                    {
                        // The parameter's SQL type comes from the filter's type letter, the same
                        // mapping AddCmdInsert uses for stored values.
                        CurrParamUtente.SqlDbType = Utility.ClsUtilityCompareCampi.GetSqlDbTypeFromTipoBF(Fltr.Tipo.Lettera);
                    }

                    CurrParamUtente.Value = Fltr.Valore;
                    cmd.Parameters.Add(CurrParamUtente);

                    if (par2 > 0)
                    {
                        SqlParameter CurrParamUtente2 = new SqlParameter();
                        CurrParamUtente2.ParameterName = "@p" + par2;
                        CurrParamUtente2.SqlDbType = Utility.ClsUtilityCompareCampi.GetSqlDbTypeFromTipoBF(Fltr.Tipo.Lettera);


                        CurrParamUtente2.Value = Fltr.Valore2;

                        cmd.Parameters.Add(CurrParamUtente2);
                    }
                }
            }

            // The fixed columns follow the filter columns; with DISTINCT, duplicate rows across
            // all selected columns collapse into one.
            strCmd = strCmd + ", AS_IndiciConser.CodiceDitta, AS_IndiciConser.IdCategoria, AS_IndiciConser.IdCampo, AS_IndiciConser.NomeFile, "+ 
                               " AS_IndiciConser.DataNotifica, AS_IndiciConser.Tipo, "+ 
                               " AS_IndiciConser.MessageId, " + 
                               " AS_IndiciConser.CodiceLotto ";

            // The lot join matches both lot code and company, so index rows only pair with lots of
            // the same company.
            strCmd = strCmd + " FROM            " + 
                              "AS_IndiciConser INNER JOIN " +
                              " AS_Lotti_Testata ON AS_IndiciConser.CodiceLotto = AS_Lotti_Testata.Codice AND AS_IndiciConser.CodiceDitta = AS_Lotti_Testata.CodiceDitta ";

           
           
            strCmd = strCmd + strwhere;

            cmd.CommandText = strCmd;


            // Whatever the reader call returns, null included, is passed straight to the caller.
            DtRisultati = TnetSql.ExcuteTransactionDataReader(cmd);

            return DtRisultati;
        }


        /// <summary>
        /// Restituisce gli indici per conservazione relativi a uno specifico documento
        /// </summary>
        /// <param name="par_CodiceLotto">Lotto di interesse</param>
        /// <param name="par_CodiceDitta">Ditta di interesse</param>
        /// <param name="par_CodiceCategoria">Categoria del documento</param>
        /// <param name="par_IdDocumento">Id del documento</param>
        /// <param name="strXml">@strXml Stringa in formato XML con gli indici da conservare</param>
        /// <param name="Errore">@Errore Se causato</param>
        /// <returns></returns>
        public static bool GetIndiciRicerca(Object par_CodiceLotto, Object par_CodiceDitta, Object par_CodiceCategoria, Object par_IdDocumento, ref String strXml, ref String Errore)
        {
            try
            {
                // One row per field of the lot's document type; the alias falls back to
                // Descrizione when AttributoConservazione is null.
                SqlCommand cmdIndiciConser = new SqlCommand(@" select    isnull( AS_TipiDocumento_Testata.Codice,'') as TipoDoc,  isnull(AS_TipiDocumento_Corpo.CodCampo,'') as CodCampo , isnull( AS_TipiDocumento_Corpo.AttributoConservazione,AS_TipiDocumento_Corpo.Descrizione ) as AttributoConservazione  From   AS_Lotti_Testata   INNER JOIN   AS_TipiDocumento_Testata ON AS_Lotti_Testata.TipoDocumento = AS_TipiDocumento_Testata.Codice   INNER JOIN  AS_TipiDocumento_Corpo ON AS_TipiDocumento_Corpo.CodTipoDocumento = AS_TipiDocumento_Testata.Codice  WHERE        (AS_Lotti_Testata.Codice = @Codice)");                        
                SqlParameter parCodice = new SqlParameter("@Codice", System.Data.SqlDbType.Int);
                parCodice.Value = par_CodiceLotto;
                cmdIndiciConser.Parameters.Add(parCodice);

                DataTable dt = TnetSql.ExcuteTransactionDataReader(cmdIndiciConser);
                if (dt != null && dt.Rows.Count > 0)
                {
                    string queryCampi = "";
                    foreach (DataRow dr in dt.Rows)
                    {
                        if (!String.IsNullOrEmpty(queryCampi))
                            queryCampi = queryCampi + ",";
                        // For type 12, field 3 and attribute "Numero" each field adds "[12-3]   as
                        // [Numero] ", so XML elements are named after the attributes.
                        queryCampi = queryCampi + "[" + dr["TipoDoc"].ToString().Trim() + "-" + dr["CodCampo"].ToString().Trim() + "]   as [" + dr["AttributoConservazione"].ToString().Trim() + "] ";
                    }

                    // FOR XML PATH('IndiciRicerca') wraps each matching row in an IndiciRicerca
                    // element; the XML text is read from the first cell of the result.
                    queryCampi = "Select " + queryCampi +
                        "From AS_IndiciConser where CodiceDitta=@CodiceDitta and IdCategoria=@IdCategoria and IdCampo=@IdCampo   FOR XML PATH('IndiciRicerca') ";

                    SqlCommand cmdDati = new SqlCommand(queryCampi);

                    SqlParameter parDitta = new SqlParameter("@CodiceDitta", System.Data.SqlDbType.NVarChar);
                    parDitta.Value = par_CodiceDitta;
                    cmdDati.Parameters.Add(parDitta);

                    // Company, document and category are all bound as NVarChar whatever object
                    // type the caller passes.
                    SqlParameter parIdDoc = new SqlParameter("@IdCampo", System.Data.SqlDbType.NVarChar);
                    parIdDoc.Value = par_IdDocumento;
                    cmdDati.Parameters.Add(parIdDoc);

                    SqlParameter parIdCateg = new SqlParameter("@IdCategoria", System.Data.SqlDbType.NVarChar);
                    parIdCateg.Value = par_CodiceCategoria;
                    cmdDati.Parameters.Add(parIdCateg);


                    DataTable dtIndici = TnetSql.ExcuteTransactionDataReader(cmdDati);

                    if (dtIndici != null && dtIndici.Rows.Count > 0)
                    {
                        strXml = dtIndici.Rows[0][0].ToString();  
                        return true;
                    }
                    else
                    {
                        // The message is appended to any text already in Errore rather than
                        // replacing it.
                        Errore = Errore + "Non è stato possibile definire gli attributi degli indici di ricerca. Categoria: '" + par_CodiceCategoria + "' Documento: '" + par_IdDocumento + "'";
                        return false;
                    }
                }
                else
                {
                    // A lot whose document type has no fields returns false without setting
                    // Errore.
                    return false;
                }
            }
            catch (Exception)
            {
                // Any exception is reduced to the same message as the no-data case; the exception
                // details are not kept.
                Errore = Errore + "Non è stato possibile definire gli attributi degli indici di ricerca. Categoria: '" + par_CodiceCategoria + "' Documento: '" + par_IdDocumento + "'";
                return false;
            }
        }
    }
}
