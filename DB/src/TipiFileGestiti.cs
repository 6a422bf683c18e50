using System;
using System.Data;
using System.Data.SqlClient;
using System.Web;

namespace DB
{
	/// <summary>
	/// Classe che gestisce la tabella: TipiFileGestiti
	/// </summary>
	public class TipiFileGestiti : EntityGeneric
	{

		#region dichiarazione metodi aggiuntivi

        private static TipiFileGestiti GetByReaderRowEstensione(SqlDataReader rd)
        {
            TipiFileGestiti entity = new TipiFileGestiti();

            if (rd["Estensione"] != System.DBNull.Value)
            {
                entity.Estensione = Convert.ToString(rd["Estensione"]);
            }

            entity.IsNew = false;

            return entity;
        }

        public static TipiFileGestiti_Collection GetByGruppo(string codGruppo)
        {

            TipiFileGestiti_Query myQuery = new TipiFileGestiti_Query();

            myQuery.AddWhereUguale("CodGruppo", codGruppo);



            TipiFileGestiti_Collection tipiFileGestiti = myQuery.GetCollection();
            if (tipiFileGestiti.Count > 0)
            {
                return tipiFileGestiti;
            }
            return null;


        }

        public static TipiFileGestiti_Collection GetByGruppi(string codiciGruppo)
        {

            TipiFileGestiti_Query myQuery = new TipiFileGestiti_Query();

            codiciGruppo = codiciGruppo.Replace("'", "");
            string[] x = codiciGruppo.Split(new char[] { ',' });

            myQuery.AddWhereIn("CodGruppo", x);

            TipiFileGestiti_Collection tipiFileGestiti = myQuery.GetCollection();
            if (tipiFileGestiti.Count > 0)
            {
                return tipiFileGestiti;
            }
            return null;


        }


       

        public static TipiFileGestiti_Collection GetEstensioneByGruppi(string strGruppiAssociati)
        {
            SqlCommand cmd = new SqlCommand();
            string[] gruppi = (strGruppiAssociati ?? string.Empty).Replace("'", "").Split(new char[] { ',' });
            string[] nomiParametri = new string[gruppi.Length];
            for (int i = 0; i < gruppi.Length; i++)
            {
                nomiParametri[i] = "@CodGruppo" + i;
                SqlParameter parGruppo = new SqlParameter(nomiParametri[i], gruppi[i].Trim());
                parGruppo.SqlDbType = SqlDbType.VarChar;
                cmd.Parameters.Add(parGruppo);
            }
            cmd.CommandText = "SELECT DISTINCT Estensione FROM TipiFileGestiti WHERE CodGruppo IN (" + string.Join(",", nomiParametri) + ")";
            return GetByDataReaderGruppi(cmd);
        }

        public static TipiFileGestiti_Collection GetByDataReaderGruppi(SqlCommand cmd)
        {
            TipiFileGestiti_Collection myCollection = new TipiFileGestiti_Collection();
            SqlConnection myConn = new SqlConnection(TnetSql.ConnectionString);

            SqlDataReader rd = null;

            cmd.Connection = myConn;
            myConn.Open();

            //recupero i dati dall'oggetto reader
            bool dimensioneRecord = true;
            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (dimensioneRecord)
                    {
                        dimensioneRecord = false;
                        try
                        {
                            myCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    myCollection.Add(GetByReaderRowEstensione(rd));
                }
            }

            //gestisco l'errore come preferisco ad esempio:
            catch (System.Data.SqlClient.SqlException ex)
            {
                throw new Exception(ex.Message, ex);
            }

            //gestisco l'errore come preferisco ad esempio:
            catch (System.Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }

            finally
            {
                //chiudo l'oggetto reader
                if (rd != null && !rd.IsClosed)
                    rd.Close();

                //chiudo la connessione al db
                myConn.Close();
                myConn.Dispose();

            }
            return myCollection;
        }

		#endregion

		#region private dataMember

		private string _CodGruppo;
		private string _Estensione;
		private string _Descrizione;
		
		#endregion

		#region public property

		public string CodGruppo
		{
			get { return this._CodGruppo; }
			set { this._CodGruppo = value; }
		}
		public string Estensione
		{
			get { return this._Estensione; }
			set { this._Estensione = value; }
		}
		public string Descrizione
		{
			get { return this._Descrizione; }
			set { this._Descrizione = value; }
		}
		#endregion

		#region public method

		private bool _IsNew;

		/// <summary>
		/// Classe che definisce i nomi delle colonne
		/// </summary>
		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string Estensione = "Estensione";
			public const string Descrizione = "Descrizione";
		}

