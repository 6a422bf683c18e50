/*
 * Maps rows of the Acquisizione_ValoriCorrenti table to objects and back, with each row identified
 * by the pair CodiceProfilo plus Utente. Reads go through GetByDataReader, which opens its own
 * connection, turns each row into an object with GetByReaderRow and gathers them in an
 * Acquisizione_ValoriCorrenti_Collection; GetByPk reaches it through
 * Acquisizione_ValoriCorrenti_Query. Writes build parameterized SqlCommands through AddParameters,
 * after the length checks in Verifica, and pass them to TnetSql.ExecuteNonQuery. The IsNew flag
 * decides whether Save inserts or updates. It is true after the constructor and false after
 * loading from a reader.
 */
using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace DB
{
	public class Acquisizione_ValoriCorrenti: EntityGeneric
	{
		
			
		/// <summary>
		/// First half of the row key. It is used with Utente in the WHERE clauses of GetByPk,
		/// update and delete. The constructor leaves it null, so a new object must have it set
		/// before Insert.
		/// </summary>
		private System.Nullable<System.Int16> _CodiceProfilo;
		
		public System.Nullable<System.Int16> CodiceProfilo
		{
			get
			{
				return this._CodiceProfilo;
			}
		
			set
			{
				this._CodiceProfilo = value;
		} 
		}
			
		private string _Utente;
		
		public string Utente
		{
			get
			{
				return this._Utente;
			}
		
			set
			{
				this._Utente = value;
		} 
		}
			
		private System.Nullable<System.Int16> _TipoAcquisizione;
		
		public System.Nullable<System.Int16> TipoAcquisizione
		{
			get
			{
				return this._TipoAcquisizione;
			}
		
			set
			{
				this._TipoAcquisizione = value;
		} 
		}
			
		private System.Nullable<System.Int16> _Alimentazione;
		
		public System.Nullable<System.Int16> Alimentazione
		{
			get
			{
				return this._Alimentazione;
			}
		
			set
			{
				this._Alimentazione = value;
		} 
		}
			
		private System.Nullable<System.Int16> _TipoImmagine;
		
		public System.Nullable<System.Int16> TipoImmagine
		{
			get
			{
				return this._TipoImmagine;
			}
		
			set
			{
				this._TipoImmagine = value;
		} 
		}
			
		private System.Nullable<System.Int32> _Luminosita;
		
		public System.Nullable<System.Int32> Luminosita
		{
			get
			{
				return this._Luminosita;
			}
		
			set
			{
				this._Luminosita = value;
		} 
		}
			
		private System.Nullable<System.Int32> _Contrasto;
		
		public System.Nullable<System.Int32> Contrasto
		{
			get
			{
				return this._Contrasto;
			}
		
			set
			{
				this._Contrasto = value;
		} 
		}
			
		private System.Nullable<System.Int16> _Risoluzione;
		
		public System.Nullable<System.Int16> Risoluzione
		{
			get
			{
				return this._Risoluzione;
			}
		
			set
			{
				this._Risoluzione = value;
		} 
		}
			
		private string _FormatoPagina;
		
		public string FormatoPagina
		{
			get
			{
				return this._FormatoPagina;
			}
		
			set
			{
				this._FormatoPagina = value;
		} 
		}
			
		private string _Deskew;
		
		public string Deskew
		{
			get
			{
				return this._Deskew;
			}
		
			set
			{
				this._Deskew = value;
		} 
		}
			
		private string _Duplex;
		
		public string Duplex
		{
			get
			{
				return this._Duplex;
			}
		
			set
			{
				this._Duplex = value;
		} 
		}
			
		private string _EliminaPagineBianche;
		
		public string EliminaPagineBianche
		{
			get
			{
				return this._EliminaPagineBianche;
			}
		
			set
			{
				this._EliminaPagineBianche = value;
		} 
		}
		
		/// <summary>
		/// Non-nullable view of _CodiceProfilo. A null value is boxed to a null object, and
		/// Convert.ToInt16 of a null object returns 0. So both a null field and any conversion
		/// failure read as 0, and 0 cannot be told apart from an unset value. The other NN_
		/// properties below follow the same rule.
		/// </summary>
		public short NN_CodiceProfilo
		{
			get
			{
				try
				{
					return Convert.ToInt16(_CodiceProfilo);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		public short NN_TipoAcquisizione
		{
			get
			{
				try
				{
					return Convert.ToInt16(_TipoAcquisizione);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		public short NN_Alimentazione
		{
			get
			{
				try
				{
					return Convert.ToInt16(_Alimentazione);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		public short NN_TipoImmagine
		{
			get
			{
				try
				{
					return Convert.ToInt16(_TipoImmagine);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		public int NN_Luminosita
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Luminosita);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		public int NN_Contrasto
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Contrasto);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		public short NN_Risoluzione
		{
			get
			{
				try
				{
					return Convert.ToInt16(_Risoluzione);
				}
				catch
				{
					return 0;
				}
			}
		}
		
		/// <summary>
		/// True for an object built by the constructor and false for one built by GetByReaderRow.
		/// Save and GetSaveCommand branch on it, and nothing in this class sets it back to false
		/// after an insert.
		/// </summary>
		private bool _IsNew;
		
		public bool IsNew
		{
			get
			{
				return this._IsNew;
			}
			
			set
			{
				this._IsNew = value;
			}
		}
		
		/// <summary>
		/// Column names used both as SQL identifiers and, with an "@" prefix, as parameter names.
		/// Renaming a constant changes both the SQL text and the parameter it binds to.
		/// </summary>
		public struct Columns
		{
										
			public const string CodiceProfilo = "CodiceProfilo";
						
			public const string Utente = "Utente";
						
			public const string TipoAcquisizione = "TipoAcquisizione";
						
			public const string Alimentazione = "Alimentazione";
						
			public const string TipoImmagine = "TipoImmagine";
						
			public const string Luminosita = "Luminosita";
						
			public const string Contrasto = "Contrasto";
						
			public const string Risoluzione = "Risoluzione";
						
			public const string FormatoPagina = "FormatoPagina";
						
			public const string Deskew = "Deskew";
						
			public const string Duplex = "Duplex";
						
			public const string EliminaPagineBianche = "EliminaPagineBianche";
			
		} 
		#region Costruttori
		
		/// <summary>
		/// Defaults for a new row. Both key fields stay null. The numeric settings start at 0,
		/// Risoluzione at 200 and FormatoPagina at "A4". The three one-character flags start as
		/// "S", "N" and "S", which fit the length of 1 that Verifica allows.
		/// </summary>
		public Acquisizione_ValoriCorrenti()
		{
			this.IsNew = true;
						
			_TipoAcquisizione = 0;
						
			_Alimentazione = 0;
						
			_TipoImmagine = 0;
						
			_Luminosita = 0;
						
			_Contrasto = 0;
						
			_Risoluzione = 200;
						
			_FormatoPagina = "A4";
						
			_Deskew = "S";
						
			_Duplex = "N";
						
			_EliminaPagineBianche = "S";
		}
		
		#endregion Costruttori
							
		#region GetByReaderRow	
		
		/// <summary>
		/// Builds one object from the reader's current row. Starting from the constructor means a
		/// DBNull column keeps its default rather than becoming null. For example, a NULL
		/// Risoluzione loads as 200 and a NULL Duplex loads as "N". Every column is looked up by
		/// name, so the reader's result set must contain all twelve columns. SqlDataReader throws
		/// IndexOutOfRangeException for a missing name.
		/// </summary>
		static Acquisizione_ValoriCorrenti GetByReaderRow(SqlDataReader rd)
		{
			Acquisizione_ValoriCorrenti res = new Acquisizione_ValoriCorrenti();
						
			if (rd["CodiceProfilo"] != System.DBNull.Value)
			{					
				res.CodiceProfilo = System.Convert.ToInt16(rd["CodiceProfilo"]);
			}

			if (rd["Utente"] != System.DBNull.Value)
			{					
				res.Utente = System.Convert.ToString(rd["Utente"]);
			}

			if (rd["TipoAcquisizione"] != System.DBNull.Value)
			{					
				res.TipoAcquisizione = System.Convert.ToInt16(rd["TipoAcquisizione"]);
			}

			if (rd["Alimentazione"] != System.DBNull.Value)
			{					
				res.Alimentazione = System.Convert.ToInt16(rd["Alimentazione"]);
			}

			if (rd["TipoImmagine"] != System.DBNull.Value)
			{					
				res.TipoImmagine = System.Convert.ToInt16(rd["TipoImmagine"]);
			}

			if (rd["Luminosita"] != System.DBNull.Value)
			{					
				res.Luminosita = System.Convert.ToInt32(rd["Luminosita"]);
			}

			if (rd["Contrasto"] != System.DBNull.Value)
			{					
				res.Contrasto = System.Convert.ToInt32(rd["Contrasto"]);
			}

			if (rd["Risoluzione"] != System.DBNull.Value)
			{					
				res.Risoluzione = System.Convert.ToInt16(rd["Risoluzione"]);
			}

			if (rd["FormatoPagina"] != System.DBNull.Value)
			{					
				res.FormatoPagina = System.Convert.ToString(rd["FormatoPagina"]);
			}

			if (rd["Deskew"] != System.DBNull.Value)
			{					
				res.Deskew = System.Convert.ToString(rd["Deskew"]);
			}

			if (rd["Duplex"] != System.DBNull.Value)
			{					
				res.Duplex = System.Convert.ToString(rd["Duplex"]);
			}

			if (rd["EliminaPagineBianche"] != System.DBNull.Value)
			{					
				res.EliminaPagineBianche = System.Convert.ToString(rd["EliminaPagineBianche"]);
			}

			
			// Marks the loaded object as existing, so a later Save issues an UPDATE instead of an
			// INSERT.
			res.IsNew = false;
			return res;
		}
		
		#endregion GetByReaderRow
			
		#region GetCollection
		/// <summary>
		/// Loads every row of the table with no filter and no ordering.
		/// </summary>
		public static Acquisizione_ValoriCorrenti_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Acquisizione_ValoriCorrenti "));
		}
		
		/// <summary>
		/// ColsOrder is appended directly to the SQL text, so it first passes through
		/// VerificaOrdinamento.
		/// </summary>
		public static Acquisizione_ValoriCorrenti_Collection GetAllCollection_Ord(string ColsOrder)
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Acquisizione_ValoriCorrenti ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}
		
		#endregion GetCollection
		
		#region GetAsDatatable
		
		/// <summary>
		/// Same query as GetAllCollection, but returned as a DataTable from TnetSql instead of
		/// typed objects.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM Acquisizione_ValoriCorrenti");
		}
		
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM Acquisizione_ValoriCorrenti ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Gate for text that is concatenated into an ORDER BY clause. Non-empty input must match
		/// the TnetSql.ORDINAMENTO_COLONNE_O_VUOTO pattern without regard to case, or an
		/// ArgumentException is thrown before any query runs.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Null or empty input skips the regex and is returned unchanged.
			if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
			{
				throw new ArgumentException("Ordinamento non valido", "ColsOrder");
			}
			return ColsOrder;
		}

		#endregion
		
		#region GetByDataReader		
		
		/// <summary>
		/// Runs any SELECT whose rows carry this table's columns and returns them as a collection.
		/// An empty result gives an empty collection with TotaleRighePerPaginazione left at 0. The
		/// caller's command is bound to a new connection made from TnetSql.ConnectionString, which
		/// is closed and disposed here. The caller therefore must not supply or reuse its own
		/// connection.
		/// </summary>
		public static Acquisizione_ValoriCorrenti_Collection GetByDataReader(SqlCommand cmd)
		{
			Acquisizione_ValoriCorrenti_Collection col = new Acquisizione_ValoriCorrenti_Collection();
			
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;
			
			cmd.Connection = conn;
			
			conn.Open();
			
			// Leggo il numero complessivo dei risultati impaginati
			bool firstRead = true;
			
			try
			{
				rd = cmd.ExecuteReader();
				
				while (rd.Read())
				{
					// Leggo il numero complessivo dei risultati impaginati
					if (firstRead)
					{
						// Only the first row is checked for the paging total, because the value is
						// taken once per result.
						firstRead = false;
						try
						{
							// Reads the overall row count that a paged query adds as column
							// totaleRigheQuery. If the column is absent or is not an int, the
							// exception is swallowed and the total stays 0.
							col.TotaleRighePerPaginazione =(int)rd["totaleRigheQuery"];
						}
						catch
						{
							// Manca la colonna con il totale record per la paginazione
						}
					}
					
					col.Add(GetByReaderRow(rd));
				}
			}
			catch (System.Data.SqlClient.SqlException ex)
			{
				// Both handlers rethrow a plain Exception with the same message and the original
				// as InnerException. A caller catching SqlException must look at InnerException.
				throw new Exception(ex.Message, ex);
			}
			catch (Exception ex)
			{
				throw new Exception(ex.Message, ex);
			}
			finally
			{	
				// The finally block runs on success and on error, so the reader and the connection
				// are released whether or not rows were read.
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
			
			return col;
		}
		
		#endregion GetByDataReader
				
				
		#region GetByPk
		
		/// <summary>
		/// Looks up one row by its key pair through the query class. Null is returned when no row
		/// matches. If several rows match, the first one the reader returns is kept.
		/// </summary>
		public static Acquisizione_ValoriCorrenti GetByPk(object par_CodiceProfilo, object par_Utente)
		{
			Acquisizione_ValoriCorrenti_Query q = new Acquisizione_ValoriCorrenti_Query();
			
			q.AddWhereUguale(Columns.CodiceProfilo, par_CodiceProfilo);
			q.AddWhereUguale(Columns.Utente, par_Utente);
						
			Acquisizione_ValoriCorrenti_Collection col = q.GetCollection();
			
			if (col.Count > 0)
			{
				return col[0];
			}
			else
			{
				return null;
			}
		}
		
		#endregion GetByPk
		
		#region Insert, Update, e Delete
		
		/// <summary>
		/// Adds all twelve column parameters, in Columns order, with SQL types that match the map
		/// in Acquisizione_ValoriCorrenti_Query. The INSERT and UPDATE text both rely on every one
		/// of these names being present.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter prm_CodiceProfilo;
			// A null field is sent as DBNull.Value, since SqlParameter needs DBNull rather than
			// null to send a SQL NULL. The same pattern repeats for each field below.
			if (this._CodiceProfilo == null)
			{
				prm_CodiceProfilo = new SqlParameter("@CodiceProfilo", System.DBNull.Value);
			}
			else
			{
				prm_CodiceProfilo = new SqlParameter("@CodiceProfilo", this._CodiceProfilo);
			}
			prm_CodiceProfilo.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_CodiceProfilo);
						
			SqlParameter prm_Utente;
			if (this._Utente == null)
			{
				prm_Utente = new SqlParameter("@Utente", System.DBNull.Value);
			}
			else
			{
				prm_Utente = new SqlParameter("@Utente", this._Utente);
			}
			prm_Utente.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(prm_Utente);
						
			SqlParameter prm_TipoAcquisizione;
			if (this._TipoAcquisizione == null)
			{
				prm_TipoAcquisizione = new SqlParameter("@TipoAcquisizione", System.DBNull.Value);
			}
			else
			{
				prm_TipoAcquisizione = new SqlParameter("@TipoAcquisizione", this._TipoAcquisizione);
			}
			prm_TipoAcquisizione.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_TipoAcquisizione);
						
			SqlParameter prm_Alimentazione;
			if (this._Alimentazione == null)
			{
				prm_Alimentazione = new SqlParameter("@Alimentazione", System.DBNull.Value);
			}
			else
			{
				prm_Alimentazione = new SqlParameter("@Alimentazione", this._Alimentazione);
			}
			prm_Alimentazione.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_Alimentazione);
						
			SqlParameter prm_TipoImmagine;
			if (this._TipoImmagine == null)
			{
				prm_TipoImmagine = new SqlParameter("@TipoImmagine", System.DBNull.Value);
			}
			else
			{
				prm_TipoImmagine = new SqlParameter("@TipoImmagine", this._TipoImmagine);
			}
			prm_TipoImmagine.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_TipoImmagine);
						
			SqlParameter prm_Luminosita;
			if (this._Luminosita == null)
			{
				prm_Luminosita = new SqlParameter("@Luminosita", System.DBNull.Value);
			}
			else
			{
				prm_Luminosita = new SqlParameter("@Luminosita", this._Luminosita);
			}
			prm_Luminosita.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_Luminosita);
						
			SqlParameter prm_Contrasto;
			if (this._Contrasto == null)
			{
				prm_Contrasto = new SqlParameter("@Contrasto", System.DBNull.Value);
			}
			else
			{
				prm_Contrasto = new SqlParameter("@Contrasto", this._Contrasto);
			}
			prm_Contrasto.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(prm_Contrasto);
						
			SqlParameter prm_Risoluzione;
			if (this._Risoluzione == null)
			{
				prm_Risoluzione = new SqlParameter("@Risoluzione", System.DBNull.Value);
			}
			else
			{
				prm_Risoluzione = new SqlParameter("@Risoluzione", this._Risoluzione);
			}
			prm_Risoluzione.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_Risoluzione);
						
			SqlParameter prm_FormatoPagina;
			if (this._FormatoPagina == null)
			{
				prm_FormatoPagina = new SqlParameter("@FormatoPagina", System.DBNull.Value);
			}
			else
			{
				prm_FormatoPagina = new SqlParameter("@FormatoPagina", this._FormatoPagina);
			}
			prm_FormatoPagina.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(prm_FormatoPagina);
						
			SqlParameter prm_Deskew;
			if (this._Deskew == null)
			{
				prm_Deskew = new SqlParameter("@Deskew", System.DBNull.Value);
			}
			else
			{
				prm_Deskew = new SqlParameter("@Deskew", this._Deskew);
			}
			prm_Deskew.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(prm_Deskew);
						
			SqlParameter prm_Duplex;
			if (this._Duplex == null)
			{
				prm_Duplex = new SqlParameter("@Duplex", System.DBNull.Value);
			}
			else
			{
				prm_Duplex = new SqlParameter("@Duplex", this._Duplex);
			}
			prm_Duplex.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(prm_Duplex);
						
			SqlParameter prm_EliminaPagineBianche;
			if (this._EliminaPagineBianche == null)
			{
				prm_EliminaPagineBianche = new SqlParameter("@EliminaPagineBianche", System.DBNull.Value);
			}
			else
			{
				prm_EliminaPagineBianche = new SqlParameter("@EliminaPagineBianche", this._EliminaPagineBianche);
			}
			prm_EliminaPagineBianche.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(prm_EliminaPagineBianche);
						
		}
		
		#region Insert		
			
		/// <summary>
		/// Returns the INSERT without running it; Insert passes it to TnetSql.ExecuteNonQuery. The
		/// command has no connection of its own.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetInsertCommand()
		{
			// Length checks run first, so an oversized string throws before any SQL is built.
			this.Verifica();
			
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			
			AddParameters(cmd);
			
			// The column list and the VALUES list must stay in the same order. Each @name
			// placeholder matches a parameter from AddParameters.
			cmd.CommandText = "INSERT INTO Acquisizione_ValoriCorrenti(" +
				Columns.CodiceProfilo + ", " +
				Columns.Utente + ", " +
				Columns.TipoAcquisizione + ", " +
				Columns.Alimentazione + ", " +
				Columns.TipoImmagine + ", " +
				Columns.Luminosita + ", " +
				Columns.Contrasto + ", " +
				Columns.Risoluzione + ", " +
				Columns.FormatoPagina + ", " +
				Columns.Deskew + ", " +
				Columns.Duplex + ", " +
				Columns.EliminaPagineBianche + ") " +
				" VALUES (" +					
				"@" + Columns.CodiceProfilo + ", " +
				"@" + Columns.Utente + ", " +
				"@" + Columns.TipoAcquisizione + ", " +
				"@" + Columns.Alimentazione + ", " +
				"@" + Columns.TipoImmagine + ", " +
				"@" + Columns.Luminosita + ", " +
				"@" + Columns.Contrasto + ", " +
				"@" + Columns.Risoluzione + ", " +
				"@" + Columns.FormatoPagina + ", " +
				"@" + Columns.Deskew + ", " +
				"@" + Columns.Duplex + ", " +
				"@" + Columns.EliminaPagineBianche + ") ";
			
			return cmd;
		}
		
		
		/// <summary>
		/// Returns what TnetSql.ExecuteNonQuery returns for the INSERT. IsNew is left as it is.
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		#endregion Insert
		
		#region Update
			
		
		/// <summary>
		/// Builds the UPDATE. It sets the ten non-key columns and matches the row on CodiceProfilo
		/// and Utente. If a loaded object's key fields have been changed, the update targets the
		/// row with the new key, not the one that was read.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetUpdateCommand()
		{
			this.Verifica();
			
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			
			AddParameters(cmd);
			
			// The key parameters from AddParameters are used only in the WHERE clause. The ten SET
			// items are joined by commas, with none after the last one before WHERE.
			cmd.CommandText = "UPDATE Acquisizione_ValoriCorrenti SET " +
			
				Columns.TipoAcquisizione + " = @" + Columns.TipoAcquisizione + "," +
				Columns.Alimentazione + " = @" + Columns.Alimentazione + "," +
				Columns.TipoImmagine + " = @" + Columns.TipoImmagine + "," +
				Columns.Luminosita + " = @" + Columns.Luminosita + "," +
				Columns.Contrasto + " = @" + Columns.Contrasto + "," +
				Columns.Risoluzione + " = @" + Columns.Risoluzione + "," +
				Columns.FormatoPagina + " = @" + Columns.FormatoPagina + "," +
				Columns.Deskew + " = @" + Columns.Deskew + "," +
				Columns.Duplex + " = @" + Columns.Duplex + "," +
				Columns.EliminaPagineBianche + " = @" + Columns.EliminaPagineBianche + 
				
				" WHERE " +
				Columns.CodiceProfilo + " = @" + Columns.CodiceProfilo +
				" AND " +
				Columns.Utente + " = @" + Columns.Utente;
			
			return cmd;
		}
		

		/// <summary>
		/// Returns what TnetSql.ExecuteNonQuery returns for the UPDATE.
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		#endregion Update
		
		#region Delete
		
		/// <summary>
		/// Builds a DELETE that binds only the two key parameters. Verifica is not called, since no
		/// column is written. A null key is sent as DBNull. Under SQL Server's default ANSI_NULLS
		/// setting, an "= NULL" comparison matches no row.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommand()
		{
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
			
			SqlParameter prm_CodiceProfilo;
			if (this._CodiceProfilo == null)
			{
				prm_CodiceProfilo = new SqlParameter("@CodiceProfilo", System.DBNull.Value);
			}
			else
			{
				prm_CodiceProfilo = new SqlParameter("@CodiceProfilo", this._CodiceProfilo);
			}
			prm_CodiceProfilo.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(prm_CodiceProfilo);
						
			SqlParameter prm_Utente;
			if (this._Utente == null)
			{
				prm_Utente = new SqlParameter("@Utente", System.DBNull.Value);
			}
			else
			{
				prm_Utente = new SqlParameter("@Utente", this._Utente);
			}
			prm_Utente.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(prm_Utente);
						
			// Matches on both parts of the key, so at most the single row for this profile and
			// user is removed.
			cmd.CommandText = "DELETE Acquisizione_ValoriCorrenti" +
				" WHERE " + 					
					Columns.CodiceProfilo + " = @" + Columns.CodiceProfilo +
					" AND " +
					Columns.Utente + " = @" + Columns.Utente;
			
			return cmd;
		}			
		
		/// <summary>
		/// Returns what TnetSql.ExecuteNonQuery returns for the DELETE.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion Delete
		
		
		/// <summary>
		/// Calls Insert when IsNew is true and Update otherwise. Because IsNew is not reset here,
		/// calling Save a second time on a new object runs Insert again.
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
		/// Same branch as Save, but returns the command without executing it.
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetSaveCommand()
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
		/// Checks string lengths only; null or empty strings pass. Limits are 50 for Utente, 30 for
		/// FormatoPagina, and 1 each for Deskew, Duplex and EliminaPagineBianche. For example,
		/// Duplex = "SN" has length 2 and throws. Numeric fields and null keys are not checked.
		/// </summary>
		private void Verifica()
		{
			if (!string.IsNullOrEmpty(this._Utente))
			{
				if (this._Utente.Length > 50)
				{
					throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(this._FormatoPagina))
			{
				if (this._FormatoPagina.Length > 30)
				{
					throw new Exception("Campo FormatoPagina: la lunghezza eccede i 30 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(this._Deskew))
			{
				if (this._Deskew.Length > 1)
				{
					throw new Exception("Campo Deskew: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(this._Duplex))
			{
				if (this._Duplex.Length > 1)
				{
					throw new Exception("Campo Duplex: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
			if (!string.IsNullOrEmpty(this._EliminaPagineBianche))
			{
				if (this._EliminaPagineBianche.Length > 1)
				{
					throw new Exception("Campo EliminaPagineBianche: la lunghezza eccede i 1 caratteri consentiti");
				}
			}
		}
		#endregion Insert, Update, e Delete
		
		
		#region Funzioni Aggiuntive
		
		/*INIZIO BLOCCO PERSONALIZZATO - COMPILAZIONE MANUALE*/

		
		


		#region Delete

		/// <summary>
		/// Restituisce il comando SQL per la cancellazione delle righe in base all'utente
		/// </summary>
		public System.Data.SqlClient.SqlCommand GetDeleteCommandByUtente()
		{
			// Binds only @Utente, so CodiceProfilo plays no part in this command.
			System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

			SqlParameter prm_Utente;
			if (this._Utente == null)
			{
				prm_Utente = new SqlParameter("@Utente", System.DBNull.Value);
			}
			else
			{
				prm_Utente = new SqlParameter("@Utente", this._Utente);
			}
			prm_Utente.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(prm_Utente);

			// Matches on Utente alone, which removes that user's rows for every CodiceProfilo, not
			// just this object's row.
			cmd.CommandText = "DELETE Acquisizione_ValoriCorrenti" +
				" WHERE " +
					Columns.Utente + " = @" + Columns.Utente;

			return cmd;
		}

		/// <summary>
		/// Elimina le righe dal database in base all'utente
		/// </summary>
		public int DeleteByUtente()
		{
			// Runs GetDeleteCommandByUtente through TnetSql.ExecuteNonQuery and returns its
			// result.
			return TnetSql.ExecuteNonQuery(GetDeleteCommandByUtente());
		}

		#endregion Delete


		/*FINE BLOCCO PERSONALIZZATO - COMPILAZIONE MANUALE*/
		
		#endregion Funzioni Aggiuntive
		
	} 
		#region Acquisizione_ValoriCorrenti_Collection
	
	/// <summary>
	/// List of loaded rows plus the overall row count for paging. The count is filled by
	/// GetByDataReader only when the query returns a totaleRigheQuery column; otherwise it stays 0.
	/// </summary>
	[Serializable()]
	public class Acquisizione_ValoriCorrenti_Collection: List<Acquisizione_ValoriCorrenti>
	{
		private int _totaleRighePerPaginazione;
		
		public int TotaleRighePerPaginazione
		{
			get
			{
				return this._totaleRighePerPaginazione;
			}
			
			set
			{
				this._totaleRighePerPaginazione = value;
			}
		}
		
		public Acquisizione_ValoriCorrenti_Collection() : base()
		{
		}
	}
	
	#endregion Acquisizione_ValoriCorrenti_Collection
}
