using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
 

namespace DB
{
	/// <summary>
	/// Classe Recent
	/// </summary>
	public class Recent : EntityGeneric
	{

        #region Metodi_Static

        public static Recent GetByPkLogin(object par_Codice)
        {
            Recent_Query query = new Recent_Query();
            query.AddWhereUguale(Columns.Codice, par_Codice);
            Recent_Collection collection = query.GetCollection();
            if (collection.Count > 0)
                return collection[0];
            else
                return null;
        }

        /// <summary>
        /// Ritorna il comando di cancellazione dalla tabella
        /// </summary>
        public static System.Data.SqlClient.SqlCommand GetDeleteCommand(string loginDel)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            System.Data.SqlClient.SqlParameter parUtente;
            if (loginDel == null)
            {
                parUtente = new System.Data.SqlClient.SqlParameter("@Utente", System.DBNull.Value);
            }
            else
            {
                parUtente = new System.Data.SqlClient.SqlParameter("@Utente", loginDel);
            }
            parUtente.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(parUtente);
            cmd.CommandText = "DELETE Recent WHERE Utente = @Utente ";
            return cmd;
        }
        #endregion

        #region campi
        string _Utente;
        string _Codice;
        string _Valore;
        #endregion

        #region Proprieta

		/// <summary>
		/// campo Utente
		/// </summary>
		public string Utente 
		{
			get{ return _Utente;}
			set{ _Utente = value;}
		}

		/// <summary>
		/// campo Codice
		/// </summary>
		public string Codice 
		{
			get{ return _Codice;}
			set{ _Codice = value;}
		}

		/// <summary>
		/// campo Valore
		/// </summary>
		public string Valore 
		{
			get{ return _Valore;}
			set{ _Valore = value;}
		}

		bool _IsNew;
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		#endregion
		#region Costruttori
		
		/// <summary>
		/// Inizializza una nuova istanza della classe <see cref="Recent"/>.
		/// </summary>
		public Recent() 
		{
			_IsNew = true;

			}

		#endregion

		#region Metodi_Static

		private static Recent GetByReaderRow(SqlDataReader rd)
		{
			Recent item = new Recent();
			if(rd["Utente"]!=DBNull.Value) item.Utente = Convert.ToString(rd["Utente"]);
			if(rd["Codice"]!=DBNull.Value) item.Codice = Convert.ToString(rd["Codice"]);
			if(rd["Valore"]!=DBNull.Value) item.Valore = Convert.ToString(rd["Valore"]);
			item.IsNew=false;
			return item;
		}

