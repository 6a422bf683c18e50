/*
 * Maps rows of the FE_TipoDocumento table to objects and back. Reads turn each SqlDataReader row
 * into an instance through GetByReaderRow, and writes build parameterized SqlCommands from the
 * instance's fields. Every collection read ends in GetByDataReader, which opens and closes its own
 * connection; this holds for a raw command, a whole-table select and an FE_TipoDocumento_Query.
 * The IsNew flag picks the insert or update path in Save and GetSaveCommand. It starts true in the
 * constructor and turns false once a row is loaded or Save inserts. Insert and update commands run
 * Verifica first, so over-long strings are rejected before any SQL is built.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using DB;

namespace DB
{
	public class FE_TipoDocumento : EntityGeneric
	{
		/// <summary>
		/// Key value. It stays null on a new object and is filled either from the reader or from
		/// the identity that Insert returns during Save. The update and delete commands use it in
		/// their WHERE clause.
		/// </summary>
		private System.Nullable<int> _idTipoDocumento;
		private System.String _Serie;
		private System.String _CodFE;
		private System.Nullable<int> _CodiceCategoria;
		private System.Nullable<int> _NumCampoDocData;
		private System.Nullable<int> _NumCampoDocNum;
		private System.Nullable<int> _NumCampoDocTipo;
		private System.Nullable<int> _NumCampoDocCliente;
		private System.Nullable<int> _NumCampoDocClienteRagioneSociale;
		private System.Nullable<int> _NumCampoDocSerie;
		private System.String _idCartellaDocEasy;
		private bool _IsNew;
		/// <summary>
		/// Column-name constants. GetByReaderRow, AddParameters and the query type's column map
		/// spell the same names as literals, so a renamed column has to be changed in each of those
		/// places too.
		/// </summary>
		public struct Columns
		{
			public const string idTipoDocumento = "idTipoDocumento";
			public const string Serie = "Serie";
			public const string CodFE = "CodFE";
			public const string CodiceCategoria = "CodiceCategoria";
			public const string NumCampoDocData = "NumCampoDocData";
			public const string NumCampoDocNum = "NumCampoDocNum";
			public const string NumCampoDocTipo = "NumCampoDocTipo";
			public const string NumCampoDocCliente = "NumCampoDocCliente";
			public const string NumCampoDocClienteRagioneSociale = "NumCampoDocClienteRagioneSociale";
			public const string NumCampoDocSerie = "NumCampoDocSerie";
			public const string idCartellaDocEasy = "idCartellaDocEasy";
		}
		public System.Nullable<int> idTipoDocumento
		{
			get{return _idTipoDocumento;}
			set{_idTipoDocumento = value;}
		}
		public System.String Serie
		{
			get{return _Serie;}
			set{_Serie = value;}
		}
		public System.String CodFE
		{
			get{return _CodFE;}
			set{_CodFE = value;}
		}
		public System.Nullable<int> CodiceCategoria
		{
			get{return _CodiceCategoria;}
			set{_CodiceCategoria = value;}
		}
		public System.Nullable<int> NumCampoDocData
		{
			get{return _NumCampoDocData;}
			set{_NumCampoDocData = value;}
		}
		public System.Nullable<int> NumCampoDocNum
		{
			get{return _NumCampoDocNum;}
			set{_NumCampoDocNum = value;}
		}
		public System.Nullable<int> NumCampoDocTipo
		{
			get{return _NumCampoDocTipo;}
			set{_NumCampoDocTipo = value;}
		}
		public System.Nullable<int> NumCampoDocCliente
		{
			get{return _NumCampoDocCliente;}
			set{_NumCampoDocCliente = value;}
		}
		public System.Nullable<int> NumCampoDocClienteRagioneSociale
		{
			get{return _NumCampoDocClienteRagioneSociale;}
			set{_NumCampoDocClienteRagioneSociale = value;}
		}
		public System.Nullable<int> NumCampoDocSerie
		{
			get{return _NumCampoDocSerie;}
			set{_NumCampoDocSerie = value;}
		}
		public System.String idCartellaDocEasy
		{
			get{return _idCartellaDocEasy;}
			set{_idCartellaDocEasy = value;}
		}
		
		/// <summary>
		/// Non-nullable view of the key. A null field boxes to a null reference, which
		/// Convert.ToInt32 turns into 0, so an unsaved object reads as 0 here; the other NN_
		/// properties follow the same rule.
		/// </summary>
		public int NN_idTipoDocumento
		{
		   get
		   {
				try
				{
					return Convert.ToInt32(this._idTipoDocumento);
				}
				catch (Exception)
				{
					return 0;
				}
		   }
		}
		/// <summary>
		/// Gives 0 for the constructor default and for an explicit null. A NULL column also gives
		/// 0, because GetByReaderRow leaves the default in place.
		/// </summary>
		public int NN_CodiceCategoria
		{
		   get
		   {
				try
				{
					return Convert.ToInt32(this._CodiceCategoria);
				}
				catch (Exception)
				{
					return 0;
				}
		   }
		}
		public int NN_NumCampoDocData
		{
		   get
		   {
				try
				{
					return Convert.ToInt32(this._NumCampoDocData);
				}
				catch (Exception)
				{
					return 0;
				}
		   }
		}
		public int NN_NumCampoDocNum
		{
		   get
		   {
				try
				{
					return Convert.ToInt32(this._NumCampoDocNum);
				}
				catch (Exception)
				{
					return 0;
				}
		   }
		}
		public int NN_NumCampoDocTipo
		{
		   get
		   {
				try
				{
					return Convert.ToInt32(this._NumCampoDocTipo);
				}
				catch (Exception)
				{
					return 0;
				}
		   }
		}
		public int NN_NumCampoDocCliente
		{
		   get
		   {
				try
				{
					return Convert.ToInt32(this._NumCampoDocCliente);
				}
				catch (Exception)
				{
					return 0;
				}
		   }
		}
		public int NN_NumCampoDocClienteRagioneSociale
		{
		   get
		   {
				try
				{
					return Convert.ToInt32(this._NumCampoDocClienteRagioneSociale);
				}
				catch (Exception)
				{
					return 0;
				}
		   }
		}
		public int NN_NumCampoDocSerie
		{
		   get
		   {
				try
				{
					return Convert.ToInt32(this._NumCampoDocSerie);
				}
				catch (Exception)
				{
					return 0;
				}
		   }
		}
		public bool IsNew
		{
			get {return _IsNew;}
			set {_IsNew = value;}
		}
		/// <summary>
		/// These defaults also shape loaded objects, because GetByReaderRow only overwrites a field
		/// when its column is not NULL. A NULL Serie gives "*", a NULL CodFE or idCartellaDocEasy
		/// gives "", a NULL CodiceCategoria gives 0, and the NumCampoDoc fields stay null.
		/// </summary>
		public FE_TipoDocumento()
		{
			this._IsNew=true;
			// The "*" Serie is the value that GetByCodiceTipoDocSerieNoAsperisco filters out.
			this._Serie="*";
			this._CodFE="";
			this._CodiceCategoria=0;
			this._idCartellaDocEasy="";
		}
		/// <summary>
		/// Ritorna un FE_TipoDocumento con le proprietà valorizzate in base alla riga attuale del SqlDataReader.
		/// </summary>
		private static FE_TipoDocumento GetByReaderRow(SqlDataReader rd)
		{
		  // Columns are read by name, so the command's result set must contain every column listed
		  // here. A missing one makes the reader's indexer throw, and GetByDataReader wraps and
		  // rethrows that error.
		  FE_TipoDocumento result = new FE_TipoDocumento();
		  if ( rd["idTipoDocumento"] != System.DBNull.Value ) result.idTipoDocumento = Convert.ToInt32(rd["idTipoDocumento"]);
		  if ( rd["Serie"] != System.DBNull.Value ) result.Serie = Convert.ToString(rd["Serie"]);
		  if ( rd["CodFE"] != System.DBNull.Value ) result.CodFE = Convert.ToString(rd["CodFE"]);
		  if ( rd["CodiceCategoria"] != System.DBNull.Value ) result.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
		  if ( rd["NumCampoDocData"] != System.DBNull.Value ) result.NumCampoDocData = Convert.ToInt32(rd["NumCampoDocData"]);
		  if ( rd["NumCampoDocNum"] != System.DBNull.Value ) result.NumCampoDocNum = Convert.ToInt32(rd["NumCampoDocNum"]);
		  if ( rd["NumCampoDocTipo"] != System.DBNull.Value ) result.NumCampoDocTipo = Convert.ToInt32(rd["NumCampoDocTipo"]);
		  if ( rd["NumCampoDocCliente"] != System.DBNull.Value ) result.NumCampoDocCliente = Convert.ToInt32(rd["NumCampoDocCliente"]);
		  if ( rd["NumCampoDocClienteRagioneSociale"] != System.DBNull.Value ) result.NumCampoDocClienteRagioneSociale = Convert.ToInt32(rd["NumCampoDocClienteRagioneSociale"]);
		  if ( rd["NumCampoDocSerie"] != System.DBNull.Value ) result.NumCampoDocSerie = Convert.ToInt32(rd["NumCampoDocSerie"]);
		  if ( rd["idCartellaDocEasy"] != System.DBNull.Value ) result.idCartellaDocEasy = Convert.ToString(rd["idCartellaDocEasy"]);
		  // Marks the object as loaded, so a later Save issues an UPDATE keyed on the id just
		  // read.
		  result._IsNew=false;
		  return result;
	}
		/// <summary>
		/// Ritorna una FE_TipoDocumento_Collection contenente tutti i record della tabella.
		/// </summary>
		public static FE_TipoDocumento_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_TipoDocumento "));
		}	
		/// <summary>
		/// Ritorna una FE_TipoDocumento_Collection contenente tutti i record della tabella ordinati in base alla stringa ColsOrder.
		/// </summary>
		public static FE_TipoDocumento_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is concatenated into the SQL text rather than sent as a parameter, so it
			// goes through VerificaOrdinamento first. A value that fails the check throws
			// ArgumentException before any connection is opened.
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_TipoDocumento ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}	

		/// <summary>
		/// Ritorna una DataTable contenente tutti i record della tabella.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			// Bypasses GetByReaderRow, so neither the constructor defaults nor IsNew play any part
			// in this result.
			return TnetSql.ExecuteReader("SELECT * FROM FE_TipoDocumento");
		}	
		/// <summary>
		/// Ritorna una DataTable contenente tutti i record della tabella ordinati in base alla stringa ColsOrder.
		/// </summary>
     
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
			return TnetSql.ExecuteReader("SELECT * FROM FE_TipoDocumento ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}	

		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null ColsOrder is returned as it is. Any other value must match
			// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, tested case-insensitively, or an
			// ArgumentException is thrown.
			if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido");
			return ColsOrder;
		}


        /// <summary>
        /// Ritorna una FE_TipoDocumento_Collection contenente i record in base allo sql command impostato.
        /// </summary>
        public static FE_TipoDocumento_Collection GetByDataReader(SqlCommand cmd)
        {
			FE_TipoDocumento_Collection collection = new FE_TipoDocumento_Collection();
            // Each call creates its own connection and assigns it to the command, replacing any
            // connection the caller had set on cmd.
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
            bool firstTime = true;
			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					if (firstTime)
					{
						firstTime = false;
                        try
                        {
                            // Only the first row is checked for a totaleRigheQuery column. If the
                            // column is absent or not an int, the exception is swallowed and
                            // TotaleRighePerPaginazione stays 0.
                            collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch (Exception)
                        {
                        }
					}
					collection.Add(GetByReaderRow(rd));
				}
				// No rows gives an empty collection, not null; GetByPk and the other lookups rely
				// on Count to handle that case.
				return collection;
			}
			catch (SqlException SqlExc)
			{
				// Both handlers rethrow a plain Exception with the original message and the
				// original exception as InnerException, so callers cannot catch SqlException
				// directly from this method.
				throw new Exception(SqlExc.Message, SqlExc);
			}
			catch (Exception Exc)
			{
				throw new Exception(Exc.Message, Exc);
			}
			finally
			{
				// Runs on success and on failure alike: the reader is closed first, then the
				// connection is closed and disposed.
				if (rd != null && !rd.IsClosed) rd.Close();
				cn.Close();
				cn.Dispose();
			}
		}

		public static FE_TipoDocumento GetByPk(object par_idTipoDocumento)
		{
			// Adds an equality filter on the key and returns the first row, or null when none
			// matches. The argument is an object, so handling its type is left to AddWhereUguale.
			FE_TipoDocumento_Query myQuery = new FE_TipoDocumento_Query();
			myQuery.AddWhereUguale("idTipoDocumento", par_idTipoDocumento);

			FE_TipoDocumento_Collection myCollection;
			myCollection = myQuery.GetCollection();
			if ( myCollection.Count > 0 )
				return myCollection[0];
			else
				return null;
		}

		/// <summary>
		/// Crea e aggiunge i parametri a un SqlCommand.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter param;
			// Every parameter is added, @idTipoDocumento included, even though the insert text
			// does not use it. Null fields become DBNull.Value, and SqlDbType is set after
			// construction.
			if (!this._idTipoDocumento.HasValue)
				param = new SqlParameter("@idTipoDocumento", DBNull.Value);
			else
				param = new SqlParameter("@idTipoDocumento", this._idTipoDocumento);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (this._Serie == null)
				param = new SqlParameter("@Serie", DBNull.Value);
			else
				param = new SqlParameter("@Serie", this._Serie);
			
			// Serie is sent as VarChar while CodFE and idCartellaDocEasy use NVarChar, the same
			// types declared in FE_TipoDocumento_Query's column map.
			param.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(param);

			if (this._CodFE == null)
				param = new SqlParameter("@CodFE", DBNull.Value);
			else
				param = new SqlParameter("@CodFE", this._CodFE);
			
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (!this._CodiceCategoria.HasValue)
				param = new SqlParameter("@CodiceCategoria", DBNull.Value);
			else
				param = new SqlParameter("@CodiceCategoria", this._CodiceCategoria);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (!this._NumCampoDocData.HasValue)
				param = new SqlParameter("@NumCampoDocData", DBNull.Value);
			else
				param = new SqlParameter("@NumCampoDocData", this._NumCampoDocData);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (!this._NumCampoDocNum.HasValue)
				param = new SqlParameter("@NumCampoDocNum", DBNull.Value);
			else
				param = new SqlParameter("@NumCampoDocNum", this._NumCampoDocNum);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (!this._NumCampoDocTipo.HasValue)
				param = new SqlParameter("@NumCampoDocTipo", DBNull.Value);
			else
				param = new SqlParameter("@NumCampoDocTipo", this._NumCampoDocTipo);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (!this._NumCampoDocCliente.HasValue)
				param = new SqlParameter("@NumCampoDocCliente", DBNull.Value);
			else
				param = new SqlParameter("@NumCampoDocCliente", this._NumCampoDocCliente);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (!this._NumCampoDocClienteRagioneSociale.HasValue)
				param = new SqlParameter("@NumCampoDocClienteRagioneSociale", DBNull.Value);
			else
				param = new SqlParameter("@NumCampoDocClienteRagioneSociale", this._NumCampoDocClienteRagioneSociale);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (!this._NumCampoDocSerie.HasValue)
				param = new SqlParameter("@NumCampoDocSerie", DBNull.Value);
			else
				param = new SqlParameter("@NumCampoDocSerie", this._NumCampoDocSerie);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (this._idCartellaDocEasy == null)
				param = new SqlParameter("@idCartellaDocEasy", DBNull.Value);
			else
				param = new SqlParameter("@idCartellaDocEasy", this._idCartellaDocEasy);
			
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			
		}

		/// <summary>
		/// Ritorna un SqlCommand che effettua l'inserimento in tabella del record attuale.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
		    // Validation comes first, so a string that is too long throws before any parameter is
		    // built.
		    Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// idTipoDocumento is left out of the column list. The trailing SELECT @@IDENTITY makes
			// the batch return the new key as its scalar result.
			cmd.CommandText = "INSERT INTO FE_TipoDocumento(Serie, CodFE, CodiceCategoria, NumCampoDocData, NumCampoDocNum, NumCampoDocTipo, NumCampoDocCliente, NumCampoDocClienteRagioneSociale, NumCampoDocSerie, idCartellaDocEasy) VALUES (@Serie, @CodFE, @CodiceCategoria, @NumCampoDocData, @NumCampoDocNum, @NumCampoDocTipo, @NumCampoDocCliente, @NumCampoDocClienteRagioneSociale, @NumCampoDocSerie, @idCartellaDocEasy) SELECT @@IDENTITY ";
			return cmd;
		}
		/// <summary>
		/// Effettua l'inserimento in tabella del record attuale.
		/// </summary>
		public int Insert()
		{
			// The scalar is turned into a string and then into an int. For example, a numeric
			// identity of 42 becomes "42" and then 42.
			return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
		}
		/// <summary>
		/// Ritorna un SqlCommand che effettua l'aggiornamento in tabella del record attuale.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Every non-key column is overwritten, so a field left null sets its column to NULL;
			// the row to change is chosen by @idTipoDocumento.
			cmd.CommandText = "UPDATE FE_TipoDocumento SET Serie = @Serie,CodFE = @CodFE,CodiceCategoria = @CodiceCategoria,NumCampoDocData = @NumCampoDocData,NumCampoDocNum = @NumCampoDocNum,NumCampoDocTipo = @NumCampoDocTipo,NumCampoDocCliente = @NumCampoDocCliente,NumCampoDocClienteRagioneSociale = @NumCampoDocClienteRagioneSociale,NumCampoDocSerie = @NumCampoDocSerie,idCartellaDocEasy = @idCartellaDocEasy WHERE idTipoDocumento = @idTipoDocumento";
			return cmd;
		}
		/// <summary>
		/// Effettua l'aggiornamento in tabella del record attuale.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		/// <summary>
		/// Ritorna un SqlCommand che effettua la cancellazione in tabella del record attuale.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			// Needs neither Verifica nor AddParameters. Only the key parameter is added, set to
			// DBNull.Value when the id is null.
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			if (!this._idTipoDocumento.HasValue)
				param = new SqlParameter("@idTipoDocumento", DBNull.Value);
			else
				param = new SqlParameter("@idTipoDocumento", this._idTipoDocumento);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			cmd.CommandText = "DELETE FE_TipoDocumento WHERE idTipoDocumento = @idTipoDocumento";
			return cmd;
		}
		/// <summary>
		/// Effettua la cancellazione in tabella del record attuale.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		/// <summary>
		/// Deduce se è necessario effettuare un inserimento o aggiornamento e richiama il metodo opportuno.
		/// </summary>
		public void Save()
		{
			if (this.IsNew)
			{
				// Insert returns the new identity, so the object now carries its key, and clearing
				// the flag makes the next Save run an update.
				this._idTipoDocumento = this.Insert();
				this._IsNew = false;
			}
			else
				this.Update();
		}
		/// <summary>
		/// Ritorna l'opportuno SqlCommand per inserimento o aggiornamento in base alla proprietà IsNew.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			// Only builds the command and changes neither the id nor IsNew. After executing an
			// insert command from here, the caller still holds an object marked new with no key.
			if (this.IsNew)
				return this.GetInsertCommand();
			else
				return this.GetUpdateCommand();
		}
		private void Verifica()
		{
			// Null and empty strings skip the checks. The limits are 10 for Serie, 4 for CodFE and
			// 500 for idCartellaDocEasy; for example, a CodFE of "ABCDE" (5 characters) throws.
			if (!string.IsNullOrEmpty(this._Serie) && this._Serie.Length > 10)
				throw new Exception("Campo Serie: la lunghezza eccede i 10 caratteri consentiti");
			if (!string.IsNullOrEmpty(this._CodFE) && this._CodFE.Length > 4)
				throw new Exception("Campo CodFE: la lunghezza eccede i 4 caratteri consentiti");
			if (!string.IsNullOrEmpty(this._idCartellaDocEasy) && this._idCartellaDocEasy.Length > 500)
				throw new Exception("Campo idCartellaDocEasy: la lunghezza eccede i 500 caratteri consentiti");
		}
		
		/// <summary>
		/// Ritorna la lunghezza massima in caratteri del campo passato come parametro.
		/// </summary>
		public static int GetLength(string campo)
		{
			// Mirrors the limits in Verifica. Names are compared case-sensitively, so "serie" or
			// any numeric column returns -1.
			if (campo == "Serie") return 10;
			if (campo == "CodFE") return 4;
			if (campo == "idCartellaDocEasy") return 500;
			return -1;
		}
		
		//IMPLEMENTAZIONE METODI PERSONALIZZABILI
		public static FE_TipoDocumento GetByIdTipoDocumento(int param)
		{
			FE_TipoDocumento_Query myQuery = new FE_TipoDocumento_Query();			
			// Same lookup as GetByPk, with the id typed as int.
			myQuery.AddWhereUguale("idTipoDocumento", param);

			FE_TipoDocumento_Collection myCollection;
			myCollection = myQuery.GetCollection();
			if ( myCollection.Count > 0 )
				return myCollection[0];
			else
				return null;
		}
		public static FE_TipoDocumento GetByCodiceTipoDocSerie(string param, string param1)
		{
			FE_TipoDocumento_Query myQuery = new FE_TipoDocumento_Query();			
			// Both equality conditions are added to one query. The first row is returned when
			// several match, and null when none do.
			myQuery.AddWhereUguale("CodFE", param);
			myQuery.AddWhereUguale("Serie", param1);
			FE_TipoDocumento_Collection myCollection;
			myCollection = myQuery.GetCollection();
			if ( myCollection.Count > 0 )
				return myCollection[0];
			else
				return null;
			
		}
		public static FE_TipoDocumento_Collection GetByCodiceTipoDocSerieNoAsperisco(string param)
		{
			FE_TipoDocumento_Query myQuery = new FE_TipoDocumento_Query();			
			myQuery.AddWhereUguale("CodFE", param);
            // Excludes rows whose Serie is "*", the constructor default. The result is a
            // collection, empty rather than null when nothing matches.
            myQuery.AddWhereDiverso("Serie", "*");

			return myQuery.GetCollection();
			
		}

	}
}
