/*
 * Maps rows of the WF_Mod_Testa_Categorie table, keyed by the integer pair wmp_CodiceWmt and
 * wmp_CodiceTp and carrying a one-character flag, to objects and back. Every read ends in
 * GetByDataReader, which opens its own connection, runs the given command and turns each row into
 * an object through GetByReaderRow. GetByPk reaches the same method through the query class.
 * Writes build parameterised commands from the shared AddParameters. Save chooses insert or update
 * from IsNew, which the constructor sets and row loading clears. The collection class carries a
 * total row count used for paging.
 */
using System;
using System.Collections.Generic;
using System.Web;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB 
{
	/// <summary>
	/// Oggetto che rappresenta la tabella WF_Mod_Testa_Categorie
	/// </summary>
	public class WF_Mod_Testa_Categorie : EntityGeneric 
	{
		#region Members
		
		/// <summary>
		/// Together with _wmp_CodiceTp this forms the key that the update and delete commands match
		/// on; a null value is sent as DBNull.
		/// </summary>
		System.Nullable<int> _wmp_CodiceWmt;
		System.Nullable<int> _wmp_CodiceTp;
		/// <summary>
		/// Limited to one character by Verifica and GetLength; the constructor defaults it to "S".
		/// </summary>
		string _wmp_flgObblig;
		/// <summary>
		/// True for objects made by the constructor and false once loaded or inserted through Save;
		/// Save uses it to choose INSERT or UPDATE.
		/// </summary>
		bool _IsNew = false;
		/// <summary>
		/// Classe che rappresenta il nome delle colonne passato al costruttore delle pagine in cui questa
		/// editor dovrà apparire
		/// </summary>
		public struct Columns
		{	
			public const string wmp_CodiceWmt = "wmp_CodiceWmt";
			public const string wmp_CodiceTp = "wmp_CodiceTp";
			public const string wmp_flgObblig = "wmp_flgObblig";
		};
		#endregion
		
		#region Definizione delle properties
	
		public System.Nullable<int> wmp_CodiceWmt
		{
			get { return _wmp_CodiceWmt; }
			set { _wmp_CodiceWmt = value; }
		}
		public System.Nullable<int> wmp_CodiceTp
		{
			get { return _wmp_CodiceTp; }
			set { _wmp_CodiceTp = value; }
		}
		public string wmp_flgObblig
		{
			get { return _wmp_flgObblig; }
			set { _wmp_flgObblig = value; }
		}

		/// <summary>
		/// Eventuali funzioni di supporto per le Properties
		/// </summary>
		#region Supporto per le properties

		public int NN_wmp_CodiceWmt
		{
			// Convert.ToInt32 on a boxed null gives 0, so a missing code reads as 0 instead of
			// failing.
			get { try { return System.Convert.ToInt32(_wmp_CodiceWmt); } catch { return 0; } }
		}
		public int NN_wmp_CodiceTp
		{
			get { try { return System.Convert.ToInt32(_wmp_CodiceTp); } catch { return 0; } }
		}
		public bool IsNew 
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

        #endregion

		#region Constructors
		/// <summary>
		/// Costruttore
		/// </summary>
		public WF_Mod_Testa_Categorie() 
		{ 
			_IsNew = true;
					_wmp_flgObblig = "S";

			
          
		}

		#endregion

		#region metodo interno  GetByReaderRow e relativa funzione di get
		/// <summary>
		/// restituisce un oggetto partendo dal datareader della select.
		/// </summary>
		static WF_Mod_Testa_Categorie GetByReaderRow(SqlDataReader rd)
		{
			// Building through the constructor means a DBNull flag column leaves the flag at its
			// default "S" rather than null.
			WF_Mod_Testa_Categorie cClass = new WF_Mod_Testa_Categorie();
			
			if (rd["wmp_CodiceWmt"] != System.DBNull.Value) cClass.wmp_CodiceWmt = System.Convert.ToInt32(rd["wmp_CodiceWmt"]);
			if (rd["wmp_CodiceTp"] != System.DBNull.Value) cClass.wmp_CodiceTp = System.Convert.ToInt32(rd["wmp_CodiceTp"]);
			if (rd["wmp_flgObblig"] != System.DBNull.Value) cClass.wmp_flgObblig = System.Convert.ToString(rd["wmp_flgObblig"]);
			// Clears the flag set by the constructor, so a later Save on a loaded row issues an
			// UPDATE.
			cClass.IsNew = false;
			return cClass;		
		}
		#endregion

		#region GetAllCollection, GetAllCollection_Ord, GetAllDatatable, GetAllDatatable_Ord

		public static WF_Mod_Testa_Categorie_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand("SELECT * FROM WF_Mod_Testa_Categorie ");
			return WF_Mod_Testa_Categorie.GetByDataReader(cmd);
		}

		public static WF_Mod_Testa_Categorie_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The column list is concatenated into the SQL text, so it goes through
			// VerificaOrdinamento first.
			SqlCommand cmd = new SqlCommand("SELECT * FROM WF_Mod_Testa_Categorie ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return WF_Mod_Testa_Categorie.GetByDataReader(cmd);
		}

		public static DataTable GetAllDatatable() 
		{
			return TnetSql.ExecuteReader("SELECT * FROM WF_Mod_Testa_Categorie");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder) 
		{
			return TnetSql.ExecuteReader("SELECT * FROM WF_Mod_Testa_Categorie ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null or empty string skips the check and is returned unchanged. Any other string
			// must match the TnetSql.ORDINAMENTO_COLONNE pattern, ignoring case, or an
			// ArgumentException is thrown.
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase)) throw new ArgumentException("Ordinamento non valido");
			return ColsOrder;
		}

		#endregion

		#region GetByReaderRow, GetByDataReader
		public static WF_Mod_Testa_Categorie_Collection GetByDataReader(SqlCommand cmd)
		{
			
			WF_Mod_Testa_Categorie_Collection cCollection = new WF_Mod_Testa_Categorie_Collection();
			// Any connection already set on cmd is replaced. The reader and connection are closed
			// in finally, so the caller gets only the filled collection.
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;	
			
			cmd.Connection = conn;
			conn.Open();

			// Only the first row is probed for a totaleRigheQuery column. When that column is
			// absent or not an int, the error is swallowed and TotaleRighePerPaginazione stays 0.
			bool pagingFieldFalg = true;
			try 
			{
				rd = cmd.ExecuteReader();
				while (rd.Read()) 
				{
				    if (pagingFieldFalg) 
				    {
					    pagingFieldFalg = false;
					    try
					    {
    						cCollection.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"];			
					    }
					    catch 
					    {
					    }
				    }
					cCollection.Add(WF_Mod_Testa_Categorie.GetByReaderRow(rd));
				}
			}
			catch (SqlException sqe) 
			{ 
				// Both handlers rethrow as a plain Exception with the same message, keeping the
				// original as the inner exception.
				throw new Exception(sqe.Message, sqe); 
			}
			catch (Exception err)
			{
				throw new Exception(err.Message, err);
			}
			finally 
			{
				// rd is still null here if ExecuteReader threw, hence the check before closing it.
				if (rd != null && !rd.IsClosed) 
					rd.Close();
				conn.Close(); 
				conn.Dispose();
			}
			return cCollection;
		}
		#endregion

		#region GetByPk

		public static WF_Mod_Testa_Categorie GetByPk(
                                                    object par_wmp_CodiceWmt, 
                                                    object par_wmp_CodiceTp
                                                    )
		{

			WF_Mod_Testa_Categorie_Query qry = new WF_Mod_Testa_Categorie_Query();
			// Each key part is added as an equality condition; the method returns the first
			// matching row or null when none matches.
			qry.AddWhereUguale("wmp_CodiceWmt", par_wmp_CodiceWmt);
			qry.AddWhereUguale("wmp_CodiceTp", par_wmp_CodiceTp);
			WF_Mod_Testa_Categorie_Collection cColl = qry.GetCollection();
			if (cColl.Count > 0) return cColl[0]; 
			else return null;
		}

		#endregion

		#region Insert, GetInsertCommand
		
		
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter par;
			
			// Null values are sent as DBNull with an explicit SqlDbType, so the parameter type
			// does not depend on the value passed.
			if (!_wmp_CodiceWmt.HasValue) par = new SqlParameter("@wmp_CodiceWmt", DBNull.Value);
			else par = new SqlParameter("@wmp_CodiceWmt", _wmp_CodiceWmt);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			
			if (!_wmp_CodiceTp.HasValue) par = new SqlParameter("@wmp_CodiceTp", DBNull.Value);
			else par = new SqlParameter("@wmp_CodiceTp", _wmp_CodiceTp);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			
			if (_wmp_flgObblig == null) par = new SqlParameter("@wmp_flgObblig", DBNull.Value);
			else par = new SqlParameter("@wmp_flgObblig", _wmp_flgObblig);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
		}
		
		/// <summary>
		/// Verifica runs before any parameter is built, so an overlong flag throws before a command
		/// exists. The command has no connection; Insert hands it to TnetSql.ExecuteNonQuery.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO WF_Mod_Testa_Categorie(wmp_CodiceWmt, wmp_CodiceTp, wmp_flgObblig) VALUES (@wmp_CodiceWmt, @wmp_CodiceTp, @wmp_flgObblig)";
			return cmd;
		}
		
		public int Insert()
		{
			SqlCommand cmd = GetInsertCommand();
			return TnetSql.ExecuteNonQuery(cmd); 
		}

		#endregion

		#region Update, GetUpdateCommand
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Only the flag is written. The two codes just locate the row, so changing either key
			// property makes the update target a different row.
			cmd.CommandText = "UPDATE WF_Mod_Testa_Categorie SET wmp_flgObblig = @wmp_flgObblig WHERE wmp_CodiceWmt = @wmp_CodiceWmt AND wmp_CodiceTp = @wmp_CodiceTp";
			return cmd;
		}
		
		public int Update()
		{
			SqlCommand cmd = GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		#endregion
	
		#region Delete, GetDeleteCommand

		/// <summary>
		/// Verifica is not called here because only the two key values are used.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter par;
			if (!_wmp_CodiceWmt.HasValue) par = new SqlParameter("@wmp_CodiceWmt", DBNull.Value);
			else par = new SqlParameter("@wmp_CodiceWmt", _wmp_CodiceWmt);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			if (!_wmp_CodiceTp.HasValue) par = new SqlParameter("@wmp_CodiceTp", DBNull.Value);
			else par = new SqlParameter("@wmp_CodiceTp", _wmp_CodiceTp);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			cmd.CommandText = "DELETE WF_Mod_Testa_Categorie WHERE wmp_CodiceWmt = @wmp_CodiceWmt AND wmp_CodiceTp = @wmp_CodiceTp";
			return cmd;
		}
		
		public int Delete()
		{
			SqlCommand cmd = GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		#endregion

		#region Save, GetSaveCommand
		/// <summary>
		/// IsNew is cleared only after Insert returns, so an insert that throws leaves the object
		/// marked new.
		/// </summary>
		public void Save()
		{
			if (IsNew)
			{
				Insert();
				IsNew = false;
			}
			else
				Update();
		}

		/// <summary>
		/// Unlike Save, this does not touch IsNew, so a caller that runs the returned insert
		/// command must clear IsNew itself.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
		#endregion

		#region Verifica
		private void Verifica()
		{
			// For example, "SN" has length 2 and throws, while null or "" passes.
			if (!string.IsNullOrEmpty(_wmp_flgObblig) && _wmp_flgObblig.Length > 1) throw new Exception(@"Campo wmp_flgObblig: la lunghezza eccede i 1 caratteri consentiti");
				
		}
		#endregion

		#region GetLength
		/// <summary>
		/// Returns 1 for wmp_flgObblig and -1 for any other name, including the two integer
		/// columns.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "wmp_flgObblig") return (1);
			
			return -1;
		}
		#endregion
	

		#region GetByPk multipla

		/// <summary>
		/// Returns every row sharing the given wmp_CodiceWmt. It returns null rather than an empty
		/// collection when nothing matches.
		/// </summary>
		public static WF_Mod_Testa_Categorie_Collection GetByPk(object par_Codicewmt)
		{

						WF_Mod_Testa_Categorie_Query qry = new WF_Mod_Testa_Categorie_Query();
			qry.AddWhereUguale("wmp_CodiceWmt", par_Codicewmt);
			WF_Mod_Testa_Categorie_Collection cColl = qry.GetCollection();
			if (cColl.Count > 0) return cColl; 
			else return null;
		}

		#endregion

		#region GetDeleteCommand

		/// <summary>
		/// Static counterpart of GetDeleteCommand that targets every row with the given
		/// wmp_CodiceWmt; a null argument is sent as DBNull.
		/// </summary>
		public static SqlCommand GetDeleteCommandByTesta(object par_CodiceWmt)
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter par;
			if (par_CodiceWmt == null) par = new SqlParameter("@wmp_CodiceWmt", DBNull.Value);
			else par = new SqlParameter("@wmp_CodiceWmt", par_CodiceWmt);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			cmd.CommandText = "DELETE WF_Mod_Testa_Categorie WHERE wmp_CodiceWmt = @wmp_CodiceWmt ";
					return cmd;
		}

		#endregion

	}

	/// <summary>
	/// Summary description for WF_Mod_Testa_Categorie_Collection.
	/// </summary>
	[Serializable()]
	public class WF_Mod_Testa_Categorie_Collection : System.Collections.Generic.List<WF_Mod_Testa_Categorie> 
	{

		#region Private members
		/// <summary>
		/// Set by GetByDataReader from the first row's totaleRigheQuery column, or left at 0 when
		/// that column is absent.
		/// </summary>
		private int _totaleRighePerPaginazione;
		#endregion

		#region costruttore
		public WF_Mod_Testa_Categorie_Collection() {}
		#endregion

		#region public methods

		public int TotaleRighePerPaginazione
		{
			get{ return _totaleRighePerPaginazione;}
			set {_totaleRighePerPaginazione = value; }
		}
		#endregion
	}
}
