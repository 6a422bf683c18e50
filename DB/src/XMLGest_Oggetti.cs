/*
 * Maps rows of the XMLGest_Oggetti table to XMLGest_Oggetti objects and back. Reads go through
 * GetByDataReader, which opens its own connection, runs the given command and turns each row into
 * an object via GetByReaderRow. Writes build parameterized INSERT, UPDATE or DELETE commands from
 * the object's fields and pass them to TnetSql.ExecuteNonQuery. The IsNew flag links the two
 * paths: objects made by the constructor start new, objects read from the table do not, and Save
 * uses the flag to choose between insert and update. Verifica checks field lengths before insert
 * or update, using the same limits that GetLength reports.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// DataAccess is intended to encapsulate all data access functionality for the 
	/// XMLGest_Oggetti object
	/// </summary>
	public  class XMLGest_Oggetti : EntityGeneric
	{
		 #region Private members.
		/// <summary>
		/// Key column: the update and delete commands use only this value in their WHERE clause, so
		/// changing it on a loaded object makes Update and Delete target the row with the new code.
		/// </summary>
		private String _Codice;
		private String _Descrizione;
		private String _AmmetteArchAuto;
		/// <summary>
		/// Decides whether Save and GetSaveCommand insert or update; it is cleared by
		/// GetByReaderRow and by a Save that inserts.
		/// </summary>
		private bool _IsNew;
		#endregion

		#region Public properties.
		public String Codice
		{
			get {return _Codice;}
			set {_Codice = value;}
		}
		public String Descrizione
		{
			get {return _Descrizione;}
			set {_Descrizione = value;}
		}
		public String AmmetteArchAuto
		{
			get {return _AmmetteArchAuto;}
			set {_AmmetteArchAuto = value;}
		}
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		#region Costruttore
		/// <summary>
		/// A new object has Codice null, Descrizione empty and AmmetteArchAuto "N"; AddParameters
		/// sends a null Codice to the database as NULL.
		/// </summary>
		public XMLGest_Oggetti()
		{
			_IsNew = true;
			_Descrizione = "";
			_AmmetteArchAuto = "N";
		}
		#endregion


		#region GetByReaderRow
		/// <summary>
		/// GetByReaderRow is a method for taking a data base row an assigning it 
		/// to a XMLGest_Oggetti object
		/// </summary>
		/// <param name="rd"></param>
		/// <returns></returns>
		private static XMLGest_Oggetti GetByReaderRow(SqlDataReader rd)
		{
			XMLGest_Oggetti temp = new XMLGest_Oggetti();
			// A NULL column leaves the constructor default in place, so a NULL Descrizione reads
			// back as "" and a NULL AmmetteArchAuto as "N", not as null.
			if (rd["Codice"] != DBNull.Value) temp.Codice = Convert.ToString(rd["Codice"]);
			if (rd["Descrizione"] != DBNull.Value) temp.Descrizione = Convert.ToString(rd["Descrizione"]);
			if (rd["AmmetteArchAuto"] != DBNull.Value) temp.AmmetteArchAuto = Convert.ToString(rd["AmmetteArchAuto"]);
			// Marks the row as already stored, so a later Save runs an UPDATE instead of an
			// INSERT.
			temp.IsNew = false;
			return temp;
		}
		#endregion

		#region Metodi Statici (di classe)
		public static XMLGest_Oggetti_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_Oggetti "));
		}
		public static XMLGest_Oggetti_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The ORDER BY text is concatenated into the SQL, so it goes through ValidaOrdinamento
			// first, which throws ArgumentException for text the pattern rejects.
			return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_Oggetti ORDER BY " + ValidaOrdinamento(ColsOrder) + " "));
		}
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM XMLGest_Oggetti");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM XMLGest_Oggetti ORDER BY " + ValidaOrdinamento(ColsOrder) + " ");
		}

		// ammette solo nomi di colonna, virgole, spazi e parentesi quadre nell'ordinamento
		private static string ValidaOrdinamento(string ColsOrder)
		{
			// A null ColsOrder skips the pattern check and is returned as is.
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase)) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}

		/// <param name="cmd"></param>
		/// <returns></returns>
		public static XMLGest_Oggetti_Collection GetByDataReader(SqlCommand cmd)
		{
			XMLGest_Oggetti_Collection collection = new XMLGest_Oggetti_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			// Restricts the totaleRigheQuery lookup to the first row of the result.
			bool isPrimo = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (isPrimo)
					{
						isPrimo = false;
						// A missing or non-int column throws here, the exception is swallowed, and
						// TotaleRighePerPaginazione keeps the value the new collection started
						// with.
						try
						{
							// se esiste la colonna "totaleRigheQuery" --> legge il dato per determinare il totale di righe dei dati estratti
							collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch { }
					}
					collection.Add(GetByReaderRow(rd));
				}
			}
			catch(SqlException exc) 
			{
				// Both catch blocks rethrow as a plain Exception with the same message and keep
				// the original as InnerException, so callers cannot catch SqlException by type
				// here.
				throw new Exception(exc.Message,exc);
			}
			catch(Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally 
			{
				// Closes the reader if it is still open, then closes and disposes the connection
				// created for this call, on both success and failure of the read loop.
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return collection;
		}
		#endregion

		#region Metodi Public


		/// <summary>
		/// Filters on Codice through XMLGest_Oggetti_Query and returns the first object found, or
		/// null when no row matches.
		/// </summary>
		public static XMLGest_Oggetti GetByPk(Object par_Codice)
		{
			XMLGest_Oggetti_Query qry = new XMLGest_Oggetti_Query();
			qry.AddWhereUguale("Codice", par_Codice);
			XMLGest_Oggetti_Collection coll = qry.GetCollection();
			if (coll.Count > 0) return coll[0];
			return null;
		}


		/// <summary>
		/// Turns null fields into DBNull.Value so they are stored as SQL NULL. Insert and update
		/// share this method, so both commands carry all three VarChar parameters.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;
			if (_Codice == null) param = new SqlParameter("@Codice", DBNull.Value); else param = new SqlParameter("@Codice", _Codice);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_Descrizione == null) param = new SqlParameter("@Descrizione", DBNull.Value); else param = new SqlParameter("@Descrizione", _Descrizione);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_AmmetteArchAuto == null) param = new SqlParameter("@AmmetteArchAuto", DBNull.Value); else param = new SqlParameter("@AmmetteArchAuto", _AmmetteArchAuto);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
		}
		/// <summary>
		/// Verifica runs first, so an over-long field throws before any command is built.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO XMLGest_Oggetti(Codice, Descrizione, AmmetteArchAuto) " +
				"VALUES (@Codice, @Descrizione, @AmmetteArchAuto)";
			return cmd;
		}

		/// <summary>
		/// Use this method with caution, it doesn't do much checking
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
			// Codice appears only in the WHERE clause, so the update changes Descrizione and
			// AmmetteArchAuto of that row and never the code itself.
			cmd.CommandText = "UPDATE XMLGest_Oggetti " + 
			"SET Descrizione = @Descrizione," +
				"AmmetteArchAuto = @AmmetteArchAuto " +
				"WHERE Codice = @Codice";
			return cmd;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		public SqlCommand GetDeleteCommand()
		{
			// Unlike insert and update, the delete command skips Verifica and carries only
			// @Codice.
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			if (_Codice == null) param = new SqlParameter("@Codice", DBNull.Value); else param = new SqlParameter("@Codice", _Codice);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			cmd.CommandText = "DELETE XMLGest_Oggetti " +
				"WHERE Codice = @Codice";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// IsNew is cleared only after Insert returns, so if Insert throws the object stays new and
		/// the next Save tries the insert again.
		/// </summary>
		public void Save()
		{
			// se l'arrivo è un nuovo record --> insert
			if (IsNew) { Insert(); IsNew = false; }
			// altrimenti e' un record vecchio --> update
			else Update();
		}
		/// <summary>
		/// Unlike Save, this leaves IsNew unchanged; a caller that runs the returned insert command
		/// must clear IsNew, or a later Save would insert again.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			// se l'arrivo è un nuovo record --> insert
			if (IsNew) return GetInsertCommand();
			// altrimenti e' un record vecchio --> update
			else return GetUpdateCommand();
		}
		#endregion

		#region Verifica
		private void Verifica()
		{
			// Null or empty values pass; for example, a 17-character Codice fails the 16-character
			// check.
			if (!string.IsNullOrEmpty(_Codice) && _Codice.Length > 16) throw new Exception("Campo Codice: la lunghezza eccede i 16 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 100) throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_AmmetteArchAuto) && _AmmetteArchAuto.Length > 1) throw new Exception("Campo AmmetteArchAuto: la lunghezza eccede i 1 caratteri consentiti");
		}
		#endregion


		#region GetLength
		/// <param name="campo"></param>
		/// <returns></returns>
		public static int GetLength(string campo)
		{
			// Names are compared exactly and case-sensitively; any other name, such as "codice",
			// returns -1.
			if (campo == "Codice") return 16;
			if (campo == "Descrizione") return 100;
			if (campo == "AmmetteArchAuto") return 1;
			return -1;
		}		
		#endregion
		 #region Columns Struct
		/// <summary>
		/// Column-name constants that XMLGest_Oggetti_Query uses to register column types.
		/// </summary>
		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string AmmetteArchAuto = "AmmetteArchAuto";
		}
		#endregion
	} // END class XMLGest_Oggetti
} //END namespace DB
