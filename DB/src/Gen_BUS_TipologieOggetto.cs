using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using System.Text.RegularExpressions;

namespace DB
{
	//--------------------------------------------------------
    public class BUS_TipologieOggetto_Temp_Validation
    {
		public BUS_TipologieOggetto_Temp_Validation()
	    {
	    }
	}
	
	//--------------------------------------------------------
	public class BUS_TipologieOggetto_Temp : EntityGeneric
	{
		// Variabili di appoggio
		private int? _instid;
		private string _Codice;
		private string _Descrizione;
		private bool _IsNew;

		public int? instid
		{
			set 
			{
				this._instid = value; 
			}
			get
			{
				return  this._instid; 
			}
		}

		public string Codice
		{
			set 
			{
				this._Codice = value; 
			}
			get
			{
				return  this._Codice; 
			}
		}

		public string Descrizione
		{
			set 
			{
				this._Descrizione = value; 
			}
			get
			{
				return  this._Descrizione; 
			}
		}
		
		public int NN_instid 
		{
			get
			{
				try
				{
				    return Convert.ToInt32(this._instid);
				}
				catch
				{
					return 0;
				}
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
		
		public BUS_TipologieOggetto_Temp() 
		{
			this._IsNew = true;
			this._Descrizione = "";
		}

		/// <summary>
		/// Ritorna l'entità del datareader (legge solo la prima riga)
		/// </summary>
		/// <param name="rd">SqlDataReader da cui leggere</param>
		/// <returns>BUS_TipologieOggetto_Temp</returns>		
		private static BUS_TipologieOggetto_Temp GetByReaderRow(SqlDataReader rd)
		{
			BUS_TipologieOggetto_Temp _Obj = new BUS_TipologieOggetto_Temp();
			
			if (rd["instid"] != DBNull.Value) 
			{
				_Obj.instid = Convert.ToInt32(rd["instid"]);
			}
			
			if (rd["Codice"] != DBNull.Value) 
			{
				_Obj.Codice = Convert.ToString(rd["Codice"]);
			}
			
			if (rd["Descrizione"] != DBNull.Value) 
			{
				_Obj.Descrizione = Convert.ToString(rd["Descrizione"]);
			}
			
			_Obj.IsNew = false;
			
			return _Obj;
		}
		
		/// <summary>
		/// Ritorna la collection di tutti i record della tabella
		/// </summary>
		/// <returns>BUS_TipologieOggetto_Temp_Collection</returns>
		public static BUS_TipologieOggetto_Temp_Collection GetAllCollection()
		{
			return GetByDataReader((new SqlCommand("SELECT * FROM BUS_TipologieOggetto_Temp ")));
		}
		
		/// <summary>
		/// Ritorna la collection ordinata dei record della tabella
		/// </summary>
		/// <param name="ColsOrder">Colonne by cui fare l'order by</param>
		/// <returns>BUS_TipologieOggetto_Temp_Collection</returns>
		public static BUS_TipologieOggetto_Temp_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader((new SqlCommand("SELECT * FROM BUS_TipologieOggetto_Temp " + "ORDER BY " + VerificaOrdinamento(ColsOrder) + " ")));
		}	

		/// <summary>
		/// DataTable di tutti i record della tabella
		/// </summary>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable()
		{		
			return TnetSql.ExecuteReader("SELECT * FROM BUS_TipologieOggetto_Temp");
		}	

		/// <summary>
		/// DataTable di tutti i record della tabella ordinata
		/// </summary>
		/// <param name="ColsOrder">Colonne by cui fare l'order by</param>
		/// <returns>DataTable</returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{		
			return TnetSql.ExecuteReader("SELECT * FROM BUS_TipologieOggetto_Temp " + "ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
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
		/// <returns>BUS_TipologieOggetto_Temp_Collection</returns>
		public static BUS_TipologieOggetto_Temp_Collection GetByDataReader(SqlCommand cmd)
		{
            BUS_TipologieOggetto_Temp_Collection _Collection = new BUS_TipologieOggetto_Temp_Collection();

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
        /// <param name="par_instid">int</param>
        /// <param name="par_Codice">string</param>
        public static BUS_TipologieOggetto_Temp GetByPk(object par_instid, object par_Codice) 
        {
            BUS_TipologieOggetto_Temp_Query _Testata = new BUS_TipologieOggetto_Temp_Query();
            _Testata.AddWhereUguale("instid", par_instid);
            _Testata.AddWhereUguale("Codice", par_Codice);                
            
            BUS_TipologieOggetto_Temp_Collection lst =  _Testata.GetCollection();
            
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
			if (!this._instid.HasValue)
			{
				SqlParameter _ParInstid = new SqlParameter("@instid", DBNull.Value);
				_ParInstid.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(_ParInstid);	
			}
			else
			{
				SqlParameter _ParInstid = new SqlParameter("@instid", this._instid);
				_ParInstid.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(_ParInstid);			
			}
			
			if (this._Codice == null)
			{
				SqlParameter _ParCodice = new SqlParameter("@Codice", DBNull.Value);
				_ParCodice.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParCodice);	
			}
			else
			{
				SqlParameter _ParCodice = new SqlParameter("@Codice", this._Codice);
				_ParCodice.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParCodice);			
			}
			
			if (this._Descrizione == null)
			{
				SqlParameter _ParDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
				_ParDescrizione.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParDescrizione);	
			}
			else
			{
				SqlParameter _ParDescrizione = new SqlParameter("@Descrizione", this._Descrizione);
				_ParDescrizione.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParDescrizione);			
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

			_Cmd.CommandText = "INSERT INTO BUS_TipologieOggetto_Temp" +
				"(instid, " +
				"Codice, " +
				"Descrizione) " + 
				"VALUES " + 
				"(@instid, " +
				"@Codice, " +
				"@Descrizione)";
			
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

			cmd.CommandText = "UPDATE BUS_TipologieOggetto_Temp SET " + 
				"Descrizione = @Descrizione " + 
				"WHERE " + 
				"instid = @instid AND " + 
				"Codice = @Codice";		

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

			if (this._instid == null)
			{
				SqlParameter _Parinstid = new SqlParameter("@instid", DBNull.Value);
				_Parinstid.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(_Parinstid);	
			}
			else
			{
				SqlParameter _Parinstid = new SqlParameter("@instid", this._instid);
				_Parinstid.SqlDbType = SqlDbType.Int;
				cmd.Parameters.Add(_Parinstid);			
			}

			if (this._Codice == null)
			{
				SqlParameter _ParCodice = new SqlParameter("@Codice", DBNull.Value);
				_ParCodice.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParCodice);	
			}
			else
			{
				SqlParameter _ParCodice = new SqlParameter("@Codice", this._Codice);
				_ParCodice.SqlDbType = SqlDbType.VarChar;
				cmd.Parameters.Add(_ParCodice);			
			}

