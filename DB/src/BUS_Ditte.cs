/*
 * Maps rows of the BUS_Ditte table to objects and writes them back; the table is keyed by the
 * three string columns DittaBed, AziendaBusiness and DittaBusiness. Static lookups build a
 * SqlCommand, either as raw SQL or through BUS_Ditte_Query filters, and pass it to
 * GetByDataReader. GetByDataReader opens its own connection, turns each row into an object with
 * GetByReaderRow and captures an optional total row count for paging. Instance methods build
 * parameterized INSERT, UPDATE and DELETE commands after the length checks in Verifica, and the
 * IsNew flag decides whether Save inserts or updates. Caller-supplied ORDER BY text passes through
 * VerificaOrdinamento before it is concatenated into SQL.
 */
using System;
using System.Data;
using System.Data.SqlClient;



namespace DB
{
public class BUS_Ditte:EntityGeneric
{
	private string _DittaBed;
	private string _AziendaBusiness;
	private string _DittaBusiness;
	#region Proprietà pubbliche

	public string DittaBed
	{ 
		get{return _DittaBed;}
		set{ _DittaBed = value;}
	}
	public string AziendaBusiness
	{ 
		get{return _AziendaBusiness;}
		set{ _AziendaBusiness = value;}
	}
	public string DittaBusiness
	{ 
		get{return _DittaBusiness;}
		set{ _DittaBusiness = value;}
	}

	/// <summary>
	/// True for objects made with the constructor and false for those built from a reader row; Save
	/// and GetSaveCommand branch on it.
	/// </summary>
	private bool _IsNew;
		public bool IsNew
		{
			get { return _IsNew; }
			set { _IsNew = value; }
		}
	#endregion
		public BUS_Ditte()
		{
			_IsNew = true;
		}
	#region Proprietà statiche e costanti

	/// <summary>
	/// Column name constants that the lookup methods pass to BUS_Ditte_Query.AddWhereUguale, so
	/// every filter uses the same spelling.
	/// </summary>
	public struct Columns
	{
	public const string DittaBed = "DittaBed";
	public const string AziendaBusiness = "AziendaBusiness";
	public const string DittaBusiness = "DittaBusiness";
	}



	#endregion
	#region Metodi privati

	/// <summary>
	/// Crea un oggetto BUS_Ditte con i valori della riga del DataReader
	/// </summary>
	/// <param name="rd">Datareader posizionato sulla riga da caricare</param>
	/// <returns></returns>
	private static BUS_Ditte GetByReaderRow(SqlDataReader rd)
	{
		BUS_Ditte o = new BUS_Ditte();
		// Columns holding DBNull are skipped, so the matching property stays null instead of
		// receiving an empty string.
		if (rd["DittaBed"] != DBNull.Value)
			o.DittaBed = Convert.ToString(rd["DittaBed"]);
		if (rd["AziendaBusiness"] != DBNull.Value)
			o.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);
		if (rd["DittaBusiness"] != DBNull.Value)
			o.DittaBusiness = Convert.ToString(rd["DittaBusiness"]);
		// Marks the object as loaded from the database, so a later Save issues an UPDATE instead
		// of an INSERT.
		o.IsNew = false;
		return o;
	}

