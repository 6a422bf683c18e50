/*
 * Maps rows of the FileNonVisibiliVisualizzatore table, a key with a description and an extension,
 * to objects and back. Reads go through GetByDataReader and GetByReaderRow. Writes use
 * parameterized commands built from the fields after Verifica checks string lengths. The insert
 * writes the key from the object itself, so no generated id is read back. IsNew picks insert or
 * update in Save and GetSaveCommand, and GetByEsten finds a row by a lower-cased, trimmed
 * extension.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using DB;

namespace DB
{
	//--VALIDATION
	public class FileNonVisibiliVisualizzatore_Validation
	{
		public FileNonVisibiliVisualizzatore_Validation()
		{
		}
	}

	public class FileNonVisibiliVisualizzatore : EntityGeneric
	{
		private System.Nullable<int> _ID_FileNonVisibiliVisualizzatore;
		private System.String _Descrizione;
		private System.String _Estensione;
		private bool _IsNew;
		public struct Columns
		{
			public const string ID_FileNonVisibiliVisualizzatore = "ID_FileNonVisibiliVisualizzatore";
			public const string Descrizione = "Descrizione";
			public const string Estensione = "Estensione";
		}
		public System.Nullable<int> ID_FileNonVisibiliVisualizzatore
		{
			get{return _ID_FileNonVisibiliVisualizzatore;}
			set{_ID_FileNonVisibiliVisualizzatore = value;}
		}
		public System.String Descrizione
		{
			get{return _Descrizione;}
			set{_Descrizione = value;}
		}
		public System.String Estensione
		{
			get{return _Estensione;}
			set{_Estensione = value;}
		}
		
		/// <summary>
		/// A null key reads as 0, because Convert.ToInt32 maps the boxed null to 0.
		/// </summary>
		public int NN_ID_FileNonVisibiliVisualizzatore
		{
		   get
		   {
				try
				{
					return Convert.ToInt32(this._ID_FileNonVisibiliVisualizzatore);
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
		/// Only IsNew is set here. All fields start null, and GetByReaderRow leaves a field null
		/// when its column is NULL.
		/// </summary>
		public FileNonVisibiliVisualizzatore()
		{
			this._IsNew=true;
		}
		
		
		private static FileNonVisibiliVisualizzatore GetByReaderRow(SqlDataReader rd)
		{
		  FileNonVisibiliVisualizzatore result = new FileNonVisibiliVisualizzatore();
		  if ( rd["ID_FileNonVisibiliVisualizzatore"] != System.DBNull.Value ) result.ID_FileNonVisibiliVisualizzatore = Convert.ToInt32(rd["ID_FileNonVisibiliVisualizzatore"]);
		  if ( rd["Descrizione"] != System.DBNull.Value ) result.Descrizione = Convert.ToString(rd["Descrizione"]);
		  if ( rd["Estensione"] != System.DBNull.Value ) result.Estensione = Convert.ToString(rd["Estensione"]);
		  // Loaded rows are marked as not new, so Save updates them.
		  result._IsNew=false;
		  return result;
	}
		
		public static FileNonVisibiliVisualizzatore_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM FileNonVisibiliVisualizzatore "));
		}	
		public static FileNonVisibiliVisualizzatore_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// ColsOrder is checked by VerificaOrdinamento before it is placed in the ORDER BY
			// text; a value that fails the check throws ArgumentException.
			return GetByDataReader(new SqlCommand("SELECT * FROM FileNonVisibiliVisualizzatore ORDER BY "+VerificaOrdinamento(ColsOrder)+" "));
		}	
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM FileNonVisibiliVisualizzatore");
		}	

		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM FileNonVisibiliVisualizzatore ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}	

		private static string VerificaOrdinamento(string ColsOrder)
		{
			// A null value passes through unchanged. Any other value must match the pattern
			// case-insensitively or ArgumentException is thrown.
			if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido");
			return ColsOrder;
		}


		public static FileNonVisibiliVisualizzatore_Collection GetByDataReader(SqlCommand cmd)
		{
			FileNonVisibiliVisualizzatore_Collection collection = new FileNonVisibiliVisualizzatore_Collection();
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
                            // Only the first row is checked. If totaleRigheQuery is missing or not
                            // an int, the error is swallowed and the total stays 0.
                            collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch (Exception)
                        {
                        }
					}
					collection.Add(GetByReaderRow(rd));
				}
				// No rows gives an empty collection, which GetByPk and GetByEsten detect through
				// Count.
				return collection;
			}
			catch (SqlException SqlExc)
			{
				// Rethrown as a plain Exception with the same message and the original exception
				// as InnerException.
				throw new Exception(SqlExc.Message, SqlExc);
			}
			catch (Exception Exc)
			{
				throw new Exception(Exc.Message, Exc);
			}
			finally
			{
				// Runs whether the read succeeded or failed, closing the reader and then closing
				// and disposing the connection.
				if (rd != null && !rd.IsClosed) rd.Close();
				cn.Close();
				cn.Dispose();
			}
		}

		public static FileNonVisibiliVisualizzatore GetByPk(object par_ID_FileNonVisibiliVisualizzatore)
		{
			FileNonVisibiliVisualizzatore_Query myQuery = new FileNonVisibiliVisualizzatore_Query();
			myQuery.AddWhereUguale("ID_FileNonVisibiliVisualizzatore", par_ID_FileNonVisibiliVisualizzatore);

			FileNonVisibiliVisualizzatore_Collection myCollection;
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
			// The key parameter is always added, because the insert writes it explicitly and the
			// update and delete commands use it in WHERE.
			if (!this._ID_FileNonVisibiliVisualizzatore.HasValue)
				param = new SqlParameter("@ID_FileNonVisibiliVisualizzatore", DBNull.Value);
			else
				param = new SqlParameter("@ID_FileNonVisibiliVisualizzatore", this._ID_FileNonVisibiliVisualizzatore);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			if (this._Descrizione == null)
				param = new SqlParameter("@Descrizione", DBNull.Value);
			else
				param = new SqlParameter("@Descrizione", this._Descrizione);
			
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			if (this._Estensione == null)
				param = new SqlParameter("@Estensione", DBNull.Value);
			else
				param = new SqlParameter("@Estensione", this._Estensione);
			
			param.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(param);

			
		}

		/// <summary>
		/// Ritorna un SqlCommand che effettua l'inserimento in tabella del record attuale.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
		    Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// The key column is in the insert list, so its value comes from the object; a null key
			// is sent as DBNull.Value.
			cmd.CommandText = "INSERT INTO FileNonVisibiliVisualizzatore(ID_FileNonVisibiliVisualizzatore, Descrizione, Estensione) VALUES (@ID_FileNonVisibiliVisualizzatore, @Descrizione, @Estensione)";
			return cmd;
		}
		/// <summary>
		/// Effettua l'inserimento in tabella del record attuale.
		/// </summary>
		public int Insert()
		{
			// Returns the int from TnetSql.ExecuteNonQuery, not a key, and leaves IsNew unchanged.
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		/// <summary>
		/// Ritorna un SqlCommand che effettua l'aggiornamento in tabella del record attuale.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Description and extension are both overwritten, and a null field sets its column to
			// NULL.
			cmd.CommandText = "UPDATE FileNonVisibiliVisualizzatore SET Descrizione = @Descrizione,Estensione = @Estensione WHERE ID_FileNonVisibiliVisualizzatore = @ID_FileNonVisibiliVisualizzatore";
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
			// Only the key parameter is added; no length check runs before a delete.
			SqlCommand cmd = new SqlCommand();
			SqlParameter param;
			if (!this._ID_FileNonVisibiliVisualizzatore.HasValue)
				param = new SqlParameter("@ID_FileNonVisibiliVisualizzatore", DBNull.Value);
			else
				param = new SqlParameter("@ID_FileNonVisibiliVisualizzatore", this._ID_FileNonVisibiliVisualizzatore);
			
			param.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(param);

			cmd.CommandText = "DELETE FileNonVisibiliVisualizzatore WHERE ID_FileNonVisibiliVisualizzatore = @ID_FileNonVisibiliVisualizzatore";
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
			// IsNew is not cleared after Insert, so calling Save again on the same object runs
			// another Insert.
			if (this.IsNew)
				this.Insert();
			else
				this.Update();
		}
		/// <summary>
		/// Ritorna l'opportuno SqlCommand per inserimento o aggiornamento in base alla proprietà IsNew.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			// Builds the command without running it; the object's state is left as it is.
			if (this.IsNew)
				return this.GetInsertCommand();
			else
				return this.GetUpdateCommand();
		}
		private void Verifica()
		{
			// Null or empty strings are skipped. An Estensione of 11 characters throws, while 10
			// passes; Descrizione is limited to 50.
			if (!string.IsNullOrEmpty(this._Descrizione) && this._Descrizione.Length > 50)
				throw new Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(this._Estensione) && this._Estensione.Length > 10)
				throw new Exception("Campo Estensione: la lunghezza eccede i 10 caratteri consentiti");
		}
		
		public static int GetLength(string campo)
		{
			// Same limits as Verifica. Any other name, compared case-sensitively, returns -1.
			if (campo == "Descrizione") return 50;
			if (campo == "Estensione") return 10;
			return -1;
		}
		
		//IMPLEMENTAZIONE METODI PERSONALIZZABILI
		public static FileNonVisibiliVisualizzatore GetByEsten(string par_Estensione)
		{
			// Lower-cased and trimmed before the lookup, so " .PDF " searches for ".pdf"; a null
			// argument throws NullReferenceException at this line.
			par_Estensione = par_Estensione.ToLower().Trim();
			FileNonVisibiliVisualizzatore_Query myQuery = new FileNonVisibiliVisualizzatore_Query();			
			myQuery.AddWhereUguale("Estensione", par_Estensione);

			FileNonVisibiliVisualizzatore_Collection myCollection;
			myCollection = myQuery.GetCollection();
			// Returns the first match, or null when no row has that extension.
			if ( myCollection.Count > 0 )
				return myCollection[0];
			else
				return null;
		}

	}
}
