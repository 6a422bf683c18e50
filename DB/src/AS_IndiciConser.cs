/*
 * Maps one row of the AS_IndiciConser table to an object and back. Reads go through
 * GetByDataReader, which opens its own connection, runs a command that selects every column, and
 * builds one object per row with GetByReaderRow, marking each as not new. Writes build
 * parameterized INSERT, UPDATE or DELETE commands from the private fields via AddParameters, after
 * Verifica has checked string lengths. Save and GetSaveCommand choose between INSERT and UPDATE
 * from IsNew. ResetInsert rebuilds a static command list, optionally seeded with a delete for one
 * lotto.
 */
using System;
using System.Linq;
using System.Text;
using System.Data.SqlClient;
using System.Data;
using Utility;

namespace DB
{
	/// <summary>
	/// Rappresenta un record della tabella [AS_IndiciConser]
	/// </summary>
    public partial class AS_IndiciConser : EntityGeneric
	{
		private Nullable<Int32> _Id;
		private Int32? _CodiceLotto;
		private Int32? _CodiceTipoDocumento;
		private String _NomeFile;
		private Int32? _Id_Notifica;
		private String _Id_PadreNotifica;
		private String _MessageId;
		private DateTime? _DataNotifica;
		private String _Tipo;
		private Int32? _IdCategoria;
		private Int32? _IdCampo;
		private String _CodiceDitta;
		
		/// <summary>
		/// True for an instance built with new and false for one read by GetByReaderRow; Save and
		/// GetSaveCommand use it to choose INSERT or UPDATE, and only Save flips it after a
		/// successful insert.
		/// </summary>
		private Boolean _IsNew;

		/// <summary>
		/// Static, so a single command list is shared by every caller in the process; ResetInsert
		/// replaces it wholesale each time it runs.
		/// </summary>
		private static TnetSqlCommandCollection collInsertIndiciRicerca;
		
		#region Definizione dei campi

		public Nullable<Int32> Id
		{
			get { return _Id; }
			set { _Id = value; }
		}

		public Int32? CodiceLotto
		{
			get { return _CodiceLotto; }
			set { _CodiceLotto = value; }
		}

		public Int32? CodiceTipoDocumento
		{
			get { return _CodiceTipoDocumento; }
			set { _CodiceTipoDocumento = value; }
		}

		public String NomeFile
		{
			get { return _NomeFile; }
			set { _NomeFile = value; }
		}

		public Int32? Id_Notifica
		{
			get { return _Id_Notifica; }
			set { _Id_Notifica = value; }
		}

		public String Id_PadreNotifica
		{
			get { return _Id_PadreNotifica; }
			set { _Id_PadreNotifica = value; }
		}

		public String MessageId
		{
			get { return _MessageId; }
			set { _MessageId = value; }
		}

		public DateTime? DataNotifica
		{
			get { return _DataNotifica; }
			set { _DataNotifica = value; }
		}

		/// <summary>
		/// String view of the same _DataNotifica field, formatted and parsed through TnetConvert;
		/// setting it overwrites DataNotifica.
		/// </summary>
		public String DataNotifica_Str
		{
			get { return TnetConvert.ToDataString(_DataNotifica); }
			set { _DataNotifica = TnetConvert.ToDatetimeOrNull(value); }
		}

		public String Tipo
		{
			get { return _Tipo; }
			set { _Tipo = value; }
		}

		public Int32? IdCategoria
		{
			get { return _IdCategoria; }
			set { _IdCategoria = value; }
		}

		public Int32? IdCampo
		{
			get { return _IdCampo; }
			set { _IdCampo = value; }
		}

		public String CodiceDitta
		{
			get { return _CodiceDitta; }
			set { _CodiceDitta = value; }
		}

