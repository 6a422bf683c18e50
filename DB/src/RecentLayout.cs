/*
 * Maps rows of the RecentLayout table to RecentLayout objects and writes them back with
 * parameterized INSERT, UPDATE and DELETE commands keyed on Utente, Ditta and Identificatico.
 * Every read ends in GetByDataReader, which opens its own connection, turns each row into an
 * object through GetByReaderRow and fills a RecentLayout_Collection. GetByPk builds its filter
 * with RecentLayout_Query and comes back the same way. Inserts and updates call Verifica before
 * AddParameters and run through TnetSql.ExecuteNonQuery. IsNew is the state that decides whether
 * Save and GetSaveCommand insert or update: it is true on construction and false for loaded rows.
 */
using System;

namespace DB{
    
    
    
  
public class RecentLayout : EntityGeneric
{
		
    
			#region attributi 
		private string _Utente;
		private string _Ditta;
		private string _Identificatico;
		private string _LayoutStr;
		/// <summary>
		/// True for objects built with new and false for those built by GetByReaderRow; Save sets
		/// it to false only after Insert returns, so a throwing Insert leaves it true.
		/// </summary>
		private bool _IsNew;

		public string Utente { get { return _Utente; } set { _Utente = value; } }
		public string Ditta { get { return _Ditta; } set { _Ditta = value; } }
		public string Identificatico { get { return _Identificatico; } set { _Identificatico = value; } }
		public string LayoutStr { get { return _LayoutStr; } set { _LayoutStr = value; } }
		public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
		#endregion

		#region costruttori
		public RecentLayout()
		{
			_IsNew = true;
		}
		

		#endregion 

		#region metodi 


		/// <summary>
		/// Builds one object from the reader's current row; a DBNull column leaves the matching
		/// property null, and a missing column makes the reader indexer throw.
		/// </summary>
		private static RecentLayout GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
		{
			RecentLayout myEntityGeneric = new RecentLayout();

			if( rd["Utente"] != System.DBNull.Value )
			{
				myEntityGeneric.Utente = Convert.ToString( rd["Utente"] );
			}

			if( rd["Ditta"] != System.DBNull.Value )
			{
				myEntityGeneric.Ditta = Convert.ToString( rd["Ditta"] );
			}

			if( rd["Identificatico"] != System.DBNull.Value )
			{
				myEntityGeneric.Identificatico = Convert.ToString( rd["Identificatico"] );
			}

			if( rd["LayoutStr"] != System.DBNull.Value )
			{
				myEntityGeneric.LayoutStr = Convert.ToString( rd["LayoutStr"] );
			}

			// Marks the row as already stored, so a later Save on it runs an UPDATE instead of an
			// INSERT.
			myEntityGeneric.IsNew = false;
			

			return myEntityGeneric;
		}

		/// <summary>
		/// Null or empty input passes back unchanged; any other value must match the
		/// TnetSql.ORDINAMENTO_COLONNE pattern, case-insensitively, or an ArgumentException is
		/// thrown before any SQL is built.
		/// </summary>
		private static string VerificaOrdine(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}
		
		public static RecentLayout_Collection GetAllCollection()
		{
			return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM RecentLayout " ));
		}

