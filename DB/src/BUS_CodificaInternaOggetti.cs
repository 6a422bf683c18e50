/*
 * Maps rows of the BUS_CodificaInternaOggetti table to entity objects and back. Each row is keyed
 * by the pair CodOggetto plus TipologiaOggetto. Reads run SqlCommand objects, built here or by the
 * query class, through GetByDataReader, which turns each row into an entity with GetByReaderRow
 * and collects them in a list subclass that also carries a paging total. Writes build
 * parameterised INSERT, UPDATE or DELETE commands from the entity's fields, and Save chooses
 * between insert and update from the IsNew flag. The constructor sets IsNew and loading a row
 * clears it. Insert and update first run a length check on the string fields.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using System.Text.RegularExpressions;

namespace DB
{
    /// <summary>
    /// Entity for one row; the two key fields identify the row for UPDATE, DELETE and GetByPk.
    /// </summary>
    public class BUS_CodificaInternaOggetti : EntityGeneric
    {
  
        #region variabili private

        /* dichiarazione variabili */ 
        /* CONTINUAZIONE METODO EntityGeneric.Replace NON CERCARE MAI QUESTA STRINGA */
            private string _CodOggetto;
            private string _TipologiaOggetto;
            private string _CodificaInterna;
            private string _DescrizioneEstesa;
            /// <summary>
            /// True from the constructor, false for objects built from a reader row and after Save
            /// has inserted; Save and GetSaveCommand branch on it.
            /// </summary>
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
            public string TipologiaOggetto
            {
                get
                {
                    return _TipologiaOggetto;
                }
                 set
                {
                    _TipologiaOggetto = value;
                }
            }
            public string CodificaInterna
            {
                get
                {
                    return _CodificaInterna;
                }
                 set
                {
                    _CodificaInterna = value;
                }
            }
            public string DescrizioneEstesa
            {
                get
                {
                    return _DescrizioneEstesa;
                }
                 set
                {
                    _DescrizioneEstesa = value;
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

        public BUS_CodificaInternaOggetti()
        {
            // A freshly built object counts as not yet stored, so Save will INSERT it. The two
            // non-key strings start empty rather than null, so AddParameters sends an empty
            // string, not DBNull, unless a caller sets them to null; the key fields stay null and
            // are sent as DBNull.
            _IsNew = true;
              _CodificaInterna = "";
            _DescrizioneEstesa = "";
        }

        #endregion

        #region proprieta

        /* inserimento di codice esteso */
        /* CONTINUAZIONE METODO EntityGeneric.Replace NON CERCARE MAI QUESTA STRINGA */
        #endregion 

        #region metodi di istanza base

        private static BUS_CodificaInternaOggetti GetByReaderRow(SqlDataReader rd)
        {
            // Columns read as DBNull are skipped and keep the constructor defaults: empty string
            // for CodificaInterna and DescrizioneEstesa, null for the keys. The result set must
            // contain all four column names, or the reader indexer throws.
            BUS_CodificaInternaOggetti result = new BUS_CodificaInternaOggetti();
            /* CONTINUAZIONE METODO EntityGeneric.Replace NON CERCARE MAI QUESTA STRINGA */
            if(rd["CodOggetto"] != DBNull.Value)
            {
                result.CodOggetto = Convert.ToString(rd["CodOggetto"]);
            }
            if(rd["TipologiaOggetto"] != DBNull.Value)
            {
                result.TipologiaOggetto = Convert.ToString(rd["TipologiaOggetto"]);
            }
            if(rd["CodificaInterna"] != DBNull.Value)
            {
                result.CodificaInterna = Convert.ToString(rd["CodificaInterna"]);
            }
            if(rd["DescrizioneEstesa"] != DBNull.Value)
            {
                result.DescrizioneEstesa = Convert.ToString(rd["DescrizioneEstesa"]);
            }
            // Marks the object as already stored, so a later Save runs UPDATE instead of INSERT.
            result.IsNew = false;
            return result;

        }

        #endregion

        #region metodi di classe base

        public static BUS_CodificaInternaOggetti_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CodificaInternaOggetti "));
        }

        public static BUS_CodificaInternaOggetti_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // ColsOrder is checked by ColonneOrdinamento and then pasted into the SQL text,
            // because ORDER BY cannot take a column list as a parameter.
            return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CodificaInternaOggetti " + "ORDER BY " + ColonneOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            // Returns a raw DataTable from TnetSql.ExecuteReader, with no entity mapping and no
            // paging total, unlike the collection methods.
            return TnetSql.ExecuteReader("SELECT * FROM BUS_CodificaInternaOggetti");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM BUS_CodificaInternaOggetti " + "ORDER BY " + ColonneOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Returns ColsOrder unchanged when it is null, empty, or matches the
        /// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO pattern, case-insensitively. Any other text throws
        /// ArgumentException naming ColsOrder before any SQL is built or sent.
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
        /// Runs a SELECT on a new connection from TnetSql.ConnectionString, replacing whatever
        /// connection cmd had, and returns every row as an entity. Once reading has started, the
        /// finally block closes and disposes the connection whether reading succeeds or throws.
        /// </summary>
        public static BUS_CodificaInternaOggetti_Collection GetByDataReader(SqlCommand cmd)
        {
            /* apro un reader per la restituzione dei dati */
            BUS_CodificaInternaOggetti_Collection result = new BUS_CodificaInternaOggetti_Collection();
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
                    // The paging total is read only from the first row's totaleRigheQuery column.
                    // If the query lacks that column or its value is not a boxed int, the empty
                    // catch swallows the error and the total stays 0.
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
                    // Every row, the first included, becomes an entity; an empty result gives an
                    // empty collection, never null.
                    result.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlex)
            {
                // Both handlers rethrow a plain Exception with the same message and the original
                // as InnerException, so callers catch Exception rather than SqlException at the
                // top level.
                throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // rd is still null if ExecuteReader threw, hence the null check before closing.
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
        /// Adds an equality filter on each key column through the query class. Returns the first
        /// match, or null when no row matches.
        /// </summary>
        public static BUS_CodificaInternaOggetti GetByPk(object par_CodOggetto, object par_TipologiaOggetto)
        {
            BUS_CodificaInternaOggetti_Query q = new BUS_CodificaInternaOggetti_Query();
            q.AddWhereUguale("CodOggetto",par_CodOggetto);q.AddWhereUguale("TipologiaOggetto",par_TipologiaOggetto);
            BUS_CodificaInternaOggetti_Collection coll = q.GetCollection();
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
        /// Column-name constants spelled exactly as in the SQL texts and reader lookups, so callers
        /// can name columns without string literals.
        /// </summary>
        public struct Columns
        {
            public const string CodOggetto = "CodOggetto";
            public const string TipologiaOggetto = "TipologiaOggetto";
            public const string CodificaInterna = "CodificaInterna";
            public const string DescrizioneEstesa = "DescrizioneEstesa";
        }

        #endregion

        #region SqlCommand

        /// <summary>
        /// Adds one VarChar parameter per column, turning a null field into DBNull.Value.
        /// GetInsertCommand and GetUpdateCommand both rely on this full set; the UPDATE uses the
        /// key parameters in its WHERE clause.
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
             SqlParameter par_TipologiaOggetto;
            if (_TipologiaOggetto == null)
            {
                par_TipologiaOggetto = new SqlParameter("@TipologiaOggetto", DBNull.Value);
            }
            else
            {
                par_TipologiaOggetto = new SqlParameter("@TipologiaOggetto", _TipologiaOggetto);
            }
             par_TipologiaOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_TipologiaOggetto);
             SqlParameter par_CodificaInterna;
            if (_CodificaInterna == null)
            {
                par_CodificaInterna = new SqlParameter("@CodificaInterna", DBNull.Value);
            }
            else
            {
                par_CodificaInterna = new SqlParameter("@CodificaInterna", _CodificaInterna);
            }
             par_CodificaInterna.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_CodificaInterna);
             SqlParameter par_DescrizioneEstesa;
            if (_DescrizioneEstesa == null)
            {
                par_DescrizioneEstesa = new SqlParameter("@DescrizioneEstesa", DBNull.Value);
            }
            else
            {
                par_DescrizioneEstesa = new SqlParameter("@DescrizioneEstesa", _DescrizioneEstesa);
            }
             par_DescrizioneEstesa.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_DescrizioneEstesa);
        }
        /// <summary>
        /// Verifica runs first, so an over-long field throws before any command exists. The command
        /// has no connection: Insert hands it to TnetSql.ExecuteNonQuery, and a caller using it
        /// directly must supply a connection before executing it.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO BUS_CodificaInternaOggetti(CodOggetto, " +
                "TipologiaOggetto, " +
                "CodificaInterna, " +
                "DescrizioneEstesa" +
            ") VALUES (" +
                "@CodOggetto, " +
                "@TipologiaOggetto, " +
                "@CodificaInterna, " +
                "@DescrizioneEstesa" +
            ")";
            return cmd;
        }

        /// <summary>
        /// Returns whatever TnetSql.ExecuteNonQuery returns for the INSERT. IsNew is left unchanged
        /// here; only Save clears it.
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
            // Only CodificaInterna and DescrizioneEstesa are written; the keys appear only in
            // WHERE. Changing CodOggetto or TipologiaOggetto on a loaded object therefore makes
            // the UPDATE target the row with the new key, not the row it was read from.
            cmd.CommandText = "UPDATE BUS_CodificaInternaOggetti SET " +
                "CodificaInterna = @CodificaInterna," +
                "DescrizioneEstesa = @DescrizioneEstesa" +
            " WHERE CodOggetto = @CodOggetto AND TipologiaOggetto = @TipologiaOggetto";
            return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Builds only the two key parameters and does not call Verifica. A null key is sent as
        /// DBNull, and under ANSI null comparison "= NULL" matches no row, so nothing is deleted.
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
             SqlParameter par_TipologiaOggetto;
            if (_TipologiaOggetto == null)
            {
                par_TipologiaOggetto = new SqlParameter("@TipologiaOggetto", DBNull.Value);
            }
            else
            {
                par_TipologiaOggetto = new SqlParameter("@TipologiaOggetto", _TipologiaOggetto);
            }
             par_TipologiaOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_TipologiaOggetto);
            cmd.CommandText = "DELETE BUS_CodificaInternaOggetti WHERE CodOggetto = @CodOggetto AND TipologiaOggetto = @TipologiaOggetto";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Insert is followed by clearing IsNew, so a second Save on the same object runs UPDATE;
        /// if Insert throws, IsNew stays true. The row counts from Insert and Update are discarded.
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
        /// Takes the same branch as Save but only builds the command and never changes IsNew. A
        /// caller that executes it for a new object must clear IsNew, or the next Save inserts
        /// again.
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
        /// Checks only maximum lengths: 16 for CodOggetto, 10 for TipologiaOggetto, 50 for
        /// CodificaInterna and 100 for DescrizioneEstesa. Null and empty values pass, so a missing
        /// key is not rejected here. For example, a 17-character CodOggetto throws and exactly 16
        /// passes.
        /// </summary>
        private void Verifica()
        {
            
                    if ((!string.IsNullOrEmpty(_CodOggetto)) && _CodOggetto.Length > 16)
        {
            throw new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti");
        }
                    if ((!string.IsNullOrEmpty(_TipologiaOggetto)) && _TipologiaOggetto.Length > 10)
        {
            throw new Exception("Campo TipologiaOggetto: la lunghezza eccede i 10 caratteri consentiti");
        }
                    if ((!string.IsNullOrEmpty(_CodificaInterna)) && _CodificaInterna.Length > 50)
        {
            throw new Exception("Campo CodificaInterna: la lunghezza eccede i 50 caratteri consentiti");
        }
                    if ((!string.IsNullOrEmpty(_DescrizioneEstesa)) && _DescrizioneEstesa.Length > 100)
        {
            throw new Exception("Campo DescrizioneEstesa: la lunghezza eccede i 100 caratteri consentiti");
        }
            
    }
        #endregion

        #region altri metodi

     	/// <summary>
	    /// Восстанавливает коллекцию объектов класса BUS_CodificaInternaOggetti по совпадению полей с указанными значениями. 
	    /// </summary>
        public static BUS_CodificaInternaOggetti_Collection GetByCodOggetto(object codOggetto)
        {
            // Unlike GetAllCollection, returns null rather than an empty collection when no row
            // has this CodOggetto, so callers must check for null.
            BUS_CodificaInternaOggetti_Query q = new BUS_CodificaInternaOggetti_Query();
            q.AddWhereUguale("CodOggetto", codOggetto);

            BUS_CodificaInternaOggetti_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;
        }
     	/// <summary>
	    /// Восстанавливает коллекцию объектов класса BUS_CodificaInternaOggetti по совпадению полей с указанными значениями. 
	    /// </summary>
        public static BUS_CodificaInternaOggetti_Collection GetByTipologiaOggetto(object codTipologiaOggetto)
        {
            // Filters on TipologiaOggetto alone and, as in GetByCodOggetto, returns null when no
            // row matches.
            BUS_CodificaInternaOggetti_Query q = new BUS_CodificaInternaOggetti_Query();
            q.AddWhereUguale("TipologiaOggetto", codTipologiaOggetto);

            BUS_CodificaInternaOggetti_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;
        }

        #endregion

    }

    #region collection


    /// <summary>
    /// List subclass that adds TotaleRighePerPaginazione. GetByDataReader fills it from the first
    /// row's totaleRigheQuery column, and it is 0 otherwise.
    /// </summary>
    [Serializable()]
    public class BUS_CodificaInternaOggetti_Collection : List<BUS_CodificaInternaOggetti>
    {
        #region Variabili 
        
        private int _totaleRighePerPaginazione; 
        
        #endregion
        
        #region costruttori

        public BUS_CodificaInternaOggetti_Collection()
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
    /// Sets the select and selectTop1 texts and a column-to-SqlDbType map on the EntityQuery base.
    /// GetCollection and GetCollectionPaged pass the command the base builds to GetByDataReader.
    /// </summary>
    public class BUS_CodificaInternaOggetti_Query : EntityQuery
    {
        public BUS_CodificaInternaOggetti_Query()
        {
                        select = "SELECT * FROM (SELECT * FROM BUS_CodificaInternaOggetti) AS BUS_CodificaInternaOggetti";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_CodificaInternaOggetti) AS BUS_CodificaInternaOggetti";
            EntityQuery_ColumnSqlDbType Cols = new EntityQuery_ColumnSqlDbType();
			Cols.Add("CodOggetto", SqlDbType.VarChar);
			Cols.Add("TipologiaOggetto", SqlDbType.VarChar);
			Cols.Add("CodificaInterna", SqlDbType.VarChar);
			Cols.Add("DescrizioneEstesa", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = Cols; 	
        }

        #region altri metodi
		/// <summary>
        /// Восстанавливает коллекцию объектов класса BUS_CodificaInternaOggetti по заданным параметрам фильтрации. 
        /// </summary>

        public BUS_CodificaInternaOggetti_Collection GetCollection()
        {
            // The command carries the filters added earlier with AddWhereUguale. The result is
            // never null; it is empty when nothing matches.
            return BUS_CodificaInternaOggetti.GetByDataReader(this.GetSqlCommand());
        }
		/// <summary>
        /// Восстанавливает коллекцию объектов класса BUS_CodificaInternaOggetti по заданным параметрам фильтрации. Выполняется пагинация для визуализации в гриде.
        /// Для выполнения запроса без пагинации необходимо указать numPagina = null
        /// </summary>

        public BUS_CodificaInternaOggetti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            // When the paged SQL supplies a totaleRigheQuery column, its first-row value ends up
            // in the returned collection's TotaleRighePerPaginazione.
            return BUS_CodificaInternaOggetti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion 
    }

    #endregion

}
