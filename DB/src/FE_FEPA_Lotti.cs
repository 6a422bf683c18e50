using System;
using System.Data.SqlClient;
using Utility;
using System.Data;
using System.Data.Common;
namespace DB {
    /// <summary>
    ///Gestisce una entita' del database. Fornisce le funzionalità di interrogazione, modifica, aggiornamento e
    ///cancellazione su una riga della tabella FE_FEPA_Lotti.
    ///</summary> 
	public class FE_FEPA_Lotti :EntityGeneric {

         private string _lo_nome_fattura;
		 private string _lo_idSdi;
		 private string _lo_versTracciato;
		 private string _lo_file_name;
		 private string _lo_accettatoDaSdi;
		 private string _lo_id_provider;
		 private string _lo_id_doc_provider;
		 private bool _IsNew;
		#region Public Properties

		///<summary>
		///Proprietà legata al campo 'lo_nome_fattura' sul Database.
		/// Necessario per individuare in modo univoco la fattura su cui agiscono i cicli.Contiene il nome del file contenente la fattura inserito nel sistema
		///</summary>		
	    public string lo_nome_fattura{
		    get{
			    return _lo_nome_fattura;
		    }
		    set{
			     _lo_nome_fattura = value;
		    }
		}

		///<summary>
		///Proprietà legata al campo 'lo_idSdi' sul Database.
		/// Necessario per individuare in modo univoco la fattura su cui agiscono i cicli.Identificativo della fattura assegnata dalSdI
		///</summary>		
	    public string lo_idSdi{
		    get{
			    return _lo_idSdi;
		    }
		    set{
			     _lo_idSdi = value;
		    }
		}

		///<summary>
		///Proprietà legata al campo 'lo_versTracciato' sul Database.
		/// Rappresenta la versione del tracciato xml
		///</summary>		
	    public string lo_versTracciato{
		    get{
			    return _lo_versTracciato;
		    }
		    set{
			     _lo_versTracciato = value;
		    }
		}

		///<summary>
		///Proprietà legata al campo 'lo_file_name' sul Database.
		/// Path di aggancio del file caricato nel sistema
		///</summary>		
	    public string lo_file_name{
		    get{
			    return _lo_file_name;
		    }
		    set{
			     _lo_file_name = value;
		    }
		}

		///<summary>
		///Proprietà legata al campo 'lo_accettatoDaSdi' sul Database.
		/// Rappresenta se il lotto e' stato accettato dal provider o meno. Il provider si e' reso garante della verifica della fattura e su richiesta puo' fornire attestazioni a sistemi di verifica interni all'azienda
		///</summary>		
	    public string lo_accettatoDaSdi{
		    get{
			    return _lo_accettatoDaSdi;
		    }
		    set{
			     _lo_accettatoDaSdi = value;
		    }
		}

		///<summary>
		///Proprietà legata al campo 'lo_id_provider' sul Database.
		/// Codice del provider
		///</summary>		
	    public string lo_id_provider{
		    get{
			    return _lo_id_provider;
		    }
		    set{
			     _lo_id_provider = value;
		    }
		}

		///<summary>
		///Proprietà legata al campo 'lo_id_doc_provider' sul Database.
		/// Identificativo assegnato dal provider al documento inserito nel sistema
		///</summary>		
	    public string lo_id_doc_provider{
		    get{
			    return _lo_id_doc_provider;
		    }
		    set{
			     _lo_id_doc_provider = value;
		    }
		}
		#endregion
		 
		#region IsNew Property
		/// <summary>
        /// Indica se l'oggetto  <see cref="FE_FEPA_Lotti"></see> è nuovo (per il salvataggio dell'istanza sulla base dati)
		/// </summary>
		public bool IsNew 
		{
           get {return _IsNew;}
           set { _IsNew = value;}
        }

		#endregion

		#region Constructors
		/// <summary>
		/// Crea una nuova istanza di <see cref="FE_FEPA_Lotti"></see> 
		/// </summary>
		public FE_FEPA_Lotti() {
			_IsNew = true;
            _lo_accettatoDaSdi = "N";
			_lo_id_provider = "PEC";
		}
		
		#endregion
		
		#region Methods

