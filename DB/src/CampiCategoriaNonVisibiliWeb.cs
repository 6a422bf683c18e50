using System;
using System.Data.SqlClient;
using System.Data;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// Business Object della tabella CampiCategoriaNonVisibiliWeb
	/// </summary>
	public class CampiCategoriaNonVisibiliWeb_Validation 
	{
	}

	/// <summary>
	/// Business Object della tabella CampiCategoriaNonVisibiliWeb
	/// </summary>
	public class CampiCategoriaNonVisibiliWeb : EntityGeneric
	{
		/// <summary>
		/// Struttura che definisce i campi della tabella Business Object
		/// </summary>
		public struct Columns
		{
			public const string CodScheda = "CodScheda";
			public const string NumCampo = "NumCampo";
		}

		private int?	_CodScheda; // Field Int allowNulls
		private int?	_NumCampo; // Field Int allowNulls
		private bool _IsNew;


		public int? CodScheda { get {return _CodScheda;}  set {_CodScheda = value;}}
		public int? NumCampo { get {return _NumCampo;}  set {_NumCampo = value;}}
		public int NN_CodScheda
		{
			get
			{
				try
				{
					return Convert.ToInt32(CodScheda);
				}
				catch
				{
					return 0;
				}
			}
		}
		public int NN_NumCampo
		{
			get
			{
				try
				{
					return Convert.ToInt32(NumCampo);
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
		public CampiCategoriaNonVisibiliWeb()
		{
			_IsNew = true;
		}

		private static CampiCategoriaNonVisibiliWeb GetByReaderRow(SqlDataReader rd)
		{
			CampiCategoriaNonVisibiliWeb _record = new CampiCategoriaNonVisibiliWeb();
			if (rd["CodScheda"] != DBNull.Value) _record.CodScheda = Convert.ToInt32(rd["CodScheda"]);
			if (rd["NumCampo"] != DBNull.Value) _record.NumCampo = Convert.ToInt32(rd["NumCampo"]);

			_record.IsNew = false;
			return _record;
		}

		/// <summary>
		/// Recupera tutti i CampiCategoriaNonVisibiliWeb
		/// </summary>
		public static CampiCategoriaNonVisibiliWeb_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM CampiCategoriaNonVisibiliWeb ");
			return GetByDataReader(cmd);
		}


		/// <summary>
		/// Recupera tutti i CampiCategoriaNonVisibiliWeb
		/// </summary>
		public static CampiCategoriaNonVisibiliWeb_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM CampiCategoriaNonVisibiliWeb ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return GetByDataReader(cmd);
		}

		/// <summary>
		/// Recupera tutti i CampiCategoriaNonVisibiliWeb (versione DataTable)
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM CampiCategoriaNonVisibiliWeb");
		}

		/// <summary>
		/// Recupera tutti i CampiCategoriaNonVisibiliWeb (versione DataTable)
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM CampiCategoriaNonVisibiliWeb ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}

		/// <summary>
		/// Esegue la sql Query e ritorna un oggetto CampiCategoriaNonVisibiliWeb_Collection
		/// </summary>
		public static CampiCategoriaNonVisibiliWeb_Collection GetByDataReader(SqlCommand cmd)
		{
			CampiCategoriaNonVisibiliWeb_Collection _collection = new CampiCategoriaNonVisibiliWeb_Collection();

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
		/// Ritorna un oggetto CampiCategoriaNonVisibiliWeb
		/// </summary>
		public static CampiCategoriaNonVisibiliWeb GetByPk(object par_CodScheda, object par_NumCampo)
		{
			CampiCategoriaNonVisibiliWeb_Query _query = new CampiCategoriaNonVisibiliWeb_Query();
			_query.AddWhereUguale("CodScheda", par_CodScheda);
			_query.AddWhereUguale("NumCampo", par_NumCampo);

			CampiCategoriaNonVisibiliWeb_Collection _collection = _query.GetCollection();
			if (_collection.Count > 0)
				return _collection[0];
			else
				return null;
		}

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter par;

			if (!_CodScheda.HasValue)
				par = new SqlParameter("@CodScheda", DBNull.Value);
			else
				par = new SqlParameter("@CodScheda", _CodScheda);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);

			if (!_NumCampo.HasValue)
				par = new SqlParameter("@NumCampo", DBNull.Value);
			else
				par = new SqlParameter("@NumCampo", _NumCampo);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
		}

		/// <summary>
		/// Ritorna il comando di insert di un CampiCategoriaNonVisibiliWeb (uso per avere il testo sql)
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO CampiCategoriaNonVisibiliWeb(CodScheda, NumCampo) VALUES (@CodScheda, @NumCampo)";
			return cmd;
		}

		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Ritorna il comando di update di un CampiCategoriaNonVisibiliWeb (uso per avere il testo sql)
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE CampiCategoriaNonVisibiliWeb SET CodScheda = @CodScheda, NumCampo = @NumCampo WHERE CodScheda = @CodScheda AND NumCampo = @NumCampo";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Ritorna il comando di delete di un CampiCategoriaNonVisibiliWeb (uso per avere il testo sql)
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter par;

			if (!_CodScheda.HasValue)
				par = new SqlParameter("@CodScheda", DBNull.Value);
			else
				par = new SqlParameter("@CodScheda", _CodScheda);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);

			if (!_NumCampo.HasValue)
				par = new SqlParameter("@NumCampo", DBNull.Value);
			else
				par = new SqlParameter("@NumCampo", _NumCampo);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);

			cmd.CommandText = "DELETE CampiCategoriaNonVisibiliWeb WHERE CodScheda = @CodScheda AND NumCampo = @NumCampo";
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
		/// Ritorna il comando di Save di un CampiCategoriaNonVisibiliWeb (uso per avere il testo sql)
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
		}

		/// <summary>
		/// Ritorna la Lunghezza massima di una colonna stringa della tabella
		/// </summary>
		public static int GetLength(string campo)
		{
			switch (campo) 
			{
				default:
					return -1;
			}
		}

		/// <summary>
		/// Ritorna una collezione Query di CampiCategoriaNonVisibiliWeb per categoria
		/// </summary>
		public static CampiCategoriaNonVisibiliWeb_Collection GetCollectionForCategoria(int par_CodScheda)
		{
			CampiCategoriaNonVisibiliWeb_Query query = new CampiCategoriaNonVisibiliWeb_Query();
			query.AddWhereUguale(Columns.CodScheda, par_CodScheda);
			return query.GetCollection();
		}

	}

	/// <summary>
	/// Business Object Collection di CampiCategoriaNonVisibiliWeb
	/// </summary>
	[Serializable()]
	public class CampiCategoriaNonVisibiliWeb_Collection : List<CampiCategoriaNonVisibiliWeb>
	{
		/// <summary>
		/// Costruttore
		/// </summary>
		public CampiCategoriaNonVisibiliWeb_Collection() : base()
		{
		}

		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione { get {return _totaleRighePerPaginazione;}  set {_totaleRighePerPaginazione = value;}}

	}

	/// <summary>
	/// Business Object Query di CampiCategoriaNonVisibiliWeb
	/// </summary>
	public class CampiCategoriaNonVisibiliWeb_Query : EntityQuery
	{
		/// <summary>
		/// Costruttore
		/// </summary>
		public CampiCategoriaNonVisibiliWeb_Query()
		{
			this.select = "SELECT * FROM (SELECT * FROM CampiCategoriaNonVisibiliWeb) AS CampiCategoriaNonVisibiliWeb";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM CampiCategoriaNonVisibiliWeb) AS CampiCategoriaNonVisibiliWeb";

			EntityQuery_ColumnSqlDbType _columns = new EntityQuery_ColumnSqlDbType();
			_columns.Add("CodScheda", System.Data.SqlDbType.Int);
			_columns.Add("NumCampo", System.Data.SqlDbType.Int);

			this.ColumnCollectionSqldbtype = _columns;
		}

		public CampiCategoriaNonVisibiliWeb_Collection GetCollection()
		{
			SqlCommand cmd = this.GetSqlCommand();
			return CampiCategoriaNonVisibiliWeb.GetByDataReader(cmd);
		}

		/// <summary>
		/// Recupera l'entity con paginazione e ordinamento
		/// </summary>
		public CampiCategoriaNonVisibiliWeb_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			SqlCommand cmd = this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia);
			return CampiCategoriaNonVisibiliWeb.GetByDataReader(cmd);
		}

	}
}
