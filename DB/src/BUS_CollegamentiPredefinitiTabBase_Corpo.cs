/*
 * Maps rows of the BUS_CollegamentiPredefinitiTabBase_Corpo table to entity objects keyed on the
 * pair CodTabBase and CodCampoTabBase, and writes them back with parameterized INSERT, UPDATE and
 * DELETE commands. Every read ends in GetByDataReader, which runs a SqlCommand on a connection it
 * opens itself and turns each row into an entity through GetByReaderRow. The GetAll methods and
 * the query class differ only in the SQL they hand to GetByDataReader. Objects built by the
 * constructor start with IsNew true and those read from the database with IsNew false, and Save
 * uses that flag to choose Insert or Update. Verifica checks string lengths before any insert or
 * update command is built.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
	#region "BUS_CollegamentiPredefinitiTabBase_Corpo"
	///<summary>
	///Classe che gestisce l'entit&#224; BUS_CollegamentiPredefinitiTabBase_Corpo
	///</summary>
	public class BUS_CollegamentiPredefinitiTabBase_Corpo : EntityGeneric 
	{
		#region "Private fields"
		/// <summary>
		/// Together with _CodCampoTabBase this forms the key that GetByPk filters on and that the
		/// UPDATE and DELETE commands put in their WHERE clause; a null value is sent as DBNull.
		/// </summary>
		private System.Nullable<int> _CodTabBase;
		private System.Nullable<int> _CodCampoTabBase;
		private string _DescrCampoTabBase;
		private string _CampoTabellaGestionale;
		/// <summary>
		/// Read by Save and GetSaveCommand to choose between INSERT and UPDATE.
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
		///Comments for CodCampoTabBase 
		///</summary>
		public System.Nullable<int> CodCampoTabBase
		{
			get { return _CodCampoTabBase; }
			set { _CodCampoTabBase = value; }
		}
		///<summary>
		///Comments for DescrCampoTabBase 
		///</summary>
		public string DescrCampoTabBase
		{
			get { return _DescrCampoTabBase; }
			set { _DescrCampoTabBase = value; }
		}
		///<summary>
		///Comments for CampoTabellaGestionale 
		///</summary>
		public string CampoTabellaGestionale
		{
			get { return _CampoTabellaGestionale; }
			set { _CampoTabellaGestionale = value; }
		}
		#endregion
		#region "Not nullable properties"
		///<summary>
		///Comments for CodTabBase 
		///</summary>
		public int NN_CodTabBase
		{
			// Convert.ToInt32 on a boxed null returns 0, so a missing key reads as 0: null gives
			// 0, 12 gives 12.
			get
			{
				try
				{
					return Convert.ToInt32(_CodTabBase);
				}
				catch
				{
					return 0;
				}
			}
		}
		///<summary>
		///Comments for CodCampoTabBase 
		///</summary>
		public int NN_CodCampoTabBase
		{
			get
			{
				try
				{
					return Convert.ToInt32(_CodCampoTabBase);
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
		/// Strings start as empty rather than null, so a new object saved without setting them
		/// writes empty strings, not NULL.
		/// </summary>
		public BUS_CollegamentiPredefinitiTabBase_Corpo()
		{
			_IsNew = true;
			// valori di default
			_DescrCampoTabBase = ""; 
			_CampoTabellaGestionale = ""; 
		}
		#endregion
		#region "Metodi di Istanza"
		///<summary>
		///Metodo privato di utilit&#224;
		///</summary>
		private static BUS_CollegamentiPredefinitiTabBase_Corpo GetByReaderRow(SqlDataReader rd)
		{
			// Builds one entity from the reader's current row. A NULL column keeps the constructor
			// default, so a NULL DescrCampoTabBase comes back as "" and a later Update writes ""
			// over it.
			BUS_CollegamentiPredefinitiTabBase_Corpo ent = new BUS_CollegamentiPredefinitiTabBase_Corpo();
			if (rd["CodTabBase"] != DBNull.Value) ent.CodTabBase = Convert.ToInt32(rd["CodTabBase"]);
			if (rd["CodCampoTabBase"] != DBNull.Value) ent.CodCampoTabBase = Convert.ToInt32(rd["CodCampoTabBase"]);
			if (rd["DescrCampoTabBase"] != DBNull.Value) ent.DescrCampoTabBase = Convert.ToString(rd["DescrCampoTabBase"]);
			if (rd["CampoTabellaGestionale"] != DBNull.Value) ent.CampoTabellaGestionale = Convert.ToString(rd["CampoTabellaGestionale"]);
			// Marks the object as already stored, so Save on it issues an UPDATE.
			ent.IsNew = false;
			return ent;
		}
		#endregion
		#region "Metodi statici"
		///<summary>
		///Ritorna un elenco di tutti gli oggetti BUS_CollegamentiPredefinitiTabBase_Corpo sotto forma di una collection enumerabile
		///</summary>
		///<remarks>
		///Metodo generato automaticamente
		///</remarks>
		public static BUS_CollegamentiPredefinitiTabBase_Corpo_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Corpo "));
		}
		///<summary>
		///Ritorna un elenco di tutti gli oggetti BUS_CollegamentiPredefinitiTabBase_Corpo sotto forma di una collection enumerabile 
		///Possibilit&#224; di aggiungere una clausola di ORDER BY
		///</summary>
		///<remarks>
		///Metodo generato automaticamente
		///</remarks>
		public static BUS_CollegamentiPredefinitiTabBase_Corpo_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The order text is joined into the SQL, so VerificaOrdine checks it first and throws
			// ArgumentException before any command runs if it does not match.
			return GetByDataReader(new SqlCommand("SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Corpo ORDER BY " + VerificaOrdine(ColsOrder) + " "));
		}
		///<summary>
		///Ritorna un DataTable di tutti gli oggetti BUS_CollegamentiPredefinitiTabBase_Corpo 
		///</summary>
		///<remarks>
		///Metodo generato automaticamente
		///</remarks>
		public static System.Data.DataTable GetAllDatatable()
		{
			// Returns a DataTable instead of entities, so GetByReaderRow and the IsNew flag play
			// no part here.
			return TnetSql.ExecuteReader("SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Corpo");
		}
		///<summary>
		///Ritorna un DataTable di tutti gli oggetti BUS_CollegamentiPredefinitiTabBase_Corpo 
		///Possibilit&#224; di aggiungere una clausola di ORDER BY
		///</summary>
		///<remarks>
		///Metodo generato automaticamente
		///</remarks>
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Corpo ORDER BY " + VerificaOrdine(ColsOrder) + " ");
		}
		///<summary>
		///Controlla che la clausola di ORDER BY contenga solo nomi di colonna e direzioni di ordinamento
		///</summary>
		private static string VerificaOrdine(string ColsOrder)
		{
			// Accepts a comma-separated list of names made of word characters, dots and square
			// brackets, each optionally followed by ASC or DESC in any case. "CodTabBase DESC,
			// [DescrCampoTabBase]" passes, while null, an empty string or "CodTabBase = 1" throws.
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
		public static BUS_CollegamentiPredefinitiTabBase_Corpo_Collection GetByDataReader(SqlCommand cmd)
		{
			// Runs any SELECT on this table and returns its rows as entities, or an empty
			// collection when there are no rows. The command's connection is replaced by a new one
			// built from TnetSql.ConnectionString, which the finally block closes and disposes.
			BUS_CollegamentiPredefinitiTabBase_Corpo_Collection outcollect = new BUS_CollegamentiPredefinitiTabBase_Corpo_Collection();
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
							// Read only on the first row. When the totaleRigheQuery column is
							// missing or is not an int, the lookup or cast throws, the empty catch
							// swallows it and TotaleRighePerPaginazione stays 0.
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
				// Both catch blocks rethrow a plain Exception with the same message and the
				// original as InnerException, so a caller looking for SqlException must check
				// InnerException.
				throw new Exception(sqlexc.Message, sqlexc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// rd is still null if ExecuteReader itself failed, so it is tested before the
				// reader is closed and before the connection is released.
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
		}
		#region "Metodi per GetByParams generati a partire dall'indice"
		///<summary>
		///Metodo GetByPk generato automaticamente
		///</summary>
		public static BUS_CollegamentiPredefinitiTabBase_Corpo GetByPk(object par_CodTabBase,object par_CodCampoTabBase)
		{
			// Adds an equality filter for each key column through the query class and returns the
			// first entity found, or null when no row matches.
			BUS_CollegamentiPredefinitiTabBase_Corpo_Query q = new BUS_CollegamentiPredefinitiTabBase_Corpo_Query();
			q.AddWhereUguale("CodTabBase",par_CodTabBase);
			q.AddWhereUguale("CodCampoTabBase",par_CodCampoTabBase);
			BUS_CollegamentiPredefinitiTabBase_Corpo_Collection coll = q.GetCollection();
			if (coll.Count > 0) return coll[0];
			return null;
		}
		#endregion
		#endregion
		#region "Metodi CRUD Base con SQL inline"
		/// <summary>
		/// Adds all four parameters with an explicit SqlDbType and sends DBNull for a null key or a
		/// null string. Both GetInsertCommand and GetUpdateCommand use it, and their SQL relies on
		/// these parameter names.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param_CodTabBase;
			if (!_CodTabBase.HasValue) param_CodTabBase = new SqlParameter("@CodTabBase",DBNull.Value);
			else param_CodTabBase = new SqlParameter("@CodTabBase",_CodTabBase);

			param_CodTabBase.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param_CodTabBase);
			SqlParameter param_CodCampoTabBase;
			if (!_CodCampoTabBase.HasValue) param_CodCampoTabBase = new SqlParameter("@CodCampoTabBase",DBNull.Value);
			else param_CodCampoTabBase = new SqlParameter("@CodCampoTabBase",_CodCampoTabBase);

			param_CodCampoTabBase.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param_CodCampoTabBase);
			SqlParameter param_DescrCampoTabBase;
			if (_DescrCampoTabBase==null) param_DescrCampoTabBase = new SqlParameter("@DescrCampoTabBase",DBNull.Value);
			else param_DescrCampoTabBase = new SqlParameter("@DescrCampoTabBase",_DescrCampoTabBase);

			param_DescrCampoTabBase.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param_DescrCampoTabBase);
			SqlParameter param_CampoTabellaGestionale;
			if (_CampoTabellaGestionale==null) param_CampoTabellaGestionale = new SqlParameter("@CampoTabellaGestionale",DBNull.Value);
			else param_CampoTabellaGestionale = new SqlParameter("@CampoTabellaGestionale",_CampoTabellaGestionale);

			param_CampoTabellaGestionale.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(param_CampoTabellaGestionale);
		}
		public SqlCommand GetInsertCommand()
		{
			// Verifica throws before the command exists, so a value that is too long never reaches
			// the database.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// The command has no connection of its own: Insert passes it to
			// TnetSql.ExecuteNonQuery, and GetSaveCommand returns it to the caller unexecuted.
			cmd.CommandText = "INSERT INTO BUS_CollegamentiPredefinitiTabBase_Corpo(" 
				+ "CodTabBase" 
				+ ", CodCampoTabBase" 
				+ ", DescrCampoTabBase" 
				+ ", CampoTabellaGestionale" 
				+ ") VALUES (" +
				"@CodTabBase" +
				", @CodCampoTabBase" +
				", @DescrCampoTabBase" +
				", @CampoTabellaGestionale" + 
			")";
			return cmd;
		}
		/// <summary>
		/// IsNew is not changed here. Set it to false after inserting if a later Save on the same
		/// object should update rather than insert again.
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
			// The key columns appear only in the WHERE clause, so Update cannot change an existing
			// row's key. When no row matches both keys, nothing is changed.
			cmd.CommandText = "UPDATE BUS_CollegamentiPredefinitiTabBase_Corpo SET " 
				+ "DescrCampoTabBase = @DescrCampoTabBase," 
				+ "CampoTabellaGestionale = @CampoTabellaGestionale" 
				+ " WHERE " 
				+ "CodTabBase = @CodTabBase AND " 
				+ "CodCampoTabBase = @CodCampoTabBase";
			return cmd;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		public SqlCommand GetDeleteCommand()
		{

			// Builds only the two key parameters and skips Verifica, since the text fields play no
			// part in a delete. A null key is sent as DBNull, and "= NULL" matches no row under
			// ANSI_NULLS ON.
			SqlCommand cmd = new SqlCommand();
			SqlParameter param_CodTabBase;
			if (!_CodTabBase.HasValue) param_CodTabBase = new SqlParameter("@CodTabBase",DBNull.Value);
			else param_CodTabBase = new SqlParameter("@CodTabBase",_CodTabBase);

			param_CodTabBase.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param_CodTabBase);

			SqlParameter param_CodCampoTabBase;
			if (!_CodCampoTabBase.HasValue) param_CodCampoTabBase = new SqlParameter("@CodCampoTabBase",DBNull.Value);
			else param_CodCampoTabBase = new SqlParameter("@CodCampoTabBase",_CodCampoTabBase);

			param_CodCampoTabBase.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(param_CodCampoTabBase);
			cmd.CommandText = "DELETE BUS_CollegamentiPredefinitiTabBase_Corpo WHERE " +
			 "CodTabBase = @CodTabBase AND " +
			 "CodCampoTabBase = @CodCampoTabBase";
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
			// Null and empty strings skip the check. The limit is 100 characters, so a value of
			// 100 passes and one of 101 throws a plain Exception.
			if(!string.IsNullOrEmpty(_DescrCampoTabBase) && _DescrCampoTabBase.Length > 100)
			{
				throw new Exception("Campo DescrCampoTabBase: la lunghezza eccede i 100 caratteri consentiti");
			}
			if(!string.IsNullOrEmpty(_CampoTabellaGestionale) && _CampoTabellaGestionale.Length > 100)
			{
				throw new Exception("Campo CampoTabellaGestionale: la lunghezza eccede i 100 caratteri consentiti");
			}
		}
		/// <summary>
		/// Column names as constants, spelled as in the SQL text and in GetByReaderRow.
		/// </summary>
		public struct Columns
		{ 
			public const string CodTabBase = "CodTabBase"; //@CodTabBase
			public const string CodCampoTabBase = "CodCampoTabBase"; //@CodCampoTabBase
			public const string DescrCampoTabBase = "DescrCampoTabBase"; //@DescrCampoTabBase
			public const string CampoTabellaGestionale = "CampoTabellaGestionale"; //@CampoTabellaGestionale
		}
		#endregion
	}
	#endregion

	#region "BUS_CollegamentiPredefinitiTabBase_Corpo_Collection"
	///<summary>
	///Collection per gli oggetti di BUS_CollegamentiPredefinitiTabBase_Corpo 
	///</summary>
	[Serializable]
	public class BUS_CollegamentiPredefinitiTabBase_Corpo_Collection : List<BUS_CollegamentiPredefinitiTabBase_Corpo>
	{
		#region "Constructors"
		public BUS_CollegamentiPredefinitiTabBase_Corpo_Collection() {}
		#endregion
		#region "Custom Properties"
		/// <summary>
		/// Set by GetByDataReader from the first row's totaleRigheQuery column; it stays 0 when the
		/// query does not return that column.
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

	#region "BUS_CollegamentiPredefinitiTabBase_Corpo_Query"
	///<summary>
	///Classe per le query su BUS_CollegamentiPredefinitiTabBase_Corpo 
	///</summary>
	public class BUS_CollegamentiPredefinitiTabBase_Corpo_Query : EntityQuery
	{
		#region "Constructors"
		public BUS_CollegamentiPredefinitiTabBase_Corpo_Query() : base()
		{
			//costruisco le query di base
			select = "SELECT * FROM (SELECT * FROM BUS_CollegamentiPredefinitiTabBase_Corpo) AS BUS_CollegamentiPredefinitiTabBase_Corpo";
			// Like select, it wraps the table in a derived table aliased with the table's own
			// name, so the result can be addressed by that name as if it were the table.
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_CollegamentiPredefinitiTabBase_Corpo) AS BUS_CollegamentiPredefinitiTabBase_Corpo";
			//popolo l'array delle colonne
			EntityQuery_ColumnSqlDbType colsarray = new EntityQuery_ColumnSqlDbType();
			// The types registered here match those AddParameters uses: Int for the keys, VarChar
			// for the text columns.
			colsarray.Add("CodTabBase", SqlDbType.Int);
			colsarray.Add("CodCampoTabBase", SqlDbType.Int);
			colsarray.Add("DescrCampoTabBase", SqlDbType.VarChar);
			colsarray.Add("CampoTabellaGestionale", SqlDbType.VarChar);
			ColumnCollectionSqldbtype = colsarray;
		}
		#endregion
		#region "Metodi di Query base"
		public new BUS_CollegamentiPredefinitiTabBase_Corpo_Collection GetCollection()
		{
			// Hides the base method with new so the result is the typed collection. The base
			// builds the SqlCommand and GetByDataReader executes it.
			return BUS_CollegamentiPredefinitiTabBase_Corpo.GetByDataReader(GetSqlCommand());
		}
		public new BUS_CollegamentiPredefinitiTabBase_Corpo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			// The collection's TotaleRighePerPaginazione is filled only if the paged command
			// returns a totaleRigheQuery column.
			return BUS_CollegamentiPredefinitiTabBase_Corpo.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
		#endregion
	}
	#endregion

}