        #region Not Exposed Methods
		/// <summary>
		/// Funzione helper che restituisce un oggetto di tipo <ref>FE_FEPA_Lotti</ref>  
		/// </summary>
        /// <param name="rd">
        ///Oggetto Riga del DataBase
        ///</param>
        /// <returns>Una instanza di <see cref="FE_FEPA_Lotti"></see>
        ///</returns>
		private static FE_FEPA_Lotti GetByReaderRow(SqlDataReader rd) {
			FE_FEPA_Lotti item = new FE_FEPA_Lotti();
            if (rd["lo_nome_fattura"] != DBNull.Value)
            	item.lo_nome_fattura = Convert.ToString(rd["lo_nome_fattura"]);
            if (rd["lo_idSdi"] != DBNull.Value)
            	item.lo_idSdi = Convert.ToString(rd["lo_idSdi"]);
            if (rd["lo_versTracciato"] != DBNull.Value)
            	item.lo_versTracciato = Convert.ToString(rd["lo_versTracciato"]);
            if (rd["lo_file_name"] != DBNull.Value)
            	item.lo_file_name = Convert.ToString(rd["lo_file_name"]);
            if (rd["lo_accettatoDaSdi"] != DBNull.Value)
            	item.lo_accettatoDaSdi = Convert.ToString(rd["lo_accettatoDaSdi"]);
            if (rd["lo_id_provider"] != DBNull.Value)
            	item.lo_id_provider = Convert.ToString(rd["lo_id_provider"]);
            if (rd["lo_id_doc_provider"] != DBNull.Value)
            	item.lo_id_doc_provider = Convert.ToString(rd["lo_id_doc_provider"]);

			item.IsNew = false;
            return item;
		}

		/// <summary>
		/// Verifica che l'elenco delle colonne di ordinamento contenga solo colonne della tabella,
		/// eventualmente seguite da ASC o DESC
		/// </summary>
		/// <param name="ColsOrder">Elenco delle colonne su cui ordinare</param>
		/// <returns>L'elenco verificato</returns>
		private static string VerificaOrdinamento(string ColsOrder) {
			if (string.IsNullOrEmpty(ColsOrder))
				return ColsOrder;
			string[] colonne = new string[] { Columns.lo_nome_fattura, Columns.lo_idSdi, Columns.lo_versTracciato, Columns.lo_file_name, Columns.lo_accettatoDaSdi, Columns.lo_id_provider, Columns.lo_id_doc_provider };
			foreach (string parte in ColsOrder.Split(',')) {
				string[] token = parte.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
				bool valida = token.Length == 1 || (token.Length == 2 && (string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase)));
				if (valida) {
					string nome = token[0].TrimStart('[').TrimEnd(']');
					valida = Array.Exists(colonne, col => string.Equals(col, nome, StringComparison.OrdinalIgnoreCase));
				}
				if (!valida)
					throw new ArgumentException("Colonna di ordinamento non valida", "ColsOrder");
			}
			return ColsOrder;
		}
		#endregion Not Exposed Methods
        
        #region Static Methods
		/// <summary>
        /// Restituisce tutte le istanze della classe  <see cref="FE_FEPA_Lotti"></see> 
        ///</summary>       
        ///<returns>Una Collection di <see cref="FE_FEPA_Lotti"></see>
        ///</returns>
		public static FE_FEPA_Lotti_Collection GetAllCollection() {            
		    return GetByDataReader(new SqlCommand("SELECT * FROM FE_FEPA_Lotti "));			
		}

