/*
 * Maps rows of XMLGest_LinkOggettiCategorie_Testa, keyed by CodOggetto, CodTipoDocumento and
 * CodCategoria, with a one-character ArchiviazioneAutomatica flag. Static lookups either build a
 * SqlCommand or a query object, and GetByDataReader runs it on its own connection. For each row it
 * calls GetByReaderRow, which marks the instance as not new. An instance's IsNew then decides
 * whether Save or GetSaveCommand issues an INSERT or an UPDATE, and both run the Verifica length
 * checks first. Delete runs no such check. GetCategorieArchiviazione joins TestataProspettiva to
 * return category code/description pairs.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Linq;

namespace DB

{
	/// <summary>
	/// Summary description for XMLGest_LinkOggettiCategorie_Testa.
	/// </summary>
	[SerializableAttribute()]
	public class XMLGest_LinkOggettiCategorie_Testa : EntityGeneric
	{
		
		#region Nested type: Columns

		/// <summary>
		/// Column names as they appear in the table, for callers building conditions by name.
		/// </summary>
		public struct Columns
		{
			public const string CodOggetto = "CodOggetto";
			public const string CodTipoDocumento = "CodTipoDocumento";
			public const string CodCategoria = "CodCategoria";
			public const string ArchiviazioneAutomatica = "ArchiviazioneAutomatica";
		}

		#endregion
		
		public static Dictionary<Int32, String> GetCategorieArchiviazione(object par_CodOggetto,object par_CodTipoDocumento)
	{
		// DISTINCT stops several link rows for the same category from yielding repeated
		// code/description pairs.
		SqlCommand cmd = new SqlCommand("SELECT  distinct C.Codice,C.Descrizione "+
		" FROM         XMLGest_LinkOggettiCategorie_Testa A JOIN TestataProspettiva C ON A.CodCategoria=C.Codice   "+
		" WHERE     ( A.CodOggetto = @CodOggetto) AND (A.CodTipoDocumento = @CodTipoDocumento)");
		// A null argument is bound as DBNull, and an SQL equality with NULL matches no row, so a
		// null argument yields an empty dictionary.
		cmd.Parameters.Add(new SqlParameter ("@CodOggetto", (par_CodOggetto == null)? System.DBNull.Value : par_CodOggetto){SqlDbType = System.Data.SqlDbType.VarChar});
		cmd.Parameters.Add(new SqlParameter ("@CodTipoDocumento", (par_CodTipoDocumento == null)? System.DBNull.Value : par_CodTipoDocumento){SqlDbType = System.Data.SqlDbType.VarChar});
		System.Data.DataTable dtFrom = TnetSql.ExecuteReader (cmd);
			Dictionary<Int32, String> retDict = new Dictionary<Int32, String>();
			if (dtFrom != null)
				retDict = dtFrom.AsEnumerable().Select(dr => new KeyValuePair<Object, Object>(dr["Codice"],dr["Descrizione"])).ToDictionary(kvp => (Int32)kvp.Key, kvp => (String)kvp.Value);
			return retDict;
		}
		
		/// <summary>
		/// Only two arguments are taken; the flag condition is fixed to "S". The first row found is
		/// returned, or null when there is none, and no order is set.
		/// </summary>
		public static XMLGest_LinkOggettiCategorie_Testa GetBy_CodOggetto_CodTipoDocumento_ArchiviazioneAutomatica(object par_CodOggetto,object par_CodTipoDocumento)
	{
		XMLGest_LinkOggettiCategorie_Testa_Query q = new XMLGest_LinkOggettiCategorie_Testa_Query();
		q.AddWhereUguale("CodOggetto",par_CodOggetto);q.AddWhereUguale("CodTipoDocumento",par_CodTipoDocumento);q.AddWhereUguale("ArchiviazioneAutomatica","S");
		XMLGest_LinkOggettiCategorie_Testa_Collection coll = q.GetCollection();
		if (coll.Count > 0)
			return coll[0];
		return null;
	}
		
		private string _CodOggetto;
		private string _CodTipoDocumento;
		/// <summary>
		/// Nullable, because the category can be unset before an insert and a NULL column leaves it
		/// null.
		/// </summary>
		private int? _CodCategoria;
		private string _ArchiviazioneAutomatica;
		/// <summary>
		/// True for objects built by the caller and false for objects read from the database; Save
		/// relies on it.
		/// </summary>
		private bool _IsNew;

		#region Costruttori
		
		public XMLGest_LinkOggettiCategorie_Testa()
		{
			// default constructor
			_IsNew=true;
			// A new object defaults the flag to "N", so an insert that never sets it stores "N"
			// rather than NULL.
			_ArchiviazioneAutomatica="N";
		}
		
		/// <summary>
		/// Carica l'oggetto a partire da un oggetto SqlDataReader
		/// </summary>
		private static XMLGest_LinkOggettiCategorie_Testa GetByReaderRow(SqlDataReader rd)
		{
			// Starting from the default constructor means a NULL column keeps its default; for
			// example, a NULL ArchiviazioneAutomatica reads back as "N".
			XMLGest_LinkOggettiCategorie_Testa ret = new XMLGest_LinkOggettiCategorie_Testa();
			if (rd["CodOggetto"] != System.DBNull.Value) 
				ret.CodOggetto = Convert.ToString(rd["CodOggetto"]);
			if (rd["CodTipoDocumento"] != System.DBNull.Value) 
				ret.CodTipoDocumento = Convert.ToString(rd["CodTipoDocumento"]);
			if (rd["CodCategoria"] != System.DBNull.Value) 
				ret.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
			if (rd["ArchiviazioneAutomatica"] != System.DBNull.Value) 
				ret.ArchiviazioneAutomatica = Convert.ToString(rd["ArchiviazioneAutomatica"]);
			// Marks the object as loaded, so a later Save runs UPDATE instead of INSERT.
			ret.IsNew = false;
			return ret;
		}
		#endregion
		
		// propietà autogenerate
		public string CodOggetto
		{
			get { return _CodOggetto; }
			set { _CodOggetto = value; }
		}
		public string CodTipoDocumento
		{
			get { return _CodTipoDocumento; }
			set { _CodTipoDocumento = value; }
		}
		public int? CodCategoria
		{
			get { return _CodCategoria; }
			set { _CodCategoria = value; }
		}
		public string ArchiviazioneAutomatica
		{
			get { return _ArchiviazioneAutomatica; }
			set { _ArchiviazioneAutomatica = value; }
		}
		

		public int NN_CodCategoria
		{
			// A null category boxes to null and Convert.ToInt32 turns that into 0, so null gives 0
			// and 7 gives 7.
			get { try {return Convert.ToInt32(_CodCategoria);} catch {return 0;} }
		}

		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
		
		#region Metodi statici di ricerca
		
		/// <summary>
		/// Restituisce una collection con tutte le righe della tabella di database
		/// </summary>
		public static XMLGest_LinkOggettiCategorie_Testa_Collection GetAllCollection()
		{
			return GetByDataReader(new SqlCommand {CommandText = "SELECT * FROM XMLGest_LinkOggettiCategorie_Testa "});
		}

		/// <summary>
		/// Restituisce una collection con tutte le righe della tabella di database
		/// </summary>
		public static XMLGest_LinkOggettiCategorie_Testa_Collection GetAllCollection_Ord(string ColsOrder)
		{
			// The order text is checked by VerificaOrdinamento before it is appended to the SQL,
			// because it is concatenated rather than bound as a parameter.
			return GetByDataReader(new SqlCommand {CommandText = "SELECT * FROM XMLGest_LinkOggettiCategorie_Testa ORDER BY "+VerificaOrdinamento(ColsOrder)+" "});
		}

		/// <summary>
		/// Restituisce un datatable con tutte le righe della tabella di database
		/// </summary>
		public static System.Data.DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM XMLGest_LinkOggettiCategorie_Testa");
		}

		/// <summary>
		/// Restituisce un datatable con tutte le righe della tabella di database
		/// </summary>
		public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM XMLGest_LinkOggettiCategorie_Testa ORDER BY "+VerificaOrdinamento(ColsOrder)+" ");
		}

		/// <summary>
		/// Ammette solo elenchi di colonne con ASC/DESC facoltativo
		/// </summary>
		private static string VerificaOrdinamento(string ColsOrder)
		{
			if (string.IsNullOrEmpty(ColsOrder))
				return ColsOrder;
			// Accepts a comma-separated list of names made of word characters, dots and square
			// brackets, each with an optional ASC or DESC, in any case. For example, "CodOggetto
			// DESC, [CodCategoria]" passes, while "1+1" throws because '+' is not allowed.
			if (!System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, @"^\s*[\[\]\w\.]+(\s+(ASC|DESC))?\s*(,\s*[\[\]\w\.]+(\s+(ASC|DESC))?\s*)*$", System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new ArgumentException("Campo ColsOrder: ordinamento non valido");
			return ColsOrder;
		}

		/// <summary>
		/// Attaches a new connection from TnetSql.ConnectionString to the caller's command, opens
		/// it, and closes it before returning.
		/// </summary>
		public static XMLGest_LinkOggettiCategorie_Testa_Collection GetByDataReader(SqlCommand cmd)
		{
			XMLGest_LinkOggettiCategorie_Testa_Collection coll = new XMLGest_LinkOggettiCategorie_Testa_Collection();
			SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
			SqlDataReader dr = null;
			cmd.Connection = conn;
			conn.Open();
			bool primaRiga = true;
			try
			{
				dr = cmd.ExecuteReader();
				while (dr.Read())
				{
					if (primaRiga)
					{
						primaRiga = false;
						// Only the first row is checked for a totaleRigheQuery column. If that
						// column is missing or is not an int, the error is swallowed and the total
						// keeps its default.
						try {coll.TotaleRighePerPaginazione = (int)dr["totaleRigheQuery"]; } catch {}
					}
					coll.Add(GetByReaderRow(dr));
				}
				return coll;
			}
			catch (SqlException ex)
			{
				// Both handlers wrap the error in a plain Exception with the same message, keeping
				// the original as the inner exception.
				throw new Exception(ex.Message,ex);
			}
			catch (Exception err)
			{
				throw new Exception(err.Message, err);
			}
			finally
			{
				// close the data reader...
				if (dr != null && ! dr.IsClosed)
					dr.Close();
				// Runs on success and on error, so the connection never outlives the call once it
				// has been opened.
				conn.Close();
				conn.Dispose();
			}
		}
		#region GetBy_PK

		/// <summary>
		/// All three key parts are required for a precise match. The first row is returned, or null
		/// when none matches.
		/// </summary>
		public static XMLGest_LinkOggettiCategorie_Testa GetByPk(object par_CodOggetto,object par_CodTipoDocumento,object par_CodCategoria)
		{
			XMLGest_LinkOggettiCategorie_Testa_Query q = new XMLGest_LinkOggettiCategorie_Testa_Query();
			q.AddWhereUguale("CodOggetto",par_CodOggetto);q.AddWhereUguale("CodTipoDocumento",par_CodTipoDocumento);q.AddWhereUguale("CodCategoria",par_CodCategoria);
			XMLGest_LinkOggettiCategorie_Testa_Collection coll = q.GetCollection();
			if (coll.Count > 0)
				return coll[0];
			return null;
		}

		#endregion

		#endregion
		#region operazioni sulla classe
		/// <summary>
		/// Aggiunge i parametri ad un oggetto SqlCommand
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			// Binds all four fields, with nulls sent as DBNull; the INSERT and UPDATE commands
			// both use this parameter set.
			cmd.Parameters.Add(new SqlParameter("@CodOggetto", (_CodOggetto == null)? (object)System.DBNull.Value : _CodOggetto){SqlDbType = System.Data.SqlDbType.VarChar});
			cmd.Parameters.Add(new SqlParameter("@CodTipoDocumento", (_CodTipoDocumento == null)? (object)System.DBNull.Value : _CodTipoDocumento){SqlDbType = System.Data.SqlDbType.VarChar});
			cmd.Parameters.Add(new SqlParameter("@CodCategoria", (_CodCategoria == null)? (object)System.DBNull.Value : _CodCategoria){SqlDbType = System.Data.SqlDbType.Int});
			cmd.Parameters.Add(new SqlParameter("@ArchiviazioneAutomatica", (_ArchiviazioneAutomatica == null)? (object)System.DBNull.Value : _ArchiviazioneAutomatica){SqlDbType = System.Data.SqlDbType.VarChar});
		}

		/// <summary>
		/// Restituisce SqlCommand per l'inserimento del record.
		/// </summary>
		public SqlCommand GetInsertCommand()
		{
			// Runs the length checks first, so an overlong field throws before any command is
			// built.
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText = "INSERT INTO XMLGest_LinkOggettiCategorie_Testa(CodOggetto, CodTipoDocumento, CodCategoria, ArchiviazioneAutomatica) VALUES (@CodOggetto, @CodTipoDocumento, @CodCategoria, @ArchiviazioneAutomatica)";
			return cmd;
		}

		/// <summary>
		/// Inserisce il record
		/// </summary>
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		/// <summary>
		/// Restituisce SqlCommand per l'update del record.
		/// </summary>
		public SqlCommand GetUpdateCommand()
		{
			Verifica();
			SqlCommand cmd = new SqlCommand();
			AddParameters(cmd);
			// Only the flag is updated. The key columns are used solely in the WHERE clause, so
			// changing a key property on a loaded object and saving targets the row with the new
			// key, not the one it was read from.
			cmd.CommandText = "UPDATE XMLGest_LinkOggettiCategorie_Testa SET ArchiviazioneAutomatica = @ArchiviazioneAutomatica WHERE CodOggetto = @CodOggetto AND CodTipoDocumento = @CodTipoDocumento AND CodCategoria = @CodCategoria";
			return cmd;
		}

		/// <summary>
		/// aggiorna il record
		/// </summary>
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}

		#region Delete
		
		/// <summary>
		/// Restituisce SqlCommand per la cancellazione del record.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{
			// Binds only the three key columns, and runs no Verifica length check.
			SqlCommand cmd = new SqlCommand();
			cmd.Parameters.Add(new SqlParameter("@CodOggetto", (_CodOggetto == null)? (object)System.DBNull.Value : _CodOggetto){SqlDbType = System.Data.SqlDbType.VarChar});
			cmd.Parameters.Add(new SqlParameter("@CodTipoDocumento", (_CodTipoDocumento == null)? (object)System.DBNull.Value : _CodTipoDocumento){SqlDbType = System.Data.SqlDbType.VarChar});
			cmd.Parameters.Add(new SqlParameter("@CodCategoria", (_CodCategoria == null)? (object)System.DBNull.Value : _CodCategoria){SqlDbType = System.Data.SqlDbType.Int});
			cmd.CommandText = "DELETE XMLGest_LinkOggettiCategorie_Testa WHERE CodOggetto = @CodOggetto AND CodTipoDocumento = @CodTipoDocumento AND CodCategoria = @CodCategoria";
			return cmd;
		}

		/// <summary>
		/// Cancella il record.
		/// </summary>
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}

		#endregion
	
	/// <summary>
	/// Aggiorna il database in base alla variabile interna IsNew
	/// </summary>
	public void Save()
	{
		// IsNew is not reset after Insert, so calling Save twice on a new object attempts two
		// inserts.
		if (IsNew)
			Insert();
		else
			Update();
	}
	/// <summary>
	/// Restituisce SqlCommand per aggiornare il database, l'inserimento viene effettuato in base alla variabile interna IsNew
	/// </summary>
	public SqlCommand GetSaveCommand()
	{
		if (IsNew)
			return GetInsertCommand();
		else
			return GetUpdateCommand();
	}
		#endregion
	
	#region Verifica
	
	/// <summary>
	/// Effettua alcune validazioni di base
	/// </summary>
	private void Verifica()
	{	
		// Null or empty values pass. Otherwise the limits are 16 characters for CodOggetto, 5 for
		// CodTipoDocumento and 1 for the flag.
		if (!string.IsNullOrEmpty(_CodOggetto) && _CodOggetto.Length > 16)
			throw new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti");	
		if (!string.IsNullOrEmpty(_CodTipoDocumento) && _CodTipoDocumento.Length > 5)
			throw new Exception("Campo CodTipoDocumento: la lunghezza eccede i 5 caratteri consentiti");	
		if (!string.IsNullOrEmpty(_ArchiviazioneAutomatica) && _ArchiviazioneAutomatica.Length > 1)
			throw new Exception("Campo ArchiviazioneAutomatica: la lunghezza eccede i 1 caratteri consentiti");	
	}
	#endregion
	#region varie

	/// <summary>
	/// Returns the same limits that Verifica applies. CodCategoria and any unknown name return -1.
	/// </summary>
	public static int GetLength(string campo)
	{
		if (campo == "CodOggetto")
			return 16;
		if (campo == "CodTipoDocumento")
			return 5;
		if (campo == "ArchiviazioneAutomatica")
			return 1;
		return -1;
	}

	#endregion
}
}
