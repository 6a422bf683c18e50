using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using System.Text.RegularExpressions;

namespace DB
{
	//--------------------------------------------------------
    public class BUS_Utenti_Validation
    {
		public BUS_Utenti_Validation()
	    {
	    }
	}
	
	//--------------------------------------------------------
	public class BUS_Utenti : EntityGeneric
	{
		// Variabili di appoggio
		private string _UtenteBed;
		private string _UtenteBusiness;
		private bool _IsNew;

		public string UtenteBed
		{
			set 
			{
				this._UtenteBed = value; 
			}
			get
			{
				return  this._UtenteBed; 
			}
		}

		public string UtenteBusiness
		{
			set 
			{
				this._UtenteBusiness = value; 
			}
			get
			{
				return  this._UtenteBusiness; 
			}
		}
	    
	    public bool IsNew 
		{
			set 
			{
				this._IsNew = value; 
			}
			get
			{
				return  this._IsNew; 
			}
		}		
		
		public BUS_Utenti() 
		{
			this._IsNew = true;
		}

		/// <summary>
		/// Ritorna l'entità del datareader (legge solo la prima riga)
		/// </summary>
		/// <param name="rd">SqlDataReader da cui leggere</param>
		/// <returns>BUS_Utenti</returns>		
		private static BUS_Utenti GetByReaderRow(SqlDataReader rd)
		{
			BUS_Utenti _Obj = new BUS_Utenti();
			
			if (rd["UtenteBed"] != DBNull.Value) 
			{
				_Obj.UtenteBed = Convert.ToString(rd["UtenteBed"]);
			}
			
			if (rd["UtenteBusiness"] != DBNull.Value) 
			{
				_Obj.UtenteBusiness = Convert.ToString(rd["UtenteBusiness"]);
			}
			
			_Obj.IsNew = false;
			
			return _Obj;
		}
		
		/// <summary>
		/// Ritorna la collection di tutti i record della tabella
		/// </summary>
		/// <returns>BUS_Utenti_Collection</returns>
		public static BUS_Utenti_Collection GetAllCollection()
		{
			return GetByDataReader((new SqlCommand("SELECT * FROM BUS_Utenti ")));
		}
		
		/// <summary>
		/// Ritorna la collection ordinata dei record della tabella
		/// </summary>
		/// <param name="ColsOrder">Colonne by cui fare l'order by</param>
		/// <returns>BUS_Utenti_Collection</returns>
		public static BUS_Utenti_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader((new SqlCommand("SELECT * FROM BUS_Utenti " + "ORDER BY " + VerificaOrdinamento(ColsOrder) + " ")));
		}	

		/// <summary>
		/// DataTable di tutti i record della tabella
		/// </summary>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable()
		{		
			return TnetSql.ExecuteReader("SELECT * FROM BUS_Utenti");
		}	

		/// <summary>
		/// DataTable di tutti i record della tabella ordinata
		/// </summary>
		/// <param name="ColsOrder">Colonne by cui fare l'order by</param>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{		
			return TnetSql.ExecuteReader("SELECT * FROM BUS_Utenti " + "ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}	

		/// <summary>
		/// Verifica che le colonne di ordinamento contengano solo nomi di colonna e direzioni
		/// </summary>
		/// <param name="ColsOrder">Colonne by cui fare l'order by</param>
		/// <returns>Le colonne di ordinamento verificate</returns>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
			{
				throw new System.Exception("Campo ColsOrder: contiene caratteri non consentiti");
			}
			return ColsOrder;
		}
		
		/// <summary>
		/// Ritorna l'entità collection a partire da un sqlcommand
		/// </summary>
		/// <param name="cmd">SqlCommand da lanciare</param>
		/// <returns>BUS_Utenti_Collection</returns>
		public static BUS_Utenti_Collection GetByDataReader(SqlCommand cmd)
		{
            BUS_Utenti_Collection _Collection = new BUS_Utenti_Collection();

            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = cn;
            cn.Open();
            bool primaRiga = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    //paginazione
                    if (primaRiga)
                    {
                        primaRiga = false;
                        try
                        {
                            _Collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch (Exception)
                        { 
                            //non ho selezionato quel campo
                        }
                    }
                    //paginazione

                    _Collection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException SqlErr)
            {
                throw new Exception(SqlErr.Message, SqlErr);
            }
            catch (Exception Err)
            {
                throw new Exception(Err.Message, Err);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                cn.Close();
                cn.Dispose();
            }
            return _Collection;
        }
		