        ///<summary>
        /// Restituisce tutte le istanze della classe  <see cref="FE_FEPA_Lotti"></see> 
        ///</summary> 
        ///<param name="ColsOrder">
        /// Elenco delle colonne su cui ordinare (Es. Col1, Col2,...;
        ///</param>        
        ///<returns>Una Collection di <see cref="FE_FEPA_Lotti"></see>
        ///</returns>
		public static FE_FEPA_Lotti_Collection GetAllCollection_Ord(string ColsOrder) {            
  		    return GetByDataReader(new SqlCommand("SELECT * FROM FE_FEPA_Lotti ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));			
        }

        ///<summary>
        /// Restituisce tutte le istanze della classe  <see cref="FE_FEPA_Lotti"></see> 
        ///</summary>        
        ///<returns>Un DataTable
        ///</returns>
		public static DataTable GetAllDatatable() {            
  		    return TnetSql.ExecuteReader("SELECT * FROM FE_FEPA_Lotti");			
        }

        ///<summary>
        /// Restituisce tutte le istanze della classe  <see cref="FE_FEPA_Lotti"></see> 
        ///</summary> 
        ///<param name="ColsOrder">
        /// Elenco delle colonne su cui ordinare (Es. Col1, Col2,...;
        ///</param>        
        ///<returns>Un DataTable
        ///</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder) {            
  		    return TnetSql.ExecuteReader("SELECT * FROM FE_FEPA_Lotti ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");			
		}

		/// <summary>
		/// Restituisce una collezzione di <see cref="FE_FEPA_Lotti"></see> in base 
		/// al risultato dell'esecuzione del comando passato
		/// </summary>
		/// <param name="cmd">Il comando SQL da eseguire. Deve restituire tutti i campi
		/// della tabella correttamente nominati</param>
		/// <returns>Una collezione di <see cref="FE_FEPA_Lotti"></see></returns>
		public static FE_FEPA_Lotti_Collection GetByDataReader(SqlCommand cmd) {
			FE_FEPA_Lotti_Collection coll = new FE_FEPA_Lotti_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = conn;
			conn.Open();
			bool first = true;
			try {
				rd = cmd.ExecuteReader();
				while(rd.Read()) {
					if (first) {
						first = false;
						try {
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch { }
					}

					coll.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException ex) {
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex) {
				throw new Exception(ex.Message, ex);
			}
			finally {
				if (rd != null && !rd.IsClosed)
					rd.Close();
				conn.Close();
                conn.Dispose();
			}
			return coll;
		}


		/// <summary>
		///  Restituisce una istanza di <see cref="FE_FEPA_Lotti"></see> in base
		/// alla sua chiave primaria
		/// </summary>
		/// <returns><see cref="FE_FEPA_Lotti"></see></returns>
        public static FE_FEPA_Lotti GetByPk(object par_lo_nome_fattura, object par_lo_idSdi ) {
	    FE_FEPA_Lotti_Query query = new FE_FEPA_Lotti_Query();
		query.AddWhereUguale(FE_FEPA_Lotti.Columns.lo_nome_fattura, par_lo_nome_fattura);
		query.AddWhereUguale(FE_FEPA_Lotti.Columns.lo_idSdi, par_lo_idSdi);
	    FE_FEPA_Lotti_Collection coll = query.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
        #endregion
        
        #region Database Methods
        /// <summary>
        /// Aggiunge i parametri dell'istanza <see cref="FE_FEPA_Lotti"></see> passata
        /// al SqlCommand specificato
        /// </summary>
        /// <param name="cmd">SqlCommand a cui aggiungere i parametri</param>
		private void AddParameters(SqlCommand cmd) { 
            SqlParameter p; 

			if (_lo_nome_fattura == null) 
				p = new SqlParameter("@lo_nome_fattura", DBNull.Value); 
			else  
				p = new SqlParameter("@lo_nome_fattura", _lo_nome_fattura); 

            p.SqlDbType = SqlDbType.VarChar; 

            cmd.Parameters.Add(p);
			if (_lo_idSdi == null) 
				p = new SqlParameter("@lo_idSdi", DBNull.Value); 
			else  
				p = new SqlParameter("@lo_idSdi", _lo_idSdi); 

            p.SqlDbType = SqlDbType.VarChar; 

            cmd.Parameters.Add(p);
			if (_lo_versTracciato == null) 
				p = new SqlParameter("@lo_versTracciato", DBNull.Value); 
			else  
				p = new SqlParameter("@lo_versTracciato", _lo_versTracciato); 

            p.SqlDbType = SqlDbType.VarChar; 

            cmd.Parameters.Add(p);
			if (_lo_file_name == null) 
				p = new SqlParameter("@lo_file_name", DBNull.Value); 
			else  
				p = new SqlParameter("@lo_file_name", _lo_file_name); 

            p.SqlDbType = SqlDbType.VarChar; 

            cmd.Parameters.Add(p);
			if (_lo_accettatoDaSdi == null) 
				p = new SqlParameter("@lo_accettatoDaSdi", DBNull.Value); 
			else  
				p = new SqlParameter("@lo_accettatoDaSdi", _lo_accettatoDaSdi); 

            p.SqlDbType = SqlDbType.VarChar; 

            cmd.Parameters.Add(p);
			if (_lo_id_provider == null) 
				p = new SqlParameter("@lo_id_provider", DBNull.Value); 
			else  
				p = new SqlParameter("@lo_id_provider", _lo_id_provider); 

            p.SqlDbType = SqlDbType.VarChar; 

            cmd.Parameters.Add(p);
			if (_lo_id_doc_provider == null) 
				p = new SqlParameter("@lo_id_doc_provider", DBNull.Value); 
			else  
				p = new SqlParameter("@lo_id_doc_provider", _lo_id_doc_provider); 

            p.SqlDbType = SqlDbType.VarChar; 

            cmd.Parameters.Add(p);
		}
		
		/// <summary>
		/// Salva l'oggetto <see cref="FE_FEPA_Lotti"></see> passato
		/// </summary>
        /// <returns>Il Command SQL da eseguire per salvare i dati</returns>
		public SqlCommand GetInsertCommand() {			
			Verifica();			
			SqlCommand spc = new SqlCommand();
			AddParameters(spc);
						
			spc.CommandText = "INSERT INTO FE_FEPA_Lotti(lo_nome_fattura, lo_idSdi, lo_versTracciato, lo_file_name, lo_accettatoDaSdi, lo_id_provider, lo_id_doc_provider) VALUES (@lo_nome_fattura, @lo_idSdi, @lo_versTracciato, @lo_file_name, @lo_accettatoDaSdi, @lo_id_provider, @lo_id_doc_provider)";
			
			return spc;
		}
		
		/// <summary>
		/// Inserisce <see cref="FE_FEPA_Lotti"></see> nel database
		/// </summary>
        /// <returns>Il numero di righe inserite</returns>
		public int Insert() {
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Aggiorna lo stato dell'oggetto <see cref="FE_FEPA_Lotti"></see>  passato
		/// </summary>
        /// <returns>Il Command SQL da eseguire per aggiornare i dati</returns>
		public SqlCommand GetUpdateCommand() {	
			Verifica();
			SqlCommand spc = new SqlCommand();
			AddParameters(spc);
						
			spc.CommandText = "UPDATE FE_FEPA_Lotti SET lo_versTracciato = @lo_versTracciato,lo_file_name = @lo_file_name,lo_accettatoDaSdi = @lo_accettatoDaSdi,lo_id_provider = @lo_id_provider,lo_id_doc_provider = @lo_id_doc_provider WHERE lo_nome_fattura = @lo_nome_fattura AND lo_idSdi = @lo_idSdi";
			
			return spc;
		}

		/// <summary>
		/// Aggiorna i dati di <see cref="FE_FEPA_Lotti"></see> nel database relativo
		/// </summary>
        /// <returns>Il numero di righe modificate</returns>
		public int Update() {
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Cancella la riga relativa al dato <see cref="FE_FEPA_Lotti"></see> dalla base dati
		/// </summary>
        /// <returns>Il Command SQL da eseguire per cancellare il dato</returns>
		public SqlCommand GetDeleteCommand() {
			SqlCommand spc = new SqlCommand();
            SqlParameter p; 

			if (_lo_nome_fattura == null) 
				p = new SqlParameter("@lo_nome_fattura", DBNull.Value); 
			else  
				p = new SqlParameter("@lo_nome_fattura", _lo_nome_fattura); 

            p.SqlDbType = SqlDbType.VarChar; 

            spc.Parameters.Add(p);
			if (_lo_idSdi == null) 
				p = new SqlParameter("@lo_idSdi", DBNull.Value); 
			else  
				p = new SqlParameter("@lo_idSdi", _lo_idSdi); 

            p.SqlDbType = SqlDbType.VarChar; 

            spc.Parameters.Add(p);
			
			spc.CommandText = "DELETE FE_FEPA_Lotti WHERE lo_nome_fattura = @lo_nome_fattura AND lo_idSdi = @lo_idSdi";
			
			return spc;
		}
		
		/// <summary>
		/// Cancella il dato dal database
        /// <returns>Il numero di righe modificate</returns>
		/// </summary>
		public int Delete() {
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		
		
		/// <summary>
        /// Salva l'istanza di <see cref="FE_FEPA_Lotti"></see> nel database.
		/// </summary>
		public void Save() {

			if (IsNew) {
				Insert();
				IsNew = false;
			}
			else 
				Update();
		}

		/// <summary>
		/// Salva l'istanza di <see cref="FE_FEPA_Lotti"></see> nel database. Restituisce il SQLCommand
		/// </summary>
        /// <returns> Il SQLCommand per il salvataggio</returns>
		public SqlCommand GetSaveCommand() {
			if (IsNew) 
				return GetInsertCommand();
			else 
				return GetUpdateCommand();
		}
		
		/// <summary>
		/// Funzione di validazione. 
		/// Verifica se l'oggetto è nel formato corretto per poter
		/// essere salvato nella base dati
		/// </summary>
		private void Verifica() {
			if(!string.IsNullOrEmpty(_lo_nome_fattura) && _lo_nome_fattura.Length> 100)
				throw new Exception("Campo lo_nome_fattura: la lunghezza eccede i 100 caratteri consentiti");
			if(!string.IsNullOrEmpty(_lo_idSdi) && _lo_idSdi.Length> 12)
				throw new Exception("Campo lo_idSdi: la lunghezza eccede i 12 caratteri consentiti");
			if(!string.IsNullOrEmpty(_lo_versTracciato) && _lo_versTracciato.Length> 10)
				throw new Exception("Campo lo_versTracciato: la lunghezza eccede i 10 caratteri consentiti");
			if(!string.IsNullOrEmpty(_lo_file_name) && _lo_file_name.Length> 255)
				throw new Exception("Campo lo_file_name: la lunghezza eccede i 255 caratteri consentiti");
			if(!string.IsNullOrEmpty(_lo_accettatoDaSdi) && _lo_accettatoDaSdi.Length> 1)
				throw new Exception("Campo lo_accettatoDaSdi: la lunghezza eccede i 1 caratteri consentiti");
			if(!string.IsNullOrEmpty(_lo_id_provider) && _lo_id_provider.Length> 3)
				throw new Exception("Campo lo_id_provider: la lunghezza eccede i 3 caratteri consentiti");
			if(!string.IsNullOrEmpty(_lo_id_doc_provider) && _lo_id_doc_provider.Length> 100)
				throw new Exception("Campo lo_id_doc_provider: la lunghezza eccede i 100 caratteri consentiti");
		}

		/// <summary>
		/// Dimensione massima del campo
		/// </summary> 
		/// <param name="campo">Il nome del campo</param> 
		public static int GetLength(String campo) {
			switch(campo) {
				case "lo_nome_fattura":
					return 100;
				case "lo_idSdi":
					return 12;
				case "lo_versTracciato":
					return 10;
				case "lo_file_name":
					return 255;
				case "lo_accettatoDaSdi":
					return 1;
				case "lo_id_provider":
					return 3;
				case "lo_id_doc_provider":
					return 100;
				default:
					return -1;
			}
		}
		#endregion Database Methods
		#endregion Methods

		#region Columns Struct
			public struct Columns
			{
				
				/// <summary>
                /// lo_nome_fattura, LO_NOME_FATTURA, lo_nome_fattura
				/// </summary>			
				public const string lo_nome_fattura = "lo_nome_fattura";

				/// <summary>
                /// lo_idSdi, LO_IDSDI, lo_idSdi
				/// </summary>			
				public const string lo_idSdi = "lo_idSdi";

				/// <summary>
                /// lo_versTracciato, LO_VERSTRACCIATO, lo_versTracciato
				/// </summary>			
				public const string lo_versTracciato = "lo_versTracciato";

				/// <summary>
                /// lo_file_name, LO_FILE_NAME, lo_file_name
				/// </summary>			
				public const string lo_file_name = "lo_file_name";

				/// <summary>
                /// lo_accettatoDaSdi, LO_ACCETTATODASDI, lo_accettatoDaSdi
				/// </summary>			
				public const string lo_accettatoDaSdi = "lo_accettatoDaSdi";

				/// <summary>
                /// lo_id_provider, LO_ID_PROVIDER, lo_id_provider
				/// </summary>			
				public const string lo_id_provider = "lo_id_provider";

				/// <summary>
                /// lo_id_doc_provider, LO_ID_DOC_PROVIDER, lo_id_doc_provider
				/// </summary>			
				public const string lo_id_doc_provider = "lo_id_doc_provider";

			}
		#endregion Columns Struct
	}
}
