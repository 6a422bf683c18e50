/*
 * Maps rows of the DirittiGruppiDitta table, which pair a company code and a group code with S/N
 * flags named Lettura, Scrittura and ConservazioneSost. Reads go either through GetByDataReader,
 * which turns each row into an entity with GetByReaderRow, or through TnetSql when a DataTable is
 * wanted. Writes use commands built from the instance fields by AddParameters, after Verifica has
 * checked field lengths. GetPermessoUtenteVersoDitta takes the user's groups from
 * Gruppi_AssociazioneUtenti and reads their rights with GetByGruppi_Permessi to return a single
 * permission level. IsNew is set false for loaded rows and decides whether Save inserts or
 * updates.
 */
using System;
using System.Data;
using System.Data.SqlTypes;
using System.Data.SqlClient;
using Utility;
namespace DB
{
	/// <summary>
	/// One instance is one row, identified by CodiceDitta plus CodGruppo; GetByPk, GetUpdateCommand
	/// and the instance GetDeleteCommand all filter on both columns.
	/// </summary>
	public class DirittiGruppiDitta: EntityGeneric //DirittiGruppiDitta Classmaster
	{

		#region " Variabili Private"
		private string _CodiceDitta;
		private string _CodGruppo;
		private string _Lettura;
		private string _Scrittura;
		private string _ConservazioneSost;
		/// <summary>
		/// True until the object is filled from a database row; Save and GetSaveCommand read it to
		/// choose between INSERT and UPDATE.
		/// </summary>
		private bool _IsNew;
		#endregion 

		#region " Proprieta'"
		public string CodiceDitta
		{
			get {return  _CodiceDitta;}
			set {_CodiceDitta = value;}
		}
		
		public string CodGruppo
		{
			get {return  _CodGruppo;}
			set {_CodGruppo = value;}
		}
		
		public string Lettura
		{
			get {return  _Lettura;}
			set {_Lettura = value;}
		}
		
		public string Scrittura
		{
			get {return  _Scrittura;}
			set {_Scrittura = value;}
		}
		
		public string ConservazioneSost
		{
			get {return  _ConservazioneSost;}
			set {_ConservazioneSost = value;}
		}
		
		public bool IsNew
		{
			get {return  _IsNew;}
			set {_IsNew = value;}
		}
		#endregion
		
		#region " Costruttore"
		/// <summary>
		/// New entities start with read and write set to "S" and ConservazioneSost set to "N"; the
		/// two key fields stay null until assigned, and AddParameters would send them as DBNull.
		/// </summary>
		public DirittiGruppiDitta () 
		{
			_IsNew = true;
			_Lettura="S";
			_Scrittura="S";
            _ConservazioneSost = "N";
		}
		#endregion 

        #region Funzioni Custom
        /// <summary>
        /// Runs whatever SQL text the caller passes and returns the result table; any exception is
        /// swallowed, so a null return means the query threw.
        /// </summary>
        public static System.Data.DataTable GetPermessoIndirettoTabBase(string sql)
        {

            try
            {
                return TnetSql.ExecuteReader(sql);
            }
            catch(Exception)
            {
                return null;
            }

        }
        #endregion
		
