using System;
using System.Data;
using System.Data.SqlClient;
using System.Web;

namespace DB
{
    /// <summary>
    /// Classe che gestisce la tabella: DirittiGruppi
    /// </summary>
    public class DirittiGruppi : EntityGeneric
    {
        #region tabella INFO
        public static DataTable GetBySql(string sql)
        {
            try {

                return TnetSql.ExecuteReader(sql);
            }
            catch (Exception)
            {

                return null;
            }
        }

        private static DataTable GetBySqlCommand(SqlCommand cmd)
        {
            try
            {
                DataTable res = new DataTable();
                using (SqlConnection myConn = new SqlConnection(TnetSql.ConnectionString))
                {
                    cmd.Connection = myConn;
                    using (SqlDataAdapter da = new SqlDataAdapter(cmd))
                    {
                        da.Fill(res);
                    }
                }
                return res;
            }
            catch (Exception)
            {
                return null;
            }
        }

        /// <summary>
        /// Classe che definisce i nomi delle colonne
		/// </summary>
		public struct Columns
        {
            public const string CodGruppo = "CodGruppo";
            public const string Tipo = "Tipo";
            public const string Codice = "Codice";
            public const string Lettura = "Lettura";
            public const string Scrittura = "Scrittura";
            public const string CopiaFile = "CopiaFile";
        }
        #endregion
        #region private dataMember

        private string _CodGruppo;
        private string _Tipo;
        private int? _Codice;
        private string _Lettura;
        private string _Scrittura;
        private string _CopiaFile;
        #endregion

        #region custom methods

        /// <summary>
        /// ritorna i diritti dei gruppi per tipo e codice, null se non ne trova
        /// </summary>
        /// <param name="par_Tipo"></param>
        /// <param name="par_Codice"></param>
        /// <returns></returns>
        public static DirittiGruppi_Collection GetByTipoCodice(object par_Tipo, object par_Codice)
        {
            DirittiGruppi_Query myQuery = new DirittiGruppi_Query();
            myQuery.AddWhereUguale("Tipo", par_Tipo);
            myQuery.AddWhereUguale("Codice", par_Codice);
            DirittiGruppi_Collection myDirittiGruppi = myQuery.GetCollection();
            if (myDirittiGruppi.Count > 0)
            {
                return myDirittiGruppi;
            }
            return null;


        }

        /// <summary>
        /// ritorna i diritti di un gruppo per tipo e codice, null se non ne trova
        /// </summary>
        /// <param name="par_Tipo"></param>
        /// <param name="par_Codice"></param>
        /// <param name="par_CodiceGruppo"></param>
        /// <returns></returns>
        public static DirittiGruppi_Collection GetByTipoCodiceCodGruppo(object par_Tipo, object par_Codice, object par_CodiceGruppo)
        {
            DirittiGruppi_Query myQuery = new DirittiGruppi_Query();
            myQuery.AddWhereUguale("Tipo", par_Tipo);
            myQuery.AddWhereUguale("Codice", par_Codice);
            myQuery.AddWhereUguale("CodGruppo", par_CodiceGruppo);
            DirittiGruppi_Collection myDirittiGruppi = myQuery.GetCollection();
            if (myDirittiGruppi.Count > 0)
            {
                return myDirittiGruppi;
            }
            return null;


        }

        /// <summary>
        /// ritorna i diritti di un gruppo per tipo, null se non ne trova
        /// </summary>
        /// <param name="par_Tipo"></param>
        /// <param name="par_CodiceGruppo"></param>
        /// <returns></returns>
        public static DirittiGruppi_Collection GetByTipoCodiceGruppo(object par_Tipo, object par_CodiceGruppo)
        {
            DirittiGruppi_Query myQuery = new DirittiGruppi_Query();
            myQuery.AddWhereUguale("Tipo", par_Tipo);
            myQuery.AddWhereUguale("CodGruppo", par_CodiceGruppo);
            DirittiGruppi_Collection myDirittiGruppi = myQuery.GetCollection();
            if (myDirittiGruppi.Count > 0)
            {
                return myDirittiGruppi;
            }
            return null;


        }

        /// <summary>
        /// METODO CHE RITORNA IL DATATABLE CON LA QUERY SQL PERSONALIZZATA
        /// </summary>
        /// <param name="utente"></param>
        /// <param name="codiceDitta"></param>
        /// <param name="tipoTabella"></param>
        /// <param name="codice"></param>
        /// <returns></returns>

