/*
 * Maps rows of the LogExport table to objects with the same pattern: GetByReaderRow fills records
 * marked as stored, AddParameters feeds the insert and update commands after Verifica checks
 * login's length, and IsNew decides what Save runs. LogExport_Query holds the SELECT text and
 * column types from which filtered commands are built, and its results come back through
 * LogExport.GetByDataReader as a LogExport_Collection, which also carries a paged query's total
 * row count. GetLog and GetAllLog add a condition only for each argument supplied.
 */
using System;
using System.Collections.Generic;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
	/// <summary>
	/// Summary description for LogExport.
	/// </summary>
	public class LogExport : EntityGeneric
	{
		#region Columns Struct
		/// <summary>
		/// Names match both the reader lookups and the type map in LogExport_Query; login is lower
		/// case in every use.
		/// </summary>
		public struct Columns
		{
			public const string ID_Log = @"ID_Log";
			public const string login = @"login";
			public const string DataEstrazione = @"DataEstrazione";
			public const string NumeroFiles = @"NumeroFiles";
			public const string CategoriaEstratta = @"CategoriaEstratta";
		}
		#endregion
		
		#region ColumnsFix Struct
		public struct ColumnsFix
		{
			public const string DataEstrazione_Str = @"DataEstrazione_Str";
		}
		#endregion

		#region Internal Variables
		private System.Int32? _ID_Log;
		private System.String _login;
		private System.DateTime? _DataEstrazione;
		private System.Int32? _NumeroFiles;
		private System.Int32? _CategoriaEstratta;
		/// <summary>
		/// True until the record is known to exist; Save and GetSaveCommand branch on it.
		/// </summary>
		private bool _IsNew;
		#endregion
		
		#region Properties
		public System.Int32? ID_Log
		{
			get{ return _ID_Log;}
			set{ _ID_Log = value;}
		}
		
		public System.String login
		{
			get{ return _login;}
			set{ _login = value;}
		}
		
		public System.DateTime? DataEstrazione
		{
			get{ return _DataEstrazione;}
			set{ _DataEstrazione = value;}
		}
		
		/// <summary>
		/// Shares _DataEstrazione with DataEstrazione: the getter formats through TnetConvert and
		/// the setter parses back, so text that TnetConvert turns into null clears the date.
		/// </summary>
		public System.String DataEstrazione_Str
		{
			get{return TnetConvert.ToDataString(_DataEstrazione);}
			set{ _DataEstrazione = TnetConvert.ToDatetimeOrNull(value);}
		}
		
		public System.Int32? NumeroFiles
		{
			get{ return _NumeroFiles;}
			set{ _NumeroFiles = value;}
		}
		
		public System.Int32? CategoriaEstratta
		{
			get{ return _CategoriaEstratta;}
			set{ _CategoriaEstratta = value;}
		}
		
		#endregion
		
		#region Not Nullable Properties
		/// <summary>
		/// A null ID_Log reads as 0, since Convert.ToInt32 maps a null object to 0.
		/// </summary>
		public int NN_ID_Log
		{
			get
			{
				try
				{
					return Convert.ToInt32(_ID_Log);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// 1900-01-01 is returned only when the conversion throws.
		/// </summary>
		public DateTime NN_DataEstrazione
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_DataEstrazione);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}

		/// <summary>
		/// Null and a real count of zero both read as 0; NumeroFiles tells them apart.
		/// </summary>
		public int NN_NumeroFiles
		{
			get
			{
				try
				{
					return Convert.ToInt32(_NumeroFiles);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// Null reads as 0, which GetLog treats as no category filter.
		/// </summary>
		public int NN_CategoriaEstratta
		{
			get
			{
				try
				{
					return Convert.ToInt32(_CategoriaEstratta);
				}
				catch
				{
					return 0;
				}
			}
		}
		#endregion

		#region Relazioni Nm
		#endregion

		#region Relazioni 1m
		#endregion

		#region Property di stato
		public bool IsNew
		{
			get{return _IsNew;}
			set{_IsNew = value;}
		}
		#endregion
		#region Constructors

		public LogExport()
		{
			_IsNew = true;
		}
		#endregion
		#region GetByReaderRow

		/// <summary>
		/// A property stays null when its column holds DBNull; all five columns must be present by
		/// name.
		/// </summary>
		private static LogExport GetByReaderRow( SqlDataReader rd )
		{
			LogExport rec = new LogExport();
			if(rd["ID_Log"] != DBNull.Value)
			{
				rec.ID_Log = Convert.ToInt32(rd["ID_Log"]);
			}

			if(rd["login"] != DBNull.Value)
			{
				rec.login = Convert.ToString(rd["login"]);
			}

			if(rd["DataEstrazione"] != DBNull.Value)
			{
				rec.DataEstrazione = Convert.ToDateTime(rd["DataEstrazione"]);
			}

			if(rd["NumeroFiles"] != DBNull.Value)
			{
				rec.NumeroFiles = Convert.ToInt32(rd["NumeroFiles"]);
			}

			if(rd["CategoriaEstratta"] != DBNull.Value)
			{
				rec.CategoriaEstratta = Convert.ToInt32(rd["CategoriaEstratta"]);
			}

			// Loaded from the table, so a later Save updates instead of inserting.
			rec.IsNew = false;
			return rec;
		}

		#endregion
		#region VerificaOrdinamento
		/// <summary>
		/// Same rule as the other entity: comma-separated names of word characters, dots and
		/// brackets, each with optional ASC or DESC; null or empty input passes unchecked.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}
		#endregion
		#region GetAllCollection
		public static LogExport_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM LogExport "));
		}

		public static LogExport_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM LogExport ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		#endregion

		#region GetAllDataTable
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM LogExport");
		}
		
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM LogExport ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		#endregion

		#region GetByDataReader

		/// <summary>
		/// Runs the command on a connection opened here, replacing any it had, and returns one
		/// record per row.
		/// </summary>
		public static LogExport_Collection GetByDataReader(SqlCommand cmd)
		{
			LogExport_Collection recCollection = new LogExport_Collection();

			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);

			SqlDataReader rd = null;

			cmd.Connection = cn;
			cn.Open();

			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// Prende il valore del campo TotaleRecord la prima volta che passa
					if (first)
					{
						first = false;

						try
						{
							// Read from the first row only; without a totaleRigheQuery column the
							// total stays 0.
							recCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
							//viene bypassato l'errore perchè viene utilizzato lo stesso command sql anche per altri tipi di querys
						}
					}

					// Aggiunge elemento alla collection
					recCollection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Both catch blocks rethrow a plain Exception carrying the original as
				// InnerException.
				throw (new Exception(ex.Message, ex));
			}

			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
					rd.Close();

				cn.Close();
				cn.Dispose();
			}
			return recCollection;
		}
		#endregion
		#region GetByPk
		/// <summary>
		/// Returns the first record whose ID_Log equals the argument, or null when none does.
		/// </summary>
		public static LogExport GetByPk(object par_ID_Log)
		{
			LogExport_Query molteplicity = new LogExport_Query();

			molteplicity.AddWhereUguale("ID_Log", par_ID_Log);

			LogExport_Collection rec = molteplicity.GetCollection();

			if (rec.Count > 0)
			{
				return rec[0];
			}
			else
			{
				return null;
			}
		}

		#endregion
		#region AddParameters
		
		/// <summary>
		/// Adds all five typed parameters for both INSERT and UPDATE; null fields go as
		/// DBNull.Value.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
            SqlParameter par_ID_Log;

			if(_ID_Log.HasValue == false)
				par_ID_Log = new SqlParameter("@ID_Log", DBNull.Value);
            else
				par_ID_Log = new SqlParameter("@ID_Log", _ID_Log);

			par_ID_Log.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_ID_Log);
			SqlParameter par_login;

			if(_login == null)
				par_login = new SqlParameter("@login", DBNull.Value);
            else
				par_login = new SqlParameter("@login", _login);

			par_login.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_login);
			SqlParameter par_DataEstrazione;

			if(_DataEstrazione.HasValue == false)
				par_DataEstrazione = new SqlParameter("@DataEstrazione", DBNull.Value);
            else
				par_DataEstrazione = new SqlParameter("@DataEstrazione", _DataEstrazione);

			par_DataEstrazione.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(par_DataEstrazione);
			SqlParameter par_NumeroFiles;

			if(_NumeroFiles.HasValue == false)
				par_NumeroFiles = new SqlParameter("@NumeroFiles", DBNull.Value);
            else
				par_NumeroFiles = new SqlParameter("@NumeroFiles", _NumeroFiles);

			par_NumeroFiles.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_NumeroFiles);
			SqlParameter par_CategoriaEstratta;

			if(_CategoriaEstratta.HasValue == false)
				par_CategoriaEstratta = new SqlParameter("@CategoriaEstratta", DBNull.Value);
            else
				par_CategoriaEstratta = new SqlParameter("@CategoriaEstratta", _CategoriaEstratta);

			par_CategoriaEstratta.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_CategoriaEstratta);

		}
		#endregion
		#region GestioneForeignKeyCommandCollection
		#endregion
		#region GetInsertCommand
		public SqlCommand GetInsertCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

			#region commandtext
			// ID_Log is written explicitly, so the caller must set it, for example from GetMax() +
			// 1.
			cmd.CommandText = "INSERT INTO LogExport(ID_Log, login, DataEstrazione, NumeroFiles, CategoriaEstratta) VALUES (@ID_Log, @login, @DataEstrazione, @NumeroFiles, @CategoriaEstratta)";
			#endregion

			return cmd;
		}
		#endregion
		#region Insert
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		#endregion
		#region GetUpdateCommand
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

			#region commandtext
			// Overwrites all columns but ID_Log, with NULL for null fields.
			cmd.CommandText = "UPDATE LogExport SET login = @login,DataEstrazione = @DataEstrazione,NumeroFiles = @NumeroFiles,CategoriaEstratta = @CategoriaEstratta WHERE ID_Log = @ID_Log";
			#endregion

			return cmd;
		}
		#endregion
		#region Update
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		#endregion
		#region GetDeleteCommand
		/// <summary>
		/// Sends only ID_Log and skips Verifica.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter par_ID_Log;

			if(_ID_Log.HasValue == false)
				par_ID_Log = new SqlParameter("@ID_Log", DBNull.Value);
            else
				par_ID_Log = new SqlParameter("@ID_Log", _ID_Log);

			par_ID_Log.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_ID_Log);

			#region commandtext
			cmd.CommandText = "DELETE LogExport WHERE ID_Log = @ID_Log";
			#endregion

			return cmd;
		}
		#endregion
		#region Delete
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion

		#region Save
		/// <summary>
		/// The result of Insert or Update is discarded, and IsNew is not changed by either.
		/// </summary>
		public void Save()
		{
			if (IsNew)
				Insert();
			else
				Update();
		}

		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
		#endregion
		#region Verifica
		/// <summary>
		/// Only login has a length limit; the numeric and date columns are not checked.
		/// </summary>
		private void Verifica()
		{
			if ((_login != null) && (_login.Length > 50))
			{
				throw new Exception("Campo login: la lunghezza eccede i 50 caratteri consentiti");
			}
		}
		#endregion
		#region GetLength
		/// <summary>
		/// Returns 50 for "login" only, case-sensitive; every other name gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "login")
			{
				return 50;
			}
			return -1;
		}
		#endregion
		#region GetMax
		/// <summary>
		/// Returns the highest ID_Log, or 0 for an empty table because of isnull.
		/// </summary>
		public static int GetMax()
		{
			string cmdSelect = " SELECT  isnull(max(ID_Log),0) AS massimo FROM  LogExport ";
			DataTable tbMax = TnetSql.ExecuteReader(cmdSelect); 
			return System.Convert.ToInt32(tbMax.Rows[0].Field<int>(0).ToString());
		}
		#endregion
		#region Tabelle Correlate
		#endregion
		
		#region Funzioni Statiche per Statistiche
		/// <summary>
		/// Builds a parameterized report joining each export to TestataProspettiva for the category
		/// description. GetLog(0, "*") returns every joined row; GetLog(3, "u1") keeps only
		/// category 3 exported by u1.
		/// </summary>
		public static System.Data.DataTable GetLog(int? par_idcategoria, string par_utente)
		{
			SqlCommand cmd = new SqlCommand();
			// The inner join drops exports whose CategoriaEstratta has no matching Codice.
			String query = " SELECT     LogExport.login as utente,  TestataProspettiva.Descrizione as Categoria, LogExport.NumeroFiles as [Numero File], LogExport.DataEstrazione as [Data Estrazione]  FROM         LogExport INNER JOIN  TestataProspettiva ON LogExport.CategoriaEstratta = TestataProspettiva.Codice ";
			// Lets each optional filter below be appended as an AND clause.
			query += " WHERE 1 = 1 ";
			if (par_idcategoria.HasValue && par_idcategoria.Value > 0)
			{
				query += " AND LogExport.CategoriaEstratta=@codCategoria ";
				cmd.Parameters.Add("@codCategoria", SqlDbType.Int).Value =  par_idcategoria;
			}
			// Empty, null or "*" (after trimming) means every user.
			if (!string.IsNullOrEmpty(par_utente) && par_utente.Trim()!="*")
			{
				query += " AND LogExport.login=@login ";
				cmd.Parameters.Add("@login", SqlDbType.NVarChar).Value = par_utente;
			}
			cmd.CommandText = query;
			return TnetSql.ExecuteReader(cmd);
		}


		/// <summary>
		/// Collects equality filters on login and category, then one condition each for date and
		/// file count, picked by the operator string. An operator outside the listed cases, or a
		/// null first value, adds no condition for that column.
		/// </summary>
		public static LogExport_Collection GetAllLog(string par_Login, int? par_idCategoria, DateTime? par_dt1, DateTime? par_dt2, string operatoreData, int? par_numFile1, int? par_numFile2, string operatoreNumFile)
		{
			LogExport_Query qry = new LogExport_Query();
			if (!string.IsNullOrEmpty(par_Login))
			{
				qry.AddWhereUguale("login", par_Login);
			}
			// Unlike GetLog, a category of 0 is still filtered on.
			if (par_idCategoria.HasValue)
			{
				qry.AddWhereUguale("CategoriaEstratta", par_idCategoria.Value);
			}
			if (par_dt1.HasValue)
			{
				switch (operatoreData)
				{
					case "=":
						qry.AddWhereUguale("DataEstrazione", par_dt1.Value);
						break;
					case "<":
						qry.AddWhereMinore("DataEstrazione", par_dt1.Value);
						break;
					case "<=":
						qry.AddWhereMinoreUguale("DataEstrazione", par_dt1.Value);
						break;
					case ">=":
						qry.AddWhereMaggioreUguale("DataEstrazione", par_dt1.Value);
						break;
					case ">":
						qry.AddWhereMaggiore("DataEstrazione", par_dt1.Value);
						break;
					case "<>":
						qry.AddWhereDiverso("DataEstrazione", par_dt1.Value);
						break;
					// "da" builds a range from the first value to the second.
					case "da":
						qry.AddWhereBetween("DataEstrazione", par_dt1.Value, par_dt2);
						break;
				}
			}
			if (par_numFile1.HasValue)
			{
				switch (operatoreNumFile)
				{
					case "=":
						qry.AddWhereUguale("NumeroFiles", par_numFile1.Value);
						break;
					case "<":
						qry.AddWhereMinore("NumeroFiles", par_numFile1.Value);
						break;
					case "<=":
						qry.AddWhereMinoreUguale("NumeroFiles", par_numFile1.Value);
						break;
					case ">=":
						qry.AddWhereMaggioreUguale("NumeroFiles", par_numFile1.Value);
						break;
					case ">":
						qry.AddWhereMaggiore("NumeroFiles", par_numFile1.Value);
						break;
					case "<>":
						qry.AddWhereDiverso("NumeroFiles", par_numFile1.Value);
						break;
					case "da":
						qry.AddWhereBetween("NumeroFiles", par_numFile1.Value, par_numFile2);
						break;
				}
			}
			LogExport_Collection dt = qry.GetCollection();
			// An empty result is replaced by a new empty collection.
			if (dt.Count > 0)
			{
				return dt;
			}
			else
			{
				return new LogExport_Collection();
			}
		}

		#endregion Funzioni Statiche per Statistiche

	}
	#region LogExport_Collection

	/// <summary>
	/// A list of LogExport records that also carries the total count for paged reads.
	/// </summary>
	[Serializable()]
	public class LogExport_Collection : System.Collections.Generic.List<LogExport>
	{
		// Variabile membro
		private int _totaleRighePerPaginazione;

		public LogExport_Collection() {}

		//propieta 

		// quando la collection è stata ottenuta con query paginata
		// contiene il numero totale di elementi che rispettano i paramentri.
		public int TotaleRighePerPaginazione
		{
			// Set by GetByDataReader from totaleRigheQuery; 0 when the query lacks that column.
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
	#region LogExport_Query

	public class LogExport_Query : EntityQuery
	{
		public LogExport_Query() {
			// Both statements select from a derived table aliased LogExport, so the outer query
			// sees the table's own name and columns.
			this.select = "SELECT * FROM (SELECT * FROM LogExport) AS LogExport";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM LogExport) AS LogExport";
			//metto in relazione la collection di colonne con i rispettivi tipi sqldbtype
			EntityQuery_ColumnSqlDbType col = new EntityQuery_ColumnSqlDbType();

			// Records each column's SqlDbType in ColumnCollectionSqldbtype for the EntityQuery
			// base.
			col.Add("ID_Log", SqlDbType.Int);
			col.Add("login", SqlDbType.NVarChar);
			col.Add("DataEstrazione", SqlDbType.DateTime);
			col.Add("NumeroFiles", SqlDbType.Int);
			col.Add("CategoriaEstratta", SqlDbType.Int);
			ColumnCollectionSqldbtype = col;
		}

		// Collection
		public LogExport_Collection GetCollection()
		{
			// Every query result is built by LogExport.GetByDataReader.
			return LogExport.GetByDataReader(GetSqlCommand());
		}
		/// <summary>
		/// TotaleRighePerPaginazione is filled only when the paged command returns
		/// totaleRigheQuery.
		/// </summary>
		public LogExport_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return LogExport.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}	
	}
	#endregion
}