        /// <summary>
        /// Builds, without running it, a command that removes every row for one company code
        /// whatever the group; the caller must attach a connection and execute it. A null code is
        /// sent as DBNull, and under default ANSI_NULLS "= NULL" matches no row.
        /// </summary>
        public static SqlCommand GetDeleteCommand(string nomeDitta)
        {
            SqlCommand cmd = new SqlCommand();

            SqlParameter CodiceDittaParam;
            if (nomeDitta == null)
            {
                CodiceDittaParam = new SqlParameter("@CodiceDitta", DBNull.Value);
            }
            else
            {
                CodiceDittaParam = new SqlParameter("@CodiceDitta", nomeDitta);
            }
            CodiceDittaParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(CodiceDittaParam);
            cmd.CommandText = "DELETE DirittiGruppiDitta WHERE " +
                DirittiGruppiDitta.Columns.CodiceDitta + " = @CodiceDitta";

            return cmd;
        }
        /// <summary>
        /// Restituisce associazioni gruppo-permesso in funzione dei gruppi passati.
        /// </summary>
        /// <param name="strGruppi">Tuti i gruppi dell'utente</param>
        /// <param name="codiceDitta">Codice del Db</param>
        /// <returns></returns>
        public static DataTable GetByGruppi_Permessi(string strGruppi, string codiceDitta)
        {
            // esempio di sql risultante
            //from DirittiGruppiDitta
            //where DirittiGruppiDitta.CodiceDitta = codiceDitta
            //and DirittiGruppiDitta.CodGruppo in (strGruppi)
            // and (   DirittiGruppiDitta.Lettura ='S' or DirittiGruppiDitta.Scrittura ='S')
            //order by DirittiGruppiDitta.Scrittura desc

            String[] Gruppi = strGruppi.Split(',');

            // Each entry loses its surrounding single quotes, has inner quotes doubled and is
            // re-wrapped, so "'G1',G2" becomes 'G1','G2'. Spaces are not trimmed, so " G2" becomes
            // ' G2'.
            for (int i = 0; i < Gruppi.Length; i++)
            {
                Gruppi[i] = "'" + Gruppi[i].Trim('\'').Replace("'", "''") + "'";
            }
            strGruppi = string.Join(",", Gruppi);

            // Rows where both flags are 'N' are dropped. Ordering by Scrittura descending puts 'S'
            // before 'N', so row 0 tells whether any of the groups grants write;
            // GetPermessoUtenteVersoDitta relies on this order.
            string sql = "SELECT Lettura,Scrittura FROM DirittiGruppiDitta " +
                    "WHERE CodGruppo IN (" + strGruppi + ")  AND CodiceDitta='" + (codiceDitta ?? string.Empty).Replace("'", "''") + "' " +
                    " AND NOT (Lettura='N' AND Scrittura='N') " +
                " ORDER BY Scrittura DESC";

            return TnetSql.ExecuteReader(sql);
        }

        /// <summary>
        /// Indica se l'utente ha il diritto di conservazione sostitutiva sulla ditta indicata
        /// </summary>
        /// <param name="strUtente">Login dell'utente</param>
        /// <param name="codiceDitta">Codice della ditta</param>
        /// <returns></returns>
        /// 


        public static bool GetConservazioneSost(string strUtente, string codiceDitta)
        {


            // Joins rights to group membership and to users, so the user has the right if any one
            // of their groups has ConservazioneSost='S' for this company. Both inputs are
            // quote-doubled before being embedded in the text.
            DataTable dt = TnetSql.ExecuteReader("SELECT     ConservazioneSost " +
     " FROM DirittiGruppiDitta INNER JOIN " +
        "   Gruppi_AssociazioneUtenti " +
        "   ON DirittiGruppiDitta.CodGruppo = Gruppi_AssociazioneUtenti.CodGruppo " +
        "   INNER JOIN Utenti ON  Gruppi_AssociazioneUtenti.Utente = Utenti.Login WHERE Utenti.Login ='" + (strUtente ?? string.Empty).Replace("'", "''") + "' AND DirittiGruppiDitta.CodiceDitta='" + (codiceDitta ?? string.Empty).Replace("'", "''") + "'  and ConservazioneSost='S'");
            // A null table counts the same as no matching row.
            return (dt != null && dt.Rows.Count > 0);

        }

		/// <summary>
		/// Returns null rather than an empty collection when the group has no rows, so callers must
		/// test for null before using Count.
		/// </summary>
		public static DirittiGruppiDitta_Collection GetByGruppo(object par_codGruppo) 
		{
			DirittiGruppiDitta_Query X = new DirittiGruppiDitta_Query();
			X.AddWhereUguale(DirittiGruppiDitta.Columns.CodGruppo, par_codGruppo);
            X.AddOrderBy(DirittiGruppiDitta.Columns.CodGruppo);
			DirittiGruppiDitta_Collection XC = X.GetCollection();
			if(XC.Count > 0) 
			{
				return XC;
			}
			else 
			{
				return null;
			}
		}

