/*
 * Maps rows of the WF_Mod_Corpo table to objects and back with ADO.NET. Reads go through
 * WF_Mod_Corpo_Query or a raw SqlCommand into GetByDataReader, which opens its own connection,
 * turns each row into an object through GetByReaderRow (which clears IsNew) and collects them
 * along with an optional paging total. Writes check string lengths in Verifica, build
 * parameterized commands from the fields with AddParameters, and Save picks INSERT or UPDATE from
 * IsNew. Several lookups return null rather than an empty collection when nothing matches.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// One instance holds one row; the nullable ints and strings map straight to columns, and a
	/// null field is written as SQL NULL.
	/// </summary>
	public class WF_Mod_Corpo: EntityGeneric
	{
		#region Attributi

		/// <summary>
		/// Key column: GetByPk(object) searches on it, and Update and Delete use it as their WHERE
		/// condition, so it must be set before either is called.
		/// </summary>
		private Int32? _wmc_codice;
		private Int32? _wmc_nRiga;
		/// <summary>
		/// Groups rows together: GetByPk(int), GetPrimaAttivitaByPk, GetAttivitaSuccessiva and
		/// GetDeleteCommandByTestata all filter on it.
		/// </summary>
		private Int32? _wmc_CodiceWmt;
		private String _wmc_nome;
		private String _wmc_descrAtt;
		private String _wmc_email;
		private String _wmc_CodGruppo;
		private String _wmc_flgChiusura;
		private String _wmc_flgDocuFull;
		private Int32? _wmc_ggStima;
		/// <summary>
		/// The constructor defaults it to 0, and GetPrimaAttivitaByPk looks for exactly that value;
		/// GetAttivitaSuccessiva matches it against the value it is given.
		/// </summary>
		private Int32? _wmc_padreId;
		private String _wmc_flgCancPrevTask;
		private String _wmc_flgAbiliNote;
		private String _wmc_CodiceEmail;
		/// <summary>
		/// The active-task lookups return only rows whose value is 'N'.
		/// </summary>
		private String _wmc_flgDistattivo;
		
		#endregion

		#region Proprietà

        public Int32? wmc_codice
        {
            set { _wmc_codice = value; }
            get { return _wmc_codice; }
        }
        public Int32? wmc_nRiga
        {
            set { _wmc_nRiga = value; }
            get { return _wmc_nRiga; }
        }
        public Int32? wmc_CodiceWmt
        {
            set { _wmc_CodiceWmt = value; }
            get { return _wmc_CodiceWmt; }
        }
        /// <summary>
        /// Length:80  
        /// </summary>
        public String wmc_nome
        {
            set { _wmc_nome = value; }
            get { return _wmc_nome; }
        }
        /// <summary>
        /// Length:1000  
        /// </summary>
        public String wmc_descrAtt
        {
            set { _wmc_descrAtt = value; }
            get { return _wmc_descrAtt; }
        }
        /// <summary>
        /// Length:500  
        /// </summary>
        public String wmc_email
        {
            set { _wmc_email = value; }
            get { return _wmc_email; }
        }
        /// <summary>
        /// Length:50  
        /// </summary>
        public String wmc_CodGruppo
        {
            set { _wmc_CodGruppo = value; }
            get { return _wmc_CodGruppo; }
        }
        /// <summary>
        /// Length:1  
        /// </summary>
        public String wmc_flgChiusura
        {
            set { _wmc_flgChiusura = value; }
            get { return _wmc_flgChiusura; }
        }
        /// <summary>
        /// Length:1  
        /// </summary>
        public String wmc_flgDocuFull
        {
            set { _wmc_flgDocuFull = value; }
            get { return _wmc_flgDocuFull; }
        }
        public Int32? wmc_ggStima
        {
            set { _wmc_ggStima = value; }
            get { return _wmc_ggStima; }
        }
        public Int32? wmc_padreId
        {
            set { _wmc_padreId = value; }
            get { return _wmc_padreId; }
        }
        /// <summary>
        /// Length:1  
        /// </summary>
        public String wmc_flgCancPrevTask
        {
            set { _wmc_flgCancPrevTask = value; }
            get { return _wmc_flgCancPrevTask; }
        }
        /// <summary>
        /// Length:1  
        /// </summary>
        public String wmc_flgAbiliNote
        {
            set { _wmc_flgAbiliNote = value; }
            get { return _wmc_flgAbiliNote; }
        }
        /// <summary>
        /// Length:10  
        /// </summary>
        public String wmc_CodiceEmail
        {
            set { _wmc_CodiceEmail = value; }
            get { return _wmc_CodiceEmail; }
        }
        /// <summary>
        /// Length:1  
        /// </summary>
        public String wmc_flgDistattivo
        {
            set { _wmc_flgDistattivo = value; }
            get { return _wmc_flgDistattivo; }
        }
		///<summary>
        ///se il campo è nullo, restituisce zero
        ///</summary>
		public Int32 NN_wmc_codice
        {
            // The Int32? is boxed and passed to Convert.ToInt32(object), which returns 0 for null,
            // so an unset key reads as 0 here while wmc_codice itself stays null; for example,
            // null gives 0 and 42 gives 42.
            get 
            {
                try
                { 
                    return Convert.ToInt32(this._wmc_codice); 
                }
                catch 
                { 
                    return 0; 
                } 
            }
        }
		///<summary>
        ///se il campo è nullo, restituisce zero
        ///</summary>
		public Int32 NN_wmc_nRiga
        {
            get 
            {
                try
                { 
                    return Convert.ToInt32(this._wmc_nRiga); 
                }
                catch 
                { 
                    return 0; 
                } 
            }
        }
		///<summary>
        ///se il campo è nullo, restituisce zero
        ///</summary>
		public Int32 NN_wmc_CodiceWmt
        {
            get 
            {
                try
                { 
                    return Convert.ToInt32(this._wmc_CodiceWmt); 
                }
                catch 
                { 
                    return 0; 
                } 
            }
        }
		///<summary>
        ///se il campo è nullo, restituisce zero
        ///</summary>
		public Int32 NN_wmc_ggStima
        {
            get 
            {
                try
                { 
                    return Convert.ToInt32(this._wmc_ggStima); 
                }
                catch 
                { 
                    return 0; 
                } 
            }
        }
		///<summary>
        ///se il campo è nullo, restituisce zero
        ///</summary>
		public Int32 NN_wmc_padreId
        {
            get 
            {
                try
                { 
                    return Convert.ToInt32(this._wmc_padreId); 
                }
                catch 
                { 
                    return 0; 
                } 
            }
        }
		#endregion
		
		#region Flag di stato

		// la variabile IsNew è valorizzata
		// false se il record è stato letto (Query)
		// true se è un nuovo record costruito dall'utente
		private bool _IsNew;
		/// <summary>
		/// Save and GetSaveCommand branch on this flag. Neither Insert nor Update changes it, so
		/// after a successful Insert the caller must set it to false for a later Save to run an
		/// UPDATE.
		/// </summary>
		public bool IsNew { 
			set { _IsNew = value; }
			get { return _IsNew; }
		}
		#endregion

		/// <summary>
		/// Costruttore vuoto. Imposta il flag IsNew a true
		/// </summary>
		public WF_Mod_Corpo()
		{
			// These defaults are what a new record sends on Insert unless overwritten.
			// GetByReaderRow also starts from them, so a NULL column read from the database leaves
			// the default in place rather than null.
			this._IsNew=true;
			this._wmc_nome=" ";
			this._wmc_descrAtt=" ";
			this._wmc_email=" ";
			this._wmc_CodGruppo="((0))";
			this._wmc_flgChiusura="N";
			this._wmc_flgDocuFull="N";
			this._wmc_ggStima=0;
			this._wmc_padreId=0;
			this._wmc_flgCancPrevTask="N";
			this._wmc_flgAbiliNote="N";
			this._wmc_flgDistattivo="N";
			}

		/// <summary>
		/// Builds on the default constructor and overwrites only non-DBNull columns; for example, a
		/// row whose wmc_flgChiusura is NULL yields "N", while a NULL wmc_ggStima yields 0.
		/// Indexing the reader by name throws if a column is absent, so every query fed through
		/// here must select all fifteen columns.
		/// </summary>
		static private WF_Mod_Corpo GetByReaderRow(SqlDataReader rd){
			WF_Mod_Corpo _WF_Mod_Corpo = new WF_Mod_Corpo();
			if (rd["wmc_codice"]!=DBNull.Value) _WF_Mod_Corpo.wmc_codice = Convert.ToInt32(rd["wmc_codice"]);
			if (rd["wmc_nRiga"]!=DBNull.Value) _WF_Mod_Corpo.wmc_nRiga = Convert.ToInt32(rd["wmc_nRiga"]);
			if (rd["wmc_CodiceWmt"]!=DBNull.Value) _WF_Mod_Corpo.wmc_CodiceWmt = Convert.ToInt32(rd["wmc_CodiceWmt"]);
			if (rd["wmc_nome"]!=DBNull.Value) _WF_Mod_Corpo.wmc_nome = Convert.ToString(rd["wmc_nome"]);
			if (rd["wmc_descrAtt"]!=DBNull.Value) _WF_Mod_Corpo.wmc_descrAtt = Convert.ToString(rd["wmc_descrAtt"]);
			if (rd["wmc_email"]!=DBNull.Value) _WF_Mod_Corpo.wmc_email = Convert.ToString(rd["wmc_email"]);
			if (rd["wmc_CodGruppo"]!=DBNull.Value) _WF_Mod_Corpo.wmc_CodGruppo = Convert.ToString(rd["wmc_CodGruppo"]);
			if (rd["wmc_flgChiusura"]!=DBNull.Value) _WF_Mod_Corpo.wmc_flgChiusura = Convert.ToString(rd["wmc_flgChiusura"]);
			if (rd["wmc_flgDocuFull"]!=DBNull.Value) _WF_Mod_Corpo.wmc_flgDocuFull = Convert.ToString(rd["wmc_flgDocuFull"]);
			if (rd["wmc_ggStima"]!=DBNull.Value) _WF_Mod_Corpo.wmc_ggStima = Convert.ToInt32(rd["wmc_ggStima"]);
			if (rd["wmc_padreId"]!=DBNull.Value) _WF_Mod_Corpo.wmc_padreId = Convert.ToInt32(rd["wmc_padreId"]);
			if (rd["wmc_flgCancPrevTask"]!=DBNull.Value) _WF_Mod_Corpo.wmc_flgCancPrevTask = Convert.ToString(rd["wmc_flgCancPrevTask"]);
			if (rd["wmc_flgAbiliNote"]!=DBNull.Value) _WF_Mod_Corpo.wmc_flgAbiliNote = Convert.ToString(rd["wmc_flgAbiliNote"]);
			if (rd["wmc_CodiceEmail"]!=DBNull.Value) _WF_Mod_Corpo.wmc_CodiceEmail = Convert.ToString(rd["wmc_CodiceEmail"]);
			if (rd["wmc_flgDistattivo"]!=DBNull.Value) _WF_Mod_Corpo.wmc_flgDistattivo = Convert.ToString(rd["wmc_flgDistattivo"]);
			// Marks the object as read from the database, so Save on it will run an UPDATE keyed
			// on wmc_codice.
			_WF_Mod_Corpo.IsNew = false;
			return _WF_Mod_Corpo;
		}

		/// <summary>
		/// A column list for ORDER BY cannot be passed as a SQL parameter, so the text is
		/// concatenated into the query; before that, a non-null value must match the TnetSql
		/// pattern (case-insensitive) or an ArgumentException is thrown, and null is returned
		/// unchanged.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder){
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido");
			return ColsOrder;
		}

		/// <summary>
		/// Returns every row as objects, with no filter or ordering.
		/// </summary>
		public static WF_Mod_Corpo_Collection GetAllCollection(){
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Mod_Corpo "));
		}

		public static WF_Mod_Corpo_Collection GetAllCollection_Ord(string ColsOrder){
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Mod_Corpo ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Same rows as GetAllCollection but as an untyped DataTable from TnetSql, without
		/// GetByReaderRow's defaults for NULL columns.
		/// </summary>
		public static DataTable GetAllDatatable(){
			DataTable outTable = TnetSql.ExecuteReader("SELECT * FROM WF_Mod_Corpo");
			return outTable;
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder){
			DataTable outTable = TnetSql.ExecuteReader("SELECT * FROM WF_Mod_Corpo ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return outTable;
		}

		/// <summary>
		/// Column-name constants matching the table, usable wherever a column name is passed as a
		/// string, such as AddWhereUguale or an ordering list.
		/// </summary>
		public struct Columns{
			public const string wmc_codice = "wmc_codice";
			public const string wmc_nRiga = "wmc_nRiga";
			public const string wmc_CodiceWmt = "wmc_CodiceWmt";
			public const string wmc_nome = "wmc_nome";
			
			public const string wmc_descrAtt = "wmc_descrAtt";
			public const string wmc_email = "wmc_email";
			public const string wmc_CodGruppo = "wmc_CodGruppo";
			public const string wmc_flgChiusura = "wmc_flgChiusura";
			public const string wmc_flgDocuFull = "wmc_flgDocuFull";
			public const string wmc_ggStima = "wmc_ggStima";
			
			public const string wmc_padreId = "wmc_padreId";
			public const string wmc_flgCancPrevTask = "wmc_flgCancPrevTask";
			public const string wmc_flgAbiliNote = "wmc_flgAbiliNote";
			public const string wmc_CodiceEmail = "wmc_CodiceEmail";
			
			public const string wmc_flgDistattivo = "wmc_flgDistattivo";};

		/// <summary>
		/// Takes ownership of the command's connection: it assigns a fresh SqlConnection, reads
		/// every row, and closes the reader and connection in finally whether reading succeeds or
		/// fails. Any exception is rethrown as a plain Exception with the same message and the
		/// original as inner exception, so callers catching SqlException must look at
		/// InnerException.
		/// </summary>
		public static WF_Mod_Corpo_Collection GetByDataReader(SqlCommand cmd){
			var outColl = new WF_Mod_Corpo_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();

			bool prima = true;
			try
			{
				rd = cmd.ExecuteReader();
			while (rd.Read()){
				// Only the first row is probed for a totaleRigheQuery column; if the query has
				// none, or it is not an int, the empty catch leaves TotaleRighePerPaginazione at
				// 0.
				if (prima){
					prima = false;
					try{
						outColl.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"];
					}catch {}
				}
				outColl.Add(GetByReaderRow(rd));
			}
			}
			catch (SqlException SQLexc){
				throw new Exception(SQLexc.Message,SQLexc);
			}
			catch (Exception generalExc){
				throw new Exception(generalExc.Message, generalExc);
			}
			finally{
				if(rd != null && !rd.IsClosed) rd.Close();
				conn.Close();conn.Dispose();
			}
			return outColl;
		}

		/// <summary>
		/// Returns the first match on wmc_codice, or null when there is none. An int argument binds
		/// to the GetByPk(int) overload below instead, which filters on wmc_CodiceWmt and returns a
		/// collection.
		/// </summary>
		public static WF_Mod_Corpo GetByPk(object par_wmc_codice){
			WF_Mod_Corpo_Query wh = new WF_Mod_Corpo_Query();
			wh.AddWhereUguale("wmc_codice",par_wmc_codice);
			WF_Mod_Corpo_Collection coll = wh.GetCollection();
			if (coll.Count>0) return coll[0];
			else return null;
		}
		#region Insert,Update,Delete,Save,GetInsertCommand,GetUpdateCommand,GetDeleteCommand,GetSaveCommand
		

		/// <summary>
		/// Adds all fifteen parameters whether or not the statement uses them; a null field becomes
		/// DBNull.Value. SqlDbType is set after construction so NULL parameters still carry a type.
		/// wmc_CodiceEmail is NVarChar while the other strings are VarChar.
		/// </summary>
		private void AddParameters(SqlCommand cmd){
			SqlParameter paramwmc_codice;
			if (_wmc_codice== null)
				paramwmc_codice = new SqlParameter("@wmc_codice",DBNull.Value);
			else
				paramwmc_codice = new SqlParameter("@wmc_codice",this._wmc_codice);
			paramwmc_codice.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(paramwmc_codice);
			SqlParameter paramwmc_nRiga;
			if (_wmc_nRiga== null)
				paramwmc_nRiga = new SqlParameter("@wmc_nRiga",DBNull.Value);
			else
				paramwmc_nRiga = new SqlParameter("@wmc_nRiga",this._wmc_nRiga);
			paramwmc_nRiga.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(paramwmc_nRiga);
			SqlParameter paramwmc_CodiceWmt;
			if (_wmc_CodiceWmt== null)
				paramwmc_CodiceWmt = new SqlParameter("@wmc_CodiceWmt",DBNull.Value);
			else
				paramwmc_CodiceWmt = new SqlParameter("@wmc_CodiceWmt",this._wmc_CodiceWmt);
			paramwmc_CodiceWmt.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(paramwmc_CodiceWmt);
			SqlParameter paramwmc_nome;
			if (_wmc_nome== null)
				paramwmc_nome = new SqlParameter("@wmc_nome",DBNull.Value);
			else
				paramwmc_nome = new SqlParameter("@wmc_nome",this._wmc_nome);
			paramwmc_nome.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(paramwmc_nome);
			SqlParameter paramwmc_descrAtt;
			if (_wmc_descrAtt== null)
				paramwmc_descrAtt = new SqlParameter("@wmc_descrAtt",DBNull.Value);
			else
				paramwmc_descrAtt = new SqlParameter("@wmc_descrAtt",this._wmc_descrAtt);
			paramwmc_descrAtt.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(paramwmc_descrAtt);
			SqlParameter paramwmc_email;
			if (_wmc_email== null)
				paramwmc_email = new SqlParameter("@wmc_email",DBNull.Value);
			else
				paramwmc_email = new SqlParameter("@wmc_email",this._wmc_email);
			paramwmc_email.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(paramwmc_email);
			SqlParameter paramwmc_CodGruppo;
			if (_wmc_CodGruppo== null)
				paramwmc_CodGruppo = new SqlParameter("@wmc_CodGruppo",DBNull.Value);
			else
				paramwmc_CodGruppo = new SqlParameter("@wmc_CodGruppo",this._wmc_CodGruppo);
			paramwmc_CodGruppo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(paramwmc_CodGruppo);
			SqlParameter paramwmc_flgChiusura;
			if (_wmc_flgChiusura== null)
				paramwmc_flgChiusura = new SqlParameter("@wmc_flgChiusura",DBNull.Value);
			else
				paramwmc_flgChiusura = new SqlParameter("@wmc_flgChiusura",this._wmc_flgChiusura);
			paramwmc_flgChiusura.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(paramwmc_flgChiusura);
			SqlParameter paramwmc_flgDocuFull;
			if (_wmc_flgDocuFull== null)
				paramwmc_flgDocuFull = new SqlParameter("@wmc_flgDocuFull",DBNull.Value);
			else
				paramwmc_flgDocuFull = new SqlParameter("@wmc_flgDocuFull",this._wmc_flgDocuFull);
			paramwmc_flgDocuFull.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(paramwmc_flgDocuFull);
			SqlParameter paramwmc_ggStima;
			if (_wmc_ggStima== null)
				paramwmc_ggStima = new SqlParameter("@wmc_ggStima",DBNull.Value);
			else
				paramwmc_ggStima = new SqlParameter("@wmc_ggStima",this._wmc_ggStima);
			paramwmc_ggStima.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(paramwmc_ggStima);
			SqlParameter paramwmc_padreId;
			if (_wmc_padreId== null)
				paramwmc_padreId = new SqlParameter("@wmc_padreId",DBNull.Value);
			else
				paramwmc_padreId = new SqlParameter("@wmc_padreId",this._wmc_padreId);
			paramwmc_padreId.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(paramwmc_padreId);
			SqlParameter paramwmc_flgCancPrevTask;
			if (_wmc_flgCancPrevTask== null)
				paramwmc_flgCancPrevTask = new SqlParameter("@wmc_flgCancPrevTask",DBNull.Value);
			else
				paramwmc_flgCancPrevTask = new SqlParameter("@wmc_flgCancPrevTask",this._wmc_flgCancPrevTask);
			paramwmc_flgCancPrevTask.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(paramwmc_flgCancPrevTask);
			SqlParameter paramwmc_flgAbiliNote;
			if (_wmc_flgAbiliNote== null)
				paramwmc_flgAbiliNote = new SqlParameter("@wmc_flgAbiliNote",DBNull.Value);
			else
				paramwmc_flgAbiliNote = new SqlParameter("@wmc_flgAbiliNote",this._wmc_flgAbiliNote);
			paramwmc_flgAbiliNote.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(paramwmc_flgAbiliNote);
			SqlParameter paramwmc_CodiceEmail;
			if (_wmc_CodiceEmail== null)
				paramwmc_CodiceEmail = new SqlParameter("@wmc_CodiceEmail",DBNull.Value);
			else
				paramwmc_CodiceEmail = new SqlParameter("@wmc_CodiceEmail",this._wmc_CodiceEmail);
			paramwmc_CodiceEmail.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(paramwmc_CodiceEmail);
			SqlParameter paramwmc_flgDistattivo;
			if (_wmc_flgDistattivo== null)
				paramwmc_flgDistattivo = new SqlParameter("@wmc_flgDistattivo",DBNull.Value);
			else
				paramwmc_flgDistattivo = new SqlParameter("@wmc_flgDistattivo",this._wmc_flgDistattivo);
			paramwmc_flgDistattivo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(paramwmc_flgDistattivo);
		}

		/// <summary>
		/// Validates lengths first, so an over-long field throws before any SQL exists. wmc_codice
		/// is written from the field, so the caller supplies the key. The command has no
		/// connection; Insert hands it to TnetSql.ExecuteNonQuery.
		/// </summary>
		public SqlCommand GetInsertCommand(){
			Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "INSERT INTO WF_Mod_Corpo(wmc_codice, wmc_nRiga, wmc_CodiceWmt, wmc_nome, wmc_descrAtt, wmc_email, wmc_CodGruppo, wmc_flgChiusura, wmc_flgDocuFull, wmc_ggStima, wmc_padreId, wmc_flgCancPrevTask, wmc_flgAbiliNote, wmc_CodiceEmail, wmc_flgDistattivo) VALUES (@wmc_codice, @wmc_nRiga, @wmc_CodiceWmt, @wmc_nome, @wmc_descrAtt, @wmc_email, @wmc_CodGruppo, @wmc_flgChiusura, @wmc_flgDocuFull, @wmc_ggStima, @wmc_padreId, @wmc_flgCancPrevTask, @wmc_flgAbiliNote, @wmc_CodiceEmail, @wmc_flgDistattivo)";
			return cmd;
		}

		public int Insert(){
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		public SqlCommand GetUpdateCommand(){
			Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "UPDATE WF_Mod_Corpo SET wmc_nRiga = @wmc_nRiga,wmc_CodiceWmt = @wmc_CodiceWmt,wmc_nome = @wmc_nome,wmc_descrAtt = @wmc_descrAtt,wmc_email = @wmc_email,wmc_CodGruppo = @wmc_CodGruppo,wmc_flgChiusura = @wmc_flgChiusura,wmc_flgDocuFull = @wmc_flgDocuFull,wmc_ggStima = @wmc_ggStima,wmc_padreId = @wmc_padreId,wmc_flgCancPrevTask = @wmc_flgCancPrevTask,wmc_flgAbiliNote = @wmc_flgAbiliNote,wmc_CodiceEmail = @wmc_CodiceEmail,wmc_flgDistattivo = @wmc_flgDistattivo WHERE wmc_codice = @wmc_codice";
			return cmd;
		}

		public int Update(){
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

		/// <summary>
		/// Needs only wmc_codice and skips Verifica, since no other field is sent.
		/// </summary>
		public SqlCommand GetDeleteCommand(){
			SqlCommand cmd = new SqlCommand();
			SqlParameter paramwmc_codice;
			if (_wmc_codice== null)
				paramwmc_codice = new SqlParameter("@wmc_codice",DBNull.Value);
			else
				paramwmc_codice = new SqlParameter("@wmc_codice",this._wmc_codice);
			paramwmc_codice.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(paramwmc_codice);
			cmd.CommandText = "DELETE WF_Mod_Corpo WHERE wmc_codice = @wmc_codice";
			return cmd;
		}

		public int Delete(){
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		/// <summary>
		/// Runs no existence check: IsNew alone decides, so a new object whose key already exists
		/// makes the INSERT fail, and a read object whose row was removed makes the UPDATE affect
		/// no rows.
		/// </summary>
		public void Save(){
			if (IsNew)
				Insert();
			else
				Update();
		}

		public SqlCommand GetSaveCommand(){
			if (IsNew)
				return GetInsertCommand();
			else
				return this.GetUpdateCommand();
		}
		
		/// <summary>
		/// Null and empty strings are skipped and integer fields are not checked; the limits match
		/// GetLength, so an 81-character wmc_nome throws here before reaching the database.
		/// </summary>
		private void Verifica(){
			if (!string.IsNullOrEmpty(_wmc_nome) && (_wmc_nome.Length > 80))
				throw new Exception("Campo wmc_nome: la lunghezza eccede i 80 caratteri consentiti");
			if (!string.IsNullOrEmpty(_wmc_descrAtt) && (_wmc_descrAtt.Length > 1000))
				throw new Exception("Campo wmc_descrAtt: la lunghezza eccede i 1000 caratteri consentiti");
			if (!string.IsNullOrEmpty(_wmc_email) && (_wmc_email.Length > 500))
				throw new Exception("Campo wmc_email: la lunghezza eccede i 500 caratteri consentiti");
			if (!string.IsNullOrEmpty(_wmc_CodGruppo) && (_wmc_CodGruppo.Length > 50))
				throw new Exception("Campo wmc_CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_wmc_flgChiusura) && (_wmc_flgChiusura.Length > 1))
				throw new Exception("Campo wmc_flgChiusura: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_wmc_flgDocuFull) && (_wmc_flgDocuFull.Length > 1))
				throw new Exception("Campo wmc_flgDocuFull: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_wmc_flgCancPrevTask) && (_wmc_flgCancPrevTask.Length > 1))
				throw new Exception("Campo wmc_flgCancPrevTask: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_wmc_flgAbiliNote) && (_wmc_flgAbiliNote.Length > 1))
				throw new Exception("Campo wmc_flgAbiliNote: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_wmc_CodiceEmail) && (_wmc_CodiceEmail.Length > 10))
				throw new Exception("Campo wmc_CodiceEmail: la lunghezza eccede i 10 caratteri consentiti");
			if (!string.IsNullOrEmpty(_wmc_flgDistattivo) && (_wmc_flgDistattivo.Length > 1))
				throw new Exception("Campo wmc_flgDistattivo: la lunghezza eccede i 1 caratteri consentiti");
		}
		#endregion
		/// <summary>
		/// Maximum length for a string column by exact, case-sensitive name; integer columns and
		/// unknown names give -1, so GetLength("wmc_CodiceEmail") is 10 and GetLength("wmc_codice")
		/// is -1.
		/// </summary>
		public static int GetLength(string campo){
			switch(campo)
			{
				case "wmc_nome":
					return 80;
				case "wmc_descrAtt":
					return 1000;
				case "wmc_email":
					return 500;
				case "wmc_CodGruppo":
					return 50;
				case "wmc_flgChiusura":
					return 1;
				case "wmc_flgDocuFull":
					return 1;
				case "wmc_flgCancPrevTask":
					return 1;
				case "wmc_flgAbiliNote":
					return 1;
				case "wmc_CodiceEmail":
					return 10;
				case "wmc_flgDistattivo":
					return 1;
				default:
					return -1;}
		}
		/// <summary>
		/// Returns all rows sharing the given wmc_CodiceWmt, or null instead of an empty collection
		/// when none match, so callers must check for null before iterating.
		/// </summary>
		public static WF_Mod_Corpo_Collection GetByPk(int par_wmc_CodiceWmt){
			WF_Mod_Corpo_Query wh = new WF_Mod_Corpo_Query();
			wh.AddWhereUguale("wmc_CodiceWmt",par_wmc_CodiceWmt);
			WF_Mod_Corpo_Collection coll = wh.GetCollection();
			if (coll.Count>0) return coll;
			else return null;
		}

		/// <summary>
		/// Narrows the group to rows whose wmc_padreId is 0 and returns the first one the query
		/// yields, or null.
		/// </summary>
		public static WF_Mod_Corpo GetPrimaAttivitaByPk(int par_wmc_CodiceWmt){
			WF_Mod_Corpo_Query wh = new WF_Mod_Corpo_Query();
			wh.AddWhereUguale("wmc_CodiceWmt",par_wmc_CodiceWmt);
			wh.AddWhereUguale("wmc_padreId",0);
			WF_Mod_Corpo_Collection coll = wh.GetCollection();
			if (coll.Count>0) return coll[0];
			else return null;
		}

		/// <summary>
		/// Returns the rows of the group whose wmc_padreId equals the given value; unlike the
		/// lookups above, an empty result comes back as an empty collection, not null.
		/// </summary>
		public static WF_Mod_Corpo_Collection GetAttivitaSuccessiva(object par_wmc_CodiceWmt, object par_wmc_padreId){
			WF_Mod_Corpo_Query wh = new WF_Mod_Corpo_Query();
			wh.AddWhereUguale("wmc_CodiceWmt",par_wmc_CodiceWmt);
			wh.AddWhereUguale("wmc_padreId",par_wmc_padreId);
			return wh.GetCollection();
		}

		public static WF_Mod_Corpo GetByPk(int par_wmc_nRiga, int par_wmc_CodiceWmt){
			WF_Mod_Corpo_Query wh = new WF_Mod_Corpo_Query();
			wh.AddWhereUguale("wmc_CodiceWmt",par_wmc_CodiceWmt);
			wh.AddWhereUguale("wmc_codice",par_wmc_nRiga);
			WF_Mod_Corpo_Collection coll = wh.GetCollection();
			if (coll.Count>0) return coll[0];
			else return null;
		}

		/// <summary>
		/// ISNULL turns the MAX of an empty table into 0, so the result is 0 for no rows and, for
		/// example, 17 when the largest wmc_codice is 17.
		/// </summary>
		public static int GetMax(){
			return Convert.ToInt32(TnetSql.ExecuteReader(" SELECT  isnull(max(wmc_codice),0) AS massimo FROM  WF_Mod_Corpo ").Rows[0].Field<int>(0));
		}

		/// <summary>
		/// Removes every row sharing this object's wmc_CodiceWmt, not just this one; the command
		/// has no connection, and the caller must execute it.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommandByTestata(){
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			System.Data.SqlClient.SqlParameter paramwmc_CodiceWmt;
			if (_wmc_CodiceWmt== null)
				paramwmc_CodiceWmt = new System.Data.SqlClient.SqlParameter("@wmc_CodiceWmt",System.DBNull.Value);
			else
				paramwmc_CodiceWmt = new System.Data.SqlClient.SqlParameter("@wmc_CodiceWmt",this._wmc_CodiceWmt);
			paramwmc_CodiceWmt.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(paramwmc_CodiceWmt);
			cmd.CommandText = "DELETE WF_Mod_Corpo WHERE wmc_CodiceWmt = @wmc_CodiceWmt";
			return cmd;
		}

		/// <summary>
		/// Filters on a fixed wmc_CodiceWmt constant, the same one
		/// GetAllCollectionTaskAttiviVisibili uses.
		/// </summary>
		public static WF_Mod_Corpo_Collection GetAllCollectionTask(){
			return GetByDataReader(new SqlCommand("SELECT * FROM WF_Mod_Corpo  where wmc_CodiceWmt = -99999 "));
		}

		/// <summary>
		/// Returns the rows of the given group that have wmc_flgDistattivo 'N'.
		/// </summary>
		public static WF_Mod_Corpo_Collection GetAllCollectionTaskAttivi(object par_wmc_CodiceWmt){
			WF_Mod_Corpo_Query wh = new WF_Mod_Corpo_Query();
			wh.AddWhereUguale("wmc_CodiceWmt",par_wmc_CodiceWmt);
			wh.AddWhereUguale("wmc_flgDistattivo",'N');
			return wh.GetCollection();
			}

		/// <summary>
		/// Keeps rows of the fixed group that are marked 'N' and linked through WF_Attivita_Gruppi
		/// with Permesso 'S' to a group the given login belongs to. DISTINCT collapses a row
		/// reached through several of the user's groups into one, and the login goes in as a
		/// parameter rather than being concatenated.
		/// </summary>
		public static WF_Mod_Corpo_Collection GetAllCollectionTaskAttiviVisibili(string Utente){
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            string sql = "  SELECT   distinct     WF_Mod_Corpo.*         FROM         Gruppi_Anagrafe INNER JOIN Gruppi_AssociazioneUtenti ON Gruppi_Anagrafe.CodGruppo = Gruppi_AssociazioneUtenti.CodGruppo INNER JOIN  Utenti ON Gruppi_AssociazioneUtenti.Utente = Utenti.Login INNER JOIN WF_Attivita_Gruppi ON Gruppi_Anagrafe.CodGruppo = WF_Attivita_Gruppi.CodGruppo INNER JOIN  WF_Mod_Corpo ON WF_Attivita_Gruppi.wmc_codice = WF_Mod_Corpo.wmc_codice                       where WF_Attivita_Gruppi.Permesso='S' and  WF_Mod_Corpo.wmc_CodiceWmt=-99999 and Utenti.Login=@utente  and                      wmc_flgDistattivo='N'   order by wmc_codiceWmt";
            cmd.CommandText = sql;
            cmd.Parameters.Add("@utente", System.Data.SqlDbType.VarChar).Value = Utente;
           
           
            
            return GetByDataReaderPersonalizzato(cmd);
		}

		#region GetByDataReaderPersonalizzata
		/// <summary>
		/// Follows the same open, read, close and rewrap steps as GetByDataReader, including the
		/// optional totaleRigheQuery probe, and owns the connection it assigns to the command.
		/// </summary>
		public static WF_Mod_Corpo_Collection GetByDataReaderPersonalizzato(SqlCommand cmd){
			var outColl = new WF_Mod_Corpo_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();

			bool prima = true;
			try
			{
				rd = cmd.ExecuteReader();
			while (rd.Read()){
				if (prima){
					prima = false;
					try{
						outColl.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"];
					}catch {}
				}
				WF_Mod_Corpo newEl = GetByReaderRow(rd);
				
				outColl.Add(newEl);
			}
			}
			catch (SqlException SQLexc){
				throw new Exception(SQLexc.Message,SQLexc);
			}
			catch (Exception generalExc){
				throw new Exception(generalExc.Message, generalExc);
			}
			finally{
				if(rd != null && !rd.IsClosed) rd.Close();
				conn.Close();conn.Dispose();
			}
			return outColl;
		}
		#endregion

		/// <summary>
		/// Returns every row with the given wmc_CodiceEmail, possibly an empty collection.
		/// </summary>
		public static WF_Mod_Corpo_Collection GetAllByCodiceEmail(object par_wmc_CodiceEmail){
			WF_Mod_Corpo_Query wh = new WF_Mod_Corpo_Query();
			wh.AddWhereUguale("wmc_CodiceEmail",par_wmc_CodiceEmail);
			return wh.GetCollection();
			}


        /// <summary>
        /// Returns only the first row with the given group code, or null when none matches.
        /// </summary>
        public static WF_Mod_Corpo GetTaskByCodGruppo(object par_codGruppo){
			WF_Mod_Corpo_Query wh = new WF_Mod_Corpo_Query();
			wh.AddWhereUguale("wmc_CodGruppo",par_codGruppo);
			WF_Mod_Corpo_Collection coll = wh.GetCollection();
			if (coll.Count>0) return coll[0];
			else return null;
		}




	}
	/// <summary>
	/// A plain list of rows plus the paging total that the reader methods copy from the first row's
	/// totaleRigheQuery column, or 0 when that column is absent.
	/// </summary>
	[Serializable()]
	public class WF_Mod_Corpo_Collection : System.Collections.Generic.List<WF_Mod_Corpo>{
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione {
		    set {_totaleRighePerPaginazione = value;}
		    get {return _totaleRighePerPaginazione;}
		}
	}
}
