/*
 * Maps rows of the Outlook_Business_Default table, which pair a category code and an email type
 * with a business-object code, to objects and back. Each instance builds parameterised INSERT,
 * UPDATE and DELETE commands from its three fields, and Save or GetSaveCommand chooses insert or
 * update from IsNew, which the row readers clear for loaded rows. The static readers open their
 * own connection, turn each row into an object through GetByReaderRow or GetByReaderRowPers, and
 * fill a collection that can also carry a paging total. Salva replaces the stored set for one
 * category and type in a single transaction, and GetDefaultBusinessForCategoriaTipo lists every
 * business object marked selected or not for a category and type.
 */
using System;
using System.Data.SqlClient;
using System.Data;
using System.Collections.Generic;

namespace DB
{
	/// <summary>
	/// The three column values together identify a row: GetByPk, the UPDATE and the DELETE all
	/// match on all three.
	/// </summary>
	public class Outlook_Business_Default : EntityGeneric
	{
		public Outlook_Business_Default() : base()
		{
			// A new object starts with _IsNew true, so Save inserts it; GetByReaderRow and
			// GetByReaderRowPers set it to false for rows read from the database.
			_IsNew = true;
		}

		#region Columns Struct
		/// <summary>
		/// Column names as constants, used for query conditions in the Get methods and as the
		/// allowed list in VerificaOrdinamento.
		/// </summary>
		public struct Columns
		{
			public const string Codicecategoria = "Codicecategoria";
			public const string TipoEmail = "TipoEmail";
			public const string CodiceBusOggetti = "CodiceBusOggetti";
		}
		#endregion

		#region Private Fields
		private Nullable<int> _Codicecategoria;
		private string _TipoEmail;
		private string _CodiceBusOggetti;

		private bool _IsNew;
		#endregion

		#region Public Properties
		public Nullable<int> Codicecategoria
		{
			get
			{
				return _Codicecategoria;
			}

			set
			{
				_Codicecategoria = value;
			}
		}

		public string TipoEmail
		{
			get
			{
				return _TipoEmail;
			}

			set
			{
				_TipoEmail = value;
			}
		}

		public string CodiceBusOggetti
		{
			get
			{
				return _CodiceBusOggetti;
			}

			set
			{
				_CodiceBusOggetti = value;
			}
		}

		#endregion

		#region Nullable Properties
		/// <summary>
		/// When _Codicecategoria is null it is boxed as null, and Convert.ToInt32 returns 0 for it,
		/// so a missing category reads as 0. The catch also returns 0 on any other conversion
		/// failure.
		/// </summary>
		public int NN_Codicecategoria
		{
			get
			{
				try
				{
					return Convert.ToInt32(_Codicecategoria);
				}
				catch
				{
					return 0;
				}
			}
		}
		#endregion

		#region Write Only Properties
		/// <summary>
		/// Decides whether Save and GetSaveCommand insert (true) or update (false).
		/// </summary>
		public bool IsNew
		{
			get
			{
				return _IsNew;
			}

			set
			{
				_IsNew = value;
			}
		}

		#endregion

		#region Insert - Update - Delete

		#region Insert
		/// <summary>
		/// Verifica runs first, so an over-length TipoEmail or CodiceBusOggetti throws before any
		/// command is built or run.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO Outlook_Business_Default(Codicecategoria, TipoEmail, CodiceBusOggetti)" + 
				" VALUES (@Codicecategoria, @TipoEmail, @CodiceBusOggetti)";
			return cmd;
		}

		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		#endregion