		/// <summary>
		/// Same null-on-empty rule as GetByGruppo, filtered on the company code and without
		/// ordering.
		/// </summary>
		public static DirittiGruppiDitta_Collection GetByCodiceDitta(object par_codDitta) 
		{
			DirittiGruppiDitta_Query X = new DirittiGruppiDitta_Query();
			X.AddWhereUguale(DirittiGruppiDitta.Columns.CodiceDitta, par_codDitta);
			DirittiGruppiDitta_Collection XC = X.GetCollection();
			if(XC.Count > 0) 
			{
				return XC;
			}
			else 
			{
				return null;
			}
		}
/// <summary>
/// Restituisce il Livello di Permesso assegnato all'utente nel DB indicato dalla stringa codDitta
/// </summary>
/// <param name="isUtenteAmministratore">indica se l'utente è amministratore</param>
/// <param name="login">Login dell'utente</param>
/// <param name="codiceDitta">Codice Ditta per il quale si vuol sapere il livello di permesso</param>
/// <param name="errore">Stringa di descrizione dell'eventuale errore</param>
/// <returns>Un enumerativo a indicare il permesso: NONE, LETTURA, SCRITTURA</returns>
		public static ClsStrutture.enumPermessi GetPermessoUtenteVersoDitta(bool isUtenteAmministratore, string login,string codiceDitta,string errore)
		{
			string gruppi=string.Empty;

			try
			{
				// Administrators get SCRITTURA without any database lookup.
				if(isUtenteAmministratore)
				{
                    return ClsStrutture.enumPermessi.SCRITTURA;
				}
				// No group membership means NONE; otherwise gruppi holds the group list that
				// GetByGruppi_Permessi splits on commas.
				if(!Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(login,out gruppi))
				{
					return ClsStrutture.enumPermessi.NONE;
				}
				else
				{
					DataTable t=DirittiGruppiDitta.GetByGruppi_Permessi(gruppi,codiceDitta);
					if(t.Rows.Count>0)
					{
						// Only the first row is checked. Because of the write-first ordering, an
						// 'N' here means no group grants write but at least one grants read.
						// Example: groups with (Lettura,Scrittura) = (S,N) and (S,S) come back as
						// (S,S),(S,N), so the result is SCRITTURA.
						if(t.Rows[0]["Scrittura"].ToString().Equals("S"))
						{
                            return ClsStrutture.enumPermessi.SCRITTURA;
						}
						else
						{
                            return ClsStrutture.enumPermessi.LETTURA;
						}
					}
					else
					{
                        return ClsStrutture.enumPermessi.NONE;
					}
				
				}
			}
			catch 
			{
				// Any exception raised by the lookups makes the method return NONE.
				errore="Si è verificata la seguente eccezione nella routine di ottenimento tipo permesso utente verso ditta:";
                return ClsStrutture.enumPermessi.NONE;
			}
		
		}
		

		#region " Gestione Struttura"
		/// <summary>
		/// Copies each non-null column; a NULL column keeps the constructor default, so a NULL
		/// Lettura reads back as "S". The entity is then marked as loaded.
		/// </summary>
		private static DirittiGruppiDitta GetByReaderRow(SqlDataReader rd)
		{
			
			DirittiGruppiDitta T = new DirittiGruppiDitta();
			if (rd["CodiceDitta"] != DBNull.Value)
			{
				T.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
			}
			if (rd["CodGruppo"] != DBNull.Value)
			{
				T.CodGruppo = Convert.ToString(rd["CodGruppo"]);
			}
			if (rd["Lettura"] != DBNull.Value)
			{
				T.Lettura = Convert.ToString(rd["Lettura"]);
			}
			if (rd["Scrittura"] != DBNull.Value)
			{
				T.Scrittura = Convert.ToString(rd["Scrittura"]);
			}

            if (rd["ConservazioneSost"] != DBNull.Value)
            {
                T.ConservazioneSost = Convert.ToString(rd["ConservazioneSost"]);
            }

			T.IsNew = false;
			return T;
		}
        #endregion 
		#region " Funzione GetAll()"
		public static DirittiGruppiDitta_Collection GetAllCollection() 
		{
			return  GetByDataReader(new SqlCommand("SELECT * FROM DirittiGruppiDitta "));
		}

		public static DirittiGruppiDitta_Collection GetAllCollection_Ord(string ColsOrder) 
		{
			return  GetByDataReader(new SqlCommand("SELECT * FROM DirittiGruppiDitta ORDER BY " + ColsOrder + " "));
		}
		
		public static DataTable GetAllDatatable() 
		{
			return  TnetSql.ExecuteReader("SELECT * FROM DirittiGruppiDitta");
		}
		
		public static DataTable GetAllDatatable_Ord(string ColsOrder) 
		{
			return  TnetSql.ExecuteReader("SELECT * FROM DirittiGruppiDitta ORDER BY " + ColsOrder + " ");
		}
		#endregion 

