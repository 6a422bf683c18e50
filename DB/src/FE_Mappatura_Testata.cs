using System;
using System.Data.SqlClient;
using Utility;
using System.Data;
using System.Data.Common;
namespace DB {
    /// <summary>
    ///Gestisce una entita' del database. Fornisce le funzionalità di interrogazione, modifica, aggiornamento e
    ///cancellazione su una riga della tabella FE_Mappatura_Testata.
    ///</summary> 
	public class FE_Mappatura_Testata :EntityGeneric {

         private int? _FE_Mappatura_Testata_Id;
		 private int? _CodiceCategoria;
		 private string _versioneXML;
		 private bool _IsNew;
		#region Public Properties

		///<summary>
		///Proprietà legata al campo 'FE_Mappatura_Testata_Id' sul Database.
		/// Identificativo univoco non progressivo
		///</summary>		
	    public int? FE_Mappatura_Testata_Id{
		    get{
			    return _FE_Mappatura_Testata_Id;
		    }
		    set{
			     _FE_Mappatura_Testata_Id = value;
		    }
		}

		///<summary>
		///Proprietà legata al campo 'CodiceCategoria' sul Database.
		/// Codice Categoria, un codice categoria puo' raggruppare piu' versioni XML
		///</summary>		
	    public int? CodiceCategoria{
		    get{
			    return _CodiceCategoria;
		    }
		    set{
			     _CodiceCategoria = value;
		    }
		}

		///<summary>
		///Proprietà legata al campo 'versioneXML' sul Database.
		/// Versione del tracciato xml
		///</summary>		
	    public string versioneXML{
		    get{
			    return _versioneXML;
		    }
		    set{
			     _versioneXML = value;
		    }
		}
		#endregion

        #region Public Not Nullable Properties
        
        ///<summary>
        ///Proprietà NN legata al campo 'FE_Mappatura_Testata_Id' sul Database.
        ///</summary>        
        public int NN_FE_Mappatura_Testata_Id {
            get{
                try {
			        return Convert.ToInt32(_FE_Mappatura_Testata_Id);
                }
                catch{ 
			        return 0;
                }
		    }
        }

        ///<summary>
        ///Proprietà NN legata al campo 'CodiceCategoria' sul Database.
        ///</summary>        
        public int NN_CodiceCategoria {
            get{
                try {
			        return Convert.ToInt32(_CodiceCategoria);
                }
                catch{ 
			        return 0;
                }
		    }
        }

        #endregion Public Not Nullable Properties

		#region IsNew Property
		/// <summary>
        /// Indica se l'oggetto  <see cref="FE_Mappatura_Testata"></see> è nuovo (per il salvataggio dell'istanza sulla base dati)
		/// </summary>
		public bool IsNew 
		{
           get {return _IsNew;}
           set { _IsNew = value;}
        }

		#endregion

		#region Constructors
		/// <summary>
		/// Crea una nuova istanza di <see cref="FE_Mappatura_Testata"></see> 
		/// </summary>
		public FE_Mappatura_Testata() {
			_IsNew = true;
		}
		
		#endregion
		
		#region Methods