        public static DataTable GetByTipoGruppiUtenteCodiceTab(string utente, string codiceDitta, object tipoTabella, object codice) {
            string codGruppi = string.Empty;
            Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(utente, out codGruppi);

            SqlCommand cmd = new SqlCommand();
            string[] gruppi = (codGruppi ?? string.Empty).Replace("'", "").Split(new char[] { ',' });
            string[] nomiParametri = new string[gruppi.Length];
            for (int i = 0; i < gruppi.Length; i++)
            {
                nomiParametri[i] = "@CodGruppo" + i;
                SqlParameter parGruppo = new SqlParameter(nomiParametri[i], gruppi[i].Trim());
                parGruppo.SqlDbType = SqlDbType.VarChar;
                cmd.Parameters.Add(parGruppo);
            }

            string sql = "SELECT Lettura,Scrittura ,  copiaFile FROM DirittiGruppi " +
                    " WHERE CodGruppo IN ( SELECT[CodGruppo] " +
                    " from [DirittiGruppiDitta] " +
                    " where CodiceDitta = @CodiceDitta AND NOT (Lettura = 'N' AND Scrittura = 'N')   )" +
                    "  and CodGruppo IN (" + string.Join(",", nomiParametri) + ")" +
                    "  AND Tipo=@Tipo" +
                    "  AND Codice=@Codice AND NOT (Lettura='N' AND Scrittura='N')" +
                    "  ORDER BY Scrittura DESC";

            cmd.CommandText = sql;
            cmd.Parameters.Add(new SqlParameter("@CodiceDitta", codiceDitta ?? string.Empty));
            cmd.Parameters.Add(new SqlParameter("@Tipo", Convert.ToString(tipoTabella)));
            cmd.Parameters.Add(new SqlParameter("@Codice", codice ?? DBNull.Value));

			return GetBySqlCommand(cmd);
        }
        #endregion
        #region public properties

