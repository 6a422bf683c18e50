#pragma warning disable 1591

using System;

namespace DB
{
	
	/// <summary>
	/// Classe <see cref="Fascicoli_Corpo"/> che rappresenta l'omonima tabella del database.<br/>
	/// </summary>
	/// <remarks>
	/// Utilizzare i metodi GetByPK() e GetByUK() per selezionare un record specifico, 
	/// oppure instanziare un oggetto Fascicoli_Query se si vogliono utilizzare filtri specifici.
	/// </remarks>
	public class Fascicoli_Corpo : EntityGeneric
	{
	
		#region Constructors
		
		#endregion
					
		#region Columns Struct
		public struct Columns
		{			
			/// <summary>
			/// Obtiene el valor del campo que representa la columna CodFascicolo
			/// </summary>
			/// <value>Tipo Int</value>
			public const string CodFascicolo = "CodFascicolo";
			///<summary>
			/// Obtiene el valor del campo que representa la columna CodiceDitta
			/// </summary>
			/// <value>Tipo VarChar - Longitud 15</value>
			public const string CodiceDitta = "CodiceDitta";
			///<summary>
			/// Obtiene el valor del campo que representa la columna CodProspettiva
			/// </summary>
			/// <value>Tipo Int</value>
			public const string CodProspettiva = "CodProspettiva";
			///<summary>
			/// Obtiene el valor del campo que representa la columna ChiaveProspettiva
			/// </summary>
			/// <value>Tipo Int</value>
			public const string ChiaveProspettiva = "ChiaveProspettiva";
			///<summary>
			/// Obtiene el valor del campo que representa la columna DaFascicolazioneAutomatica
			/// </summary>
			/// <value>Tipo Char - Longitud 1</value>
			public const string DaFascicolazioneAutomatica = "DaFascicolazioneAutomatica";
		}
		#endregion

		#region Private Members
		
		private System.Nullable<int> _CodFascicolo;
		private string _CodiceDitta = "";
		private System.Nullable<int> _CodProspettiva;
		private System.Nullable<int> _ChiaveProspettiva;
		private string _DaFascicolazioneAutomatica = "N";
		
		private bool _IsNew = true;
		#endregion

		public static System.Data.SqlClient.SqlCommand GetDeleteCommand(string nomeDitta)
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
		
			
			System.Data.SqlClient.SqlParameter sqlpCodiceDitta;
			if (nomeDitta == null)
			{
				sqlpCodiceDitta = new System.Data.SqlClient.SqlParameter("@Ditta", System.DBNull.Value);
			}
			else
			{
				sqlpCodiceDitta = new System.Data.SqlClient.SqlParameter("@Ditta", nomeDitta);
			}
			sqlpCodiceDitta.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(sqlpCodiceDitta);

			cmd.CommandText = "DELETE FROM Fascicoli_Corpo  WHERE CodiceDitta =  @Ditta";
			return cmd;
		}

