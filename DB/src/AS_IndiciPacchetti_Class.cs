/*
 * Maps rows of the AS_IndiciPacchetti table to objects and back. Reads run fixed SELECT text or go
 * through AS_IndiciPacchetti_Query, and every read that returns a collection ends in
 * GetByDataReader. That method opens its own connection, builds each entity with GetByReaderRow
 * and gathers them into an AS_IndiciPacchetti_Collection. Writes start from an entity's fields:
 * AddParameters binds all thirteen columns, Verifica checks string lengths before an insert or
 * update, and the IsNew flag picks INSERT or UPDATE in Save. Entities made by the constructor
 * start as new, and those read from the database start as existing.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Data.Common;
using System.Data.OleDb;
using TNetConvert = TnetConvert;

namespace DB
{
    #region Entity

    /// <summary>
    /// Summary description forIndiciPacchetti_Validation
    ///</summary>
    public class AS_IndiciPacchetti_Validation
    {
        public AS_IndiciPacchetti_Validation()
        {
        }
    }

    // -------------------------------------------------------------------	
    // Entita' 	
    // -------------------------------------------------------------------		
    public class AS_IndiciPacchetti : EntityGeneric
    {
        /// <summary>
        /// Each column is held as int?, DateTime? or string, so a database NULL stays null in
        /// memory; AddParameters turns null back into DBNull.Value.
        /// </summary>
        private int? _Id_Indice;
        private string _Tipo;
        private int? _Codicelotto;
        private string _CodiceDitta;
        private int? _TipoDocumento;
        private string _ClasseRaggruppamento;
        private string _Esito;
        private DateTime? _DataCreazione;
        private string _CodiceAnagraficaDittaImprontaInf;
        private int? _CodiceCategoria;
        private string _FileXml;
        private int? _IdCampo;
        private string _Motivazione;
        /// <summary>
        /// True after the constructor and false after GetByReaderRow; Save reads it to choose
        /// INSERT or UPDATE and clears it after an insert.
        /// </summary>
        private bool _IsNew;
        public int? Id_Indice { get { return _Id_Indice; } set { _Id_Indice = value; } }
        public string Tipo { get { return _Tipo; } set { _Tipo = value; } }
        public int? Codicelotto { get { return _Codicelotto; } set { _Codicelotto = value; } }
        public string CodiceDitta { get { return _CodiceDitta; } set { _CodiceDitta = value; } }
        public int? TipoDocumento { get { return _TipoDocumento; } set { _TipoDocumento = value; } }
        public string ClasseRaggruppamento { get { return _ClasseRaggruppamento; } set { _ClasseRaggruppamento = value; } }
        public string Esito { get { return _Esito; } set { _Esito = value; } }
        public DateTime? DataCreazione { get { return _DataCreazione; } set { _DataCreazione = value; } }
        /// <summary>
        /// String view of the same _DataCreazione field; both directions go through TnetConvert
        /// helpers, so setting this replaces the DateTime? value.
        /// </summary>
        public string DataCreazione_Str { get { return TNetConvert.ToDataString(_DataCreazione); } set { _DataCreazione = TNetConvert.ToDatetimeOrNull(value); } }
        public string CodiceAnagraficaDittaImprontaInf { get { return _CodiceAnagraficaDittaImprontaInf; } set { _CodiceAnagraficaDittaImprontaInf = value; } }
        public int? CodiceCategoria { get { return _CodiceCategoria; } set { _CodiceCategoria = value; } }
        public string FileXml { get { return _FileXml; } set { _FileXml = value; } }
        public int? IdCampo { get { return _IdCampo; } set { _IdCampo = value; } }
        public string Motivazione { get { return _Motivazione; } set { _Motivazione = value; } }
        #region NN data/NoNullValue

        //N.B. in caso di tipo non gestito consigliato utilizzare l'operatore
        //direttamente o inserire la conversione nel NN

        public int NN_Id_Indice { get { try { return Convert.ToInt32(_Id_Indice); } catch { return 0; } } }
        /// <summary>
        /// Like NN_Id_Indice, these give 0 for a null value: Convert.ToInt32 on a boxed null
        /// returns 0 without throwing, so null never reaches the catch.
        /// </summary>
        public int NN_Codicelotto { get { try { return Convert.ToInt32(_Codicelotto); } catch { return 0; } } }
        public int NN_TipoDocumento { get { try { return Convert.ToInt32(_TipoDocumento); } catch { return 0; } } }
        /// <summary>
        /// Convert.ToDateTime on null returns DateTime.MinValue, so a null _DataCreazione gives
        /// DateTime.MinValue here, not the 1 January 1900 set in the catch.
        /// </summary>
        public DateTime NN_DataCreazione { get { try { return Convert.ToDateTime(_DataCreazione); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_CodiceCategoria { get { try { return Convert.ToInt32(_CodiceCategoria); } catch { return 0; } } }
        public int NN_IdCampo { get { try { return Convert.ToInt32(_IdCampo); } catch { return 0; } } }

        #endregion
        /// <summary>
        /// The setter is public, so callers can change what Save does; for example, setting false
        /// on a constructed entity makes Save run an UPDATE keyed on Id_Indice.
        /// </summary>
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
        #region Costruttori

        public AS_IndiciPacchetti()
        {
            _IsNew = true;
        }

        #endregion
        /// <summary>
        /// Builds one entity from the reader's current row. Every column named here must be in the
        /// result set, because indexing a SqlDataReader by a missing name throws
        /// IndexOutOfRangeException. DBNull becomes null, other values go through Convert, and
        /// IsNew ends false, so a later Save updates the row instead of inserting it.
        /// </summary>
        private static AS_IndiciPacchetti GetByReaderRow(SqlDataReader rd)
        {
            AS_IndiciPacchetti ret = new AS_IndiciPacchetti();

            if (rd["Id_Indice"] != DBNull.Value) { ret.Id_Indice = Convert.ToInt32(rd["Id_Indice"]); }
            else { ret.Id_Indice = null; }

            if (rd["Tipo"] != DBNull.Value) { ret.Tipo = Convert.ToString(rd["Tipo"]); }
            else { ret.Tipo = null; }

            if (rd["Codicelotto"] != DBNull.Value) { ret.Codicelotto = Convert.ToInt32(rd["Codicelotto"]); }
            else { ret.Codicelotto = null; }

            if (rd["CodiceDitta"] != DBNull.Value) { ret.CodiceDitta = Convert.ToString(rd["CodiceDitta"]); }
            else { ret.CodiceDitta = null; }

            if (rd["TipoDocumento"] != DBNull.Value) { ret.TipoDocumento = Convert.ToInt32(rd["TipoDocumento"]); }
            else { ret.TipoDocumento = null; }

            if (rd["ClasseRaggruppamento"] != DBNull.Value) { ret.ClasseRaggruppamento = Convert.ToString(rd["ClasseRaggruppamento"]); }
            else { ret.ClasseRaggruppamento = null; }

            if (rd["Esito"] != DBNull.Value) { ret.Esito = Convert.ToString(rd["Esito"]); }
            else { ret.Esito = null; }

            if (rd["DataCreazione"] != DBNull.Value) { ret.DataCreazione = Convert.ToDateTime(rd["DataCreazione"]); }
            else { ret.DataCreazione = null; }

            if (rd["CodiceAnagraficaDittaImprontaInf"] != DBNull.Value) { ret.CodiceAnagraficaDittaImprontaInf = Convert.ToString(rd["CodiceAnagraficaDittaImprontaInf"]); }
            else { ret.CodiceAnagraficaDittaImprontaInf = null; }

            if (rd["CodiceCategoria"] != DBNull.Value) { ret.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]); }
            else { ret.CodiceCategoria = null; }

            if (rd["FileXml"] != DBNull.Value) { ret.FileXml = Convert.ToString(rd["FileXml"]); }
            else { ret.FileXml = null; }

            if (rd["IdCampo"] != DBNull.Value) { ret.IdCampo = Convert.ToInt32(rd["IdCampo"]); }
            else { ret.IdCampo = null; }

            if (rd["Motivazione"] != DBNull.Value) { ret.Motivazione = Convert.ToString(rd["Motivazione"]); }
            else { ret.Motivazione = null; }

            ret.IsNew = false;
            return ret;
        }
        #region SELECT

        /// <summary>
        /// No table column by this name appears in the SQL here; it names the string property built
        /// over DataCreazione.
        /// </summary>
        public struct ColumnsFix
        {
            public const string DataCreazione_Str = "DataCreazione_Str";
        }

        /// <summary>
        /// Constants match the column names read in GetByReaderRow and written in the INSERT and
        /// UPDATE text.
        /// </summary>
        public struct Columns
        {
            public const string Id_Indice = "Id_Indice";
            public const string Tipo = "Tipo";
            public const string Codicelotto = "Codicelotto";
            public const string CodiceDitta = "CodiceDitta";
            public const string TipoDocumento = "TipoDocumento";
            public const string ClasseRaggruppamento = "ClasseRaggruppamento";
            public const string Esito = "Esito";
            public const string DataCreazione = "DataCreazione";
            public const string CodiceAnagraficaDittaImprontaInf = "CodiceAnagraficaDittaImprontaInf";
            public const string CodiceCategoria = "CodiceCategoria";
            public const string FileXml = "FileXml";
            public const string IdCampo = "IdCampo";
            public const string Motivazione = "Motivazione";
        }

        /// <summary>
        /// Checks caller-supplied ORDER BY text before it is joined into SQL. The text is split on
        /// commas, and each part must be a column name optionally followed by ASC or DESC. For
        /// example, 'Tipo DESC, Id_Indice' passes as two parts and is returned unchanged.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // Null or empty text is returned as it is, with no check.
            if (String.IsNullOrEmpty(ColsOrder)) { return ColsOrder; }
            foreach (string parte in ColsOrder.Split(','))
            {
                // Spaces and tabs separate the column from the direction; RemoveEmptyEntries drops
                // the space left after a comma, so ' Id_Indice' gives one token.
                string[] token = parte.Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                // An empty part, such as the one after the trailing comma in 'Tipo,', has zero
                // tokens and fails; 'Tipo DESC X' has three tokens and fails too.
                bool valido = token.Length >= 1 && token.Length <= 2;
                if (valido)
                {
                    foreach (char ch in token[0])
                    {
                        // Only letters, digits, underscores, square brackets and dots may form the
                        // column part, so a form like [AS_IndiciPacchetti].[Tipo] is accepted.
                        if (!Char.IsLetterOrDigit(ch) && ch != '_' && ch != '[' && ch != ']' && ch != '.') { valido = false; break; }
                    }
                }
                if (valido && token.Length == 2)
                {
                    // ToUpperInvariant makes the direction check ignore case, so 'desc' passes.
                    string direzione = token[1].ToUpperInvariant();
                    valido = direzione == "ASC" || direzione == "DESC";
                }
                // One bad part rejects the whole text, and the message quotes all of it.
                if (!valido) { throw new ArgumentException("Ordinamento non valido: " + ColsOrder); }
            }
            return ColsOrder;
        }

        public static AS_IndiciPacchetti_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_IndiciPacchetti "));
        }
        /// <summary>
        /// The order text is checked before it is joined in, so bad text throws ArgumentException
        /// before any connection opens.
        /// </summary>
        public static AS_IndiciPacchetti_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_IndiciPacchetti ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }
        /// <summary>
        /// Returns a DataTable through TnetSql instead of entities, so GetByReaderRow and the IsNew
        /// flag play no part.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_IndiciPacchetti");
        }
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_IndiciPacchetti ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
        /// <summary>
        /// Runs any SqlCommand and returns one entity per row. The method creates its own
        /// connection from TnetSql.ConnectionString and closes and disposes it in finally. The
        /// command itself is not disposed.
        /// </summary>
        public static AS_IndiciPacchetti_Collection GetByDataReader(SqlCommand cmd)
        {
            // On an empty result the loop never runs, so the caller gets an empty collection with
            // TotaleRighePerPaginazione at 0.
            AS_IndiciPacchetti_Collection ret = new AS_IndiciPacchetti_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            // This replaces any connection already set on cmd.
            cmd.Connection = conn;
            conn.Open();
            bool primalettura = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (primalettura)
                    {
                        primalettura = false;
                        // The count is read once, from the first row. If the column is missing or
                        // is not an Int32, the exception is swallowed and the total stays 0.
                        try { ret.TotaleRighePerPaginazione = (Int32)rd["totaleRigheQuery"]; }
                        catch { }
                    }
                    ret.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex) { throw new Exception(ex.Message, ex); }
            catch (Exception err) { throw new Exception(err.Message, err); }
            finally
            {
                // rd is still null if ExecuteReader threw, which is why it is checked before
                // Close.
                if (rd != null && !rd.IsClosed) { rd.Close(); }
                conn.Close();
                conn.Dispose();
            }
            return ret;
        }
        /// <summary>
        /// Filters on Id_Indice through the query class and returns the first row, or null when
        /// nothing comes back.
        /// </summary>
        public static AS_IndiciPacchetti GetByPk(object par_Id_Indice)
        {
            AS_IndiciPacchetti_Query qry = new AS_IndiciPacchetti_Query();
            qry.AddWhereUguale("Id_Indice", par_Id_Indice);

            AS_IndiciPacchetti_Collection coll = qry.GetCollection();
            if (coll.Count > 0) { return coll[0]; } else { return null; }
        }
        /// <summary>
        /// Puts an equality filter on Codicelotto and another on Tipo into one query and returns
        /// the resulting collection.
        /// </summary>
        public static AS_IndiciPacchetti_Collection GetByCodicelottoTipo(object par_Codicelotto, object par_Tipo)
        {
            AS_IndiciPacchetti_Query qry = new AS_IndiciPacchetti_Query();
            qry.AddWhereUguale("Codicelotto", par_Codicelotto);
            qry.AddWhereUguale("Tipo", par_Tipo);
            return qry.GetCollection();
        }
        public static AS_IndiciPacchetti_Collection GetByTipo(object par_Tipo)
        {
            AS_IndiciPacchetti_Query qry = new AS_IndiciPacchetti_Query();
            qry.AddWhereUguale("Tipo", par_Tipo);
            return qry.GetCollection();
        }

        #endregion
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter par_Id_Indice;
            if (_Id_Indice == null) { par_Id_Indice = new SqlParameter("@Id_Indice", System.DBNull.Value); }
            else { par_Id_Indice = new SqlParameter("@Id_Indice", _Id_Indice); }
            // The type is set after construction, so a DBNull parameter still carries its column
            // type.
            par_Id_Indice.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par_Id_Indice);
            SqlParameter par_Tipo;
            if (_Tipo == null) { par_Tipo = new SqlParameter("@Tipo", System.DBNull.Value); }
            else { par_Tipo = new SqlParameter("@Tipo", _Tipo); }
            par_Tipo.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Tipo);
            SqlParameter par_Codicelotto;
            if (_Codicelotto == null) { par_Codicelotto = new SqlParameter("@Codicelotto", System.DBNull.Value); }
            else { par_Codicelotto = new SqlParameter("@Codicelotto", _Codicelotto); }
            par_Codicelotto.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par_Codicelotto);
            SqlParameter par_CodiceDitta;
            if (_CodiceDitta == null) { par_CodiceDitta = new SqlParameter("@CodiceDitta", System.DBNull.Value); }
            else { par_CodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta); }
            par_CodiceDitta.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par_CodiceDitta);
            SqlParameter par_TipoDocumento;
            if (_TipoDocumento == null) { par_TipoDocumento = new SqlParameter("@TipoDocumento", System.DBNull.Value); }
            else { par_TipoDocumento = new SqlParameter("@TipoDocumento", _TipoDocumento); }
            par_TipoDocumento.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par_TipoDocumento);
            SqlParameter par_ClasseRaggruppamento;
            if (_ClasseRaggruppamento == null) { par_ClasseRaggruppamento = new SqlParameter("@ClasseRaggruppamento", System.DBNull.Value); }
            else { par_ClasseRaggruppamento = new SqlParameter("@ClasseRaggruppamento", _ClasseRaggruppamento); }
            par_ClasseRaggruppamento.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par_ClasseRaggruppamento);
            SqlParameter par_Esito;
            if (_Esito == null) { par_Esito = new SqlParameter("@Esito", System.DBNull.Value); }
            else { par_Esito = new SqlParameter("@Esito", _Esito); }
            par_Esito.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Esito);
            SqlParameter par_DataCreazione;
            if (_DataCreazione == null) { par_DataCreazione = new SqlParameter("@DataCreazione", System.DBNull.Value); }
            else { par_DataCreazione = new SqlParameter("@DataCreazione", _DataCreazione); }
            par_DataCreazione.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(par_DataCreazione);
            SqlParameter par_CodiceAnagraficaDittaImprontaInf;
            if (_CodiceAnagraficaDittaImprontaInf == null) { par_CodiceAnagraficaDittaImprontaInf = new SqlParameter("@CodiceAnagraficaDittaImprontaInf", System.DBNull.Value); }
            else { par_CodiceAnagraficaDittaImprontaInf = new SqlParameter("@CodiceAnagraficaDittaImprontaInf", _CodiceAnagraficaDittaImprontaInf); }
            par_CodiceAnagraficaDittaImprontaInf.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par_CodiceAnagraficaDittaImprontaInf);
            SqlParameter par_CodiceCategoria;
            if (_CodiceCategoria == null) { par_CodiceCategoria = new SqlParameter("@CodiceCategoria", System.DBNull.Value); }
            else { par_CodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria); }
            par_CodiceCategoria.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par_CodiceCategoria);
            SqlParameter par_FileXml;
            if (_FileXml == null) { par_FileXml = new SqlParameter("@FileXml", System.DBNull.Value); }
            else { par_FileXml = new SqlParameter("@FileXml", _FileXml); }
            par_FileXml.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par_FileXml);
            SqlParameter par_IdCampo;
            if (_IdCampo == null) { par_IdCampo = new SqlParameter("@IdCampo", System.DBNull.Value); }
            else { par_IdCampo = new SqlParameter("@IdCampo", _IdCampo); }
            par_IdCampo.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par_IdCampo);
            SqlParameter par_Motivazione;
            if (_Motivazione == null) { par_Motivazione = new SqlParameter("@Motivazione", System.DBNull.Value); }
            else { par_Motivazione = new SqlParameter("@Motivazione", _Motivazione); }
            par_Motivazione.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Motivazione);
        }

        #region INSERT UPDATE DELETE

        /// <summary>
        /// Verifica runs first, so an over-long string throws before any command is built.
        /// Id_Indice is inserted from the field, so it must be set beforehand; a null Id_Indice is
        /// sent as NULL. The returned command has no connection.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO AS_IndiciPacchetti(Id_Indice, Tipo, Codicelotto, CodiceDitta, TipoDocumento, ClasseRaggruppamento, Esito, DataCreazione, CodiceAnagraficaDittaImprontaInf, CodiceCategoria, FileXml, IdCampo, Motivazione) VALUES (@Id_Indice, @Tipo, @Codicelotto, @CodiceDitta, @TipoDocumento, @ClasseRaggruppamento, @Esito, @DataCreazione, @CodiceAnagraficaDittaImprontaInf, @CodiceCategoria, @FileXml, @IdCampo, @Motivazione)";
            return cmd;
        }
        /// <summary>
        /// Passes the command to TnetSql.ExecuteNonQuery and returns its result; IsNew is left
        /// alone, since only Save clears it.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        /// <summary>
        /// Every non-key column is overwritten from the fields, nulls included, and the row is
        /// found by Id_Indice. With a null Id_Indice the WHERE clause compares to NULL and, under
        /// standard NULL semantics, matches no row.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "UPDATE AS_IndiciPacchetti SET Tipo = @Tipo,Codicelotto = @Codicelotto,CodiceDitta = @CodiceDitta,TipoDocumento = @TipoDocumento,ClasseRaggruppamento = @ClasseRaggruppamento,Esito = @Esito,DataCreazione = @DataCreazione,CodiceAnagraficaDittaImprontaInf = @CodiceAnagraficaDittaImprontaInf,CodiceCategoria = @CodiceCategoria,FileXml = @FileXml,IdCampo = @IdCampo,Motivazione = @Motivazione WHERE Id_Indice = @Id_Indice";
            return cmd;
        }
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter par_Id_Indice;
            if (_Id_Indice == null) { par_Id_Indice = new SqlParameter("@Id_Indice", System.DBNull.Value); }
            else { par_Id_Indice = new SqlParameter("@Id_Indice", _Id_Indice); }
            par_Id_Indice.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par_Id_Indice);
            cmd.CommandText = @"DELETE AS_IndiciPacchetti WHERE Id_Indice = @Id_Indice";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        /// <summary>
        /// Inserts when IsNew is true and then clears the flag, so a second Save on the same object
        /// runs an UPDATE. If Insert throws, the flag stays true.
        /// </summary>
        public void Save()
        {
            if (IsNew) { Insert(); _IsNew = false; return; }
            Update();
        }
        /// <summary>
        /// Chooses the same way as Save but leaves IsNew unchanged. A caller that runs the insert
        /// command itself must set IsNew to false, or the next Save inserts again.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew) { return GetInsertCommand(); }
            return GetUpdateCommand();
        }
        #endregion

        #region Verifiche

        /// <summary>
        /// Throws a plain Exception naming the first string field that is too long; null and empty
        /// strings always pass. For example, a 16-character CodiceDitta fails against its limit of
        /// 15.
        /// </summary>
        private void Verifica()
        {
            if (!String.IsNullOrEmpty(_Tipo) && _Tipo.Length > 50) { throw new Exception("Campo Tipo: la lunghezza eccede i 50 caratteri consentiti"); }
            if (!String.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15) { throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti"); }
            if (!String.IsNullOrEmpty(_ClasseRaggruppamento) && _ClasseRaggruppamento.Length > 15) { throw new Exception("Campo ClasseRaggruppamento: la lunghezza eccede i 15 caratteri consentiti"); }
            if (!String.IsNullOrEmpty(_Esito) && _Esito.Length > 100) { throw new Exception("Campo Esito: la lunghezza eccede i 100 caratteri consentiti"); }
            if (!String.IsNullOrEmpty(_CodiceAnagraficaDittaImprontaInf) && _CodiceAnagraficaDittaImprontaInf.Length > 20) { throw new Exception("Campo CodiceAnagraficaDittaImprontaInf: la lunghezza eccede i 20 caratteri consentiti"); }
            // FileXml is checked only when GetLength reports a positive limit; GetLength gives 0
            // for it, so a FileXml of any length passes.
            if (!String.IsNullOrEmpty(_FileXml) && GetLength("FileXml") > 0 && _FileXml.Length > GetLength("FileXml")) { throw new Exception("Campo FileXml: la lunghezza eccede i 0 caratteri consentiti"); }
            if (!String.IsNullOrEmpty(_Motivazione) && _Motivazione.Length > 1000) { throw new Exception("Campo Motivazione: la lunghezza eccede i 1000 caratteri consentiti"); }
        }

        /// <summary>
        /// Maps a column name to its maximum string length. The match is exact and case-sensitive,
        /// and unknown names and non-string columns give -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Tipo") { return 50; }
            if (campo == "CodiceDitta") { return 15; }
            if (campo == "ClasseRaggruppamento") { return 15; }
            if (campo == "Esito") { return 100; }
            if (campo == "CodiceAnagraficaDittaImprontaInf") { return 20; }
            if (campo == "FileXml") { return 0; }
            if (campo == "Motivazione") { return 1000; }
            return -1;
        }

        /// <summary>
        /// Returns the largest Id_Indice, for example 7 when the ids are 3 and 7. ISNULL turns the
        /// MAX over an empty table into 0.
        /// </summary>
        public static int GetMaxCodice()
        {
            DataTable dt = TnetSql.ExecuteReader("SELECT isnull (max(Id_Indice),0) AS massimo FROM  [AS_IndiciPacchetti] ");
            int k = 0;
            // If no row comes back or the value does not parse, TryParse leaves k at 0.
            if (dt != null && dt.Rows.Count > 0) { int.TryParse(dt.Rows[0]["massimo"].ToString(), out k); }
            return k;
        }

        #endregion
    }

    #endregion
    #region Collection

    /// <summary>
    /// Entity list plus a total row count, which GetByDataReader fills from the first row's
    /// totaleRigheQuery column when that column is present.
    /// </summary>
    [Serializable]
    public class AS_IndiciPacchetti_Collection : List<AS_IndiciPacchetti>
    {
        private int _totaleRighePerPaginazione;
        public AS_IndiciPacchetti_Collection()
        {
        }
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }

    #endregion
    #region Query

    /// <summary>
    /// Links EntityQuery to this table. The constructor sets the base SELECT texts and the
    /// column-type map, and both getters run the command built by the base class through
    /// AS_IndiciPacchetti.GetByDataReader. Results therefore come back as entities with IsNew
    /// false.
    /// </summary>
    public class AS_IndiciPacchetti_Query : EntityQuery
    {
        public AS_IndiciPacchetti_Query()
            : base()
        {
            this.select = @"SELECT * FROM (SELECT * FROM AS_IndiciPacchetti) AS AS_IndiciPacchetti";
            this.selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM AS_IndiciPacchetti) AS AS_IndiciPacchetti";
            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            // These names and types match the SqlDbType values that AddParameters binds for the
            // same columns.
            c.Add("Id_Indice", System.Data.SqlDbType.Int);
            c.Add("Tipo", System.Data.SqlDbType.NVarChar);
            c.Add("Codicelotto", System.Data.SqlDbType.Int);
            c.Add("CodiceDitta", System.Data.SqlDbType.NVarChar);
            c.Add("TipoDocumento", System.Data.SqlDbType.Int);
            c.Add("ClasseRaggruppamento", System.Data.SqlDbType.NVarChar);
            c.Add("Esito", System.Data.SqlDbType.NVarChar);
            c.Add("DataCreazione", System.Data.SqlDbType.DateTime);
            c.Add("CodiceAnagraficaDittaImprontaInf", System.Data.SqlDbType.NVarChar);
            c.Add("CodiceCategoria", System.Data.SqlDbType.Int);
            c.Add("FileXml", System.Data.SqlDbType.NVarChar);
            c.Add("IdCampo", System.Data.SqlDbType.Int);
            c.Add("Motivazione", System.Data.SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = c;
        }
        public AS_IndiciPacchetti_Collection GetCollection()
        {
            return AS_IndiciPacchetti.GetByDataReader(this.GetSqlCommand());
        }
        /// <summary>
        /// When the base class's paged command returns a totaleRigheQuery column, its first-row
        /// value ends up in TotaleRighePerPaginazione.
        /// </summary>
        public AS_IndiciPacchetti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return AS_IndiciPacchetti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

    #endregion
}
