/*
 * Maps rows of the BUS_CollegamentiPredefinitiTabBase_Testa table, keyed on CodTabBase alone, to
 * entity objects and saves them back with parameterized INSERT, UPDATE and DELETE commands. Every
 * read ends in GetByDataReader, which executes the SqlCommand it receives and converts each row
 * through GetByReaderRow. GetAllCollection, the ORDER BY variants and the query class differ only
 * in how that command is built. The IsNew flag, true for constructed objects and false for loaded
 * ones, decides whether Save inserts or updates. Verifica enforces length limits, including a
 * single character for Attivo, before insert and update commands are built.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
	#region "BUS_CollegamentiPredefinitiTabBase_Testa_Validation"
	///<summary>
	///Classe per la validazione dei dati di BUS_CollegamentiPredefinitiTabBase_Testa
	///</summary>
	public class BUS_CollegamentiPredefinitiTabBase_Testa_Validation
	{
	}
	#endregion

	#region "BUS_CollegamentiPredefinitiTabBase_Testa"
	///<summary>
	///Classe che gestisce l'entit&#224; BUS_CollegamentiPredefinitiTabBase_Testa
	///</summary>
	public class BUS_CollegamentiPredefinitiTabBase_Testa : EntityGeneric 
	{
		#region "Private fields"
		/// <summary>
		/// The only key column. GetByPk filters on it, and the UPDATE and DELETE commands match on
		/// it; a null value is sent as DBNull.
		/// </summary>
		private System.Nullable<int> _CodTabBase;
		private string _DescrTabBase;
		private string _TabellaGestionale;
		/// <summary>
		/// Stored as text of up to 4000 characters, checked by Verifica; this class passes it only
		/// as a parameter value.
		/// </summary>
		private string _FiltroWhere;
		private string _CampoCodiceDittaGestionale;
		/// <summary>
		/// Starts as "S" in the constructor and may hold at most one character.
		/// </summary>
		private string _Attivo;
		/// <summary>
		/// Decides whether Save and GetSaveCommand produce an INSERT or an UPDATE.
		/// </summary>
		private bool _IsNew;
		#endregion
		#region "Base properties"
		///<summary>
		///Comments for CodTabBase 
		///</summary>
		public System.Nullable<int> CodTabBase
		{
			get { return _CodTabBase; }
			set { _CodTabBase = value; }
		}
		///<summary>
		///Comments for DescrTabBase 
		///</summary>
		public string DescrTabBase
		{
			get { return _DescrTabBase; }
			set { _DescrTabBase = value; }
		}
		///<summary>
		///Comments for TabellaGestionale 
		///</summary>
		public string TabellaGestionale
		{
			get { return _TabellaGestionale; }
			set { _TabellaGestionale = value; }
		}
		///<summary>
		///Comments for FiltroWhere 
		///</summary>
		public string FiltroWhere
		{
			get { return _FiltroWhere; }
			set { _FiltroWhere = value; }
		}
		///<summary>
		///Comments for CampoCodiceDittaGestionale 
		///</summary>
		public string CampoCodiceDittaGestionale
		{
			get { return _CampoCodiceDittaGestionale; }
			set { _CampoCodiceDittaGestionale = value; }
		}
		///<summary>
		///Comments for Attivo 
		///</summary>
		public string Attivo
		{
			get { return _Attivo; }
			set { _Attivo = value; }
		}
		#endregion
		#region "Not nullable properties"
		///<summary>
		///Comments for CodTabBase 
		///</summary>
		public int NN_CodTabBase
		{
			get
			{
				try
				{
					// Convert.ToInt32 on a boxed null returns 0, so an unset key reads as 0 and a
					// key of 5 reads as 5.
					return Convert.ToInt32(_CodTabBase);
				}
				catch
				{
					return 0;
				}
			}
		}
		#endregion
		#region "IsNew property"
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion
		#region "Constructors"
		/// <summary>
		/// String fields start empty instead of null, so a new object saved without setting them
		/// stores empty strings; Attivo stores "S".
		/// </summary>
		public BUS_CollegamentiPredefinitiTabBase_Testa()
		{
			_IsNew = true;
			// valori di default
			_DescrTabBase = ""; 
			_TabellaGestionale = ""; 
			_FiltroWhere = ""; 
			_CampoCodiceDittaGestionale = ""; 
			_Attivo = "S"; 
		}
		#endregion
		#region "Metodi di Istanza"
		///<summary>
		///Metodo privato di utilit&#224;
		///</summary>
		private static BUS_CollegamentiPredefinitiTabBase_Testa GetByReaderRow(SqlDataReader rd)
		{
			// Converts the reader's current row. A column that is NULL in the database keeps the
			// constructor default, so a NULL Attivo is read back as "S" and a later Update stores
			// "S".
			BUS_CollegamentiPredefinitiTabBase_Testa ent = new BUS_CollegamentiPredefinitiTabBase_Testa();
			if (rd["CodTabBase"] != DBNull.Value) ent.CodTabBase = Convert.ToInt32(rd["CodTabBase"]);
			if (rd["DescrTabBase"] != DBNull.Value) ent.DescrTabBase = Convert.ToString(rd["DescrTabBase"]);
			if (rd["TabellaGestionale"] != DBNull.Value) ent.TabellaGestionale = Convert.ToString(rd["TabellaGestionale"]);
			if (rd["FiltroWhere"] != DBNull.Value) ent.FiltroWhere = Convert.ToString(rd["FiltroWhere"]);
			if (rd["CampoCodiceDittaGestionale"] != DBNull.Value) ent.CampoCodiceDittaGestionale = Convert.ToString(rd["CampoCodiceDittaGestionale"]);
			if (rd["Attivo"] != DBNull.Value) ent.Attivo = Convert.ToString(rd["Attivo"]);
			// Objects read from the database are marked as stored, so Save updates them.
			ent.IsNew = false;
			return ent;
		}
		#endregion
		#region "Metodi statici"
		///<summary>
		///Ritorna un elenco di tutti gli oggetti BUS_CollegamentiPredefinitiTabBase_Testa sotto forma di una collection enumerabile
		///</summary>
		///<remarks>
		///Metodo generato automaticamente
		///</remarks>
		public static BUS_CollegamentiPredefinitiTabBase_Testa_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Testa "));
		}
		///<summary>
		///Ritorna un elenco di tutti gli oggetti BUS_CollegamentiPredefinitiTabBase_Testa sotto forma di una collection enumerabile 
		///Possibilit&#224; di aggiungere una clausola di ORDER BY
		///</summary>
		///<remarks>
		///Metodo generato automaticamente
		///</remarks>
		public static BUS_CollegamentiPredefinitiTabBase_Testa_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The ORDER BY text is joined into the SQL, so VerificaOrdine must accept it;
			// otherwise ArgumentException is thrown and no query runs.
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Testa ORDER BY " + VerificaOrdine(ColsOrder) + " "));
		}
		///<summary>
		///Ritorna un DataTable di tutti gli oggetti BUS_CollegamentiPredefinitiTabBase_Testa 
		///</summary>
		///<remarks>
		///Metodo generato automaticamente
		///</remarks>
		public static System.Data.DataTable GetAllDatatable()
		{
			// Returns raw rows in a DataTable; no entity objects are built and IsNew is not
			// involved.
			return TnetSql.ExecuteReader("SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Testa");
		}
		///<summary>
		///Ritorna un DataTable di tutti gli oggetti BUS_CollegamentiPredefinitiTabBase_Testa 
		///Possibilit&#224; di aggiungere una clausola di ORDER BY
		///</summary>
		///<remarks>
		///Metodo generato automaticamente
		///</remarks>
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Testa ORDER BY " + VerificaOrdine(ColsOrder) + " ");
		}
		///<summary>
		///Controlla che la clausola di ORDER BY contenga solo nomi di colonna e direzioni di ordinamento
		///</summary>
		private static string VerificaOrdine(string ColsOrder)
		{
			// Allows only comma-separated names of word characters, dots and square brackets, each
			// with an optional ASC or DESC in any case. "Attivo, CodTabBase desc" matches, while
			// null, an empty string or "Attivo;" fails and throws.
			if (ColsOrder == null || !Regex.IsMatch(ColsOrder, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
				throw new ArgumentException("Clausola di ORDER BY non valida", "ColsOrder");
			return ColsOrder;
		}
		///<summary>
		///Metodo di utit&#224; per generare una collection di oggetti tramite un SqlCommand
		///</summary>
		///<remarks>
		///Metodo generato automaticamente
		///</remarks>
		public static BUS_CollegamentiPredefinitiTabBase_Testa_Collection GetByDataReader(SqlCommand cmd)
		{
			// Executes any SELECT on this table and collects one entity per row, returning an
			// empty collection for no rows. The command is given a new connection from
			// TnetSql.ConnectionString, which is closed and disposed in finally whether or not
			// reading succeeded.
			BUS_CollegamentiPredefinitiTabBase_Testa_Collection outcollect = new BUS_CollegamentiPredefinitiTabBase_Testa_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			bool setRecord = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (setRecord)
					{
						setRecord = false;
						try
						{
							// Looked up only on the first row. If totaleRigheQuery is missing or
							// not an int, the exception is swallowed and the total stays 0.
							outcollect.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					outcollect.Add(GetByReaderRow(rd));
				}
				return outcollect;
			}
			catch (SqlException sqlexc)
			{
				// Errors are rethrown as a plain Exception with the same message and the original
				// kept as InnerException, so the specific exception type is only visible there.
				throw new Exception(sqlexc.Message, sqlexc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// The reader is null when ExecuteReader threw, hence the check before closing it.
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
		}
		#region "Metodi per GetByParams generati a partire dall'indice"
		///<summary>
		///Metodo GetByPk generato automaticamente
		///</summary>
		public static BUS_CollegamentiPredefinitiTabBase_Testa GetByPk(object par_CodTabBase)
		{
			// Filters on CodTabBase through the query class and returns the first match, or null
			// when there is none.
			BUS_CollegamentiPredefinitiTabBase_Testa_Query q = new BUS_CollegamentiPredefinitiTabBase_Testa_Query();
			q.AddWhereUguale("CodTabBase",par_CodTabBase);
			BUS_CollegamentiPredefinitiTabBase_Testa_Collection coll = q.GetCollection();
			// Only the first entity is returned even if more than one row comes back.
			if (coll.Count > 0) return coll[0];
			return null;
		}
		#endregion
		#endregion
		#region "Metodi CRUD Base con SQL inline"
		/// <summary>
		/// Adds all six parameters with an explicit SqlDbType: Int for the key, VarChar for the
		/// rest. A null key or null string becomes DBNull. The INSERT and UPDATE text depends on
		/// these exact names.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param_CodTabBase;
			if (!_CodTabBase.HasValue) param_CodTabBase = new SqlParameter("@CodTabBase",DBNull.Value);
			else param_CodTabBase = new SqlParameter("@CodTabBase",_CodTabBase);

			param_CodTabBase.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param_CodTabBase);
			SqlParameter param_DescrTabBase;
			if (_DescrTabBase==null) param_DescrTabBase = new SqlParameter("@DescrTabBase",DBNull.Value);
			else param_DescrTabBase = new SqlParameter("@DescrTabBase",_DescrTabBase);

			param_DescrTabBase.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param_DescrTabBase);
			SqlParameter param_TabellaGestionale;
			if (_TabellaGestionale==null) param_TabellaGestionale = new SqlParameter("@TabellaGestionale",DBNull.Value);
			else param_TabellaGestionale = new SqlParameter("@TabellaGestionale",_TabellaGestionale);

			param_TabellaGestionale.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param_TabellaGestionale);
			SqlParameter param_FiltroWhere;
			if (_FiltroWhere==null) param_FiltroWhere = new SqlParameter("@FiltroWhere",DBNull.Value);
			else param_FiltroWhere = new SqlParameter("@FiltroWhere",_FiltroWhere);

			param_FiltroWhere.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param_FiltroWhere);
			SqlParameter param_CampoCodiceDittaGestionale;
			if (_CampoCodiceDittaGestionale==null) param_CampoCodiceDittaGestionale = new SqlParameter("@CampoCodiceDittaGestionale",DBNull.Value);
			else param_CampoCodiceDittaGestionale = new SqlParameter("@CampoCodiceDittaGestionale",_CampoCodiceDittaGestionale);

			param_CampoCodiceDittaGestionale.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param_CampoCodiceDittaGestionale);
			SqlParameter param_Attivo;
			if (_Attivo==null) param_Attivo = new SqlParameter("@Attivo",DBNull.Value);
			else param_Attivo = new SqlParameter("@Attivo",_Attivo);

			param_Attivo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param_Attivo);
		}
		public SqlCommand GetInsertCommand()
		{
			// Verifica throws before anything is built, so an over-length field never reaches the
			// database.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// The returned command has no connection; Insert runs it through
			// TnetSql.ExecuteNonQuery, and GetSaveCommand returns it unexecuted.
			cmd.CommandText = "INSERT INTO BUS_CollegamentiPredefinitiTabBase_Testa(" 
				+ "CodTabBase" 
				+ ", DescrTabBase" 
				+ ", TabellaGestionale" 
				+ ", FiltroWhere" 
				+ ", CampoCodiceDittaGestionale" 
				+ ", Attivo" 
				+ ") VALUES (" +
				"@CodTabBase" +
				", @DescrTabBase" +
				", @TabellaGestionale" +
				", @FiltroWhere" +
				", @CampoCodiceDittaGestionale" +
				", @Attivo" + 
			")";
			return cmd;
		}
		/// <summary>
		/// IsNew is left unchanged, so it must be set to false by the caller if a later Save should
		/// update instead of inserting again.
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
			// CodTabBase appears only in the WHERE clause, so Update never changes the key. If no
			// row has that key, nothing is changed.
			cmd.CommandText = "UPDATE BUS_CollegamentiPredefinitiTabBase_Testa SET " 
				+ "DescrTabBase = @DescrTabBase," 
				+ "TabellaGestionale = @TabellaGestionale," 
				+ "FiltroWhere = @FiltroWhere," 
				+ "CampoCodiceDittaGestionale = @CampoCodiceDittaGestionale," 
				+ "Attivo = @Attivo" 
				+ " WHERE " 
				+ "CodTabBase = @CodTabBase";
			return cmd;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		public SqlCommand GetDeleteCommand()
		{

			// Only the key parameter is built, and Verifica is not called because no text field is
			// sent. A null key becomes DBNull, which "= NULL" does not match under ANSI_NULLS ON.
			SqlCommand cmd = new SqlCommand();
			SqlParameter param_CodTabBase;
			if (!_CodTabBase.HasValue) param_CodTabBase = new SqlParameter("@CodTabBase",DBNull.Value);
			else param_CodTabBase = new SqlParameter("@CodTabBase",_CodTabBase);

			param_CodTabBase.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param_CodTabBase);
			cmd.CommandText = "DELETE BUS_CollegamentiPredefinitiTabBase_Testa WHERE " +
			 "CodTabBase = @CodTabBase";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		///<summary>
		///Decide se chiamare Insert o Update a seconda del valore di IsNew
		///</summary>
		public void Save()
		{
			// IsNew is true after the constructor and false after GetByReaderRow, so new objects
			// insert and loaded ones update unless a caller changes the flag.
			if (IsNew)
			{
				Insert();
				return;
			}
			Update();
		}
		///<summary>
		///Decide se chiamare il comando di Insert o di Update a seconda del valore di IsNew
		///</summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
			{
				return GetInsertCommand();
			}
			return GetUpdateCommand();
		}
		private void Verifica()
		{
			// Null and empty strings skip every check. For example, a DescrTabBase of 100
			// characters passes and one of 101 throws a plain Exception.
			if(!string.IsNullOrEmpty(_DescrTabBase) && _DescrTabBase.Length > 100)
			{
				throw new Exception("Campo DescrTabBase: la lunghezza eccede i 100 caratteri consentiti");
			}
			if(!string.IsNullOrEmpty(_TabellaGestionale) && _TabellaGestionale.Length > 100)
			{
				throw new Exception("Campo TabellaGestionale: la lunghezza eccede i 100 caratteri consentiti");
			}
			// FiltroWhere has a larger limit than the other text fields: 4000 characters.
			if(!string.IsNullOrEmpty(_FiltroWhere) && _FiltroWhere.Length > 4000)
			{
				throw new Exception("Campo FiltroWhere: la lunghezza eccede i 4000 caratteri consentiti");
			}
			if(!string.IsNullOrEmpty(_CampoCodiceDittaGestionale) && _CampoCodiceDittaGestionale.Length > 100)
			{
				throw new Exception("Campo CampoCodiceDittaGestionale: la lunghezza eccede i 100 caratteri consentiti");
			}
			// Attivo accepts at most one character, so "S" passes and "SI" throws.
			if(!string.IsNullOrEmpty(_Attivo) && _Attivo.Length > 1)
			{
				throw new Exception("Campo Attivo: la lunghezza eccede i 1 caratteri consentiti");
			}
		}
		/// <summary>
		/// Column names as constants, spelled as in the SQL text and in GetByReaderRow.
		/// </summary>
		public struct Columns
		{ 
			public const string CodTabBase = "CodTabBase"; //@CodTabBase
			public const string DescrTabBase = "DescrTabBase"; //@DescrTabBase
			public const string TabellaGestionale = "TabellaGestionale"; //@TabellaGestionale
			public const string FiltroWhere = "FiltroWhere"; //@FiltroWhere
			public const string CampoCodiceDittaGestionale = "CampoCodiceDittaGestionale"; //@CampoCodiceDittaGestionale
			public const string Attivo = "Attivo"; //@Attivo
		}
		#endregion
	}
	#endregion

	#region "BUS_CollegamentiPredefinitiTabBase_Testa_Collection"
	///<summary>
	///Collection per gli oggetti di BUS_CollegamentiPredefinitiTabBase_Testa 
	///</summary>
	[Serializable]
	public class BUS_CollegamentiPredefinitiTabBase_Testa_Collection : List<BUS_CollegamentiPredefinitiTabBase_Testa>
	{
		#region "Constructors"
		public BUS_CollegamentiPredefinitiTabBase_Testa_Collection() {}
		#endregion
		#region "Custom Properties"
		/// <summary>
		/// Filled by GetByDataReader from the first row's totaleRigheQuery column; it stays 0 when
		/// that column is absent.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione
		{
		get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
		#endregion
	}
	#endregion

	#region "BUS_CollegamentiPredefinitiTabBase_Testa_Query"
	///<summary>
	///Classe per le query su BUS_CollegamentiPredefinitiTabBase_Testa 
	///</summary>
	public class BUS_CollegamentiPredefinitiTabBase_Testa_Query : EntityQuery
	{
		#region "Constructors"
		public BUS_CollegamentiPredefinitiTabBase_Testa_Query() : base()
		{
			//costruisco le query di base
			select = "SELECT * FROM (SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Testa) AS BUS_CollegamentiPredefinitiTabBase_Testa";
			// Both select strings wrap the table in a derived table aliased with the table's own
			// name, so the result can be addressed by that name like the table itself.
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_CollegamentiPredefinitiTabBase_Testa) AS BUS_CollegamentiPredefinitiTabBase_Testa";
			//popolo l'array delle colonne
			EntityQuery_ColumnSqlDbType colsarray = new EntityQuery_ColumnSqlDbType();
			// Registered types match AddParameters: Int for the key, VarChar for the five text
			// columns.
			colsarray.Add("CodTabBase", SqlDbType.Int);
			colsarray.Add("DescrTabBase", SqlDbType.VarChar);
			colsarray.Add("TabellaGestionale", SqlDbType.VarChar);
			colsarray.Add("FiltroWhere", SqlDbType.VarChar);
			colsarray.Add("CampoCodiceDittaGestionale", SqlDbType.VarChar);
			colsarray.Add("Attivo", SqlDbType.VarChar);
			ColumnCollectionSqldbtype = colsarray;
		}
		#endregion
		#region "Metodi di Query base"
		public new BUS_CollegamentiPredefinitiTabBase_Testa_Collection GetCollection()
		{
			// Declared with new to return the typed collection. The command is built by the base
			// class and executed by GetByDataReader.
			return BUS_CollegamentiPredefinitiTabBase_Testa.GetByDataReader(GetSqlCommand());
		}
		public new BUS_CollegamentiPredefinitiTabBase_Testa_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// TotaleRighePerPaginazione on the result is set only if the paged command returns a
			// totaleRigheQuery column.
			return BUS_CollegamentiPredefinitiTabBase_Testa.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		#endregion
	}
	#endregion

}