		/// <summary>
		/// A null _Id is boxed to a null object, and Convert.ToInt32 returns 0 for null, so a
		/// missing value reads as 0 without reaching the catch; the other integer NN_ properties
		/// follow the same rule.
		/// </summary>
		public Int32 NN_Id
		{
			get { try { return Convert.ToInt32(_Id); } catch { return 0; } }
		}

		public Int32 NN_CodiceLotto
		{
			get { try { return Convert.ToInt32(_CodiceLotto); } catch { return 0; } }
		}

		public Int32 NN_CodiceTipoDocumento
		{
			get { try { return Convert.ToInt32(_CodiceTipoDocumento); } catch { return 0; } }
		}

//		NomeFile è un campo stringa senza trim


//		NomeFile è un campo stringa senza trim


		public Int32 NN_Id_Notifica
		{
			get { try { return Convert.ToInt32(_Id_Notifica); } catch { return 0; } }
		}

//		Id_PadreNotifica è un campo stringa senza trim


//		Id_PadreNotifica è un campo stringa senza trim


//		MessageId è un campo stringa senza trim


//		MessageId è un campo stringa senza trim


		public DateTime NN_DataNotifica
		{
			// For a null _DataNotifica, Convert.ToDateTime(object) returns DateTime.MinValue
			// rather than throwing, so the 1900-01-01 fallback is produced only when the
			// conversion itself throws.
			get { try { return Convert.ToDateTime(_DataNotifica); } catch { return new DateTime(1900, 1, 1); } }
		}

//		Tipo è un campo stringa senza trim


//		Tipo è un campo stringa senza trim


		public Int32 NN_IdCategoria
		{
			get { try { return Convert.ToInt32(_IdCategoria); } catch { return 0; } }
		}

		public Int32 NN_IdCampo
		{
			get { try { return Convert.ToInt32(_IdCampo); } catch { return 0; } }
		}

//		CodiceDitta è un campo stringa senza trim


//		CodiceDitta è un campo stringa senza trim

		public Boolean IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion

		/// <summary>
		/// New instances start with IsNew set, so their first Save inserts; every field stays null
		/// until assigned.
		/// </summary>
		public AS_IndiciConser() {
			_IsNew = true;
		}

        /// <summary>
        /// Reads all twelve columns by name, so the reader's result set must contain each of them
        /// or the indexer throws. A DBNull column is skipped and its property stays null; any other
        /// value is converted to the property's type.
        /// </summary>
        private static AS_IndiciConser GetByReaderRow(SqlDataReader rd)
        {
            AS_IndiciConser p = new AS_IndiciConser();
			
			//Definizione dei campi che possono leggere il db
			if (rd["Id"] != DBNull.Value) p.Id = Convert.ToInt32(rd["Id"]);
			if (rd["CodiceLotto"] != DBNull.Value) p.CodiceLotto = Convert.ToInt32(rd["CodiceLotto"]);
			if (rd["CodiceTipoDocumento"] != DBNull.Value) p.CodiceTipoDocumento = Convert.ToInt32(rd["CodiceTipoDocumento"]);
			if (rd["NomeFile"] != DBNull.Value) p.NomeFile = Convert.ToString(rd["NomeFile"]);
			if (rd["Id_Notifica"] != DBNull.Value) p.Id_Notifica = Convert.ToInt32(rd["Id_Notifica"]);
			if (rd["Id_PadreNotifica"] != DBNull.Value) p.Id_PadreNotifica = Convert.ToString(rd["Id_PadreNotifica"]);
			if (rd["MessageId"] != DBNull.Value) p.MessageId = Convert.ToString(rd["MessageId"]);
			if (rd["DataNotifica"] != DBNull.Value) p.DataNotifica = Convert.ToDateTime(rd["DataNotifica"]);
			if (rd["Tipo"] != DBNull.Value) p.Tipo = Convert.ToString(rd["Tipo"]);
			if (rd["IdCategoria"] != DBNull.Value) p.IdCategoria = Convert.ToInt32(rd["IdCategoria"]);
			if (rd["IdCampo"] != DBNull.Value) p.IdCampo = Convert.ToInt32(rd["IdCampo"]);
			if (rd["CodiceDitta"] != DBNull.Value) p.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
			// Objects coming from the database are marked as existing, so a later Save issues an
			// UPDATE keyed on Id.
			p.IsNew = false;
			return p;
		}

