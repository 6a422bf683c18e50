/*
 * RegolaNomeFile maps rows of the RegolaNomeFile table, keyed by the pair CodCategoria and
 * Progressivo, to objects and back. Reads go through RegolaNomeFile_Query or fixed SELECT text
 * into GetByDataReader, which builds each object with GetByReaderRow and marks it as not new.
 * Objects made with the constructor start as new, so Save chooses INSERT for them and UPDATE for
 * loaded ones. Insert and Update run Verifica before AddParameters binds all six columns. Ordering
 * text passes through VerificaOrdinamento before it is appended to SQL.
 */
using System;

namespace DB {
	public class RegolaNomeFile : EntityGeneric {
		private int? _CodCategoria;
		private int? _Progressivo;
		private string _Utilizzo;
		private string _Valore;
		private int? _NumCampo;
		private int? _Lunghezza;
		/// <summary>
		/// Set to true by the constructor and to false by GetByReaderRow; Save and GetSaveCommand
		/// read it to choose between INSERT and UPDATE.
		/// </summary>
		private bool _IsNew;

		/// <summary>
		/// Returns null, not an empty collection, when the category has no rows, so callers must
		/// check for null before iterating; rows come ordered by Progressivo.
		/// </summary>
		public static RegolaNomeFile_Collection GetByCategoria(object par_CodCategoria) {
			RegolaNomeFile_Query qry = new RegolaNomeFile_Query();
			qry.AddWhereUguale("CodCategoria", par_CodCategoria);
			qry.AddOrderBy("Progressivo");
			RegolaNomeFile_Collection coll = qry.GetCollection();
			if(coll.Count > 0) return coll;
			else return null;
		}

		#region Properties
		public int? CodCategoria {
			get { return _CodCategoria; }
			set { _CodCategoria = value; }
		}
		public int? Progressivo {
			get { return _Progressivo; }
			set { _Progressivo = value; }
		}
		public string Utilizzo {
			get { return _Utilizzo; }
			set { _Utilizzo = value; }
		}
		public string Valore {
			get { return _Valore; }
			set { _Valore = value; }
		}
		public int? NumCampo {
			get { return _NumCampo; }
			set { _NumCampo = value; }
		}
		public int? Lunghezza {
			get { return _Lunghezza; }
			set { _Lunghezza = value; }
		}
	
		/// <summary>
		/// The NN_ properties turn a null value into 0, so 0 here cannot be told apart from a
		/// missing value.
		/// </summary>
		public int NN_CodCategoria {
			get {   
				try { 
					return Convert.ToInt32(_CodCategoria); 
				} catch { 
					return 0; 
				} 
			} 
		} 
		public int NN_Progressivo {
			get {   
				try { 
					return Convert.ToInt32(_Progressivo); 
				} catch { 
					return 0; 
				} 
			} 
		} 
		public int NN_NumCampo {
			get {   
				try { 
					return Convert.ToInt32(_NumCampo); 
				} catch { 
					return 0; 
				} 
			} 
		} 
		public int NN_Lunghezza {
			get {   
				try { 
					return Convert.ToInt32(_Lunghezza); 
				} catch { 
					return 0; 
				} 
			} 
		} 

public bool IsNew {
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		public RegolaNomeFile() {
			this._IsNew = true;
		}

		/// <summary>
		/// Each of the six columns must be present in the reader, even when null; a DBNull value
		/// leaves the matching property null.
		/// </summary>
		private static RegolaNomeFile GetByReaderRow(System.Data.SqlClient.SqlDataReader rd) {
			RegolaNomeFile obj = new RegolaNomeFile();
		 if(rd["CodCategoria"] != DBNull.Value) { obj.CodCategoria = Convert.ToInt32(rd["CodCategoria"]); } 
		 if(rd["Progressivo"] != DBNull.Value) { obj.Progressivo = Convert.ToInt32(rd["Progressivo"]); } 
		 if(rd["Utilizzo"] != DBNull.Value) { obj.Utilizzo = Convert.ToString(rd["Utilizzo"]); } 
		 if(rd["Valore"] != DBNull.Value) { obj.Valore = Convert.ToString(rd["Valore"]); } 
		 if(rd["NumCampo"] != DBNull.Value) { obj.NumCampo = Convert.ToInt32(rd["NumCampo"]); } 
		 if(rd["Lunghezza"] != DBNull.Value) { obj.Lunghezza = Convert.ToInt32(rd["Lunghezza"]); } 
		 obj.IsNew = false;
		 return obj;
		}

		public static RegolaNomeFile_Collection GetAllCollection() {
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(@"SELECT * FROM RegolaNomeFile ");
			return GetByDataReader(cmd);
		}

		public static RegolaNomeFile_Collection GetAllCollection_Ord(string ColsOrder) {
			// ColsOrder is checked first and then appended to the SQL text unchanged.
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand(@"SELECT * FROM RegolaNomeFile ORDER BY " + VerificaOrdinamento(ColsOrder) + @" ");
			return GetByDataReader(cmd);
		}

		public static System.Data.DataTable GetAllDatatable() {
			return TnetSql.ExecuteReader(@"SELECT * FROM RegolaNomeFile");
		}

		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder) {
			return TnetSql.ExecuteReader(@"SELECT * FROM RegolaNomeFile ORDER BY " + VerificaOrdinamento(ColsOrder) + @" ");
		}

