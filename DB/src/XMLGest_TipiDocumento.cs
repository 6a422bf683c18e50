/*
 * Maps rows of the XMLGest_TipiDocumento table, keyed by the pair CodiceOggetto and
 * CodTipoDocumento, to XMLGest_TipiDocumento objects and back. GetByDataReader runs a command on
 * its own connection and builds one object per row through GetByReaderRow. It also copies an
 * optional totaleRigheQuery value from the first row into the collection for paging. Writes build
 * parameterized INSERT, UPDATE or DELETE commands and run them through TnetSql.ExecuteNonQuery.
 * IsNew tells Save which of insert or update to run, and Verifica enforces the field lengths that
 * GetLength also reports.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// DataAccess is intended to encapsulate all data access functionality for the 
	/// XMLGest_TipiDocumento object
	/// </summary>
	public  class XMLGest_TipiDocumento : EntityGeneric
	{
		 #region Private members.
		/// <summary>
		/// First half of the composite key; together with _CodTipoDocumento it picks the row in
		/// update, delete and GetByPk.
		/// </summary>
		private String _CodiceOggetto;
		private String _CodTipoDocumento;
		private String _DescrizioneTipoDocumento;
		/// <summary>
		/// True for objects made by the constructor, false for objects read from the table or
		/// inserted by Save.
		/// </summary>
		private bool _IsNew;
		#endregion

		#region Public properties.
		public String CodiceOggetto
		{
			get {return _CodiceOggetto;}
			set {_CodiceOggetto = value;}
		}
		public String CodTipoDocumento
		{
			get {return _CodTipoDocumento;}
			set {_CodTipoDocumento = value;}
		}
		public String DescrizioneTipoDocumento
		{
			get {return _DescrizioneTipoDocumento;}
			set {_DescrizioneTipoDocumento = value;}
		}

		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		#region Costruttore
		/// <summary>
		/// Both key fields start null, and AddParameters would send them as SQL NULL; the
		/// description starts empty.
		/// </summary>
		public XMLGest_TipiDocumento()
		{
			_IsNew = true;
			_DescrizioneTipoDocumento = "";
		}
		#endregion


		#region GetByReaderRow
		/// <summary>
		/// GetByReaderRow is a method for taking a data base row an assigning it 
		/// to a XMLGest_TipiDocumento object
		/// </summary>
		/// <param name="rd"></param>
		/// <returns></returns>
		private static XMLGest_TipiDocumento GetByReaderRow(SqlDataReader rd)
		{
			XMLGest_TipiDocumento temp = new XMLGest_TipiDocumento();
			// NULL columns keep the constructor defaults, so a NULL description reads back as ""
			// while a NULL key field stays null.
			if (rd["CodiceOggetto"] != DBNull.Value) temp.CodiceOggetto = Convert.ToString(rd["CodiceOggetto"]);
			if (rd["CodTipoDocumento"] != DBNull.Value) temp.CodTipoDocumento = Convert.ToString(rd["CodTipoDocumento"]);
			if (rd["DescrizioneTipoDocumento"] != DBNull.Value) temp.DescrizioneTipoDocumento = Convert.ToString(rd["DescrizioneTipoDocumento"]);
			// Marks the row as already stored, so Save on it updates rather than inserts.
			temp.IsNew = false;
			return temp;
		}
		#endregion

		#region Metodi Statici (di classe)
		public static XMLGest_TipiDocumento_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_TipiDocumento "));
		}
		public static XMLGest_TipiDocumento_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ValidaOrdinamento must run before concatenation, because the ORDER BY text becomes
			// part of the SQL rather than a parameter.
			return GetByDataReader(new SqlCommand("SELECT * FROM XMLGest_TipiDocumento ORDER BY " + ValidaOrdinamento(ColsOrder) + " "));
		}
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM XMLGest_TipiDocumento");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM XMLGest_TipiDocumento ORDER BY " + ValidaOrdinamento(ColsOrder) + " ");
		}

		// ammette solo nomi di colonna, virgole, spazi e parentesi quadre nell'ordinamento
		private static string ValidaOrdinamento(string ColsOrder)
		{
			// Only non-null text is checked against the pattern; null is returned unchanged.
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase)) throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}

		/// <param name="cmd"></param>
		/// <returns></returns>
		public static XMLGest_TipiDocumento_Collection GetByDataReader(SqlCommand cmd)
		{
			XMLGest_TipiDocumento_Collection collection = new XMLGest_TipiDocumento_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			// Makes the totaleRigheQuery read happen once, on the first row only.
			bool isPrimo = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (isPrimo)
					{
						isPrimo = false;
						// If the column is absent or not an int, the error is swallowed and
						// TotaleRighePerPaginazione stays at its field default of 0; an empty
						// result also leaves it at 0.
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
				// Each failure is rethrown as a plain Exception with the same message, and the
				// original is kept as InnerException.
				throw new Exception(exc.Message,exc);
			}
			catch(Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally 
			{
				// Runs whether the loop succeeds or throws, closing the reader before the
				// connection it depends on.
				if (rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
			return collection;
		}
		#endregion

		#region Metodi Public


		/// <summary>
		/// Both key values are needed. The first matching object is returned, or null if none
		/// matches, for example when either argument matches no row.
		/// </summary>
		public static XMLGest_TipiDocumento GetByPk(Object par_CodiceOggetto, Object par_CodTipoDocumento)
		{
			XMLGest_TipiDocumento_Query qry = new XMLGest_TipiDocumento_Query();
			qry.AddWhereUguale("CodiceOggetto", par_CodiceOggetto);
			qry.AddWhereUguale("CodTipoDocumento", par_CodTipoDocumento);
			XMLGest_TipiDocumento_Collection coll = qry.GetCollection();
			if (coll.Count > 0) return coll[0];
			return null;
		}


		/// <summary>
		/// Null fields become DBNull.Value; all three parameters are typed VarChar and shared by
		/// the insert and update commands.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;
			if (_CodiceOggetto == null) param = new SqlParameter("@CodiceOggetto", DBNull.Value); else param = new SqlParameter("@CodiceOggetto", _CodiceOggetto);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_CodTipoDocumento == null) param = new SqlParameter("@CodTipoDocumento", DBNull.Value); else param = new SqlParameter("@CodTipoDocumento", _CodTipoDocumento);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_DescrizioneTipoDocumento == null) param = new SqlParameter("@DescrizioneTipoDocumento", DBNull.Value); else param = new SqlParameter("@DescrizioneTipoDocumento", _DescrizioneTipoDocumento);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
		}
		public SqlCommand GetInsertCommand()
		{
			// Length checks happen before the command exists, so an invalid object never yields a
			// command.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO XMLGest_TipiDocumento(CodiceOggetto, CodTipoDocumento, DescrizioneTipoDocumento) " +
				"VALUES (@CodiceOggetto, @CodTipoDocumento, @DescrizioneTipoDocumento)";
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
			// Only the description is updated; both key fields are used just to find the row, so a
			// changed key updates a different row or none.
			cmd.CommandText = "UPDATE XMLGest_TipiDocumento " + 
			"SET DescrizioneTipoDocumento = @DescrizioneTipoDocumento " +
				"WHERE CodiceOggetto = @CodiceOggetto AND CodTipoDocumento = @CodTipoDocumento";
			return cmd;
		}
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		public SqlCommand GetDeleteCommand()
		{
			// Delete skips Verifica and sends only the two key parameters.
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			if (_CodiceOggetto == null) param = new SqlParameter("@CodiceOggetto", DBNull.Value); else param = new SqlParameter("@CodiceOggetto", _CodiceOggetto);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_CodTipoDocumento == null) param = new SqlParameter("@CodTipoDocumento", DBNull.Value); else param = new SqlParameter("@CodTipoDocumento", _CodTipoDocumento);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			cmd.CommandText = "DELETE XMLGest_TipiDocumento " +
				"WHERE CodiceOggetto = @CodiceOggetto AND CodTipoDocumento = @CodTipoDocumento";
			return cmd;
		}
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// If Insert throws, IsNew stays true and the next Save retries the insert.
		/// </summary>
		public void Save()
		{
			// se l'arrivo è un nuovo record --> insert
			if (IsNew) { Insert(); IsNew = false; }
			// altrimenti e' un record vecchio --> update
			else Update();
		}
		/// <summary>
		/// IsNew is not cleared here, so after running the returned insert command the caller has
		/// to set IsNew to false before saving again.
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
			// Null or empty values skip the check; for example, a 6-character CodTipoDocumento
			// exceeds its limit of 5 and throws.
			if (!string.IsNullOrEmpty(_CodiceOggetto) && _CodiceOggetto.Length > 16) throw new Exception("Campo CodiceOggetto: la lunghezza eccede i 16 caratteri consentiti");
			if (!string.IsNullOrEmpty(_CodTipoDocumento) && _CodTipoDocumento.Length > 5) throw new Exception("Campo CodTipoDocumento: la lunghezza eccede i 5 caratteri consentiti");
			if (!string.IsNullOrEmpty(_DescrizioneTipoDocumento) && _DescrizioneTipoDocumento.Length > 50) throw new Exception("Campo DescrizioneTipoDocumento: la lunghezza eccede i 50 caratteri consentiti");
		}
		#endregion


		#region GetLength
		/// <param name="campo"></param>
		/// <returns></returns>
		public static int GetLength(string campo)
		{
			// Exact, case-sensitive name match; unknown names return -1. The limits are the same
			// as in Verifica.
			if (campo == "CodiceOggetto") return 16;
			if (campo == "CodTipoDocumento") return 5;
			if (campo == "DescrizioneTipoDocumento") return 50;
			return -1;
		}		
		#endregion
		 #region Columns Struct
		/// <summary>
		/// Constant column names; XMLGest_TipiDocumento_Query registers its column types with them.
		/// </summary>
		public struct Columns
		{
			public const string CodiceOggetto = "CodiceOggetto";
			public const string CodTipoDocumento = "CodTipoDocumento";
			public const string DescrizioneTipoDocumento = "DescrizioneTipoDocumento";
		}
		#endregion
	} // END class XMLGest_TipiDocumento
} //END namespace DB
