/*
 * Maps rows of the CampiTabella table, keyed by CodTabella and CodCampo, to CampiTabella objects
 * and back. Reads go through GetByDataReader, which opens its own connection and turns each row
 * into an entity through GetByReaderRow. The finder methods either build a CampiTabella_Query or
 * write raw SQL, and both paths end in GetByDataReader. Writes build their commands from the
 * private fields through AddParameters, after Verifica has checked string lengths. Save chooses
 * insert or update from the IsNew flag, which is true for constructed entities and false for
 * loaded ones. Many finders return null when nothing matches, while GetByDataReader and the
 * methods that return its result directly give an empty collection.
 */
using System;
using System.Data.SqlClient;
using System.Data;
using System.Xml.Serialization;


namespace DB {
	/// <summary>
	/// One CampiTabella row. CodTabella plus CodCampo act as the key in the UPDATE and DELETE WHERE
	/// clauses. The single-character flags use "S" and "N" both in the constructor defaults and in
	/// the raw SQL finders.
	/// </summary>
	public class CampiTabella : EntityGeneric {
        #region Struttura delle colonne

        /// <summary>
        /// These names are also the whitelist that VerificaOrdinamento checks ORDER BY input
        /// against, so renaming one here changes which sorts are accepted.
        /// </summary>
        public struct Columns {
			public const string CodTabella = "CodTabella";
			public const string CodCampo = "CodCampo";
			public const string Posizione = "Posizione";
			public const string Nome = "Nome";
			public const string Tipo = "Tipo";
			public const string Lunghezza = "Lunghezza";
			public const string ChiavePrimaria = "ChiavePrimaria";
			public const string ValDefault = "ValDefault";
			public const string Univoco = "Univoco";
			public const string Obbligatorio = "Obbligatorio";
			public const string Visibile = "Visibile";
			public const string Autoincrementante = "Autoincrementante";
			public const string Metadato = "Metadato";
			public const string CampoOggettoBus = "CampoOggettoBus";
		}
		#endregion

		#region Dati

		/// <summary>
		/// AddParameters and Verifica read these backing fields directly. A null number or null
		/// string is written to the database as DBNull.
		/// </summary>
		private int? _CodTabella;
		private int? _CodCampo;
		private int? _Posizione;
		private string _Nome;
		private string _Tipo;
		private short? _Lunghezza;
		private string _ChiavePrimaria;
		private string _ValDefault;
		private string _Univoco;
		private string _Obbligatorio;
		private string _Visibile;
		private string _Autoincrementante;
		private string _Metadato;
		private string _CampoOggettoBus;
		private bool _IsNew;

		#endregion

		#region Propietà

		public int? CodTabella {
			get { return _CodTabella; }
			set { _CodTabella = value; }
			}
			
		public int? CodCampo {
			get { return _CodCampo; }
			set { _CodCampo = value; }
			}
			
		public int? Posizione {
			get { return _Posizione; }
			set { _Posizione = value; }
			}
			
		public string Nome {
			get { return _Nome; }
			set { _Nome = value; }
			}
			
		public string Tipo {
			get { return _Tipo; }
			set { _Tipo = value; }
			}
			
		public short? Lunghezza {
			get { return _Lunghezza; }
			set { _Lunghezza = value; }
			}
			
		public string ChiavePrimaria {
			get { return _ChiavePrimaria; }
			set { _ChiavePrimaria = value; }
			}
			
		public string ValDefault {
			get { return _ValDefault; }
			set { _ValDefault = value; }
			}
			
		public string Univoco {
			get { return _Univoco; }
			set { _Univoco = value; }
			}
			
		public string Obbligatorio {
			get { return _Obbligatorio; }
			set { _Obbligatorio = value; }
			}
			
		public string Visibile {
			get { return _Visibile; }
			set { _Visibile = value; }
			}
			
		public string Autoincrementante {
			get { return _Autoincrementante; }
			set { _Autoincrementante = value; }
			}
			
