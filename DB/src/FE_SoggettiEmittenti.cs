/*
 * Maps rows of the FE_SoggettiEmittenti table to FE_SoggettiEmittenti objects and writes them
 * back. The table is keyed by the single column idSoggettoEmittente, which the database generates.
 * Reads go through GetByDataReader, which opens its own connection and turns each row into an
 * entity with GetByReaderRow; FE_SoggettiEmittenti_Query and the lookups GetByPk and
 * GetBySoggettoPartitaIva build filtered commands for it. Inserts leave the id out and read the
 * generated value back with SELECT @@IDENTITY. Save stores that value on the object and clears
 * IsNew, so a second Save call updates the same row.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;       
using System.Data.SqlTypes;

namespace DB 
{

	
	#region Validation
	
    public class FE_SoggettiEmittenti_Validation
    {
    }
	#endregion
	
    /// <summary>
    /// Entity for one row. IsNew is the only state besides the column values, and it is true until
    /// the object is loaded or first inserted through Save.
    /// </summary>
    public class FE_SoggettiEmittenti : EntityGeneric
    {
	    #region Definizione Campi

        /// <summary>
        /// Null on a new object until Save stores the id returned by Insert; GetByReaderRow fills
        /// it for loaded rows.
        /// </summary>
        private Nullable<int> _idSoggettoEmittente;
        private string _SoggettoEmittente;
        private string _PartitaIva;
        private Nullable<int> _FE_Codice_Campo;
        private bool _IsNew;

        public Nullable<int> idSoggettoEmittente
        {
            get { return _idSoggettoEmittente; }
            set 
			{
				_idSoggettoEmittente = value; 
			}		
          }

        public string SoggettoEmittente
        {
            get { return _SoggettoEmittente; }
            set 
			{
				_SoggettoEmittente = value; 
			}		
          }

        public string PartitaIva
        {
            get { return _PartitaIva; }
            set 
			{
				_PartitaIva = value; 
			}		
          }

        public Nullable<int> FE_Codice_Campo
        {
            get { return _FE_Codice_Campo; }
            set 
			{
				_FE_Codice_Campo = value; 
			}		
          }

        /// <summary>
        /// Non-null views of the two nullable ints. Convert.ToInt32 turns a boxed null into 0, so
        /// an unsaved entity reports id 0, and the catch also yields 0 if the conversion throws.
        /// </summary>
        public int NN_idSoggettoEmittente
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_idSoggettoEmittente);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_FE_Codice_Campo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_FE_Codice_Campo);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        public FE_SoggettiEmittenti()
        {
            _IsNew = true;
        }

	    #endregion

        #region Metodi e Funzioni

        /// <summary>
        /// Copies each column only when it is not DBNull and marks the object as not new. The
        /// reader must be on a row, and all four columns must be present in the result set, or the
        /// name indexer throws.
        /// </summary>
        private static FE_SoggettiEmittenti GetByReaderRow(SqlDataReader rd)
        {
            FE_SoggettiEmittenti obj = new FE_SoggettiEmittenti();

            if (rd["idSoggettoEmittente"] != DBNull.Value)
            {
                obj.idSoggettoEmittente = Convert.ToInt32(rd["idSoggettoEmittente"]);
            }
            if (rd["SoggettoEmittente"] != DBNull.Value)
            {
                obj.SoggettoEmittente = Convert.ToString(rd["SoggettoEmittente"]);
            }
            if (rd["PartitaIva"] != DBNull.Value)
            {
                obj.PartitaIva = Convert.ToString(rd["PartitaIva"]);
            }
            if (rd["FE_Codice_Campo"] != DBNull.Value)
            {
                obj.FE_Codice_Campo = Convert.ToInt32(rd["FE_Codice_Campo"]);
            }

            obj.IsNew = false;

            return obj;
        }

        /// <summary>
        /// Returns every row in server order, since no ORDER BY is sent.
        /// </summary>
        public static FE_SoggettiEmittenti_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM FE_SoggettiEmittenti "));
        }

        /// <summary>
        /// The order text is spliced into the SQL, so it is checked first; for example,
        /// "SoggettoEmittente, PartitaIva" gives "... ORDER BY SoggettoEmittente, PartitaIva ".
        /// </summary>
        public static FE_SoggettiEmittenti_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(
                new SqlCommand("SELECT * FROM FE_SoggettiEmittenti ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_SoggettiEmittenti");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_SoggettiEmittenti ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Accepts only letters, digits, underscore, comma, space, period and square brackets.
        /// "PartitaIva DESC" passes, while "PartitaIva;" throws ArgumentException on the ';'. Null
        /// or empty input is returned as is.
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
        /// Attaches the command to a new connection, builds one entity per row, and always closes
        /// the reader and the connection in finally. An empty result gives an empty collection.
        /// </summary>
        public static FE_SoggettiEmittenti_Collection GetByDataReader(SqlCommand cmd)
        {
            FE_SoggettiEmittenti_Collection objFE_SoggettiEmittenti_Collection = new FE_SoggettiEmittenti_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            bool FlagRead = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (FlagRead)
                    {
                        FlagRead = false;
                        // Reads the paging total from the first row only. Unpaged result sets have
                        // no totaleRigheQuery column, so the indexer throws, the exception is
                        // swallowed, and the total stays 0.
                        try
                        {
                            objFE_SoggettiEmittenti_Collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }

                    objFE_SoggettiEmittenti_Collection.Add(GetByReaderRow(rd));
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
            return objFE_SoggettiEmittenti_Collection;
        }

        /// <summary>
        /// Looks up a row by its single key column and returns the first match, or null when
        /// nothing matches.
        /// </summary>
        public static FE_SoggettiEmittenti GetByPk(
            object par_idSoggettoEmittente
)
        {
            FE_SoggettiEmittenti_Query objFE_SoggettiEmittenti_Query = new FE_SoggettiEmittenti_Query();
            objFE_SoggettiEmittenti_Query.AddWhereUguale("idSoggettoEmittente", par_idSoggettoEmittente);

            FE_SoggettiEmittenti_Collection objFE_SoggettiEmittenti_Collection = objFE_SoggettiEmittenti_Query.GetCollection();
            if (objFE_SoggettiEmittenti_Collection.Count > 0)
            {
                return objFE_SoggettiEmittenti_Collection[0];
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Binds all four fields, including the id that only UPDATE uses. Null fields become
        /// DBNull.Value, and SqlDbType is set after construction so NULLs still carry the column
        /// type: Int for the ints and VarChar for the two strings.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter paridSoggettoEmittente;
            if (_idSoggettoEmittente == null)
            {
                paridSoggettoEmittente = new SqlParameter("@idSoggettoEmittente", DBNull.Value);
            }
            else
            {
                paridSoggettoEmittente = new SqlParameter("@idSoggettoEmittente", this._idSoggettoEmittente);
            }
            paridSoggettoEmittente.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paridSoggettoEmittente);

            SqlParameter parSoggettoEmittente;
            if (_SoggettoEmittente == null)
            {
                parSoggettoEmittente = new SqlParameter("@SoggettoEmittente", DBNull.Value);
            }
            else
            {
                parSoggettoEmittente = new SqlParameter("@SoggettoEmittente", this._SoggettoEmittente);
            }
            parSoggettoEmittente.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parSoggettoEmittente);

            SqlParameter parPartitaIva;
            if (_PartitaIva == null)
            {
                parPartitaIva = new SqlParameter("@PartitaIva", DBNull.Value);
            }
            else
            {
                parPartitaIva = new SqlParameter("@PartitaIva", this._PartitaIva);
            }
            parPartitaIva.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parPartitaIva);

            SqlParameter parFE_Codice_Campo;
            if (_FE_Codice_Campo == null)
            {
                parFE_Codice_Campo = new SqlParameter("@FE_Codice_Campo", DBNull.Value);
            }
            else
            {
                parFE_Codice_Campo = new SqlParameter("@FE_Codice_Campo", this._FE_Codice_Campo);
            }
            parFE_Codice_Campo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parFE_Codice_Campo);

        }

        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            string sql;
            sql = "INSERT INTO FE_SoggettiEmittenti(";
			sql += "SoggettoEmittente, ";
			sql += "PartitaIva, ";
			sql += "FE_Codice_Campo";
			sql += ") VALUES (";
			sql += "@SoggettoEmittente, ";
			sql += "@PartitaIva, ";
			sql += "@FE_Codice_Campo";
			sql += ") SELECT @@IDENTITY ";
            cmd.CommandText = sql;

            return cmd;
        }

        public int Insert()
        {
            return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
        }

        /// <summary>
        /// Writes the three non-key columns to the row whose idSoggettoEmittente matches. With a
        /// null id the parameter is DBNull, and under default ANSI_NULLS the WHERE clause matches
        /// nothing.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            string sql;
            sql = "UPDATE FE_SoggettiEmittenti SET ";
			sql += "SoggettoEmittente = @SoggettoEmittente,";
			sql += "PartitaIva = @PartitaIva,";
			sql += "FE_Codice_Campo = @FE_Codice_Campo";
            sql += " WHERE ";
            sql += "idSoggettoEmittente = @idSoggettoEmittente";
            cmd.CommandText = sql;

            return cmd;
        }

        public int Update()
        {
            SqlCommand cmd = GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Binds only the id, with the same null-to-DBNull rule, and skips Verifica because no
        /// string column is sent.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter paridSoggettoEmittente;
            if (_idSoggettoEmittente == null)
            {
                paridSoggettoEmittente = new SqlParameter("@idSoggettoEmittente", DBNull.Value);
            }
            else
            {
                paridSoggettoEmittente = new SqlParameter("@idSoggettoEmittente", this._idSoggettoEmittente);
            }
            paridSoggettoEmittente.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paridSoggettoEmittente);


            cmd.CommandText = "DELETE FE_SoggettiEmittenti WHERE " +
                    "idSoggettoEmittente = @idSoggettoEmittente";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// After an insert, stores the generated id and clears IsNew, so calling Save again on the
        /// same object runs Update against that row instead of inserting a duplicate.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                _idSoggettoEmittente = Insert();
                _IsNew = false;
                return;
            }
            Update();
        }

        /// <summary>
        /// Makes the same choice as Save but only builds the command. Running it does not store the
        /// new id or clear IsNew on this object.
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
        /// Sets the length limits: 10 for SoggettoEmittente and 11 for PartitaIva. Null and empty
        /// values pass, while a 12-character PartitaIva throws. These limits mirror GetLength.
        /// </summary>
        private void Verifica()
        {
			if (!string.IsNullOrEmpty(_SoggettoEmittente) && _SoggettoEmittente.Length > 10)
			{
				throw new Exception("Campo SoggettoEmittente: la lunghezza eccede i 10 caratteri consentiti");
			}
			if (!string.IsNullOrEmpty(_PartitaIva) && _PartitaIva.Length > 11)
			{
				throw new Exception("Campo PartitaIva: la lunghezza eccede i 11 caratteri consentiti");
			}
        }

        #region Attributi

        /// <summary>
        /// Column names as constants, identical to the names used in GetByReaderRow and in the SQL
        /// text.
        /// </summary>
        public struct Columns
        {

        public const string idSoggettoEmittente = "idSoggettoEmittente";
        public const string SoggettoEmittente = "SoggettoEmittente";
        public const string PartitaIva = "PartitaIva";
        public const string FE_Codice_Campo = "FE_Codice_Campo";
        }

        #endregion

        
        /// <summary>
        /// Returns the same limits Verifica uses, matched by exact name. Int columns and any
        /// unknown name give -1.
        /// </summary>
        public static int GetLength(string campo)
        {
			
				if (campo == "SoggettoEmittente")
				{
					return 10;
				}
				
				if (campo == "PartitaIva")
				{
					return 11;
				}
				return -1;
        }

        /// <summary>
        /// Finds the first row that matches both values. A null partitaiva is turned into an IS
        /// NULL condition, because an equality test against NULL is never true in SQL under default
        /// settings, so a null value would otherwise match no rows. Returns null when nothing
        /// matches.
        /// </summary>
        public static FE_SoggettiEmittenti GetBySoggettoPartitaIva(string soggetto, string partitaiva)
        {
            FE_SoggettiEmittenti_Query t = new FE_SoggettiEmittenti_Query();

            t.AddWhereUguale("SoggettoEmittente", soggetto);
            if (partitaiva == null)
                t.AddWhereIsNull("PartitaIva");
            else
                t.AddWhereUguale("PartitaIva", partitaiva);

            FE_SoggettiEmittenti_Collection coll = t.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }

	    #endregion
    }

	#region Collection

    /// <summary>
    /// List of entities plus the total that GetByDataReader takes from the first row's
    /// totaleRigheQuery column, 0 when that column is absent.
    /// </summary>
    [Serializable()]
    public class FE_SoggettiEmittenti_Collection : List<FE_SoggettiEmittenti>
    {
        int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => _totaleRighePerPaginazione = value; }

        public FE_SoggettiEmittenti_Collection()
        {
             }

    }
	#endregion

	#region Query
	
    /// <summary>
    /// Query object for this table. Its constructor sets the select texts and the column type map
    /// used by the inherited EntityQuery members.
    /// </summary>
    public class FE_SoggettiEmittenti_Query : EntityQuery
    {

        public FE_SoggettiEmittenti_Query():base()
        {
            
			            // Wraps the table in a derived table aliased with its own name, so outer
			            // text can qualify columns as FE_SoggettiEmittenti.Column.
			            this.select = "SELECT * FROM (SELECT * FROM FE_SoggettiEmittenti) AS FE_SoggettiEmittenti";
			            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_SoggettiEmittenti) AS FE_SoggettiEmittenti";
			// Column types match those bound in AddParameters: Int for the id and FE_Codice_Campo,
			// VarChar for the two strings.
			EntityQuery_ColumnSqlDbType objColumns = new EntityQuery_ColumnSqlDbType();
			objColumns.Add("idSoggettoEmittente", SqlDbType.Int);
			objColumns.Add("SoggettoEmittente", SqlDbType.VarChar);
			objColumns.Add("PartitaIva", SqlDbType.VarChar);
			objColumns.Add("FE_Codice_Campo", SqlDbType.Int);
			this.ColumnCollectionSqldbtype = objColumns;

        }

        /// <summary>
        /// Passes the inherited GetSqlCommand to GetByDataReader, so query results come back as
        /// entities.
        /// </summary>
        public FE_SoggettiEmittenti_Collection GetCollection()
        {
            return FE_SoggettiEmittenti.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// Paged variant. TotaleRighePerPaginazione is filled only when the paged command returns a
        /// totaleRigheQuery column.
        /// </summary>
        public FE_SoggettiEmittenti_Collection GetCollectionPaged(Nullable<int> numPagina, int dimPagina, string ordineGriglia)
        {
            return FE_SoggettiEmittenti.GetByDataReader(base.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

    }
	
	#endregion
}
