/*
 * Maps one row of the FE_Provider table to an object and carries the reads and writes for it.
 * Reads build a SqlCommand, either from fixed SELECT text or from FE_Provider_Query, and pass it
 * to GetByDataReader. That method opens its own connection, turns each row into an FE_Provider
 * through GetByReaderRow, and closes the reader and connection before returning. Writes use
 * AddParameters plus INSERT or UPDATE text, after Verifica has checked the string lengths. Save
 * chooses between insert and update by IsNew, which is true for a new object and false once the
 * object has been read or inserted through Save.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Has only a default constructor and carries no state.
	/// </summary>
	public class FE_Provider_Validation
	{
		public FE_Provider_Validation() {}
	}

	public class FE_Provider : EntityGeneric
	{
		/// <summary>
		/// Column names as constants. They match the names used in the SQL text and in the reader
		/// lookups below.
		/// </summary>
		public struct Columns
		{ 
		public const string Codice = "Codice"  ;
		public const string Descrizione = "Descrizione"  ;
		public const string flServizioFirma = "flServizioFirma"  ;
		public const string flServizioInvio = "flServizioInvio"  ;
		public const string flServizioRicezione = "flServizioRicezione"  ;
		public const string classe = "classe"  ; }

		#region [ Campi  ]

		/// <summary>
		/// The key column. When null it is sent as DBNull on insert, update and delete.
		/// </summary>
		private int? _Codice;
		private string _Descrizione;
		/// <summary>
		/// This and the next two flag fields are limited by Verifica to at most one character.
		/// </summary>
		private string _flServizioFirma;
		private string _flServizioInvio;
		private string _flServizioRicezione;
		private string _classe;
		/// <summary>
		/// Set true by the constructor. It is set false by GetByReaderRow, and by Save after a
		/// successful Insert.
		/// </summary>
		private bool _IsNew;
		public int?  Codice
		{
			get { return _Codice; }
			set { _Codice = value; }
		}

		public string  Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}

		public string  flServizioFirma
		{
			get { return _flServizioFirma; }
			set { _flServizioFirma = value; }
		}

		public string  flServizioInvio
		{
			get { return _flServizioInvio; }
			set { _flServizioInvio = value; }
		}

		public string  flServizioRicezione
		{
			get { return _flServizioRicezione; }
			set { _flServizioRicezione = value; }
		}

		public string  classe
		{
			get { return _classe; }
			set { _classe = value; }
		}
		
		/// <summary>
		/// Returns Codice as a plain int. Convert.ToInt32 on a null object returns 0, so Codice 7
		/// gives 7 and Codice null gives 0. A missing key therefore can't be told apart from a key
		/// of 0.
		/// </summary>
		public int NN_Codice
		{
			get 
			{
				try 
				{
					return Convert.ToInt32(_Codice);
				}
				catch 
				{
					return 0;
				}
			}
		}
		
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		#endregion
		
		public FE_Provider()
		{
			_IsNew = true;
		} 

		#region [ GetByReaderRow, GetAllCollection, GetByDataReader]

		//	Build an object from the data reader.  Assumption is that the reader contains
		//	all the fields necessary to build the object and that it has been Read() 
		//	(e.g. reader["MyField"]
		private static FE_Provider GetByReaderRow(SqlDataReader rd)
		{
			// Each of the six columns is read by name, so a reader that lacks one of them throws,
			// and GetByDataReader wraps that error. A NULL column leaves the matching property at
			// null.
			FE_Provider rec = new FE_Provider();

			if (rd["Codice"] != DBNull.Value)
			{
				rec.Codice = Convert.ToInt32(rd["Codice"]);
			}
			
			if (rd["Descrizione"] != DBNull.Value)
			{
				rec.Descrizione = Convert.ToString(rd["Descrizione"]);
			}
			
			if (rd["flServizioFirma"] != DBNull.Value)
			{
				rec.flServizioFirma = Convert.ToString(rd["flServizioFirma"]);
			}
			
			if (rd["flServizioInvio"] != DBNull.Value)
			{
				rec.flServizioInvio = Convert.ToString(rd["flServizioInvio"]);
			}
			
			if (rd["flServizioRicezione"] != DBNull.Value)
			{
				rec.flServizioRicezione = Convert.ToString(rd["flServizioRicezione"]);
			}
			
			if (rd["classe"] != DBNull.Value)
			{
				rec.classe = Convert.ToString(rd["classe"]);
			}
			
			// Marks the object as already stored, so a later Save on it issues an UPDATE.
			rec.IsNew = false;
			return rec;
		}


		public static FE_Provider_Collection GetAllCollection()
		{
			const string sqlSelect = "SELECT * FROM FE_Provider " ;
			return GetByDataReader(new SqlCommand(sqlSelect));
		}
		
		/// <summary>
		/// ColsOrder is joined into the SQL text instead of being passed as a parameter, so it goes
		/// through VerificaOrdinamento first. That method throws ArgumentException for a value its
		/// pattern rejects.
		/// </summary>
		public static FE_Provider_Collection GetAllCollection_Ord ( string ColsOrder )
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM FE_Provider ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		/// <summary>
		/// Returns raw rows as a DataTable through TnetSql instead of FE_Provider objects, so IsNew
		/// plays no part here.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			const string sqlSelect = "SELECT * FROM FE_Provider";
			return TnetSql.ExecuteReader(sqlSelect);
		}
		
		public static DataTable GetAllDatatable_Ord ( string ColsOrder )
		{
			return TnetSql.ExecuteReader("SELECT * FROM FE_Provider ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		// Ammette nell'ordinamento solo nomi di colonna, parentesi quadre, punti, virgole e spazi
		private static string VerificaOrdinamento(string colsOrder)
		{
			// A null or empty value skips the check and is returned unchanged. Any other value
			// must match the pattern in TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, with case ignored.
			if (!string.IsNullOrEmpty(colsOrder) && !Regex.IsMatch(colsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			return colsOrder;
		}

		public static FE_Provider_Collection GetByDataReader(SqlCommand cmd)
		{
			FE_Provider_Collection recs = new FE_Provider_Collection();

			// A new connection is made on every call and the command is bound to it, so any
			// connection the caller had set on cmd is replaced.
			SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			cmd.Connection = cn;
			cn.Open();
			// Con il paginatore viene restituito anche il totale delle righe dela query forzata.
			// Se nella collection viene aggiunta la proprietà di classe TotaleRighePerPaginazione
			// e se questa ha un valore e' stato fatta la query forzata
			bool IsFirst = true;
			try
			{
				rd = cmd.ExecuteReader();

				while (rd.Read())
				{
					if (IsFirst)
					{
						// FALSE DA LASCIARE ASSOLUTAMENTE
						IsFirst = false;

						try 
						{
							// The cast needs the column to exist and to hold an int. For a query
							// without totaleRigheQuery it throws, the empty catch drops the error,
							// and TotaleRighePerPaginazione stays 0. Because it runs only on the
							// first row, a result of N rows tries it just once.
							recs.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"];
						}
						catch 
						{

						}
					}
					recs.Add(GetByReaderRow(rd));
				}
			}
			catch  (SqlException e)
			{
				// Both catch blocks rethrow with the same message and keep the first error as
				// InnerException. The finally block still closes the reader and connection.
				throw new Exception(e.Message, e);
			}
			catch  (Exception e)
			{
				throw new Exception(e.Message, e);
			}
			finally
			{
				// The reader is closed before the connection, and the connection is closed and
				// disposed whether or not reading succeeded.
				if (rd != null && !rd.IsClosed) rd.Close();
				cn.Close();
				cn.Dispose();
			}
            
			return recs;
		}
		#endregion

		#region [ GetByPk ]


		/// <summary>
		/// Filters on Codice through FE_Provider_Query and returns the first row, or null when no
		/// row matches. If several rows share the value, the first one read is returned.
		/// </summary>
		public static FE_Provider GetByPk(object par_Codice)
		{
			FE_Provider_Query q = new FE_Provider_Query();
			q.AddWhereUguale ("Codice", par_Codice) ;
			FE_Provider_Collection coll = q.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}

		#endregion

		#region [ GetInsertCommand, GetUpdateCommand, GetDeleteCommand ]
 
		private void AddParameters(SqlCommand  cmd)
		{
			SqlParameter prmCodice;
			if (_Codice == null)
			{
				prmCodice = new SqlParameter("@Codice", DBNull.Value);
			}
			else
			{
				prmCodice = new SqlParameter("@Codice", _Codice);
			}
			prmCodice.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prmCodice);
			
			SqlParameter prmDescrizione;
			if (_Descrizione == null)
			{
				prmDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
			}
			else
			{
				prmDescrizione = new SqlParameter("@Descrizione", _Descrizione);
			}
			prmDescrizione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prmDescrizione);
			
			SqlParameter prmflServizioFirma;
			if (_flServizioFirma == null)
			{
				prmflServizioFirma = new SqlParameter("@flServizioFirma", DBNull.Value);
			}
			else
			{
				prmflServizioFirma = new SqlParameter("@flServizioFirma", _flServizioFirma);
			}
			prmflServizioFirma.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prmflServizioFirma);
			
			SqlParameter prmflServizioInvio;
			if (_flServizioInvio == null)
			{
				prmflServizioInvio = new SqlParameter("@flServizioInvio", DBNull.Value);
			}
			else
			{
				prmflServizioInvio = new SqlParameter("@flServizioInvio", _flServizioInvio);
			}
			prmflServizioInvio.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prmflServizioInvio);
			
			SqlParameter prmflServizioRicezione;
			if (_flServizioRicezione == null)
			{
				prmflServizioRicezione = new SqlParameter("@flServizioRicezione", DBNull.Value);
			}
			else
			{
				prmflServizioRicezione = new SqlParameter("@flServizioRicezione", _flServizioRicezione);
			}
			prmflServizioRicezione.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prmflServizioRicezione);
			
			SqlParameter prmclasse;
			if (_classe == null)
			{
				prmclasse = new SqlParameter("@classe", DBNull.Value);
			}
			else
			{
				prmclasse = new SqlParameter("@classe", _classe);
			}
			prmclasse.SqlDbType = SqlDbType.NVarChar;
			cmd.Parameters.Add(prmclasse);
		}

		/// <summary>
		/// Verifica runs first, so an over-long string throws before any command is built. Codice
		/// is written as the object holds it, with null sent as DBNull.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();

			this.AddParameters(cmd);

			cmd.CommandText = "INSERT INTO FE_Provider(Codice, Descrizione, flServizioFirma, flServizioInvio, flServizioRicezione, classe) VALUES (@Codice, @Descrizione, @flServizioFirma, @flServizioInvio, @flServizioRicezione, @classe)";

			return cmd;
		}
		
		/// <summary>
		/// Returns the count given by TnetSql.ExecuteNonQuery. IsNew is left unchanged here and is
		/// changed only in Save.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
		}
		
		/// <summary>
		/// The row to change is found by Codice, and the other five columns are all overwritten,
		/// null ones included.
		/// </summary>
		public SqlCommand GetUpdateCommand() {
			Verifica();
			SqlCommand cmd = new SqlCommand();

			this.AddParameters(cmd);

			cmd.CommandText = "UPDATE FE_Provider SET Descrizione = @Descrizione,flServizioFirma = @flServizioFirma,flServizioInvio = @flServizioInvio,flServizioRicezione = @flServizioRicezione,classe = @classe WHERE Codice = @Codice" ;
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
		}

		/// <summary>
		/// Verifica is not called here, since only Codice is sent.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();

			SqlParameter prmCodice;
			if (_Codice == null)
			{
				prmCodice = new SqlParameter("@Codice", DBNull.Value);
			}
			else
			{
				prmCodice = new SqlParameter("@Codice", _Codice);
			}
			prmCodice.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prmCodice);

			cmd.CommandText = "DELETE FE_Provider WHERE Codice = @Codice";

			return cmd;
		}
		
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
		}

		/// <summary>
		/// If Insert throws, the line that clears IsNew never runs, so the next Save tries to
		/// insert again.
		/// </summary>
		public void Save()
		{
			if (this.IsNew ) 
			{
				Insert();
				this.IsNew = false;
			}
			else
			{
				Update();
			}
		}

		/// <summary>
		/// Builds the command without running it and without changing IsNew. A caller that runs an
		/// insert command from here must set IsNew to false itself, or the next Save inserts again.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (this.IsNew ) return GetInsertCommand();
			return GetUpdateCommand();
		}

		#endregion
		/// <summary>
		/// These limits match the values in GetLength, so change the two together. Null and empty
		/// strings pass. For example, a Descrizione of 51 characters throws, while one of 50
		/// passes.
		/// </summary>
		private void Verifica()
		{ 
			if (!string.IsNullOrEmpty(this._Descrizione) && this._Descrizione.Length >50 )  
				throw new Exception ("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti")  ;
			if (!string.IsNullOrEmpty(this._flServizioFirma) && this._flServizioFirma.Length >1 )  
				throw new Exception ("Campo flServizioFirma: la lunghezza eccede i 1 caratteri consentiti")  ;
			if (!string.IsNullOrEmpty(this._flServizioInvio) && this._flServizioInvio.Length >1 )  
				throw new Exception ("Campo flServizioInvio: la lunghezza eccede i 1 caratteri consentiti")  ;
			if (!string.IsNullOrEmpty(this._flServizioRicezione) && this._flServizioRicezione.Length >1 )  
				throw new Exception ("Campo flServizioRicezione: la lunghezza eccede i 1 caratteri consentiti")  ;
			if (!string.IsNullOrEmpty(this._classe) && this._classe.Length >250 )  
				throw new Exception ("Campo classe: la lunghezza eccede i 250 caratteri consentiti")  ;
		} 		
		// Ritorna la dimensione di un campo stringa
		public static int  GetLength(string campo)
		{ 
			// The comparison is exact and case-sensitive. Codice, and any name not listed, gives
			// -1.
			if (campo =="Descrizione") 
				return 50 ;
			if (campo =="flServizioFirma") 
				return 1 ;
			if (campo =="flServizioInvio") 
				return 1 ;
			if (campo =="flServizioRicezione") 
				return 1 ;
			if (campo =="classe") 
				return 250 ;
			return -1;
		} 		
		#region [ GetByDescrizione ]
		/// <summary>
		/// Works like GetByPk but filters on Descrizione. When several rows match, the first one
		/// read is returned, and null is returned when none match.
		/// </summary>
		public static FE_Provider GetByDescrizione(object par_Descrizione)
		{
			FE_Provider_Query q = new FE_Provider_Query();
			q.AddWhereUguale ("Descrizione", par_Descrizione) ;
			FE_Provider_Collection coll = q.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			else
				return null;
		}
		

		#endregion
	}

	#region [ Classe FE_Provider_Collection ]
	/// <summary>
	/// Classe di tipo Collection per la gestione della tabella FE_Provider.
	/// </summary>
	[Serializable]
	public class FE_Provider_Collection : List<FE_Provider>
	{
		/// <summary>
		/// Total row count of a paged read. It is set by GetByDataReader from totaleRigheQuery on
		/// the first row, and stays 0 otherwise.
		/// </summary>
		private int _totaleRighePerPaginazione;
		public FE_Provider_Collection() {}
		public int TotaleRighePerPaginazione
		{
			get { return this._totaleRighePerPaginazione; }
			set { this._totaleRighePerPaginazione = value; }
		}
	} 
	#endregion 
}