			cmd.CommandText = "DELETE BUS_TipologieOggetto_Temp " + 
				"WHERE " + 
				"instid = @instid AND " + 
				"Codice = @Codice";		
			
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
			if (this._Codice != null)
			{
				if (this._Codice.Length > 10)
				{
					throw new System.Exception("Campo Codice: la lunghezza eccede i 10 caratteri consentiti");
				}
			}

			if (this._Descrizione != null)
			{
				if (this._Descrizione.Length > 300)
				{
					throw new System.Exception("Campo Descrizione: la lunghezza eccede i 300 caratteri consentiti");
				}
			}
		}
		
		//--------------
		public struct Columns 
		{
			public const string instid = "instid";
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
		}
	}

	//--------------------------------------------------------
    [Serializable]
    public class BUS_TipologieOggetto_Temp_Collection: List<BUS_TipologieOggetto_Temp>
    {
        private int _totaleRighePerPaginazione;
        public BUS_TipologieOggetto_Temp_Collection()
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
	public class BUS_TipologieOggetto_Temp_Query: EntityQuery
	{
		public BUS_TipologieOggetto_Temp_Query()
		{
			//------------------------------------------------------------------
			this.select = "SELECT * FROM (SELECT * FROM BUS_TipologieOggetto_Temp) AS BUS_TipologieOggetto_Temp";
			this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_TipologieOggetto_Temp) AS BUS_TipologieOggetto_Temp";
			//---------------------------------------------
		    EntityQuery_ColumnSqlDbType _colsTipi = new EntityQuery_ColumnSqlDbType();  
			_colsTipi.Add("instid", SqlDbType.Int);
			_colsTipi.Add("Codice", SqlDbType.VarChar);
			_colsTipi.Add("Descrizione", SqlDbType.VarChar);
			//----
			this.ColumnCollectionSqldbtype = _colsTipi;
		}

		/// <summary>
		/// Ritorna collection
		/// </summary>
		/// <returns>BUS_TipologieOggetto_Temp_Collection</returns>
        public BUS_TipologieOggetto_Temp_Collection GetCollection()
        {
			return BUS_TipologieOggetto_Temp.GetByDataReader(this.GetSqlCommand());
        }
		/// <summary>
		/// Ritorna collection paginata e ordinata
		/// </summary>
		/// <returns>BUS_TipologieOggetto_Temp_Collection</returns>
		/// <param name="numPagina">Numero di pagina da leggere</param>
		/// <param name="dimPagina">Dimensione della pagina da restituire</param>
		/// <param name="ordineGriglia">Campi da ordinare</param>
        public BUS_TipologieOggetto_Temp_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
			return BUS_TipologieOggetto_Temp.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
}

    //--------------------------------------------------------
} // Chiusura Namespace