		public static RecentLayout_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The order text is put into the SQL as it stands, so VerificaOrdine is the only check
			// it gets.
			return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM RecentLayout ORDER BY " + VerificaOrdine(ColsOrder) + " "));
		}

		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM RecentLayout" );
		}

		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM RecentLayout ORDER BY " + VerificaOrdine(ColsOrder) + " ");
		}

		/// <summary>
		/// Shared reader for all collection queries: the caller's command gets a fresh connection,
		/// which is closed and disposed in finally whether reading succeeds or throws. An empty
		/// result gives an empty collection with TotaleRighePerPaginazione left at 0.
		/// </summary>
		public static RecentLayout_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{
			RecentLayout_Collection myList = new RecentLayout_Collection();
			System.Data.SqlClient.SqlConnection myConn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader rd = default(System.Data.SqlClient.SqlDataReader);
			cmd.Connection = myConn;
			myConn.Open();
			bool primaRiga = true;

			try
			{
				rd = cmd.ExecuteReader();
				while( rd.Read() )
				{
					if (primaRiga)
					{
						primaRiga = false;
						try
						{
							// Only the first row is checked for a totaleRigheQuery column; if it
							// is missing or not an int the exception is swallowed and the total
							// stays 0.
							myList.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					myList.Add(GetByReaderRow(rd));
				}
			}

			catch (System.Data.SqlClient.SqlException SqlExc)
			{
				// Errors while executing or reading are rethrown as a plain Exception with the
				// same message, keeping the original as InnerException.
				throw new Exception(SqlExc.Message,SqlExc);
			}
			catch (Exception Exc)
			{
				throw new Exception(Exc.Message,Exc);
			}
			finally
			{
				if (rd != null && rd.IsClosed == false)
				{
					rd.Close();
				}
				myConn.Close();
				myConn.Dispose();
			}

			return myList;
		}
		
		/// <summary>
		/// Filters on all three key columns and returns the first match, or null when no row
		/// matches.
		/// </summary>
		public static RecentLayout GetByPk(object par_Utente,  object par_Ditta,  object par_Identificatico)
		{
			RecentLayout_Query query = new RecentLayout_Query();

			query.AddWhereUguale("Utente", par_Utente);
			query.AddWhereUguale("Ditta", par_Ditta);
			query.AddWhereUguale("Identificatico", par_Identificatico);

			RecentLayout_Collection listaR;

			listaR = query.GetCollection();

			if (listaR.Count > 0)
			{
				return listaR[0];
			}

			return null;
			
		}

		/// <summary>
		/// Returns every row with this Identificatico across users and companies; when none match
		/// it returns null, not an empty collection.
		/// </summary>
		public static RecentLayout_Collection GetByPk(object par_Identificatico) 
		{
			RecentLayout_Query query = new RecentLayout_Query();

			query.AddWhereUguale("Identificatico", par_Identificatico);

			RecentLayout_Collection listaR;

			listaR = query.GetCollection();

			if (listaR.Count > 0)
			{
				return listaR;
			}

			return null;
			
		}
		
		/// <summary>
		/// Adds the four parameters used by both the INSERT and UPDATE texts; a null field is sent
		/// as DBNull, and the SqlDbType set on each matches the types registered in
		/// RecentLayout_Query.
		/// </summary>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter par_Utente;
			if (_Utente ==null)
				par_Utente = new System.Data.SqlClient.SqlParameter("@Utente", System.DBNull.Value);
			else
				par_Utente = new System.Data.SqlClient.SqlParameter("@Utente", _Utente);
			par_Utente.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(par_Utente);
			System.Data.SqlClient.SqlParameter par_Ditta;
			if (_Ditta ==null)
				par_Ditta = new System.Data.SqlClient.SqlParameter("@Ditta", System.DBNull.Value);
			else
				par_Ditta = new System.Data.SqlClient.SqlParameter("@Ditta", _Ditta);
			par_Ditta.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(par_Ditta);
			System.Data.SqlClient.SqlParameter par_Identificatico;
			if (_Identificatico ==null)
				par_Identificatico = new System.Data.SqlClient.SqlParameter("@Identificatico", System.DBNull.Value);
			else
				par_Identificatico = new System.Data.SqlClient.SqlParameter("@Identificatico", _Identificatico);
			par_Identificatico.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Identificatico);
			System.Data.SqlClient.SqlParameter par_LayoutStr;
			if (_LayoutStr ==null)
				par_LayoutStr = new System.Data.SqlClient.SqlParameter("@LayoutStr", System.DBNull.Value);
			else
				par_LayoutStr = new System.Data.SqlClient.SqlParameter("@LayoutStr", _LayoutStr);
			par_LayoutStr.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_LayoutStr);
			
		}
		
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			Verifica();
			System.Data.SqlClient.SqlCommand mycmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(mycmd);
			// The column list matches the parameter names AddParameters creates, so renaming one
			// side needs the other renamed too.
			mycmd.CommandText = "INSERT INTO RecentLayout(Utente, Ditta, Identificatico, LayoutStr) VALUES (@Utente, @Ditta, @Identificatico, @LayoutStr)";
			return mycmd;
		}
		
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		
		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			Verifica();
			System.Data.SqlClient.SqlCommand mycmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(mycmd);
			// Only LayoutStr is updated; the three key fields pick the row, so changing Utente,
			// Ditta or Identificatico on a loaded object makes the UPDATE aim at a different key.
			mycmd.CommandText = "UPDATE RecentLayout SET LayoutStr = @LayoutStr WHERE Utente = @Utente AND Ditta = @Ditta AND Identificatico = @Identificatico";
			return mycmd;
		}
		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		
		/// <summary>
		/// Builds only the three key parameters and does not call Verifica, so over-long key values
		/// are not rejected here.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand mycmd = new System.Data.SqlClient.SqlCommand();
			

			System.Data.SqlClient.SqlParameter par_Utente;
			if (_Utente ==null)
				par_Utente = new System.Data.SqlClient.SqlParameter("@Utente", System.DBNull.Value);
			else
				par_Utente = new System.Data.SqlClient.SqlParameter("@Utente", _Utente);
			par_Utente.SqlDbType = System.Data.SqlDbType.VarChar;
			mycmd.Parameters.Add(par_Utente);
			System.Data.SqlClient.SqlParameter par_Ditta;
			if (_Ditta ==null)
				par_Ditta = new System.Data.SqlClient.SqlParameter("@Ditta", System.DBNull.Value);
			else
				par_Ditta = new System.Data.SqlClient.SqlParameter("@Ditta", _Ditta);
			par_Ditta.SqlDbType = System.Data.SqlDbType.VarChar;
			mycmd.Parameters.Add(par_Ditta);
			System.Data.SqlClient.SqlParameter par_Identificatico;
			if (_Identificatico ==null)
				par_Identificatico = new System.Data.SqlClient.SqlParameter("@Identificatico", System.DBNull.Value);
			else
				par_Identificatico = new System.Data.SqlClient.SqlParameter("@Identificatico", _Identificatico);
			par_Identificatico.SqlDbType = System.Data.SqlDbType.NVarChar;
			mycmd.Parameters.Add(par_Identificatico);
			mycmd.CommandText = "DELETE RecentLayout WHERE Utente = @Utente AND Ditta = @Ditta AND Identificatico = @Identificatico";
			return mycmd;
		}
		
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		
		/// <summary>
		/// Chooses INSERT or UPDATE from IsNew; the integer results of Insert and Update are
		/// discarded.
		/// </summary>
		public void Save()
		{
			if ( IsNew )
			{
				Insert();
				IsNew = false;
			}
			else
			{
				Update();
			}
		}
		
		/// <summary>
		/// Builds the same command Save would run but executes nothing and leaves IsNew unchanged,
		/// so a caller that runs an insert command from here keeps getting insert commands until it
		/// sets IsNew to false.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetSaveCommand()
		{
			if ( IsNew )
			{
				return GetInsertCommand();
			}
			else
			{
				return GetUpdateCommand();
			}
		}
		
		/// <summary>
		/// Enforces maximum lengths before a write: Utente 50, Ditta 15, Identificatico 255; null
		/// or empty values skip the check and LayoutStr is never checked. For example a
		/// 16-character Ditta throws, a 15-character one passes.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(_Utente))
			{
				if (_Utente.Length > 50)
				{
					throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Ditta))
			{
				if (_Ditta.Length > 15)
				{
					throw new Exception("Campo Ditta: la lunghezza eccede i 15 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Identificatico))
			{
				if (_Identificatico.Length > 255)
				{
					throw new Exception("Campo Identificatico: la lunghezza eccede i 255 caratteri consentiti");
				}
			}
		}
		
		/// <summary>
		/// Returns the same limits Verifica enforces, 0 for LayoutStr, which has no check, and -1
		/// for any other name; matching is case-sensitive, so "ditta" gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{
 			if (campo == "Utente")
			{
				return 50;
			}
 			if (campo == "Ditta")
			{
				return 15;
			}
 			if (campo == "Identificatico")
			{
				return 255;
			}
 			if (campo == "LayoutStr")
			{
				return 0;
			}
			return -1;
		}

		#endregion
		
		#region struct
		/// <summary>
		/// Column-name constants for building filters and order strings without literal text.
		/// </summary>
		public struct Columns
		{
			public const string Utente = "Utente";
			public const string Ditta = "Ditta";
			public const string Identificatico = "Identificatico";
			public const string LayoutStr = "LayoutStr";
		}
		#endregion
	}
}
