/*
 * Maps rows of the FE_ProviderStato table to FE_ProviderStato objects and writes them back. Reads
 * go through GetByDataReader, which runs a SqlCommand on a fresh connection and turns each row
 * into an object with GetByReaderRow, marking it as not new. FE_ProviderStato_Query builds
 * filtered and paged commands that feed that same method. Writes go through AddParameters, which
 * binds all four fields, and the command builders, which run Verifica first so that over-long
 * strings are rejected before any SQL is sent. Save and GetSaveCommand choose between insert and
 * update from IsNew, and update, delete and GetByPk identify a row by IdProvider,
 * CodiceStatoProvider and IdStatoBF together.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;       
using System.Data.SqlTypes;

namespace DB 
{

    /// <summary>
    /// Entity for one table row. Besides the column values, its only state is the IsNew flag, which
    /// decides between INSERT and UPDATE in Save and GetSaveCommand.
    /// </summary>
    public class FE_ProviderStato : EntityGeneric
    {
	    #region Definizione Campi

        /// <summary>
        /// Nullable, so a database NULL read by GetByReaderRow, or a field never set, stays null
        /// and is sent back as DBNull by AddParameters.
        /// </summary>
        private Nullable<int> _IdProvider;
        private string _CodiceStatoProvider;
        private string _DescrizioneStatoProvider;
        private string _IdStatoBF;
        private bool _IsNew;

        public Nullable<int> IdProvider
        {
            get { return _IdProvider; }
            set 
			{
				_IdProvider = value; 
			}		
          }

        public string CodiceStatoProvider
        {
            get { return _CodiceStatoProvider; }
            set 
			{
				_CodiceStatoProvider = value; 
			}		
          }

        public string DescrizioneStatoProvider
        {
            get { return _DescrizioneStatoProvider; }
            set 
			{
				_DescrizioneStatoProvider = value; 
			}		
          }

        public string IdStatoBF
        {
            get { return _IdStatoBF; }
            set 
			{
				_IdStatoBF = value; 
			}		
          }

        /// <summary>
        /// Non-null view of IdProvider. Convert.ToInt32 on a boxed null gives 0, so an unset id
        /// reads as 0 and a stored 7 reads as 7; the catch also yields 0 if the conversion throws.
        /// </summary>
        public int NN_IdProvider
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_IdProvider);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// True for objects made with the constructor and false for objects loaded by
        /// GetByReaderRow.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        public FE_ProviderStato()
        {
            _IsNew = true;
        }

	    #endregion

	
        #region Metodi e Funzioni

        /// <summary>
        /// Builds one entity from the reader's current row. A column is copied only when it is not
        /// DBNull, so NULLs leave the matching field null, and IsNew is cleared because the row
        /// already exists. The reader must sit on a row, and all four column names must be in the
        /// result set, or the name indexer throws.
        /// </summary>
        private static FE_ProviderStato GetByReaderRow(SqlDataReader rd)
        {
            FE_ProviderStato obj = new FE_ProviderStato();

            if (rd["IdProvider"] != DBNull.Value)
            {
                obj.IdProvider = Convert.ToInt32(rd["IdProvider"]);
            }
            if (rd["CodiceStatoProvider"] != DBNull.Value)
            {
                obj.CodiceStatoProvider = Convert.ToString(rd["CodiceStatoProvider"]);
            }
            if (rd["DescrizioneStatoProvider"] != DBNull.Value)
            {
                obj.DescrizioneStatoProvider = Convert.ToString(rd["DescrizioneStatoProvider"]);
            }
            if (rd["IdStatoBF"] != DBNull.Value)
            {
                obj.IdStatoBF = Convert.ToString(rd["IdStatoBF"]);
            }

            obj.IsNew = false;

            return obj;
        }

        /// <summary>
        /// Returns every row in whatever order the server gives, since no ORDER BY is sent.
        /// </summary>
        public static FE_ProviderStato_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_ProviderStato "));
        }

        /// <summary>
        /// ColsOrder is spliced into the SQL text, so it passes through VerificaOrdinamento first;
        /// for example, "CodiceStatoProvider DESC" yields "... ORDER BY CodiceStatoProvider DESC ".
        /// </summary>
        public static FE_ProviderStato_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(
                new SqlCommand("SELECT * FROM FE_ProviderStato ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Returns the same rows as GetAllCollection, but as the DataTable that
        /// TnetSql.ExecuteReader returns rather than as entity objects.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderStato");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_ProviderStato ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Lets through only letters, digits, underscore, comma, space, period and square brackets,
        /// which is enough for lists such as "[IdProvider], CodiceStatoProvider DESC". Any other
        /// character, such as the '-' in "Id-1" or a ';', throws ArgumentException. Null or empty
        /// input is returned unchanged without checks.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder))
            {
                foreach (char ch in ColsOrder)
                {
                    if (!char.IsLetterOrDigit(ch) && ch != '_' && ch != ',' && ch != ' ' && ch != '.' && ch != '[' && ch != ']')
                    {
                        throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                    }
                }
            }
            return ColsOrder;
        }

        /// <summary>
        /// Reader shared by every query of this entity. It attaches the caller's command to a new
        /// connection, turns each row into an object with GetByReaderRow, and closes the reader and
        /// the connection in finally whether reading succeeds or fails. An empty result gives an
        /// empty collection with TotaleRighePerPaginazione left at 0.
        /// </summary>
        public static FE_ProviderStato_Collection GetByDataReader(SqlCommand cmd)
        {
            FE_ProviderStato_Collection objFE_ProviderStato_Collection = new FE_ProviderStato_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            // Makes sure the paging total is read once, from the first row only.
            bool FlagRead = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (FlagRead)
                    {
                        FlagRead = false;
                        // A result set without a totaleRigheQuery column, such as the one from
                        // GetAllCollection, makes the indexer throw. The empty catch swallows that
                        // and leaves the total at 0, so one method serves both paged and unpaged
                        // queries.
                        try
                        {
                            objFE_ProviderStato_Collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }

                    objFE_ProviderStato_Collection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex)
            {
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                cn.Close();
                cn.Dispose();
            }
            return objFE_ProviderStato_Collection;
        }

        /// <summary>
        /// Looks a row up by the three columns that the update and delete commands also use as
        /// their key. If several rows match, the first one returned is taken; no match gives null.
        /// </summary>
        public static FE_ProviderStato GetByPk(
            object par_IdProvider,
            object par_CodiceStatoProvider,
            object par_IdStatoBF
)
        {
            FE_ProviderStato_Query objFE_ProviderStato_Query = new FE_ProviderStato_Query();
            objFE_ProviderStato_Query.AddWhereUguale("IdProvider", par_IdProvider);
            objFE_ProviderStato_Query.AddWhereUguale("CodiceStatoProvider", par_CodiceStatoProvider);
            objFE_ProviderStato_Query.AddWhereUguale("IdStatoBF", par_IdStatoBF);

            FE_ProviderStato_Collection objFE_ProviderStato_Collection = objFE_ProviderStato_Query.GetCollection();
            if (objFE_ProviderStato_Collection.Count > 0)
            {
                return objFE_ProviderStato_Collection[0];
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Binds all four fields as @-named parameters. A null field becomes DBNull.Value, and
        /// SqlDbType is set afterwards so that even a NULL carries the column type: Int for
        /// IdProvider and NVarChar for the three strings. The insert and update SQL text refers to
        /// exactly these names.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter parIdProvider;
            if (_IdProvider == null)
            {
                parIdProvider = new SqlParameter("@IdProvider", DBNull.Value);
            }
            else
            {
                parIdProvider = new SqlParameter("@IdProvider", this._IdProvider);
            }
            parIdProvider.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parIdProvider);

            SqlParameter parCodiceStatoProvider;
            if (_CodiceStatoProvider == null)
            {
                parCodiceStatoProvider = new SqlParameter("@CodiceStatoProvider", DBNull.Value);
            }
            else
            {
                parCodiceStatoProvider = new SqlParameter("@CodiceStatoProvider", this._CodiceStatoProvider);
            }
            parCodiceStatoProvider.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parCodiceStatoProvider);

            SqlParameter parDescrizioneStatoProvider;
            if (_DescrizioneStatoProvider == null)
            {
                parDescrizioneStatoProvider = new SqlParameter("@DescrizioneStatoProvider", DBNull.Value);
            }
            else
            {
                parDescrizioneStatoProvider = new SqlParameter("@DescrizioneStatoProvider", this._DescrizioneStatoProvider);
            }
            parDescrizioneStatoProvider.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parDescrizioneStatoProvider);

            SqlParameter parIdStatoBF;
            if (_IdStatoBF == null)
            {
                parIdStatoBF = new SqlParameter("@IdStatoBF", DBNull.Value);
            }
            else
            {
                parIdStatoBF = new SqlParameter("@IdStatoBF", this._IdStatoBF);
            }
            parIdStatoBF.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parIdStatoBF);

        }

        /// <summary>
        /// Verifica runs before anything is bound, so an over-long field throws here and no command
        /// is returned. All four columns are inserted, so the caller must supply IdProvider.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            string sql;
            sql = "INSERT INTO FE_ProviderStato(";
			sql += "IdProvider, ";
			sql += "CodiceStatoProvider, ";
			sql += "DescrizioneStatoProvider, ";
			sql += "IdStatoBF";

            sql += ") VALUES (";

			sql += "@IdProvider, ";
			sql += "@CodiceStatoProvider, ";
			sql += "@DescrizioneStatoProvider, ";
			sql += "@IdStatoBF";

            sql += ")";
            cmd.CommandText = sql;
            return cmd;
        }

        /// <summary>
        /// Runs the insert command through TnetSql and returns whatever TnetSql.ExecuteNonQuery
        /// returns.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Only DescrizioneStatoProvider is written; the other three fields select the row.
        /// Changing IdStatoBF from "A" to "B" before this call targets the row whose IdStatoBF is
        /// "B", not the row that was loaded.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            string sql;
            sql = "UPDATE FE_ProviderStato SET ";
			sql += "DescrizioneStatoProvider = @DescrizioneStatoProvider";

            sql += " WHERE ";
            sql += "IdProvider = @IdProvider";
            sql += " AND ";
            sql += "CodiceStatoProvider = @CodiceStatoProvider";
            sql += " AND ";
            sql += "IdStatoBF = @IdStatoBF";

            cmd.CommandText = sql;
            return cmd;
        }

        public int Update()
        {
            SqlCommand cmd = GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Binds only the three key fields, with the same null-to-DBNull and type rules as
        /// AddParameters, and does not call Verifica.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter parIdProvider;
            if (_IdProvider == null)
            {
                parIdProvider = new SqlParameter("@IdProvider", DBNull.Value);
            }
            else
            {
                parIdProvider = new SqlParameter("@IdProvider", this._IdProvider);
            }
            parIdProvider.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parIdProvider);
            SqlParameter parCodiceStatoProvider;
            if (_CodiceStatoProvider == null)
            {
                parCodiceStatoProvider = new SqlParameter("@CodiceStatoProvider", DBNull.Value);
            }
            else
            {
                parCodiceStatoProvider = new SqlParameter("@CodiceStatoProvider", this._CodiceStatoProvider);
            }
            parCodiceStatoProvider.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parCodiceStatoProvider);
            SqlParameter parIdStatoBF;
            if (_IdStatoBF == null)
            {
                parIdStatoBF = new SqlParameter("@IdStatoBF", DBNull.Value);
            }
            else
            {
                parIdStatoBF = new SqlParameter("@IdStatoBF", this._IdStatoBF);
            }
            parIdStatoBF.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parIdStatoBF);

            // A null key field is bound as DBNull, and under the default ANSI_NULLS setting "=
            // NULL" is never true, so such a row is not matched.
            cmd.CommandText = "DELETE FE_ProviderStato WHERE " +
                    "IdProvider = @IdProvider" + 
                    " AND " +
                    "CodiceStatoProvider = @CodiceStatoProvider" + 
                    " AND " +
                    "IdStatoBF = @IdStatoBF";

            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Runs Insert for objects not loaded from the database and Update for loaded ones. Neither
        /// return value is passed on to the caller.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
                return;
            }
            Update();
        }

        /// <summary>
        /// Makes the same choice as Save but returns the command unexecuted, with no connection set
        /// on it.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
            {
                return GetInsertCommand();
            }
            return GetUpdateCommand();
        }

        /// <summary>
        /// Sets the length limits per string column: 50 for CodiceStatoProvider, 250 for
        /// DescrizioneStatoProvider and 5 for IdStatoBF. Null and empty values pass, while a
        /// 6-character IdStatoBF throws. These numbers must stay in step with GetLength.
        /// </summary>
        private void Verifica()
        {
			if (!string.IsNullOrEmpty(_CodiceStatoProvider) && _CodiceStatoProvider.Length > 50)
			{
				throw new Exception("Campo CodiceStatoProvider: la lunghezza eccede i 50 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_DescrizioneStatoProvider) && _DescrizioneStatoProvider.Length > 250)
			{
				throw new Exception("Campo DescrizioneStatoProvider: la lunghezza eccede i 250 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_IdStatoBF) && _IdStatoBF.Length > 5)
			{
				throw new Exception("Campo IdStatoBF: la lunghezza eccede i 5 caratteri consentiti");
			}
        }

        #region Attributi

        /// <summary>
        /// Column names as constants, matching the names used in GetByReaderRow and in the SQL
        /// text.
        /// </summary>
        public struct Columns
        {

        public const string IdProvider = "IdProvider";
        public const string CodiceStatoProvider = "CodiceStatoProvider";
        public const string DescrizioneStatoProvider = "DescrizioneStatoProvider";
        public const string IdStatoBF = "IdStatoBF";
        }

        #endregion

        
        /// <summary>
        /// Returns the same maximum lengths that Verifica enforces, matched by exact,
        /// case-sensitive name. "IdProvider", an int column, or any unknown name gives -1.
        /// </summary>
        public static int GetLength(string campo)
        {
			
				if (campo == "CodiceStatoProvider")
				{
					return 50;
				}
				
				if (campo == "DescrizioneStatoProvider")
				{
					return 250;
				}
				
				if (campo == "IdStatoBF")
				{
					return 5;
				}
				return -1;
        }

	    #endregion
    }

	#region Collection

    /// <summary>
    /// List of entities plus the row total that GetByDataReader reads from the first row's
    /// totaleRigheQuery column; the total stays 0 when that column is absent.
    /// </summary>
    [Serializable()]
    public class FE_ProviderStato_Collection : List<FE_ProviderStato>
    {
        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }

        int _totaleRighePerPaginazione;

        public FE_ProviderStato_Collection()
        {
            }

    }
	#endregion

	#region Query
	
    /// <summary>
    /// Query object for this table. The select texts and the column type map set in its constructor
    /// are handed to the inherited EntityQuery members that build the commands.
    /// </summary>
    public class FE_ProviderStato_Query : EntityQuery
    {

        public FE_ProviderStato_Query():base()
        {
            
			            // The table is wrapped in a derived table aliased with its own name, so
			            // outer text can qualify columns as FE_ProviderStato.Column.
			            this.select = "SELECT * FROM (SELECT * FROM FE_ProviderStato) AS FE_ProviderStato";
			            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_ProviderStato) AS FE_ProviderStato";
			// Maps each column to the same SqlDbType that AddParameters uses for it.
			EntityQuery_ColumnSqlDbType objColumns = new EntityQuery_ColumnSqlDbType();
			objColumns.Add("IdProvider", SqlDbType.Int);
			objColumns.Add("CodiceStatoProvider", SqlDbType.NVarChar);
			objColumns.Add("DescrizioneStatoProvider", SqlDbType.NVarChar);
			objColumns.Add("IdStatoBF", SqlDbType.NVarChar);
			this.ColumnCollectionSqldbtype = objColumns;

        }

        /// <summary>
        /// Runs the inherited GetSqlCommand through GetByDataReader, so filtered results come back
        /// as entities.
        /// </summary>
        public FE_ProviderStato_Collection GetCollection()
        {
            return FE_ProviderStato.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// Paged variant. The page total reaches TotaleRighePerPaginazione only if the paged
        /// command returns a totaleRigheQuery column.
        /// </summary>
        public FE_ProviderStato_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
        {
            return FE_ProviderStato.GetByDataReader(base.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

    }
	
	#endregion
}
