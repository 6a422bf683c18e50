/*
 * Reads and writes archiving metadata for documents in BUS_SalvataggioDoc, for automatic folders
 * in BUS_FascicoliAutomatici, and in the link tables that tie business objects to categories. It
 * builds SQL text and SqlCommand parameters and runs them through TnetSql. An instance carries the
 * object identity (AziendaBusiness, CodiceOggetto, TipoOggetto, Serie, Registro) and the category
 * and record keys, which instance methods read to fill parameters. Static methods take everything
 * as arguments. Searches first collect distinct categories, filter each by user permission or
 * visibility, and join per-category queries with UNION. Save methods queue commands in a
 * TnetSqlCommandCollection and pass them to a single ExecuteTransaction call, using column lists
 * read at runtime from INFORMATION_SCHEMA.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Linq;

namespace DB
{
    /// <summary>
    /// Mutable holder of the identity and keys used by the instance queries. No property setter
    /// validates its value; the only length checks are in Verifica, which runs when Salva is
    /// called. Because the constructor presets Registro and Serie to "*", a caller that never sets
    /// them sends the wildcard itself as the first lookup value.
    /// </summary>
    public class DB_InfoBus
    {

        #region Variabili Private
        private string _codiceOggetto = string.Empty; // corrisponde  a  docindex.AziendaBusiness
        private string _tipoOggetto = string.Empty;  // corrisponde  a  docindex.TipoOggettoBusiness
        /// <summary>
        /// Preset to "*" by the constructor. Lookups try this value first and fall back to "*",
        /// reporting through their out parameters which value actually matched.
        /// </summary>
        private string _registro = string.Empty;
        private string _tipo = string.Empty;
        /// <summary>
        /// Preset to "*" by the constructor and overwritten by the row mappers only when td_serie
        /// is not null. Lookups try it first and then fall back to "*".
        /// </summary>
        private string _serie = string.Empty;
        private int _codFascicolo = -1;

        #endregion


        #region Propietà

        
        private bool _IsNew;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        
        /// <summary>
        /// Filled by GetInfoGenerali from the Id column of the first row only. The per-row ids of a
        /// multi-row document live in ListaInfoSalvataggio[i].ID instead.
        /// </summary>
        private Nullable<int> _Id;
        public Nullable<int> Id
        {
            get { return _Id; }
            set { _Id = value; }
        }

        /// <summary>
        /// With ChiaveRecordCategoria it selects every BUS_SalvataggioDoc row of one document.
        /// Salva, both Delete overloads and GetInsert bind the backing field; when it has no value
        /// they send DBNull, and under ANSI null comparison an equality test against NULL matches
        /// no row.
        /// </summary>
        private Nullable<int> _CodiceCategoria;
        public Nullable<int> CodiceCategoria
        {
            get { return _CodiceCategoria; }
            set { _CodiceCategoria = value; }
        }
        
        /// <summary>
        /// Second half of the document key. When it is null, the delete and existence checks built
        /// from it cannot match any row, as for CodiceCategoria.
        /// </summary>
        private Nullable<int> _ChiaveRecordCategoria;
        public Nullable<int> ChiaveRecordCategoria
        {
            get { return _ChiaveRecordCategoria; }
            set { _ChiaveRecordCategoria = value; }
        }

        private string _DaArchiviazioneAutomatica;
        public string DaArchiviazioneAutomatica
        {
            get { return _DaArchiviazioneAutomatica; }
            set { _DaArchiviazioneAutomatica = value; }
        }

        /// <summary>
        /// Verifica allows at most 12 characters. GetInsert does not bind this property: the
        /// codditt column is filled from each row's value dictionary like any other schema column.
        /// </summary>
        private string _codditt;
        public string codditt
        {
            get { return _codditt; }
            set { _codditt = value; }
        }

        /// <summary>
        /// Single-character flag checked third when GetInfoGenerali derives Provenienza; Verifica
        /// rejects values longer than one character.
        /// </summary>
        private string _DaAssociazioneDifferita;
        public string DaAssociazioneDifferita
        {
            get { return _DaAssociazioneDifferita; }
            set { _DaAssociazioneDifferita = value; }
        }

        private string _DaArchiviazioneConBarcode;
        public string DaArchiviazioneConBarcode
        {
            get { return _DaArchiviazioneConBarcode; }
            set { _DaArchiviazioneConBarcode = value; }
        }

        /// <summary>
        /// Used both as a query parameter and as the second argument of TnetSql.ExecuteReaderBus
        /// and of the ExecuteReader call in ChekCampoBusiness, so it also chooses where those
        /// queries run. Verifica allows at most 100 characters.
        /// </summary>
        private string _AziendaBusiness;
        public string AziendaBusiness
        {
            get { return _AziendaBusiness; }
            set { _AziendaBusiness = value; }
        }

        public string CodiceOggetto
        {
            get { return _codiceOggetto; }
            set { _codiceOggetto = value; }
        }

        public string TipoOggetto
        {
            get { return _tipoOggetto; }
            set { _tipoOggetto = value; }
        }

        public string Registro
        {
            get { return _registro; }
            set { _registro = value; }
        }

        public string Tipo
        {
            get { return _tipo; }
            set { _tipo = value; }
        }

        public string Serie
        {
            get { return _serie; }
            set { _serie = value; }
        }

        /// <summary>
        /// Key of the BUS_FascicoliAutomatici row handled by SalvaFascicolo, AddKeyBusToFascicolo
        /// and the fascicolo command builders; it must be set before those calls, since the default
        /// is -1.
        /// </summary>
        public int CodFascicolo
        {
            get { return _codFascicolo; }
            set { _codFascicolo = value; }
        }

        /// <summary>
        /// Indica se il salvataggio in BUS_SalvataggioDoc e' da aggiornare con la Mappatura/BussinessFile
        /// </summary>
        private bool _aggiornamentoListaCampiDaMappatua = false;
        public bool AggiornamentoListaCampiDaMappatua
        {
            get { return _aggiornamentoListaCampiDaMappatua; }
            set { _aggiornamentoListaCampiDaMappatua = value; }
        }

        /// <summary>
        /// Defaults to FascicolazioneAutomatica. GetInfoGenerali overwrites it only when one of the
        /// three origin flags is "S", so a row with all flags "N" keeps the default.
        /// </summary>
        private Utility.enumTipoProvenienza _provenienza;
        public Utility.enumTipoProvenienza Provenienza
        {
            get { return _provenienza; }
            set { _provenienza = value; }
        }


        /// <summary>
        /// One entry per stored row: Get and GetByIdFascicolo fill it with a principal marker and a
        /// column-to-value dictionary per row. Salva turns each entry into one insert, and the
        /// fascicolo save methods process only entries with bPrincipale set.
        /// </summary>
        private List<Utility.ClsInfoSalvataggio> _listaInfoSalvataggio;
        public List<Utility.ClsInfoSalvataggio> ListaInfoSalvataggio
        {
            get { return _listaInfoSalvataggio; }
            set { _listaInfoSalvataggio = value; }
        }
        #endregion


        #region Costruttori
        /// <summary>
        /// Sets the defaults the lookups depend on: Registro and Serie as "*" and Provenienza as
        /// FascicolazioneAutomatica; all other strings except the three object-identity fields
        /// start null.
        /// </summary>
        public DB_InfoBus()
        {
            _provenienza = Utility.enumTipoProvenienza.FascicolazioneAutomatica;
            _registro = "*";
            _serie = "*";
        }
        #endregion


        #region Funzioni di ricerca (amministratore)

        #region FASCICOLI

        // i parametri verificati sono  i campi obbligatori  xsalvataggio
        public bool CheckFascicoloAutomaticoAssociato(string strWhere, Dictionary<string, string> ListaValoriPrincipali, bool bDeletePrimaNota, out List<int> codFascicolo)
        {
            // The out list is created before the try, so the caller always receives a list, even
            // when the method returns false; rows already read before a failure remain in it.
            codFascicolo = new List<int>();
            try
            {
                // strWhere is raw SQL whose @names must match the keys of ListaValoriPrincipali,
                // because CreateSqlCommandParameter creates one parameter per key. An empty
                // strWhere reads every folder row.
                string SQL =
                @"SELECT CodFascicolo FROM BUS_FascicoliAutomatici ";

                if (strWhere != string.Empty)
                {
                    SQL = SQL + ' ' + " WHERE " + strWhere;
                }

                // devo eliminare quelli che non sono ancora stati elaborati  (tm_anno is null)
                if (bDeletePrimaNota)
                {
                    // Picks the keyword so the null filter joins correctly: with strWhere "" and
                    // bDeletePrimaNota true the text ends "FROM BUS_FascicoliAutomatici   where
                    // (tm_anno is null)"; with a strWhere it appends " and (tm_anno is null)"
                    // after it.
                    if (strWhere != string.Empty)
                    {
                        SQL = SQL + ' ' + " and (tm_anno is null)";
                    }
                    else
                    {
                        SQL = SQL + ' ' + " where (tm_anno is null)";
                    }
                }

                // Parameter types are looked up in the schema of BUS_SalvataggioDoc, not of the
                // queried table, so each key must also be a column there; otherwise the lookup
                // throws and the catch turns it into a false return.
                SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipali);
                cmd.CommandText = SQL;

                DataTable dt = TnetSql.ExecuteReader(cmd);
                if (dt != null)
                {
                    for (int i = 0; i < dt.Rows.Count; i++)
                    {
                        // Each CodFascicolo is turned into text and then parsed, so a NULL value
                        // becomes an empty string and makes Convert.ToInt32 throw, which the catch
                        // turns into false.
                        codFascicolo.Add(Convert.ToInt32(dt.Rows[i]["CodFascicolo"].ToString()));
                    }
                }
                return true;
            }
            catch (Exception Err)
            {
                // Every exception, from SQL or conversion, is reduced to false with no message for
                // the caller.
                return false;
            }
        }

        /// <summary>
        /// Sets mo_vers to newVersion on the folder rows selected by strWhere. newVersion is an
        /// int, so concatenating it into the text cannot change the statement's structure.
        /// </summary>
        public bool AggiornamentoVersioneFascicolazioneAutomatica(string strWhere, Dictionary<string, string> ListaValoriPrincipali, int newVersion)
        {
            try
            {

                // With an empty strWhere nothing runs and the method still returns true, so it
                // never updates the whole table.
                if (strWhere != string.Empty)
                {
                    string SQL = "update   BUS_FascicoliAutomatici  set mo_vers=" + newVersion + ' ' + " ";
                    SQL = SQL + ' ' + " WHERE " + strWhere;

                    SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipali);
                    cmd.CommandText = SQL;

                    // The UPDATE is sent through ExecuteReader and the returned table is ignored;
                    // only the absence of an exception counts as success.
                    DataTable dt = TnetSql.ExecuteReader(cmd);
                }

                return true;
            }
            catch (Exception Err)
            {
                return false;
            }
        }

       

        /// <summary>
        /// Builds an instance from a BUS_FascicoliAutomatici row: only AziendaBusiness, codditt and
        /// td_serie (as Serie) are copied, each only when not DBNull. The three origin flags are
        /// forced to "N" and Provenienza to FascicolazioneAutomatica whatever the row holds.
        /// </summary>
        private static DB_InfoBus GetInfoGeneraliDaFascicolo(DataRow rd)
        {
            DB_InfoBus _dbInfoBus = new DB_InfoBus();
            _dbInfoBus.AggiornamentoListaCampiDaMappatua = false;
            _dbInfoBus.DaArchiviazioneAutomatica = "N";
            _dbInfoBus.DaAssociazioneDifferita = "N";

            if (rd["AziendaBusiness"] != DBNull.Value) { _dbInfoBus.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]); }
            if (rd["codditt"] != DBNull.Value) { _dbInfoBus.codditt = Convert.ToString(rd["codditt"]); }
            if (rd["td_serie"] != DBNull.Value) { _dbInfoBus.Serie = Convert.ToString(rd["td_serie"]); }

            _dbInfoBus.DaArchiviazioneConBarcode = "N";

            _dbInfoBus.Provenienza = Utility.enumTipoProvenienza.FascicolazioneAutomatica;

            return _dbInfoBus;
        }
        #endregion


        /// <summary>
        /// Maps the general columns of a BUS_SalvataggioDoc row. Each column is copied only when
        /// not DBNull, so missing values keep the constructor defaults; for example, a null
        /// td_serie leaves Serie at "*".
        /// </summary>
        private static DB_InfoBus GetInfoGenerali(DataRow rd)
        {
            DB_InfoBus _dbInfoBus = new DB_InfoBus();
            _dbInfoBus.AggiornamentoListaCampiDaMappatua = false;

            if (rd["Id"] != DBNull.Value) { _dbInfoBus.Id = Convert.ToInt32(rd["Id"]); }
            if (rd["CodiceCategoria"] != DBNull.Value) { _dbInfoBus.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]); }
            if (rd["ChiaveRecordCategoria"] != DBNull.Value) { _dbInfoBus.ChiaveRecordCategoria = Convert.ToInt32(rd["ChiaveRecordCategoria"]); }
            if (rd["DaArchiviazioneAutomatica"] != DBNull.Value) { _dbInfoBus.DaArchiviazioneAutomatica = Convert.ToString(rd["DaArchiviazioneAutomatica"]); }
            if (rd["codditt"] != DBNull.Value) { _dbInfoBus.codditt = Convert.ToString(rd["codditt"]); }
            if (rd["td_serie"] != DBNull.Value) { _dbInfoBus.Serie = Convert.ToString(rd["td_serie"]); }
            if (rd["DaAssociazioneDifferita"] != DBNull.Value) { _dbInfoBus.DaAssociazioneDifferita = Convert.ToString(rd["DaAssociazioneDifferita"]); }
            if (rd["AziendaBusiness"] != DBNull.Value) { _dbInfoBus.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]); }
            if (rd["DaArchiviazioneConBarcode"] != DBNull.Value) { _dbInfoBus.DaArchiviazioneConBarcode = Convert.ToString(rd["DaArchiviazioneConBarcode"]); }

            // First "S" wins: a row with DaArchiviazioneAutomatica "N", DaArchiviazioneConBarcode
            // "S" and DaAssociazioneDifferita "S" gets DaArchiviazioneBarcode. With all flags
            // other than "S", Provenienza keeps its default.
            if (_dbInfoBus.DaArchiviazioneAutomatica == "S")
                _dbInfoBus.Provenienza = Utility.enumTipoProvenienza.DaArchiviazioneAutomatica;
            else if (_dbInfoBus.DaArchiviazioneConBarcode == "S")
                _dbInfoBus.Provenienza = Utility.enumTipoProvenienza.DaArchiviazioneBarcode;
            else if (_dbInfoBus.DaAssociazioneDifferita == "S")
                _dbInfoBus.Provenienza = Utility.enumTipoProvenienza.DaAssociazioneDifferita;

            return _dbInfoBus;
        }

        /// <summary>
        /// Restituisce l'elenco dei campi della tabella BUS_SalvataggioDoc con le relative tipologie
        /// </summary>
        /// <returns></returns>
        public static List<Campo> GetElencoCampiBUS_SalvataggioDoc()
        {
            // Column names and SQL type names of BUS_SalvataggioDoc, read live from
            // INFORMATION_SCHEMA; the save paths use this list to decide which columns to write.
            return GetElencoCampiBUS("BUS_SalvataggioDoc");
        }

        /// <summary>
        /// Same schema read for BUS_FascicoliAutomatici, used by the folder save and load methods.
        /// </summary>
        public static List<Campo> GetElencoCampiBUS_FascicoliAutomatici()
        {
            return GetElencoCampiBUS("BUS_FascicoliAutomatici");
        }

        /// <summary>
        /// Links a general-ledger registration to a document. It looks for a row of this company,
        /// category and record with pn_numreg greater than 0 whose other columns are all null. When
        /// none exists, or no old registration is given, it inserts a new row; otherwise it moves
        /// the matching rows from the old number and date to the new ones. It returns true in every
        /// completed case, leaves msgErrore unchanged, and lets exceptions from TnetSql propagate.
        /// </summary>
        public static bool Chek_AssociaRegistrazionePrimaNotaManualmente(
            string aziendaBus,
            string codditt,
            Int32 CodiceCategoria,
            Int32 ChiaveRecordCategoria,
            DateTime pn_datreg,
            Int32 pn_numreg,
            DateTime? pn_datregOld,
            Int32? pn_numregOld,
            ref string msgErrore)
        {

            string query;

            // Dynamic SQL: @sql starts with the fixed filters and "(1=1", then the SELECT over
            // INFORMATION_SCHEMA.COLUMNS appends " and <column> is null " for every column outside
            // the exclusion list. The closing parenthesis is added last and sp_executesql runs the
            // text with @codditt and @AziendaBusiness. For a table whose only extra columns are A
            // and B, the filter ends "(1=1  and A is null  and B is null ) ".
            query = " declare @sql nvarchar(max)    " +
                    " set @sql = 'SELECT *  FROM  BUS_SalvataggioDoc    where codditt = @codditt and        AziendaBusiness = @AziendaBusiness and     " +
                                "ChiaveRecordCategoria = " + ChiaveRecordCategoria.ToString() + "   and CodiceCategoria=" + CodiceCategoria.ToString() + "     " +
                                " and  [pn_numreg]>0  and (1=1 '   " +
                    " select @sql = @sql + ' and ' + column_name + ' is null ' from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME = 'BUS_SalvataggioDoc' " +
                                      "and column_name not in ('CodiceCategoria'   " +
                                                               ", 'ChiaveRecordCategoria'   " +
                                                               ", 'DaArchiviazioneAutomatica'   " +
                                                               ", 'codditt'   " +
                                                               ", 'pn_datreg'  " +
                                                               ", 'pn_numreg'  " +
                                                               ", 'DaAssociazioneDifferita'  " +
                                                               ", 'AziendaBusiness'  " +
                                                               ", 'DaArchiviazioneConBarcode'  " +
                                                               ", 'PRINCIPALE', 'Id')         " +
                                 " select @sql = @sql + ') '    " +
                    " exec sp_executesql @sql, N'@codditt nvarchar(max), @AziendaBusiness nvarchar(max)', @codditt, @AziendaBusiness";

            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = query;

            // The ?? operator turns a null company into an empty string for this lookup, so the
            // parameter always carries a value.
            SqlParameter parFiltroAziendaBusiness = new SqlParameter("@AziendaBusiness", aziendaBus ?? string.Empty);
            parFiltroAziendaBusiness.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parFiltroAziendaBusiness);

            SqlParameter parFiltrocodditt = new SqlParameter("@codditt", codditt ?? string.Empty);
            parFiltrocodditt.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parFiltrocodditt);

            DataTable dt = null;

            dt = TnetSql.ExecuteReader(cmd);

            // The insert branch also runs when a matching row exists but either old value is
            // missing, so a call without the previous date and number always adds a new row.
            if (dt == null || dt.Rows.Count == 0 || !pn_datregOld.HasValue || !pn_numregOld.HasValue)
            {
                // The new id is MAX(id)+1 computed in the same batch, so 41 becomes 42 and an
                // empty table starts at 1. The three origin flags and PRINCIPALE are written as
                // the literal 'N'.
                query = " declare @id as int" +
                             "     select @id = ISNULL(MAX(id), 0) + 1 " +
                                " FROM[BUS_SalvataggioDoc] " +
                        " INSERT INTO[dbo].[BUS_SalvataggioDoc] " +
                        " ([id], [CodiceCategoria],[ChiaveRecordCategoria],[DaArchiviazioneAutomatica],[codditt],[pn_datreg],[pn_numreg],[DaAssociazioneDifferita],[AziendaBusiness],[DaArchiviazioneConBarcode],[PRINCIPALE]) " +
                    " VALUES " +
                    " (@id,@CodiceCategoria, @ChiaveRecordCategoria, 'N', @codditt, @pn_datreg, @pn_numreg,'N', @AziendaBusiness ,'N','N') ";

                cmd.CommandText = query;
                // Clearing removes the two parameters used by the search, because the insert
                // declares its own @AziendaBusiness and @codditt and a second parameter with the
                // same name cannot be added.
                cmd.Parameters.Clear();

                SqlParameter parDAtaRegistrazione = new SqlParameter("@pn_datreg", pn_datreg);
                parDAtaRegistrazione.SqlDbType = SqlDbType.DateTime;
                cmd.Parameters.Add(parDAtaRegistrazione);

                SqlParameter parNumRegistrazione = new SqlParameter("@pn_numreg", pn_numreg);
                parNumRegistrazione.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(parNumRegistrazione);


                SqlParameter parAziendaBusiness = new SqlParameter("@AziendaBusiness", aziendaBus);
                parAziendaBusiness.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(parAziendaBusiness);

                SqlParameter parcodditt = new SqlParameter("@codditt", codditt);
                parcodditt.SqlDbType = SqlDbType.NVarChar;
                cmd.Parameters.Add(parcodditt);

                SqlParameter parCodiceCategoria = new SqlParameter("@CodiceCategoria", CodiceCategoria);
                parCodiceCategoria.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(parCodiceCategoria);

                SqlParameter parChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", ChiaveRecordCategoria);
                parChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(parChiaveRecordCategoria);

                cmd.CommandText = query;

                TnetSql.ExecuteNonQuery(cmd);
            }
            else
            {
                // Old and new values are placed in the @sql text. Dates are formatted yyyy-MM-dd,
                // so any time part is lost, and the quotes are doubled because the text sits
                // inside the @sql literal. The same "all other columns null" filter as the search
                // limits the update to bare registration rows.
                query = " declare @sql nvarchar(max)  " +
                        " set @sql = 'update   [BUS_SalvataggioDoc] set pn_numreg=" + pn_numreg + ", pn_datreg=  CAST(''" + pn_datreg.ToString("yyyy-MM-dd") + "'' AS DATETIME)  " +
                        " where pn_numreg=" + pn_numregOld.Value + "and  pn_datreg=  CAST(''" + pn_datregOld.Value.ToString("yyyy-MM-dd") + "'' AS DATETIME)  " +
                        "    and codditt = @codditt and        AziendaBusiness = @AziendaBusiness and     ChiaveRecordCategoria = " + ChiaveRecordCategoria.ToString() + "   " +
                        " and CodiceCategoria=" + CodiceCategoria.ToString() + "     and (1=1 '   " +
                    " select @sql = @sql + ' and ' + column_name + ' is null ' from INFORMATION_SCHEMA.COLUMNS where TABLE_NAME = 'BUS_SalvataggioDoc' " +
                                      "and column_name not in ('CodiceCategoria'   " +
                                                               ", 'ChiaveRecordCategoria'   " +
                                                               ", 'DaArchiviazioneAutomatica'   " +
                                                               ", 'codditt'   " +
                                                               ", 'pn_datreg'  " +
                                                               ", 'pn_numreg'  " +
                                                               ", 'DaAssociazioneDifferita'  " +
                                                               ", 'AziendaBusiness'  " +
                                                               ", 'DaArchiviazioneConBarcode'  " +
                                                               ", 'PRINCIPALE', 'Id')         " +
                                 " select @sql = @sql + ') '    " +
                    " exec sp_executesql @sql, N'@codditt nvarchar(max), @AziendaBusiness nvarchar(max)', @codditt, @AziendaBusiness";

                // No Clear here: the command still holds @AziendaBusiness and @codditt from the
                // search, which the final sp_executesql call passes into the dynamic update.
                cmd.CommandText = query;

                TnetSql.ExecuteNonQuery(cmd);
            }

            return true;

        }

        /// <summary>
        /// Finds a principal, automatically archived row with the given invoice name and SDI id for
        /// this company and firm. IsFind and idRecordCategoria are reset first, so a caller sees
        /// false and -1 when nothing matches. The method returns true whenever the query completes.
        /// </summary>
        public static bool Chek_fatturaInBus(string aziendaBus, string dittaBus, string ie_nome_fattura, string ie_id_sdi, ref bool IsFind, ref int idRecordCategoria, ref string msgErrore)
        {
            IsFind = false;
            idRecordCategoria = -1;
            string query = " SELECT ChiaveRecordCategoria " +
                            " FROM  BUS_SalvataggioDoc  " +
                        " where codditt = @codditt and        " +
                                " AziendaBusiness = @AziendaBusiness and  " +
                                " ie_nome_fattura = @ie_nome_fattura " +
                                "  and ie_id_sdi = @ie_id_sdi  and PRINCIPALE = 'S'  and DaArchiviazioneAutomatica = 'S'";


            SqlCommand cmd = new SqlCommand();

            SqlParameter par;

            par = new SqlParameter("@AziendaBusiness", aziendaBus);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);

            par = new SqlParameter("@codditt", dittaBus);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);

            par = new SqlParameter("@ie_nome_fattura", ie_nome_fattura);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);

            par = new SqlParameter("@ie_id_sdi", ie_id_sdi);
            par.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par);

            cmd.CommandText = query;

            DataTable dt = TnetSql.ExecuteReader(cmd);

            if (dt != null && dt.Rows.Count > 0)
            {
                IsFind = true;
                // Only the first matching row is used. The direct (Int32) cast requires
                // ChiaveRecordCategoria to come back as a non-null int.
                idRecordCategoria = (Int32)dt.Rows[0][0];
            }

            return true;
        }
        /// <summary>
        /// Reads name and data_type of every column of the given table. Single quotes in the name
        /// are doubled before it is placed in the LIKE text, and a null table from the reader gives
        /// an empty list.
        /// </summary>
        private static List<Campo> GetElencoCampiBUS(string NomeTabella)
        {

            DataTable dt = TnetSql.ExecuteReader(
                "SELECT column_name, data_type " +
                " FROM information_schema.COLUMNS " +
                " WHERE table_name LIKE '" + QuotaLiterale(NomeTabella) + "' ");

            List<Campo> result = new List<Campo>();

            if (dt != null)
            {
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    result.Add(new Campo { Nome = dt.Rows[i]["column_name"].ToString(), Tipo = dt.Rows[i]["data_type"].ToString() });
                }
            }

            return result;
        }


        /// <summary>
        /// Same as the private overload, but DBalternativo is passed to TnetSql.ExecuteReader as
        /// its second argument, so the schema is read from the source that argument selects.
        /// </summary>
        public static List<Campo> GetElencoCampiBUS(string NomeTabella, string DBalternativo)
        {

            DataTable dt = TnetSql.ExecuteReader(
                "SELECT column_name, data_type " +
                " FROM information_schema.COLUMNS " +
                " WHERE table_name LIKE '" + QuotaLiterale(NomeTabella) + "' "
                , DBalternativo);


            List<Campo> result = new List<Campo>();

            if (dt != null)
            {
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    result.Add(new Campo { Nome = dt.Rows[i]["column_name"].ToString(), Tipo = dt.Rows[i]["data_type"].ToString() });
                }
            }

            return result;
        }

        public static bool ChekCampo(string campo)
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText =
                 "SELECT column_name " +
                    " FROM information_schema.COLUMNS " +
                    " WHERE table_name LIKE 'BUS_SalvataggioDoc' " +
                    " and column_name=@campo";

            // The column name travels as a typed parameter; a null name is sent as an empty
            // string.
            SqlParameter parCampo = new SqlParameter("@campo", campo ?? string.Empty);
            parCampo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parCampo);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
            {
                return true;
            }
            return false;
        }


        public static bool ChekTable(string tableName)
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText =
                 "SELECT 1 FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = @tableName";

            // A null table name is sent as an empty string, so the query runs with a value that no
            // table has.
            SqlParameter parTableName = new SqlParameter("@tableName", tableName ?? string.Empty);
            parTableName.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parTableName);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// Returns the SQL type name of one column, read through dbAlternativo, or "" when the
        /// query returns no row. Both names have their quotes doubled before being placed in the
        /// text.
        /// </summary>
        public static string ChekCampo(string tableName, string ColumnName, string dbAlternativo)
        {
            DataTable dt = TnetSql.ExecuteReader(
                 "SELECT Data_Type FROM INFORMATION_SCHEMA.COLUMNS " +
                    " WHERE TABLE_NAME = '" + QuotaLiterale(tableName) + "' And column_name='" + QuotaLiterale(ColumnName) + "'", dbAlternativo);
            if (dt.Rows.Count == 0)
                return "";
            else
                return dt.Rows[0]["Data_Type"].ToString();


        }

        /// <summary>
        /// Returns the distinct BUS_SalvataggioDoc ids of one category and record key that also
        /// pass strWhere. The join with TestataProspettiva drops rows whose category has no header
        /// there. When RicercaSulPrincipale is set, only rows whose Principale equals
        /// sTipoPrincipale ("S" or "N" from the two public wrappers) are kept.
        /// </summary>
        private static List<int> GetIdRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, int codCategoria, int idDoc, string sTipoPrincipale)
        {
            string SQL = "SELECT distinct id " +
                        " FROM  BUS_SalvataggioDoc S JOIN TestataProspettiva C ON S.CodiceCategoria=C.Codice " +
                        " WHERE  S.CodiceCategoria=@CodiceCategoria and S.ChiaveRecordCategoria =@ChiaveRecordCategoria";

            if (strWhere != string.Empty)
            {
                SQL = SQL + " AND " + strWhere;
            }

            if (RicercaSulPrincipale)
            {
                if (strWhere != string.Empty)
                {
                    SQL = SQL + ' ' + " AND S.Principale='" + QuotaLiterale(sTipoPrincipale) + "'";
                }
                else
                {
                    SQL = SQL + ' ' + " AND S.Principale='" + QuotaLiterale(sTipoPrincipale) + "'";
                }
            }

            // Builds the dictionary parameters first; the category and record parameters are then
            // added to the same command, so strWhere must not use the names @CodiceCategoria or
            // @ChiaveRecordCategoria.
            SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);

            SqlParameter parCodiceCategoria = new SqlParameter("@CodiceCategoria", codCategoria);
            parCodiceCategoria.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parCodiceCategoria);

            SqlParameter parChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", idDoc);
            parChiaveRecordCategoria.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parChiaveRecordCategoria);

            cmd.CommandText = SQL;

            DataTable dt = TnetSql.ExecuteReader(cmd);
            List<int> res = new List<int>();

            if (dt != null)
            {
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    res.Add(Convert.ToInt32(dt.Rows[i]["id"].ToString()));
                }
            }

            return res;
        }

        /// <summary>
        /// True unless more than one principal row exists for the category and record, so zero rows
        /// also count as unique; a null result from the reader also gives true.
        /// </summary>
        public static bool bPrincipaleUnico(object par_codCategoria, object par_ChiaveRecordCategoria)
        {
            bool esito = true;
            string query = "select * from [BUS_SalvataggioDoc] where [PRINCIPALE]='S' and [CodiceCategoria]=@CodiceCategoria and [ChiaveRecordCategoria]=@ChiaveRecordCategoria";
            var cmd = new SqlCommand() { CommandText = query };
            SqlParameter parCode = new SqlParameter("@CodiceCategoria", par_codCategoria) { SqlDbType = SqlDbType.Int };
            cmd.Parameters.Add(parCode);

            SqlParameter parChiave = new SqlParameter("@ChiaveRecordCategoria", par_ChiaveRecordCategoria) { SqlDbType = SqlDbType.Int };
            cmd.Parameters.Add(parChiave);

            DataTable result = TnetSql.ExecuteReader(cmd);
            if (result != null && result.Rows != null && result.Rows.Count > 1)
            {
                esito = false;
            }

            return esito;
        }
        /// <summary>
        /// Runs the permission-filtered UNION built by GetQueryRicercaDocumentiVisibilita and
        /// groups its rows by category. For example, rows (5,10), (5,11) and (7,3) give {5: [10,
        /// 11], 7: [3]}. Field&lt;int&gt; requires both columns to be non-null ints, and with no
        /// rows the result is an empty dictionary.
        /// </summary>
        public Dictionary<int, List<int>> GetListaDocumentiRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string TipoPrincipale, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? codCategoria, string CodiceDitta, string Utente, bool IsAmministratore, bool ByPassaControlliPermessi)
        {
            SqlCommand cmd;

            string sqlAllQuery = GetQueryRicercaDocumentiVisibilita(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale,
                                TipoPrincipale, archiviazioneAutomatica, ArchiviazioneBarcode, codCategoria,
                                CodiceDitta, Utente, IsAmministratore, ByPassaControlliPermessi, out cmd);

            // The returned command already holds the dictionary parameters and the optional
            // @CodCategoria. Every part of the UNION uses those same names, so one parameter set
            // serves the whole statement.
            cmd.CommandText = sqlAllQuery;

            DataTable dt = TnetSql.ExecuteReader(cmd);
            Dictionary<int, List<int>> res = new Dictionary<int, List<int>>();

            if (dt != null && dt.Rows.Count > 0)
            {
               foreach(var gruppo in dt.AsEnumerable().GroupBy(x=> x.Field<int>("CodiceCategoria")).Select(grp=> new
                {
                    CodiceCategoria = grp.Key,
                    ChiaveRecordCategoria = grp
                }))
                {
                    List<int> ListIdCatRecord = new List<int>();
                    foreach (DataRow dr in gruppo.ChiaveRecordCategoria)
                    {
                        ListIdCatRecord.Add(dr.Field<int>("ChiaveRecordCategoria"));
                    }
                    res.Add(gruppo.CodiceCategoria, ListIdCatRecord);
                }
            }

            return res;
        }

        /// <summary>
        /// Two passes: first a category-only query finds which categories have matching documents;
        /// then for each one a full query is built. Categories the user may use get a plain
        /// CodiceCategoria filter. Others are joined with the user's visibility query, and are
        /// dropped when that query is empty. The parts are joined with UNION.
        /// </summary>
        private static string GetQueryRicercaDocumentiVisibilita(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, 
                                                                string TipoPrincipale, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? codCategoria, 
                                                                string CodiceDitta, string Utente, bool IsAmministratore, bool ByPassaControlliPermessi, out SqlCommand cmd)
        {

            cmd = new SqlCommand();

            string sqlGetCategorie = GetQueryRicercaDocumenti(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale,
                                                                TipoPrincipale, archiviazioneAutomatica, ArchiviazioneBarcode, codCategoria, out cmd, false);
            // This first query is executed here, and the same command object is handed back to the
            // caller through the out parameter.
            cmd.CommandText = sqlGetCategorie;

            DataTable dt = TnetSql.ExecuteReader(cmd);
            string strUnion = "";

            if (dt != null && dt.Rows.Count > 0)
            {
                // costruisco query parziali per ogni categoria (Visibilita o Solo CodCategoria)

                string sqlCategoria = "";
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    //controllo se l'utente ha permessi sulla categoria
                    //se non ha permessi verifica se è visibile per lui
                    //se non è visibile non la aggiunge alla lsta dei risultati da visualizzare

                    int idcategoria = 0;
                    // A value that does not parse leaves idcategoria at 0.
                    int.TryParse(dt.Rows[i]["CodiceCategoria"].ToString(), out idcategoria);
                    // The permission lookup runs first, as the left operand of ||, so its database
                    // calls are made even when ByPassaControlliPermessi is true.
                    bool isPermessoCategoria = GetPermessoCategoria(CodiceDitta, idcategoria, Utente, IsAmministratore) || ByPassaControlliPermessi;
                    sqlCategoria = "";
                    // cmdPar only receives the out command of the per-category build; its
                    // parameters are never executed, because the outer command already has
                    // identical names and values.
                    SqlCommand cmdPar = new SqlCommand();
                
                    sqlCategoria = GetQueryRicercaDocumenti(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, TipoPrincipale, archiviazioneAutomatica, ArchiviazioneBarcode,  
                                                                codCategoria, out cmdPar, true);
                   
                    if (isPermessoCategoria)
                    {
                        // GetQueryRicercaDocumenti writes WHERE only when strWhere is non-empty or
                        // RicercaSulPrincipale is set, so this picks the keyword: with neither,
                        // category 5 gives "... TestataProspettiva C ON S.CodiceCategoria=C.Codice
                        // WHERE CodiceCategoria =5".
                        if (strWhere ==  string.Empty && !RicercaSulPrincipale)
                        {
                            sqlCategoria = sqlCategoria + ' ' + " WHERE CodiceCategoria =" + idcategoria.ToString();
                        }
                        else
                        {
                            sqlCategoria = sqlCategoria + ' ' + " And  CodiceCategoria =" + idcategoria.ToString();
                        }

                        if(!string.IsNullOrEmpty(strUnion))
                        {
                            strUnion = strUnion + " UNION ";
                        }
                        strUnion = strUnion + sqlCategoria;

                    }
                    else // se non ha permessi verifico le visibilità
                    { 
                        string queryAssociaIdUtente = GetQueryRicercaDocVisibUtente(idcategoria, Utente, CodiceDitta); 
                        if(!string.IsNullOrEmpty(queryAssociaIdUtente))
                        {
                            if (!string.IsNullOrEmpty(strUnion))
                            {
                                strUnion = strUnion + " UNION ";
                            }

                            // Keeps only documents whose ChiaveRecordCategoria appears as IdCampo
                            // in the visibility rows, projecting the same two columns as the
                            // permitted branch so that the UNION parts line up.
                            sqlCategoria = "Select  distinct CodiceCategoria  , ChiaveRecordCategoria    from ( "+sqlCategoria + " )as a inner join ( " + queryAssociaIdUtente + " ) as b on a.ChiaveRecordCategoria=b.IdCampo ";

                            strUnion = strUnion + sqlCategoria;
                        }

                    }
                }
            }
            else
            {
                // When the first pass finds no category, the unfiltered document query is returned
                // directly and no permission check runs.
                strUnion = GetQueryRicercaDocumenti(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, TipoPrincipale, archiviazioneAutomatica, ArchiviazioneBarcode, codCategoria, out cmd, true); 
            }

            if(string.IsNullOrEmpty(strUnion))
            {
                // Fallback when every category was dropped: a query with the same two columns
                // whose CodiceCategoria = -1 condition yields no rows, so the caller still gets a
                // valid, empty result.
                strUnion = " SELECT distinct S.CodiceCategoria , S.ChiaveRecordCategoria  FROM  BUS_SalvataggioDoc S where S.CodiceCategoria =-1";
            }
            return strUnion;

        }

        private static string GetQueryRicercaDocumenti(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string TipoPrincipale, bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? codCategoria, out SqlCommand cmd, bool bAllDoc)
        {
            string SQL = "SELECT distinct S.CodiceCategoria ";
            if(bAllDoc)
            {
                SQL = SQL + " , S.ChiaveRecordCategoria  ";
            }
            SQL = SQL + "FROM  BUS_SalvataggioDoc S inner JOIN TestataProspettiva C ON S.CodiceCategoria=C.Codice";
            
            if (strWhere != string.Empty)
            {
                SQL = SQL + ' ' + " WHERE " + strWhere;
            }

            if (RicercaSulPrincipale)
            {
                if (strWhere != string.Empty)
                {
                    // TipoPrincipale has its quotes doubled before being placed in the literal,
                    // and the keyword depends on whether strWhere already opened the WHERE clause.
                    SQL = SQL + ' ' + " AND S.Principale='" + QuotaLiterale(TipoPrincipale) + "'";
                }
                else
                {
                    SQL = SQL + ' ' + " WHERE S.Principale='" + QuotaLiterale(TipoPrincipale) + "'";
                }
            }

            if (archiviazioneAutomatica)
            {
                SQL = SQL + ' ' + " AND DaArchiviazioneAutomatica='S'";
            }

            if (ArchiviazioneBarcode)
            {
                SQL = SQL + ' ' + " AND DaArchiviazioneConBarcode='S'";
            }

            if (codCategoria != null)
            {
                SQL = SQL + ' ' + " AND S.CodiceCategoria=@CodCategoria";
            }

            cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);

            if (codCategoria != null)
            {
                SqlParameter parCodCategoria = new SqlParameter("@CodCategoria", codCategoria.Value);
                parCodCategoria.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(parCodCategoria);
            }

            return SQL;
        }

            /// <summary>
            /// Same two-pass permission scheme as GetQueryRicercaDocumentiVisibilita, but it
            /// returns whole BUS_SalvataggioDoc rows through GetQuery, has no bypass switch and no
            /// category or origin filters. One command, built once from the dictionary, runs both
            /// the category query and the final UNION.
            /// </summary>
            public DataTable GetBusDocRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string TipoPrincipale, string CodiceDitta, string Utente, bool IsAmministratore)
        { 
            string SQL1 = GetQuery(strWhere, RicercaSulPrincipale, TipoPrincipale, true);

            SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);
            cmd.CommandText = SQL1;
            DataTable dt = TnetSql.ExecuteReader(cmd);

            if (dt != null && dt.Rows.Count > 0)
            {
                string sqlAllquery = "";
                string sqlTipo = "";
                
                // costruisco query totale per ogni categoria

                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    int idcategoria = 0;
                    int.TryParse(dt.Rows[i]["CodiceCategoria"].ToString(), out idcategoria);

                    bool isPermessoCategoria = GetPermessoCategoria(CodiceDitta, idcategoria, Utente , IsAmministratore);
                    sqlTipo = "";
                    // GetQuery with bSoloCategorie false gives "SELECT  * ... FROM
                    // BUS_SalvataggioDoc S" plus the same strWhere and Principale filters, so each
                    // part of the UNION has the table's full column list.
                    sqlTipo = GetQuery(strWhere, RicercaSulPrincipale, TipoPrincipale, false);

                    if (isPermessoCategoria)
                    { 
                        if (strWhere ==  string.Empty && !RicercaSulPrincipale)
                        {
                            sqlTipo = sqlTipo + ' ' + " WHERE CodiceCategoria =" + idcategoria.ToString();
                        }
                        else
                        {
                            sqlTipo = sqlTipo + ' ' + " And  CodiceCategoria =" + idcategoria.ToString();
                        }

                        if (!string.IsNullOrEmpty(sqlAllquery))
                        {
                            sqlAllquery = sqlAllquery + " UNION ";
                        }

                        sqlAllquery = sqlAllquery + sqlTipo;
                    }
                    else 
                    {
                        string queryAssociaIdUtente = GetQueryRicercaDocVisibUtente(idcategoria, Utente, CodiceDitta);
                        if (!string.IsNullOrEmpty(queryAssociaIdUtente))
                        {
                            if (!string.IsNullOrEmpty(sqlAllquery))
                            {
                                sqlAllquery = sqlAllquery + " UNION ";
                            }

                            // For a category the user may not use, only rows whose
                            // ChiaveRecordCategoria appears as IdCampo in the visibility query are
                            // kept; a.* keeps the columns aligned with the permitted parts.
                            sqlTipo = "Select   a.*     from ( " + sqlTipo + " )as a inner join ( " + queryAssociaIdUtente + " ) as b on a.ChiaveRecordCategoria=b.IdCampo ";

                            sqlAllquery = sqlAllquery + sqlTipo;
                        }
                    }
                }

                SQL1 = sqlAllquery;
                if (string.IsNullOrEmpty(SQL1))
                {
                    // When no category survives, a query with the table's full column set and an
                    // impossible category still returns a correctly shaped empty table.
                    SQL1 = " SELECT * FROM  BUS_SalvataggioDoc S where S.CodiceCategoria =-1";
                }
            }
            else
            {
                // With no category rows from the first pass, the unfiltered full-row query runs
                // without permission checks.
                SQL1 = GetQuery(strWhere, RicercaSulPrincipale, TipoPrincipale, false);
            }

            cmd.CommandText = SQL1;
            return TnetSql.ExecuteReader(cmd);

        }
        
        /// <summary>
        /// Builds the visibility subquery for one category: the where text comes from
        /// EntityDinamica.EstraiWhereVisibilitaEstesa. The table name is "P_" followed by the
        /// category Descrizione, with "]" doubled for the bracketed name. An empty string means no
        /// visibility rule, and both callers then drop the category.
        /// </summary>
        private static string GetQueryRicercaDocVisibUtente(int categoria, string utente, string CodiceDitta)
        {
            var testata = TestataProspettiva.GetByPk(categoria);
            string where = "";
            where = EntityDinamica.EstraiWhereVisibilitaEstesa(utente, categoria, false);
            if (where != string.Empty)
            {
                return "select *  from [P_" + QuotaIdentificatore(testata.Descrizione) + "]  WHERE " + where;
            }
            
            return "";
        }

        /// <summary>
        /// Administrators always pass. Other users pass when
        /// TestataProspettiva.GetCategorieAssociateAUtente returns a non-empty list, first with its
        /// last argument true and then with it false; the second call is made only when the first
        /// finds nothing.
        /// </summary>
        private static bool GetPermessoCategoria(string CodiceDitta, int idCategoria, string Utente, bool IsAmministratore)
        {
            bool isPermessoCategoria = false;

            if (IsAmministratore)
            {
                isPermessoCategoria = true;
            }
            else
            {
                List<int> Origini = TestataProspettiva.GetCategorieAssociateAUtente(Utente, CodiceDitta, idCategoria, true);

                if (Origini != null && Origini.Count > 0)
                {
                    isPermessoCategoria = true;
                }
                else
                {
                    Origini = TestataProspettiva.GetCategorieAssociateAUtente(Utente, CodiceDitta, idCategoria, false);
                    if (Origini != null && Origini.Count > 0)
                    {
                        isPermessoCategoria = true;
                    }
                }
            }

            return isPermessoCategoria;
        }

        /// <summary>
        /// Builds the base BUS_SalvataggioDoc query with alias S: bSoloCategorie selects distinct
        /// CodiceCategoria, otherwise every column. WHERE is opened by strWhere or, when it is
        /// empty, by the Principale filter.
        /// </summary>
        private static string GetQuery(string strWhere, bool RicercaSulPrincipale, string TipoPrincipale, bool bSoloCategorie)
        {
            string SQL = "SELECT " ;
            if(bSoloCategorie)
            {
                SQL = SQL + " distinct   CodiceCategoria ";
            }
            else
            {
                SQL = SQL + " * ";
            }

            SQL = SQL + "         FROM  BUS_SalvataggioDoc S  ";

            if (strWhere != string.Empty)
            {
                SQL = SQL + ' ' + " WHERE " + strWhere;
            }

            if (RicercaSulPrincipale)
            {
                if (strWhere != string.Empty)
                {
                    SQL = SQL + ' ' + " AND S.Principale='" + QuotaLiterale(TipoPrincipale) + "'";
                }
                else
                {
                    SQL = SQL + ' ' + " WHERE S.Principale='" + QuotaLiterale(TipoPrincipale) + "'";
                }
            }

            return SQL;
        }
        #endregion


        /// <summary>
        /// Tells whether column campo exists in table Tabella, looked up through the
        /// AziendaBusiness source; at least one row is needed for true.
        /// </summary>
        public bool ChekCampoBusiness(string campo, string Tabella)
        {
            DataTable dt = TnetSql.ExecuteReader(
                 "SELECT column_name " +
                    " FROM information_schema.COLUMNS " +
                    " WHERE table_name LIKE '" + QuotaLiterale(Tabella) + "' " +
                    " and column_name='" + QuotaLiterale(campo) + "'", AziendaBusiness);

            if (dt != null && dt.Rows.Count > 0)
            {
                return true;
            }

            return false;
        }

        /// <summary>
        /// Finds the categories linked to this object by trying progressively wider matches until
        /// one query returns rows; the out values report which Serie and Registro matched. Without
        /// prima nota, Serie "A" and Registro "V" are tried as (A,V), (*,V), (A,*), (*,*), then
        /// (*,*) with an empty TipologiaOggetto. With prima nota, the second try is (A,*) and the
        /// serie round keeps whatever registro the previous round left.
        /// </summary>
        public List<int> GetCategorieArchiviazione(out string serieCorretta, out string registroCorretto, bool ArchiviazioneAutomatica, bool ArchiviazioneBarcode, bool bPrimaNota, int? CodiceCategoria, bool bArchiviazioneMassiva, bool b_BypassSerieRegistroPrimaNota)
        {
            serieCorretta = Serie;
            registroCorretto = Registro;

            // "codice" is the alias read when the result list is built.
            string SQL = "SELECT CB.CodCategoria as codice " +
                         "FROM BUS_LinkOggettiCategorie CB ";

            if (!bPrimaNota)
            {
                // The join with TestataProspettiva is skipped for prima nota, so those categories
                // are returned even without a category header.
                SQL = SQL + ' ' + "JOIN TestataProspettiva C ON CB.CodCategoria=C.Codice ";
            }

            // The char ' ' concatenated between fragments supplies the separating space, because
            // the appended fragments start with "AND" and no leading blank.
            SQL = SQL + ' ' + "WHERE CB.AziendaBusiness=@codAziendaBus AND CB.CodOggetto=@CodOggetto AND CB.TipologiaOggetto=@TipologiaOggetto";
            
            if(!b_BypassSerieRegistroPrimaNota)
            {
                // With b_BypassSerieRegistroPrimaNota the text has no Serie or Registro filter, so
                // the later wildcard rounds still set those parameters but cannot change the
                // result; only the empty-TipologiaOggetto rounds can.
                SQL = SQL + ' ' + "AND CB.Serie=@Serie AND CB.Registro=@Registro";
            }

            // Massive archiving also accepts links flagged ArchiviazioneAutomaticaMassiva, in
            // addition to those flagged ArchiviazioneAutomatica.
            if (ArchiviazioneAutomatica)
            {
                if (!bArchiviazioneMassiva)
                {
                    SQL = SQL + ' ' + "AND ArchiviazioneAutomatica='S'";
                }
                else
                {
                    SQL = SQL + ' ' + "AND (ArchiviazioneAutomatica='S' or ArchiviazioneAutomaticaMassiva='S' )";
                }
            }

            if (ArchiviazioneBarcode)
            {
                SQL = SQL + ' ' + "AND  ArchiviazioneConBarcode='S'";
            }

            SqlCommand cmd = new SqlCommand();
            // The category filter and its parameter are added together, so the text and the
            // parameter list stay consistent whether or not CodiceCategoria is given.
            if (CodiceCategoria!=null)
            {
                SQL = SQL + ' ' + "AND CB.CodCategoria=@CodCategoria";
                SqlParameter parCodiceCategoria = new SqlParameter("@CodCategoria", CodiceCategoria.Value);
                parCodiceCategoria.SqlDbType = SqlDbType.Int;
                cmd.Parameters.Add(parCodiceCategoria);
            }
            cmd.CommandText = SQL;
            
            SqlParameter parAziendaBusiness;

            if (AziendaBusiness == null)
                parAziendaBusiness = new SqlParameter("@codAziendaBus", DBNull.Value);
            else
                parAziendaBusiness = new SqlParameter("@codAziendaBus", AziendaBusiness);

            parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parAziendaBusiness);

            SqlParameter parCodOggetto;

            if (CodiceOggetto == null)
                parCodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                parCodOggetto = new SqlParameter("@CodOggetto", CodiceOggetto);

            parCodOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parCodOggetto);

            SqlParameter parTipologiaOggetto;

            if (TipoOggetto == null)
                parTipologiaOggetto = new SqlParameter("@TipologiaOggetto", DBNull.Value);
            else
                parTipologiaOggetto = new SqlParameter("@TipologiaOggetto", TipoOggetto);

            parTipologiaOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parTipologiaOggetto);

            SqlParameter parSerie = new SqlParameter("@Serie", DBNull.Value);
            if (Serie != null)
                parSerie.Value = Serie;
            parSerie.SqlDbType = SqlDbType.VarChar;

            SqlParameter parRegistro;

            if (Registro == null)
                parRegistro = new SqlParameter("@Registro", DBNull.Value);
            else
                parRegistro = new SqlParameter("@Registro", Registro);

            parRegistro.SqlDbType = SqlDbType.VarChar;

            // Serie and Registro are added before the first query only when the text uses them.
            if (!b_BypassSerieRegistroPrimaNota)
            {
                cmd.Parameters.Add(parSerie);
                cmd.Parameters.Add(parRegistro);
            }
            bool trovato = false;
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                trovato = true;
            }

            // In bypass mode they are added after the first query, so that the fallback rounds,
            // which look them up by name in cmd.Parameters, find them.
            if (b_BypassSerieRegistroPrimaNota)
            {
                cmd.Parameters.Add(parSerie);
                cmd.Parameters.Add(parRegistro);
            }

            #region check per prima nota 
            // Prima nota round: registro becomes "*" with the original serie; a match reports
            // registroCorretto as "*".
            if (bPrimaNota && !trovato)
            {
                //tentativo 3 con registro *  
                cmd.Parameters[parRegistro.ParameterName].Value = "*";
                if (Serie == null)
                    cmd.Parameters[parSerie.ParameterName].Value = DBNull.Value;
                else
                    cmd.Parameters[parSerie.ParameterName].Value = Serie;
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    trovato = true;
                    registroCorretto = "*";
                }
            }
            #endregion

            #region se non trovato cerco con serie asterisco
            // Serie becomes "*" while the registro parameter keeps its current value; a match
            // reports serieCorretta as "*".
            if (!trovato)
            {
                //tentativo 2 con serie *
                cmd.Parameters[parSerie.ParameterName].Value = "*";
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    serieCorretta = "*";
                    trovato = true;
                }
            }
            #endregion

            #region seconda prova primanota

            // Non-prima-nota round: registro "*" with the original serie restored, after the
            // serie-only wildcard failed.
            if (!bPrimaNota && !trovato)
            {
                cmd.Parameters[parRegistro.ParameterName].Value = "*";


                if (Serie == null)
                    cmd.Parameters[parSerie.ParameterName].Value = DBNull.Value;
                else
                    cmd.Parameters[parSerie.ParameterName].Value = Serie;

                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    trovato = true;
                    registroCorretto = "*";
                }
            }

            #endregion

            #region se non trovato cerco con entrambi asterisco
            // Both wildcards with the original TipologiaOggetto; a match reports "*" for both out
            // values.
            if (!trovato)
            {
                //tentativo 4 con entrambi *
                cmd.Parameters[parRegistro.ParameterName].Value = "*";
                cmd.Parameters[parSerie.ParameterName].Value = "*";

                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    trovato = true;
                    serieCorretta = "*";
                    registroCorretto = "*";
                }
            }
            #endregion

            #region terza prova primanota

            if (!trovato & bPrimaNota)
            {
                cmd.Parameters[parRegistro.ParameterName].Value = "*";
                cmd.Parameters[parSerie.ParameterName].Value = "*";
                // The tipologia is set to an empty string, not DBNull, so only link rows stored
                // with an empty TipologiaOggetto can match.
                cmd.Parameters[parTipologiaOggetto.ParameterName].Value = "";
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    trovato = true;
                    serieCorretta = "*";
                    registroCorretto = "*";
                }
            }
            #endregion

            #region quarta prova con tipologia vuota
            // Final round, run for both prima nota and other objects that are still unmatched:
            // both wildcards and an empty TipologiaOggetto.
            if (!trovato)
            {
                // se non ho trovato nessuna categoria associata per tipologia oggetto cerco le associazioni tra azienda bus e 


                cmd.Parameters[parRegistro.ParameterName].Value = "*";
                cmd.Parameters[parSerie.ParameterName].Value = "*";
                cmd.Parameters[parTipologiaOggetto.ParameterName].Value = "";
                dt = TnetSql.ExecuteReader(cmd);
                if (dt != null && dt.Rows.Count > 0)
                {
                    trovato = true;
                    serieCorretta = "*";
                    registroCorretto = "*";
                }
            }
            #endregion

            List<int> res = new List<int>();
            if (trovato)
            {
                // dt still holds the result of the last query executed, which is the one that
                // matched, because every later round is skipped once trovato is true.
                foreach (DataRow dr in dt.Rows)
                {
                    res.Add(Convert.ToInt32(dr["codice"]));
                }
            }

            return res;
        }


        /// <summary>
        /// Returns the ProgressivoTipo of the first matching link row for this object and category,
        /// or 0 when none matches. With Serie "A" and Registro "V" it tries (A,V), (*,V), (A,*),
        /// (*,*) and then (*,*) with an empty TipologiaOggetto. The first match returns at once,
        /// and the out values report the wildcards used.
        /// </summary>
        public int TrovaProgressivoTipologiaOggetto(out string out_serie, out string out_registro)
        {
            string SQL = "SELECT ProgressivoTipo " +
                         "FROM BUS_LinkOggettiCategorie " +
                         "WHERE AziendaBusiness=@AziendaBusiness AND CodOggetto=@CodOggetto AND CodCategoria=@CodCategoria AND TipologiaOggetto=@TipologiaOggetto AND Serie=@Serie AND Registro=@Registro";

            out_serie = Serie;
            out_registro = Registro;

            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = SQL;

            SqlParameter parAziendaBusiness;
            if (AziendaBusiness == null)
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", AziendaBusiness);

            parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parAziendaBusiness);

            SqlParameter parCodOggetto;
            if (CodiceOggetto == null)
                parCodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                parCodOggetto = new SqlParameter("@CodOggetto", CodiceOggetto);

            parCodOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parCodOggetto);

            SqlParameter parCodCategoria;
            // @CodCategoria is bound to the CodiceCategoria property, and the branch is chosen by
            // testing CodiceOggetto for null.
            if (CodiceOggetto == null)
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                parCodCategoria = new SqlParameter("@CodCategoria", CodiceCategoria);

            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);


            SqlParameter parTipologiaOggetto;
            if (TipoOggetto == null)
                parTipologiaOggetto = new SqlParameter("@TipologiaOggetto", DBNull.Value);
            else
                parTipologiaOggetto = new SqlParameter("@TipologiaOggetto", TipoOggetto);

            parTipologiaOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parTipologiaOggetto);

            SqlParameter parSerie = new SqlParameter("@Serie", DBNull.Value);
            if (Serie != null)
                parSerie.Value = Serie;
            parSerie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parSerie);

            SqlParameter parRegistro;

            if (Registro == null)
                parRegistro = new SqlParameter("@Registro", DBNull.Value);
            else
                parRegistro = new SqlParameter("@Registro", Registro);

            parRegistro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parRegistro);
            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
            }

            #region se non trovato cerco con serie asterisco
            cmd.Parameters[parSerie.ParameterName].Value = "*";
            dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                out_serie = "*";
                return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
            }
            #endregion


            #region se non trovato cerco con registro
            // Registro becomes "*" and the serie parameter is put back to the instance value after
            // the serie-only wildcard failed, so the two wildcards are tried separately before
            // together.
            cmd.Parameters[parRegistro.ParameterName].Value = "*";
            if (Serie == null)
                cmd.Parameters[parSerie.ParameterName].Value = DBNull.Value;
            else
                cmd.Parameters[parSerie.ParameterName].Value = Serie;
            dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                out_registro = "*";
                return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
            }
            #endregion

            #region se non trovato cerco con entrambi asterisco
            cmd.Parameters[parRegistro.ParameterName].Value = "*";
            cmd.Parameters[parSerie.ParameterName].Value = "*";
            dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                out_serie = "*";
                out_registro = "*";
                return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
            }
            #endregion

            #region se non trovato cerco con entrambi asterisco e tipologia vuota
            cmd.Parameters[parRegistro.ParameterName].Value = "*";
            cmd.Parameters[parSerie.ParameterName].Value = "*";
            // Last attempt: both wildcards and an empty TipologiaOggetto string.
            cmd.Parameters[parTipologiaOggetto.ParameterName].Value = "";
            dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                out_serie = "*";
                out_registro = "*";
                return Convert.ToInt32(dt.Rows[0]["ProgressivoTipo"]);
            }
            #endregion

            return 0;
        }


        /// <summary>
        /// Checks that every business field mapped for this object, progressivo, serie and registro
        /// exists as a column of TabellaBus in the AziendaBusiness source. It makes one
        /// ChekCampoBusiness round trip per mapped field and stops at the first one missing. True
        /// is returned when all exist, when no mapping exists, or when the reader returns null.
        /// </summary>
        public bool ControllaCampiAssociazioneBusinessBusinessFile(int progressivoTipo, string serie, string registro, string TabellaBus)
        {
            string SQL = "SELECT NomeCampoBus " +
                            "FROM BUS_Link_CampiOggetto_CampiCategoria " +
                            "WHERE AziendaBusiness=@AziendaBusiness AND CodOggetto=@CodOggetto AND ProgressivoTipo=@ProgressivoTipo AND CodCategoria=@CodCategoria AND Serie=@Serie AND Registro=@Registro";

            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = SQL;

            SqlParameter parAziendaBusiness;
            if (AziendaBusiness == null)
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", AziendaBusiness);

            parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parAziendaBusiness);


            SqlParameter parCodOggetto;
            if (CodiceOggetto == null)
                parCodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                parCodOggetto = new SqlParameter("@CodOggetto", CodiceOggetto);
            parCodOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parCodOggetto);


            SqlParameter parCodCategoria;
            if (CodiceOggetto == null)
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                parCodCategoria = new SqlParameter("@CodCategoria", CodiceCategoria);

            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);

            SqlParameter parProgressivoTipo = new SqlParameter("@ProgressivoTipo", progressivoTipo);
            parProgressivoTipo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parProgressivoTipo);

            SqlParameter parSerie = new SqlParameter("@Serie", serie);
            parSerie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parSerie);

            SqlParameter parRegistro = new SqlParameter("@Registro", registro);
            parRegistro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parRegistro);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null)
            {
                foreach (DataRow dr in dt.Rows)
                {
                    if (!ChekCampoBusiness(dr["NomeCampoBus"].ToString(), TabellaBus))
                    {
                        return false;
                    }
                }
            }

            return true;
        }

        /// <summary>
        /// Returns the field mapping for one object type as CodiceCampoBed to NomeCampoBus. The
        /// direct casts require CodiceCampoBed to come back as an int and NomeCampoBus as a
        /// non-null string, and a repeated CodiceCampoBed makes ToDictionary throw.
        /// </summary>
        public Dictionary<int, string> GetElencoCampiOggetto(int progressivoTipo, string serie, string registro)
        {
            string SQL = "SELECT NomeCampoBus,CodiceCampoBed " +
                            "FROM BUS_Link_CampiOggetto_CampiCategoria " +
                            "WHERE AziendaBusiness=@AziendaBusiness AND CodOggetto=@CodOggetto AND ProgressivoTipo=@ProgressivoTipo AND CodCategoria=@CodCategoria AND Serie=@Serie AND Registro=@Registro";

            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = SQL;

            SqlParameter parAziendaBusiness;
            if (AziendaBusiness == null)
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", AziendaBusiness);

            parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parAziendaBusiness);


            SqlParameter parCodOggetto;
            if (CodiceOggetto == null)
                parCodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                parCodOggetto = new SqlParameter("@CodOggetto", CodiceOggetto);

            parCodOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parCodOggetto);

            SqlParameter parCodCategoria;
            if (CodiceOggetto == null)
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                parCodCategoria = new SqlParameter("@CodCategoria", CodiceCategoria);

            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);


            SqlParameter parProgressivoTipo = new SqlParameter("@ProgressivoTipo", progressivoTipo);
            parProgressivoTipo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parProgressivoTipo);

            SqlParameter parSerie = new SqlParameter("@Serie", serie);
            parSerie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parSerie);

            SqlParameter parRegistro = new SqlParameter("@Registro", registro);
            parRegistro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parRegistro);

            DataTable dt = TnetSql.ExecuteReader(cmd);

            return dt.AsEnumerable()
                .Select(dr => new
                {
                    KEY = dr["CodiceCampoBed"],
                    VALUE = dr["NomeCampoBus"]
                })
                .ToDictionary(kvp => (int)kvp.KEY, kvp => (string)kvp.VALUE);
        }

        #region Funzioni di ricerca (per operatori)

        #region BUS
        /// <summary>
        /// Non-principal variant of GetIdRicerca: passes "N" as the Principale value.
        /// </summary>
        public List<int> GetIdRicercaNonPrincipali(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, int codCategoria, int idDoc)
        {
            return GetIdRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, codCategoria, idDoc, "N");
        }

        /// <summary>
        /// Principal variant of GetIdRicerca: passes "S" as the Principale value.
        /// </summary>
        public List<int> GetIdRicercaPrincipali(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, int codCategoria, int idDoc)
        {
            return GetIdRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, codCategoria, idDoc, "S");
        }

        public Dictionary<int, List<int>> GetListaDocumentiRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale,
                                        bool archiviazioneAutomatica, bool ArchiviazioneBarcode, int? CodiceCategoria, string CodiceDitta, string Utente, bool IsAmministratore)
        {
            // Convenience overload that fixes the principal type to "S" and keeps permission
            // checks on by passing false for the bypass.
            return GetListaDocumentiRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, "S", archiviazioneAutomatica, ArchiviazioneBarcode, CodiceCategoria, CodiceDitta, Utente, IsAmministratore, false);
        }

        /// <summary>
        /// Ritorna tutti i documenti del Bus contenuti nella BUS_SalvataggioDoc
        /// </summary>
        /// <param name="strWhere">clausola sulle chiavi primarie</param>
        /// <param name="ListaValoriPrincipaleControllati">valore delle chiavi</param>
        /// <param name="RicercaSulPrincipale">se devo filtrare sugli elementi principali</param>
        /// <returns>ritorna null se non trova nulla o  il dizionario cos' strutturato key= CodiceCategoria     value = lista chiavi doc</returns>
        public Dictionary<int, List<int>> GetListaDocumentiRicerca(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string CodiceDitta, string Utente, bool IsAmministratore)
        {
            // Searches all categories with no origin-flag filter; the principal type is "S" and
            // permission checks stay on.
            return GetListaDocumentiRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, "S", false, false, null, CodiceDitta, Utente, IsAmministratore, false);
        }

        public Dictionary<int, List<int>> GetListaDocumentiRicercaNonPrincipali(string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati, bool RicercaSulPrincipale, string CodiceDitta, string Utente, bool IsAmministratore)
        {
            // Same search for non-principal rows: the principal type is "N".
            return GetListaDocumentiRicerca(strWhere, ListaValoriPrincipaleControllati, RicercaSulPrincipale, "N", false, false, null, CodiceDitta, Utente, IsAmministratore, false);
        }

        #endregion

        /// <summary>
        /// Returns the single distinct row of the chosen columns from a business table, or null
        /// when there are zero or several distinct rows. ElencoCampoBus goes straight before "FROM"
        /// with no separator, so the list must end with a space or a closing bracket. The query
        /// runs through ExecuteReaderBus with AziendaBusiness.
        /// </summary>
        public DataRow getValoresBusCampo(string ElencoCampoBus, string tabellaBus,
                                                        string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            string SQL =
                " SELECT distinct " + ElencoCampoBus +
                "FROM [" + QuotaIdentificatore(tabellaBus) + "] ";

            if (strWhere != string.Empty)
            {
                SQL = SQL + ' ' + " WHERE " + strWhere;
            }

            SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);
            cmd.CommandText = SQL;

            DataTable dt = TnetSql.ExecuteReaderBus(cmd, AziendaBusiness);
            if (dt != null && dt.Rows.Count == 1)
            {
                return dt.Rows[0];
            }

            return null;
        }

        /// <summary>
        /// Returns the first row's value of one column of a business table as text, or "" when
        /// there is no row. Both names are bracketed with "]" doubled. The DESC ordering is added
        /// only when the names equal prinot and pn_nregiva exactly, case included.
        /// </summary>
        public string getValoreBusCampo(string nomeCampoBus, string tabellaBus, string strWhere, Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            string SQL = "SELECT [" + QuotaIdentificatore(nomeCampoBus) + "] FROM [" + QuotaIdentificatore(tabellaBus) + "] ";
            if (strWhere != string.Empty)
            {
                SQL = SQL + ' ' + " WHERE " + strWhere;
            }

            //aggiunta la clausola order by perchè spesso si verificava il caso di una vendita non valida a causa di un pn_nrgiva non esistente ma inferiore a quello del record (race condition)
            if (tabellaBus == "prinot" && nomeCampoBus == "pn_nregiva")
            {
                // ordina per numero registrazione iva decrescente in modo che la query falliscadeliberatamente se il numero non è valido
                SQL = SQL + ' ' + " ORDER BY [" + QuotaIdentificatore(nomeCampoBus) + "] DESC";
            }

            SqlCommand cmd = CreateSqlCommandParameter(ListaValoriPrincipaleControllati);
            cmd.CommandText = SQL;

            DataTable dt = TnetSql.ExecuteReaderBus(cmd, AziendaBusiness);
            if (dt != null && dt.Rows.Count > 0)
            {
                return dt.Rows[0][0].ToString();
            }

            return string.Empty;
        }

        /// <summary>
        /// Turns each key/value pair into a parameter named "@" + key, carrying the value as a
        /// string. Its SqlDbType comes from the column's data_type in BUS_SalvataggioDoc, converted
        /// by Utility.ClsUtilityCompareCampi.GetSqlDbType. A key that is not a column there leaves
        /// Select empty, and the [0] index throws.
        /// </summary>
        private static SqlCommand CreateSqlCommandParameter(Dictionary<string, string> ListaValoriPrincipaleControllati)
        {
            SqlCommand cmd = new SqlCommand();
            // Builds the IN list, for example keys codditt and pn_numreg give
            // "'codditt','pn_numreg'", so a single query fetches the types of all keys.
            String strTemp = string.Join(",", ListaValoriPrincipaleControllati.Select(x => "'" + QuotaLiterale(x.Key) + "'").ToArray());
            DataTable dt = TnetSql.ExecuteReader(
                 "SELECT column_name, data_type " +
                 "  FROM information_schema.COLUMNS " +
                 "  WHERE table_name LIKE 'BUS_SalvataggioDoc' " +
                 "  and column_name in (" + strTemp + ")");
            foreach (KeyValuePair<string, string> kvp in ListaValoriPrincipaleControllati)
            {
                SqlParameter par = new SqlParameter("@" + kvp.Key, kvp.Value);
                // DataTable.Select compares strings case-insensitively by default, so a key that
                // differs from the schema only in letter case still finds its type.
                string dataType = dt.Select("column_name ='" + QuotaLiterale(kvp.Key) + "'")[0]["data_type"].ToString();
                par.SqlDbType = Utility.ClsUtilityCompareCampi.GetSqlDbType(dataType);
                cmd.Parameters.Add(par);
            }

            return cmd;
        }

        /// <summary>
        /// Doubles single quotes for use inside a T-SQL string literal, for example l'anno becomes
        /// l''anno; null stays null and concatenates as empty text.
        /// </summary>
        private static string QuotaLiterale(string valore)
        {
            return valore == null ? null : valore.Replace("'", "''");
        }

        /// <summary>
        /// Doubles closing brackets for use inside a [ ] identifier, for example a]b becomes a]]b;
        /// null stays null.
        /// </summary>
        private static string QuotaIdentificatore(string nome)
        {
            return nome == null ? null : nome.Replace("]", "]]");
        }

        /// <summary>
        /// Returns the TabellaGestionale of the first link row matching the exact serie and
        /// registro passed, or "". There is no wildcard fallback here, so the values must already
        /// be the resolved ones, such as the out values of TrovaProgressivoTipologiaOggetto.
        /// </summary>
        public string GetTabellaGestionalePerRecuperoDati(int progressivoTipo, string serie, string registro)
        {
            string SQL = "SELECT TabellaGestionale " +
                         "FROM BUS_LinkOggettiCategorie " +
                         "WHERE AziendaBusiness=@AziendaBusiness AND CodOggetto=@CodOggetto AND CodCategoria=@CodCategoria AND ProgressivoTipo=@ProgressivoTipo AND Serie=@Serie AND Registro=@Registro";

            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = SQL;

            SqlParameter parAziendaBusiness;
            if (AziendaBusiness == null)
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", AziendaBusiness);

            parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parAziendaBusiness);


            SqlParameter parCodOggetto;
            if (CodiceOggetto == null)
                parCodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
            else
                parCodOggetto = new SqlParameter("@CodOggetto", CodiceOggetto);

            parCodOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parCodOggetto);


            SqlParameter parCodCategoria;
            if (CodiceOggetto == null)
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                parCodCategoria = new SqlParameter("@CodCategoria", CodiceCategoria);

            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);

            SqlParameter parProgressivoTipo = new SqlParameter("@ProgressivoTipo", progressivoTipo);
            parProgressivoTipo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parProgressivoTipo);

            SqlParameter parSerie = new SqlParameter("@Serie", serie);
            parSerie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parSerie);

            SqlParameter parRegistro = new SqlParameter("@Registro", registro);
            parRegistro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parRegistro);

            DataTable dt = TnetSql.ExecuteReader(cmd);
            if (dt != null && dt.Rows.Count > 0)
            {
                return dt.Rows[0]["TabellaGestionale"].ToString();
            }

            return string.Empty;
        }
        #endregion
        /// <summary>
        /// Returns the raw BUS_SalvataggioDoc rows of one document; both ids are ints, so
        /// concatenating them into the text cannot change the statement's structure.
        /// </summary>
        public static DataTable GetDT(int idDocumento, int idCategoria)
        {
            DB_InfoBus infoBus = new DB_InfoBus();

            string SQL = "SELECT * FROM BUS_SalvataggioDoc  where CodiceCategoria=" + idCategoria + "and ChiaveRecordCategoria=" + idDocumento;

            return TnetSql.ExecuteReader(SQL);
        }
        /// <summary>
        /// Loads one document: general fields come from the first row through GetInfoGenerali, and
        /// every row becomes a ClsInfoSalvataggio with its principal marker, Id and non-null column
        /// values. With no rows the instance keeps its defaults and gets an empty list; when the
        /// reader returns null the list stays null.
        /// </summary>
        public static DB_InfoBus Get(int idDocumento, int idCategoria)
        {
            DB_InfoBus _dbInfoBus = new DB_InfoBus();

            string SQL = "SELECT * FROM BUS_SalvataggioDoc  where CodiceCategoria=" + idCategoria + "and ChiaveRecordCategoria=" + idDocumento;

            DataTable dt = TnetSql.ExecuteReader(SQL);
            List<Campo> elencocampiBusiness = GetElencoCampiBUS_SalvataggioDoc();
            if (dt != null)
            {
                if (dt.Rows.Count > 0)
                {
                    _dbInfoBus = GetInfoGenerali(dt.Rows[0]);
                }

                _dbInfoBus.ListaInfoSalvataggio = new List<Utility.ClsInfoSalvataggio>();
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    Utility.ClsInfoSalvataggio _infoSalvataggio = new Utility.ClsInfoSalvataggio();
                    DataRow rd = dt.Rows[i];

                    //record principale?
                    bool bPrincipale = false;
                    // Trim and ToUpper make " s " count as principal, while a null or any other
                    // value does not.
                    if (rd["principale"] != DBNull.Value && rd["principale"].ToString().Trim().ToUpper() == "S")
                        bPrincipale = true;


                    Utility.ClsInfoSalvataggio infoSalvataggio = new Utility.ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = bPrincipale;
                    if (rd["Id"] != DBNull.Value)
                        infoSalvataggio.ID = Convert.ToInt32(rd["Id"]);

                    infoSalvataggio.ListCampiValore = LoadElencoCampiValori(rd, elencocampiBusiness);
                    _dbInfoBus.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
            }

            return _dbInfoBus;
        }

        /// <summary>
        /// Loads one automatic folder by CodFascicolo. Every row is marked principal, so
        /// SalvaFascicolo and AddKeyBusToFascicolo process all of them.
        /// </summary>
        public static DB_InfoBus GetByIdFascicolo(int idFascicolo)
        {
            DB_InfoBus _dbInfoBus = new DB_InfoBus();

            string SQL = "SELECT * FROM BUS_FascicoliAutomatici   where CodFascicolo=" + idFascicolo;

            DataTable dt = TnetSql.ExecuteReader(SQL);
            List<Campo> elencocampiBusiness = GetElencoCampiBUS_FascicoliAutomatici();
            if (dt != null)
            {
                if (dt.Rows.Count > 0)
                {
                    _dbInfoBus = GetInfoGeneraliDaFascicolo(dt.Rows[0]);
                }

                _dbInfoBus.ListaInfoSalvataggio = new List<Utility.ClsInfoSalvataggio>();
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    Utility.ClsInfoSalvataggio _infoSalvataggio = new Utility.ClsInfoSalvataggio();
                    DataRow rd = dt.Rows[i];


                    Utility.ClsInfoSalvataggio infoSalvataggio = new Utility.ClsInfoSalvataggio();
                    infoSalvataggio.bPrincipale = true;

                    infoSalvataggio.ListCampiValore = LoadElencoCampiValori(rd, elencocampiBusiness);
                    _dbInfoBus.ListaInfoSalvataggio.Add(infoSalvataggio);
                }
            }

            return _dbInfoBus;
        }

        /// <summary>
        /// Builds the value dictionary of one row from the schema list: columns holding DBNull are
        /// left out, so a missing key means null. Values are turned into text with ToString, and
        /// every listed name must exist in the row, because the DataRow indexer throws on an
        /// unknown column.
        /// </summary>
        private static Dictionary<string, string> LoadElencoCampiValori(DataRow rd, List<Campo> elencocampiBusiness)
        {
            Dictionary<string, string> res = new Dictionary<string, string>();

            foreach (Campo item in elencocampiBusiness)
            {
                if (rd[item.Nome] != DBNull.Value)
                {
                    res.Add(item.Nome, rd[item.Nome].ToString());
                }
            }

            return res;
        }

        #region metodo di eliminazione della riga dalla tabella BUS_SalvataggioDoc
        /// <summary>
        /// Deletes one BUS_SalvataggioDoc row, which must match both the given Id and this
        /// instance's category and record key. It runs through ExecuteTransaction, and any
        /// exception becomes false with its message in errore.
        /// </summary>
        public bool Delete(int idBus, out string errore)
        {
            errore = string.Empty;
            bool res = true;

            TnetSqlCommandCollection cmdCollection = new TnetSqlCommandCollection();

            try
            {
                SqlCommand cmd0 = new SqlCommand();

                SqlParameter parCodiceCat;
                if (!_CodiceCategoria.HasValue)
                    parCodiceCat = new SqlParameter("@CodiceCategoria", DBNull.Value);
                else
                    parCodiceCat = new SqlParameter("@CodiceCategoria", _CodiceCategoria);

                parCodiceCat.SqlDbType = SqlDbType.Int;
                cmd0.Parameters.Add(parCodiceCat);

                SqlParameter parChiaveRecordCat;
                if (!_ChiaveRecordCategoria.HasValue)
                    parChiaveRecordCat = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
                else
                    parChiaveRecordCat = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);

                parChiaveRecordCat.SqlDbType = SqlDbType.Int;
                cmd0.Parameters.Add(parChiaveRecordCat);

                SqlParameter parId = new SqlParameter("@Id", idBus);
                parId.SqlDbType = SqlDbType.Int;
                cmd0.Parameters.Add(parId);

                cmd0.CommandText = "DELETE BUS_SalvataggioDoc WHERE Id=@Id and  CodiceCategoria = @CodiceCategoria AND ChiaveRecordCategoria = @ChiaveRecordCategoria";

                cmdCollection.AddCommand(cmd0);


                TnetSql.ExecuteTransaction(cmdCollection);
            }
            catch (Exception err)
            {
                res = false;
                errore = err.Message;
            }

            return res;
        }

        /// <summary>
        /// Deletes every row of this document (CodiceCategoria and ChiaveRecordCategoria);
        /// exceptions become false with their message in errore.
        /// </summary>
        public bool Delete(out string errore)
        {
            errore = string.Empty;
            bool res = true;

            List<Campo> elencocampiBusiness = GetElencoCampiBUS_SalvataggioDoc();

            TnetSqlCommandCollection cmdCollection = new TnetSqlCommandCollection();

            try
            {
                SqlCommand cmd0 = new SqlCommand();

                SqlParameter parCodiceCat;
                if (!_CodiceCategoria.HasValue)
                    parCodiceCat = new SqlParameter("@CodiceCategoria", DBNull.Value);
                else
                    parCodiceCat = new SqlParameter("@CodiceCategoria", _CodiceCategoria);

                parCodiceCat.SqlDbType = SqlDbType.Int;
                cmd0.Parameters.Add(parCodiceCat);

                SqlParameter parChiaveRecordCat;
                if (!_ChiaveRecordCategoria.HasValue)
                    parChiaveRecordCat = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
                else
                    parChiaveRecordCat = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);

                parChiaveRecordCat.SqlDbType = SqlDbType.Int;
                cmd0.Parameters.Add(parChiaveRecordCat);

                cmd0.CommandText = "DELETE BUS_SalvataggioDoc WHERE CodiceCategoria = @CodiceCategoria AND ChiaveRecordCategoria = @ChiaveRecordCategoria";

                cmdCollection.AddCommand(cmd0);


                TnetSql.ExecuteTransaction(cmdCollection);
            }
            catch (Exception err)
            {
                res = false;
                errore = err.Message;
            }

            return res;
        }
        #endregion

        /// <summary>
        /// Adds one principal row built from ElencoBus. Every key must match a BUS_SalvataggioDoc
        /// column, compared trimmed and case-insensitively, and the first unknown key returns false
        /// with a message before anything is written. The insert is skipped by GetInsert's
        /// existence check when an identical row already exists, and exceptions return false with
        /// their full ToString.
        /// </summary>
        public bool AggiungiBusSalvataggioDoc(Dictionary<string, string> ElencoBus, ref string msgErrore)
        {
            try
            {
                List<Campo> listaCampiBus = GetElencoCampiBUS_SalvataggioDoc();
                #region controllo se l'elenco  dei valori passati è nella BUS_SalvataggioDoc
                foreach (KeyValuePair<string, string> item in ElencoBus)
                {
                    if (listaCampiBus.Find(x => x.Nome.ToString().ToLower().Trim() == item.Key.ToString().ToLower().Trim()) == null)
                    {
                        msgErrore = "Il campo :'" + item.Key + "' non è presente nella tabella BUS_SalvataggioDoc";
                        return false;
                    }
                }
                #endregion controllo se l'elenco  dei valori passati è nella BUS_SalvataggioDoc

                TnetSqlCommandCollection cmdCollection = new TnetSqlCommandCollection();


                // Key and flag values of the inserted row come from this instance's fields, which
                // GetInsert binds.
                SqlCommand cmd0 = GetInsert(this.CodiceCategoria, this.ChiaveRecordCategoria, true,
                                                                ElencoBus,
                                                                "S", "N", "N", listaCampiBus);

                cmdCollection.AddCommand(cmd0);

                TnetSql.ExecuteTransaction(cmdCollection);

                return true;

            }
            catch (Exception err)
            {
                msgErrore = err.ToString();
                return false;
            }
        }

        #region Insert Update Delete Salvataggio

        /// <summary>
        /// Salva solo i dati del documento, aggiornando anche i campi business file associati al documento.
        /// Se il documento non ? presente lo crea
        /// </summary>
        /// <param name="errore"></param>
        /// <returns></returns>
        public bool Salva(out string errore)
        {
            // Replaces all rows of the document. Verifica runs first, so a length error returns
            // false before any command runs. Then one DELETE for the whole document and one insert
            // per ListaInfoSalvataggio entry are queued and passed to a single ExecuteTransaction
            // call. With a null list, only the delete runs.
            errore = string.Empty;
            bool res = true;

            TnetSqlCommandCollection cmdCollection = new TnetSqlCommandCollection();

            List<Campo> elencocampiBusiness = GetElencoCampiBUS_SalvataggioDoc();

            try
            {
                Verifica();

                SqlCommand cmd0 = new SqlCommand();

                SqlParameter parCodiceCat;
                if (!_CodiceCategoria.HasValue)
                    parCodiceCat = new SqlParameter("@CodiceCategoria", DBNull.Value);
                else
                    parCodiceCat = new SqlParameter("@CodiceCategoria", _CodiceCategoria);

                parCodiceCat.SqlDbType = SqlDbType.Int;
                cmd0.Parameters.Add(parCodiceCat);

                SqlParameter parChiaveRecordCat;
                if (!_ChiaveRecordCategoria.HasValue)
                    parChiaveRecordCat = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
                else
                    parChiaveRecordCat = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);

                parChiaveRecordCat.SqlDbType = SqlDbType.Int;
                cmd0.Parameters.Add(parChiaveRecordCat);

                cmd0.CommandText = "DELETE BUS_SalvataggioDoc WHERE CodiceCategoria = @CodiceCategoria AND ChiaveRecordCategoria = @ChiaveRecordCategoria";

                cmdCollection.AddCommand(cmd0);


                if (this.ListaInfoSalvataggio != null)
                {
                    for (int i = 0; i < this.ListaInfoSalvataggio.Count; i++)
                    {
                        // The same schema list is passed to every GetInsert call; GetInsert
                        // removes the system columns from it in place, so later calls find them
                        // already gone.
                        SqlCommand cmd = GetInsert(this.CodiceCategoria, this.ChiaveRecordCategoria,
                                                    ListaInfoSalvataggio[i].bPrincipale,
                                                    this.ListaInfoSalvataggio[i].ListCampiValore,
                                                    this.DaArchiviazioneAutomatica,
                                                    this.DaArchiviazioneConBarcode, this.DaAssociazioneDifferita,
                                                    elencocampiBusiness);

                        cmdCollection.AddCommand(cmd);

                    }
                }

                TnetSql.ExecuteTransaction(cmdCollection);
            }
            catch (Exception err)
            {
                res = false;
                errore = err.Message;
            }

            return res;

        }

        /// <summary>
        /// Updates the folder row with the values of each principal entry through
        /// GetUpdateFascicolo. It never inserts, so the row with this CodFascicolo must already
        /// exist; keys absent from an entry leave their columns unchanged.
        /// </summary>
        public bool AddKeyBusToFascicolo(out string errore)
        {
            errore = string.Empty;
            bool res = true;

            TnetSqlCommandCollection cmdCollection = new TnetSqlCommandCollection();

            List<Campo> elencocampiBusiness = GetElencoCampiBUS_FascicoliAutomatici();

            try
            {
                if (this.ListaInfoSalvataggio != null)
                {
                    for (int i = 0; i < this.ListaInfoSalvataggio.Count; i++)
                    {
                        if (ListaInfoSalvataggio[i].bPrincipale)
                        {
                            SqlCommand cmd = GetUpdateFascicolo(this.CodFascicolo,
                                                                this.ListaInfoSalvataggio[i].ListCampiValore,
                                                                elencocampiBusiness);

                            cmdCollection.AddCommand(cmd);
                        }
                    }
                }

                TnetSql.ExecuteTransaction(cmdCollection);
            }
            catch (Exception err)
            {
                res = false;
                errore = err.Message;
            }

            return res;

        }

        /// <summary>
        /// Saves the folder's principal entries. With bdelete, the existing row is deleted and then
        /// inserted again; otherwise it inserts when BUS_FascicoliAutomatici.GetByPk finds no row
        /// and updates when it finds one. That existence check runs before the queued commands are
        /// executed.
        /// </summary>
        public bool SalvaFascicolo(bool bdelete, out string errore)
        {
            errore = string.Empty;
            bool res = true;

            TnetSqlCommandCollection cmdCollection = new TnetSqlCommandCollection();

            List<Campo> elencocampiBusiness = GetElencoCampiBUS_FascicoliAutomatici();

            try
            {
                if (bdelete)
                {
                    SqlCommand cmd0 = new SqlCommand();

                    SqlParameter parCodFascicolo = new SqlParameter("@CodFascicolo", this.CodFascicolo);
                    parCodFascicolo.SqlDbType = SqlDbType.Int;
                    cmd0.Parameters.Add(parCodFascicolo);

                    cmd0.CommandText = "DELETE BUS_FascicoliAutomatici WHERE CodFascicolo = @CodFascicolo";

                    cmdCollection.AddCommand(cmd0);
                }

                bool inserimento = (BUS_FascicoliAutomatici.GetByPk(this.CodFascicolo) == null || bdelete);

                if (this.ListaInfoSalvataggio != null)
                {
                    for (int i = 0; i < this.ListaInfoSalvataggio.Count; i++)
                    {
                        if (ListaInfoSalvataggio[i].bPrincipale)
                        {
                            if (inserimento)
                            {
                                SqlCommand cmd = GetInsertFascicolo(this.CodFascicolo,
                                                                     this.ListaInfoSalvataggio[i].ListCampiValore,
                                                                     elencocampiBusiness);

                                cmdCollection.AddCommand(cmd);
                            }
                            else
                            {
                                SqlCommand cmd = GetUpdateFascicolo(this.CodFascicolo,
                                                                    this.ListaInfoSalvataggio[i].ListCampiValore,
                                                                    elencocampiBusiness);

                                cmdCollection.AddCommand(cmd);
                            }
                        }
                    }
                }

                TnetSql.ExecuteTransaction(cmdCollection);
            }
            catch (Exception err)
            {
                res = false;
                errore = err.Message;
            }

            return res;

        }

        private SqlCommand GetInsert(int? CodiceCategoria, int? ChiaveRecordCategoria, bool principale, Dictionary<string, string> dValoriCampo,
                                     string DaArchiviazioneAutomatica, string DaArchiviazioneConBarcode, string DaAssociazioneDifferita, List<Campo> elencocampiBusiness)
        {
            #region Campi aggiuntivi sistema (non managiBus )
            // Removes the system columns from the caller's list itself, since they are bound
            // explicitly below; the lower-case comparisons catch any letter case, while
            // AziendaBusiness is removed only when spelled exactly so.
            elencocampiBusiness.RemoveAll(x => x.Nome == "Id");
            elencocampiBusiness.RemoveAll(x => x.Nome == "CodiceCategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome == "ChiaveRecordCategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome == "DaArchiviazioneAutomatica");
            elencocampiBusiness.RemoveAll(x => x.Nome == "DaAssociazioneDifferita");
            elencocampiBusiness.RemoveAll(x => x.Nome == "DaArchiviazioneConBarcode");
            elencocampiBusiness.RemoveAll(x => x.Nome == "Principale");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "principale");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "id");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "codicecategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "chiaverecordcategoria");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "daarchiviazioneautomatica");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "daassociazionedifferita");
            elencocampiBusiness.RemoveAll(x => x.Nome.ToLower() == "daarchiviazioneconbarcode");
            elencocampiBusiness.RemoveAll(x => x.Nome == "AziendaBusiness");
            #endregion

            SqlCommand cmd = new SqlCommand();

            string strSql;

            strSql = " declare @ID as int";
            // The new Id is MAX(Id)+1 computed inside the same batch, so 41 becomes 42, and an
            // empty table gives 1.
            strSql += @" select   @ID= ISnull( Max (Id),0)+1 from BUS_SalvataggioDoc";
            strSql += " INSERT INTO BUS_SalvataggioDoc (Id, CodiceCategoria, ChiaveRecordCategoria, DaArchiviazioneAutomatica,   DaAssociazioneDifferita,  DaArchiviazioneConBarcode, Principale, AziendaBusiness";
            string strValues = ") VALUES (@Id, @CodiceCategoria, @ChiaveRecordCategoria, @DaArchiviazioneAutomatica, @DaAssociazioneDifferita,  @DaArchiviazioneConBarcode, @Principale, @AziendaBusiness";
            string strWhere = " WHERE CodiceCategoria=@CodiceCategoria and  ChiaveRecordCategoria =@ChiaveRecordCategoria and DaArchiviazioneAutomatica=@DaArchiviazioneAutomatica and DaAssociazioneDifferita= @DaAssociazioneDifferita and DaArchiviazioneConBarcode=@DaArchiviazioneConBarcode and  Principale=@Principale and AziendaBusiness= @AziendaBusiness";

            SqlParameter parPrincipale = new SqlParameter("@Principale", "N");

            if (principale)
                parPrincipale = new SqlParameter("@Principale", "S");

            parPrincipale.SqlDbType = SqlDbType.Char;
            cmd.Parameters.Add(parPrincipale);

            SqlParameter parCodiceCategoria;
            if (!_CodiceCategoria.HasValue)
                parCodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
            else
                parCodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);

            parCodiceCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodiceCategoria);

            SqlParameter parChiaveRecord;
            if (!_ChiaveRecordCategoria.HasValue)
                parChiaveRecord = new SqlParameter("@ChiaveRecordCategoria", DBNull.Value);
            else
                parChiaveRecord = new SqlParameter("@ChiaveRecordCategoria", _ChiaveRecordCategoria);

            parChiaveRecord.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parChiaveRecord);

            SqlParameter parDaArchiviazioneAutomatica;
            if (_DaArchiviazioneAutomatica == null)
                parDaArchiviazioneAutomatica = new SqlParameter("@DaArchiviazioneAutomatica", DBNull.Value);
            else
                parDaArchiviazioneAutomatica = new SqlParameter("@DaArchiviazioneAutomatica", _DaArchiviazioneAutomatica);

            parDaArchiviazioneAutomatica.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parDaArchiviazioneAutomatica);

            SqlParameter parDaAssociazioneDifferita;
            if (_DaAssociazioneDifferita == null)
                parDaAssociazioneDifferita = new SqlParameter("@DaAssociazioneDifferita", DBNull.Value);
            else
                parDaAssociazioneDifferita = new SqlParameter("@DaAssociazioneDifferita", _DaAssociazioneDifferita);

            parDaAssociazioneDifferita.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parDaAssociazioneDifferita);

            SqlParameter parDaArchiviazioneConBarcode;
            if (_DaArchiviazioneConBarcode == null)
                parDaArchiviazioneConBarcode = new SqlParameter("@DaArchiviazioneConBarcode", DBNull.Value);
            else
                parDaArchiviazioneConBarcode = new SqlParameter("@DaArchiviazioneConBarcode", _DaArchiviazioneConBarcode);

            parDaArchiviazioneConBarcode.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parDaArchiviazioneConBarcode);

            SqlParameter parAziendaBusiness;
            if (AziendaBusiness == null)
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", AziendaBusiness);

            parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parAziendaBusiness);

            foreach (Campo _campo in elencocampiBusiness)
            {
                strSql = strSql + " , " + _campo.Nome;
                strValues = strValues + " , @" + _campo.Nome;

                SqlParameter param = new SqlParameter("@" + _campo.Nome, DBNull.Value);
                param.SqlDbType = Utility.ClsUtilityCompareCampi.GetSqlDbType(_campo.Tipo);

                var res = dValoriCampo.Where(x => x.Key.ToLower() == _campo.Nome.ToLower());
                string wClasuse = _campo.Nome + " is null ";
                if (res.Count() > 0)
                {
                    if (dValoriCampo.Where(x => x.Key.ToLower() == _campo.Nome.ToLower()).First().Value != null)
                    {
                        param.Value = dValoriCampo.Where(x => x.Key.ToLower() == _campo.Nome.ToLower()).First().Value;
                        wClasuse = _campo.Nome + "= @" + _campo.Nome;
                    }
                }
                strWhere = strWhere + " and " + wClasuse;
                cmd.Parameters.Add(param);
            }

            // The existence test wraps the whole declare/select/insert block, so when an identical
            // row exists nothing runs, not even the Id computation.
            strWhere = "  IF NOT EXISTS(select  CodiceCategoria, ChiaveRecordCategoria  from BUS_SalvataggioDoc  " + strWhere + ") begin ";
            strSql = strWhere + strSql + strValues + ") end";
            cmd.CommandText = strSql;

            return cmd;
        }

        private SqlCommand GetInsertFascicolo(int CodFascicolo, Dictionary<string, string> dValoriCampo, List<Campo> elencocampiBusiness)
        {
            #region Campi aggiuntivi sistema (non managiBus )
            elencocampiBusiness.RemoveAll(x => x.Nome == "AziendaBusiness");
            elencocampiBusiness.RemoveAll(x => x.Nome == "CodFascicolo");
            #endregion

            SqlCommand cmd = new SqlCommand();

            string strSql = " INSERT INTO BUS_FascicoliAutomatici (CodFascicolo , AziendaBusiness";
            string strValues = ") VALUES ( @CodFascicolo, @AziendaBusiness";

            SqlParameter parCodFascicolo = new SqlParameter("@CodFascicolo", this._codFascicolo);

            parCodFascicolo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodFascicolo);


            SqlParameter parAziendaBusiness;
            if (AziendaBusiness == null)
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", AziendaBusiness);

            parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parAziendaBusiness);

            foreach (Campo _campo in elencocampiBusiness)
            {
                strSql = strSql + " , " + _campo.Nome;
                strValues = strValues + " , @" + _campo.Nome;

                SqlParameter param = new SqlParameter("@" + _campo.Nome, DBNull.Value);
                param.SqlDbType = Utility.ClsUtilityCompareCampi.GetSqlDbType(_campo.Tipo);

                if (dValoriCampo.Where(x => x.Key == _campo.Nome).Count() > 0)
                {
                    if (dValoriCampo.Where(x => x.Key == _campo.Nome).First().Value != null)
                        param.Value = dValoriCampo.Where(x => x.Key == _campo.Nome).First().Value;
                }
                cmd.Parameters.Add(param);
            }

            strSql = strSql + strValues + ")";
            cmd.CommandText = strSql;

            return cmd;
        }

        private SqlCommand GetUpdateFascicolo(int CodFascicolo, Dictionary<string, string> dValoriCampo, List<Campo> elencocampiBusiness)
        {
            #region Campi aggiuntivi sistema (non managiBus )
            elencocampiBusiness.RemoveAll(x => x.Nome == "AziendaBusiness");
            elencocampiBusiness.RemoveAll(x => x.Nome == "CodFascicolo");
            #endregion

            SqlCommand cmd = new SqlCommand();

            string strSql = " Update  BUS_FascicoliAutomatici set CodFascicolo=@CodFascicolo ";
            string strWhere = " CodFascicolo=@CodFascicolo and  AziendaBusiness=@AziendaBusiness";

            SqlParameter parCodFascicolo = new SqlParameter("@CodFascicolo", this._codFascicolo);

            parCodFascicolo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodFascicolo);

            SqlParameter parAziendaBusiness;
            if (AziendaBusiness == null)
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            else
                parAziendaBusiness = new SqlParameter("@AziendaBusiness", AziendaBusiness);

            parAziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parAziendaBusiness);

            foreach (Campo _campo in elencocampiBusiness)
            {
                if (dValoriCampo.Where(x => x.Key == _campo.Nome).Count() > 0)
                {
                    if (dValoriCampo.Where(x => x.Key == _campo.Nome).First().Value != null)
                    {
                        strSql = strSql + " , " + _campo.Nome;
                        strSql = strSql + " = @" + _campo.Nome;

                        SqlParameter param = new SqlParameter("@" + _campo.Nome, DBNull.Value);
                        param.SqlDbType = Utility.ClsUtilityCompareCampi.GetSqlDbType(_campo.Tipo);
                        param.Value = dValoriCampo.Where(x => x.Key == _campo.Nome).First().Value;

                        cmd.Parameters.Add(param);
                    }

                }

            }

            strSql = strSql + " WHERE " + strWhere ?? "";
            cmd.CommandText = strSql;

            return cmd;

        }
        #endregion
        /// <summary>
        /// Aggiornamento massivo, permette di aggiornare in un colpo solo più  campi effettuando un  solo Update
        /// </summary>
        /// <param name="filtriUpdate">Dizionario di valori da impostare </param>
        /// <param name="filtriWhere">Dizionario di valori Key|Valore derivati nella clausola Where</param>
        /// <returns> true se non ci sono stati errori</returns>
        public static bool AggiornamentoMassivo(Dictionary<string, object> filtriUpdate, Dictionary<string, object> filtriWhere, ref string msg)
        {

            // Builds one UPDATE of BUS_SalvataggioDoc. SET parameters use the prefix @u_ and WHERE
            // parameters @w_, so the same column can appear on both sides without a name clash.
            // For example, {pn_numreg: 5} with {CodiceCategoria: 3} gives "update
            // BUS_SalvataggioDoc set pn_numreg = @u_pn_numreg where CodiceCategoria =
            // @w_CodiceCategoria".
            SqlCommand cmd = new SqlCommand();

            //  creo la stringa  update e quella delle clausole where
            string strUpdate = "";

            #region Creo la stringa update che poi eseguirò
            foreach (KeyValuePair<string, object> update in filtriUpdate)
            {
                if (strUpdate == "")
                    strUpdate = "";
                else
                    strUpdate = strUpdate + ", ";
                strUpdate = strUpdate + update.Key + " = @u_" + update.Key;
                //  verifico se ci sono i campi passati
                filtro Goperation;
                // Every column is checked with filtro.GetSysColumnsType before anything runs; a
                // null answer returns false with a message naming the column.
                Goperation = filtro.GetSysColumnsType("BUS_SalvataggioDoc", update.Key);
                if (Goperation == null)
                {
                    msg = "Campo " + update.Key + " non trovato nella tabella BUS_SalvataggioDoc. Aggiornamento massivo valori non effettuabile";
                    return false;
                }

                SqlParameter param = new SqlParameter("@u_" + update.Key, update.Value);
                // The type name in descrizione is parsed case-insensitively into SqlDbType; this
                // happens outside the try, so a name that is not a SqlDbType member throws to the
                // caller.
                param.SqlDbType = (SqlDbType)Enum.Parse(typeof(SqlDbType),
                Goperation.descrizione, true);
                cmd.Parameters.Add(param);
            }

            #endregion 

            #region Creo la stringa where che poi eseguirò
            string strWhere = "";

            #region imposto i filtri Where

            // With filtriWhere null no WHERE clause is added, and every row of BUS_SalvataggioDoc
            // is updated.
            if (filtriWhere != null)
            {
                strWhere = strWhere + " where ";
                string w = "";
                foreach (KeyValuePair<string, object> item in filtriWhere)
                {
                    if (w == "")
                        w = "";
                    else
                        w = w + " AND ";
                    // Conditions are joined with AND, and each key is a column name placed in the
                    // text as given, after the schema check above.
                    w = w + item.Key + " = @w_" + item.Key;
                    //  verifico se ci sono i campi passati
                    filtro Goperation;
                    Goperation = filtro.GetSysColumnsType("BUS_SalvataggioDoc", item.Key);
                    if (Goperation == null)
                        {
                            msg = "Campo " + item.Key + " non trovato nella tabella BUS_SalvataggioDoc. Aggiornamento massivo valori non effettuabile";
                            return false;
                        }

                    SqlParameter param = new SqlParameter("@w_" + item.Key, item.Value);
                    param.SqlDbType = (SqlDbType)Enum.Parse(typeof(SqlDbType),
                    Goperation.descrizione, true);

                    cmd.Parameters.Add(param);
                }
                strWhere = strWhere + w;
            }

            #endregion
            #endregion

            string strSQLComandoFinale = "update BUS_SalvataggioDoc set " + strUpdate + strWhere;

            cmd.CommandText = strSQLComandoFinale;
            try
            {
                // Only execution errors are caught here; they give false without setting msg,
                // which is set only by the column checks.
                TnetSql.ExecuteNonQuery(cmd);
                return true;
            }
            catch (Exception err)
            {
                return false;
            }
        }

        /// <summary>
        /// Ritorna il dizionario   Trovati i campi di business specificati e quelli di archiviazione corrispondenti
        /// </summary>
        /// <param name="listaCampi">elenco dei campi separati da virgole</param>
        /// <param name="codCategoria"></param>
        /// <param name="idDocumento"></param>
        /// <returns></returns>
        public static Dictionary<string, string> GetElencoCampiAggiornaMappatura(int codCategoria, int idDocumento, string listaCampi)
        {
            // listaCampi is a comma-separated list of column names used twice: as the SELECT list
            // and, split on commas, as one "is not null" filter per name. For "a,b" the text is
            // "select distinct a,b ... AND (a is not null) AND (b is not null)".
            string[] lstCategorieDistinte = listaCampi.Split(',');



            string strSQLQryFilter = "select distinct " + listaCampi + "   " +
                "FROM         BUS_SalvataggioDoc  WHERE     (CodiceCategoria = @CodCategoria) AND (ChiaveRecordCategoria = @idDoc) ";


            foreach (String item in lstCategorieDistinte)
            {
                strSQLQryFilter = strSQLQryFilter + " AND (" + item + " is not null) ";
            }


            SqlCommand cmdFilter = new SqlCommand();

            cmdFilter.CommandText = strSQLQryFilter;

            SqlParameter parCodiceCat;
            parCodiceCat = new SqlParameter("@CodCategoria", codCategoria);

            parCodiceCat.SqlDbType = SqlDbType.Int;
            cmdFilter.Parameters.Add(parCodiceCat);

            SqlParameter parChiaveRecord;
            parChiaveRecord = new SqlParameter("@idDoc", idDocumento);

            parChiaveRecord.SqlDbType = SqlDbType.Int;
            cmdFilter.Parameters.Add(parChiaveRecord);

            DataTable dtSearch = TnetSql.ExecuteReader(cmdFilter);




            // Stays null when no row has all the listed columns filled; otherwise it maps each
            // returned column name to its first-row value as text.
            Dictionary<string, string> dResult = null;
            if (dtSearch != null && dtSearch.Rows.Count > 0)
            {

                dResult = new Dictionary<string, string>();

                foreach (DataColumn NomeColonna in dtSearch.Columns)
                {
                    dResult.Add(NomeColonna.ColumnName, dtSearch.Rows[0][NomeColonna.ColumnName].ToString());
                }

            }
            return dResult;



        }


        #region verifica campi obbligatori
        /// <summary>
        /// Verifica di sanità i dati da inserire
        /// </summary>
        private void Verifica()
        {
            // Length limits enforced before saving: the three origin flags at most 1 character,
            // codditt 12, AziendaBusiness 100; null or empty values pass. Salva calls this inside
            // its try, so an exception here becomes false with this message and no command runs.
            if (!string.IsNullOrEmpty(_DaArchiviazioneAutomatica) && _DaArchiviazioneAutomatica.Length > 1)
                throw new Exception("Campo DaArchiviazioneAutomatica: la lunghezza eccede i 1 caratteri consentiti");

            if (!string.IsNullOrEmpty(_codditt) && _codditt.Length > 12)
                throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");

            if (!string.IsNullOrEmpty(_DaAssociazioneDifferita) && _DaAssociazioneDifferita.Length > 1)
                throw new Exception("Campo DaAssociazioneDifferita: la lunghezza eccede i 1 caratteri consentiti");



            if (!string.IsNullOrEmpty(_AziendaBusiness) && _AziendaBusiness.Length > 100)
                throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");

            if (!string.IsNullOrEmpty(_DaArchiviazioneConBarcode) && _DaArchiviazioneConBarcode.Length > 1)
                throw new Exception("Campo DaArchiviazioneConBarcode: la lunghezza eccede i 1 caratteri consentiti");
        }

        #endregion

    }

}