		public static AS_IndiciConser_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_IndiciConser " ));
		}

		public static AS_IndiciConser_Collection GetAllCollection_Ord(String ColsOrder)
		{
			// ORDER BY cannot take parameters, so the column list is checked before it is
			// concatenated into the SQL text; a rejected list throws ArgumentException and no
			// query runs.
			VerificaColsOrder(ColsOrder);
			return GetByDataReader(new SqlCommand("SELECT * FROM AS_IndiciConser ORDER BY " + ColsOrder + " "));
		}

		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM AS_IndiciConser");
		}

		public static DataTable GetAllDatatable_Ord(String ColsOrder)
		{
			VerificaColsOrder(ColsOrder);
			return TnetSql.ExecuteReader("SELECT * FROM AS_IndiciConser ORDER BY " + ColsOrder + " ");
		}

		/// <summary>
		/// Verifica che l'ordinamento contenga solo nomi di colonna, spazi, virgole e parentesi quadre
		/// </summary>
		/// <param name="ColsOrder">Colonne di ordinamento</param>
		private static void VerificaColsOrder(String ColsOrder)
		{
			// A null or empty list skips the pattern check and passes; any other text must match
			// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, compared case-insensitively.
			if (!String.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		}

        /// <summary>
        /// Crea un oggetto AS_IndiciConser e lo valorizza in una lista 
        /// </summary>
        /// <param name="cmd">Un SqlCommand con una query che estrae tutti i campi dela tabella [AS_IndiciConser ]</param>
        /// <returns>Un AS_IndiciConser_Collection che può essere vuoto</returns>
        public static AS_IndiciConser_Collection GetByDataReader(SqlCommand cmd)
		{
			// Each call creates, opens and disposes its own connection from
			// TnetSql.ConnectionString, so the results are fully read before the method returns.
			AS_IndiciConser_Collection PrgAllCls = new AS_IndiciConser_Collection();
			SqlConnection PrgAllCon = new SqlConnection(TnetSql.ConnectionString);

			SqlDataReader PrgAllrd = null;
			// Overwrites whatever connection the caller set on cmd, so every command passed in
			// here runs on this fresh connection.
			cmd.Connection = PrgAllCon;
			// Opened before the try block, so a failure to connect propagates as thrown, without
			// the wrapping applied below.
			PrgAllCon.Open();
            bool IsPrimaRiga = true;
            try
			{
				PrgAllrd = cmd.ExecuteReader();
				while(PrgAllrd.Read())
				{
                    // The paging total is read once, from the first row only; later rows are not
                    // checked for it.
                    if (IsPrimaRiga)
                    {
                        IsPrimaRiga = false;
                        try
                        {
                            // If the result has no totaleRigheQuery column the indexer throws and
                            // the empty catch swallows it, leaving the total at 0; the same
                            // happens if the value is not a boxed int. An empty result never
                            // reaches this line, so its total also stays 0.
                            PrgAllCls.TotaleRighePerPaginazione = (int)PrgAllrd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
					PrgAllCls.Add(GetByReaderRow(PrgAllrd));
				}
			}
			catch(SqlException SqlEx)
			{
				// Both catch blocks rethrow as a plain Exception with the same message and the
				// original as InnerException, so callers see Exception rather than SqlException.
				throw new Exception(SqlEx.Message,SqlEx);
			}
			catch(Exception Ex)
			{
				throw new Exception(Ex.Message,Ex);
			}
			finally
			{
				// Runs on success and on failure: the reader is closed if it was created, then the
				// connection is closed and disposed.
				if (PrgAllrd != null && !PrgAllrd.IsClosed)
					PrgAllrd.Close();
				PrgAllCon.Close();
				PrgAllCon.Dispose();
			}
			return PrgAllCls;
		}
		
		/// <summary>
		/// Filters on the Id column through the query object and returns the first match, or null
		/// when no row has that Id.
		/// </summary>
		public static AS_IndiciConser GetByPk(Object par_Id)
		{
			AS_IndiciConser_Query PrgQuery = new AS_IndiciConser_Query();
			PrgQuery.AddWhereUguale(AS_IndiciConser.Columns.Id, par_Id);
			AS_IndiciConser_Collection PrgRec = PrgQuery.GetCollection();
			if (PrgRec.Count > 0)
				return PrgRec[0];
			return null;
		}
		
        private void AddParameters(SqlCommand cmd)
        {
							SqlParameter pId;
			if (_Id == null) 
				pId = new SqlParameter("@Id", DBNull.Value);
			else
				pId = new SqlParameter("@Id", _Id);
			// The type is set explicitly after construction, so the declared type does not depend
			// on the value passed, which is DBNull for null fields.
			pId.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(pId);
			
			SqlParameter pCodiceLotto;
			if (_CodiceLotto == null) 
				pCodiceLotto = new SqlParameter("@CodiceLotto", DBNull.Value);
			else
				pCodiceLotto = new SqlParameter("@CodiceLotto", _CodiceLotto);
			pCodiceLotto.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(pCodiceLotto);
						
			SqlParameter pCodiceTipoDocumento;
			if (_CodiceTipoDocumento == null) 
				pCodiceTipoDocumento = new SqlParameter("@CodiceTipoDocumento", DBNull.Value);
			else
				pCodiceTipoDocumento = new SqlParameter("@CodiceTipoDocumento", _CodiceTipoDocumento);
			pCodiceTipoDocumento.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(pCodiceTipoDocumento);
						
			SqlParameter pNomeFile;
			if (_NomeFile == null) 
				pNomeFile = new SqlParameter("@NomeFile", DBNull.Value);
			else
				pNomeFile = new SqlParameter("@NomeFile", _NomeFile);
			pNomeFile.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(pNomeFile);
						
			SqlParameter pId_Notifica;
			if (_Id_Notifica == null) 
				pId_Notifica = new SqlParameter("@Id_Notifica", DBNull.Value);
			else
				pId_Notifica = new SqlParameter("@Id_Notifica", _Id_Notifica);
			pId_Notifica.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(pId_Notifica);
						
			SqlParameter pId_PadreNotifica;
			if (_Id_PadreNotifica == null) 
				pId_PadreNotifica = new SqlParameter("@Id_PadreNotifica", DBNull.Value);
			else
				pId_PadreNotifica = new SqlParameter("@Id_PadreNotifica", _Id_PadreNotifica);
			pId_PadreNotifica.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(pId_PadreNotifica);
						
			SqlParameter pMessageId;
			if (_MessageId == null) 
				pMessageId = new SqlParameter("@MessageId", DBNull.Value);
			else
				pMessageId = new SqlParameter("@MessageId", _MessageId);
			pMessageId.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(pMessageId);
						
			SqlParameter pDataNotifica;
			if (_DataNotifica == null) 
				pDataNotifica = new SqlParameter("@DataNotifica", DBNull.Value);
			else
				pDataNotifica = new SqlParameter("@DataNotifica", _DataNotifica);
			pDataNotifica.SqlDbType = System.Data.SqlDbType.DateTime;
			cmd.Parameters.Add(pDataNotifica);
						
			SqlParameter pTipo;
			if (_Tipo == null) 
				pTipo = new SqlParameter("@Tipo", DBNull.Value);
			else
				pTipo = new SqlParameter("@Tipo", _Tipo);
			pTipo.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(pTipo);
						
			SqlParameter pIdCategoria;
			if (_IdCategoria == null) 
				pIdCategoria = new SqlParameter("@IdCategoria", DBNull.Value);
			else
				pIdCategoria = new SqlParameter("@IdCategoria", _IdCategoria);
			pIdCategoria.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(pIdCategoria);
						
			SqlParameter pIdCampo;
			if (_IdCampo == null) 
				pIdCampo = new SqlParameter("@IdCampo", DBNull.Value);
			else
				pIdCampo = new SqlParameter("@IdCampo", _IdCampo);
			pIdCampo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(pIdCampo);
						
			SqlParameter pCodiceDitta;
			if (_CodiceDitta == null) 
				pCodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
			else
				pCodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
			pCodiceDitta.SqlDbType = System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(pCodiceDitta);
						
		}

		public SqlCommand GetInsertCommand()
		{
			// Verifica runs first, so a too-long string throws before any command is built.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Id is written explicitly like every other column, so the caller must set it; a null
			// Id is sent as NULL.
			cmd.CommandText = "" +
				"INSERT INTO AS_IndiciConser(Id, CodiceLotto, CodiceTipoDocumento, NomeFile, Id_Notifica, Id_PadreNotifica, MessageId, DataNotifica, Tipo, IdCategoria, IdCampo, CodiceDitta) VALUES (@Id, @CodiceLotto, @CodiceTipoDocumento, @NomeFile, @Id_Notifica, @Id_PadreNotifica, @MessageId, @DataNotifica, @Tipo, @IdCategoria, @IdCampo, @CodiceDitta)";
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
			// Every non-key column is overwritten from the current fields, nulls included, and the
			// row is matched on Id; this command never changes Id itself.
			cmd.CommandText = "" +
				"UPDATE AS_IndiciConser SET CodiceLotto = @CodiceLotto,CodiceTipoDocumento = @CodiceTipoDocumento,NomeFile = @NomeFile,Id_Notifica = @Id_Notifica,Id_PadreNotifica = @Id_PadreNotifica,MessageId = @MessageId,DataNotifica = @DataNotifica,Tipo = @Tipo,IdCategoria = @IdCategoria,IdCampo = @IdCampo,CodiceDitta = @CodiceDitta" +
				" WHERE Id = @Id";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter pId;
			// Delete needs only the key, so it builds just @Id and skips Verifica; with a null Id
			// the WHERE compares with NULL, which matches no row under the default ANSI_NULLS
			// setting.
			if (_Id == null) 
				pId = new SqlParameter("@Id", DBNull.Value);
			else
				pId = new SqlParameter("@Id", _Id);
			pId.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(pId);
			
			cmd.CommandText = "" +
				"DELETE AS_IndiciConser" +
				" WHERE Id = @Id";
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// Chooses INSERT or UPDATE from IsNew and then marks the object as existing; if Insert
		/// throws, IsNew stays true, so a retry inserts again.
		/// </summary>
		public void Save()
		{
			if (IsNew)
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
		/// Ritorna il command per eseguire l'aggiornamento o l'inserimento per la transazione corrente
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetSaveCommand()
		{
			// Returns the same command Save would run, without executing it or changing IsNew, so
			// the caller runs it and updates IsNew itself.
			if (IsNew)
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
						// Null and empty strings pass, and only lengths above the limits throw: a
						// 16-character CodiceDitta fails while 15 passes. Numeric and date fields
						// are not checked.
						if ( !string.IsNullOrEmpty(_NomeFile) && _NomeFile.Length > 500)
									throw new Exception("Campo NomeFile: la lunghezza eccede i 500 caratteri consentiti");
			if ( !string.IsNullOrEmpty(_Id_PadreNotifica) && _Id_PadreNotifica.Length > 50)
									throw new Exception("Campo Id_PadreNotifica: la lunghezza eccede i 50 caratteri consentiti");
			if ( !string.IsNullOrEmpty(_MessageId) && _MessageId.Length > 500)
									throw new Exception("Campo MessageId: la lunghezza eccede i 500 caratteri consentiti");
			if ( !string.IsNullOrEmpty(_Tipo) && _Tipo.Length > 500)
									throw new Exception("Campo Tipo: la lunghezza eccede i 500 caratteri consentiti");
			if ( !string.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15)
									throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
						}
		
		/// <summary>
		/// Ritorna la lunghezza massima consentita per il campo in input
		/// </summary>
		/// <param name="campo">NomeCampo</param>
		/// <returns> -1 se il campo non esiste</returns>
		public static int GetLength(string campo)
		{
						// Limits match those in Verifica. The comparison is case-sensitive, so
						// "nomefile" returns -1, as does every numeric or date column.
						if (campo == "NomeFile")
				return 500;
			if (campo == "Id_PadreNotifica")
				return 50;
			if (campo == "MessageId")
				return 500;
			if (campo == "Tipo")
				return 500;
			if (campo == "CodiceDitta")
				return 15;

						return -1;
		}
		
        /// <summary>
        /// ritorna il valore dell'id del record con valore più alto nella tabeladi interesse
        /// </summary>
        /// <returns></returns>
        public static Int32 GetMaxCodice()
        {
            StringBuilder strQuery = new StringBuilder();
            // isnull turns the NULL that max returns on an empty table into 0, so stored Ids 3 and
            // 7 give 7, and no rows give 0.
            strQuery.Append("SELECT isnull (max(Id),0) AS massimo FROM  [AS_IndiciConser] ");
            DataTable Dt = TnetSql.ExecuteReader(strQuery.ToString());
            int massimo = 0;
            if (Dt != null && Dt.Rows.Count > 0)
                int.TryParse(Dt.Rows[0]["massimo"].ToString(), out massimo);
            return massimo;
        }
        /// <summary>
        /// Resetta la cache delle query di insert
        /// </summary>
        public static void ResetInsert(Int32? codlotto)
        {
            // Each call discards the previous static list and starts a new one, so any commands
            // added before are lost.
            collInsertIndiciRicerca = new TnetSqlCommandCollection();
            if (codlotto.HasValue)
            {
                // When a lotto is given, the new list starts with a delete for that lotto's rows:
                // codlotto 42 yields one command removing rows with CodiceLotto 42, while null
                // leaves the list empty. The command is only added here, not executed.
                String strDelete = "Delete from AS_IndiciConser where CodiceLotto=@CodiceLotto ";
                SqlCommand cmdIns = new SqlCommand();
                cmdIns.CommandText = strDelete;
                SqlParameter pparIsRicerca = new SqlParameter("@CodiceLotto", codlotto.Value);
                pparIsRicerca.SqlDbType = System.Data.SqlDbType.Int;
                cmdIns.Parameters.Add(pparIsRicerca);
                collInsertIndiciRicerca.AddCommand(cmdIns);
            }
        }

        /// <summary>
        /// Constant values equal the SQL column names, so they can be passed wherever a column name
        /// string is expected, as GetByPk does with Columns.Id.
        /// </summary>
        public struct Columns
        {
            public const string Id = "Id";
            public const string CodiceLotto = "CodiceLotto";
            public const string CodiceTipoDocumento = "CodiceTipoDocumento";
            public const string NomeFile = "NomeFile";
            public const string Id_Notifica = "Id_Notifica";
            public const string Id_PadreNotifica = "Id_PadreNotifica";
            public const string MessageId = "MessageId";
            public const string DataNotifica = "DataNotifica";
            public const string Tipo = "Tipo";
            public const string IdCategoria = "IdCategoria";
            public const string IdCampo = "IdCampo";
            public const string CodiceDitta = "CodiceDitta";
        }

        /// <summary>
        /// Names the string property DataNotifica_Str, which has no column of its own in the table.
        /// </summary>
        public struct ColumnsFix
        {
            public const string DataNotifica_Str = "DataNotifica_Str";
        }
    }
}
