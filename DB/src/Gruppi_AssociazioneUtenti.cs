using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
 

namespace DB
{
	/// <summary>
	/// Classe Gruppi_AssociazioneUtenti
	/// </summary>
	public class Gruppi_AssociazioneUtenti : EntityGeneric
	{

        #region Metodi_Static
        private static Gruppi_AssociazioneUtenti GetByReaderRowGruppi(SqlDataReader rd)
        {
            Gruppi_AssociazioneUtenti item = new Gruppi_AssociazioneUtenti();
            if (rd["CodGruppo"] != DBNull.Value) item.CodGruppo = Convert.ToString(rd["CodGruppo"]);
            item.IsNew = false;
            return item;
        }
        /// <summary>
        /// Ritorna una collection di tipo Gruppi_AssociazioneUtenti_Collection ottenuta da Gruppi_AssociazioneUtenti_Query sfruttando il campo Utente
        /// </summary>
        public static Gruppi_AssociazioneUtenti_Collection GetBy_Utente(object par_Utente)
        {
            Gruppi_AssociazioneUtenti_Query query = new Gruppi_AssociazioneUtenti_Query();
            query.AddWhereUguale(Columns.Utente, par_Utente);
            Gruppi_AssociazioneUtenti_Collection collection = query.GetCollection();
            if (collection.Count > 0)
                return collection;
            else
                return null;
        }

        public static Gruppi_AssociazioneUtenti_Collection GetByDataReaderGruppi(SqlCommand cmd)
        {
            Gruppi_AssociazioneUtenti_Collection collection = new Gruppi_AssociazioneUtenti_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = conn;
            conn.Open();
            bool firstRow = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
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
                    collection.Add(GetByReaderRowGruppi(rd));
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
                if (rd != null && !rd.IsClosed) rd.Close();
                conn.Close();
                conn.Dispose();
            }
        }

        /// <summary>
        /// Ritorna una collection di tipo Gruppi_AssociazioneUtenti_Collection con i gruppi distinti dell'utente
        /// </summary>
        public static Gruppi_AssociazioneUtenti_Collection GetGruppiDistinctByUtente(object par_Utente)
        {

            SqlCommand cmd = new SqlCommand("SELECT DISTINCT CodGruppo FROM Gruppi_AssociazioneUtenti where Utente=@Utente");
            cmd.Parameters.Add("@Utente", SqlDbType.VarChar).Value = Convert.ToString(par_Utente);
            return Gruppi_AssociazioneUtenti.GetByDataReaderGruppi(cmd);
            
        }

        /// <summary>
        /// Ritorna l'elenco separato da virgola dei gruppi a cui appartiene l'utente "utente"
        /// </summary>
        public static bool GetGruppiAppartenenzaUtente(string utente, out string strGruppiSepDaVirgola)
        {
            strGruppiSepDaVirgola = string.Empty;
            bool ret = false;

            //Recupero l'appartenenza dell'utente
            Gruppi_AssociazioneUtenti_Collection gruppi_utente = Gruppi_AssociazioneUtenti.GetGruppiDistinctByUtente (utente);

            strGruppiSepDaVirgola = string.Empty;
            //Compongo una stringa CodGruppo1,codGRUPPO2, ecc..
            foreach (Gruppi_AssociazioneUtenti gruppo_usr in gruppi_utente)
            {
                if (strGruppiSepDaVirgola.Equals(string.Empty))
                    strGruppiSepDaVirgola = "'" + gruppo_usr.CodGruppo + "'";
                else
                    strGruppiSepDaVirgola += ",'" + gruppo_usr.CodGruppo + "'";
            }
            if (strGruppiSepDaVirgola.Equals(string.Empty))
                return ret;
            else
                ret = true;
            return ret;
        }

        /// <summary>
        /// Ritorna l'elenco dei gruppi a cui è assegnato l'utente "utente"
        /// </summary>
        public static List<string> GetListaGruppiAppartenenzaUtente(string utente)
        {
            List<string> successivo = new List<string>();

            Gruppi_AssociazioneUtenti_Collection gruppi_utente = Gruppi_AssociazioneUtenti.GetGruppiDistinctByUtente(utente);

            foreach (Gruppi_AssociazioneUtenti ass_utente_dato_succ in gruppi_utente)
            {
               successivo.Add(ass_utente_dato_succ.CodGruppo);
            }
            return successivo;
        }
        #endregion


        #region campi
        string _CodGruppo;
        string _Utente;
        #endregion

        #region Proprieta

		/// <summary>
		/// campo CodGruppo
		/// </summary>
		public string CodGruppo 
		{
			get{ return _CodGruppo;}
			set{ _CodGruppo = value;}
		}

