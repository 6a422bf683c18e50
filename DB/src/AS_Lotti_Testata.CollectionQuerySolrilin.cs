/*
 * Holds three data-access groups for SQL Server tables. AS_Lotti_Testata gets a paging-aware list
 * type and a query object that declares the SqlDbType of its fifty-one columns, with rows read by
 * AS_Lotti_Testata.GetByDataReader. AS_Solrilin_Metadati and AS_Solrilin_NomiProcedure each get an
 * entity, a list and a query. The query builds a SELECT, GetByDataReader reads it on a fresh
 * connection, and GetByReaderRow turns each row into an entity marked as existing. Entities write
 * back through INSERT, UPDATE or DELETE commands keyed on Codice, and Verifica checks string
 * lengths before INSERT and UPDATE.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
	/// <summary>
	/// A List of rows plus the total row count of a paged query, marked Serializable so the list
	/// can be serialized together with that total.
	/// </summary>
	[Serializable]
	public class AS_Lotti_Testata_Collection : List<AS_Lotti_Testata>
    {
		/// <summary>
		/// Defaults to 0 and changes only when something assigns the setter.
		/// </summary>
		private int _totaleRighePerPaginazione;
		/// <summary>
		/// questa property si popola solo ed esclusivamente se 
		/// viene effettuatata una query della collection impostando paginazione
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get
			{
				return _totaleRighePerPaginazione;
			}
            set
			{
				_totaleRighePerPaginazione = value;
			}
		}
	}
	

	/// <summary>
	/// Query object for AS_Lotti_Testata: the base SELECT wraps the table in a derived table
	/// aliased with the table's own name, and the column map gives the base class the SqlDbType for
	/// each column name.
	/// </summary>
	public class AS_Lotti_Testata_Query: EntityQuery
    {
        #region Costruttori
        public AS_Lotti_Testata_Query()
            :base()
        {
        // query base
            select = "SELECT * FROM (SELECT * FROM AS_Lotti_Testata) AS AS_Lotti_Testata";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Lotti_Testata) AS AS_Lotti_Testata";
        // fine query base

        // set tipi colonne
			EntityQuery_ColumnSqlDbType SqlDbTypes = new EntityQuery_ColumnSqlDbType();
			// Fifty-one entries, numbered 0 to 50 by the trailing comments; most text columns are
			// NVarChar, AnnoImpostaImprontaInf is SmallInt and RdVFenberia is Text.
			SqlDbTypes.Add("Codice", SqlDbType.Int); // 0
			SqlDbTypes.Add("CodiceDitta", SqlDbType.NVarChar); // 1
			SqlDbTypes.Add("CodDescrittivo", SqlDbType.NVarChar); // 2
			SqlDbTypes.Add("TipoDocumento", SqlDbType.Int); // 3
			SqlDbTypes.Add("ClasseRaggruppamento", SqlDbType.NVarChar); // 4
			SqlDbTypes.Add("Stato", SqlDbType.NVarChar); // 5
			SqlDbTypes.Add("DataCreazione", SqlDbType.DateTime); // 6
			SqlDbTypes.Add("DataChiusura", SqlDbType.DateTime); // 7
			SqlDbTypes.Add("DataFirma", SqlDbType.DateTime); // 8
			SqlDbTypes.Add("InizioProgressivo", SqlDbType.Int); // 9
			SqlDbTypes.Add("FineProgressivo", SqlDbType.Int); // 10
			SqlDbTypes.Add("InizioProgressivoData", SqlDbType.DateTime); // 11
			SqlDbTypes.Add("FineProgressivoData", SqlDbType.DateTime); // 12
			SqlDbTypes.Add("ValoreCampoRottura", SqlDbType.NVarChar); // 13
			SqlDbTypes.Add("CodSupportoArchiviazioneMassa", SqlDbType.NVarChar); // 14
			SqlDbTypes.Add("Note", SqlDbType.NVarChar); // 15
			SqlDbTypes.Add("ValoreCampoRottura2", SqlDbType.NVarChar); // 16
			SqlDbTypes.Add("SaltaControlliProgrConAltriLotti", SqlDbType.NVarChar); // 17
			SqlDbTypes.Add("NomeXmlPerInvioASolrilin", SqlDbType.NVarChar); // 18
			SqlDbTypes.Add("RespintoDaSolrilin", SqlDbType.NVarChar); // 19
			SqlDbTypes.Add("AnnoImpostaImprontaInf", SqlDbType.SmallInt); // 20
			SqlDbTypes.Add("CodiceAnagraficaDittaImprontaInf", SqlDbType.NVarChar); // 21
			SqlDbTypes.Add("SaltaControlliProgrInLotto", SqlDbType.NVarChar); // 22
			SqlDbTypes.Add("StatoDocEasy", SqlDbType.NVarChar); // 23
			SqlDbTypes.Add("ScartiDocEasy", SqlDbType.NVarChar); // 24
			SqlDbTypes.Add("Storicizzato", SqlDbType.NVarChar); // 25
			SqlDbTypes.Add("CodiceBackup", SqlDbType.NVarChar); // 26
			SqlDbTypes.Add("PDV_Codice", SqlDbType.NVarChar); // 27
			SqlDbTypes.Add("PDV_VersioneSoftware", SqlDbType.NVarChar); // 28
			SqlDbTypes.Add("PDV_ProduttoreSoftware", SqlDbType.NVarChar); // 29
			SqlDbTypes.Add("PDV_DataCreazione", SqlDbType.DateTime); // 30
			SqlDbTypes.Add("PDV_Stato", SqlDbType.NVarChar); // 31
			SqlDbTypes.Add("PDV_utente", SqlDbType.NVarChar); // 32
			SqlDbTypes.Add("PDV_Produttore_Nome", SqlDbType.NVarChar); // 33
			SqlDbTypes.Add("PDV_Produttore_CodFiscale", SqlDbType.NVarChar); // 34
			SqlDbTypes.Add("PDV_Destinatario_Nome", SqlDbType.NVarChar); // 35
			SqlDbTypes.Add("PDV_Destinatario_CodFiscale", SqlDbType.NVarChar); // 36
			SqlDbTypes.Add("PDA_Codice", SqlDbType.NVarChar); // 37
			SqlDbTypes.Add("PDA_VersioneSoftware", SqlDbType.NVarChar); // 38
			SqlDbTypes.Add("PDA_ProduttoreSoftware", SqlDbType.NVarChar); // 39
			SqlDbTypes.Add("PDA_DataCreazione", SqlDbType.DateTime); // 40
			SqlDbTypes.Add("PDA_Stato", SqlDbType.NVarChar); // 41
			SqlDbTypes.Add("PDA_utente", SqlDbType.NVarChar); // 42
			SqlDbTypes.Add("PDA_ResponsabileConservazione_Nome", SqlDbType.NVarChar); // 43
			SqlDbTypes.Add("PDA_PDA_ResponsabileConservazione_CodFiscale", SqlDbType.NVarChar); // 44
			SqlDbTypes.Add("SaltaControlliFirmaValida", SqlDbType.NVarChar); // 45
			SqlDbTypes.Add("DataUltimaVerificaIntegrita", SqlDbType.DateTime); // 46
			SqlDbTypes.Add("DataUltimaModifica", SqlDbType.DateTime); // 47
			SqlDbTypes.Add("ID_LavorazioneFenberia", SqlDbType.Int); // 48
			SqlDbTypes.Add("StatoFenberia", SqlDbType.NVarChar); // 49
			SqlDbTypes.Add("RdVFenberia", SqlDbType.Text); // 50
			ColumnCollectionSqldbtype = SqlDbTypes;
        // fine set tipi colonne


        }
        #endregion

        #region GetCollection
        /// <summary>
        /// Runs the base's plain command and lets AS_Lotti_Testata.GetByDataReader build the list.
        /// </summary>
        public AS_Lotti_Testata_Collection GetCollection()
        {
            return AS_Lotti_Testata.GetByDataReader(this.GetSqlCommand());
        }
        #endregion

        #region GetCollectionPaged
        /// <summary>
        /// Same as GetCollection but with the base's paged command; numPagina may be null.
        /// </summary>
        public AS_Lotti_Testata_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return AS_Lotti_Testata.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion

    }
    

	public class AS_Solrilin_Metadati_Validation
	{
    }
 
	/// <summary>
    /// Questa classe permette di memorizzare e manipolare i metadati delle colonne per Solrilin. Le righe corrispondono alle colonne di AS_Solrilin_Parametri
	/// </summary>
	public class AS_Solrilin_Metadati: EntityGeneric
	{
        #region Variabili
		/// <summary>
		/// Codice is the key used by GetByPk, UPDATE and DELETE; it has no default, so it stays
		/// null until set.
		/// </summary>
		private string _Codice;
		private string _Descrizione;
		private string _Standard;
		private int? _PosizioneCampo;
		private string _Parziale;
		private string _Formula;
		private bool _IsNew;
        #endregion
        #region Proprietà
		/// <summary>
		/// Chiave (xml_metadata).
		/// </summary>
		public string Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}
	
		/// <summary>
		/// Descrizione (xml_metadata).
		/// </summary>
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}
	
		/// <summary>
		/// Standard (xml_metadata).
		/// </summary>
		public string Standard
		{
			get { return _Standard; }
			set { _Standard = value; }
		}
	
		/// <summary>
		/// PosizioneCampo (xml_metadata).
		/// </summary>
		public int? PosizioneCampo
		{
			get { return _PosizioneCampo; }
			set { _PosizioneCampo = value; }
		}
	
		/// <summary>
		/// Parziale (xml_metadata).
		/// </summary>
		public string Parziale
		{
			get { return _Parziale; }
			set { _Parziale = value; }
		}
	
		/// <summary>
		/// Formula (xml_metadata).
		/// </summary>
		public string Formula
		{
			get { return _Formula; }
			set { _Formula = value; }
		}
	
		/// <summary>
		/// Valore di PosizioneCampo, 0 se non impostato.
		/// </summary>
		public int NN_PosizioneCampo
		{
			// A null PosizioneCampo boxes to null and Convert.ToInt32 returns 0 for it, so the
			// catch is reached only if the conversion throws.
			get
			{
				try
				{
					return Convert.ToInt32(_PosizioneCampo);
				}
				catch
				{
					return 0;
				}
			}
		}
		/// <summary>
		/// Restituisce TRUE se istanziato come new oppure se caricato da Query restituisce FALSE;
		/// </summary>
		public bool IsNew
		{
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region Strutture di utility
		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string Standard = "Standard";
			public const string PosizioneCampo = "PosizioneCampo";
			public const string Parziale = "Parziale";
			public const string Formula = "Formula";
		}
        #endregion 

        #region Costruttori

        /// <summary>
        /// Defaults keep new instances free of nulls in every field except Codice: empty text, "N"
        /// for the one-character flag columns, and 0 for PosizioneCampo. AddParameters sends these
        /// values, so a plain new object inserts them rather than NULL.
        /// </summary>
        public AS_Solrilin_Metadati()
        {
			_IsNew = true;
			_Descrizione = "";
			_Standard = "N";
			_PosizioneCampo = 0;
			_Parziale = "N";
			_Formula = "";
        }

        #endregion Costruttori

        #region GetByReaderRow

        /// <summary>
        /// The object starts from the constructor's defaults, so a DBNull column leaves the default
        /// in place rather than null. A row with NULL in Standard yields "N", and a later Update
        /// writes "N" back. All six columns must be present in the result set.
        /// </summary>
        private static AS_Solrilin_Metadati GetByReaderRow(SqlDataReader rd)
        {
            
            AS_Solrilin_Metadati currentAS_Solrilin_Metadati = new AS_Solrilin_Metadati();
			if (rd["Codice"] != System.DBNull.Value)
				currentAS_Solrilin_Metadati.Codice = System.Convert.ToString(rd["Codice"]);
			if (rd["Descrizione"] != System.DBNull.Value)
				currentAS_Solrilin_Metadati.Descrizione = System.Convert.ToString(rd["Descrizione"]);
			if (rd["Standard"] != System.DBNull.Value)
				currentAS_Solrilin_Metadati.Standard = System.Convert.ToString(rd["Standard"]);
			if (rd["PosizioneCampo"] != System.DBNull.Value)
				currentAS_Solrilin_Metadati.PosizioneCampo = System.Convert.ToInt32(rd["PosizioneCampo"]);
			if (rd["Parziale"] != System.DBNull.Value)
				currentAS_Solrilin_Metadati.Parziale = System.Convert.ToString(rd["Parziale"]);
			if (rd["Formula"] != System.DBNull.Value)
				currentAS_Solrilin_Metadati.Formula = System.Convert.ToString(rd["Formula"]);
            // Marks the object as existing, so Save and GetSaveCommand use UPDATE for it.
            currentAS_Solrilin_Metadati.IsNew = false;
            return currentAS_Solrilin_Metadati;
        }

        #endregion

        /// <summary>
        /// Returns the list unchanged when it passes, so callers can splice the result straight
        /// into ORDER BY. A null list skips the regex and concatenates as empty text, while an
        /// empty string is still tested against the pattern.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }

        //*** GetAllCollection
        public static AS_Solrilin_Metadati_Collection GetAllCollection()
		{
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Solrilin_Metadati "));
        }
        //*** GetAllCollection_Ord
        public static AS_Solrilin_Metadati_Collection GetAllCollection_Ord(string ColsOrder)
		{
            // ORDER BY cannot be parameterized, so the column list goes into the SQL text only
            // after VerificaOrdinamento accepts it.
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Solrilin_Metadati ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        //*** GetAllDatatable
        public static DataTable GetAllDatatable()
		{
            return TnetSql.ExecuteReader("SELECT * FROM AS_Solrilin_Metadati");
        }

        //*** GetAllDatatable_Ord
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
            return TnetSql.ExecuteReader("SELECT * FROM AS_Solrilin_Metadati ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        #region GetByDataReader
        /// <summary>
        /// Runs any command whose result holds all six columns. The connection it sets overwrites
        /// any the caller gave cmd, and is created, opened and disposed within this call.
        /// </summary>
        public static AS_Solrilin_Metadati_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_Solrilin_Metadati_Collection objColl = new AS_Solrilin_Metadati_Collection();
            SqlConnection cnn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = cnn;

            // Opened outside the try, so a failed Open propagates as thrown instead of being
            // wrapped.
            cnn.Open();
            bool TotalPagingRead = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Only the first row is probed for the paging total; an empty result leaves it
                    // at 0.
                    if (TotalPagingRead)
                    { 
                        TotalPagingRead = false; 
                        try // legge totale righe query paginata
                        {
                            // A missing column or a non-int value throws inside this try and is
                            // ignored, so queries without totaleRigheQuery leave
                            // TotaleRighePerPaginazione at 0.
                            objColl.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }// non mappa
                    }
                    objColl.Add(GetByReaderRow(rd));
                }
                // Chiude il datareader
                if (!rd.IsClosed)
                    rd.Close();
                // Chiude la connessione
                cnn.Close();
                // Cleanup also happens here on the success path and the finally block repeats it;
                // the IsClosed check skips the already closed reader, and a second Close on the
                // connection does not throw.
                cnn.Dispose();

            }
            catch (SqlException err)
            {
                // rilancia eccezione
                throw new Exception(err.Message, err);
            }
            catch (Exception ex)
            {
                // rilancia eccezione
                throw new Exception(ex.Message, ex);

            }
            finally
            {
                // Chiude il datareader
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                // Chiude la connessione
                cnn.Close();
                cnn.Dispose();

            }


            // Reached only when no exception was raised; any failure during reading was rethrown
            // as a plain Exception wrapping the original, so no partial list is returned.
            return objColl;
        }
        #endregion

        //*** GetByPk
        public static AS_Solrilin_Metadati GetByPk(object par_Codice)
        {
            // Filters by the literal column name "Codice" and returns the first match, or null if
            // there is none.
            var qry = new AS_Solrilin_Metadati_Query();
            qry.AddWhereUguale("Codice", par_Codice);
            var Coll = qry.GetCollection();
            if (Coll.Count > 0 )
                return Coll[0];
            else
                return null;
        } // GetByPk
        
		#region AddParameters
        private void AddParameters(SqlCommand cmd)
        {
			SqlParameter Param_0;
			if (this._Codice == null)
				Param_0 = new SqlParameter("@Codice",System.DBNull.Value);
			else
				Param_0 = new SqlParameter("@Codice",this._Codice);
			Param_0.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_0);
			SqlParameter Param_1;
			if (this._Descrizione == null)
				Param_1 = new SqlParameter("@Descrizione",System.DBNull.Value);
			else
				Param_1 = new SqlParameter("@Descrizione",this._Descrizione);
			Param_1.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_1);
			SqlParameter Param_2;
			if (this._Standard == null)
				Param_2 = new SqlParameter("@Standard",System.DBNull.Value);
			else
				Param_2 = new SqlParameter("@Standard",this._Standard);
			Param_2.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_2);
			SqlParameter Param_3;
			if (this._PosizioneCampo == null)
				Param_3 = new SqlParameter("@PosizioneCampo",System.DBNull.Value);
			else
				Param_3 = new SqlParameter("@PosizioneCampo",this._PosizioneCampo);
			Param_3.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(Param_3);
			SqlParameter Param_4;
			if (this._Parziale == null)
				Param_4 = new SqlParameter("@Parziale",System.DBNull.Value);
			else
				Param_4 = new SqlParameter("@Parziale",this._Parziale);
			Param_4.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_4);
			SqlParameter Param_5;
			if (this._Formula == null)
				Param_5 = new SqlParameter("@Formula",System.DBNull.Value);
			else
				Param_5 = new SqlParameter("@Formula",this._Formula);
			Param_5.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_5);
        }
        #endregion

		#region 	GetInsertCommand
		/// <summary>
		/// Verifica throws on a too-long field before the command exists; the command carries no
		/// connection and is returned for the caller to run.
		/// </summary>
		public SqlCommand GetInsertCommand()
        {
			Verifica();
				SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = 
			"INSERT INTO AS_Solrilin_Metadati(Codice, Descrizione, Standard, PosizioneCampo, Parziale, Formula) VALUES (@Codice, @Descrizione, @Standard, @PosizioneCampo, @Parziale, @Formula)";
   			return cmd;
		}
		#endregion
	
		//*** Insert
        public int Insert()
        {
			SqlCommand cmd = GetInsertCommand();
			return TnetSql.ExecuteNonQuery(cmd);
        }
        
		
		#region 	GetUpdateCommand
		/// <summary>
		/// Codice appears only in the WHERE clause, so this command cannot change a record's key;
		/// all other columns are overwritten from the current fields.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
				SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = 
			"UPDATE AS_Solrilin_Metadati SET" +
				" Descrizione = @Descrizione," +
				"Standard = @Standard," +
				"PosizioneCampo = @PosizioneCampo," +
				"Parziale = @Parziale," +
				"Formula = @Formula" +
			" WHERE Codice = @Codice";
   			return cmd;
        }
		#endregion
		
		//*** Update
		public int Update()
		{
			SqlCommand cmd = GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		
		//*** GetDeleteCommand
		public SqlCommand GetDeleteCommand()
		{
			// Only @Codice is needed, so this builds that single parameter and skips AddParameters
			// and Verifica.
			SqlCommand cmd = new SqlCommand();
				SqlParameter Param_0;
			if (this._Codice == null)
				Param_0 = new SqlParameter("@Codice",System.DBNull.Value);
			else
				Param_0 = new SqlParameter("@Codice",this._Codice);
			Param_0.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_0);
			cmd.CommandText = "DELETE AS_Solrilin_Metadati WHERE Codice = @Codice";
			return cmd;
		}
	
		//*** Delete
		public int Delete()
		{
			SqlCommand cmd = GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
	
		//*** Save
		/// <summary>
		/// Esegue insert o update a seconda che Istance.IsNew = true o false
		/// </summary>
		public void Save()
		{
			// Picks Insert or Update from IsNew; this method does not change IsNew afterwards.
			if (IsNew)
				Insert();
			else
				Update();

		}

		//*** GetSaveCommand
		public SqlCommand GetSaveCommand()
		{
			// Returns the command Save would execute, leaving execution and IsNew to the caller.
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}

        private void Verifica()
		{
			// Null and empty strings pass. Standard and Parziale allow one character, so "N"
			// passes and "NO" throws. PosizioneCampo is not checked.
			if (!string.IsNullOrEmpty(_Codice) && _Codice.Length > 10)
				throw new Exception("Campo Codice: la lunghezza eccede i 10 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 20)
				throw new Exception("Campo Descrizione: la lunghezza eccede i 20 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Standard) && _Standard.Length > 1)
				throw new Exception("Campo Standard: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Parziale) && _Parziale.Length > 1)
				throw new Exception("Campo Parziale: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Formula) && _Formula.Length > 255)
				throw new Exception("Campo Formula: la lunghezza eccede i 255 caratteri consentiti");
		}
	}
	
	/// <summary>
	/// Same shape as the other lists: rows plus the paging total that GetByDataReader sets from the
	/// first row.
	/// </summary>
	[Serializable]
	public class AS_Solrilin_Metadati_Collection : List<AS_Solrilin_Metadati>
    {
		private int _totaleRighePerPaginazione;
		/// <summary>
		/// questa property si popola solo ed esclusivamente se 
		/// viene effettuatata una query della collection impostando paginazione
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get
			{
				return _totaleRighePerPaginazione;
			}
            set
			{
				_totaleRighePerPaginazione = value;
			}
		}
	}
	
	/// <summary>
	/// Rappresenta una Query per la class AS_Solrilin_Metadati
	/// </summary>
	public class AS_Solrilin_Metadati_Query: EntityQuery
    {
        #region Costruttori
        /// <summary>
        /// Query object whose GetCollection and GetCollectionPaged feed
        /// AS_Solrilin_Metadati.GetByDataReader; the type map below uses the same types as
        /// AddParameters.
        /// </summary>
        public AS_Solrilin_Metadati_Query()
            :base()
        {
        // query base
            select = "SELECT * FROM (SELECT * FROM AS_Solrilin_Metadati) AS AS_Solrilin_Metadati";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Solrilin_Metadati) AS AS_Solrilin_Metadati";
        // fine query base

        // set tipi colonne
			EntityQuery_ColumnSqlDbType SqlDbTypes = new EntityQuery_ColumnSqlDbType();
			SqlDbTypes.Add("Codice", SqlDbType.VarChar); // 0
			SqlDbTypes.Add("Descrizione", SqlDbType.VarChar); // 1
			SqlDbTypes.Add("Standard", SqlDbType.VarChar); // 2
			SqlDbTypes.Add("PosizioneCampo", SqlDbType.Int); // 3
			SqlDbTypes.Add("Parziale", SqlDbType.VarChar); // 4
			SqlDbTypes.Add("Formula", SqlDbType.VarChar); // 5
			ColumnCollectionSqldbtype = SqlDbTypes;
        // fine set tipi colonne


        }
        #endregion

        #region GetCollection
        /// <summary>
        /// Runs the base's plain command through the entity's reader, so the result follows the
        /// same default-filling rules as GetByReaderRow.
        /// </summary>
        public AS_Solrilin_Metadati_Collection GetCollection()
        {
            return AS_Solrilin_Metadati.GetByDataReader(this.GetSqlCommand());
        }
        #endregion

        #region GetCollectionPaged
        /// <summary>
        /// Paged variant of GetCollection; numPagina may be null.
        /// </summary>
        public AS_Solrilin_Metadati_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return AS_Solrilin_Metadati.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion

    }
    

	public class AS_Solrilin_NomiProcedure_Validation
	{
    }
 
	/// <summary>
    /// Questa classe permette di memorizzare e manipolare i nomi delle procedure di estrazione dei dati per Solrilin
	/// </summary>
	public class AS_Solrilin_NomiProcedure: EntityGeneric
	{
        #region Variabili
		/// <summary>
		/// Three text fields; Codice is the key for GetByPk, UPDATE and DELETE and stays null until
		/// set.
		/// </summary>
		private string _Codice;
		private string _Descrizione;
		private string _NomeProcedura;
		private bool _IsNew;
        #endregion
        #region Proprietà
		/// <summary>
		/// Chiave (xml)
		/// </summary>
		public string Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}
	
		/// <summary>
		/// Descrizione (xml)
		/// </summary>
		public string Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}
	
		/// <summary>
		/// Nome della procedura. (xml)
		/// </summary>
		public string NomeProcedura
		{
			get { return _NomeProcedura; }
			set { _NomeProcedura = value; }
		}
	
		/// <summary>
		/// Restituisce TRUE se istanziato come new oppure se caricato da Query restituisce FALSE;
		/// </summary>
		public bool IsNew
		{
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region Strutture di utility
		public struct Columns
		{
			public const string Codice = "Codice";
			public const string Descrizione = "Descrizione";
			public const string NomeProcedura = "NomeProcedura";
		}
        #endregion 

        #region Costruttori

        /// <summary>
        /// Descrizione and NomeProcedura default to empty strings, so an unset new object inserts
        /// empty text for them and NULL only for Codice.
        /// </summary>
        public AS_Solrilin_NomiProcedure()
        {
			_IsNew = true;
			_Descrizione = "";
			_NomeProcedura = "";
        }

        #endregion Costruttori

        #region GetByReaderRow

        /// <summary>
        /// Starts from the constructor's defaults, so a NULL Descrizione or NomeProcedura in the
        /// row is read back as an empty string; all three columns must be in the result set.
        /// </summary>
        private static AS_Solrilin_NomiProcedure GetByReaderRow(SqlDataReader rd)
        {
            
            AS_Solrilin_NomiProcedure currentAS_Solrilin_NomiProcedure = new AS_Solrilin_NomiProcedure();
			if (rd["Codice"] != System.DBNull.Value)
				currentAS_Solrilin_NomiProcedure.Codice = System.Convert.ToString(rd["Codice"]);
			if (rd["Descrizione"] != System.DBNull.Value)
				currentAS_Solrilin_NomiProcedure.Descrizione = System.Convert.ToString(rd["Descrizione"]);
			if (rd["NomeProcedura"] != System.DBNull.Value)
				currentAS_Solrilin_NomiProcedure.NomeProcedura = System.Convert.ToString(rd["NomeProcedura"]);
            currentAS_Solrilin_NomiProcedure.IsNew = false;
            return currentAS_Solrilin_NomiProcedure;
        }

        #endregion

        /// <summary>
        /// Same check as in AS_Solrilin_Metadati: null bypasses the regex, and any other text must
        /// match the shared pattern or ArgumentException is thrown.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }

        //*** GetAllCollection
        public static AS_Solrilin_NomiProcedure_Collection GetAllCollection()
		{
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Solrilin_NomiProcedure "));
        }
        //*** GetAllCollection_Ord
        public static AS_Solrilin_NomiProcedure_Collection GetAllCollection_Ord(string ColsOrder)
		{
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_Solrilin_NomiProcedure ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        //*** GetAllDatatable
        public static DataTable GetAllDatatable()
		{
            return TnetSql.ExecuteReader("SELECT * FROM AS_Solrilin_NomiProcedure");
        }

        //*** GetAllDatatable_Ord
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
            return TnetSql.ExecuteReader("SELECT * FROM AS_Solrilin_NomiProcedure ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        #region GetByDataReader
        /// <summary>
        /// Same reading path as AS_Solrilin_Metadati.GetByDataReader: fresh connection, a first-row
        /// probe for the paging total, one entity per row, wrapped exceptions, and cleanup in
        /// finally.
        /// </summary>
        public static AS_Solrilin_NomiProcedure_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_Solrilin_NomiProcedure_Collection objColl = new AS_Solrilin_NomiProcedure_Collection();
            SqlConnection cnn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = cnn;

            cnn.Open();
            bool TotalPagingRead = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (TotalPagingRead)
                    { 
                        TotalPagingRead = false; 
                        try // legge totale righe query paginata
                        {
                            objColl.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }// non mappa
                    }
                    objColl.Add(GetByReaderRow(rd));
                }
                // Chiude il datareader
                if (!rd.IsClosed)
                    rd.Close();
                // Chiude la connessione
                cnn.Close();
                cnn.Dispose();

            }
            catch (SqlException err)
            {
                // rilancia eccezione
                throw new Exception(err.Message, err);
            }
            catch (Exception ex)
            {
                // rilancia eccezione
                throw new Exception(ex.Message, ex);

            }
            finally
            {
                // Chiude il datareader
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                // Chiude la connessione
                cnn.Close();
                cnn.Dispose();

            }


            return objColl;
        }
        #endregion

        //*** GetByPk
        public static AS_Solrilin_NomiProcedure GetByPk(object par_Codice)
        {
            // Returns the first row whose Codice equals the argument, or null.
            var qry = new AS_Solrilin_NomiProcedure_Query();
            qry.AddWhereUguale("Codice", par_Codice);
            var Coll = qry.GetCollection();
            if (Coll.Count > 0 )
                return Coll[0];
            else
                return null;
        } // GetByPk
        
		#region AddParameters
        /// <summary>
        /// All three parameters are VarChar, and null fields are sent as DBNull.Value.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
			SqlParameter Param_0;
			if (this._Codice == null)
				Param_0 = new SqlParameter("@Codice",System.DBNull.Value);
			else
				Param_0 = new SqlParameter("@Codice",this._Codice);
			Param_0.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_0);
			SqlParameter Param_1;
			if (this._Descrizione == null)
				Param_1 = new SqlParameter("@Descrizione",System.DBNull.Value);
			else
				Param_1 = new SqlParameter("@Descrizione",this._Descrizione);
			Param_1.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_1);
			SqlParameter Param_2;
			if (this._NomeProcedura == null)
				Param_2 = new SqlParameter("@NomeProcedura",System.DBNull.Value);
			else
				Param_2 = new SqlParameter("@NomeProcedura",this._NomeProcedura);
			Param_2.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_2);
        }
        #endregion

		#region 	GetInsertCommand
		/// <summary>
		/// Length checks run before the command is built; the caller must still supply a
		/// connection.
		/// </summary>
		public SqlCommand GetInsertCommand()
        {
			Verifica();
				SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = 
			"INSERT INTO AS_Solrilin_NomiProcedure(Codice, Descrizione, NomeProcedura) VALUES (@Codice, @Descrizione, @NomeProcedura)";
   			return cmd;
		}
		#endregion
	
		//*** Insert
        public int Insert()
        {
			SqlCommand cmd = GetInsertCommand();
			return TnetSql.ExecuteNonQuery(cmd);
        }
        
		
		#region 	GetUpdateCommand
		/// <summary>
		/// Updates Descrizione and NomeProcedura for the row matched on Codice; the key itself
		/// cannot be changed this way.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
				SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = 
			"UPDATE AS_Solrilin_NomiProcedure SET" +
				" Descrizione = @Descrizione," +
				"NomeProcedura = @NomeProcedura" +
			" WHERE Codice = @Codice";
   			return cmd;
        }
		#endregion
		
		//*** Update
		public int Update()
		{
			SqlCommand cmd = GetUpdateCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
		
		//*** GetDeleteCommand
		public SqlCommand GetDeleteCommand()
		{
			// Builds only @Codice and skips Verifica.
			SqlCommand cmd = new SqlCommand();
				SqlParameter Param_0;
			if (this._Codice == null)
				Param_0 = new SqlParameter("@Codice",System.DBNull.Value);
			else
				Param_0 = new SqlParameter("@Codice",this._Codice);
			Param_0.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(Param_0);
			cmd.CommandText = "DELETE AS_Solrilin_NomiProcedure WHERE Codice = @Codice";
			return cmd;
		}
	
		//*** Delete
		public int Delete()
		{
			SqlCommand cmd = GetDeleteCommand();
			return TnetSql.ExecuteNonQuery(cmd);
		}
	
		//*** Save
		/// <summary>
		/// Esegue insert o update a seconda che Istance.IsNew = true o false
		/// </summary>
		public void Save()
		{
			// As in AS_Solrilin_Metadati, IsNew is not changed after Insert.
			if (IsNew)
				Insert();
			else
				Update();

		}

		//*** GetSaveCommand
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}

        private void Verifica()
		{
			// Codice allows at most two characters, so "01" passes and "001" throws; null or empty
			// values pass every check here.
			if (!string.IsNullOrEmpty(_Codice) && _Codice.Length > 2)
				throw new Exception("Campo Codice: la lunghezza eccede i 2 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 50)
				throw new Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_NomeProcedura) && _NomeProcedura.Length > 30)
				throw new Exception("Campo NomeProcedura: la lunghezza eccede i 30 caratteri consentiti");
		}
	}
	
	/// <summary>
	/// Rows plus the paging total filled in by AS_Solrilin_NomiProcedure.GetByDataReader.
	/// </summary>
	[Serializable]
	public class AS_Solrilin_NomiProcedure_Collection : List<AS_Solrilin_NomiProcedure>
    {
		private int _totaleRighePerPaginazione;
		/// <summary>
		/// questa property si popola solo ed esclusivamente se 
		/// viene effettuatata una query della collection impostando paginazione
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get
			{
				return _totaleRighePerPaginazione;
			}
            set
			{
				_totaleRighePerPaginazione = value;
			}
		}
	}
	
	/// <summary>
	/// Rappresenta una Query per la class AS_Solrilin_NomiProcedure
	/// </summary>
	public class AS_Solrilin_NomiProcedure_Query: EntityQuery
    {
        #region Costruttori
        /// <summary>
        /// Declares the three columns as VarChar, matching AddParameters, and routes results
        /// through AS_Solrilin_NomiProcedure.GetByDataReader.
        /// </summary>
        public AS_Solrilin_NomiProcedure_Query()
            :base()
        {
        // query base
            select = "SELECT * FROM (SELECT * FROM AS_Solrilin_NomiProcedure) AS AS_Solrilin_NomiProcedure";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_Solrilin_NomiProcedure) AS AS_Solrilin_NomiProcedure";
        // fine query base

        // set tipi colonne
			EntityQuery_ColumnSqlDbType SqlDbTypes = new EntityQuery_ColumnSqlDbType();
			SqlDbTypes.Add("Codice", SqlDbType.VarChar); // 0
			SqlDbTypes.Add("Descrizione", SqlDbType.VarChar); // 1
			SqlDbTypes.Add("NomeProcedura", SqlDbType.VarChar); // 2
			ColumnCollectionSqldbtype = SqlDbTypes;
        // fine set tipi colonne


        }
        #endregion

        #region GetCollection
        public AS_Solrilin_NomiProcedure_Collection GetCollection()
        {
            return AS_Solrilin_NomiProcedure.GetByDataReader(this.GetSqlCommand());
        }
        #endregion

        #region GetCollectionPaged
        /// <summary>
        /// Paged variant of GetCollection; numPagina may be null.
        /// </summary>
        public AS_Solrilin_NomiProcedure_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return AS_Solrilin_NomiProcedure.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
        #endregion

    }
    

	public class AS_Solrilin_Parametri_Validation
	{
    }
}
