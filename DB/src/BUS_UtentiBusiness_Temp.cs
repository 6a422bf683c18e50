using System;
using System.Data.SqlClient;
using System.Data;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Business Object della tabella BUS_UtentiBusiness_Temp
	/// </summary>
	public class BUS_UtentiBusiness_Temp : EntityGeneric
	{
		/// <summary>
		/// Struttura che definisce i campi della tabella Business Object
		/// </summary>
		public struct Columns
		{
			public const string instid = "instid";
			public const string UtenteBusiness = "UtenteBusiness";
		}

		private int?	_instid; // Field Int allowNulls
		private string	_UtenteBusiness; // Field VarChar allowNulls
		private bool _IsNew;


		public int? instid { get {return _instid;}  set {_instid = value;}}
		public string UtenteBusiness { get {return _UtenteBusiness;}  set {_UtenteBusiness = value;}}
		public int NN_instid
		{
			get
			{
				try
				{
					return Convert.ToInt32(instid);
				}
				catch
				{
					return 0;
				}
			}
		}

		public bool IsNew { get {return _IsNew;}  set {_IsNew = value;}}

		/// <summary>
		/// Costruttore
		/// </summary>
		public BUS_UtentiBusiness_Temp()
		{
			_IsNew = true;
		}

		private static BUS_UtentiBusiness_Temp GetByReaderRow(SqlDataReader rd)
		{
			BUS_UtentiBusiness_Temp _record = new BUS_UtentiBusiness_Temp();
			if (rd["instid"] != DBNull.Value) _record.instid = Convert.ToInt32(rd["instid"]);
			if (rd["UtenteBusiness"] != DBNull.Value) _record.UtenteBusiness = Convert.ToString(rd["UtenteBusiness"]);
			_record.IsNew = false;
			return _record;
		}

		/// <summary>
		/// Recupera tutti i BUS_UtentiBusiness_Temp
		/// </summary>
		public static BUS_UtentiBusiness_Temp_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM BUS_UtentiBusiness_Temp ");
			return GetByDataReader(cmd);
		}


		/// <summary>
		/// Recupera tutti i BUS_UtentiBusiness_Temp
		/// </summary>
		public static BUS_UtentiBusiness_Temp_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM BUS_UtentiBusiness_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return GetByDataReader(cmd);
		}

		/// <summary>
		/// Recupera tutti i BUS_UtentiBusiness_Temp (versione DataTable)
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_UtentiBusiness_Temp");
		}

		/// <summary>
		/// Recupera tutti i BUS_UtentiBusiness_Temp (versione DataTable)
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_UtentiBusiness_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}

		/// <summary>
		/// Esegue la sql Query e ritorna un oggetto BUS_UtentiBusiness_Temp_Collection
		/// </summary>
		public static BUS_UtentiBusiness_Temp_Collection GetByDataReader(SqlCommand cmd)
		{
			BUS_UtentiBusiness_Temp_Collection _collection = new BUS_UtentiBusiness_Temp_Collection();

			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader _reader = null;
			cmd.Connection = cn;
			cn.Open();

			bool primaRiga = true;
			try
			{
				_reader = cmd.ExecuteReader();
				while (_reader.Read())
				{
					if (primaRiga)
					{
						primaRiga = false;
						try { _collection.TotaleRighePerPaginazione = (int) _reader["totaleRigheQuery"];} catch {}  ;
					}

					_collection.Add(GetByReaderRow(_reader));
				}
			}
			catch (SqlException ex)
			{
				throw new Exception(ex.Message, ex);
			}
			catch(Exception ex1)
			{
				throw new Exception(ex1.Message, ex1);
			}
			finally
			{
				if (_reader != null && !_reader.IsClosed)
					_reader.Close();
				cn.Close();
				cn.Dispose();
			}

			return _collection;
		}

		/// <summary>
		/// Ritorna un oggetto BUS_UtentiBusiness_Temp
		/// </summary>
		public static BUS_UtentiBusiness_Temp GetByPk(object par_instid, object par_UtenteBusiness)
		{
			BUS_UtentiBusiness_Temp_Query _query = new BUS_UtentiBusiness_Temp_Query();
			_query.AddWhereUguale("instid", par_instid);
			_query.AddWhereUguale("UtenteBusiness", par_UtenteBusiness);

			BUS_UtentiBusiness_Temp_Collection _collection = _query.GetCollection();
			if (_collection.Count > 0)
				return _collection[0];
			else
				return null;
		}

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter par;

			if (!_instid.HasValue)
				par = new SqlParameter("@instid", DBNull.Value);
			else
				par = new SqlParameter("@instid", _instid);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);

			if (_UtenteBusiness == null)
				par = new SqlParameter("@UtenteBusiness", DBNull.Value);
			else
				par = new SqlParameter("@UtenteBusiness", _UtenteBusiness);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
		}

		/// <summary>
		/// Ritorna il comando di insert di un BUS_UtentiBusiness_Temp (uso per avere il testo sql)
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO BUS_UtentiBusiness_Temp(instid, UtenteBusiness) VALUES (@instid, @UtenteBusiness)";
			return cmd;
		}

		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Ritorna il comando di update di un BUS_UtentiBusiness_Temp (uso per avere il testo sql)
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE BUS_UtentiBusiness_Temp SET instid = @instid, UtenteBusiness = @UtenteBusiness WHERE instid = @instid AND UtenteBusiness = @UtenteBusiness";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Ritorna il comando di delete di un BUS_UtentiBusiness_Temp (uso per avere il testo sql)
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter par;

			if (!_instid.HasValue)
				par = new SqlParameter("@instid", DBNull.Value);
			else
				par = new SqlParameter("@instid", _instid);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);

			if (_UtenteBusiness == null)
				par = new SqlParameter("@UtenteBusiness", DBNull.Value);
			else
				par = new SqlParameter("@UtenteBusiness", _UtenteBusiness);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);

			cmd.CommandText = "DELETE BUS_UtentiBusiness_Temp WHERE instid = @instid AND UtenteBusiness = @UtenteBusiness";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Inserisce o Aggiorna l'entity del business object
		/// </summary>
		public void Save()
		{
			if (IsNew)
				Insert();
			else
				Update();
		}

		/// <summary>
		/// Ritorna il comando di Save di un BUS_UtentiBusiness_Temp (uso per avere il testo sql)
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}

		private void Verifica()
		{
			if ((!string.IsNullOrEmpty(_UtenteBusiness)) && (_UtenteBusiness.Length > 20))
				throw new Exception("Campo UtenteBusiness: la lunghezza eccede i 20 caratteri consentiti");
		}
	}

	/// <summary>
	/// Business Object Collection di BUS_UtentiBusiness_Temp
	/// </summary>
	[Serializable()]
	public class BUS_UtentiBusiness_Temp_Collection : System.Collections.Generic.List<BUS_UtentiBusiness_Temp>
	{
		/// <summary>
		/// Costruttore
		/// </summary>
		public BUS_UtentiBusiness_Temp_Collection() : base()
		{
		}

		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione { get {return _totaleRighePerPaginazione;}  set {_totaleRighePerPaginazione = value;}}

	}

	/// <summary>
	/// Business Object Query di BUS_UtentiBusiness_Temp
	/// </summary>
	public class BUS_UtentiBusiness_Temp_Query : EntityQuery
	{
		/// <summary>
		/// Costruttore
		/// </summary>
		public BUS_UtentiBusiness_Temp_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM BUS_UtentiBusiness_Temp) AS BUS_UtentiBusiness_Temp";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_UtentiBusiness_Temp) AS BUS_UtentiBusiness_Temp";

			EntityQuery_ColumnSqlDbType _columns = new EntityQuery_ColumnSqlDbType();
			_columns.Add("instid", System.Data.SqlDbType.Int);
			_columns.Add("UtenteBusiness", System.Data.SqlDbType.VarChar);

			this.ColumnCollectionSqldbtype = _columns;
		}

		public BUS_UtentiBusiness_Temp_Collection GetCollection()
		{
			SqlCommand cmd = this.GetSqlCommand();
			return BUS_UtentiBusiness_Temp.GetByDataReader(cmd);
		}

		/// <summary>
		/// Recupera l'entity con paginazione e ordinamento
		/// </summary>
		public BUS_UtentiBusiness_Temp_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			SqlCommand cmd = this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia);
			return BUS_UtentiBusiness_Temp.GetByDataReader(cmd);
		}

	}
}