		/// <summary>
		/// campo Utente
		/// </summary>
		public string Utente 
		{
			get{ return _Utente;}
			set{ _Utente = value;}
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
		/// Inizializza una nuova istanza della classe <see cref="Gruppi_AssociazioneUtenti"/>.
		/// </summary>
		public Gruppi_AssociazioneUtenti() 
		{
			_IsNew = true;

			}

		#endregion

		#region Metodi_Static

		private static Gruppi_AssociazioneUtenti GetByReaderRow(SqlDataReader rd)
		{
			Gruppi_AssociazioneUtenti item = new Gruppi_AssociazioneUtenti();
			if(rd["CodGruppo"]!=DBNull.Value) item.CodGruppo = Convert.ToString(rd["CodGruppo"]);
			if(rd["Utente"]!=DBNull.Value) item.Utente = Convert.ToString(rd["Utente"]);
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
		/// Ritorna tutti gli elementi della tabella Gruppi_AssociazioneUtenti sottoforma di collection
		/// </summary>
        public static  Gruppi_AssociazioneUtenti_Collection GetAllCollection()
		{
			return GetByDataReader (new SqlCommand ("SELECT * FROM Gruppi_AssociazioneUtenti "));
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Gruppi_AssociazioneUtenti od ordinati in base alla stringa passata come parametro
		/// </summary>
        public static  Gruppi_AssociazioneUtenti_Collection GetAllCollection_Ord (string ColsOrder)
		{
			return GetByDataReader (new SqlCommand ("SELECT * FROM Gruppi_AssociazioneUtenti ORDER BY " + VerificaOrdinamento(ColsOrder)+  " "));
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Gruppi_AssociazioneUtenti sottoforma di DataTable
		/// </summary>
        public static  DataTable GetAllDatatable ()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Gruppi_AssociazioneUtenti");
		}

		/// <summary>
		/// Ritorna tutti gli elementi della tabella Gruppi_AssociazioneUtenti ordinati in base alla stringa passata come parametro
		/// </summary>
        public static  DataTable GetAllDatatable_Ord (string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Gruppi_AssociazioneUtenti ORDER BY " + VerificaOrdinamento(ColsOrder)+  " ");
		}

		/// <summary>
		/// Ritorna una Gruppi_AssociazioneUtenti_Collection ottenuta da un SqlCommand
		/// </summary>
		/// <param name="cmd">SqlCommand con tutti i parametri necessari</param>
		/// <returns>Ritorna una collection di tipo Gruppi_AssociazioneUtenti_Collection</returns>
        public static  Gruppi_AssociazioneUtenti_Collection GetByDataReader(SqlCommand cmd)
		{
			Gruppi_AssociazioneUtenti_Collection collection = new Gruppi_AssociazioneUtenti_Collection();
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
		/// Ritorna una collection di tipo Gruppi_AssociazioneUtenti_Collection ottenuta da Gruppi_AssociazioneUtenti_Query sfruttando la chiave primaria di tabella
		/// </summary>
        public static  Gruppi_AssociazioneUtenti GetByPk(object par_CodGruppo, object par_Utente)
		{
			Gruppi_AssociazioneUtenti_Query query = new Gruppi_AssociazioneUtenti_Query();
			query.AddWhereUguale(Columns.CodGruppo,par_CodGruppo);
			query.AddWhereUguale(Columns.Utente,par_Utente);
			Gruppi_AssociazioneUtenti_Collection collection = query.GetCollection() ;
			if (collection.Count > 0)
				return collection[0];
			else
				return null;
		}
		#endregion
		#region Metodi

		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter parCodGruppo;
			if(_CodGruppo==null)
			{
				parCodGruppo = new SqlParameter ("@CodGruppo",DBNull.Value);
			}
			else
			{
				parCodGruppo = new SqlParameter ("@CodGruppo",_CodGruppo);
			}
			parCodGruppo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parCodGruppo);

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
		}

		/// <summary>
		/// Ritorna una classica insert command di una singola riga nella tabella Gruppi_AssociazioneUtenti
		/// </summary>
		/// <returns> Ritorna il command per l'inserimento che eseguirà una insert query</returns>
		public SqlCommand GetInsertCommand()
		{
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "INSERT INTO Gruppi_AssociazioneUtenti(CodGruppo, Utente) VALUES (@CodGruppo, @Utente)";
			return cmd;
		}

		/// <summary>
		/// Inserisce un elemento in Gruppi_AssociazioneUtenti
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		/// <summary>
		/// Ritorna un update command di un elemento sulla tabella Gruppi_AssociazioneUtenti
		/// </summary>
		/// <returns>Ritorna il command per l'update che eseguirà una update query</returns>
		public SqlCommand GetUpdateCommand()
		{
			this.Verifica();
            SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "UPDATE Gruppi_AssociazioneUtenti SET CodGruppo = @CodGruppo, Utente = @Utente WHERE CodGruppo = @CodGruppo AND Utente = @Utente";
			return cmd;
		}

		/// <summary>
		/// Aggiorna un elemento su Gruppi_AssociazioneUtenti ritornando il numero di righe aggiornate (SEMPRE 1 O -1), anche se nessun valore all'interno della tabella ha subito modifiche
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
			SqlParameter parCodGruppo;
			if(_CodGruppo==null)
			{
				parCodGruppo = new SqlParameter ("@CodGruppo",DBNull.Value);
			}
			else
			{
				parCodGruppo = new SqlParameter ("@CodGruppo",_CodGruppo);
			}
			parCodGruppo.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(parCodGruppo);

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
			cmd.CommandText = "DELETE Gruppi_AssociazioneUtenti WHERE CodGruppo = @CodGruppo AND Utente = @Utente";
			return cmd;
		}

		/// <summary>
		/// Elimina un elemento in Gruppi_AssociazioneUtenti
		/// <returns> Ritorna il numero di righe eliminate</returns>
		/// </summary>
		public int  Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}


		/// <summary>
		/// Salva un elemento in Gruppi_AssociazioneUtenti eseguendo un update o insert a seconda della proprietà IsNew associata all'elemento
		/// </summary>
		public void Save()
		{
            if (IsNew)
			{                
				Insert();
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
		/// Verifica di massima dei campi Gruppi_AssociazioneUtenti
		/// </summary>
		private void Verifica()
		{

			if (!string.IsNullOrEmpty(_CodGruppo))
			{
				if (_CodGruppo.Length > 50)
				{
				   throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(_Utente))
			{
				if (_Utente.Length > 50)
				{
				   throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
		}


	#endregion

		#region Struct
		/// <summary>
		/// struttura contenente il nome di tutte le colonne di Gruppi_AssociazioneUtenti
		/// </summary>
		public struct Columns
		{
			public const string CodGruppo ="CodGruppo";
			public const string Utente ="Utente";
		}
		#endregion

    }
}