	/// <summary>
	/// Accetta solo elenchi di colonne con ASC/DESC opzionale per la clausola ORDER BY
	/// </summary>
	private static string VerificaOrdinamento(string ColsOrder)
	{
		// Accepts one or more comma-separated names made of word characters, dots and square
		// brackets, each optionally followed by ASC or DESC in any case. For example, "DittaBed
		// desc, [BUS_Ditte].AziendaBusiness" passes, while "LEN(DittaBed)" fails on the
		// parentheses. Null or empty input skips the check.
		if (!string.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder,
			@"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$",
			System.Text.RegularExpressions.RegexOptions.IgnoreCase))
		{
			throw new ArgumentException("Ordinamento non valido", "ColsOrder");
		}
		// The text is returned unchanged, so callers concatenate exactly what was checked.
		return ColsOrder;
	}


	#endregion


	#region Metodi statici

	/// <summary>
	/// Ritorna una collection di tutti BUS_Ditte
	/// </summary>
	/// <returns>BUS_Ditte_Collection</returns>
	public static BUS_Ditte_Collection GetAllCollection()
	{
		SqlCommand cmd = new SqlCommand("SELECT * FROM BUS_Ditte ");
		return GetByDataReader(cmd);
	}

	/// <summary>
	/// Ritorna una collection di tutti BUS_Ditte ordinata con ColOrder
	/// </summary>
	/// <returns>BUS_Ditte_Collection</returns>
	public static BUS_Ditte_Collection GetAllCollection_Ord(string ColsOrder)
	{
		// The ORDER BY text is inserted verbatim after validation; an invalid value throws
		// ArgumentException before any connection is opened.
		SqlCommand cmd = new SqlCommand("SELECT * FROM BUS_Ditte ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
		return GetByDataReader(cmd);
	}



	/// <summary>
	/// Ritorna un Datatable di tutti BUS_Ditte
	/// </summary>
	/// <returns>DataTable</returns>
	public static System.Data.DataTable GetAllDatatable()
	{
		return TnetSql.ExecuteReader("SELECT * FROM BUS_Ditte");
	}

	/// <summary>
	/// Ritorna un Datatable di tutti BUS_Ditte ordinata con ColOrder
	/// </summary>
	/// <returns>DataTable</returns>
	public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
	{
		// Same validation as GetAllCollection_Ord, but TnetSql.ExecuteReader returns the rows as a
		// DataTable instead of BUS_Ditte objects.
		return TnetSql.ExecuteReader("SELECT * FROM BUS_Ditte ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
	}

	/// <summary>
	/// Carica una collection di BUS_Ditte dal datareader fornito in input
	/// </summary>
	/// <returns> BUS_Ditte_Collection </returns>
	public static BUS_Ditte_Collection GetByDataReader(SqlCommand cmd)
	{
		BUS_Ditte_Collection lista = new BUS_Ditte_Collection();
		// Each call opens and closes its own connection built from TnetSql.ConnectionString.
		SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
		SqlDataReader rd = null;

		// Any connection already set on the command is replaced by this one.
		cmd.Connection = cn;
		cn.Open();
		// Only the first row is probed for the total count, because that value is read once per
		// result set.
		bool primaRigaLetta = true;

		try
		{
			rd = cmd.ExecuteReader();
			while (rd.Read())
			{
				if (primaRigaLetta)
				{
					primaRigaLetta = false;
					// The totaleRigheQuery column is optional: when a plain query lacks it or its
					// value is not an int, the exception is swallowed and
					// TotaleRighePerPaginazione stays 0.
					try
					{
						lista.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
					}
					catch
					{
					}
				}
				lista.Add(GetByReaderRow(rd));
			}
		}

		catch (SqlException ex)
		{
			// Both handlers rethrow a plain Exception with the same message, keeping the original
			// exception as InnerException.
			throw new Exception(ex.Message, ex);
		}
		catch (Exception ex)
		{
			throw new Exception(ex.Message, ex);
		}
		finally
		{
			// The reader is closed before the connection, and both steps run whether reading
			// succeeded or threw.
			if (rd != null && !rd.IsClosed)
				rd.Close();
			cn.Close();
			cn.Dispose();
		}
		//Riempie il DataObject del risultato
		return lista;
	}



	/// <summary>
	/// Carica un'istanza di BUS_Ditte in base alla chiave primaria
	/// </summary>
	/// <returns class= "BUS_Ditte">Instanza di BUS_Ditte</returns>
	public static BUS_Ditte GetByPk(object par_DittaBed, object par_AziendaBusiness, object par_DittaBusiness)
	{
		BUS_Ditte_Query qry = new BUS_Ditte_Query();
		// All three key columns are filtered; the first matching row is returned, or null when
		// none match.
		qry.AddWhereUguale(BUS_Ditte.Columns.DittaBed, par_DittaBed);
		qry.AddWhereUguale(BUS_Ditte.Columns.AziendaBusiness, par_AziendaBusiness);
		qry.AddWhereUguale(BUS_Ditte.Columns.DittaBusiness, par_DittaBusiness);
		BUS_Ditte_Collection coll = qry.GetCollection();
		if (coll.Count > 0)
			return coll[0];
		else
			return null;
	}
	#endregion

	#region Metodi statici di utilita Utilizzabili per immmissione dati con gridview
	private void AddParameters(SqlCommand cmd)
	{
		SqlParameter DittaBedParam;
		if (_DittaBed == null)
			DittaBedParam = new SqlParameter("@DittaBed", DBNull.Value);
		else
			DittaBedParam = new SqlParameter("@DittaBed", _DittaBed);
		DittaBedParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(DittaBedParam);
		SqlParameter AziendaBusinessParam;
		if (_AziendaBusiness == null)
			AziendaBusinessParam = new SqlParameter("@AziendaBusiness", DBNull.Value);
		else
			AziendaBusinessParam = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
		AziendaBusinessParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(AziendaBusinessParam);
		SqlParameter DittaBusinessParam;
		if (_DittaBusiness == null)
			DittaBusinessParam = new SqlParameter("@DittaBusiness", DBNull.Value);
		else
			DittaBusinessParam = new SqlParameter("@DittaBusiness", _DittaBusiness);
		DittaBusinessParam.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(DittaBusinessParam);
	}

	public SqlCommand GetInsertCommand()
	{

		// Runs the length checks before building the command, so an oversized value throws here
		// and no SQL is sent.
		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
		cmd.CommandText = "INSERT INTO BUS_Ditte(DittaBed, AziendaBusiness, DittaBusiness) VALUES (@DittaBed, @AziendaBusiness, @DittaBusiness)";
		return cmd;
	}

	/// <summary>
	/// Returns whatever TnetSql.ExecuteNonQuery returns for the insert command.
	/// </summary>
	public int Insert()
	{
		SqlCommand cmd = this.GetInsertCommand();
		return TnetSql.ExecuteNonQuery(cmd);
	}

	public SqlCommand GetUpdateCommand()
	{

		Verifica();
		SqlCommand cmd = new SqlCommand();
		AddParameters(cmd);
		cmd.CommandText = "UPDATE BUS_Ditte SET DittaBed = @DittaBed WHERE DittaBed = @DittaBed AND AziendaBusiness = @AziendaBusiness AND DittaBusiness = @DittaBusiness";
		return cmd;
	}

	public int Update()
	{
		SqlCommand cmd = this.GetUpdateCommand();
		return TnetSql.ExecuteNonQuery(cmd);
	}

	/// <summary>
	/// Builds the same three key parameters as AddParameters and deletes only a row that matches
	/// all of them.
	/// </summary>
	public SqlCommand GetDeleteCommand()
	{
		SqlCommand cmd = new SqlCommand();
		SqlParameter par_DittaBed;
		if (_DittaBed == null)
			par_DittaBed = new SqlParameter("@DittaBed", DBNull.Value);
		else
			par_DittaBed = new SqlParameter("@DittaBed", _DittaBed);
		par_DittaBed.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(par_DittaBed);
		SqlParameter par_AziendaBusiness;
		if (_AziendaBusiness == null)
			par_AziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
		else
			par_AziendaBusiness = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
		par_AziendaBusiness.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(par_AziendaBusiness);
		SqlParameter par_DittaBusiness;
		if (_DittaBusiness == null)
			par_DittaBusiness = new SqlParameter("@DittaBusiness", DBNull.Value);
		else
			par_DittaBusiness = new SqlParameter("@DittaBusiness", _DittaBusiness);
		par_DittaBusiness.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(par_DittaBusiness);
		cmd.CommandText = "DELETE BUS_Ditte WHERE DittaBed = @DittaBed AND AziendaBusiness = @AziendaBusiness AND DittaBusiness = @DittaBusiness";
		return cmd;
	}

	public int Delete()
	{
		//delete
		SqlCommand cmd = this.GetDeleteCommand();
		return TnetSql.ExecuteNonQuery(cmd);
	}
	public void Save()
	{
		// New objects are inserted and objects loaded from a reader are updated; Save itself does
		// not change IsNew.
		if (IsNew)
		{
			Insert();
		}
		else
		{
			Update();
		}
	}

	/// <summary>
	/// Returns the insert or update command without executing it, chosen by IsNew as in Save, with
	/// Verifica already applied.
	/// </summary>
	public SqlCommand GetSaveCommand()
	{
		if (IsNew)
		{
			return GetInsertCommand();
		}
		else
		{
			return GetUpdateCommand();
		}
	}

	/// <summary>
	/// Esegue una serie di controlli sui dati prima di inserirli o aggiornarli:
	/// - Lunghezza
	/// </summary>
	private void Verifica()
	{   //lunghezza del campo DittaBed
		// Each limit applies only to non-empty values. For example, a 16-character DittaBed
		// throws, a 15-character one passes, and null skips the check.
		if (!string.IsNullOrEmpty(_DittaBed) && _DittaBed.Length > 15)
		{
			throw new Exception("Campo DittaBed: la lunghezza eccede i 15 caratteri consentiti");
		}
		//lunghezza del campo AziendaBusiness
		if (!string.IsNullOrEmpty(_AziendaBusiness) && _AziendaBusiness.Length > 100)
		{
			throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
		}
		//lunghezza del campo DittaBusiness
		if (!string.IsNullOrEmpty(_DittaBusiness) && _DittaBusiness.Length > 12)
		{
			throw new Exception("Campo DittaBusiness: la lunghezza eccede i 12 caratteri consentiti");
		}

	}

	public static SqlCommand GetDeleteCommand(string nomeDitta)
	{
		SqlCommand cmd = new SqlCommand();
		SqlParameter par_DittaBed;
		if (nomeDitta == null)
			par_DittaBed = new SqlParameter("@Ditta", DBNull.Value);
		else
			par_DittaBed = new SqlParameter("@Ditta", nomeDitta);
		par_DittaBed.SqlDbType = SqlDbType.VarChar;
		cmd.Parameters.Add(par_DittaBed);
		cmd.CommandText = "DELETE FROM BUS_Ditte WHERE DittaBed =  @Ditta";
		return cmd;
	}
	#endregion



	/// <summary>
	/// Carica una collection di BUS_Ditte
	/// </summary>
	/// <returns>BUS_Ditte_Collection</returns>
	public static BUS_Ditte_Collection GetByPkAziendaBusiness(object par_AziendaBusiness)
	{
		BUS_Ditte_Query qry = new BUS_Ditte_Query();
		qry.AddWhereUguale(BUS_Ditte.Columns.AziendaBusiness, par_AziendaBusiness);
		// Returns every row for the given AziendaBusiness; with no match the collection is empty,
		// not null.
		return qry.GetCollection();
	}




    /// <summary>
    /// Carica un'istanza di BUS_Ditte in base all'indice: DittaBed
    /// </summary>
    /// <returns>BUS_Ditte</returns>
	public static BUS_Ditte GetByDittaBed(object par_DittaBed)
	{
		BUS_Ditte_Query qry = new BUS_Ditte_Query();
		qry.AddWhereUguale(BUS_Ditte.Columns.DittaBed, par_DittaBed);
		BUS_Ditte_Collection coll = qry.GetCollection();
		// Only DittaBed is filtered, so when several rows share it, the first row the query
		// returns is used; with no match, null is returned.
		if (coll.Count > 0)
			return coll[0];
		else
			return null;
	}




    /// <summary>
    /// Carica un'istanza di BUS_Ditte in base all'indice: DittaBusiness, AziendaBusiness
    /// </summary>
    /// <returns>BUS_Ditte</returns>
    public static BUS_Ditte GetByDittaBusiness(object par_DittaBusiness, object par_AziendaBusiness)
	{
		BUS_Ditte_Query qry = new BUS_Ditte_Query();
		qry.AddWhereUguale(BUS_Ditte.Columns.DittaBusiness, par_DittaBusiness);
		qry.AddWhereUguale(BUS_Ditte.Columns.AziendaBusiness, par_AziendaBusiness);
		// Follows the same first-or-null rule, filtering on DittaBusiness and AziendaBusiness
		// together.
		BUS_Ditte_Collection coll = qry.GetCollection();
		if (coll.Count > 0)
			return coll[0];
		else
			return null;
	}

}
}
