using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
 

namespace DB
{
	/// <summary>
	/// Classe Metadato
	/// </summary>
	public class Metadato : EntityGeneric
	{
		#region CostantiLunghezzaCampi

        /// <summary>
        /// ritorna la lunghezza massima di un campo.
        /// </summary>
        /// <param name="campo">Campo di cui ritornare la lunghezza massima.</param>
        /// <returns>-1 se non riesce a determinare la grandezza del campo</returns>
        public static int GetLengthPerson(string campo)
        {
            if (campo == "Nome") return 100;
            if (campo == "Tipo") return 1;
            if (campo == "Descrizione") return 200;
            if (campo == "Tipo ") return 1;
            return -1;
        }
        #endregion

        #region campi
        string _Nome;
        string _Tipo;
        string _Descrizione;
        int? _Lunghezza;
        #endregion

        #region Proprieta

		/// <summary>
		/// campo Nome
		/// </summary>
		public string Nome 
		{
			get{ return _Nome;}
			set{ _Nome = value;}
		}

		/// <summary>
		/// campo Tipo
		/// </summary>
		public string Tipo 
		{
			get{ return _Tipo;}
			set{ _Tipo = value;}
		}

		/// <summary>
		/// campo Descrizione
		/// </summary>
		public string Descrizione 
		{
			get{ return _Descrizione;}
			set{ _Descrizione = value;}
		}

		/// <summary>
		/// campo Lunghezza
		/// </summary>
		public int? Lunghezza 
		{
			get{ return _Lunghezza;}
			set{ _Lunghezza = value;}
		}

