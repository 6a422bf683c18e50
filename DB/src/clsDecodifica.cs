/*
 * Maps the Decodifica table, with columns Codice and Descrizione, to an object that can be read,
 * inserted, updated, deleted and saved. GetByDataReader runs a command and builds one object per
 * row through GetByReaderRow, which marks each as not new. GetByPk goes through Decodifica_Query.
 * Insert and update commands share AddParameters, and both call Verifica first to enforce the
 * 30-character limits. Save picks INSERT or UPDATE from IsNew and clears the flag after a first
 * insert. ORDER BY text supplied by callers must pass VerificaOrdinamento before it is
 * concatenated.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	#region Decodifica_Validation Class

	public class Decodifica_Validation
	{

	}
	#endregion

	#region Decodifica Class

	public class Decodifica : EntityGeneric
	{
		/// <summary>
		/// Column-name constants for building filters, as GetByPk does with Columns.Codice.
		/// </summary>
		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
		}

		#region Class Data Variables
		private string _Codice;
		private string _Descrizione;
		#endregion

		#region Public Properties
		public string Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }


		}

		/// <summary>
		/// True for objects made by the constructor and false for those read from the database;
		/// Save uses it to choose between insert and update.
		/// </summary>
		private bool _IsNew;
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		public Decodifica()
		{
			_IsNew = true;
		}

		/// <summary>
		/// Dato un oggetto SqlDataReader valorizzato, costruisce un oggetto Decodifica
		/// </summary>
		private static Decodifica GetByReaderRow(SqlDataReader rd)
		{
			Decodifica obj = new Decodifica();
			// A NULL column leaves the property null rather than an empty string.
			if (!(rd["Codice"] == System.DBNull.Value))
			{
				obj.Codice = Convert.ToString(rd["Codice"]);
			}
			if (!(rd["Descrizione"] == System.DBNull.Value))
			{
				obj.Descrizione = Convert.ToString(rd["Descrizione"]);
			}


			// Marks the object as existing, so a later Save issues an UPDATE.
			obj.IsNew = false;

			return obj;
		}

		/// <summary>
		/// Restituisce una Collection con tutti gli oggetti Decodifica
		/// </summary>
		public static Decodifica_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Decodifica "));
		}
		public static Decodifica_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// Column names cannot be passed as parameters, so the order text is checked by
			// VerificaOrdinamento and then concatenated into the SQL.
			return GetByDataReader(new SqlCommand("SELECT * FROM Decodifica ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		/// <summary>
		/// Restituisce un DataTable con tutti i record di Decodifica
		/// </summary>
		public static System.Data.DataTable GetAllDatatable()
		{
			System.Data.DataTable dt = TnetSql.ExecuteReader("SELECT * FROM Decodifica");
			return dt;
		}
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			System.Data.DataTable dt = TnetSql.ExecuteReader("SELECT * FROM Decodifica ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return dt;
		}
		/// <summary>
		/// Accetta solo nomi di colonna, virgole, spazi e parentesi quadre nell'ordinamento
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null value skips the check. Any other value must match
			// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, or an exception is thrown before
			// any SQL runs.
			if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new Exception("Ordinamento non valido");
			return ColsOrder;
		}
		/// <summary>
		/// Carica una collection di Decodifica usando il SqlCommand passato in input
		/// </summary>
		public static Decodifica_Collection GetByDataReader(SqlCommand cmd)
		{
			Decodifica_Collection coll = new Decodifica_Collection();
			// The connection opens before the try, so an Open failure is not rewrapped by the
			// catch blocks below.
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();

			// Only the first row is probed for a totaleRigheQuery column. If that column is
			// missing or not an int, the swallowed exception leaves TotaleRighePerPaginazione at
			// 0.
			bool _ChkTotRighe = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (_ChkTotRighe)
					{
						_ChkTotRighe = false;
						try
						{
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					coll.Add(GetByReaderRow(rd));
				}
				return coll;
			}
			catch (SqlException exc)
			{
				// Both handlers rethrow a plain Exception with the same message and keep the
				// original as InnerException.
				throw new Exception(exc.Message, exc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// Runs on success and on failure, so the reader and the connection are always
				// released.
				if (rd != null && rd.IsClosed == false)
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
		}

		/// <summary>
		// Carica un oggetto Decodifica usando la primary key
		/// </summary>
		public static Decodifica GetByPk(object par_Codice)
		{

			Decodifica_Query qry = new Decodifica_Query();
			// Equality filter on Codice. The first match is returned, or null when there is none.
			qry.AddWhereUguale(Decodifica.Columns.Codice, par_Codice);
			Decodifica_Collection coll = qry.GetCollection();
			if (coll.Count > 0)
			{
				return coll[0];
			}
			else
			{
				return null;
			}
		}

        private void AddParameters(SqlCommand cmd)
        {
	        SqlParameter par_Codice;
            if (_Codice == null)
            {
	            par_Codice = new SqlParameter("@Codice", System.Data.SqlDbType.VarChar);
	            par_Codice.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Codice = new SqlParameter("@Codice", System.Data.SqlDbType.VarChar);
	            par_Codice.Value = _Codice;
			}
            cmd.Parameters.Add(par_Codice);
	        SqlParameter par_Descrizione;
            if (_Descrizione == null)
            {
	            par_Descrizione = new SqlParameter("@Descrizione", System.Data.SqlDbType.VarChar);
	            par_Descrizione.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Descrizione = new SqlParameter("@Descrizione", System.Data.SqlDbType.VarChar);
	            par_Descrizione.Value = _Descrizione;
			}
            cmd.Parameters.Add(par_Descrizione);

        }


        public SqlCommand GetInsertCommand()
        {
			// Verifica throws on an over-long value before any command is built.
			Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO Decodifica(Codice, Descrizione) VALUES (@Codice, @Descrizione)";
			return cmd; 
        }


        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        public SqlCommand GetUpdateCommand()
        {
			Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Codice is only the WHERE key, so only Descrizione changes; a row whose Codice is not
            // found is left untouched, and the call returns 0.
            cmd.CommandText = "UPDATE Decodifica SET Descrizione = @Descrizione WHERE Codice = @Codice";
			return cmd; 
        }


        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
	        SqlParameter par_Codice;
            if (_Codice == null)
            {
	            par_Codice = new SqlParameter("@Codice", System.Data.SqlDbType.VarChar);
	            par_Codice.Value = System.DBNull.Value;
	        }
			else
			{
	            par_Codice = new SqlParameter("@Codice", System.Data.SqlDbType.VarChar);
	            par_Codice.Value = _Codice;
			}
            cmd.Parameters.Add(par_Codice);
            // Only @Codice is bound, and Verifica is not called for deletes.
            cmd.CommandText = "DELETE Decodifica WHERE Codice = @Codice";
			return cmd; 
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

       

        /// <summary>
        /// _IsNew is cleared only after Insert returns. If Insert throws, the object stays new and
        /// the next Save tries another INSERT.
        /// </summary>
        public void Save()
        {
            if (IsNew == true)
            {
                Insert();
                _IsNew = false;
            }
            else
            {
                Update();
            }
        }

        /// <summary>
        /// Unlike Save, this leaves IsNew unchanged even when it returns the insert command.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew == true)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }

		private void Verifica()
		{
			// Null or empty strings pass. Both limits equal the values returned by GetLength.
			if (!string.IsNullOrEmpty(_Codice) && _Codice.Length > 30)
				throw new Exception("Campo Codice: la lunghezza eccede i 30 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 30)
				throw new Exception("Campo Descrizione: la lunghezza eccede i 30 caratteri consentiti");

		}

		//restituisce la lunghezza del campo
		public static int GetLength(string campo)
		{
			// The name comparison is case-sensitive, and any unknown name gives -1.
			if (campo == "Codice") return 30;
			if (campo == "Descrizione") return 30;
			return -1;
		}

	}
	#endregion
}