        #region Not Exposed Methods
		/// <summary>
		/// Funzione helper che restituisce un oggetto di tipo <ref>FE_Mappatura_Testata</ref>  
		/// </summary>
        /// <param name="rd">
        ///Oggetto Riga del DataBase
        ///</param>
        /// <returns>Una instanza di <see cref="FE_Mappatura_Testata"></see>
        ///</returns>
		private static FE_Mappatura_Testata GetByReaderRow(SqlDataReader rd) {
			FE_Mappatura_Testata item = new FE_Mappatura_Testata();
            if (rd["FE_Mappatura_Testata_Id"] != DBNull.Value)
            	item.FE_Mappatura_Testata_Id = Convert.ToInt32(rd["FE_Mappatura_Testata_Id"]);
            if (rd["CodiceCategoria"] != DBNull.Value)
            	item.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
            if (rd["versioneXML"] != DBNull.Value)
            	item.versioneXML = Convert.ToString(rd["versioneXML"]);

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
			string[] colonne = new string[] { Columns.FE_Mappatura_Testata_Id, Columns.CodiceCategoria, Columns.versioneXML };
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
        /// Restituisce tutte le istanze della classe  <see cref="FE_Mappatura_Testata"></see> 
        ///</summary>       
        ///<returns>Una Collection di <see cref="FE_Mappatura_Testata"></see>
        ///</returns>
		public static FE_Mappatura_Testata_Collection GetAllCollection() {            
		    return GetByDataReader(new SqlCommand("SELECT * FROM FE_Mappatura_Testata "));			
		}

        ///<summary>
        /// Restituisce tutte le istanze della classe  <see cref="FE_Mappatura_Testata"></see> 
        ///</summary> 
        ///<param name="ColsOrder">
        /// Elenco delle colonne su cui ordinare (Es. Col1, Col2,...;
        ///</param>        
        ///<returns>Una Collection di <see cref="FE_Mappatura_Testata"></see>
        ///</returns>
		public static FE_Mappatura_Testata_Collection GetAllCollection_Ord(string ColsOrder) {            
  		    return GetByDataReader(new SqlCommand("SELECT * FROM FE_Mappatura_Testata ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));			
        }

        ///<summary>
        /// Restituisce tutte le istanze della classe  <see cref="FE_Mappatura_Testata"></see> 
        ///</summary>        
        ///<returns>Un DataTable
        ///</returns>
		public static DataTable GetAllDatatable() {            
  		    return TnetSql.ExecuteReader("SELECT * FROM FE_Mappatura_Testata");			
        }

        ///<summary>
        /// Restituisce tutte le istanze della classe  <see cref="FE_Mappatura_Testata"></see> 
        ///</summary> 
        ///<param name="ColsOrder">
        /// Elenco delle colonne su cui ordinare (Es. Col1, Col2,...;
        ///</param>        
        ///<returns>Un DataTable
        ///</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder) {            
  		    return TnetSql.ExecuteReader("SELECT * FROM FE_Mappatura_Testata ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");			
		}

		/// <summary>
		/// Restituisce una collezzione di <see cref="FE_Mappatura_Testata"></see> in base 
		/// al risultato dell'esecuzione del comando passato
		/// </summary>
		/// <param name="cmd">Il comando SQL da eseguire. Deve restituire tutti i campi
		/// della tabella correttamente nominati</param>
		/// <returns>Una collezione di <see cref="FE_Mappatura_Testata"></see></returns>
		public static FE_Mappatura_Testata_Collection GetByDataReader(SqlCommand cmd) {
			FE_Mappatura_Testata_Collection coll = new FE_Mappatura_Testata_Collection();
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
		///  Restituisce una istanza di <see cref="FE_Mappatura_Testata"></see> in base
		/// alla sua chiave primaria
		/// </summary>
		/// <returns><see cref="FE_Mappatura_Testata"></see></returns>
        public static FE_Mappatura_Testata GetByPk(object par_FE_Mappatura_Testata_Id, object par_CodiceCategoria ) {
	    FE_Mappatura_Testata_Query query = new FE_Mappatura_Testata_Query();
		query.AddWhereUguale(FE_Mappatura_Testata.Columns.FE_Mappatura_Testata_Id, par_FE_Mappatura_Testata_Id);
		query.AddWhereUguale(FE_Mappatura_Testata.Columns.CodiceCategoria, par_CodiceCategoria);
	    FE_Mappatura_Testata_Collection coll = query.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
        #endregion
        
        #region Database Methods
        /// <summary>
        /// Aggiunge i parametri dell'istanza <see cref="FE_Mappatura_Testata"></see> passata
        /// al SqlCommand specificato
        /// </summary>
        /// <param name="cmd">SqlCommand a cui aggiungere i parametri</param>
		private void AddParameters(SqlCommand cmd) { 
            SqlParameter p; 

			if (_FE_Mappatura_Testata_Id == null) 
				p = new SqlParameter("@FE_Mappatura_Testata_Id", DBNull.Value); 
			else  
				p = new SqlParameter("@FE_Mappatura_Testata_Id", _FE_Mappatura_Testata_Id); 

            p.SqlDbType = SqlDbType.Int; 

            cmd.Parameters.Add(p);
			if (_CodiceCategoria == null) 
				p = new SqlParameter("@CodiceCategoria", DBNull.Value); 
			else  
				p = new SqlParameter("@CodiceCategoria", _CodiceCategoria); 

            p.SqlDbType = SqlDbType.Int; 

            cmd.Parameters.Add(p);
			if (_versioneXML == null) 
				p = new SqlParameter("@versioneXML", DBNull.Value); 
			else  
				p = new SqlParameter("@versioneXML", _versioneXML); 

            p.SqlDbType = SqlDbType.NVarChar; 

            cmd.Parameters.Add(p);
		}
		
		/// <summary>
		/// Salva l'oggetto <see cref="FE_Mappatura_Testata"></see> passato
		/// </summary>
        /// <returns>Il Command SQL da eseguire per salvare i dati</returns>
		public SqlCommand GetInsertCommand() {			
			Verifica();			
			SqlCommand spc = new SqlCommand();
			AddParameters(spc);
						
			spc.CommandText = "INSERT INTO FE_Mappatura_Testata(FE_Mappatura_Testata_Id, CodiceCategoria, versioneXML) VALUES (@FE_Mappatura_Testata_Id, @CodiceCategoria, @versioneXML)";
			
			return spc;
		}
		
		/// <summary>
		/// Inserisce <see cref="FE_Mappatura_Testata"></see> nel database
		/// </summary>
        /// <returns>Il numero di righe inserite</returns>
		public int Insert() {
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}

		/// <summary>
		/// Aggiorna lo stato dell'oggetto <see cref="FE_Mappatura_Testata"></see>  passato
		/// </summary>
        /// <returns>Il Command SQL da eseguire per aggiornare i dati</returns>
		public SqlCommand GetUpdateCommand() {	
			Verifica();
			SqlCommand spc = new SqlCommand();
			AddParameters(spc);
						
			spc.CommandText = "UPDATE FE_Mappatura_Testata SET versioneXML = @versioneXML WHERE FE_Mappatura_Testata_Id = @FE_Mappatura_Testata_Id AND CodiceCategoria = @CodiceCategoria";
			
			return spc;
		}

		/// <summary>
		/// Aggiorna i dati di <see cref="FE_Mappatura_Testata"></see> nel database relativo
		/// </summary>
        /// <returns>Il numero di righe modificate</returns>
		public int Update() {
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		/// <summary>
		/// Cancella la riga relativa al dato <see cref="FE_Mappatura_Testata"></see> dalla base dati
		/// </summary>
        /// <returns>Il Command SQL da eseguire per cancellare il dato</returns>
		public SqlCommand GetDeleteCommand() {
			SqlCommand spc = new SqlCommand();
            SqlParameter p; 

			if (_FE_Mappatura_Testata_Id == null) 
				p = new SqlParameter("@FE_Mappatura_Testata_Id", DBNull.Value); 
			else  
				p = new SqlParameter("@FE_Mappatura_Testata_Id", _FE_Mappatura_Testata_Id); 

            p.SqlDbType = SqlDbType.Int; 

            spc.Parameters.Add(p);
			if (_CodiceCategoria == null) 
				p = new SqlParameter("@CodiceCategoria", DBNull.Value); 
			else  
				p = new SqlParameter("@CodiceCategoria", _CodiceCategoria); 

            p.SqlDbType = SqlDbType.Int; 

            spc.Parameters.Add(p);
			
			spc.CommandText = "DELETE FE_Mappatura_Testata WHERE FE_Mappatura_Testata_Id = @FE_Mappatura_Testata_Id AND CodiceCategoria = @CodiceCategoria";
			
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
        /// Salva l'istanza di <see cref="FE_Mappatura_Testata"></see> nel database.
		/// </summary>
		public void Save() {

			if (IsNew) 
				Insert();
			else 
				Update();
		}

		/// <summary>
		/// Salva l'istanza di <see cref="FE_Mappatura_Testata"></see> nel database. Restituisce il SQLCommand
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
			if(!string.IsNullOrEmpty(_versioneXML) && _versioneXML.Length> 50)
				throw new Exception("Campo versioneXML: la lunghezza eccede i 50 caratteri consentiti");
		}

		/// <summary>
		/// Dimensione massima del campo
		/// </summary> 
		/// <param name="campo">Il nome del campo</param> 
		public static int GetLength(String campo) {
			switch(campo) {
				case "versioneXML":
					return 50;
				default:
					return -1;
			}
		}
		public static int GetMaxCodice() {DataTable TableResult = TnetSql.ExecuteReader(""+
			"SELECT isnull (max(FE_Mappatura_Testata_Id),0) AS massimo FROM  [FE_Mappatura_Testata] "+
			"");
			int MaxResult = 0;

			if (TableResult != null && TableResult.Rows.Count > 0) 
				Int32.TryParse(TableResult.Rows[0]["massimo"].ToString(), out MaxResult);
			return MaxResult + 1;
		}
		/// <summary>
		///  Restituisce una istanza di <see cref="FE_Mappatura_Testata"></see> in base
		/// al codice categoria e alla versione del tracciato xml
		/// </summary>
		/// <returns><see cref="FE_Mappatura_Testata"></see></returns>
        public static FE_Mappatura_Testata GetByCategoriaVersione(object par_CodiceCategoria, object par_versioneXML) {
	    FE_Mappatura_Testata_Query query = new FE_Mappatura_Testata_Query();
		query.AddWhereUguale(FE_Mappatura_Testata.Columns.versioneXML, par_versioneXML);
		query.AddWhereUguale(FE_Mappatura_Testata.Columns.CodiceCategoria, par_CodiceCategoria);
	    FE_Mappatura_Testata_Collection coll = query.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
        #endregion
		#endregion Methods

		#region Columns Struct
			public struct Columns
			{
				
				/// <summary>
                /// FE_Mappatura_Testata_Id, FE_MAPPATURA_TESTATA_ID, FE_Mappatura_Testata_Id
				/// </summary>			
				public const string FE_Mappatura_Testata_Id = "FE_Mappatura_Testata_Id";

				/// <summary>
                /// CodiceCategoria, CODICECATEGORIA, CodiceCategoria
				/// </summary>			
				public const string CodiceCategoria = "CodiceCategoria";

				/// <summary>
                /// versioneXML, VERSIONEXML, versioneXML
				/// </summary>			
				public const string versioneXML = "versioneXML";

			}
		#endregion Columns Struct
	}
}