		#region " Funzione GetBy()"
		/// <summary>
		/// Runs the command on a new connection and builds one entity per row. Any connection
		/// already set on cmd is replaced. On the first row it tries to read a totaleRigheQuery
		/// paging column; when the query has no such column the exception is ignored and
		/// TotaleRighePerPaginazione keeps its default. Errors are rethrown as Exception with the
		/// original kept as InnerException. The finally block closes the reader and the connection.
		/// </summary>
		public static DirittiGruppiDitta_Collection GetByDataReader(SqlCommand cmd)
		{
			
			DirittiGruppiDitta_Collection C = new DirittiGruppiDitta_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			//il command verrà eseguito sulla connection
			cmd.Connection =  conn;
			conn.Open();

			bool firstCicle = true;

			try
			{
				rd = cmd.ExecuteReader();
				while(rd.Read())
				{
					if(firstCicle)
					{
						firstCicle = false;

						try
						{
							C.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"];
						}
						catch
						{}
					}

		
					C.Add(GetByReaderRow(rd));

				}
				
			}
				
			catch(SqlException ex)
			{
                throw new Exception(ex.Message, ex);
			}
			catch(Exception ex)
			{
                throw new Exception(ex.Message, ex);
			}
			finally
			{
                if (rd != null && !rd.IsClosed) { rd.Close(); }
				conn.Close();
				conn.Dispose();
			}
			
			return C;
		}
		

		/// <summary>
		/// Filters on both key columns and returns the first match, or null when there is none.
		/// </summary>
		public static DirittiGruppiDitta GetByPk(object par_CodiceDitta, object par_CodGruppo) 
		{
			DirittiGruppiDitta_Query X = new DirittiGruppiDitta_Query();
			X.AddWhereUguale(DirittiGruppiDitta.Columns.CodiceDitta, par_CodiceDitta);
			X.AddWhereUguale(DirittiGruppiDitta.Columns.CodGruppo, par_CodGruppo);

			DirittiGruppiDitta_Collection XC = X.GetCollection();
			if(XC.Count > 0) 
			{
				return XC[0];
			}
			else 
			{
				return null;
			}
		}

		#endregion 

		#region " Funzioni di Salvataggio"
		/// <summary>
		/// Supplies all five parameters, shared by insert and update. Null fields are sent as
		/// DBNull, and every parameter is typed VarChar.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter CodiceDittaParam;
			if (this._CodiceDitta == null)
			{
				CodiceDittaParam = new SqlParameter("@CodiceDitta", DBNull.Value);
			}
			else
			{
				CodiceDittaParam = new SqlParameter("@CodiceDitta", this._CodiceDitta);
			}
			CodiceDittaParam.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(CodiceDittaParam);
			SqlParameter CodGruppoParam;
			if (this._CodGruppo == null)
			{
				CodGruppoParam = new SqlParameter("@CodGruppo", DBNull.Value);
			}
			else
			{
				CodGruppoParam = new SqlParameter("@CodGruppo", this._CodGruppo);
			}
			CodGruppoParam.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(CodGruppoParam);
			SqlParameter LetturaParam;
			if (this._Lettura == null)
			{
				LetturaParam = new SqlParameter("@Lettura", DBNull.Value);
			}
			else
			{
				LetturaParam = new SqlParameter("@Lettura", this._Lettura);
			}
			LetturaParam.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(LetturaParam);
			SqlParameter ScritturaParam;
			if (this._Scrittura == null)
			{
				ScritturaParam = new SqlParameter("@Scrittura", DBNull.Value);
			}
			else
			{
				ScritturaParam = new SqlParameter("@Scrittura", this._Scrittura);
			}
			ScritturaParam.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(ScritturaParam);
			SqlParameter ConservazioneSostParam;
			if (this._ConservazioneSost == null)
			{
				ConservazioneSostParam = new SqlParameter("@ConservazioneSost", DBNull.Value);
			}
			else
			{
				ConservazioneSostParam = new SqlParameter("@ConservazioneSost", this._ConservazioneSost);
			}
			ConservazioneSostParam.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(ConservazioneSostParam);
		}

