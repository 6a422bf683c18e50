/*
 * Maps rows of the LOG_ATTIVITA_BUSINESSFILE table to objects and back. GetByReaderRow fills
 * records from a reader and marks them stored, and AddParameters feeds the insert and update
 * commands, which Verifica guards with column length limits. IsNew is set by the constructor and
 * cleared by the reader, and it decides whether Save inserts or updates. LogAttivita writes one
 * activity record, taking the current maximum Id plus one and retrying while another writer has
 * already taken that Id.
 */
using System;
using System.Text.RegularExpressions;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public class LOG_ATTIVITA_BUSINESSFILE: EntityGeneric{
		
		#region Columns Struct
		/// <summary>
		/// Column names as written in the SQL text and the reader lookups; each constant equals its
		/// own name.
		/// </summary>
		public struct Columns
		{
			public const string Id = @"Id";
			public const string Ditta = @"Ditta";
			public const string Login = @"Login";
			public const string Data = @"Data";
			public const string Operazione = @"Operazione";
			public const string Descrizione = @"Descrizione";
			public const string Query = @"Query";
			public const string Classe = @"Classe";

		}
		#endregion
		
		#region ColumnsFix Struct
		public struct ColumnsFix
		{
			public const string Data_Str = @"Data_Str";
		}
		#endregion
		
		#region Internal Variables
		private System.Int32? _Id;
		private System.String _Ditta;
		private System.String _Login;
		private System.DateTime? _Data;
		private System.String _Operazione;
		private System.String _Descrizione;
		private System.String _Query;
		private System.String _Classe;
		/// <summary>
		/// True until the record is known to exist in the table; Save and GetSaveCommand branch on
		/// it.
		/// </summary>
		private bool _IsNew;
		#endregion
		
		#region Properties
		public System.Int32? Id
		{
			get{ return _Id;}
			set{ _Id = value;}
		}
		
		public System.String Ditta
		{
			get{ return _Ditta;}
			set{ _Ditta = value;}
		}
		
		public System.String Login
		{
			get{ return _Login;}
			set{ _Login = value;}
		}
		
		public System.DateTime? Data
		{
			get{ return _Data;}
			set{ _Data = value;}
		}
		
		/// <summary>
		/// Shares _Data with Data: the getter formats it through TnetConvert and the setter parses
		/// back into it, so text that TnetConvert turns into null clears Data.
		/// </summary>
		public System.String Data_Str
		{
			get{return TnetConvert.ToDataString(_Data);}
			set{ _Data = TnetConvert.ToDatetimeOrNull(value);}
		}
		
		public System.String Operazione
		{
			get{ return _Operazione;}
			set{ _Operazione = value;}
		}
		
		public System.String Descrizione
		{
			get{ return _Descrizione;}
			set{ _Descrizione = value;}
		}
		
		public System.String Query
		{
			get{ return _Query;}
			set{ _Query = value;}
		}
		
		public System.String Classe
		{
			get{ return _Classe;}
			set{ _Classe = value;}
		}
		
		#endregion
		
		#region Not Nullable Properties
		/// <summary>
		/// A null Id reads as 0, since Convert.ToInt32 maps a null object to 0; the catch also
		/// yields 0.
		/// </summary>
		public int NN_Id
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Id);
				}
				catch
				{
					return 0;
				}
			}
		}

		/// <summary>
		/// 1900-01-01 is returned only when the conversion throws.
		/// </summary>
		public DateTime NN_Data
		{
			get
			{
				try
				{
					return Convert.ToDateTime(_Data);
				}
				catch
				{
					return new DateTime(1900, 1, 1);
				}
			}
		}
		#endregion

		#region Relazioni Nm
		#endregion

		#region Relazioni 1m
		#endregion

		#region Property di stato
		/// <summary>
		/// Neither Insert nor Update changes this flag, so a caller that saves a new record twice
		/// must set it to false in between to get an update.
		/// </summary>
		public bool IsNew
		{
			get{return _IsNew;}
			set{_IsNew = value;}
		}
		#endregion
		#region Constructors
		
		public LOG_ATTIVITA_BUSINESSFILE()
		{
			_IsNew = true;
		}
		#endregion
		#region GetByReaderRow
		
		/// <summary>
		/// A property stays null whenever its column holds DBNull; the row must carry all eight
		/// columns by name, or the reader's indexer throws.
		/// </summary>
		private static LOG_ATTIVITA_BUSINESSFILE GetByReaderRow( SqlDataReader rd )
		{	
			LOG_ATTIVITA_BUSINESSFILE rec = new LOG_ATTIVITA_BUSINESSFILE();
			if(rd["Id"] != DBNull.Value)
			{
				rec.Id = Convert.ToInt32(rd["Id"]);
			}

			if(rd["Ditta"] != DBNull.Value)
			{
				rec.Ditta = Convert.ToString(rd["Ditta"]);
			}

			if(rd["Login"] != DBNull.Value)
			{
				rec.Login = Convert.ToString(rd["Login"]);
			}

			if(rd["Data"] != DBNull.Value)
			{
				rec.Data = Convert.ToDateTime(rd["Data"]);
			}

			if(rd["Operazione"] != DBNull.Value)
			{
				rec.Operazione = Convert.ToString(rd["Operazione"]);
			}

			if(rd["Descrizione"] != DBNull.Value)
			{
				rec.Descrizione = Convert.ToString(rd["Descrizione"]);
			}

			if(rd["Query"] != DBNull.Value)
			{
				rec.Query = Convert.ToString(rd["Query"]);
			}

			if(rd["Classe"] != DBNull.Value)
			{
				rec.Classe = Convert.ToString(rd["Classe"]);
			}

			// The record came from the table, so a later Save updates it.
			rec.IsNew = false;
			return rec;
		}
		
		#endregion
		#region VerificaOrdinamento
		/// <summary>
		/// Accepts a comma-separated ORDER BY list of names made of letters, digits, underscores,
		/// dots and brackets, each optionally followed by ASC or DESC in any case: "Data DESC,
		/// [Id]" passes, while "Id;" throws ArgumentException. Null or empty input skips the check
		/// and is returned unchanged.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return ColsOrder;
		}
		#endregion
		#region GetAllCollection
		public static LOG_ATTIVITA_BUSINESSFILE_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM LOG_ATTIVITA_BUSINESSFILE "));
		}
		
		public static LOG_ATTIVITA_BUSINESSFILE_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM LOG_ATTIVITA_BUSINESSFILE ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		#endregion

		#region GetAllDataTable
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM LOG_ATTIVITA_BUSINESSFILE");
		}
		
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM LOG_ATTIVITA_BUSINESSFILE ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		#endregion

		#region GetByDataReader

		/// <summary>
		/// Runs any SELECT whose rows include the columns GetByReaderRow reads and returns one
		/// record per row, in server order. The command is bound to a connection opened here, which
		/// replaces any connection it already had.
		/// </summary>
		public static LOG_ATTIVITA_BUSINESSFILE_Collection GetByDataReader(SqlCommand cmd)
		{
			LOG_ATTIVITA_BUSINESSFILE_Collection recCollection = new LOG_ATTIVITA_BUSINESSFILE_Collection();
		
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			
			SqlDataReader rd = null;

			cmd.Connection = cn;
			cn.Open();
		
			bool first = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// Prende il valore del campo TotaleRecord la prima volta che passa
					if (first)
					{
						first = false;

						try
						{
							recCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
							//viene bypassato l'errore perchè viene utilizzato lo stesso command sql anche per altri tipi di querys
						}
					}

					// Aggiunge elemento alla collection
					recCollection.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex)
			{
				// Both catch blocks rethrow a plain Exception with the same message and the
				// original as InnerException.
				throw (new Exception(ex.Message, ex));
			}

			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
					rd.Close();

				cn.Close();
				cn.Dispose();
			}
			return recCollection;
		}
		#endregion
		#region GetByPk
		/// <summary>
		/// Filters by equality on Id and returns the first match, or null when no row has it.
		/// </summary>
		public static LOG_ATTIVITA_BUSINESSFILE GetByPk(object par_Id)
		{
			LOG_ATTIVITA_BUSINESSFILE_Query molteplicity = new LOG_ATTIVITA_BUSINESSFILE_Query();
            
			molteplicity.AddWhereUguale("Id", par_Id);

            LOG_ATTIVITA_BUSINESSFILE_Collection rec = molteplicity.GetCollection();

			if (rec.Count > 0)
			{
				return rec[0];
			}
			else
			{
				return null;
			}
		}

		#endregion
		#region AddParameters
		
		/// <summary>
		/// Adds all eight typed parameters, so one set serves both the INSERT and the UPDATE text;
		/// a null field is sent as DBNull.Value.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
            SqlParameter par_Id;
			
			if(_Id.HasValue == false)
				par_Id = new SqlParameter("@Id", DBNull.Value);
            else
                par_Id = new SqlParameter("@Id", _Id);
            
			par_Id.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_Id);
			SqlParameter par_Ditta;
			
			if(_Ditta == null)
				par_Ditta = new SqlParameter("@Ditta", DBNull.Value);
            else
				par_Ditta = new SqlParameter("@Ditta", _Ditta);
            
			par_Ditta.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Ditta);
			SqlParameter par_Login;
			
			if(_Login == null)
				par_Login = new SqlParameter("@Login", DBNull.Value);
            else
				par_Login = new SqlParameter("@Login", _Login);
            
			par_Login.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Login);
			SqlParameter par_Data;
			
			if(_Data.HasValue == false)
				par_Data = new SqlParameter("@Data", DBNull.Value);
            else
				par_Data = new SqlParameter("@Data", _Data);
            
			par_Data.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(par_Data);
			SqlParameter par_Operazione;
			
			if(_Operazione == null)
				par_Operazione = new SqlParameter("@Operazione", DBNull.Value);
            else
				par_Operazione = new SqlParameter("@Operazione", _Operazione);
            
			par_Operazione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Operazione);
			SqlParameter par_Descrizione;
			
			if(_Descrizione == null)
				par_Descrizione = new SqlParameter("@Descrizione", DBNull.Value);
            else
				par_Descrizione = new SqlParameter("@Descrizione", _Descrizione);
            
			par_Descrizione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Descrizione);
			SqlParameter par_Query;
			
			if(_Query == null)
				par_Query = new SqlParameter("@Query", DBNull.Value);
            else
				par_Query = new SqlParameter("@Query", _Query);
            
			par_Query.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Query);
			SqlParameter par_Classe;
			
			if(_Classe == null)
				par_Classe = new SqlParameter("@Classe", DBNull.Value);
            else
				par_Classe = new SqlParameter("@Classe", _Classe);
            
			par_Classe.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(par_Classe);
		
		}
		#endregion
		#region GestioneForeignKeyCommandCollection
		#endregion
		#region GetInsertCommand
		/// <summary>
		/// Verifica runs first, so an over-long field throws and no command is built.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			
			SqlCommand cmd = new SqlCommand();
			        
			AddParameters(cmd);
            
			#region commandtext
            // Id is written like the other columns, so the caller must set it; LogAttivita does so
            // through GetMax.
            cmd.CommandText = "INSERT INTO LOG_ATTIVITA_BUSINESSFILE(Id, Ditta, Login, Data, Operazione, Descrizione, Query, Classe) VALUES (@Id, @Ditta, @Login, @Data, @Operazione, @Descrizione, @Query, @Classe)";
            #endregion

            return cmd;
		}
		#endregion
		#region Insert
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		#endregion
		#region GetUpdateCommand
		public SqlCommand GetUpdateCommand()
		{        
			Verifica();
			
			SqlCommand cmd = new SqlCommand();
            
			AddParameters(cmd);

			#region commandtext
			// Every column except Id is overwritten, with NULL for null fields; @Id only selects
			// the row.
			cmd.CommandText = "UPDATE LOG_ATTIVITA_BUSINESSFILE SET Ditta = @Ditta,Login = @Login,Data = @Data,Operazione = @Operazione,Descrizione = @Descrizione,Query = @Query,Classe = @Classe WHERE Id = @Id";
            #endregion

            return cmd;
		}
		#endregion
		#region Update
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		#endregion
		#region GetDeleteCommand
		/// <summary>
		/// Sends only the Id and skips Verifica, since no other field is written.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter par_Id;

			if(_Id.HasValue == false)
				par_Id = new SqlParameter("@Id", DBNull.Value);
            else
				par_Id = new SqlParameter("@Id", _Id);

			par_Id.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par_Id);

			#region commandtext
			cmd.CommandText = "DELETE LOG_ATTIVITA_BUSINESSFILE WHERE Id = @Id";
            #endregion

            return cmd;
		}
		#endregion
		#region Delete
		public int Delete()
		{
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion

		#region Save
		/// <summary>
		/// The value returned by Insert or Update is discarded.
		/// </summary>
		public void Save()
		{ 
			if (IsNew)
				Insert();
			else
				Update();
		}

		public SqlCommand GetSaveCommand()
		{ 
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
		#endregion
		#region Verifica
		/// <summary>
		/// Limits mirror GetLength; null fields pass, and the first over-long one throws, e.g. a
		/// 16-character Ditta.
		/// </summary>
		private void Verifica()
		{
			if ((_Ditta != null) && (_Ditta.Length > 15))
			{
				throw new Exception("Campo Ditta: la lunghezza eccede i 15 caratteri consentiti");
			}
			if ((_Login != null) && (_Login.Length > 50))
			{
				throw new Exception("Campo Login: la lunghezza eccede i 50 caratteri consentiti");
			}
			if ((_Operazione != null) && (_Operazione.Length > 50))
			{
				throw new Exception("Campo Operazione: la lunghezza eccede i 50 caratteri consentiti");
			}
			if ((_Descrizione != null) && (_Descrizione.Length > 1000))
			{
				throw new Exception("Campo Descrizione: la lunghezza eccede i 1000 caratteri consentiti");
			}
			if ((_Query != null) && (_Query.Length > 1000))
			{
				throw new Exception("Campo Query: la lunghezza eccede i 1000 caratteri consentiti");
			}
			if ((_Classe != null) && (_Classe.Length > 200))
			{
				throw new Exception("Campo Classe: la lunghezza eccede i 200 caratteri consentiti");
			}
		}
		#endregion
		#region GetLength
		/// <summary>
		/// Returns the limit Verifica checks for a text column, or -1 for Id, Data and any unknown
		/// name; matching is case-sensitive, so "ditta" gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if(campo == "Ditta")
			{
				return 15;
			}
			if(campo == "Login")
			{
				return 50;
			}
			if(campo == "Operazione")
			{
				return 50;
			}
			if(campo == "Descrizione")
			{
				return 1000;
			}
			if(campo == "Query")
			{
				return 1000;
			}
			if(campo == "Classe")
			{
				return 200;
			}
			return -1;
		}
        #endregion
        #region GetMax
		/// <summary>
		/// isnull turns an empty table into 0, so the first Id LogAttivita computes is 1.
		/// </summary>
		public static int GetMax()
		{
			string cmdSelect = " SELECT  isnull(max(ID),0) AS massimo FROM  Log_Attivita_BusinessFile ";
			DataTable tbMax = TnetSql.ExecuteReader(cmdSelect);
			return System.Convert.ToInt32(tbMax.Rows[0].Field<int>(0).ToString());
		}
        #endregion
        #region Tabelle Correlate
        #endregion

        #region Funzioni Statiche per Statistiche
        /// <summary>
        /// Returns only Descrizione for rows with Id from id_Inizio to id_Fine, both included by
        /// BETWEEN (10 and 20 cover 10 through 20), Operazione equal to the name of
        /// OPERAZIONE_BEGIN and Classe equal to the name of SEZIONE_INTEGRAZIONEBF, ordered by Id.
        /// </summary>
        public static System.Data.DataTable GetLogAggiornamentoIntegrazioneBus(int id_Inizio, int id_Fine)
        {
            return TnetSql.ExecuteReader(" select [Descrizione] from [LOG_ATTIVITA_BUSINESSFILE] " +
               " where[id]   BETWEEN " + id_Inizio + " "
               + " AND " + id_Fine + "  and [Operazione] = '" + LOG_TIPO_OPERAZIONE.OPERAZIONE_BEGIN + "' " +
               " and[Classe] = '" + LOG_TIPO_OPERAZIONE.SEZIONE_INTEGRAZIONEBF.ToString() + "' " +
               " order by[Id] ");
        }


        /// <summary>
        /// For callers that do not need the new Id, which is collected in a local and dropped.
        /// </summary>
        public static Boolean LogAttivita(string _Ditta, string _Login, LOG_TIPO_OPERAZIONE _Operazione, string _Descrizione, string _Query, string _Classe, ref string Errore) { var IdInserto = 0; return LogAttivita(_Ditta, _Login, _Operazione, _Descrizione, _Query, _Classe, ref IdInserto, ref Errore); }

        /// <summary>
        /// Returns true after inserting a record stamped with DateTime.Now, or false with
        /// ex.ToString() in Errore; nothing is thrown. IdInserto keeps the last Id tried even on
        /// failure, and Errore is untouched on success.
        /// </summary>
        public static Boolean LogAttivita(string _Ditta, string _Login, LOG_TIPO_OPERAZIONE _Operazione, string _Descrizione, string _Query, string _Classe,ref Int32 IdInserto, ref string Errore)
        {
            try
            {
                LOG_ATTIVITA_BUSINESSFILE insert = new LOG_ATTIVITA_BUSINESSFILE()
                {
                    Data = DateTime.Now,
                    Ditta = _Ditta,
                    Login = _Login,
                    Operazione = _Operazione.ToString(),
                    Descrizione = _Descrizione,
                    Query = _Query,
                    Classe = _Classe
                };
                // With a maximum of 41 the first try uses 42; if that insert fails and GetMax now
                // returns 42 or more, the loop tries 43, while a maximum still at 41 rethrows to
                // the outer catch.
                while (true)
                {
                    IdInserto= GetMax() + 1;
                    insert.Id = IdInserto;
                    try
                    {
                        // Insert runs Verifica, so an over-long field fails without moving the
                        // maximum and ends in the rethrow, not a retry.
                        insert.Insert();
                        break;
                    }
                    catch (Exception)
                    {
                        //Id preso nel frattempo da un'altra richiesta: si riprova con il nuovo massimo
                        if (GetMax() < IdInserto)
                            throw;
                    }
                }
    
                return true;
            }
            catch(Exception ex){
                Errore = ex.ToString();
                return false;
            }
        }
    #endregion Funzioni Statiche per Statistiche

    }

    public class LOG_ATTIVITA_BUSINESSFILE_Validation
	{
		#region Constructors
		public LOG_ATTIVITA_BUSINESSFILE_Validation()
		{}
		#endregion
	}
}
