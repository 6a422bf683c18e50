/*
 * Maps rows of BUS_CollegamentiPredefinitiCategorie_Corpo to entity objects and back. Each row is
 * keyed by six columns: CodOggetto, ProgressivoTipo, CodCategoria, CodiceCampoBed, Serie and
 * Registro. Reads go through GetByDataReader, which opens its own connection, builds each entity
 * with GetByReaderRow and collects them together with a paging total; the query class feeds
 * filtered or paged commands into the same path. Writes build parameterised commands from the
 * fields, with Save choosing INSERT or UPDATE from IsNew, and NomeCampoBus is the only column an
 * UPDATE changes. Verifica enforces length limits on insert and update, and GetLength reports the
 * same limits.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using System.Text.RegularExpressions;

namespace DB
{
    public class BUS_CollegamentiPredefinitiCategorie_Corpo_Validation
    {
    }
    
    /// <summary>
    /// Entity for one row. The integer columns are held as int?, so NULL survives the round trip,
    /// and the NN_ properties expose them as plain ints.
    /// </summary>
    public class BUS_CollegamentiPredefinitiCategorie_Corpo : EntityGeneric
    {
  
        #region variabili private

        /* dichiarazione variabili */ 
        /* CONTINUAZIONE METODO EntityGeneric.Replace NON CERCARE MAI QUESTA STRINGA */
            private string _CodOggetto;
            /// <summary>
            /// ProgressivoTipo, CodCategoria and CodiceCampoBed stay null when unset or read as
            /// DBNull, and AddParameters then sends DBNull.
            /// </summary>
            private int ? _ProgressivoTipo;
            private int ? _CodCategoria;
            private string _NomeCampoBus;
            private int ? _CodiceCampoBed;
            private string _Serie;
            private string _Registro;
            private bool _IsNew;
        #endregion 

        #region variabili pubbliche

        /* dichiarazione proprieta */
        /* CONTINUAZIONE METODO EntityGeneric.Replace NON CERCARE MAI QUESTA STRINGA */
            public string CodOggetto
            {
                get
                {
                    return _CodOggetto;
                }
                 set
                {
                    _CodOggetto = value;
                }
            }
            public int ? ProgressivoTipo
            {
                get
                {
                    return _ProgressivoTipo;
                }
                 set
                {
                    _ProgressivoTipo = value;
                }
            }
            public int ? CodCategoria
            {
                get
                {
                    return _CodCategoria;
                }
                 set
                {
                    _CodCategoria = value;
                }
            }
            public string NomeCampoBus
            {
                get
                {
                    return _NomeCampoBus;
                }
                 set
                {
                    _NomeCampoBus = value;
                }
            }
            public int ? CodiceCampoBed
            {
                get
                {
                    return _CodiceCampoBed;
                }
                 set
                {
                    _CodiceCampoBed = value;
                }
            }
            public string Serie
            {
                get
                {
                    return _Serie;
                }
                 set
                {
                    _Serie = value;
                }
            }
            public string Registro
            {
                get
                {
                    return _Registro;
                }
                 set
                {
                    _Registro = value;
                }
            }
            /// <summary>
            /// Convert.ToInt32 on a null int? (boxed as null) returns 0, so a missing
            /// ProgressivoTipo reads as 0 here and cannot be told apart from a stored 0.
            /// </summary>
            public int NN_ProgressivoTipo
            {
                get
                {
                    try
                    {
                        return Convert.ToInt32(_ProgressivoTipo);
                    }
                    catch
                    {
                        return 0;
                    }
                }
            }
            /// <summary>
            /// Same rule for CodCategoria: null becomes 0.
            /// </summary>
            public int NN_CodCategoria
            {
                get
                {
                    try
                    {
                        return Convert.ToInt32(_CodCategoria);
                    }
                    catch
                    {
                        return 0;
                    }
                }
            }
            /// <summary>
            /// Same rule for CodiceCampoBed: null becomes 0.
            /// </summary>
            public int NN_CodiceCampoBed
            {
                get
                {
                    try
                    {
                        return Convert.ToInt32(_CodiceCampoBed);
                    }
                    catch
                    {
                        return 0;
                    }
                }
            }
            public bool IsNew
            {
                get
                {
                    return _IsNew;
                }
                 set
                {
                    _IsNew = value;
                }
            }
        #endregion 

        #region costruttore

        public BUS_CollegamentiPredefinitiCategorie_Corpo()
        {
            // New objects count as not yet stored, so Save inserts them. NomeCampoBus starts
            // empty, so it is sent as an empty string rather than DBNull unless set to null; every
            // other field starts null.
            _IsNew = true;
            _NomeCampoBus = "";
        }

        #endregion

        #region proprieta

        /* inserimento di codice esteso */
        /* CONTINUAZIONE METODO EntityGeneric.Replace NON CERCARE MAI QUESTA STRINGA */
        #endregion 

        #region metodi di istanza base

        private static BUS_CollegamentiPredefinitiCategorie_Corpo GetByReaderRow(SqlDataReader rd)
        {
            // DBNull columns are skipped and keep the constructor defaults: null, or empty for
            // NomeCampoBus. Integer columns go through Convert.ToInt32, so their values must
            // convert to int. All seven column names must be present in the result set, or the
            // reader indexer throws.
            BUS_CollegamentiPredefinitiCategorie_Corpo result = new BUS_CollegamentiPredefinitiCategorie_Corpo();
            /* CONTINUAZIONE METODO EntityGeneric.Replace NON CERCARE MAI QUESTA STRINGA */
            if(rd["CodOggetto"] != DBNull.Value)
            {
                result.CodOggetto = Convert.ToString(rd["CodOggetto"]);
            }
            if(rd["ProgressivoTipo"] != DBNull.Value)
            {
                result.ProgressivoTipo = Convert.ToInt32(rd["ProgressivoTipo"]);
            }
            if(rd["CodCategoria"] != DBNull.Value)
            {
                result.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            }
            if(rd["NomeCampoBus"] != DBNull.Value)
            {
                result.NomeCampoBus = Convert.ToString(rd["NomeCampoBus"]);
            }
            if(rd["CodiceCampoBed"] != DBNull.Value)
            {
                result.CodiceCampoBed = Convert.ToInt32(rd["CodiceCampoBed"]);
            }
            if(rd["Serie"] != DBNull.Value)
            {
                result.Serie = Convert.ToString(rd["Serie"]);
            }
            if(rd["Registro"] != DBNull.Value)
            {
                result.Registro = Convert.ToString(rd["Registro"]);
            }
            // Marks the object as stored, so a later Save runs UPDATE.
            result.IsNew = false;
            return result;

        }

        #endregion

        #region metodi di classe base

        public static BUS_CollegamentiPredefinitiCategorie_Corpo_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Corpo "));
        }

        public static BUS_CollegamentiPredefinitiCategorie_Corpo_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder is checked by ColonneOrdinamento and then pasted into the SQL, because
            // ORDER BY cannot take a column list as a parameter.
            return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Corpo " + "ORDER BY " + ColonneOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            // Returns a raw DataTable with no entity mapping and no paging total.
            return TnetSql.ExecuteReader("SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Corpo");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Corpo " + "ORDER BY " + ColonneOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Null, empty, or text matching TnetSql.ORDINAMENTO_COLONNE_O_VUOTO (case-insensitive) is
        /// returned unchanged. Anything else throws ArgumentException before any SQL is built.
        /// </summary>
        private static string ColonneOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            return ColsOrder;
        }

        /// <summary>
        /// Assigns a new connection from TnetSql.ConnectionString to cmd, replacing any it had, and
        /// returns every row as an entity. Once reading has started, the reader and connection are
        /// closed in finally whether reading succeeds or throws.
        /// </summary>
        public static BUS_CollegamentiPredefinitiCategorie_Corpo_Collection GetByDataReader(SqlCommand cmd)
        {
            /* apro un reader per la restituzione dei dati */
            BUS_CollegamentiPredefinitiCategorie_Corpo_Collection result = new BUS_CollegamentiPredefinitiCategorie_Corpo_Collection();
            SqlConnection Conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = Conn;
            Conn.Open();
            bool first = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Only the first row is checked for totaleRigheQuery. A missing column or a
                    // value that is not a boxed int is swallowed, and the total stays 0.
                    if (first)
                    {
                        first = false;
                        try
                        {
                            result.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    // Every row becomes an entity; no rows gives an empty collection, never null.
                    result.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlex)
            {
                // Both handlers rethrow a plain Exception that keeps the message and wraps the
                // original as InnerException.
                throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // rd is null if ExecuteReader threw, hence the check.
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                Conn.Close();
                Conn.Dispose();
            }
            return result;
        }

        /// <summary>
        /// Each of the six arguments becomes an equality filter. Returns the first match, or null
        /// when no row matches.
        /// </summary>
        public static BUS_CollegamentiPredefinitiCategorie_Corpo GetByPk(object par_CodOggetto, object par_ProgressivoTipo, object par_CodCategoria, object par_CodiceCampoBed, object par_Serie, object par_Registro)
        {
            BUS_CollegamentiPredefinitiCategorie_Corpo_Query q = new BUS_CollegamentiPredefinitiCategorie_Corpo_Query();
            q.AddWhereUguale("CodOggetto",par_CodOggetto);q.AddWhereUguale("ProgressivoTipo",par_ProgressivoTipo);q.AddWhereUguale("CodCategoria",par_CodCategoria);q.AddWhereUguale("CodiceCampoBed",par_CodiceCampoBed);q.AddWhereUguale("Serie",par_Serie);q.AddWhereUguale("Registro",par_Registro);
            BUS_CollegamentiPredefinitiCategorie_Corpo_Collection coll = q.GetCollection();
            if (coll.Count > 0)
            {
                return coll[0];
            }
            else
            {
                return null;
            }
            }

        /// <summary>
        /// Column names spelled exactly as in the SQL texts and reader lookups.
        /// </summary>
        public struct Columns
        {
            public const string CodOggetto = "CodOggetto";
            public const string ProgressivoTipo = "ProgressivoTipo";
            public const string CodCategoria = "CodCategoria";
            public const string NomeCampoBus = "NomeCampoBus";
            public const string CodiceCampoBed = "CodiceCampoBed";
            public const string Serie = "Serie";
            public const string Registro = "Registro";
        }

        #endregion

        #region SqlCommand

        /// <summary>
        /// Adds one parameter per column. CodOggetto, NomeCampoBus and Registro are VarChar, Serie
        /// is NVarChar and the three int? fields are Int, and a null field becomes DBNull.Value.
        /// The UPDATE uses all seven: NomeCampoBus in SET and the six keys in WHERE.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
             SqlParameter par_CodOggetto;
            if (_CodOggetto == null)
            {
                par_CodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
            }
            else
            {
                par_CodOggetto = new SqlParameter("@CodOggetto", _CodOggetto);
            }
             par_CodOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_CodOggetto);
             SqlParameter par_ProgressivoTipo;
            if (_ProgressivoTipo == null)
            {
                par_ProgressivoTipo = new SqlParameter("@ProgressivoTipo", DBNull.Value);
            }
            else
            {
                par_ProgressivoTipo = new SqlParameter("@ProgressivoTipo", _ProgressivoTipo);
            }
             par_ProgressivoTipo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_ProgressivoTipo);
             SqlParameter par_CodCategoria;
            if (_CodCategoria == null)
            {
                par_CodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            else
            {
                par_CodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            }
             par_CodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_CodCategoria);
             SqlParameter par_NomeCampoBus;
            if (_NomeCampoBus == null)
            {
                par_NomeCampoBus = new SqlParameter("@NomeCampoBus", DBNull.Value);
            }
            else
            {
                par_NomeCampoBus = new SqlParameter("@NomeCampoBus", _NomeCampoBus);
            }
             par_NomeCampoBus.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_NomeCampoBus);
             SqlParameter par_CodiceCampoBed;
            if (_CodiceCampoBed == null)
            {
                par_CodiceCampoBed = new SqlParameter("@CodiceCampoBed", DBNull.Value);
            }
            else
            {
                par_CodiceCampoBed = new SqlParameter("@CodiceCampoBed", _CodiceCampoBed);
            }
             par_CodiceCampoBed.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_CodiceCampoBed);
             SqlParameter par_Serie;
            if (_Serie == null)
            {
                par_Serie = new SqlParameter("@Serie", DBNull.Value);
            }
            else
            {
                par_Serie = new SqlParameter("@Serie", _Serie);
            }
             // Serie is the only NVarChar column, matching its entry in the query class's column
             // map.
             par_Serie.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Serie);
             SqlParameter par_Registro;
            if (_Registro == null)
            {
                par_Registro = new SqlParameter("@Registro", DBNull.Value);
            }
            else
            {
                par_Registro = new SqlParameter("@Registro", _Registro);
            }
             par_Registro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_Registro);
        }
        /// <summary>
        /// Verifica runs first, so an over-long string throws before the command is built. The
        /// command has no connection; Insert runs it through TnetSql.ExecuteNonQuery.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO BUS_CollegamentiPredefinitiCategorie_Corpo(CodOggetto, " +
                "ProgressivoTipo, " +
                "CodCategoria, " +
                "NomeCampoBus, " +
                "CodiceCampoBed, " +
                "Serie, " +
                "Registro" +
            ") VALUES (" +
                "@CodOggetto, " +
                "@ProgressivoTipo, " +
                "@CodCategoria, " +
                "@NomeCampoBus, " +
                "@CodiceCampoBed, " +
                "@Serie, " +
                "@Registro" +
            ")";
            return cmd;
        }

        /// <summary>
        /// Returns what TnetSql.ExecuteNonQuery returns and leaves IsNew unchanged; only Save
        /// clears it.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Only NomeCampoBus changes, and all six key columns identify the row. A null key part
            // becomes DBNull, which under ANSI null comparison matches nothing, so no row is
            // updated. Editing a key field on a loaded object retargets the UPDATE to the row with
            // the new key.
            cmd.CommandText = "UPDATE BUS_CollegamentiPredefinitiCategorie_Corpo SET " +
                "NomeCampoBus = @NomeCampoBus" +
            " WHERE CodOggetto = @CodOggetto AND ProgressivoTipo = @ProgressivoTipo AND CodCategoria = @CodCategoria AND CodiceCampoBed = @CodiceCampoBed AND Serie = @Serie AND Registro = @Registro";
            return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Builds only the six key parameters, with the same SQL types as AddParameters, and skips
        /// Verifica.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
             SqlParameter par_CodOggetto;
            if (_CodOggetto == null)
            {
                par_CodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
            }
            else
            {
                par_CodOggetto = new SqlParameter("@CodOggetto", _CodOggetto);
            }
             par_CodOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_CodOggetto);
             SqlParameter par_ProgressivoTipo;
            if (_ProgressivoTipo == null)
            {
                par_ProgressivoTipo = new SqlParameter("@ProgressivoTipo", DBNull.Value);
            }
            else
            {
                par_ProgressivoTipo = new SqlParameter("@ProgressivoTipo", _ProgressivoTipo);
            }
             par_ProgressivoTipo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_ProgressivoTipo);
             SqlParameter par_CodCategoria;
            if (_CodCategoria == null)
            {
                par_CodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            else
            {
                par_CodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            }
             par_CodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_CodCategoria);
             SqlParameter par_CodiceCampoBed;
            if (_CodiceCampoBed == null)
            {
                par_CodiceCampoBed = new SqlParameter("@CodiceCampoBed", DBNull.Value);
            }
            else
            {
                par_CodiceCampoBed = new SqlParameter("@CodiceCampoBed", _CodiceCampoBed);
            }
             par_CodiceCampoBed.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_CodiceCampoBed);
             SqlParameter par_Serie;
            if (_Serie == null)
            {
                par_Serie = new SqlParameter("@Serie", DBNull.Value);
            }
            else
            {
                par_Serie = new SqlParameter("@Serie", _Serie);
            }
             par_Serie.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Serie);
             SqlParameter par_Registro;
            if (_Registro == null)
            {
                par_Registro = new SqlParameter("@Registro", DBNull.Value);
            }
            else
            {
                par_Registro = new SqlParameter("@Registro", _Registro);
            }
             par_Registro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_Registro);
            // Removes every row equal on all six key parts. A null part matches no row under ANSI
            // null comparison, so nothing is deleted.
            cmd.CommandText = "DELETE BUS_CollegamentiPredefinitiCategorie_Corpo WHERE CodOggetto = @CodOggetto AND ProgressivoTipo = @ProgressivoTipo AND CodCategoria = @CodCategoria AND CodiceCampoBed = @CodiceCampoBed AND Serie = @Serie AND Registro = @Registro";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// A new object is inserted and then marked stored, so the next Save runs UPDATE; if Insert
        /// throws, IsNew stays true. Row counts are discarded.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
                IsNew = false;
                return;
            }
            Update();
        }

        /// <summary>
        /// Takes the same branch as Save but never changes IsNew, so a caller that executes an
        /// insert command from here must clear IsNew itself.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }

        /// <summary>
        /// Checks string lengths only: CodOggetto up to 16, NomeCampoBus 100, Serie 3 and Registro
        /// 1. The integer keys are not checked, and null or empty strings pass. For example, Serie
        /// "AB" passes and "ABCD" throws, and any two-character Registro throws.
        /// </summary>
        private void Verifica()
        {
            
                    if ((!string.IsNullOrEmpty(_CodOggetto)) && _CodOggetto.Length > 16)
        {
            throw new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti");
        }
                    if ((!string.IsNullOrEmpty(_NomeCampoBus)) && _NomeCampoBus.Length > 100)
        {
            throw new Exception("Campo NomeCampoBus: la lunghezza eccede i 100 caratteri consentiti");
        }
                    if ((!string.IsNullOrEmpty(_Serie)) && _Serie.Length > 3)
        {
            throw new Exception("Campo Serie: la lunghezza eccede i 3 caratteri consentiti");
        }
                    if ((!string.IsNullOrEmpty(_Registro)) && _Registro.Length > 1)
        {
            throw new Exception("Campo Registro: la lunghezza eccede i 1 caratteri consentiti");
        }
            
    }
        #endregion

        #region altri metodi

        /// <summary>
        /// lunghezza massima campi utente per inibire caratteri aggiuntivi
        /// </summary>
        public static int GetLength(string campo)
        {
            // Returns the limits Verifica enforces, matching the column name exactly and
            // case-sensitively. Any other name, the integer columns or null included, returns -1:
            // GetLength("Serie") is 3, while GetLength("serie") is -1.
            if (campo== "CodOggetto")
            {
                return 16;
            }
            if (campo== "NomeCampoBus")
            {
                return 100;
            }
            if (campo== "Serie")
            {
                return 3;
            }
            if (campo== "Registro")
            {
                return 1;
            }
            return -1;
        }
        #endregion

    }

    #region collection


    /// <summary>
    /// List subclass adding TotaleRighePerPaginazione, which GetByDataReader sets from the first
    /// row's totaleRigheQuery column; it is 0 otherwise.
    /// </summary>
    [Serializable()]
    public class BUS_CollegamentiPredefinitiCategorie_Corpo_Collection : List<BUS_CollegamentiPredefinitiCategorie_Corpo>
    {
        #region Variabili 
        
        private int _totaleRighePerPaginazione; 
        
        #endregion
        
        #region costruttori

        public BUS_CollegamentiPredefinitiCategorie_Corpo_Collection()
        {
        }
        
        #endregion
        
        #region proprietà
        
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        
        #endregion

        
    }

    #endregion

    #region query
    
    /// <summary>
    /// Sets the select and selectTop1 texts and the column-to-SqlDbType map on the EntityQuery
    /// base. Its types match those used in AddParameters, Serie as NVarChar included.
    /// </summary>
    public class BUS_CollegamentiPredefinitiCategorie_Corpo_Query : EntityQuery
    {
        public BUS_CollegamentiPredefinitiCategorie_Corpo_Query()
        {
                        select = "SELECT * FROM (SELECT * FROM BUS_CollegamentiPredefinitiCategorie_Corpo) AS BUS_CollegamentiPredefinitiCategorie_Corpo";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_CollegamentiPredefinitiCategorie_Corpo) AS BUS_CollegamentiPredefinitiCategorie_Corpo";
            EntityQuery_ColumnSqlDbType Cols = new EntityQuery_ColumnSqlDbType();
			Cols.Add("CodOggetto", SqlDbType.VarChar);
			Cols.Add("ProgressivoTipo", SqlDbType.Int);
			Cols.Add("CodCategoria", SqlDbType.Int);
			Cols.Add("NomeCampoBus", SqlDbType.VarChar);
			Cols.Add("CodiceCampoBed", SqlDbType.Int);
			Cols.Add("Serie", SqlDbType.NVarChar);
			Cols.Add("Registro", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = Cols; 	
        }

        #region altri metodi
		/// <summary>
        /// Восстанавливает коллекцию объектов класса BUS_CollegamentiPredefinitiCategorie_Corpo по заданным параметрам фильтрации. 
        /// </summary>

        public BUS_CollegamentiPredefinitiCategorie_Corpo_Collection GetCollection()
        {
            // Runs the base class's filtered command through GetByDataReader; the result is never
            // null.
            return BUS_CollegamentiPredefinitiCategorie_Corpo.GetByDataReader(this.GetSqlCommand());
        }
		/// <summary>
        /// Восстанавливает коллекцию объектов класса BUS_CollegamentiPredefinitiCategorie_Corpo по заданным параметрам фильтрации. Выполняется пагинация для визуализации в гриде.
        /// Для выполнения запроса без пагинации необходимо указать numPagina = null
        /// </summary>

        public BUS_CollegamentiPredefinitiCategorie_Corpo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // When the paged SQL supplies totaleRigheQuery, its first-row value lands in the
            // collection's TotaleRighePerPaginazione.
            return BUS_CollegamentiPredefinitiCategorie_Corpo.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion 
    }

    #endregion

}