		/// <summary>
		/// Restituisce il campo "Lunghezza" se è HasValue altrimenti ritorna 0
		/// </summary>
		public int NN_Lunghezza
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Lunghezza);
				}
				catch
				{
					return 0;
				}
			}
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
		/// Inizializza una nuova istanza della classe <see cref="Metadato"/>.
		/// </summary>
		public Metadato() 
		{
			_IsNew = true;

			}

		#endregion

		#region Metodi_Static

		private static Metadato GetByReaderRow(SqlDataReader rd)
		{
			Metadato item = new Metadato();
			if(rd["Nome"]!=DBNull.Value) item.Nome = Convert.ToString(rd["Nome"]);
			if(rd["Tipo"]!=DBNull.Value) item.Tipo = Convert.ToString(rd["Tipo"]);
			if(rd["Descrizione"]!=DBNull.Value) item.Descrizione = Convert.ToString(rd["Descrizione"]);
			if(rd["Lunghezza"]!=DBNull.Value) item.Lunghezza = Convert.ToInt32(rd["Lunghezza"]);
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
		/// Ritorna tutti gli elementi della tabella Metadato sottoforma di collection
		/// </summary>
        public static  Metadato_Collection GetAllCollection()
		{
			return GetByDataReader (new SqlCommand ("SELECT * FROM Metadato "));
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Metadato od ordinati in base alla stringa passata come parametro
		/// </summary>
        public static  Metadato_Collection GetAllCollection_Ord (string ColsOrder)
		{
			return GetByDataReader (new SqlCommand ("SELECT * FROM Metadato ORDER BY " + VerificaOrdinamento(ColsOrder)+  " "));
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Metadato sottoforma di DataTable
		/// </summary>
        public static  DataTable GetAllDatatable ()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Metadato");
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Metadato ordinati in base alla stringa passata come parametro
		/// </summary>
        public static  DataTable GetAllDatatable_Ord (string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Metadato ORDER BY " + VerificaOrdinamento(ColsOrder)+  " ");
		}

		/// <summary>
		/// Ritorna una Metadato_Collection ottenuta da un SqlCommand
		/// </summary>
		/// <param name="cmd">SqlCommand con tutti i parametri necessari</param>
		/// <returns>Ritorna una collection di tipo Metadato_Collection</returns>
        public static  Metadato_Collection GetByDataReader(SqlCommand cmd)
		{
			Metadato_Collection collection = new Metadato_Collection();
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
		/// Ritorna una collection di tipo Metadato_Collection ottenuta da Metadato_Query sfruttando la chiave primaria di tabella
		/// </summary>
        public static  Metadato GetByPk(object par_Nome)
		{
			Metadato_Query query = new Metadato_Query();
			query.AddWhereUguale(Columns.Nome,par_Nome);
			Metadato_Collection collection = query.GetCollection() ;
			if (collection.Count > 0)
				return collection[0];
			else
				return null;
		}
		#endregion
		#region Metodi

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter parNome;
			if(_Nome==null)
			{
				parNome = new SqlParameter ("@Nome",DBNull.Value);
			}
			else
			{
				parNome = new SqlParameter ("@Nome",_Nome);
			}
			parNome.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parNome);

			SqlParameter parTipo;
			if(_Tipo==null)
			{
				parTipo = new SqlParameter ("@Tipo",DBNull.Value);
			}
			else
			{
				parTipo = new SqlParameter ("@Tipo",_Tipo);
			}
			parTipo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parTipo);

			SqlParameter parDescrizione;
			if(_Descrizione==null)
			{
				parDescrizione = new SqlParameter ("@Descrizione",DBNull.Value);
			}
			else
			{
				parDescrizione = new SqlParameter ("@Descrizione",_Descrizione);
			}
			parDescrizione.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parDescrizione);

			SqlParameter parLunghezza;
			if(_Lunghezza.HasValue)
			{
				parLunghezza = new SqlParameter ("@Lunghezza",_Lunghezza);
			}
			else
			{
				parLunghezza = new SqlParameter ("@Lunghezza",DBNull.Value);
			}
			parLunghezza.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(parLunghezza);
		}

		/// <summary>
		/// Ritorna una classica insert command di una singola riga nella tabella Metadato
		/// </summary>
		/// <returns> Ritorna il command per l'inserimento che eseguirà una insert query</returns>
		public SqlCommand GetInsertCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "INSERT INTO Metadato(Nome, Tipo, Descrizione, Lunghezza) VALUES (@Nome, @Tipo, @Descrizione, @Lunghezza)";
			return cmd;
		}

		/// <summary>
		/// Inserisce un elemento in Metadato
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		/// <summary>
		/// Ritorna un update command di un elemento sulla tabella Metadato
		/// </summary>
		/// <returns>Ritorna il command per l'update che eseguirà una update query</returns>
		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
            SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "UPDATE Metadato SET Tipo = @Tipo,Descrizione = @Descrizione,Lunghezza = @Lunghezza WHERE Nome = @Nome";
			return cmd;
		}

		/// <summary>
		/// Aggiorna un elemento su Metadato ritornando il numero di righe aggiornate (SEMPRE 1 O -1), anche se nessun valore all'interno della tabella ha subito modifiche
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
			SqlParameter parNome;
			if(_Nome==null)
			{
				parNome = new SqlParameter ("@Nome",DBNull.Value);
			}
			else
			{
				parNome = new SqlParameter ("@Nome",_Nome);
			}
			parNome.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parNome);
			cmd.CommandText = "DELETE Metadato WHERE Nome = @Nome";
			return cmd;
		}

		/// <summary>
		/// Elimina un elemento in Metadato
		/// <returns> Ritorna il numero di righe eliminate</returns>
		/// </summary>
		public int  Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}


		/// <summary>
		/// Salva un elemento in Metadato eseguendo un update o insert a seconda della proprietà IsNew associata all'elemento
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
		/// Verifica di massima dei campi Metadato
		/// </summary>
		private void Verifica()
		{

			if (!string.IsNullOrEmpty(_Nome))
			{
				if (_Nome.Length > 100)
				{
				   throw new Exception("Campo Nome: la lunghezza eccede i 100 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Tipo))
			{
				if (_Tipo.Length > 1)
				{
				   throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Descrizione))
			{
				if (_Descrizione.Length > 200)
				{
				   throw new Exception("Campo Descrizione: la lunghezza eccede i 200 caratteri consentiti");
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
            if (campo == "Nome") return 100;
            if (campo == "Tipo") return 1;
            if (campo == "Descrizione") return 200;
            return -1;
        }
	#endregion

		#region Struct
		/// <summary>
		/// struttura contenente il nome di tutte le colonne di Metadato
		/// </summary>
		public struct Columns
		{
			public const string Nome ="Nome";
			public const string Tipo ="Tipo";
			public const string Descrizione ="Descrizione";
			public const string Lunghezza ="Lunghezza";
		}
		#endregion

    }
}
