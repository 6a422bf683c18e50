/*
 * Maps rows of Gruppi_Anagrafe, each a group code with a description and an S/N
 * flagAmministratore. It offers reads, parameterized insert, update and delete, and a cleanup that
 * removes rows in other tables whose group code is no longer in Gruppi_Anagrafe. Full rows are
 * built by GetByReaderRow through GetByDataReader. GetBy_Gruppi instead goes through
 * GetCollectionCustom and GetByReaderRowCustom, which fill only the administrator flag. IsNew
 * selects insert or update in Save, and Verifica checks lengths before any insert or update
 * command is built.
 */
using System;
using System.Data;
using System.Data.SqlTypes;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// One instance per group code, the key used by GetByPk, GetUpdateCommand and GetDeleteCommand.
	/// </summary>
	public class Gruppi_Anagrafe: EntityGeneric //Gruppi_Anagrafe Classmaster
	{

		#region " Variabili Private"
		private string _CodGruppo;
		private string _DescrizioneEstesa;
        private string _flagAmministratore;
		private bool _IsNew;
		#endregion 

        /// <summary>
        /// Restituisce una collection di gruppi corrispondenti ai codici
        /// </summary>
        /// <param name="strGruppi">Codici dei gruppi</param>
        /// <returns></returns>
        /// 
        public static Gruppi_Anagrafe_Collection GetBy_Gruppi(string strGruppi)
        {

            //from Gruppi_Anagrafe
            //where Gruppi_Anagrafe.CodGruppo in (strGruppi)
            //order by flagAmministratore DESC
            SqlCommand cmd = new SqlCommand();
            // A null list becomes a single empty code. Each code gets its own parameter,
            // @CodGruppo0, @CodGruppo1 and so on, after spaces and then single quotes are trimmed,
            // so "'A', 'B'" yields the values A and B.
            String[] Gruppi = (strGruppi ?? string.Empty).Split(',');
            String[] nomiParam = new String[Gruppi.Length];

            for (int i = 0; i < Gruppi.Length; i++)
            {
                nomiParam[i] = "@CodGruppo" + i;
                SqlParameter CodGruppoParam = new SqlParameter(nomiParam[i], Gruppi[i].Trim().Trim('\''));
                CodGruppoParam.SqlDbType = System.Data.SqlDbType.VarChar;
                cmd.Parameters.Add(CodGruppoParam);
            }

            // Only flagAmministratore is selected, in descending order so 'S' sorts ahead of 'N'.
            // The first item therefore shows whether any listed group is flagged, and the items
            // carry no code or description.
            cmd.CommandText = "SELECT flagAmministratore FROM Gruppi_Anagrafe WHERE CodGruppo IN (" + string.Join(",", nomiParam) + ")" +
                    "ORDER BY flagAmministratore DESC ";

            return GetCollectionCustom(cmd);
        }

        /// <summary>
        /// Restituisce il numero di gruppi amministratori corrispondenti al codice
        /// </summary>
        /// <param name="codGruppi">Codice del gruppo</param>
        /// <returns></returns>
        /// 

        public static int IsGruppoAmministratore(string codGruppi)
        {
            // Counts rows with this code and flag 'S', returning 0 when the group is missing or
            // not flagged. The count passes through Field<int>, then a string, then back to int.
            return (Convert.ToInt32(TnetSql.ExecuteReader("SELECT COUNT(*) FROM Gruppi_Anagrafe where CodGruppo ='" +
                (codGruppi ?? string.Empty).Replace("'", "''") + "' AND flagAmministratore ='S'").Rows[0].Field<int>(0).ToString()));
        }

        /// <summary>
        ///Restituisce la lista dei gruppi non amministratori
        /// </summary>
        /// <returns></returns>
        /// 
        public static Gruppi_Anagrafe_Collection GetByNotAmministratore()
        {
            // Returns null instead of an empty collection when no group has flag 'N'.
            Gruppi_Anagrafe_Query X = new Gruppi_Anagrafe_Query();
            X.AddWhereUguale(Gruppi_Anagrafe.Columns.flagAmministratore, "N");

            Gruppi_Anagrafe_Collection XC = X.GetCollection();
            if (XC.Count > 0)
            {
                return XC;
            }
            else
            {
                return null;
            }

        }

        /// <summary>
        /// Fills only flagAmministratore, matching the single column GetBy_Gruppi selects; reading
        /// CodGruppo here would throw because that column is not in the result.
        /// </summary>
        private static Gruppi_Anagrafe GetByReaderRowCustom(SqlDataReader rd)
        {

            Gruppi_Anagrafe T = new Gruppi_Anagrafe();
            if (rd["flagAmministratore"] != DBNull.Value)
            {
                T.flagAmministratore = Convert.ToString(rd["flagAmministratore"]);

            }
            T.IsNew = false;
            return T;
        }
        #region filling custom

        /// <summary>
        /// Uses the same loop, paging probe, error wrapping and cleanup as GetByDataReader, but
        /// maps rows with GetByReaderRowCustom, so the query needs only a flagAmministratore
        /// column.
        /// </summary>
        public static Gruppi_Anagrafe_Collection GetCollectionCustom(SqlCommand cmd)
        {

            Gruppi_Anagrafe_Collection C = new Gruppi_Anagrafe_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            //il command verrà eseguito sulla connection
            cmd.Connection = conn;
            conn.Open();

            bool firstCicle = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (firstCicle)
                    {
                        firstCicle = false;

                        try
                        {
                            C.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        { }
                    }


                    C.Add(GetByReaderRowCustom(rd));
                }

            }

            catch (SqlException ex)
            {
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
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

        #endregion

        #region " Proprieta'"
        public string CodGruppo
		{
			get {return  _CodGruppo;}
			set {_CodGruppo = value;}
		}
		
		public string DescrizioneEstesa
		{
			get {return  _DescrizioneEstesa;}
            set { _DescrizioneEstesa = value; }
		}


        public string flagAmministratore
        {
            get { return _flagAmministratore; }
            set { _flagAmministratore = value; }
        }

		public bool IsNew
		{
			get {return  _IsNew;}
			set {_IsNew = value;}
		}
		#endregion
		
		#region " Costruttore"
		/// <summary>
		/// New groups default to an empty description and flag "N".
		/// </summary>
		public Gruppi_Anagrafe () 
		{
			_IsNew = true;
			_DescrizioneEstesa="";
            _flagAmministratore = "N";
        }
		#endregion 

		#region " Gestione Struttura"
		/// <summary>
		/// NULL columns keep the constructor defaults, so a NULL description reads back as "" and a
		/// NULL flag as "N".
		/// </summary>
		private static Gruppi_Anagrafe GetByReaderRow(SqlDataReader rd)
		{
			
			Gruppi_Anagrafe T = new Gruppi_Anagrafe();
			if (rd["CodGruppo"] != DBNull.Value)
			{
				T.CodGruppo = Convert.ToString(rd["CodGruppo"]);
			}
			if (rd["DescrizioneEstesa"] != DBNull.Value)
			{
				T.DescrizioneEstesa = Convert.ToString(rd["DescrizioneEstesa"]);
			}

			if (rd["flagAmministratore"] != DBNull.Value)
			{
				T.flagAmministratore = Convert.ToString(rd["flagAmministratore"]);
			}
            	
			T.IsNew = false;
			return T;
		}
        #endregion 
	
		#region " Funzione GetAll()"
		public static Gruppi_Anagrafe_Collection GetAllCollection() 
		{
			return  GetByDataReader(new SqlCommand("SELECT * FROM Gruppi_Anagrafe "));
		}

		public static Gruppi_Anagrafe_Collection GetAllCollection_Ord(string ColsOrder) 
		{
			return  GetByDataReader(new SqlCommand("SELECT * FROM Gruppi_Anagrafe ORDER BY " + ColsOrder + " "));
		}
		
		public static DataTable GetAllDatatable() 
		{
			return  TnetSql.ExecuteReader("SELECT * FROM Gruppi_Anagrafe");
		}
		
		public static DataTable GetAllDatatable_Ord(string ColsOrder) 
		{
			return  TnetSql.ExecuteReader("SELECT * FROM Gruppi_Anagrafe ORDER BY " + ColsOrder + " ");
		}
		#endregion 

		#region " Funzione GetBy()"
		/// <summary>
		/// Opens its own connection and replaces any connection set on cmd. The first row may
		/// supply totaleRigheQuery for paging, and its absence is ignored. Errors are rethrown with
		/// the original as InnerException, and the reader and connection are closed in finally.
		/// </summary>
		public static Gruppi_Anagrafe_Collection GetByDataReader(SqlCommand cmd)
		{
			
			Gruppi_Anagrafe_Collection C = new Gruppi_Anagrafe_Collection();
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
		/// Returns the first row with this code, or null when there is none.
		/// </summary>
		public static Gruppi_Anagrafe GetByPk(object par_CodGruppo) 
		{
			Gruppi_Anagrafe_Query X = new Gruppi_Anagrafe_Query();
			X.AddWhereUguale(Gruppi_Anagrafe.Columns.CodGruppo, par_CodGruppo);
			Gruppi_Anagrafe_Collection XC = X.GetCollection();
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
		/// <summary>
		/// Elimina gli oggetti che risultano collegati a gruppi che sono stati eliminati 
		///sul DB principale.
		/// </summary>
		public static void DeleteOggettiCollegatiGruppiCancellati()
		{
			 // Each statement deletes the rows of one table whose CodGruppo has no match in
			 // Gruppi_Anagrafe, found by a left join whose right side is null. Rows whose own
			 // CodGruppo is NULL stay, since IN never matches NULL.
			 string sql="delete   from DirittiGruppiDitta" +
				 " where CodGruppo in (select DirittiGruppiDitta.CodGruppo" +
				 " from DirittiGruppiDitta left outer " + 
				 " join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=DirittiGruppiDitta.CodGruppo " +
				 " where Gruppi_Anagrafe.CodGruppo is null )";
			// Every delete has its own try whose catch discards the error, so a failure on one
			// table does not stop the others and nothing reaches the caller.
			try
			{
				 TnetSql.ExecuteScalar(sql);
			}
			catch(Exception Ex)
			{
			}


			 // Applies the same orphan check to Gruppi_AssociazioneUtenti; ExecuteReader only runs
			 // the DELETE here, and its result is not read.
			 sql="delete  from Gruppi_AssociazioneUtenti" +
				 " where CodGruppo in    (select Gruppi_AssociazioneUtenti.CodGruppo" +
				 " from Gruppi_AssociazioneUtenti left outer " + 
				 " join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=Gruppi_AssociazioneUtenti.CodGruppo" +
				 " where Gruppi_Anagrafe.CodGruppo is null)";
			try
			{
				TnetSql.ExecuteReader(sql);
			}
			catch(Exception Ex)
			{
			}


			// Applies the same orphan check to AS_DirittiLotti.
			sql="delete  from AS_DirittiLotti" +
				" where CodGruppo in (select AS_DirittiLotti.CodGruppo" +
				" from AS_DirittiLotti left outer" + 
				" join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=AS_DirittiLotti.CodGruppo"+
				" where Gruppi_Anagrafe.CodGruppo is null)";
			try
			{
				TnetSql.ExecuteReader(sql);
			}
			catch(Exception Ex)
			{
			}


			// Applies the same orphan check to TipiFileGestiti.
			sql="delete  from TipiFileGestiti" +
				" where CodGruppo in (select TipiFileGestiti.CodGruppo" +
				" from TipiFileGestiti left outer" + 
				" join Gruppi_Anagrafe on Gruppi_Anagrafe.CodGruppo=TipiFileGestiti.CodGruppo "+
				" where Gruppi_Anagrafe.CodGruppo is null)";
			try
			{
				TnetSql.ExecuteReader(sql);
			}
			catch(Exception Ex)
			{
			}

			// Applies the same orphan check to DirittiGruppi.
			sql="delete  from DirittiGruppi" +
				" where CodGruppo in (select DirittiGruppi.CodGruppo" +
				" from DirittiGruppi left outer " + 
				"  join Gruppi_Anagrafe" +
				" on Gruppi_Anagrafe.CodGruppo=DirittiGruppi.CodGruppo "+
				" where Gruppi_Anagrafe.CodGruppo is null)";
			try
			{
				TnetSql.ExecuteReader(sql);
			}
			catch(Exception Ex)
			{
			}


			// Runs the DirittiGruppiDitta orphan delete again, this time through ExecuteReader and
			// after the other tables.
			sql="delete  from DirittiGruppiDitta" +
				" where CodGruppo in (select DirittiGruppiDitta.CodGruppo" +
				" from DirittiGruppiDitta left outer" + 
				" join Gruppi_Anagrafe" +
				" on Gruppi_Anagrafe.CodGruppo=DirittiGruppiDitta.CodGruppo "+
				" where Gruppi_Anagrafe.CodGruppo is null)";
			try
			{
				TnetSql.ExecuteReader(sql);
			}
			catch(Exception Ex)
			{
			}

		}

		#region " Funzioni di Salvataggio"
		/// <summary>
		/// Supplies the three parameters shared by insert and update. Null values are sent as
		/// DBNull, and all are typed VarChar.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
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
			SqlParameter DescrizioneEstesaParam;
			if (this._DescrizioneEstesa == null)
			{
				DescrizioneEstesaParam = new SqlParameter("@DescrizioneEstesa", DBNull.Value);
			}
			else
			{
				DescrizioneEstesaParam = new SqlParameter("@DescrizioneEstesa", this._DescrizioneEstesa);
			}
			DescrizioneEstesaParam.SqlDbType = System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(DescrizioneEstesaParam);
            SqlParameter flagAmministratoreParam;
            if (this._flagAmministratore == null)
            {
                flagAmministratoreParam = new SqlParameter("@flagAmministratore", DBNull.Value);
            }
            else
            {
                flagAmministratoreParam = new SqlParameter("@flagAmministratore", this._flagAmministratore);
            }
            flagAmministratoreParam.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(flagAmministratoreParam);
		}

		/// <summary>
		/// Verifica throws before the command is built if a field is too long.
		/// </summary>
		public SqlCommand GetInsertCommand() 
		{
			this.Verifica();

			SqlCommand cmd = new SqlCommand();

			this.AddParameters(cmd);

			cmd.CommandText = "INSERT INTO Gruppi_Anagrafe(" + 
				Gruppi_Anagrafe.Columns.CodGruppo + ", " + 
				Gruppi_Anagrafe.Columns.DescrizioneEstesa + ", " + 
                Gruppi_Anagrafe.Columns.flagAmministratore + 
                ") VALUES (@CodGruppo, @DescrizioneEstesa,@flagAmministratore)";
			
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

			// CodGruppo appears only in the WHERE clause, so an update never renames a group; a
			// different code means a different row.
			cmd.CommandText = "UPDATE Gruppi_Anagrafe " + 
				" SET " + 	
				Gruppi_Anagrafe.Columns.DescrizioneEstesa + " = @DescrizioneEstesa," +
                Gruppi_Anagrafe.Columns.flagAmministratore + " = @flagAmministratore" +
				" WHERE " + 
				Gruppi_Anagrafe.Columns.CodGruppo + " = @CodGruppo";
			
			return cmd;
		}
		
		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

		/// <summary>
		/// Deletes only the Gruppi_Anagrafe row. Rows in other tables that use this code remain
		/// until DeleteOggettiCollegatiGruppiCancellati runs.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			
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
			cmd.CommandText = "DELETE Gruppi_Anagrafe WHERE " + 
				Gruppi_Anagrafe.Columns.CodGruppo + " = @CodGruppo";
			
			return cmd;
		}

		public int Delete() 
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		/// <summary>
		/// Calls Insert when IsNew is set and Update otherwise; the affected-row count is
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
		/// Makes the same choice as Save but returns the command unexecuted.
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
		/// Limits are 50 characters for the code, 255 for the description and 1 for the flag. Null
		/// or empty values skip the check, and the flag's value is not limited to S or N.
		/// </summary>
		private void Verifica()
		{
			
			if (!string.IsNullOrEmpty(this._CodGruppo))
			{
				if (this._CodGruppo.Length > 50)
				{
					throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(this._DescrizioneEstesa))
			{
				if (this._DescrizioneEstesa.Length > 255)
				{
					throw new Exception("Campo DescrizioneEstesa: la lunghezza eccede i 255 caratteri consentiti");
				}
			}

            if (!string.IsNullOrEmpty(this._flagAmministratore))
            {
                if (this._flagAmministratore.Length > 1)
                {
                    throw new Exception("Campo flagAmministratore: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
		}
		#endregion 

		#region " Struttura di interrogazione al DB"
		/// <summary>
		/// Column names used in SQL text and query filters.
		/// </summary>
		public struct Columns
		{
			public const string CodGruppo = "CodGruppo";
			public const string DescrizioneEstesa = "DescrizioneEstesa";
            public const string flagAmministratore = "flagAmministratore";
		}
		#endregion 
	} 
} 