		/// <summary>
		/// Opens its own connection and assigns it to cmd, replacing any connection already set,
		/// and closes it before returning. Any error is rethrown as a plain Exception that keeps
		/// the message and wraps the original.
		/// </summary>
		public static RegolaNomeFile_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd) {
			RegolaNomeFile_Collection coll = new RegolaNomeFile_Collection();
			System.Data.SqlClient.SqlConnection conn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			bool primaVolta = true;
			try {
				rd = cmd.ExecuteReader();
				while(rd.Read()) {
					// Only the first row is checked for totaleRigheQuery. A missing column or a
					// value that is not an int is swallowed, leaving TotaleRighePerPaginazione at
					// its default.
					if(primaVolta) {
						primaVolta = false;
						try {
							coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						} catch {
						}
					}
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch(System.Data.SqlClient.SqlException sqlEx) {
				throw new Exception(sqlEx.Message, sqlEx);
			} 
			catch(Exception ex) {
				throw new Exception(ex.Message, ex);
			} 
			finally { 
				if(rd != null && !rd.IsClosed) rd.Close(); 
				conn.Close();
				conn.Dispose(); 
			}
			return coll;
		}

		/// <summary>
		/// Returns the first matching row or null when none matches.
		/// </summary>
		public static RegolaNomeFile GetByPk(object par_CodCategoria, object par_Progressivo) {
			RegolaNomeFile_Query qry = new RegolaNomeFile_Query();
			qry.AddWhereUguale("CodCategoria", par_CodCategoria);
			qry.AddWhereUguale("Progressivo", par_Progressivo);
			RegolaNomeFile_Collection coll = qry.GetCollection();
			if(coll.Count > 0) return coll[0];
			else return null;
		}




		/// <summary>
		/// Null properties are sent as DBNull. SqlDbType is set explicitly so that null parameters
		/// still carry a type. All six parameters are added even where the command text uses only
		/// some of them.
		/// </summary>
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd) {
			System.Data.SqlClient.SqlParameter par_CodCategoria;
			if(_CodCategoria.HasValue == false) par_CodCategoria = new System.Data.SqlClient.SqlParameter("@CodCategoria", System.DBNull.Value);
			else par_CodCategoria = new System.Data.SqlClient.SqlParameter("@CodCategoria", _CodCategoria);
			par_CodCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_CodCategoria);
			System.Data.SqlClient.SqlParameter par_Progressivo;
			if(_Progressivo.HasValue == false) par_Progressivo = new System.Data.SqlClient.SqlParameter("@Progressivo", System.DBNull.Value);
			else par_Progressivo = new System.Data.SqlClient.SqlParameter("@Progressivo", _Progressivo);
			par_Progressivo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_Progressivo);
			System.Data.SqlClient.SqlParameter par_Utilizzo;
			if(_Utilizzo == null) par_Utilizzo = new System.Data.SqlClient.SqlParameter("@Utilizzo", System.DBNull.Value);
			else par_Utilizzo = new System.Data.SqlClient.SqlParameter("@Utilizzo", _Utilizzo);
			par_Utilizzo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(par_Utilizzo);
			System.Data.SqlClient.SqlParameter par_Valore;
			if(_Valore == null) par_Valore = new System.Data.SqlClient.SqlParameter("@Valore", System.DBNull.Value);
			else par_Valore = new System.Data.SqlClient.SqlParameter("@Valore", _Valore);
			par_Valore.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(par_Valore);
			System.Data.SqlClient.SqlParameter par_NumCampo;
			if(_NumCampo.HasValue == false) par_NumCampo = new System.Data.SqlClient.SqlParameter("@NumCampo", System.DBNull.Value);
			else par_NumCampo = new System.Data.SqlClient.SqlParameter("@NumCampo", _NumCampo);
			par_NumCampo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_NumCampo);
			System.Data.SqlClient.SqlParameter par_Lunghezza;
			if(_Lunghezza.HasValue == false) par_Lunghezza = new System.Data.SqlClient.SqlParameter("@Lunghezza", System.DBNull.Value);
			else par_Lunghezza = new System.Data.SqlClient.SqlParameter("@Lunghezza", _Lunghezza);
			par_Lunghezza.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_Lunghezza);
		}

		/// <summary>
		/// Verifica runs before any parameter is built, so an overlong Utilizzo or Valore throws
		/// and no command is returned.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetInsertCommand() {
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = @"INSERT INTO RegolaNomeFile(CodCategoria, Progressivo, Utilizzo, Valore, NumCampo, Lunghezza) VALUES (@CodCategoria, @Progressivo, @Utilizzo, @Valore, @NumCampo, @Lunghezza)";
			return cmd;
		}

		public int Insert() {
			System.Data.SqlClient.SqlCommand cmd = GetInsertCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		public System.Data.SqlClient.SqlCommand GetUpdateCommand() {
			Verifica();
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			AddParameters(cmd);
			// The WHERE clause uses the current key values. If CodCategoria or Progressivo is
			// changed on a loaded object, this targets the row with the new key, not the row it
			// was read from.
			cmd.CommandText = @"UPDATE RegolaNomeFile SET Utilizzo = @Utilizzo,Valore = @Valore,NumCampo = @NumCampo,Lunghezza = @Lunghezza WHERE CodCategoria = @CodCategoria AND Progressivo = @Progressivo";
			return cmd;
		}

		public int Update() {
			System.Data.SqlClient.SqlCommand cmd = GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		/// <summary>
		/// No Verifica here: only the two key columns are sent, and a null key becomes DBNull.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommand() {
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			System.Data.SqlClient.SqlParameter par_CodCategoria;
			if(_CodCategoria.HasValue == false) par_CodCategoria = new System.Data.SqlClient.SqlParameter("@CodCategoria", System.DBNull.Value);
			else par_CodCategoria = new System.Data.SqlClient.SqlParameter("@CodCategoria", _CodCategoria);
			par_CodCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_CodCategoria);
			System.Data.SqlClient.SqlParameter par_Progressivo;
			if(_Progressivo.HasValue == false) par_Progressivo = new System.Data.SqlClient.SqlParameter("@Progressivo", System.DBNull.Value);
			else par_Progressivo = new System.Data.SqlClient.SqlParameter("@Progressivo", _Progressivo);
			par_Progressivo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_Progressivo);
			cmd.CommandText = @"DELETE RegolaNomeFile WHERE CodCategoria = @CodCategoria AND Progressivo = @Progressivo";
			return cmd;
		}

		public int Delete() {
			System.Data.SqlClient.SqlCommand cmd = GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}

		/// <summary>
		/// IsNew is not changed here, and the affected row count is dropped. A second Save on the
		/// same new object issues another INSERT.
		/// </summary>
		public void Save() {
			if (this.IsNew == true) {
				this.Insert();
			}
			else {
				this.Update();
			}
		}

		/// <summary>
		/// Makes the same insert-or-update choice as Save but returns the command without running
		/// it, so the caller must supply a connection and execute it.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetSaveCommand() { 
			if(this.IsNew) return GetInsertCommand(); 
			else return GetUpdateCommand();
		}

 		/// <summary>
 		/// Null or empty strings pass. For example, Utilizzo "ABCDE" has length 5, which exceeds 4,
 		/// and throws. NumCampo and Lunghezza are not checked.
 		/// </summary>
 		private void Verifica() {
			if(!String.IsNullOrEmpty(_Utilizzo) && _Utilizzo.Length > 4) 
				throw new Exception("Campo Utilizzo: la lunghezza eccede i 4 caratteri consentiti");
			if(!String.IsNullOrEmpty(_Valore) && _Valore.Length > 200) 
				throw new Exception("Campo Valore: la lunghezza eccede i 200 caratteri consentiti");
		}
		#region Static Methods
		/// <summary>
		/// Matches the name exactly, case-sensitive. It returns -1 for the integer columns and for
		/// any unknown name.
		/// </summary>
		public static int GetLength(string campo) {
			if (campo == "Utilizzo") return 4;
			if (campo == "Valore") return 200;
			return -1;
		}

		/// <summary>
		/// Each comma-separated part must be a known column name, optionally in brackets, followed
		/// by an optional ASC or DESC in any case. For example, "Progressivo desc, [Valore]" passes
		/// and is returned as given. "Valore," fails because its empty part has zero tokens, and
		/// "Valore ASC x" fails with three tokens. A null or empty ColsOrder throws.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder) {
			string[] colonne = { Columns.CodCategoria, Columns.Progressivo, Columns.Utilizzo, Columns.Valore, Columns.NumCampo, Columns.Lunghezza };
			if(String.IsNullOrEmpty(ColsOrder))
				throw new ArgumentException("Ordinamento non valido");
			foreach(string parte in ColsOrder.Split(',')) {
				string[] tokens = parte.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
				if(tokens.Length < 1 || tokens.Length > 2)
					throw new ArgumentException("Ordinamento non valido");
				string colonna = tokens[0].Trim('[', ']');
				bool trovata = false;
				foreach(string nome in colonne) {
					if(String.Equals(nome, colonna, StringComparison.OrdinalIgnoreCase)) trovata = true;
				}
				if(!trovata)
					throw new ArgumentException("Ordinamento non valido");
				if(tokens.Length == 2 && !String.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase) && !String.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase))
					throw new ArgumentException("Ordinamento non valido");
			}
			return ColsOrder;
		}

		#endregion
		#region Structs
		/// <summary>
		/// These constants are the list of names that VerificaOrdinamento accepts for ordering.
		/// </summary>
		public struct Columns {
			public const string CodCategoria = "CodCategoria";
			public const string Progressivo = "Progressivo";
			public const string Utilizzo = "Utilizzo";
			public const string Valore = "Valore";
			public const string NumCampo = "NumCampo";
			public const string Lunghezza = "Lunghezza";
		}
		
		#endregion
	}
}
