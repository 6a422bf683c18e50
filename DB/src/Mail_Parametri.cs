/*
 * Maps rows of the Mail_Parametri table, which hold mail account settings such as user name,
 * sender address, IMAP host and port, and mailbox, to Mail_Parametri objects, and writes them
 * back. Every read ends in GetByDataReader, which runs a SqlCommand on a fresh connection and
 * turns each row into an object through GetByReaderRow; GetByPk, GetAllCollectionByDitta and
 * Mail_Parametri_Query all reach it. Inserts and updates first run Verifica, then bind every field
 * through AddParameters. Save chooses INSERT or UPDATE from IsNew, which the constructor sets true
 * and GetByReaderRow sets false.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
using System.Collections.Generic;

namespace DB
{
	#region Validazione

	/// <summary>
	/// Has no members beyond an empty constructor.
	/// </summary>
	public class Mail_Parametri_Validation
	{
		public Mail_Parametri_Validation()
		{
		}
	}

	#endregion

	#region Tabella Mail_Parametri

	#region Mail_Parametri

	/// <summary>
	/// BLL for table Mail_Parametri
	/// </summary>
	public class Mail_Parametri : EntityGeneric
	{
		/// <summary>
		/// Column names as constants, spelled exactly as the reader keys in GetByReaderRow and the
		/// names in the SQL texts.
		/// </summary>
		public struct Columns
		{
			public const string IdMailParametri = "IdMailParametri";
			public const string userName = "userName";
			public const string password = "password";
			public const string indirizzoMittente = "indirizzoMittente";
			public const string imapAddress = "imapAddress";
			public const string imapPort = "imapPort";
			public const string mailbox = "mailbox";
			public const string NumeroGiorniRecuperoEmail = "NumeroGiorniRecuperoEmail";
			public const string CodCategoria = "CodCategoria";
			public const string DataUltimoAggiornamento = "DataUltimoAggiornamento";
			public const string CodiceDitta = "CodiceDitta";
			public const string ProtocolloSmtp = "ProtocolloSmtp";
			public const string Converita = "Converita";
		}

		/// <summary>
		/// Name of the string form of DataUltimoAggiornamento; it is a property of this class, not
		/// a table column.
		/// </summary>
		public struct ColumnsFix
		{
			public const string DataUltimoAggiornamento_Str = "DataUltimoAggiornamento_Str";
		}

		#region Variabili e Proprietï¿½

			/// <summary>
			/// Nullable backing fields. A null here is read back from a NULL column and is sent as
			/// DBNull.Value by AddParameters.
			/// </summary>
			private int? _IdMailParametri;
			private string _userName;
			private string _password;
			private string _indirizzoMittente;
			private string _imapAddress;
			private string _imapPort;
			private string _mailbox;
			private int? _NumeroGiorniRecuperoEmail;
			private int? _CodCategoria;
			private DateTime? _DataUltimoAggiornamento;
			private string _CodiceDitta;
			private int? _ProtocolloSmtp;
			private int? _Converita;
			/// <summary>
			/// True for objects created in code and false for those loaded by GetByReaderRow. Save
			/// and GetSaveCommand use it to pick INSERT or UPDATE.
			/// </summary>
			private bool _IsNew;
					
			public int? IdMailParametri
			{ 
				get{return _IdMailParametri;}
				set{_IdMailParametri = value;}
			}  
			
			public string userName
			{ 
				get{return _userName;}
				set{_userName = value;}
			}  
			
			public string password
			{ 
				get{return _password;}
				set{_password = value;}
			}  
			
			public string indirizzoMittente
			{ 
				get{return _indirizzoMittente;}
				set{_indirizzoMittente = value;}
			}  
			
			public string imapAddress
			{ 
				get{return _imapAddress;}
				set{_imapAddress = value;}
			}  
			
			public string imapPort
			{ 
				get{return _imapPort;}
				set{_imapPort = value;}
			}  
			
			public string mailbox
			{ 
				get{return _mailbox;}
				set{_mailbox = value;}
			}  
			
			public int? NumeroGiorniRecuperoEmail
			{ 
				get{return _NumeroGiorniRecuperoEmail;}
				set{_NumeroGiorniRecuperoEmail = value;}
			}  
			
			public int? CodCategoria
			{ 
				get{return _CodCategoria;}
				set{_CodCategoria = value;}
			}  
			
			public DateTime? DataUltimoAggiornamento
			{ 
				get{return _DataUltimoAggiornamento;}
				set{_DataUltimoAggiornamento = value;}
			}
			
			/// <summary>
			/// String view of the same backing field, converted both ways by TnetConvert. Setting
			/// it replaces DataUltimoAggiornamento.
			/// </summary>
			public string DataUltimoAggiornamento_Str
			{ 
				get{return TnetConvert.ToDataString(_DataUltimoAggiornamento);}
				set{_DataUltimoAggiornamento = TnetConvert.ToDatetimeOrNull(value);}
			}
			
			public string CodiceDitta
			{ 
				get{return _CodiceDitta;}
				set{_CodiceDitta = value;}
			}  
			
			public int? ProtocolloSmtp
			{ 
				get{return _ProtocolloSmtp;}
				set{_ProtocolloSmtp = value;}
			}  
			
			public int? Converita
			{ 
				get{return _Converita;}
				set{_Converita = value;}
			}  
			
		/// <summary>
		/// Non-null reads for callers that want a plain int. A null int? is boxed as null, and
		/// Convert.ToInt32 of null gives 0, so a missing id reads as 0.
		/// </summary>
		public int NN_IdMailParametri
		{
			get {try{return Convert.ToInt32(_IdMailParametri);}catch{return 0;}}
		}
			
		public int NN_NumeroGiorniRecuperoEmail
		{
			get {try{return Convert.ToInt32(_NumeroGiorniRecuperoEmail);}catch{return 0;}}
		}
			
		public int NN_CodCategoria
		{
			get {try{return Convert.ToInt32(_CodCategoria);}catch{return 0;}}
		}
			
		/// <summary>
		/// Convert.ToDateTime of a null object gives DateTime.MinValue. The 1900-01-01 value is
		/// returned only when the conversion throws.
		/// </summary>
		public DateTime NN_DataUltimoAggiornamento
		{
			get {try{return Convert.ToDateTime(_DataUltimoAggiornamento);}catch{return new DateTime(1900,1,1);}}
		}
			
		public int NN_ProtocolloSmtp
		{
			get {try{return Convert.ToInt32(_ProtocolloSmtp);}catch{return 0;}}
		}
			
		public int NN_Converita
		{
			get {try{return Convert.ToInt32(_Converita);}catch{return 0;}}
		}
			
		public bool IsNew
		{
			get {return _IsNew;}
			set {_IsNew = value;}
		}
		#endregion	

		#region Costruttori
		/// <summary>
		/// A new object starts as an insert. Converita defaults to 1, so an insert sends 1 rather
		/// than NULL unless the value is changed.
		/// </summary>
		public Mail_Parametri()
		{
			_IsNew = true;
			_Converita = 1;
		}
		#endregion
				
		#region Metodi


		#region GetByReader
		/// <summary>
		/// Metodo privato, usato dall'oggetto Mail_Parametri_Collection, valorizza i campi di un nuovo oggetto di tipo Mail_Parametri, utilizzando la riga corrente di un oggetto SqlDataReader passato come parametro.
		/// </summary>
		private static Mail_Parametri GetByReaderRow(SqlDataReader rd)
		{
			// Starts from a freshly constructed object, so until the row fills the fields
			// Converita is 1 and IsNew is true.
			Mail_Parametri obj = new Mail_Parametri();	
			// Each column is copied only when it is not DBNull. A NULL column therefore keeps the
			// constructor default, which is null for all fields but Converita; a NULL Converita
			// stays 1.
			if (rd["IdMailParametri"] != DBNull.Value)
			{
				obj.IdMailParametri = Convert.ToInt32(rd["IdMailParametri"]);
			}
			if (rd["userName"] != DBNull.Value)
			{
				obj.userName = Convert.ToString(rd["userName"]);
			}
			if (rd["password"] != DBNull.Value)
			{
				obj.password = Convert.ToString(rd["password"]);
			}
			if (rd["indirizzoMittente"] != DBNull.Value)
			{
				obj.indirizzoMittente = Convert.ToString(rd["indirizzoMittente"]);
			}
			if (rd["imapAddress"] != DBNull.Value)
			{
				obj.imapAddress = Convert.ToString(rd["imapAddress"]);
			}
			if (rd["imapPort"] != DBNull.Value)
			{
				obj.imapPort = Convert.ToString(rd["imapPort"]);
			}
			if (rd["mailbox"] != DBNull.Value)
			{
				obj.mailbox = Convert.ToString(rd["mailbox"]);
			}
			if (rd["NumeroGiorniRecuperoEmail"] != DBNull.Value)
			{
				obj.NumeroGiorniRecuperoEmail = Convert.ToInt32(rd["NumeroGiorniRecuperoEmail"]);
			}
			if (rd["CodCategoria"] != DBNull.Value)
			{
				obj.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
			}
			if (rd["DataUltimoAggiornamento"] != DBNull.Value)
			{
				obj.DataUltimoAggiornamento = Convert.ToDateTime(rd["DataUltimoAggiornamento"]);
			}
			if (rd["CodiceDitta"] != DBNull.Value)
			{
				obj.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
			}
			if (rd["ProtocolloSmtp"] != DBNull.Value)
			{
				obj.ProtocolloSmtp = Convert.ToInt32(rd["ProtocolloSmtp"]);
			}
			if (rd["Converita"] != DBNull.Value)
			{
				obj.Converita = Convert.ToInt32(rd["Converita"]);
			}
			// Marks the object as loaded, so a later Save on it runs an UPDATE keyed on
			// IdMailParametri.
			obj.IsNew = false;
			return obj;
		}
		#endregion

		#region GetAll
		/// <summary>
		/// Loads every row unfiltered and unordered through GetByDataReader.
		/// </summary>
		public static Mail_Parametri_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Mail_Parametri "));
		}

		/// <summary>
		/// ColsOrder is joined into the SQL text only after VerificaOrdinamento accepts it, for
		/// example "mailbox DESC, IdMailParametri".
		/// </summary>
		public static Mail_Parametri_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Mail_Parametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Returns the same rows as a DataTable from TnetSql.ExecuteReader instead of entity
		/// objects, so GetByReaderRow's mapping is not applied.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Mail_Parametri");
		}

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Mail_Parametri ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Accetta solo elenchi di colonne, eventualmente seguite da ASC o DESC.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null or whitespace-only list skips every check and is returned as it is.
			if (!string.IsNullOrWhiteSpace(ColsOrder))
			{
				// Each comma-separated part must be a single name made of word characters, dots or
				// square brackets, optionally followed by ASC or DESC in any case. For example,
				// "[mailbox] desc" passes, while "LEN(mailbox)" fails on its parentheses and the
				// exception quotes the whole input.
				foreach (string col in ColsOrder.Split(','))
				{
					if (!Regex.IsMatch(col, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase))
						throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
				}
			}
			// Returns the input unchanged, not a trimmed or rebuilt form.
			return ColsOrder;
		}
		#endregion

		#region GetByCmd
		/// <summary>
		/// Runs any SELECT command on a new connection built from TnetSql.ConnectionString,
		/// replacing whatever Connection the command had, and builds one object per row. The
		/// connection is opened before the try block, so an open failure is neither wrapped nor
		/// followed by the finally cleanup.
		/// </summary>
		public static Mail_Parametri_Collection GetByDataReader(SqlCommand cmd)
		{
			Mail_Parametri_Collection collection = new Mail_Parametri_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
            // Only the first row is probed for a totaleRigheQuery column, which a paged command
            // can carry.
            bool isfirstRow = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read()) 
				{
                    // If the column is missing or is not an int, the cast or lookup throws, the
                    // empty catch swallows it, and the total stays 0.
                    if (isfirstRow)
                    {
                        isfirstRow = false;
                        try
                        {
                            collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    collection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// SQL errors and other errors are both rethrown as a plain Exception with the same
				// message, with the original kept as InnerException.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex1)
			{
				throw new Exception(ex1.Message, ex1);
			}
			finally
			{
				// Runs on success and on failure. It closes the reader before the connection, and
				// the connection is then disposed, so the command cannot be reused with it.
				if (rd != null && !rd.IsClosed) 
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}

			return collection;
		}
		#endregion
	
		#region GetByPk
		/// <summary>
		/// Filters on IdMailParametri through the query builder and returns the first match, or
		/// null when no row matches.
		/// </summary>
		public static Mail_Parametri GetByPk(object par_IdMailParametri)
		{
			Mail_Parametri_Query qry = new Mail_Parametri_Query();
			qry.AddWhereUguale("IdMailParametri", par_IdMailParametri);
			Mail_Parametri_Collection  coll = qry.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}
		#endregion
		
		#region Parametri e Insert/Update/Delete Sql
		/// <summary>
		/// Metodo privato, aggiunge i parametri ad un oggetto SqlCommand, utilizzando i valori dei campi di questa classe.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
            // Every field is bound, and each null is mapped to DBNull.Value with an explicit
            // SqlDbType. The same set therefore serves both INSERT and UPDATE; the UPDATE uses
            // @IdMailParametri only in its WHERE clause.
            SqlParameter p_IdMailParametri; 
            if (!_IdMailParametri.HasValue)
                p_IdMailParametri = new SqlParameter("@IdMailParametri", DBNull.Value);
            else
                p_IdMailParametri = new SqlParameter("@IdMailParametri", _IdMailParametri);
            p_IdMailParametri.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_IdMailParametri);

            SqlParameter p_userName; 
			if (_userName == null)
				p_userName = new SqlParameter("@userName", DBNull.Value);
			else
				p_userName = new SqlParameter("@userName", _userName);
			p_userName.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(p_userName);

            SqlParameter p_password; 
			if (_password == null)
				p_password = new SqlParameter("@password", DBNull.Value);
			else
				p_password = new SqlParameter("@password", _password);
			p_password.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(p_password);

            SqlParameter p_indirizzoMittente; 
			if (_indirizzoMittente == null)
				p_indirizzoMittente = new SqlParameter("@indirizzoMittente", DBNull.Value);
			else
				p_indirizzoMittente = new SqlParameter("@indirizzoMittente", _indirizzoMittente);
			p_indirizzoMittente.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(p_indirizzoMittente);

            SqlParameter p_imapAddress; 
			if (_imapAddress == null)
				p_imapAddress = new SqlParameter("@imapAddress", DBNull.Value);
			else
				p_imapAddress = new SqlParameter("@imapAddress", _imapAddress);
			p_imapAddress.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(p_imapAddress);

            SqlParameter p_imapPort; 
			if (_imapPort == null)
				p_imapPort = new SqlParameter("@imapPort", DBNull.Value);
			else
				p_imapPort = new SqlParameter("@imapPort", _imapPort);
			p_imapPort.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(p_imapPort);

            SqlParameter p_mailbox; 
			if (_mailbox == null)
				p_mailbox = new SqlParameter("@mailbox", DBNull.Value);
			else
				p_mailbox = new SqlParameter("@mailbox", _mailbox);
			p_mailbox.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(p_mailbox);

            SqlParameter p_NumeroGiorniRecuperoEmail; 
            if (!_NumeroGiorniRecuperoEmail.HasValue)
                p_NumeroGiorniRecuperoEmail = new SqlParameter("@NumeroGiorniRecuperoEmail", DBNull.Value);
            else
                p_NumeroGiorniRecuperoEmail = new SqlParameter("@NumeroGiorniRecuperoEmail", _NumeroGiorniRecuperoEmail);
            p_NumeroGiorniRecuperoEmail.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_NumeroGiorniRecuperoEmail);

            SqlParameter p_CodCategoria; 
            if (!_CodCategoria.HasValue)
                p_CodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            else
                p_CodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            p_CodCategoria.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_CodCategoria);

            SqlParameter p_DataUltimoAggiornamento; 
            if (!_DataUltimoAggiornamento.HasValue)
                p_DataUltimoAggiornamento = new SqlParameter("@DataUltimoAggiornamento", DBNull.Value);
            else
                p_DataUltimoAggiornamento = new SqlParameter("@DataUltimoAggiornamento", _DataUltimoAggiornamento);
            p_DataUltimoAggiornamento.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(p_DataUltimoAggiornamento);

            SqlParameter p_CodiceDitta; 
			if (_CodiceDitta == null)
				p_CodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
			else
				p_CodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
			p_CodiceDitta.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(p_CodiceDitta);

            SqlParameter p_ProtocolloSmtp; 
            if (!_ProtocolloSmtp.HasValue)
                p_ProtocolloSmtp = new SqlParameter("@ProtocolloSmtp", DBNull.Value);
            else
                p_ProtocolloSmtp = new SqlParameter("@ProtocolloSmtp", _ProtocolloSmtp);
            p_ProtocolloSmtp.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_ProtocolloSmtp);

            SqlParameter p_Converita; 
            if (!_Converita.HasValue)
                p_Converita = new SqlParameter("@Converita", DBNull.Value);
            else
                p_Converita = new SqlParameter("@Converita", _Converita);
            p_Converita.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_Converita);

		}

		/// <summary>
		/// Restituisce un oggetto SqlCommand per l'inserimento di un nuovo record nella tabella.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			// Length checks run before any parameter is built, so an oversized field throws and no
			// command is returned.
			Verifica();

			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

			// The key IdMailParametri is taken from the object, not generated here; GetMaxCodice
			// gives the next value above the current maximum. A null key is sent as NULL.
			cmd.CommandText = "INSERT INTO " +
								"Mail_Parametri" +
								"(" +
									"IdMailParametri, " +
									"userName, " +
									"password, " +
									"indirizzoMittente, " +
									"imapAddress, " +
									"imapPort, " +
									"mailbox, " +
									"NumeroGiorniRecuperoEmail, " +
									"CodCategoria, " +
									"DataUltimoAggiornamento, " +
									"CodiceDitta, " +
									"ProtocolloSmtp, " +
									"Converita" +
								") " +
							"VALUES " +
								"(" +
									"@IdMailParametri, " +
									"@userName, " +
									"@password, " +
									"@indirizzoMittente, " +
									"@imapAddress, " +
									"@imapPort, " +
									"@mailbox, " +
									"@NumeroGiorniRecuperoEmail, " +
									"@CodCategoria, " +
									"@DataUltimoAggiornamento, " +
									"@CodiceDitta, " +
									"@ProtocolloSmtp, " +
									"@Converita" +
								")";
			return cmd;
		}

		/// <summary>
		/// Funzione che effettua l'inserimento di un nuovo record nella tabella. 
		/// </summary>
		public int Insert()
		{
			// Returns the count from TnetSql.ExecuteNonQuery. IsNew is not cleared afterwards, so
			// calling Save again on the same object runs another INSERT.
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Restituisce un oggetto SqlCommand per l'aggiornamento di un record nella tabella.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();

			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

			// Writes every non-key column from the object's fields, so a field left null
			// overwrites the stored value with NULL.
			cmd.CommandText = "UPDATE " +
								"[Mail_Parametri] " +
							"SET " +
								"userName = @userName, " +
								"password = @password, " +
								"indirizzoMittente = @indirizzoMittente, " +
								"imapAddress = @imapAddress, " +
								"imapPort = @imapPort, " +
								"mailbox = @mailbox, " +
								"NumeroGiorniRecuperoEmail = @NumeroGiorniRecuperoEmail, " +
								"CodCategoria = @CodCategoria, " +
								"DataUltimoAggiornamento = @DataUltimoAggiornamento, " +
								"CodiceDitta = @CodiceDitta, " +
								"ProtocolloSmtp = @ProtocolloSmtp, " +
								"Converita = @Converita " +
							"WHERE " +
								"IdMailParametri = @IdMailParametri";

			return cmd;
		}

		/// <summary>
		/// Funzione che effettua l'aggiornamento di un record nella tabella. 
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());

		}

		/// <summary>
		/// Restituisce un oggetto SqlCommand per l'eliminazione di un record nella tabella.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			// Binds only the key and skips Verifica, since no other field takes part in the
			// statement.
			SqlCommand cmd = new SqlCommand();

			SqlParameter p_IdMailParametri;
			if (_IdMailParametri == null)
				p_IdMailParametri = new SqlParameter("@IdMailParametri", DBNull.Value);
			else
				p_IdMailParametri = new SqlParameter("@IdMailParametri", _IdMailParametri);
			p_IdMailParametri.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(p_IdMailParametri);

			cmd.CommandText = "DELETE " +
								"Mail_Parametri " +
							"WHERE " +
								"IdMailParametri = @IdMailParametri";

			return cmd;
		}

		/// <summary>
		/// Funzione che effettua l'eliminazione di un record nella tabella. 
		/// </summary>
		public int Delete()
		{
			// Returns the affected row count from TnetSql.ExecuteNonQuery; 0 means no row had this
			// key.
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Funzione che effettua il salvataggio (inserimento/aggiornamento) di un record nella tabella.
		/// Per capire se deve eseguire un inserimento o un aggiornamento si basa sul valore della proprietï¿½ IsNew
		/// </summary>
		public void Save()
		{
			// Discards the row count returned by Insert or Update.
			if (IsNew)
		    {
		        Insert();
		    }
		    else
		    {
		        Update();
		    }
		}
		/// <summary>
		/// Restituisce un oggetto SqlCommand in base al valore della proprietï¿½ IsNew
		/// se vero restituisce un insert altrimenti un update
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
		    // Builds the same command Save would run but does not execute it, so a caller can run
		    // it elsewhere. The command has no connection attached.
		    if (IsNew)
		    {
		        return this.GetInsertCommand();
		    }
		    else
		    {
		        return this.GetUpdateCommand();
		    }
		}
		#endregion

        #region Verifica
		/// <summary>
		/// Metodo privato, effettua operazioni di validazione dei parametri.
		/// </summary>
		private void Verifica()
		{
			// Null and empty strings pass, and only length is checked, using the same limits that
			// GetLength reports. For example, a 16-character CodiceDitta throws, while numeric and
			// date fields are not checked.
			if (!string.IsNullOrEmpty(_userName)) {if(_userName.Length > 256) throw new Exception ("Campo userName: la lunghezza eccede i 256 caratteri consentiti");}
			if (!string.IsNullOrEmpty(_password)) {if(_password.Length > 50) throw new Exception ("Campo password: la lunghezza eccede i 50 caratteri consentiti");}
			if (!string.IsNullOrEmpty(_indirizzoMittente)) {if(_indirizzoMittente.Length > 256) throw new Exception ("Campo indirizzoMittente: la lunghezza eccede i 256 caratteri consentiti");}
			if (!string.IsNullOrEmpty(_imapAddress)) {if(_imapAddress.Length > 256) throw new Exception ("Campo imapAddress: la lunghezza eccede i 256 caratteri consentiti");}
			if (!string.IsNullOrEmpty(_imapPort)) {if(_imapPort.Length > 256) throw new Exception ("Campo imapPort: la lunghezza eccede i 256 caratteri consentiti");}
			if (!string.IsNullOrEmpty(_mailbox)) {if(_mailbox.Length > 256) throw new Exception ("Campo mailbox: la lunghezza eccede i 256 caratteri consentiti");}
			if (!string.IsNullOrEmpty(_CodiceDitta)) {if(_CodiceDitta.Length > 15) throw new Exception ("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");}
		}
		#endregion

		#region Funzioni che restituiscono info sulla tabella
		/// <summary>
		/// funzione che restituisce la lunghezza massima del campo passato come stringa
		/// se il campo non ï¿½ contemplato ritorna -1
		/// </summary>
		public static int GetLength(string campo)
		{
			// Uses exact, case-sensitive matching on column names. Non-string columns and unknown
			// names give -1.
			if (campo == "userName") return 256;
			if (campo == "password") return 50;
			if (campo == "indirizzoMittente") return 256;
			if (campo == "imapAddress") return 256;
			if (campo == "imapPort") return 256;
			if (campo == "mailbox") return 256;
			if (campo == "CodiceDitta") return 15;
			return -1;
		}
		#endregion

		#region Funzioni di ï¿½utilitï¿½
		// funzione che restituisce il numero massimo di codice presente in tabella 
		public static int GetMaxCodice()
		{
			DataTable dt;
			// The query returns the highest IdMailParametri plus one. On an empty table MAX is
			// NULL, ISNULL turns it into 0, and the result is 1.
			dt = TnetSql.ExecuteReader("SELECT isnull (max(IdMailParametri),0)+1 AS massimo FROM  [Mail_Parametri] ");
			int maxCodice=0;
			if ((dt != null)&&(dt.Rows.Count>0))
			{
				// If no row comes back or the value does not parse, maxCodice stays 0.
				int.TryParse(dt.Rows[0]["massimo"].ToString(), out maxCodice);
			}
			return maxCodice;
		}
		
		#endregion

		#region Metodi autogenerati per le query
		/// <summary>
		/// Returns every row whose CodiceDitta equals the argument, using the equality condition
		/// added by the base query's AddWhereUguale.
		/// </summary>
		public static Mail_Parametri_Collection GetAllCollectionByDitta(object par_CodiceDitta)
		{
			Mail_Parametri_Query qry = new Mail_Parametri_Query();
			qry.AddWhereUguale("CodiceDitta", par_CodiceDitta);
			return qry.GetCollection();
		}

		#endregion
		


		#endregion
	}
	#endregion

	#region Mail_Parametri_Collection

	///<summary>
	/// Classe di tipo Collection per la tabella Mail_Parametri
	///</summary>
	[Serializable()]
	public class Mail_Parametri_Collection : System.Collections.Generic.List<Mail_Parametri>
	{
		/// <summary>
		/// Set only by GetByDataReader, from the first row's totaleRigheQuery column; otherwise it
		/// stays 0.
		/// </summary>
		private int _totaleRighePerPaginazione;

		public Mail_Parametri_Collection()
		{
		}
		
		public int TotaleRighePerPaginazione
		{
			get {return _totaleRighePerPaginazione;}
			set {_totaleRighePerPaginazione = value;}
		}
		
	}
	#endregion
	
	#region Mail_Parametri_Query

	/// <summary>
	/// Classe di utilitï¿½ per la formulazione di un comando SQL di tipo SELECT per la tabella Mail_Parametri
	/// </summary>
	public class Mail_Parametri_Query : EntityQuery
	{
		public Mail_Parametri_Query() 
		{
			// select wraps the table in a subquery aliased with the table's own name. selectTop1
			// does the same but reads only one row.
			select = "SELECT * FROM (SELECT * FROM Mail_Parametri) AS Mail_Parametri";
			selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Mail_Parametri) AS Mail_Parametri";
			
			// Registers the SqlDbType of each column on the base query through
			// ColumnCollectionSqldbtype. The list covers the same thirteen names as the Columns
			// constants.
			EntityQuery_ColumnSqlDbType coll = new EntityQuery_ColumnSqlDbType();
			coll.Add("IdMailParametri", SqlDbType.Int);
			coll.Add("userName", SqlDbType.NVarChar);
			coll.Add("password", SqlDbType.NVarChar);
			coll.Add("indirizzoMittente", SqlDbType.NVarChar);
			coll.Add("imapAddress", SqlDbType.NVarChar);
			coll.Add("imapPort", SqlDbType.NVarChar);
			coll.Add("mailbox", SqlDbType.NVarChar);
			coll.Add("NumeroGiorniRecuperoEmail", SqlDbType.Int);
			coll.Add("CodCategoria", SqlDbType.Int);
			coll.Add("DataUltimoAggiornamento", SqlDbType.DateTime);
			coll.Add("CodiceDitta", SqlDbType.NVarChar);
			coll.Add("ProtocolloSmtp", SqlDbType.Int);
			coll.Add("Converita", SqlDbType.Int);
			ColumnCollectionSqldbtype = coll;
		}

		/// <summary>
		/// Runs the command built by the base class through GetByDataReader, so rows are mapped by
		/// GetByReaderRow and come back with IsNew false.
		/// </summary>
		public Mail_Parametri_Collection GetCollection()
		{
			return Mail_Parametri.GetByDataReader(GetSqlCommand());
		}

		/// <summary>
		/// Paged rows come back through GetByDataReader, whose first row sets
		/// TotaleRighePerPaginazione when the paged command returns a totaleRigheQuery column.
		/// </summary>
		public Mail_Parametri_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
		{
			return Mail_Parametri.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
		}
	}
	#endregion
	#endregion
}