		/// <summary>
		/// Recupera il valore che determina se l'entità è nuova o meno.
		/// Utilizzare questo parametro sempre in maniera accoppiata all'oggetto per capire se effettuare un INSERT o un UPDATE.
		/// </summary>
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}

		
		/// <summary>
		/// costruttore
		/// </summary>
		public TipiFileGestiti()
		{

			this._IsNew = true;
			
			this._Descrizione = "";

		}

        /// <summary>
        /// metodo che ritorna una entità caricandola da un datareader
        /// </summary>
        /// <param name="rd"></param>
        /// <returns></returns>
		private static TipiFileGestiti GetByReaderRow(SqlDataReader rd)
		{
			TipiFileGestiti entity = new TipiFileGestiti();
			
			if(rd["CodGruppo"] != System.DBNull.Value)
			{
				entity.CodGruppo = Convert.ToString(rd["CodGruppo"]);
			}
			if(rd["Estensione"] != System.DBNull.Value)
			{
				entity.Estensione = Convert.ToString(rd["Estensione"]);
			}
			if(rd["Descrizione"] != System.DBNull.Value)
			{
				entity.Descrizione = Convert.ToString(rd["Descrizione"]);
			}
			
			entity.IsNew = false;

			return entity;
		}

		/// <summary>
		/// Metodo che ritorna l'intera tabella
		/// </summary>
		public static TipiFileGestiti_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM TipiFileGestiti "));
		}

		/// <summary>
		/// ritorna tuttte le righe della tabella ordinandole per i campi passati per parametro
		/// </summary>
		/// <param name="ColsOrder"></param>
		/// <returns></returns>
		public static TipiFileGestiti_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM TipiFileGestiti ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// verifica che l'ordinamento contenga solo colonne della tabella, eventualmente seguite da ASC o DESC
		/// </summary>
		private static string VerificaOrdinamento(string colsOrder)
		{
			string[] colonne = { Columns.CodGruppo, Columns.Estensione, Columns.Descrizione };
			foreach (string parte in (colsOrder ?? string.Empty).Split(','))
			{
				string[] token = parte.Trim().Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
				bool valido = token.Length >= 1 && token.Length <= 2
					&& Array.Exists(colonne, c => string.Equals(c, token[0].Trim('[', ']'), StringComparison.OrdinalIgnoreCase))
					&& (token.Length == 1 || string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase));
				if (!valido)
				{ throw new ArgumentException("Ordinamento non valido: " + colsOrder, "ColsOrder"); }
			}
			return colsOrder;
		}

		/// <summary>
		/// ritorna il datatable con tutti i dati della tabella
		/// </summary>
		public static DataTable GetAllDatatable()
		{

			DataTable dt = TnetSql.ExecuteReader("SELECT * FROM TipiFileGestiti");
			return dt;
		}

		/// <summary>
		/// ritorna il datatable con tutti i dati della tabella ordinate per i campi passati
		/// </summary>
		/// <param name="ColsOrder"></param>
		/// <returns></returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			DataTable dt = TnetSql.ExecuteReader("SELECT * FROM TipiFileGestiti ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return dt;
		}

		/// <summary>
		/// ritorna la collection in base al comando passato per prametro
		/// </summary>
		/// <param name="cmd"></param>
		/// <returns></returns>
		public static TipiFileGestiti_Collection GetByDataReader(SqlCommand cmd)
		{
			TipiFileGestiti_Collection myCollection = new TipiFileGestiti_Collection();
			SqlConnection myConn = new SqlConnection(TnetSql.ConnectionString);

			SqlDataReader rd = null;

			cmd.Connection = myConn;
			myConn.Open();

			//recupero i dati dall'oggetto reader
			bool dimensioneRecord = true;
			try
			{
				rd = cmd.ExecuteReader();

				while (rd.Read())
				{
					if (dimensioneRecord)
					{
						dimensioneRecord = false;
						try
						{
							myCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch
						{
						}
					}
					myCollection.Add(TipiFileGestiti.GetByReaderRow(rd));
				}
			}

			//gestisco l'errore come preferisco ad esempio:
			catch (System.Data.SqlClient.SqlException ex)
			{
                throw new Exception(ex.Message, ex);
			}

			//gestisco l'errore come preferisco ad esempio:
			catch (System.Exception ex)
			{
                throw new Exception(ex.Message, ex);
			}

			finally
			{
				//chiudo l'oggetto reader
				if(rd != null && !rd.IsClosed)
					rd.Close();

				//chiudo la connessione al db
				myConn.Close();
                myConn.Dispose();
			}
			return myCollection;
		}


		/// <summary>
		/// Carica l'elemento dal data reader cercando per chiave primaria
		/// </summary>
		public static TipiFileGestiti GetByPk(object par_CodGruppo, object par_Estensione)
		{
			TipiFileGestiti_Query myQuery = new TipiFileGestiti_Query();
			myQuery.AddWhereUguale("CodGruppo", par_CodGruppo);
			myQuery.AddWhereUguale("Estensione", par_Estensione);

			TipiFileGestiti_Collection myTipiFileGestiti = myQuery.GetCollection();
			if (myTipiFileGestiti.Count > 0)
			{
				return myTipiFileGestiti[0];
			}
			return null;
		}




		/// <summary>
		/// aggiunge i parametri al comando
		/// </summary>
		/// <param name="cmd"></param>
		private void AddParameters(SqlCommand cmd)
		{
			// add parameters section
			SqlParameter parCodGruppo;
			if (this._CodGruppo == null)
			{
				parCodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
			}
			else
			{
				parCodGruppo = new SqlParameter("@CodGruppo", this._CodGruppo);
			}
			parCodGruppo.SqlDbType = SqlDbType.VarChar;

			cmd.Parameters.Add(parCodGruppo);


			SqlParameter parEstensione;
			if (this._Estensione == null)
			{
				parEstensione = new SqlParameter("@Estensione", DBNull.Value);
			}
			else
			{
				parEstensione = new SqlParameter("@Estensione", this._Estensione);
			}
			parEstensione.SqlDbType = SqlDbType.VarChar;

			cmd.Parameters.Add(parEstensione);


			SqlParameter parDescrizione;
			if (this._Descrizione == null)
			{
				parDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
			}
			else
			{
				parDescrizione = new SqlParameter("@Descrizione", this._Descrizione);
			}
			parDescrizione.SqlDbType = SqlDbType.VarChar;

			cmd.Parameters.Add(parDescrizione);
		}

		/// <summary>
		/// ritorna il comando di insert
		/// </summary>
		/// <returns></returns>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);

			cmd.CommandText = "INSERT INTO TipiFileGestiti(CodGruppo, Estensione, Descrizione) VALUES (@CodGruppo, @Estensione, @Descrizione)";

			return cmd;
		}

		/// <summary>
		/// esegue e ritorna il valore del comando di insert
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}


		/// <summary>
		///  ritorna il comando di update
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			this.AddParameters(cmd);
			cmd.CommandText = "UPDATE TipiFileGestiti SET Descrizione = @Descrizione WHERE CodGruppo = @CodGruppo AND Estensione = @Estensione";

			return cmd;
		}

		/// <summary>
		/// esegue  e ritorna il valore del comando di update
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}


		/// <summary>
		///Ritorna il comando di delete
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{

			SqlCommand myCommand = new SqlCommand();

			// section delegated to Prepare the parameter

			SqlParameter parCodGruppo;
			if (this._CodGruppo == null)
			{
				parCodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
			}
			else
			{
				parCodGruppo = new SqlParameter("@CodGruppo", this._CodGruppo);
			}
			parCodGruppo.SqlDbType = SqlDbType.VarChar;

			myCommand.Parameters.Add(parCodGruppo);

			SqlParameter parEstensione;
			if (this._Estensione == null)
			{
				parEstensione = new SqlParameter("@Estensione", DBNull.Value);
			}
			else
			{
				parEstensione = new SqlParameter("@Estensione", this._Estensione);
			}
			parEstensione.SqlDbType = SqlDbType.VarChar;

			myCommand.Parameters.Add(parEstensione);



			myCommand.CommandText = "DELETE TipiFileGestiti WHERE CodGruppo = @CodGruppo AND Estensione = @Estensione";
			return myCommand;

		}

		/// <summary>
		/// Esegue il comando di delete e ritorna il risultato numerico
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		/// <summary>
		/// esegue il salvataggio dei dati delle colonne (Insert o Update).
		/// </summary>
		public void Save()
		{
			if (this.IsNew)
			{
				this.Insert();
			}
			else
			{
				this.Update();
			}
		}

		/// <summary>
		/// ritorna il comando per il salvataggio dei dati della classe
		/// </summary>
		public  SqlCommand GetSaveCommand()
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
		/// Verifico i campi
		/// </summary>
		private void Verifica()
		{
			if(!string.IsNullOrEmpty(this._CodGruppo))
			{
				if(this._CodGruppo.Length > 50)
				{ throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");}
			}
			if(!string.IsNullOrEmpty(this._Estensione))
			{
				if(this._Estensione.Length > 10)
				{ throw new Exception("Campo Estensione: la lunghezza eccede i 10 caratteri consentiti");}
			}
			if(!string.IsNullOrEmpty(this._Descrizione))
			{
				if(this._Descrizione.Length > 100)
				{ throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti");}
			}
		}

		#endregion
	}
}