        public string CodGruppo
        {
            get { return _CodGruppo; }
            set { _CodGruppo = value; }
        }
        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }
        public int? Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }
        public string Lettura
        {
            get { return _Lettura; }
            set { _Lettura = value; }
        }
        public string Scrittura
        {
            get { return _Scrittura; }
            set { _Scrittura = value; }
        }
        public string CopiaFile
        {
            get { return _CopiaFile; }
            set { _CopiaFile = value; }
        }
        public int NN_Codice
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Codice);
                } catch
                {
                    return 0;
                }
            }
        }
		#endregion

		#region public method

		private bool _IsNew;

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
		public DirittiGruppi()
		{

			this._IsNew = true;
			
			this._Lettura = "S";
			this._Scrittura = "S";
			this._CopiaFile = "S";
		}

        /// <summary>
        /// metodo che ritorna una entità caricandola da un datareader
        /// </summary>
        /// <param name="rd"></param>
        /// <returns></returns>
		private static DirittiGruppi GetByReaderRow(SqlDataReader rd)
		{
			DirittiGruppi entity = new DirittiGruppi();
			
			if(rd["CodGruppo"] != System.DBNull.Value)
			{
				entity.CodGruppo = Convert.ToString(rd["CodGruppo"]);
			}
			if(rd["Tipo"] != System.DBNull.Value)
			{
				entity.Tipo = Convert.ToString(rd["Tipo"]);
			}
			if(rd["Codice"] != System.DBNull.Value)
			{
				entity.Codice = Convert.ToInt32(rd["Codice"]);
			}
			if(rd["Lettura"] != System.DBNull.Value)
			{
				entity.Lettura = Convert.ToString(rd["Lettura"]);
			}
			if(rd["Scrittura"] != System.DBNull.Value)
			{
				entity.Scrittura = Convert.ToString(rd["Scrittura"]);
			}
			if(rd["CopiaFile"] != System.DBNull.Value)
			{
				entity.CopiaFile = Convert.ToString(rd["CopiaFile"]);
			}
			
			entity.IsNew = false;

			return entity;
		}

		/// <summary>
		/// Metodo che ritorna l'intera tabella
		/// </summary>
		public static DirittiGruppi_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM DirittiGruppi "));
		}

		/// <summary>
		/// ritorna tuttte le righe della tabella ordinandole per i campi passati per parametro
		/// </summary>
		/// <param name="ColsOrder"></param>
		/// <returns></returns>
		public static DirittiGruppi_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM DirittiGruppi ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// verifica che l'ordinamento contenga solo colonne della tabella, eventualmente seguite da ASC o DESC
		/// </summary>
		private static string VerificaOrdinamento(string colsOrder)
		{
			string[] colonne = { Columns.CodGruppo, Columns.Tipo, Columns.Codice, Columns.Lettura, Columns.Scrittura, Columns.CopiaFile };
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

			DataTable dt = TnetSql.ExecuteReader("SELECT * FROM DirittiGruppi");
			return dt;
		}

		/// <summary>
		/// ritorna il datatable con tutti i dati della tabella ordinate per i campi passati
		/// </summary>
		/// <param name="ColsOrder"></param>
		/// <returns></returns>
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			DataTable dt = TnetSql.ExecuteReader("SELECT * FROM DirittiGruppi ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
			return dt;
		}

		/// <summary>
		/// ritorna la collection in base al comando passato per prametro
		/// </summary>
		/// <param name="cmd"></param>
		/// <returns></returns>
		public static DirittiGruppi_Collection GetByDataReader(SqlCommand cmd)
		{
			DirittiGruppi_Collection myCollection = new DirittiGruppi_Collection();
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
					myCollection.Add(DirittiGruppi.GetByReaderRow(rd));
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
		public static DirittiGruppi GetByPk(object par_CodGruppo, object par_Tipo, object par_Codice)
		{
			DirittiGruppi_Query myQuery = new DirittiGruppi_Query();
			myQuery.AddWhereUguale("CodGruppo", par_CodGruppo);
			myQuery.AddWhereUguale("Tipo", par_Tipo);
			myQuery.AddWhereUguale("Codice", par_Codice);

			DirittiGruppi_Collection myDirittiGruppi = myQuery.GetCollection();
			if (myDirittiGruppi.Count > 0)
			{
				return myDirittiGruppi[0];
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


			SqlParameter parTipo;
			if (this._Tipo == null)
			{
				parTipo = new SqlParameter("@Tipo", DBNull.Value);
			}
			else
			{
				parTipo = new SqlParameter("@Tipo", this._Tipo);
			}
			parTipo.SqlDbType = SqlDbType.VarChar;

			cmd.Parameters.Add(parTipo);


			SqlParameter parCodice;
			if (this._Codice == null)
			{
				parCodice = new SqlParameter("@Codice", DBNull.Value);
			}
			else
			{
				parCodice = new SqlParameter("@Codice", this._Codice);
			}
			parCodice.SqlDbType = SqlDbType.Int;

			cmd.Parameters.Add(parCodice);


			SqlParameter parLettura;
			if (this._Lettura == null)
			{
				parLettura = new SqlParameter("@Lettura", DBNull.Value);
			}
			else
			{
				parLettura = new SqlParameter("@Lettura", this._Lettura);
			}
			parLettura.SqlDbType = SqlDbType.VarChar;

			cmd.Parameters.Add(parLettura);


			SqlParameter parScrittura;
			if (this._Scrittura == null)
			{
				parScrittura = new SqlParameter("@Scrittura", DBNull.Value);
			}
			else
			{
				parScrittura = new SqlParameter("@Scrittura", this._Scrittura);
			}
			parScrittura.SqlDbType = SqlDbType.VarChar;

			cmd.Parameters.Add(parScrittura);


			SqlParameter parCopiaFile;
			if (this._CopiaFile == null)
			{
				parCopiaFile = new SqlParameter("@CopiaFile", DBNull.Value);
			}
			else
			{
				parCopiaFile = new SqlParameter("@CopiaFile", this._CopiaFile);
			}
			parCopiaFile.SqlDbType = SqlDbType.VarChar;

			cmd.Parameters.Add(parCopiaFile);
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

			cmd.CommandText = "INSERT INTO DirittiGruppi(CodGruppo, Tipo, Codice, Lettura, Scrittura, CopiaFile) VALUES (@CodGruppo, @Tipo, @Codice, @Lettura, @Scrittura, @CopiaFile)";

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
			cmd.CommandText = "UPDATE DirittiGruppi SET Lettura = @Lettura,Scrittura = @Scrittura,CopiaFile = @CopiaFile WHERE CodGruppo = @CodGruppo AND Tipo = @Tipo AND Codice = @Codice";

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

			SqlParameter parTipo;
			if (this._Tipo == null)
			{
				parTipo = new SqlParameter("@Tipo", DBNull.Value);
			}
			else
			{
				parTipo = new SqlParameter("@Tipo", this._Tipo);
			}
			parTipo.SqlDbType = SqlDbType.VarChar;

			myCommand.Parameters.Add(parTipo);

			SqlParameter parCodice;
			if (this._Codice == null)
			{
				parCodice = new SqlParameter("@Codice", DBNull.Value);
			}
			else
			{
				parCodice = new SqlParameter("@Codice", this._Codice);
			}
			parCodice.SqlDbType = SqlDbType.Int;

			myCommand.Parameters.Add(parCodice);



			myCommand.CommandText = "DELETE DirittiGruppi WHERE CodGruppo = @CodGruppo AND Tipo = @Tipo AND Codice = @Codice";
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
			if(!string.IsNullOrEmpty(this._Tipo))
			{
				if(this._Tipo.Length > 1)
				{ throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");}
			}
			if(!string.IsNullOrEmpty(this._Lettura))
			{
				if(this._Lettura.Length > 1)
				{ throw new Exception("Campo Lettura: la lunghezza eccede i 1 caratteri consentiti");}
			}
			if(!string.IsNullOrEmpty(this._Scrittura))
			{
				if(this._Scrittura.Length > 1)
				{ throw new Exception("Campo Scrittura: la lunghezza eccede i 1 caratteri consentiti");}
			}
			if(!string.IsNullOrEmpty(this._CopiaFile))
			{
				if(this._CopiaFile.Length > 1)
				{ throw new Exception("Campo CopiaFile: la lunghezza eccede i 1 caratteri consentiti");}
			}
		}

		#endregion
	}
}