		/// <summary>
  	    /// Ritorna entità della tabella in base alla PK 
        /// </summary>
        /// <param name="par_UtenteBed">string</param>
        /// <param name="par_UtenteBusiness">string</param>
        public static BUS_Utenti GetByPk(object par_UtenteBed, object par_UtenteBusiness) 
        {
            BUS_Utenti_Query _Testata = new BUS_Utenti_Query();
            _Testata.AddWhereUguale("UtenteBed", par_UtenteBed);
            _Testata.AddWhereUguale("UtenteBusiness", par_UtenteBusiness);                
            
            BUS_Utenti_Collection lst =  _Testata.GetCollection();
            
            if(lst.Count > 0)
            {
                return lst[0];
            }
            return null;
        }

		/// <summary>
		/// Crea collection di Parametri SQL per Inserimento e Aggiornamento
		/// </summary>
		/// <param name="cmd">SqlCommand cui accodare i parametri</param>
		private void AddParameters(SqlCommand cmd)
		{
			if (this._UtenteBed == null)
			{
				SqlParameter _ParUtenteBed = new SqlParameter("@UtenteBed", DBNull.Value);
				_ParUtenteBed.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParUtenteBed);	
			}
			else
			{
				SqlParameter _ParUtenteBed = new SqlParameter("@UtenteBed", this._UtenteBed);
				_ParUtenteBed.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParUtenteBed);			
			}
			
			if (this._UtenteBusiness == null)
			{
				SqlParameter _ParUtenteBusiness = new SqlParameter("@UtenteBusiness", DBNull.Value);
				_ParUtenteBusiness.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParUtenteBusiness);	
			}
			else
			{
				SqlParameter _ParUtenteBusiness = new SqlParameter("@UtenteBusiness", this._UtenteBusiness);
				_ParUtenteBusiness.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParUtenteBusiness);			
			}
		}
		
		/// <summary>
		/// Ritorna il comando di inserimento
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			
			SqlCommand _Cmd = new SqlCommand();
			this.AddParameters(_Cmd);

			_Cmd.CommandText = "INSERT INTO BUS_Utenti" +
				"(UtenteBed, " +
				"UtenteBusiness) " + 
				"VALUES " + 
				"(@UtenteBed, " +
				"@UtenteBusiness)";
			
			return _Cmd;
		}

		/// <summary>
		/// Inserisce l'Obj e ritorna il numero di record inseriti --- Attenzione chiamare la prox se si vuole semplicemente fare save che decidera lei se chiamare questa o la Update -│- Per avere il comando Sql utilizzare la funzione GetInsertCommand()
		/// </summary>
		/// <returns>Numero di record inseriti.</returns>		
		public int Insert()
		{
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}		

		/// <summary>
		/// Ritorna il comando di modifica
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);

			cmd.CommandText = "UPDATE BUS_Utenti SET " + 
				"UtenteBed = @UtenteBed, " +
				"UtenteBusiness = @UtenteBusiness " + 
				"WHERE " + 
				"UtenteBed = @UtenteBed AND " + 
				"UtenteBusiness = @UtenteBusiness";		

			return cmd;
		}

		/// <summary>
		/// Modifica l'Obj e ritorna il numero di record modificati --- Attenzione chiamare la prox se si vuole semplicemente fare save che decidera lei se chiamare questa o la Insert -│- Per avere il comando Sql utilizzare la funzione GetUpdateCommand()
		/// </summary>
		/// <returns>Numero di record modificati.</returns>
		public int Update()
		{
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}
	 
		/// <summary>
		/// Ritorna il comando di cancellazione
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetDeleteCommand()
		{	
			//--
			SqlCommand cmd = new SqlCommand();
			//--

			if (this._UtenteBed == null)
			{
				SqlParameter _ParUtenteBed = new SqlParameter("@UtenteBed", DBNull.Value);
				_ParUtenteBed.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParUtenteBed);	
			}
			else
			{
				SqlParameter _ParUtenteBed = new SqlParameter("@UtenteBed", this._UtenteBed);
				_ParUtenteBed.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParUtenteBed);			
			}

			if (this._UtenteBusiness == null)
			{
				SqlParameter _ParUtenteBusiness = new SqlParameter("@UtenteBusiness", DBNull.Value);
				_ParUtenteBusiness.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParUtenteBusiness);	
			}
			else
			{
				SqlParameter _ParUtenteBusiness = new SqlParameter("@UtenteBusiness", this._UtenteBusiness);
				_ParUtenteBusiness.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParUtenteBusiness);			
			}

			
			cmd.CommandText = "DELETE BUS_Utenti " + 
				"WHERE " + 
				"UtenteBed = @UtenteBed AND " + 
				"UtenteBusiness = @UtenteBusiness";		
			
			return cmd;
		}

		/// <summary>
		/// Cancella l'Obj e ritorna il numero di record cancellati
		/// </summary>
		/// <returns>Numero di record cancellati.</returns>		
		public int Delete()
		{
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }
   
		/// <summary>
		/// Salva l'Obj  - Se IsNew è True chiamera la Insert(), altrimenti la Update().
		/// </summary>
		public void Save()
		{
			if (this.IsNew) 
			{
				Insert();
			}
			else
			{
				Update();
			}
		}
		
		/// <summary>
		/// Ritorna il comando di salvataggio - se IsNew è True allora ritorna il comando per inserire altrimenti il comando per modificare.
		/// </summary>
		/// <returns>SqlCommand</returns>
		public SqlCommand GetSaveCommand()
		{
			if (this.IsNew) 
			{
				return this.GetInsertCommand();
			}
			else
			{
				return this.GetUpdateCommand();
			}
		}
		
		/// <summary>
		/// Questa funzione esegue delle verifiche formali sui campi da inserire/modificare nel database.  
		/// </summary>
		private void Verifica()
		{
			if (this._UtenteBed != null)
			{
				if (this._UtenteBed.Length > 50)
				{
					throw new System.Exception("Campo UtenteBed: la lunghezza eccede i 50 caratteri consentiti");
				}
			}

			if (this._UtenteBusiness != null)
			{
				if (this._UtenteBusiness.Length > 20)
				{
					throw new System.Exception("Campo UtenteBusiness: la lunghezza eccede i 20 caratteri consentiti");
				}
			}
		}
		
		/// <summary>
		/// Ritorna il primo record con il codice utente del gestionale indicato
		/// </summary>
		public static BUS_Utenti GetByUtenteGestionale(object par_UtenteBusiness)
		{
			BUS_Utenti_Query _Testata = new BUS_Utenti_Query();
			_Testata.AddWhereUguale("UtenteBusiness", par_UtenteBusiness);

			BUS_Utenti_Collection lst = _Testata.GetCollection();

			if (lst.Count > 0)
			{
				return lst[0];
			}
			return null;
		}
		//--------------
		/// <summary>
		/// Ritorna il primo record con il codice utente Bed indicato
		/// </summary>
		public static BUS_Utenti GetByUtenteBed(object par_UtenteBed)
		{
			BUS_Utenti_Query _Testata = new BUS_Utenti_Query();
			_Testata.AddWhereUguale("UtenteBed", par_UtenteBed);

			BUS_Utenti_Collection lst = _Testata.GetCollection();

			if (lst.Count > 0)
			{
				return lst[0];
			}
			return null;
		}
		//--------------
		public struct Columns 
		{
			public const string UtenteBed = "UtenteBed";
			public const string UtenteBusiness = "UtenteBusiness";
		}
	}

	//--------------------------------------------------------
    [Serializable]
    public class BUS_Utenti_Collection: List<BUS_Utenti>
    {
        private int _totaleRighePerPaginazione;
        public BUS_Utenti_Collection()
	    {

	    }
        public int TotaleRighePerPaginazione
        {
            set 
            {
                this._totaleRighePerPaginazione = value; 
            }
            get
            {
                return this._totaleRighePerPaginazione; 
            }
        }
	}
	
	//--------------------------------------------------------
	public class BUS_Utenti_Query: EntityQuery
	{
		public BUS_Utenti_Query()
		{
			//------------------------------------------------------------------
			this.select = "SELECT * FROM (SELECT * FROM BUS_Utenti) AS BUS_Utenti";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_Utenti) AS BUS_Utenti";
			//---------------------------------------------
		    EntityQuery_ColumnSqlDbType _colsTipi = new EntityQuery_ColumnSqlDbType();  
			_colsTipi.Add("UtenteBed", SqlDbType.VarChar);
			_colsTipi.Add("UtenteBusiness", SqlDbType.VarChar);
			//----
			this.ColumnCollectionSqldbtype = _colsTipi;
		}

		/// <summary>
		/// Ritorna collection
		/// </summary>
		/// <returns>BUS_Utenti_Collection</returns>
        public BUS_Utenti_Collection GetCollection()
        {
			return BUS_Utenti.GetByDataReader(this.GetSqlCommand());
        }
		/// <summary>
		/// Ritorna collection paginata e ordinata
		/// </summary>
		/// <returns>BUS_Utenti_Collection</returns>
		/// <param name="numPagina">Numero di pagina da leggere</param>
		/// <param name="dimPagina">Dimensione della pagina da restituire</param>
		/// <param name="ordineGriglia">Campi da ordinare</param>
        public BUS_Utenti_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
			return BUS_Utenti.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
}

    //--------------------------------------------------------
} // Chiusura Namespace