		/// <summary>
		/// Verifica che l'ordinamento contenga solo nomi di colonna e separatori
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Recent sottoforma di collection
		/// </summary>
        public static  Recent_Collection GetAllCollection()
		{
			return GetByDataReader (new SqlCommand ("SELECT * FROM Recent "));
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Recent od ordinati in base alla stringa passata come parametro
		/// </summary>
        public static  Recent_Collection GetAllCollection_Ord (string ColsOrder)
		{
			return GetByDataReader (new SqlCommand ("SELECT * FROM Recent ORDER BY " + VerificaOrdinamento(ColsOrder)+  " "));
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Recent sottoforma di DataTable
		/// </summary>
        public static  DataTable GetAllDatatable ()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Recent");
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Recent ordinati in base alla stringa passata come parametro
		/// </summary>
        public static  DataTable GetAllDatatable_Ord (string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Recent ORDER BY " + VerificaOrdinamento(ColsOrder)+  " ");
		}

		/// <summary>
		/// Ritorna una Recent_Collection ottenuta da un SqlCommand
		/// </summary>
		/// <param name="cmd">SqlCommand con tutti i parametri necessari</param>
		/// <returns>Ritorna una collection di tipo Recent_Collection</returns>
        public static  Recent_Collection GetByDataReader(SqlCommand cmd)
		{
			Recent_Collection collection = new Recent_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd=null;
			
			cmd.Connection = conn;
			conn.Open();
			bool firstRow = true;
			try
			{
				rd = cmd.ExecuteReader();
				while(rd.Read())
				{
					if (firstRow)
					{
						firstRow = false;
						try
						{
							collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch { }
					}
					collection.Add(GetByReaderRow(rd));
				}
				return collection;
			}
			catch (SqlException SqlEx)
			{
				throw new Exception(SqlEx.Message, SqlEx);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if(rd != null && !rd.IsClosed) rd.Close();
				conn.Close();
				conn.Dispose();
			}
		}

		/// <summary>
		/// Ritorna una collection di tipo Recent_Collection ottenuta da Recent_Query sfruttando la chiave primaria di tabella
		/// </summary>
        public static  Recent GetByPk(object par_Utente, object par_Codice)
		{
			Recent_Query query = new Recent_Query();
			query.AddWhereUguale(Columns.Utente,par_Utente);
			query.AddWhereUguale(Columns.Codice,par_Codice);
			Recent_Collection collection = query.GetCollection() ;
			if (collection.Count > 0)
				return collection[0];
			else
				return null;
		}
		#endregion
		#region Metodi

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter parUtente;
			if(_Utente==null)
			{
				parUtente = new SqlParameter ("@Utente",DBNull.Value);
			}
			else
			{
				parUtente = new SqlParameter ("@Utente",_Utente);
			}
			parUtente.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parUtente);

			SqlParameter parCodice;
			if(_Codice==null)
			{
				parCodice = new SqlParameter ("@Codice",DBNull.Value);
			}
			else
			{
				parCodice = new SqlParameter ("@Codice",_Codice);
			}
			parCodice.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parCodice);

			SqlParameter parValore;
			if(_Valore==null)
			{
				parValore = new SqlParameter ("@Valore",DBNull.Value);
			}
			else
			{
				parValore = new SqlParameter ("@Valore",_Valore);
			}
			parValore.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parValore);
		}

		/// <summary>
		/// Ritorna una classica insert command di una singola riga nella tabella Recent
		/// </summary>
		/// <returns> Ritorna il command per l'inserimento che eseguirà una insert query</returns>
		public SqlCommand GetInsertCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "INSERT INTO Recent(Utente, Codice, Valore) VALUES (@Utente, @Codice, @Valore)";
			return cmd;
		}

		/// <summary>
		/// Inserisce un elemento in Recent
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		/// <summary>
		/// Ritorna un update command di un elemento sulla tabella Recent
		/// </summary>
		/// <returns>Ritorna il command per l'update che eseguirà una update query</returns>
		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
            SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "UPDATE Recent SET Valore = @Valore WHERE Utente = @Utente AND Codice = @Codice";
			return cmd;
		}

		/// <summary>
		/// Aggiorna un elemento su Recent ritornando il numero di righe aggiornate (SEMPRE 1 O -1), anche se nessun valore all'interno della tabella ha subito modifiche
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}


		/// <summary>
		/// Ritorna il delete command di un elemento
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter parUtente;
			if(_Utente==null)
			{
				parUtente = new SqlParameter ("@Utente",DBNull.Value);
			}
			else
			{
				parUtente = new SqlParameter ("@Utente",_Utente);
			}
			parUtente.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parUtente);

			SqlParameter parCodice;
			if(_Codice==null)
			{
				parCodice = new SqlParameter ("@Codice",DBNull.Value);
			}
			else
			{
				parCodice = new SqlParameter ("@Codice",_Codice);
			}
			parCodice.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parCodice);
			cmd.CommandText = "DELETE Recent WHERE Utente = @Utente AND Codice = @Codice";
			return cmd;
		}

		/// <summary>
		/// Elimina un elemento in Recent
		/// <returns> Ritorna il numero di righe eliminate</returns>
		/// </summary>
		public int  Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}


		/// <summary>
		/// Salva un elemento in Recent eseguendo un update o insert a seconda della proprietà IsNew associata all'elemento
		/// </summary>
		public void Save()
		{
            if (IsNew) 
			{                
				Insert();
				IsNew = false;
                return;
			}
			Update();
		}

		/// <summary>
		/// Ritorna il command di un elemento se e solo se l'operazione eseguita con il command che torna la funzione è permessa (update, insert)
		/// </summary>
		/// <returns>Ritorna il command per la query di save</returns>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
			{
				return GetInsertCommand();
			}
			return GetUpdateCommand();
		}

		/// <summary>
		/// Verifica di massima dei campi Recent
		/// </summary>
		private void Verifica()
		{

			if (!string.IsNullOrEmpty(_Utente))
			{
				if (_Utente.Length > 100)
				{
				   throw new Exception("Campo Utente: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Codice))
			{
				if (_Codice.Length > 100)
				{
				   throw new Exception("Campo Codice: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Valore))
			{
				if (_Valore.Length > 100)
				{
				   throw new Exception("Campo Valore: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
		}

        /// <summary>
        /// ritorna la lunghezza massima di un campo.
        /// </summary>
        /// <param name="campo">Campo di cui ritornare la lunghezza massima.</param>
        /// <returns>-1 se non riesce a determinare la grandezza del campo</returns>
        public static int GetLength(string campo)
        {
            if (campo == "Utente") return 100;
            if (campo == "Codice") return 100;
            if (campo == "Valore") return 100;
            return -1;
        }
	#endregion

		#region Struct
		/// <summary>
		/// struttura contenente il nome di tutte le colonne di Recent
		/// </summary>
		public struct Columns
		{
			public const string Utente ="Utente";
			public const string Codice ="Codice";
			public const string Valore ="Valore";
		}
		#endregion

    }
}