		#region GetByPk
		public static Fascicoli_Corpo GetByPk(object par_codFascicolo, object par_CodCategoria, object par_ChiaveProspettiva, object par_CodiceDitta)
		{
            Fascicoli_Corpo_Query qry = new Fascicoli_Corpo_Query();
			qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodFascicolo, par_codFascicolo);
			qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodiceDitta, par_CodiceDitta);
			qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodProspettiva, par_CodCategoria);
			qry.AddWhereUguale(Fascicoli_Corpo.Columns.ChiaveProspettiva, par_ChiaveProspettiva);

            Fascicoli_Corpo_Collection coll = qry.GetCollection();
			if (coll.Count > 0)
			{
				return coll[0];
			}
			else
			{
				return null;
			}
		}
		#endregion

        #region GetByDocumento
        public static Fascicoli_Corpo_Collection GetByDocumento(object par_CodCategoria, object par_ChiaveProspettiva,  object par_CodiceDitta)
        {
            Fascicoli_Corpo_Query qry = new Fascicoli_Corpo_Query();
            qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodiceDitta, par_CodiceDitta);
            qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodProspettiva, par_CodCategoria);
            qry.AddWhereUguale(Fascicoli_Corpo.Columns.ChiaveProspettiva, par_ChiaveProspettiva);

            Fascicoli_Corpo_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll;
            }
            else
            {
                return null;
            }
        }
        #endregion



        #region GetByCodCategoriaCodiceDitta
        public static Fascicoli_Corpo_Collection GetByCodCategoriaCodiceDitta(object par_CodCategoria, object par_CodiceDitta)
        {
            Fascicoli_Corpo_Query qry = new Fascicoli_Corpo_Query();
            qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodiceDitta, par_CodiceDitta);
            qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodProspettiva, par_CodCategoria);

            Fascicoli_Corpo_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll;
            }
            else
            {
                return null;
            }
        }
        #endregion

        #region GetByCodice
        public static Fascicoli_Corpo_Collection GetByCodice(object par_codice,  object  par_CodiceDitta)
        {
            Fascicoli_Corpo_Query qry = new Fascicoli_Corpo_Query();
            qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodiceDitta, par_CodiceDitta);
            qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodFascicolo, par_codice);
            qry.AddOrderBy(Fascicoli_Corpo.Columns.CodProspettiva);
            qry.AddOrderBy(Fascicoli_Corpo.Columns.ChiaveProspettiva);


            Fascicoli_Corpo_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll;
            }
            else
            {
                return null;
            }
        }
        #endregion

        #region GetAutomaticiByCodiceFascicolo
        public static Fascicoli_Corpo_Collection GetAutomaticiByCodiceFascicolo(object par_codice)
        {
            Fascicoli_Corpo_Query qry = new Fascicoli_Corpo_Query();
            qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodFascicolo, par_codice);
            qry.AddWhereUguale(Fascicoli_Corpo.Columns.DaFascicolazioneAutomatica, "S");
            


            Fascicoli_Corpo_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll;
            }
            else
            {
                return null;
            }
        }
        #endregion

        #region GetAutomaticiDaPrimaNotaByCodiceFascicolo
        public static Fascicoli_Corpo_Collection GetAutomaticiDaPrimaNotaByCodiceFascicolo(object par_codice , object par_datreg , object par_numreg , object par_codiceDitta , object par_AziendaBusiness  )
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

            System.Data.SqlClient.SqlParameter prm_CodFascicolo;
            if (par_codice == null)
            {
                prm_CodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", System.DBNull.Value);
            }
            else
            {
                prm_CodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", par_codice);
            }
            prm_CodFascicolo.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(prm_CodFascicolo);

            System.Data.SqlClient.SqlParameter prm_pn_datreg;
            if (par_datreg == null)
            {
                prm_pn_datreg = new System.Data.SqlClient.SqlParameter("@pn_datreg", System.DBNull.Value);
            }
            else
            {
                prm_pn_datreg = new System.Data.SqlClient.SqlParameter("@pn_datreg", par_datreg);
            }
            prm_pn_datreg.SqlDbType = System.Data.SqlDbType.DateTime;
            cmd.Parameters.Add(prm_pn_datreg);

            System.Data.SqlClient.SqlParameter prm_pn_numreg;
            if (par_numreg == null)
            {
                prm_pn_numreg = new System.Data.SqlClient.SqlParameter("@pn_numreg", System.DBNull.Value);
            }
            else
            {
                prm_pn_numreg = new System.Data.SqlClient.SqlParameter("@pn_numreg", par_numreg);
            }
            prm_pn_numreg.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(prm_pn_numreg);
            


            System.Data.SqlClient.SqlParameter prm_codiceDitta;
            if (par_codiceDitta == null)
            {
                prm_codiceDitta = new System.Data.SqlClient.SqlParameter("@Ditta", System.DBNull.Value);
            }
            else
            {
                prm_codiceDitta = new System.Data.SqlClient.SqlParameter("@Ditta", par_codiceDitta);
            }
            prm_codiceDitta.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(prm_codiceDitta);

            System.Data.SqlClient.SqlParameter prm_AziendaBusiness;
            if (par_AziendaBusiness == null)
            {
                prm_AziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", System.DBNull.Value);
            }
            else
            {
                prm_AziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", par_AziendaBusiness);
            }
            prm_AziendaBusiness.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(prm_AziendaBusiness);

            string queryText = " SELECT   Fascicoli_Corpo.CodFascicolo, Fascicoli_Corpo.CodiceDitta,  Fascicoli_Corpo.CodProspettiva, Fascicoli_Corpo.ChiaveProspettiva, Fascicoli_Corpo.DaFascicolazioneAutomatica  FROM            BUS_SalvataggioDoc INNER JOIN  Fascicoli_Corpo ON BUS_SalvataggioDoc.CodiceCategoria = Fascicoli_Corpo.CodProspettiva  AND BUS_SalvataggioDoc.ChiaveRecordCategoria = Fascicoli_Corpo.ChiaveProspettiva  WHERE        Fascicoli_Corpo.DaFascicolazioneAutomatica = 'S'  AND Fascicoli_Corpo.CodFascicolo =@CodFascicolo AND BUS_SalvataggioDoc.pn_datreg = @pn_datreg  AND BUS_SalvataggioDoc.pn_numreg = @pn_numreg  AND BUS_SalvataggioDoc.codditt = @Ditta  AND BUS_SalvataggioDoc.AziendaBusiness = @AziendaBusiness  AND  BUS_SalvataggioDoc.principale='S'";

            cmd.CommandText = queryText;

            Fascicoli_Corpo_Collection coll = GetByDataReader(cmd);
            if (coll.Count > 0)
            {
                return coll;
            }
            else
            {
                return null;
            }
        }
        #endregion


		#region public Properties
		public System.Nullable<int> CodFascicolo
		{
			get {   return _CodFascicolo;   }
			set {   _CodFascicolo = value;  }
		}
		
		public string CodiceDitta
		{
			get {   return _CodiceDitta;    }
			set {   _CodiceDitta = value;   }
		}
		
		public System.Nullable<int> CodProspettiva
		{
			get {   return _CodProspettiva; }
			set {   _CodProspettiva = value;    }
		}
		
		public System.Nullable<int> ChiaveProspettiva
		{
			get {   return _ChiaveProspettiva;  }
			set {   _ChiaveProspettiva = value; }
		}
		
		public string DaFascicolazioneAutomatica
		{
			get {   return _DaFascicolazioneAutomatica; }
			set {   _DaFascicolazioneAutomatica = value;    }
		}
		
		public int NN_CodFascicolo
		{
			get {
			    try {
			        return Convert.ToInt32(_CodFascicolo);
			    } catch {
			        return 0;
			    }
			}
		}
		public int NN_CodProspettiva
		{
			get {
			    try {
			        return Convert.ToInt32(_CodProspettiva);
			    } catch {
			        return 0;
			    }
			}
		}
		public int NN_ChiaveProspettiva
		{
			get {
			    try {
			        return Convert.ToInt32(_ChiaveProspettiva);
			    } catch {
			        return 0;
			    }
			}
		}
			
		#endregion

     

		#region IsNew
		/// <summary>
		/// Flag che definisce se il record e' nuovo ed e' quindi da inserire o da updatare.
		/// </summary>
		/// <value><c>true</c> if [IsNew]; otherwise, <c>false</c>.</value>
		public bool IsNew
		{
			get {   return _IsNew;  }
			set {   _IsNew = value; }
		}
		#endregion

		#region Popolate Entity By Reader
		/// <summary>
		/// Popola un oggetto da un data reader in argomento.
		/// </summary>
		/// <param name="dr">Data Reader.</param>
		private static Fascicoli_Corpo GetByReaderRow(System.Data.SqlClient.SqlDataReader dr)
		{
			Fascicoli_Corpo ent = new Fascicoli_Corpo();
			if(dr["CodFascicolo"] != System.DBNull.Value)
			{
				ent.CodFascicolo = Convert.ToInt32(dr["CodFascicolo"]);
			}
			if(dr["CodiceDitta"] != System.DBNull.Value)
			{
				ent.CodiceDitta = Convert.ToString(dr["CodiceDitta"]);
			}
			if(dr["CodProspettiva"] != System.DBNull.Value)
			{
				ent.CodProspettiva = Convert.ToInt32(dr["CodProspettiva"]);
			}
			if(dr["ChiaveProspettiva"] != System.DBNull.Value)
			{
				ent.ChiaveProspettiva = Convert.ToInt32(dr["ChiaveProspettiva"]);
			}
			if(dr["DaFascicolazioneAutomatica"] != System.DBNull.Value)
			{
				ent.DaFascicolazioneAutomatica = Convert.ToString(dr["DaFascicolazioneAutomatica"]);
			}
			ent.IsNew = false;

			return ent;
		}
		#endregion

	
		#region GetAll
		/// <summary>
		/// Restituisce una lista di oggetti <see cref="Fascicoli_Corpo"/> caricando tutti i valori della tabella . 
		/// </summary>
		/// <returns>Collection tipizzata di tipo <see cref="Fascicoli_Corpo_Collection"/>.</returns>
		public static Fascicoli_Corpo_Collection GetAllCollection()
		{
			 return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM Fascicoli_Corpo "));
		}
		#endregion

		#region GetAll_Ord
		/// <summary>
		/// Restituisce una lista di oggetti <see cref="Fascicoli_Corpo"/> caricando tutti i valori della tabella ordinata. 
		/// </summary>
		/// <param name="ColsOrder">Colonne di ordinamento (separatore ,).</param>
		/// <remarks>
		/// Per questo metodo è stata seguita la progettazioe ADO. Per l'elemento equivalente in NHibernate, ovvero di utilizzare chiavi oggetti nelle query pochè' la chiave primaria è composta, non 
		///	e' stato implementato.<br/> 
		/// </remarks>
		/// <returns>Collection tipizzata di tipo <see cref="Fascicoli_Corpo_Collection"/>.</returns>
		public static Fascicoli_Corpo_Collection GetAllCollection_Ord(string ColsOrder)
		{
			 return GetByDataReader(new System.Data.SqlClient.SqlCommand("SELECT * FROM Fascicoli_Corpo ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		#endregion
		
		#region GetAll DataTable
		/// <summary>
		/// Restituisce una <see cref="System.Data.DataTable"/> caricando tutti i valori della tabella. 
		/// </summary>
		/// <returns>DataTable.</returns>
		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Fascicoli_Corpo");
		}
		#endregion

		#region GetAll DataTable_Ord
		/// <summary>
		/// Restituisce una <see cref="System.Data.DataTable"/> caricando tutti i valori della tabella Ordinata.
		/// </summary>
		/// <param name="ColsOrder">Colonne di ordinamento (separatore ,).</param>
		/// <returns>Collection tipizzata di tipo <see cref="System.Data.DataTable"/>.</returns>
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Fascicoli_Corpo ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}
		#endregion

		/// <summary>
		/// Verifica che le colonne di ordinamento contengano solo nomi di colonna, separatori e direzioni.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
			{ throw new ArgumentException("Colonne di ordinamento non valide", "ColsOrder"); }
			return ColsOrder;
		}

		#region Get by 
		public static Fascicoli_Corpo_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
		{
			Fascicoli_Corpo_Collection coll = new Fascicoli_Corpo_Collection();
			System.Data.SqlClient.SqlConnection myConnection = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
			System.Data.SqlClient.SqlDataReader dr = null;
			cmd.Connection = myConnection;
			myConnection.Open();
			bool bolPrimoGiro = true;
			try 
			{
				dr = cmd.ExecuteReader();
				while (dr.Read())
				{
					if (bolPrimoGiro)
					{ 
						bolPrimoGiro = false;
						 try
						 {
					  		coll.TotaleRighePerPaginazione = (int) dr["totaleRigheQuery"];
						  }
						 catch{}
					}

					coll.Add(GetByReaderRow(dr));
				}
			}
			catch (System.Data.SqlClient.SqlException sqlExc)
			{
				throw new Exception(sqlExc.Message, sqlExc);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{
				if ( dr != null && !dr.IsClosed )
				{ 
					dr.Close();
				}
				myConnection.Close();
				myConnection.Dispose();
			}
			return coll;
		}

		#region By Code
		#region By Primary Key		
		/// <summary>
		/// Restituisce un oggetto riempito <see cref="Fascicoli_Corpo"/> dal database per mezzo della SPs di lettura secondo la chiave primaria specificata.
		/// </summary>
        /// <param name="CodFascicolo">Specifica la chiave primaria da estrarre.</param>
        /// <param name="CodProspettiva">Specifica la chiave primaria da estrarre.</param>
        /// <param name="ChiaveProspettiva">Specifica la chiave primaria da estrarre.</param>
		/// <remarks>Questa Query Guid non ha KeyCollection, quindi è stata utilizzata la Query Builder.</remarks>
		/// <returns>Oggetto riempito <see cref="Fascicoli_Corpo"/>. Oggetto <see cref="Fascicoli_Corpo"/> null se non trova nulla.</returns>
		public static Fascicoli_Corpo GetByPk(object par_CodFascicolo, object par_CodProspettiva, object par_ChiaveProspettiva)
		{
			Fascicoli_Corpo_Query qry = new Fascicoli_Corpo_Query();
			qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodFascicolo, par_CodFascicolo);
			qry.AddWhereUguale(Fascicoli_Corpo.Columns.CodProspettiva, par_CodProspettiva);
			qry.AddWhereUguale(Fascicoli_Corpo.Columns.ChiaveProspettiva, par_ChiaveProspettiva);

			Fascicoli_Corpo_Collection coll = qry.GetCollection();
			if (coll.Count > 0)
			{
				return coll[0];
			}
			else
			{
				return null;
			}
		}
		#endregion

		#region By Unique Key		
		
		#endregion
		#endregion
		#endregion



		#region Store Procedure Methods 
		private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
		{
			System.Data.SqlClient.SqlParameter sqlParamCodFascicolo;
			if (!_CodFascicolo.HasValue)
			{
				sqlParamCodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", System.DBNull.Value);
			}
			else
			{
				sqlParamCodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", _CodFascicolo);
			}
			sqlParamCodFascicolo.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(sqlParamCodFascicolo);

			System.Data.SqlClient.SqlParameter sqlParamCodiceDitta;
			if (_CodiceDitta == null)
			{
				sqlParamCodiceDitta = new System.Data.SqlClient.SqlParameter("@CodiceDitta", System.DBNull.Value);
			}
			else
			{
				sqlParamCodiceDitta = new System.Data.SqlClient.SqlParameter("@CodiceDitta", _CodiceDitta);
			}
			sqlParamCodiceDitta.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(sqlParamCodiceDitta);

			System.Data.SqlClient.SqlParameter sqlParamCodProspettiva;
			if (!_CodProspettiva.HasValue)
			{
				sqlParamCodProspettiva = new System.Data.SqlClient.SqlParameter("@CodProspettiva", System.DBNull.Value);
			}
			else
			{
				sqlParamCodProspettiva = new System.Data.SqlClient.SqlParameter("@CodProspettiva", _CodProspettiva);
			}
			sqlParamCodProspettiva.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(sqlParamCodProspettiva);

			System.Data.SqlClient.SqlParameter sqlParamChiaveProspettiva;
			if (!_ChiaveProspettiva.HasValue)
			{
				sqlParamChiaveProspettiva = new System.Data.SqlClient.SqlParameter("@ChiaveProspettiva", System.DBNull.Value);
			}
			else
			{
				sqlParamChiaveProspettiva = new System.Data.SqlClient.SqlParameter("@ChiaveProspettiva", _ChiaveProspettiva);
			}
			sqlParamChiaveProspettiva.SqlDbType = System.Data.SqlDbType.Int;
			cmd.Parameters.Add(sqlParamChiaveProspettiva);

			System.Data.SqlClient.SqlParameter sqlParamDaFascicolazioneAutomatica;
			if (_DaFascicolazioneAutomatica == null)
			{
				sqlParamDaFascicolazioneAutomatica = new System.Data.SqlClient.SqlParameter("@DaFascicolazioneAutomatica", System.DBNull.Value);
			}
			else
			{
				sqlParamDaFascicolazioneAutomatica = new System.Data.SqlClient.SqlParameter("@DaFascicolazioneAutomatica", _DaFascicolazioneAutomatica);
			}
			sqlParamDaFascicolazioneAutomatica.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(sqlParamDaFascicolazioneAutomatica);
		}
		/// <summary>
		/// Crea il command text per poter inserire i valori di un oggetto <see cref="Fascicoli_Corpo"/>, nella tabella Fascicoli_Corpo.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			this.Verifica();
			System.Data.SqlClient.SqlCommand myCommand = new System.Data.SqlClient.SqlCommand();
			this.AddParameters(myCommand);
			myCommand.CommandText = "INSERT INTO Fascicoli_Corpo(CodFascicolo, CodiceDitta, CodProspettiva, ChiaveProspettiva, DaFascicolazioneAutomatica) VALUES (@CodFascicolo, @CodiceDitta, @CodProspettiva, @ChiaveProspettiva, @DaFascicolazioneAutomatica)";
			return myCommand;
		}
		/// <summary>
		/// Inserisce un oggetto <see cref="Fascicoli_Corpo"/> nella tabella Fascicoli_Corpo.
		/// </summary>
		/// <returns>Un valore Integer che rappresenta il numero di records modificati/inseriti/eliminati.</returns>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}

		/// <summary>
		/// Crea il command text per poter aggiornare i valori di un oggetto <see cref="Fascicoli_Corpo"/>, nella tabella Fascicoli_Corpo.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			System.Data.SqlClient.SqlCommand myCommand = new System.Data.SqlClient.SqlCommand();
			this.AddParameters(myCommand);
			myCommand.CommandText = "UPDATE Fascicoli_Corpo SET CodiceDitta = @CodiceDitta,DaFascicolazioneAutomatica = @DaFascicolazioneAutomatica WHERE CodFascicolo = @CodFascicolo AND CodProspettiva = @CodProspettiva AND ChiaveProspettiva = @ChiaveProspettiva";
			return myCommand;
		}
		/// <summary>
		/// Aggiorna un oggetto <see cref="Fascicoli_Corpo"/> nella tabella Fascicoli_Corpo.
		/// </summary>
		/// <returns>Un valore Integer che rappresenta il numero di records modificati/inseriti/eliminati.</returns>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

        public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand myCommand = new System.Data.SqlClient.SqlCommand();
			
			System.Data.SqlClient.SqlParameter sqlParamCodFascicolo;
			if (! _CodFascicolo.HasValue)
			{
				sqlParamCodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", System.DBNull.Value);
			}
			else
			{
				sqlParamCodFascicolo = new System.Data.SqlClient.SqlParameter("@CodFascicolo", _CodFascicolo);
			}
			sqlParamCodFascicolo.SqlDbType = System.Data.SqlDbType.Int;
			myCommand.Parameters.Add(sqlParamCodFascicolo);

			System.Data.SqlClient.SqlParameter sqlParamCodProspettiva;
			if (! _CodProspettiva.HasValue)
			{
				sqlParamCodProspettiva = new System.Data.SqlClient.SqlParameter("@CodProspettiva", System.DBNull.Value);
			}
			else
			{
				sqlParamCodProspettiva = new System.Data.SqlClient.SqlParameter("@CodProspettiva", _CodProspettiva);
			}
			sqlParamCodProspettiva.SqlDbType = System.Data.SqlDbType.Int;
			myCommand.Parameters.Add(sqlParamCodProspettiva);

			System.Data.SqlClient.SqlParameter sqlParamChiaveProspettiva;
			if (! _ChiaveProspettiva.HasValue)
			{
				sqlParamChiaveProspettiva = new System.Data.SqlClient.SqlParameter("@ChiaveProspettiva", System.DBNull.Value);
			}
			else
			{
				sqlParamChiaveProspettiva = new System.Data.SqlClient.SqlParameter("@ChiaveProspettiva", _ChiaveProspettiva);
			}
			sqlParamChiaveProspettiva.SqlDbType = System.Data.SqlDbType.Int;
			myCommand.Parameters.Add(sqlParamChiaveProspettiva);
			myCommand.CommandText = "DELETE Fascicoli_Corpo WHERE CodFascicolo = @CodFascicolo AND CodProspettiva = @CodProspettiva AND ChiaveProspettiva = @ChiaveProspettiva";
			return myCommand;
		}
		/// <summary>
		/// Elimina un oggetto <see cref="Fascicoli_Corpo"/> nella tabella Fascicoli_Corpo.
		/// </summary>
		/// <returns>Un valore Integer che rappresenta il numero di records modificati/inseriti/eliminati.</returns>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		/// <summary>
		/// Salva un oggetto <see cref="Fascicoli_Corpo"/> nella tabella Fascicoli_Corpo.
		/// </summary>
		public void Save()
		{
			if (IsNew)
			{
				this.Insert();
				IsNew = false;
			}
			else
			{
				this.Update();
			}
		}

		/// <summary>
		/// Crea il command per salvare un oggetto <see cref="Fascicoli_Corpo"/> nella tabella Fascicoli_Corpo.
		/// </summary>
		/// <returns>Il command di inserimento se il record è nuovo, altrimenti quello di aggiornamento.</returns>
		public System.Data.SqlClient.SqlCommand  GetSaveCommand()
		{
			if (IsNew)
			{
				return this.GetInsertCommand();
			}
			else
			{
				return this.GetUpdateCommand();
			}
		}

		#endregion

		#region Code Functions
		/// <summary>
		/// Metodo di verifica dei valori impostati prima di passare all'operazione di Inserimento / Update.
		/// </summary>
		/// <returns>Un eccezione se il valore di una proprietà non è conforme alle proprie regole.</returns>
		private void Verifica()
		{
			if ( (! string.IsNullOrEmpty(_CodiceDitta) ) &&  _CodiceDitta.Length > 15)
			{ throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");}
			if ( (! string.IsNullOrEmpty(_DaFascicolazioneAutomatica) ) &&  _DaFascicolazioneAutomatica.Length > 1)
			{ throw new Exception("Campo DaFascicolazioneAutomatica: la lunghezza eccede i 1 caratteri consentiti");}
		}
		#endregion


	
	}
	#region Fascicoli_Corpo Collection
	/// <summary>
	/// Collection Tipizzata della classe <see cref="Fascicoli_Corpo"/> che rappresenta l'omonima tabella del database.<br/>
	/// </summary>
	/// <remarks>
	/// Utilizzare questa tipologia di collection per contenere oggetti di tipo <see cref="Fascicoli_Corpo"/> filtrati in precedenza l'omonima classe <see cref="Fascicoli_Corpo_Query"/>.
	/// </remarks>
	[Serializable]
	public class Fascicoli_Corpo_Collection : System.Collections.Generic.List<Fascicoli_Corpo>
	{
        public bool Aggiorna(int CodCategoria, int codDocumento, string codiceDitta)
        {
            try
            {
                TnetSqlCommandCollection boDocCmd = new TnetSqlCommandCollection();
                System.Data.SqlClient.SqlCommand CommandDelete = new System.Data.SqlClient.SqlCommand();

                System.Data.SqlClient.SqlParameter prm_CodiceDitta = new System.Data.SqlClient.SqlParameter("@CodiceDitta", codiceDitta);
                prm_CodiceDitta.SqlDbType = System.Data.SqlDbType.NVarChar;
                CommandDelete.Parameters.Add(prm_CodiceDitta);

                System.Data.SqlClient.SqlParameter prm_CodProspettiva = new System.Data.SqlClient.SqlParameter("@CodProspettiva", CodCategoria);
                prm_CodProspettiva.SqlDbType = System.Data.SqlDbType.Int;
                CommandDelete.Parameters.Add(prm_CodProspettiva);


                System.Data.SqlClient.SqlParameter prm_ChiaveProspettiva = new System.Data.SqlClient.SqlParameter("@ChiaveProspettiva", codDocumento);
                prm_ChiaveProspettiva.SqlDbType = System.Data.SqlDbType.Int;
                CommandDelete.Parameters.Add(prm_ChiaveProspettiva);

                CommandDelete.CommandText = "DELETE Fascicoli_Corpo  WHERE CodiceDitta = @CodiceDitta  and CodProspettiva =@CodProspettiva and ChiaveProspettiva=@ChiaveProspettiva ";
                boDocCmd.AddCommand(CommandDelete);

                foreach (Fascicoli_Corpo ent in this)
                {
                    boDocCmd.AddCommand(ent.GetInsertCommand());
                }
                TnetSql.ExecuteTransaction(boDocCmd);
                return true;
            }
            catch
            {
                return false;
            }
        }
        #region Paginazione
		private int _totaleRighePerPaginazione;
		public int TotaleRighePerPaginazione { get{return _totaleRighePerPaginazione;} set{_totaleRighePerPaginazione = value;}}
		#endregion
	}
	#endregion

}


#pragma warning restore 1591