		#region Update
		/// <summary>
		/// The parameters come from AddParameters, so the WHERE clause finds the row by the current
		/// values of all three fields.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "UPDATE Outlook_Business_Default SET Codicecategoria = @Codicecategoria " + 
				" WHERE Codicecategoria = @Codicecategoria AND TipoEmail = @TipoEmail AND CodiceBusOggetti = @CodiceBusOggetti";
			return cmd;
		}

		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		#endregion

		#region Delete
		/// <summary>
		/// The parameters are built inline here, with the same types as AddParameters and DBNull
		/// for null fields. Verifica is not called, so a row can be deleted even when a field
		/// exceeds the insert length limits.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			SqlCommand cmd = new SqlCommand();
			SqlParameter par_Codicecategoria;
			if (this.Codicecategoria == null)
			{
				par_Codicecategoria = new SqlParameter("@Codicecategoria", System.DBNull.Value);
			}
			else
			{
				par_Codicecategoria = new SqlParameter("@Codicecategoria", this.Codicecategoria);
			}
			par_Codicecategoria.SqlDbType =  System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_Codicecategoria);
			SqlParameter par_TipoEmail;
			if (this.TipoEmail == null)
			{
				par_TipoEmail = new SqlParameter("@TipoEmail", System.DBNull.Value);
			}
			else
			{
				par_TipoEmail = new SqlParameter("@TipoEmail", this.TipoEmail);
			}
			par_TipoEmail.SqlDbType =  System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_TipoEmail);
			SqlParameter par_CodiceBusOggetti;
			if (this.CodiceBusOggetti == null)
			{
				par_CodiceBusOggetti = new SqlParameter("@CodiceBusOggetti", System.DBNull.Value);
			}
			else
			{
				par_CodiceBusOggetti = new SqlParameter("@CodiceBusOggetti", this.CodiceBusOggetti);
			}
			par_CodiceBusOggetti.SqlDbType =  System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(par_CodiceBusOggetti);
			cmd.CommandText = "DELETE Outlook_Business_Default WHERE Codicecategoria = @Codicecategoria AND TipoEmail = @TipoEmail AND CodiceBusOggetti = @CodiceBusOggetti";

			return cmd;
		}

		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion

		#region Save
		/// <summary>
		/// The row counts returned by Insert or Update are discarded.
		/// </summary>
		public void Save()
		{
			if(IsNew)
			{
				this.Insert();
			}
			else
			{
				this.Update();
			}
		}

		/// <summary>
		/// Returns the command without running it, so callers can add it to a batch such as
		/// TnetSqlCommandCollection.
		/// </summary>
		public SqlCommand GetSaveCommand()
		{
			if (IsNew)
			{
				return GetInsertCommand();
			}

			return GetUpdateCommand();
		}
		#endregion

		#endregion
		
		#region private methods
		/// <summary>
		/// A column holding DBNull leaves its property null. All three columns must be present by
		/// name in the result, or the reader indexer throws.
		/// </summary>
		private static Outlook_Business_Default GetByReaderRow(SqlDataReader rd)
		{
			Outlook_Business_Default result = new Outlook_Business_Default();
			if ((rd["Codicecategoria"] != System.DBNull.Value))
			{
				result.Codicecategoria = Convert.ToInt32(rd["Codicecategoria"]);
			}
			if ((rd["TipoEmail"] != System.DBNull.Value))
			{
				result.TipoEmail = Convert.ToString(rd["TipoEmail"]);
			}
			if ((rd["CodiceBusOggetti"] != System.DBNull.Value))
			{
				result.CodiceBusOggetti = Convert.ToString(rd["CodiceBusOggetti"]);
			}
			// A loaded row already exists, so Save on it runs an update, not an insert.
			result._IsNew = false;
			return result;
		}
		#endregion

		#region Static Get methods
		public static Outlook_Business_Default_Collection GetAllCollection() 
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Outlook_Business_Default "));
		}
		/// <summary>
		/// ColsOrder is concatenated into the SQL text, so it first goes through
		/// VerificaOrdinamento, which throws on anything outside the allowed columns.
		/// </summary>
		public static Outlook_Business_Default_Collection GetAllCollection_Ord(string ColsOrder) 
		{
			return GetByDataReader(new SqlCommand("SELECT * FROM Outlook_Business_Default ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
		}

		public static DataTable GetAllDatatable() 
		{
			return TnetSql.ExecuteReader("SELECT * FROM Outlook_Business_Default");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder) 
		{
			return TnetSql.ExecuteReader("SELECT * FROM Outlook_Business_Default ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		}

		/// <summary>
		/// Accepts a comma-separated list in which each item is one column name, optionally in
		/// square brackets, followed by nothing or by ASC or DESC in any case. The name must be one
		/// of the three in Columns. For example, "TipoEmail desc, [CodiceBusOggetti]" passes, while
		/// "TipoEmail; DROP" splits into two tokens whose second is not ASC or DESC, and it throws.
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			// Null throws here. An empty string gives one empty item with no tokens, so it fails
			// the token check below and also throws.
			if (ColsOrder == null)
			{
				throw new ArgumentException("Ordinamento non valido");
			}
			foreach (string parte in ColsOrder.Split(','))
			{
				// Splitting on spaces and tabs with empty entries removed lets extra whitespace
				// through: "  TipoEmail   ASC " gives exactly two tokens.
				string[] token = parte.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
				bool valido = token.Length == 1 || (token.Length == 2 &&
					(string.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase)));
				if (valido)
				{
					string col = token[0];
					// The length check stops "[]" from becoming an empty name. Brackets are
					// removed only when both are present, so "[]" stays as it is and fails the
					// name match.
					if (col.Length > 2 && col.StartsWith("[") && col.EndsWith("]"))
					{
						col = col.Substring(1, col.Length - 2);
					}
					valido = string.Equals(col, Columns.Codicecategoria, StringComparison.OrdinalIgnoreCase)
						|| string.Equals(col, Columns.TipoEmail, StringComparison.OrdinalIgnoreCase)
						|| string.Equals(col, Columns.CodiceBusOggetti, StringComparison.OrdinalIgnoreCase);
				}
				if (!valido)
				{
					throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
				}
			}
			// The original string, not the parsed tokens, goes into the ORDER BY.
			return ColsOrder;
		}

		/// <summary>
		/// Any connection already set on cmd is replaced by a new one built from
		/// TnetSql.ConnectionString, which is closed and disposed in finally. Only the first row is
		/// checked for a totaleRigheQuery value.
		/// </summary>
		public static Outlook_Business_Default_Collection GetByDataReader(SqlCommand cmd)
		{
			Outlook_Business_Default_Collection result = new Outlook_Business_Default_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;

			cmd.Connection = conn;
			// Open is outside the try block, so a failure to open is thrown as it is, not wrapped,
			// and no reader exists yet.
			conn.Open();

			// fare attenzione ad avere nell'elenco il campo nomato "totaleRigheQuery" e farsi restituire dalla query 
			// tanti record quante sono le righe presenti nella tabella da cui si prendono i valori, senza condizioni di where
			// ovvero "SELECT ..., (SELECT count(*) FROM tabella) totaleRigheQuery FROM tabella "
			bool bLeggiTotaleRighe = true;

			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// se ho la colonna "totaleRigheQuery" vuol dire che sono in presenza di una paginazione quindi me lo riporto.
					if (bLeggiTotaleRighe)
					{
						// If totaleRigheQuery is missing, or is not a boxed int, the empty catch
						// swallows the error and the total stays 0; later rows are not checked.
						bLeggiTotaleRighe = false;
						try
						{
							result.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"];
						}
						catch
						{ }
					}
					
					result.Add(GetByReaderRow(rd));
				}
			}
			catch (SqlException exc)
			{
				// Both handlers throw a plain Exception with the same message and the original as
				// InnerException, so callers see an Exception, not a SqlException.
				throw new Exception(exc.Message, exc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				// rd is still null if ExecuteReader threw.
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
			return result;
		}

		/// <summary>
		/// Adds one equality condition per key column to the inherited query and returns the first
		/// match, or null when no row matches.
		/// </summary>
		public static Outlook_Business_Default GetByPk(object par_Codicecategoria, object par_TipoEmail, object par_CodiceBusOggetti)
		{
			Outlook_Business_Default_Query qry = new Outlook_Business_Default_Query();
			qry.AddWhereUguale(Columns.Codicecategoria, par_Codicecategoria);
			qry.AddWhereUguale(Columns.TipoEmail, par_TipoEmail);
			qry.AddWhereUguale(Columns.CodiceBusOggetti, par_CodiceBusOggetti);
			Outlook_Business_Default_Collection coll = qry.GetCollection();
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

		#region AddParameters
		/// <summary>
		/// Each parameter gets an explicit SqlDbType (Int, NVarChar, VarChar), and DBNull stands in
		/// for a null field.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			SqlParameter par_Codicecategoria;
			if (this.Codicecategoria == null)
			{
				par_Codicecategoria = new SqlParameter("@Codicecategoria", System.DBNull.Value);
			}
			else
			{
				par_Codicecategoria = new SqlParameter("@Codicecategoria", this.Codicecategoria);
			}
			par_Codicecategoria.SqlDbType =  System.Data.SqlDbType.Int;
			cmd.Parameters.Add(par_Codicecategoria);
			SqlParameter par_TipoEmail;
			if (this.TipoEmail == null)
			{
				par_TipoEmail = new SqlParameter("@TipoEmail", System.DBNull.Value);
			}
			else
			{
				par_TipoEmail = new SqlParameter("@TipoEmail", this.TipoEmail);
			}
			par_TipoEmail.SqlDbType =  System.Data.SqlDbType.NVarChar;
			cmd.Parameters.Add(par_TipoEmail);
			SqlParameter par_CodiceBusOggetti;
			if (this.CodiceBusOggetti == null)
			{
				par_CodiceBusOggetti = new SqlParameter("@CodiceBusOggetti", System.DBNull.Value);
			}
			else
			{
				par_CodiceBusOggetti = new SqlParameter("@CodiceBusOggetti", this.CodiceBusOggetti);
			}
			par_CodiceBusOggetti.SqlDbType =  System.Data.SqlDbType.VarChar;
			cmd.Parameters.Add(par_CodiceBusOggetti);
		}
		#endregion

		#region Validate
		/// <summary>
		/// TipoEmail may have at most 50 characters and CodiceBusOggetti at most 16, the same
		/// values GetLength reports; null passes. For example, a 17-character CodiceBusOggetti
		/// throws.
		/// </summary>
		private void Verifica()
		{
			if (_TipoEmail != null && _TipoEmail.Length > 50)
			{
				throw new Exception("Campo TipoEmail: la lunghezza eccede i 50 caratteri consentiti");
			}
			if (_CodiceBusOggetti != null && _CodiceBusOggetti.Length > 16)
			{
				throw new Exception("Campo CodiceBusOggetti: la lunghezza eccede i 16 caratteri consentiti");
			}

		}
		#endregion
		
		#region Lunghezze Campi
		/// <summary>
		/// Matches the name exactly and with case. Any other name, including Codicecategoria,
		/// returns -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if (campo == "TipoEmail") { return 50; }
			if (campo == "CodiceBusOggetti") { return 16; }
			
			return -1;
		}
		#endregion

		#region proprietà aggiuntive
		/// <summary>
		/// Set only by GetByReaderRowPers from the custom query; not written by the insert, update
		/// or delete commands.
		/// </summary>
		public string Selezionato { get; set; }
		public string Descrizione { get; set; }
		#endregion

		#region Custom Methods
	
		#region ======================== Select
	
		/// <summary>
		/// Returns null, not an empty collection, when no row matches; Salva checks for that null.
		/// </summary>
		public static Outlook_Business_Default_Collection GetByTestata(object par_Codicecategoria, object par_TipoEmail)
		{
			Outlook_Business_Default_Query qry = new Outlook_Business_Default_Query();
			qry.AddWhereUguale(Columns.Codicecategoria, par_Codicecategoria);
			qry.AddWhereUguale(Columns.TipoEmail, par_TipoEmail);
			Outlook_Business_Default_Collection coll = qry.GetCollection();
			if (coll.Count > 0)
			{
				return coll;
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Same pattern, matched on business-object code and email type; returns null when nothing
		/// matches.
		/// </summary>
		public static Outlook_Business_Default_Collection GetDefaultBusinessForOggettoTipo(object par_CodiceBusOggetti, object par_TipoEmail)
		{
			Outlook_Business_Default_Query qry = new Outlook_Business_Default_Query();
			qry.AddWhereUguale(Columns.CodiceBusOggetti, par_CodiceBusOggetti);
			qry.AddWhereUguale(Columns.TipoEmail, par_TipoEmail);
			Outlook_Business_Default_Collection coll = qry.GetCollection();
			if (coll.Count > 0)
			{
				return coll;
			}
			else
			{
				return null;
			}
		}

		/// <summary>
		/// Returns one row per business object. Objects linked to this category and type come back
		/// with Selezionato 'S'; objects not linked to this type under any category come back with
		/// 'N'. Objects linked to the type only under other categories appear in neither half, and
		/// UNION removes duplicate rows. Every row repeats the category and type that were passed
		/// in.
		/// </summary>
		public static Outlook_Business_Default_Collection GetDefaultBusinessForCategoriaTipo(object par_Codicecategoria, object par_TipoEmail)
		{
			SqlCommand cmd = new SqlCommand(" select codice as CodiceBusOggetti, Descrizione, Selezionato , @Codicecategoria as Codicecategoria , @TipoEmail as TipoEmail " +
				" from ( " + 
				" SELECT        BUS_Oggetti.Codice , BUS_Oggetti.Descrizione, 'S' as Selezionato " + 
					" FROM            BUS_Oggetti INNER JOIN " + 
					" Outlook_Business_Default ON BUS_Oggetti.Codice = Outlook_Business_Default.CodiceBusOggetti " + 
				" WHERE        (Outlook_Business_Default.Codicecategoria = @Codicecategoria ) AND (Outlook_Business_Default.TipoEmail = @TipoEmail) " + 
				" union " + 
" SELECT        BUS_Oggetti.Codice, BUS_Oggetti.Descrizione, 'N' as Selezionato " +  
" FROM            BUS_Oggetti  " + 
 " WHERE    BUS_Oggetti.Codice not in (select CodiceBusOggetti from Outlook_Business_Default where (Outlook_Business_Default.TipoEmail = @TipoEmail)) " +
" )as t  " + 
" order by Codice ");
			cmd.Parameters.AddWithValue("@Codicecategoria", par_Codicecategoria ?? System.DBNull.Value);
			// Convert.ToString turns a null type into an empty string, so @TipoEmail is never
			// DBNull, while a null category becomes DBNull.
			cmd.Parameters.AddWithValue("@TipoEmail", Convert.ToString(par_TipoEmail));
			// The custom reader is needed because the result also carries the Descrizione and
			// Selezionato columns.
			return GetByDataReaderPers(cmd);
		}

		/// <summary>
		/// Same connection, paging and error handling as GetByDataReader, but each row is mapped
		/// with GetByReaderRowPers, which also reads Descrizione and Selezionato.
		/// </summary>
		public static Outlook_Business_Default_Collection GetByDataReaderPers(SqlCommand cmd)
		{
			Outlook_Business_Default_Collection result = new Outlook_Business_Default_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader rd = null;

			cmd.Connection = conn;
			conn.Open();

			// fare attenzione ad avere nell'elenco il campo nomato "totaleRigheQuery" e farsi restituire dalla query 
			// tanti record quante sono le righe presenti nella tabella da cui si prendono i valori, senza condizioni di where
			// ovvero "SELECT ..., (SELECT count(*) FROM tabella) totaleRigheQuery FROM tabella "
			bool bLeggiTotaleRighe = true;

			try
			{
				rd = cmd.ExecuteReader();
				while (rd.Read())
				{
					// se ho la colonna "totaleRigheQuery" vuol dire che sono in presenza di una paginazione quindi me lo riporto.
					if (bLeggiTotaleRighe)
					{
						bLeggiTotaleRighe = false;
						try
						{
							result.TotaleRighePerPaginazione = (int) rd["totaleRigheQuery"];
						}
						catch
						{ }
					}
					
					result.Add(GetByReaderRowPers(rd));
				}
			}
			catch (SqlException exc)
			{
				throw new Exception(exc.Message, exc);
			}
			catch (Exception exc)
			{
				throw new Exception(exc.Message, exc);
			}
			finally
			{
				if (rd != null && !rd.IsClosed)
				{
					rd.Close();
				}
				conn.Close();
				conn.Dispose();
			}
			return result;
		}

		/// <summary>
		/// A missing Descrizione or Selezionato column makes the indexer throw, and
		/// GetByDataReaderPers wraps that exception.
		/// </summary>
		private static Outlook_Business_Default GetByReaderRowPers(SqlDataReader rd)
		{
			Outlook_Business_Default result = new Outlook_Business_Default();
			if ((rd["Codicecategoria"] != System.DBNull.Value))
			{
				result.Codicecategoria = Convert.ToInt32(rd["Codicecategoria"]);
			}
			if ((rd["TipoEmail"] != System.DBNull.Value))
			{
				result.TipoEmail = Convert.ToString(rd["TipoEmail"]);
			}
			if ((rd["CodiceBusOggetti"] != System.DBNull.Value))
			{
				result.CodiceBusOggetti = Convert.ToString(rd["CodiceBusOggetti"]);
			}
			if ((rd["Descrizione"] != System.DBNull.Value))
			{
				result.Descrizione = Convert.ToString(rd["Descrizione"]);
			}
			if ((rd["Selezionato"] != System.DBNull.Value))
			{
				result.Selezionato = Convert.ToString(rd["Selezionato"]);
			}
			result._IsNew = false;
			return result;
		}

	
		#endregion
		#region ======================== Salvataggio Principale + Dettaglio
		/// <summary>
		/// Builds one command list: a delete for each row now stored for codice and Tipo, then an
		/// insert for each item in listaDettaglio, and runs the list as one TnetSql transaction.
		/// The existing rows are read before the transaction runs. Items are inserted with their
		/// own category and type values, which are not compared with codice and Tipo. A null
		/// listaDettaglio just clears the existing set.
		/// </summary>
		public static void Salva (Outlook_Business_Default_Collection listaDettaglio, int codice, string Tipo)
		{
		TnetSqlCommandCollection cmdList = new TnetSqlCommandCollection();
		// prima cancello tutto quello che trovo associato a quella categoria e tipo
		Outlook_Business_Default_Collection DEFAULT_dettaglio = GetByTestata(
			codice, Tipo);
		if (DEFAULT_dettaglio != null)
		{
			foreach (Outlook_Business_Default dettaglio in DEFAULT_dettaglio)
			{
				// Each delete matches one stored row by its three values.
				cmdList.AddCommand(dettaglio.GetDeleteCommand());
			}
		}

		if (listaDettaglio != null)
		{
			foreach (Outlook_Business_Default dettaglio in listaDettaglio)
			{
				// GetInsertCommand calls Verifica, so an over-length field throws while the list
				// is being built, before anything is executed.
				cmdList.AddCommand(dettaglio.GetInsertCommand());
			}
		}

		TnetSql.ExecuteTransaction(cmdList);
		}

		#endregion
	
		#endregion
	}

	#region Collection Class
	/// <summary>
	/// TotaleRighePerPaginazione stays 0 unless the first row read carries an int totaleRigheQuery
	/// column.
	/// </summary>
	[Serializable]
	public class Outlook_Business_Default_Collection : System.Collections.Generic.List<Outlook_Business_Default>
	{
		public Outlook_Business_Default_Collection() : base()
		{
		}
		#region private fields
		private int _totaleRighePerPaginazione;

		#endregion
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
	#endregion
}