		public string Metadato {
			get { return _Metadato; }
			set { _Metadato = value; }
			}
			
		public string CampoOggettoBus {
			get { return _CampoOggettoBus; }
			set { _CampoOggettoBus = value; }
			}
			
		/// <summary>
		/// Convert.ToInt32 on a null int? gives 0, so a missing CodTabella reads as 0. The other
		/// NN_ properties below work the same way.
		/// </summary>
		public int NN_CodTabella {
			get {
				try { 
					return Convert.ToInt32(_CodTabella);
				} catch {
				return 0;
				}
			}
		}
		public int NN_CodCampo {
			get {
				try { 
					return Convert.ToInt32(_CodCampo);
				} catch {
				return 0;
				}
			}
		}
		public int NN_Posizione {
			get {
				try { 
					return Convert.ToInt32(_Posizione);
				} catch {
				return 0;
				}
			}
		}
		public short NN_Lunghezza {
			get {
				try { 
					return Convert.ToInt16(_Lunghezza);
				} catch {
				return 0;
				}
			}
		}
		 /// <summary>
		 /// Stays true until Save inserts the entity or GetByReaderRow loads it. Save uses it to
		 /// choose between INSERT and UPDATE.
		 /// </summary>
		 public bool IsNew {
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		 /// <summary>
		 /// The defaults keep every flag non-null: Tipo is "A", Visibile is "S", the other flags
		 /// are "N", and Lunghezza and Posizione are 0. Metadato, CodTabella and CodCampo stay
		 /// null, so if they are never set they are written as NULL.
		 /// </summary>
		 public CampiTabella() {
			 IsNew = true;
			 _Posizione = 0;
			 _Nome = "";
			 _Tipo = "A";
			 _Lunghezza = Convert.ToInt16(0);
			 _ChiavePrimaria = "N";
			 _ValDefault = "";
			 _Univoco = "N";
			 _Obbligatorio = "N";
			 _Visibile = "S";
			 _Autoincrementante = "N";
			 _CampoOggettoBus = "";
		}
		#endregion

		#region Metodi
		
		/// <summary>
		/// Starts from a constructed entity, so a DBNull column keeps its constructor default
		/// rather than becoming null. For example, a row with NULL Tipo yields Tipo "A", while a
		/// NULL Metadato stays null. The reader must expose every column named here, because
		/// indexing a SqlDataReader by a missing name throws.
		/// </summary>
		private static CampiTabella GetByReaderRow(SqlDataReader rd) {
			CampiTabella entity = new CampiTabella();
			if (rd["CodTabella"] != DBNull.Value) 
				entity.CodTabella = Convert.ToInt32(rd["CodTabella"]);
			if (rd["CodCampo"] != DBNull.Value) 
				entity.CodCampo = Convert.ToInt32(rd["CodCampo"]);
			if (rd["Posizione"] != DBNull.Value) 
				entity.Posizione = Convert.ToInt32(rd["Posizione"]);
			if (rd["Nome"] != DBNull.Value) 
				entity.Nome = Convert.ToString(rd["Nome"]);
			if (rd["Tipo"] != DBNull.Value) 
				entity.Tipo = Convert.ToString(rd["Tipo"]);
			if (rd["Lunghezza"] != DBNull.Value) 
				entity.Lunghezza = Convert.ToInt16(rd["Lunghezza"]);
			if (rd["ChiavePrimaria"] != DBNull.Value) 
				entity.ChiavePrimaria = Convert.ToString(rd["ChiavePrimaria"]);
			if (rd["ValDefault"] != DBNull.Value) 
				entity.ValDefault = Convert.ToString(rd["ValDefault"]);
			if (rd["Univoco"] != DBNull.Value) 
				entity.Univoco = Convert.ToString(rd["Univoco"]);
			if (rd["Obbligatorio"] != DBNull.Value) 
				entity.Obbligatorio = Convert.ToString(rd["Obbligatorio"]);
			if (rd["Visibile"] != DBNull.Value) 
				entity.Visibile = Convert.ToString(rd["Visibile"]);
			if (rd["Autoincrementante"] != DBNull.Value) 
				entity.Autoincrementante = Convert.ToString(rd["Autoincrementante"]);
			if (rd["Metadato"] != DBNull.Value) 
				entity.Metadato = Convert.ToString(rd["Metadato"]);
			if (rd["CampoOggettoBus"] != DBNull.Value) 
				entity.CampoOggettoBus = Convert.ToString(rd["CampoOggettoBus"]);
			// Marks the row as already stored, so a later Save issues an UPDATE rather than a
			// second INSERT.
			entity.IsNew = false;
			return entity;
		}

		/// <summary>
		/// Get all record from CampiTabella
		/// </summary>
		public static CampiTabella_Collection GetAllCollection() {
			// There is no ORDER BY, so rows come back in whatever order the server returns them.
			return GetByDataReader(new SqlCommand("SELECT * FROM CampiTabella "));
		}
		/// <summary>
		/// Get all record from CampiTabella
		/// </summary>
		public static CampiTabella_Collection GetAllCollection_Ord(string ColsOrder) {
			// VerificaOrdinamento validates the order text, which is then appended exactly as
			// given, including any brackets and ASC/DESC.
			return GetByDataReader(new SqlCommand("SELECT * FROM CampiTabella ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		/// <summary>
		/// Get all record from CampiTabella
		/// </summary>
		public static DataTable GetAllDatatable() {
			// Returns a raw DataTable from TnetSql rather than entities, so no constructor
			// defaults or IsNew flag are applied.
			return TnetSql.ExecuteReader( "SELECT * FROM CampiTabella");
		}
		/// <summary>
		/// Get all record from CampiTabella
		/// </summary>
		public static DataTable GetAllDatatable_Ord(string ColsOrder) {
			return TnetSql.ExecuteReader("SELECT * FROM CampiTabella ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		/// <summary>
		/// Accepts a comma-separated list in which each item is a known column name, optionally in
		/// square brackets, optionally followed by ASC or DESC, all case-insensitive. For example,
		/// "posizione desc, [Nome]" passes and is returned unchanged. "Nome," fails because the
		/// empty part after the comma has no tokens, and "Nome DESC X" fails because it has three
		/// tokens. Every failure throws ArgumentException.
		/// </summary>
		private static string VerificaOrdinamento(string colsOrder) {
			string[] colonne = { Columns.CodTabella, Columns.CodCampo, Columns.Posizione, Columns.Nome, Columns.Tipo, Columns.Lunghezza, Columns.ChiavePrimaria, Columns.ValDefault, Columns.Univoco, Columns.Obbligatorio, Columns.Visibile, Columns.Autoincrementante, Columns.Metadato, Columns.CampoOggettoBus };
			if (string.IsNullOrWhiteSpace(colsOrder))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			foreach (string parte in colsOrder.Split(',')) {
				string[] token = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				if (token.Length < 1 || token.Length > 2)
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
				string col = token[0];
				// The length check above 2 leaves "[]" untouched, so it matches no column and is
				// rejected.
				if (col.Length > 2 && col.StartsWith("[") && col.EndsWith("]"))
					col = col.Substring(1, col.Length - 2);
				bool trovata = false;
				foreach (string c in colonne)
					if (string.Equals(c, col, StringComparison.OrdinalIgnoreCase)) { trovata = true; break; }
				if (!trovata || (token.Length == 2 && !string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) && !string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase)))
					throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			// Once every part has passed, the input string is returned as it came rather than
			// rebuilt.
			return colsOrder;
		}
		/// <summary>
		/// Get record from CampiTabella from a given Command
		/// </summary>
		public static CampiTabella_Collection GetByDataReader(SqlCommand cmd) {
			// Runs any SELECT on a fresh connection built from TnetSql.ConnectionString, replacing
			// whatever connection the command already had. Each row is mapped with GetByReaderRow,
			// and an empty collection comes back when there are no rows.
			CampiTabella_Collection entities = new CampiTabella_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			// The connection is opened before the try block, so a failure to open reaches the
			// caller as the original exception, not the wrapped one.
			conn.Open();
			bool cont = true;
			
			try {
				rd = cmd.ExecuteReader();
				while (rd.Read()) {
					// The total row count is read only from the first row. When the result has no
					// totaleRigheQuery column, or its value is not an int, the lookup throws and
					// the error is swallowed, leaving TotaleRighePerPaginazione at 0.
					if (cont) {
						cont = false;
						try{
						entities.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}catch{}
					}
					entities.Add(GetByReaderRow(rd));
				}
			} catch (SqlException E) {
				// Both catch blocks rethrow a plain Exception with the same message and keep the
				// original as InnerException.
				throw new Exception(E.Message, E);
			} catch (Exception E) {
				throw new Exception(E.Message, E);
			} finally {
				// Closes the reader and the connection on every path, including when mapping a row
				// throws.
				if (rd != null && !rd.IsClosed) 	rd.Close();
				
				conn.Close();
				conn.Dispose();
			}
			return entities;
		}
		/// <summary>
		/// Get records from CampiTabella by primary key
		/// </summary>
		public static CampiTabella GetByPk(object par_CodTabella, object par_CodCampo) {
		
			// Both key parts become conditions on a CampiTabella_Query. The first row returned is
			// used, or null if there is none.
			DB.CampiTabella_Query myQry = new DB.CampiTabella_Query();

			 myQry.AddWhereUguale("CodTabella", par_CodTabella);
			 myQry.AddWhereUguale("CodCampo", par_CodCampo);

			DB.CampiTabella_Collection coll = myQry.GetCollection();
			
			if (coll.Count > 0) return coll[0];

			return null;
		}

		#endregion
		
		#region CommandBuilder

		private void AddParameters (SqlCommand cmd) {
			SqlParameter param;
			if (! _CodTabella.HasValue) 
				param = new SqlParameter("@CodTabella", DBNull.Value);
			else param = new SqlParameter("@CodTabella", _CodTabella);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (! _CodCampo.HasValue) 
				param = new SqlParameter("@CodCampo", DBNull.Value);
			else param = new SqlParameter("@CodCampo", _CodCampo);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (! _Posizione.HasValue) 
				param = new SqlParameter("@Posizione", DBNull.Value);
			else param = new SqlParameter("@Posizione", _Posizione);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (_Nome == null)
				param = new SqlParameter("@Nome", DBNull.Value);
			else param = new SqlParameter("@Nome", _Nome);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_Tipo == null)
				param = new SqlParameter("@Tipo", DBNull.Value);
			else param = new SqlParameter("@Tipo", _Tipo);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (! _Lunghezza.HasValue) 
				param = new SqlParameter("@Lunghezza", DBNull.Value);
			else param = new SqlParameter("@Lunghezza", _Lunghezza);
			param.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(param);
			if (_ChiavePrimaria == null)
				param = new SqlParameter("@ChiavePrimaria", DBNull.Value);
			else param = new SqlParameter("@ChiavePrimaria", _ChiavePrimaria);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_ValDefault == null)
				param = new SqlParameter("@ValDefault", DBNull.Value);
			else param = new SqlParameter("@ValDefault", _ValDefault);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_Univoco == null)
				param = new SqlParameter("@Univoco", DBNull.Value);
			else param = new SqlParameter("@Univoco", _Univoco);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_Obbligatorio == null)
				param = new SqlParameter("@Obbligatorio", DBNull.Value);
			else param = new SqlParameter("@Obbligatorio", _Obbligatorio);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_Visibile == null)
				param = new SqlParameter("@Visibile", DBNull.Value);
			else param = new SqlParameter("@Visibile", _Visibile);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_Autoincrementante == null)
				param = new SqlParameter("@Autoincrementante", DBNull.Value);
			else param = new SqlParameter("@Autoincrementante", _Autoincrementante);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_Metadato == null)
				param = new SqlParameter("@Metadato", DBNull.Value);
			else param = new SqlParameter("@Metadato", _Metadato);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
			if (_CampoOggettoBus == null)
				param = new SqlParameter("@CampoOggettoBus", DBNull.Value);
			else param = new SqlParameter("@CampoOggettoBus", _CampoOggettoBus);
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);
		}
		/// <summary>
		/// Get Insert Command.
		/// </summary>
		public SqlCommand GetInsertCommand() {
			// Runs before any parameter is built, so an overlong string throws before a command
			// exists.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// The command is returned without a connection. Insert passes it to
			// TnetSql.ExecuteNonQuery, while callers of GetSaveCommand execute it themselves.
			cmd.CommandText = "INSERT INTO CampiTabella(CodTabella, CodCampo, Posizione, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, Univoco, Obbligatorio, Visibile, Autoincrementante, Metadato, CampoOggettoBus) VALUES (@CodTabella, @CodCampo, @Posizione, @Nome, @Tipo, @Lunghezza, @ChiavePrimaria, @ValDefault, @Univoco, @Obbligatorio, @Visibile, @Autoincrementante, @Metadato, @CampoOggettoBus)";
			return cmd;
		}
		/// <summary>
		/// Insert CampiTabella
		/// </summary>
		public int Insert() {
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
			
		}
		/// <summary>
		/// Get Update Command.
		/// </summary>
		public SqlCommand GetUpdateCommand() {
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Rewrites every non-key column from the entity, so fields that were never changed are
			// written back with their current values, including constructor defaults.
			cmd.CommandText = "UPDATE CampiTabella SET Posizione = @Posizione,Nome = @Nome,Tipo = @Tipo,Lunghezza = @Lunghezza,ChiavePrimaria = @ChiavePrimaria,ValDefault = @ValDefault,Univoco = @Univoco,Obbligatorio = @Obbligatorio,Visibile = @Visibile,Autoincrementante = @Autoincrementante,Metadato = @Metadato,CampoOggettoBus = @CampoOggettoBus WHERE CodTabella = @CodTabella AND CodCampo = @CodCampo";
			return cmd;
		}
		/// <summary>
		/// Update CampiTabella.
		/// </summary>
		public int Update() {
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
			
		}
		/// <summary>
		/// Builds only the two key parameters and skips Verifica, because no other column is sent.
		/// Deleting leaves IsNew unchanged.
		/// </summary>
		public SqlCommand GetDeleteCommand() {
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			if (! _CodTabella.HasValue) 
				param = new SqlParameter("@CodTabella", DBNull.Value);
			else param = new SqlParameter("@CodTabella", _CodTabella);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			if (! _CodCampo.HasValue) 
				param = new SqlParameter("@CodCampo", DBNull.Value);
			else param = new SqlParameter("@CodCampo", _CodCampo);
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);
			cmd.CommandText = "DELETE CampiTabella WHERE CodTabella = @CodTabella AND CodCampo = @CodCampo";
			return cmd;
		}
		/// <summary>
		/// Delete CampiTabella.
		/// </summary>
		public int Delete()	 {
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
			
		}
		/// <summary>
		/// Save CampiTabella.
		/// </summary>
		public void Save() {
			// IsNew is cleared only after Insert returns, so a failed insert leaves the entity
			// marked new and a retry inserts again.
			if (IsNew) { Insert(); IsNew = false; }
			else Update();
		}
		/// <summary>
		/// Get Save Command.
		/// </summary>
		public SqlCommand GetSaveCommand() {
			// Unlike Save, this leaves IsNew unchanged. After running an insert command, the
			// caller must clear IsNew, or the next Save inserts again.
			if (IsNew) return GetInsertCommand();
			else return GetUpdateCommand();
		}
		/// <summary>
		/// Checks string lengths against the same limits that GetLength reports. Null and empty
		/// strings pass, and numeric fields are not checked. It throws a plain Exception naming the
		/// first overlong field, so a 101-character Nome fails before Tipo is examined.
		/// </summary>
		private void Verifica() {
			if (!string.IsNullOrEmpty(_Nome) && _Nome.Length>100)
				throw new Exception("Campo Nome: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Tipo) && _Tipo.Length>1)
				throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_ChiavePrimaria) && _ChiavePrimaria.Length>1)
				throw new Exception("Campo ChiavePrimaria: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_ValDefault) && _ValDefault.Length>4000)
				throw new Exception("Campo ValDefault: la lunghezza eccede i 4000 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Univoco) && _Univoco.Length>1)
				throw new Exception("Campo Univoco: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Obbligatorio) && _Obbligatorio.Length>1)
				throw new Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Visibile) && _Visibile.Length>1)
				throw new Exception("Campo Visibile: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Autoincrementante) && _Autoincrementante.Length>1)
				throw new Exception("Campo Autoincrementante: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Metadato) && _Metadato.Length>100)
				throw new Exception("Campo Metadato: la lunghezza eccede i 100 caratteri consentiti");
			if (!string.IsNullOrEmpty(_CampoOggettoBus) && _CampoOggettoBus.Length>50)
				throw new Exception("Campo CampoOggettoBus: la lunghezza eccede i 50 caratteri consentiti");
	}
		/// <summary>
		/// Uses an exact, case-sensitive match on the column name. Numeric columns and unknown
		/// names return -1; for example, both "nome" and "Posizione" give -1.
		/// </summary>
		public static int GetLength(string campo) {
			if (campo == "Nome")
				return 100;
			if (campo == "Tipo")
				return 1;
			if (campo == "ChiavePrimaria")
				return 1;
			if (campo == "ValDefault")
				return 4000;
			if (campo == "Univoco")
				return 1;
			if (campo == "Obbligatorio")
				return 1;
			if (campo == "Visibile")
				return 1;
			if (campo == "Autoincrementante")
				return 1;
			if (campo == "Metadato")
				return 100;
			if (campo == "CampoOggettoBus")
				return 50;
			return -1;
		}


        /// <summary>
        /// Returns the first field of the table that has ChiavePrimaria "S" and a Nome other than
        /// "CodiceDitta". No ordering is added, so when several fields qualify, this code does not
        /// fix which one comes back. A null or "0" code adds no condition at all, and the first row
        /// of the whole table is returned.
        /// </summary>
        public static CampiTabella GetCampoKeyTabella(object par_CodTabella)
        {

            DB.CampiTabella_Query myQry = new DB.CampiTabella_Query();
            if (par_CodTabella != null && !par_CodTabella.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("CodTabella", par_CodTabella);
                myQry.AddWhereUguale("ChiavePrimaria", "S");
                myQry.AddWhereDiverso("Nome", "CodiceDitta");
            }
            DB.CampiTabella_Collection coll = myQry.GetCollection();

            if (coll.Count > 0) return coll[0];

            return null;
        }


        /// <summary>
        /// Returns the fields of one table whose CampoOggettoBus is both non-null and non-empty,
        /// ordered by Posizione, or null when none match. A null or "0" code drops every condition
        /// and the ordering, so all rows are returned.
        /// </summary>
        public static CampiTabella_Collection GetByCodiceMultifile(object par_CodTabella)
        {

            DB.CampiTabella_Query myQry = new DB.CampiTabella_Query();
            if (par_CodTabella != null && !par_CodTabella.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("CodTabella", par_CodTabella);
                myQry.AddWhereIsNotNull("CampoOggettoBus");
                myQry.AddWhereDiverso("CampoOggettoBus", "");
                myQry.AddOrderBy("Posizione");
            }
            DB.CampiTabella_Collection coll = myQry.GetCollection();

            if (coll.Count > 0) return coll;

            return null;
        }


        /// <summary>
        /// Returns all fields of one table ordered by Posizione, or null when there are none. A
        /// null or "0" code returns every row with no ordering.
        /// </summary>
        public static CampiTabella_Collection GetByCodice(object  par_CodTabella)
        {

            DB.CampiTabella_Query myQry = new DB.CampiTabella_Query();
            if (par_CodTabella != null && !par_CodTabella.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("CodTabella", par_CodTabella);
                myQry.AddOrderBy("Posizione");
            }
            DB.CampiTabella_Collection coll = myQry.GetCollection();

            if (coll.Count > 0) return coll;

            return null;
        }
        /// <summary>
        /// Each argument is applied only when it is non-null and not "0", so passing 0 widens the
        /// search. For example, (5, 0) returns the first field of table 5, and (0, 0) returns the
        /// first row overall.
        /// </summary>
        public static CampiTabella GetByCodiceNumCampo(object par_CodTabella,object par_CodCampo)
        {

            DB.CampiTabella_Query myQry = new DB.CampiTabella_Query();
            if (par_CodTabella != null && !par_CodTabella.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("CodTabella", par_CodTabella);
            }
            if (par_CodCampo != null && !par_CodCampo.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("CodCampo", par_CodCampo);
            }
            DB.CampiTabella_Collection coll = myQry.GetCollection();

            if (coll.Count > 0) return coll[0];

            return null;
        }

        /// <summary>
        /// The name is skipped when it is null or its text is "0", and in that case the first field
        /// of the table is returned.
        /// </summary>
        public static CampiTabella GetByCodiceNomeCampo(object par_CodTabella, object par_NomeCampo)
        {

            DB.CampiTabella_Query myQry = new DB.CampiTabella_Query();
            if (par_CodTabella != null && !par_CodTabella.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("CodTabella", par_CodTabella);
            }
            if (par_NomeCampo != null && !par_NomeCampo.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("Nome", par_NomeCampo);
            }
            DB.CampiTabella_Collection coll = myQry.GetCollection();

            if (coll.Count > 0) return coll[0];

            return null;
        }



        /// <summary>
        /// Filters the same way as GetByCodiceNumCampo, including the wider search when an argument
        /// is 0 or null.
        /// </summary>
        public static CampiTabella GetByCodiceTabellaCodiceCampo(object par_CodTabella,object par_CodCampo)
        {

            DB.CampiTabella_Query myQry = new DB.CampiTabella_Query();

            if (par_CodTabella != null && !par_CodTabella.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("CodTabella", par_CodTabella);
            }
            if (par_CodCampo != null && !par_CodCampo.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("CodCampo", par_CodCampo);
            }

            DB.CampiTabella_Collection coll = myQry.GetCollection();
            
            if (coll.Count > 0) return coll[0];

            return null;
        }


        /// <summary>
        /// Posizione 0, the constructor default, cannot be searched for: it drops the position
        /// condition, and the first field of the table is returned instead.
        /// </summary>
        public static CampiTabella GetByCodicePosizione(object par_CodTabella, object  posizione)
        {

            DB.CampiTabella_Query myQry = new DB.CampiTabella_Query();
            if (par_CodTabella != null && !par_CodTabella.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("CodTabella", par_CodTabella);
            }
            if (posizione != null && !posizione.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("Posizione", posizione);
            }
            DB.CampiTabella_Collection coll = myQry.GetCollection();

            if (coll.Count > 0) return coll[0];

            return null;
        }

        
 /// <summary>
 /// Convert.ToInt32 throws for a non-numeric argument before any SQL runs, and ISNULL turns a table
 /// with no rows into 0. For example, positions 3, 5 and 9 give 3 here and 9 from
 /// GetPosizioneMassima.
 /// </summary>
 public static int GetPosizioneMinima(object codiceTabellaBase)
        {
            
            String query = "SELECT isnull( min(Posizione),0) AS minimo FROM  [CampiTabella] where [CodTabella] = " + Convert.ToInt32(codiceTabellaBase);

            DataTable dt = TnetSql.ExecuteReader(query);

            return Convert.ToInt32(dt.Rows[0].Field<int>(0).ToString());

        }


        public static int GetPosizioneMassima(object codiceTabellaBase)
        {

            String query = "SELECT isnull( max(Posizione),0) AS massimo FROM  [CampiTabella] where [CodTabella] = " + Convert.ToInt32(codiceTabellaBase);

            DataTable dt = TnetSql.ExecuteReader(query);

            return Convert.ToInt32(dt.Rows[0].Field<int>(0).ToString());

        }



        /// <summary>
        /// Returns the highest CodCampo in the table, or 0 when it has no rows. This is not a
        /// count: CodCampo values 1, 2 and 7 give 7.
        /// </summary>
        public static int GetMaxIdCampo(object codiceTabellaBase)
        {

            String query = "SELECT isnull( max(CodCampo),0) AS massimo FROM  [CampiTabella] where [CodTabella] = " + Convert.ToInt32(codiceTabellaBase);

            DataTable dt = TnetSql.ExecuteReader(query);

            return Convert.ToInt32(dt.Rows[0].Field<int>(0).ToString());

        }




        /// <summary>
        /// Matches on Metadato alone, across every CodTabella, ordered by Posizione. A null or "0"
        /// argument returns every row, and no match returns null.
        /// </summary>
        public static CampiTabella_Collection GetCollectionMetadato(object par_metadato)
        {

            DB.CampiTabella_Query myQry = new CampiTabella_Query();
            if (par_metadato != null && !par_metadato.ToString().Equals("0"))
            {
                myQry.AddWhereUguale("Metadato", par_metadato);
                myQry.AddOrderBy("Posizione");
            }
            DB.CampiTabella_Collection coll = myQry.GetCollection();

            if (coll.Count > 0) return coll;

            return null;
        }


        /// <summary>
        /// Counts fields with Visibile 'S' and Autoincrementante 'N'. Rows with any other value or
        /// NULL in either flag are not counted.
        /// </summary>
        public static int GetNumCampiTabellaVisibili_Not_Autoincrement(Int32? codiceTabella)
        {
            return Convert.ToInt32(TnetSql.ExecuteReader("SELECT COUNT(*) FROM CampiTabella WHERE CodTabella =" + codiceTabella + " AND Visibile='S'  AND Autoincrementante='N'").Rows[0].Field<int>(0).ToString());
        }

        /// <summary>
        /// Returns an empty collection, not null, when the table has no autoincrementing field. No
        /// ORDER BY is applied.
        /// </summary>
        public static CampiTabella_Collection GetNomeCollection_Autoinc(Int32? codiceTabella)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM CampiTabella WHERE CodTabella=" + codiceTabella + " AND Autoincrementante='S'"));
        }

        /// <summary>
        /// Returns the autoincrementing field with the lowest Posizione, or null when the table has
        /// none.
        /// </summary>
        public static CampiTabella GetCampo_Autoinc(Int32? codiceTabella)
        {
            var cc = GetByDataReader(new SqlCommand(" SELECT *  FROM CampiTabella  WHERE CodTabella= " + codiceTabella + " AND Autoincrementante='S'  ORDER BY Posizione "));
            if(cc != null && cc.Count > 0) {
                return cc[0];
            }
            return null;
        }
        /// <summary>
        /// Returns the non-autoincrementing fields ordered by Posizione. A field with NULL
        /// Autoincrementante matches neither this method nor the 'S' finders.
        /// </summary>
        public static CampiTabella_Collection GetCollection_NotAutoinc(Int32? codiceTabella)
        {
            return GetByDataReader(new SqlCommand(" SELECT *  FROM CampiTabella  WHERE CodTabella= " + codiceTabella + " AND Autoincrementante='N'  ORDER BY Posizione "));
        }



		#endregion
	}
}