		/// <summary>
		/// Verifica runs first, so an over-long field throws before any command is built.
		/// </summary>
		public SqlCommand GetInsertCommand() 
		{
			this.Verifica();

			SqlCommand cmd = new SqlCommand();

			this.AddParameters(cmd);

			cmd.CommandText = "INSERT INTO DirittiGruppiDitta(" + 
				DirittiGruppiDitta.Columns.CodiceDitta + ", " + 
				DirittiGruppiDitta.Columns.CodGruppo + ", " + 
				DirittiGruppiDitta.Columns.Lettura + ", " + 
				DirittiGruppiDitta.Columns.Scrittura + ", " + 
                DirittiGruppiDitta.Columns.ConservazioneSost + 
                ") VALUES (@CodiceDitta, @CodGruppo, @Lettura, @Scrittura, @ConservazioneSost)";
			
			return cmd;
		}
		
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}
			
		public SqlCommand GetUpdateCommand() 
		{
			this.Verifica();

			SqlCommand cmd = new SqlCommand();

			this.AddParameters(cmd);

			// The key columns appear only in the WHERE clause, so an update can never change
			// CodiceDitta or CodGruppo; moving a right to another key takes a delete and an
			// insert.
			cmd.CommandText = "UPDATE DirittiGruppiDitta " + 
				" SET " + 	
				DirittiGruppiDitta.Columns.Lettura + " = @Lettura," +
				DirittiGruppiDitta.Columns.Scrittura + " = @Scrittura," +
                DirittiGruppiDitta.Columns.ConservazioneSost + " = @ConservazioneSost" +
				" WHERE " + 
				DirittiGruppiDitta.Columns.CodiceDitta + " = @CodiceDitta" + " AND " +
				DirittiGruppiDitta.Columns.CodGruppo + " = @CodGruppo";
			
			return cmd;
		}
		
		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

		/// <summary>
		/// Targets the single row matching both keys of this instance, unlike the static overload,
		/// which matches the company code alone.
		/// </summary>
		public SqlCommand GetDeleteCommand() 
		{
			SqlCommand cmd = new SqlCommand();
			
			SqlParameter CodiceDittaParam;
			if (this._CodiceDitta == null)
			{
				CodiceDittaParam = new SqlParameter("@CodiceDitta", DBNull.Value);
			}
			else
			{
				CodiceDittaParam = new SqlParameter("@CodiceDitta", this._CodiceDitta);
			}
			CodiceDittaParam.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(CodiceDittaParam);
			SqlParameter CodGruppoParam;
			if (this._CodGruppo == null)
			{
				CodGruppoParam = new SqlParameter("@CodGruppo", DBNull.Value);
			}
			else
			{
				CodGruppoParam = new SqlParameter("@CodGruppo", this._CodGruppo);
			}
			CodGruppoParam.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(CodGruppoParam);
			cmd.CommandText = "DELETE DirittiGruppiDitta WHERE " + 
				DirittiGruppiDitta.Columns.CodiceDitta + " = @CodiceDitta" + " AND " +
				DirittiGruppiDitta.Columns.CodGruppo + " = @CodGruppo";
			
			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		/// <summary>
		/// Calls Insert for new objects and Update for loaded ones; the affected-row count is
		/// discarded.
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
		/// Makes the same choice as Save but returns the command unexecuted for the caller to run.
		/// </summary>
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
		/// Rejects only over-long values: CodiceDitta over 15, CodGruppo over 50, each flag over 1
		/// character. Null or empty values pass, and flag contents are not limited to S or N.
		/// </summary>
		private void Verifica()
		{
			
			if (!string.IsNullOrEmpty(this._CodiceDitta))
			{
				if (this._CodiceDitta.Length > 15)
				{
					throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(this._CodGruppo))
			{
				if (this._CodGruppo.Length > 50)
				{
					throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(this._Lettura))
			{
				if (this._Lettura.Length > 1)
				{
					throw new Exception("Campo Lettura: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(this._Scrittura))
			{
				if (this._Scrittura.Length > 1)
				{
					throw new Exception("Campo Scrittura: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(this._ConservazioneSost))
			{
				if (this._ConservazioneSost.Length > 1)
				{
					throw new Exception("Campo ConservazioneSost: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
		}
		#endregion 

		#region " Struttura di interrogazione al DB"
		/// <summary>
		/// Column names used when building SQL text and query filters.
		/// </summary>
		public struct Columns
		{
			public const string CodiceDitta = "CodiceDitta";
			public const string CodGruppo = "CodGruppo";
			public const string Lettura = "Lettura";
			public const string Scrittura = "Scrittura";
			public const string ConservazioneSost = "ConservazioneSost";
		}
		#endregion 
	} 
} 
