/*
 * Maps rows of the tabcena table to tabcena objects and back. The constructor fills defaults,
 * GetByReaderRow overwrites them with each non-null column of a reader row, and GetByDataReader
 * gathers those objects into a tabcena_Collection that can also carry a total row count for
 * paging. Writes go through AddParameters, which turns every field into a typed SqlParameter, and
 * through the insert and update builders that use it; Save picks insert or update from IsNew. The
 * pair codditt and tb_codcena identifies a row in GetByPk, the UPDATE and the DELETE.
 * tabcena_Query supplies the base SELECT and column types, and its GetCollection methods read
 * their results back through GetByDataReader.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;
using System.Collections.Generic;


namespace DB
{
	/// <summary>
	/// Summary description for tabcena.
	/// </summary>
	public class tabcena: EntityGeneric
	{


		#region "Columns"
		/// <summary>
		/// The same strings also appear as literals in GetByReaderRow, AddParameters, the SQL text
		/// and tabcena_Query, so renaming a column means changing every one of those places.
		/// </summary>
		public struct Columns
		{			public const string codditt = "codditt";
			public const string tb_codcena = "tb_codcena";
			public const string tb_descena = "tb_descena";
			public const string tb_nomresp = "tb_nomresp";
			public const string tb_tipcena = "tb_tipcena";
			public const string tb_codsett = "tb_codsett";
			public const string tb_tipripa = "tb_tipripa";
			public const string tb_contoripa = "tb_contoripa";
			public const string tb_origripa = "tb_origripa";
			public const string tb_artfam = "tb_artfam";
			public const string tb_mastroripa = "tb_mastroripa";
			public const string tb_coddivi = "tb_coddivi";
			public const string tb_nteste = "tb_nteste";
			public const string tb_nmq = "tb_nmq";
			public const string tb_naltro = "tb_naltro";
			public const string tb_codstab = "tb_codstab";
			public const string tb_coddica = "tb_coddica";
			public const string tb_coddicv = "tb_coddicv";
			public const string tb_codtcdc = "tb_codtcdc";
		}
		#endregion

    #region "Attributi e Property"""

    /// <summary>
    /// Backing fields for the columns, and every numeric one is nullable. A null in any field is
    /// sent to the database as DBNull by AddParameters and GetDeleteCommand.
    /// </summary>
    private string _codditt;
    /// <summary>
    /// Together with _codditt this forms the key used by GetByPk, the WHERE clause of the UPDATE
    /// and the DELETE. The constructor leaves both key fields null.
    /// </summary>
    private Nullable<Int16> _tb_codcena;
    private string _tb_descena;
    private string _tb_nomresp;
    private string _tb_tipcena;
    private Nullable<Int16> _tb_codsett;
    private string _tb_tipripa;
    private Nullable<Int32> _tb_contoripa;
    private string _tb_origripa;
    private string _tb_artfam;
    private Nullable<Int32> _tb_mastroripa;
    private Nullable<Int16> _tb_coddivi;
    private Nullable<decimal> _tb_nteste;
    private Nullable<decimal> _tb_nmq;
    private Nullable<decimal> _tb_naltro;
    private Nullable<Int32> _tb_codstab;
    private string _tb_coddica;
    private string _tb_coddicv;
    private Nullable<Int16> _tb_codtcdc;
    /// <summary>
    /// True for objects built by the constructor and false for those built by GetByReaderRow. Save
    /// and GetSaveCommand use it to choose between INSERT and UPDATE.
    /// </summary>
    private bool _IsNew;

    public string codditt
    {
        get { return _codditt; }
        set { _codditt = value; }
    }

    public Nullable<Int16> tb_codcena
    {
        get { return _tb_codcena; }
        set { _tb_codcena = value; }
    }

    public string tb_descena
    {
        get { return _tb_descena; }
        set { _tb_descena = value; }
    }

    public string tb_nomresp
    {
        get { return _tb_nomresp; }
        set { _tb_nomresp = value; }
    }

    public string tb_tipcena
    {
        get { return _tb_tipcena; }
        set { _tb_tipcena = value; }
    }

    public Nullable<Int16> tb_codsett
    {
        get { return _tb_codsett; }
        set { _tb_codsett = value; }
    }

    public string tb_tipripa
    {
        get { return _tb_tipripa; }
        set { _tb_tipripa = value; }
    }

    public Nullable<Int32> tb_contoripa
    {
        get { return _tb_contoripa; }
        set { _tb_contoripa = value; }
    }

    public string tb_origripa
    {
        get { return _tb_origripa; }
        set { _tb_origripa = value; }
    }

    public string tb_artfam
    {
        get { return _tb_artfam; }
        set { _tb_artfam = value; }
    }

    public Nullable<Int32> tb_mastroripa
    {
        get { return _tb_mastroripa; }
        set { _tb_mastroripa = value; }
    }

    public Nullable<Int16> tb_coddivi
    {
        get { return _tb_coddivi; }
        set { _tb_coddivi = value; }
    }

    public Nullable<decimal> tb_nteste
    {
        get { return _tb_nteste; }
        set { _tb_nteste = value; }
    }

    public Nullable<decimal> tb_nmq
    {
        get { return _tb_nmq; }
        set { _tb_nmq = value; }
    }

    public Nullable<decimal> tb_naltro
    {
        get { return _tb_naltro; }
        set { _tb_naltro = value; }
    }

    public Nullable<Int32> tb_codstab
    {
        get { return _tb_codstab; }
        set { _tb_codstab = value; }
    }

    public string tb_coddica
    {
        get { return _tb_coddica; }
        set { _tb_coddica = value; }
    }

    public string tb_coddicv
    {
        get { return _tb_coddicv; }
        set { _tb_coddicv = value; }
    }

    public Nullable<Int16> tb_codtcdc
    {
        get { return _tb_codtcdc; }
        set { _tb_codtcdc = value; }
    }
    #region "NN per colonne NULL"
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public Int16 NN_tb_codcena
    {
        // The nullable field is boxed for Convert.ToInt16(object), which returns 0 for a null
        // reference, so a null code reads as 0. The catch also yields 0 for any conversion
        // failure.
        get
        {
            try
            {
                return Convert.ToInt16(_tb_codcena);
            }
            catch
            {
                return 0;
            }
        }
    }
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public Int16 NN_tb_codsett
    {
        get
        {
            try
            {
                return Convert.ToInt16(_tb_codsett);
            }
            catch
            {
                return 0;
            }
        }
    }
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public Int32 NN_tb_contoripa
    {
        get
        {
            try
            {
                return Convert.ToInt32(_tb_contoripa);
            }
            catch
            {
                return 0;
            }
        }
    }
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public Int32 NN_tb_mastroripa
    {
        get
        {
            try
            {
                return Convert.ToInt32(_tb_mastroripa);
            }
            catch
            {
                return 0;
            }
        }
    }
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public Int16 NN_tb_coddivi
    {
        get
        {
            try
            {
                return Convert.ToInt16(_tb_coddivi);
            }
            catch
            {
                return 0;
            }
        }
    }
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public decimal NN_tb_nteste
    {
        // Same pattern with Convert.ToDecimal: a tb_nteste set to null by a caller reads as 0m
        // here, while the property itself still returns null.
        get
        {
            try
            {
                return Convert.ToDecimal(_tb_nteste);
            }
            catch
            {
                return 0;
            }
        }
    }
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public decimal NN_tb_nmq
    {
        get
        {
            try
            {
                return Convert.ToDecimal(_tb_nmq);
            }
            catch
            {
                return 0;
            }
        }
    }
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public decimal NN_tb_naltro
    {
        get
        {
            try
            {
                return Convert.ToDecimal(_tb_naltro);
            }
            catch
            {
                return 0;
            }
        }
    }
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public Int32 NN_tb_codstab
    {
        get
        {
            try
            {
                return Convert.ToInt32(_tb_codstab);
            }
            catch
            {
                return 0;
            }
        }
    }
    /// <summary>
    /// Se la colonna è NULL allora viene sostituita con 0
    /// </summary>
    public Int16 NN_tb_codtcdc
    {
        get
        {
            try
            {
                return Convert.ToInt16(_tb_codtcdc);
            }
            catch
            {
                return 0;
            }
        }
    }
    #endregion

    /// <summary>
    /// Specifica se l'oggetto è di nuova creazione.
    /// </summary>
    public bool IsNew
    {
        get { return _IsNew; }
        set { _IsNew = value; }
    }
    #region "Attributi e Property Relazioni 1 a 1"
    #endregion
    #region "Attributi e Property Relazioni 1 a Molti"
    #endregion
    #endregion

    #region "Sub New/Init"
    /// <summary>
    /// Sub New.
    /// </summary>
    public tabcena()
    {
      // New objects are marked for INSERT. GetByReaderRow sets this back to false after loading.
      _IsNew = true;


      // These are the defaults for a new row. A loaded object also keeps them for any column that
      // is NULL in the database, because GetByReaderRow only assigns non-null columns: a NULL
      // tb_tipcena reads back as "P" and a NULL tb_codsett as 0. codditt, tb_codcena, tb_descena
      // and tb_nomresp have no default and stay null.
      _tb_tipcena = "P";
      _tb_codsett = 0;
      _tb_tipripa = "C";
      _tb_contoripa = 0;
      _tb_origripa = "M";
      _tb_artfam = "F";
      _tb_mastroripa = 0;
      _tb_coddivi = 0;
      _tb_nteste = 0;
      _tb_nmq = 0;
      _tb_naltro = 0;
      _tb_codstab = 0;
      // These two fields start as a single space rather than null, so they are sent as a
      // one-character string unless changed. That value passes the 12-character limit in Verifica.
      _tb_coddica = " ";
      _tb_coddicv = " ";
      _tb_codtcdc = 0;
    }

    /// <summary>
    /// Builds one object from the reader's current row, so the reader must already have been
    /// advanced by Read. Each column is looked up by name, which means the query must return all 19
    /// columns or the indexer throws. A DBNull column is skipped and the constructor default stays.
    /// </summary>
    static tabcena GetByReaderRow(SqlDataReader rd)
    {
      tabcena _tabcena = new tabcena();

	    if (rd["codditt"] != DBNull.Value)
      {
        _tabcena.codditt = Convert.ToString(rd["codditt"]);
	    }	

	    if (rd["tb_codcena"] != DBNull.Value)
      {
        _tabcena.tb_codcena = Convert.ToInt16(rd["tb_codcena"]);
	    }	

	    if (rd["tb_descena"] != DBNull.Value)
      {
        _tabcena.tb_descena = Convert.ToString(rd["tb_descena"]);
	    }	

	    if (rd["tb_nomresp"] != DBNull.Value)
      {
        _tabcena.tb_nomresp = Convert.ToString(rd["tb_nomresp"]);
	    }	

	    if (rd["tb_tipcena"] != DBNull.Value)
      {
        _tabcena.tb_tipcena = Convert.ToString(rd["tb_tipcena"]);
	    }	

	    if (rd["tb_codsett"] != DBNull.Value)
      {
        _tabcena.tb_codsett = Convert.ToInt16(rd["tb_codsett"]);
	    }	

	    if (rd["tb_tipripa"] != DBNull.Value)
      {
        _tabcena.tb_tipripa = Convert.ToString(rd["tb_tipripa"]);
	    }	

	    if (rd["tb_contoripa"] != DBNull.Value)
      {
        _tabcena.tb_contoripa = Convert.ToInt32(rd["tb_contoripa"]);
	    }	

	    if (rd["tb_origripa"] != DBNull.Value)
      {
        _tabcena.tb_origripa = Convert.ToString(rd["tb_origripa"]);
	    }	

	    if (rd["tb_artfam"] != DBNull.Value)
      {
        _tabcena.tb_artfam = Convert.ToString(rd["tb_artfam"]);
	    }	

	    if (rd["tb_mastroripa"] != DBNull.Value)
      {
        _tabcena.tb_mastroripa = Convert.ToInt32(rd["tb_mastroripa"]);
	    }	

	    if (rd["tb_coddivi"] != DBNull.Value)
      {
        _tabcena.tb_coddivi = Convert.ToInt16(rd["tb_coddivi"]);
	    }	

	    if (rd["tb_nteste"] != DBNull.Value)
      {
        // The column is read as decimal, although AddParameters writes it as Float.
        // Convert.ToDecimal of a double such as 2.5 gives 2.5m.
        _tabcena.tb_nteste = Convert.ToDecimal(rd["tb_nteste"]);
	    }	

	    if (rd["tb_nmq"] != DBNull.Value)
      {
        _tabcena.tb_nmq = Convert.ToDecimal(rd["tb_nmq"]);
	    }	

	    if (rd["tb_naltro"] != DBNull.Value)
      {
        _tabcena.tb_naltro = Convert.ToDecimal(rd["tb_naltro"]);
	    }	

	    if (rd["tb_codstab"] != DBNull.Value)
      {
        _tabcena.tb_codstab = Convert.ToInt32(rd["tb_codstab"]);
	    }	

	    if (rd["tb_coddica"] != DBNull.Value)
      {
        _tabcena.tb_coddica = Convert.ToString(rd["tb_coddica"]);
	    }	

	    if (rd["tb_coddicv"] != DBNull.Value)
      {
        _tabcena.tb_coddicv = Convert.ToString(rd["tb_coddicv"]);
	    }	

	    if (rd["tb_codtcdc"] != DBNull.Value)
      {
        _tabcena.tb_codtcdc = Convert.ToInt16(rd["tb_codtcdc"]);
	    }	
		
		  // Marked as existing, so a later Save on this object issues an UPDATE keyed on the
		  // loaded codditt and tb_codcena.
		  _tabcena.IsNew = false;
		  return _tabcena;
    }

    /// <summary>
    /// Loads every row with no filter or order. The command has no connection yet; GetByDataReader
    /// attaches one.
    /// </summary>
    public static tabcena_Collection GetAllCollection()
    {

    return GetByDataReader(new SqlCommand("SELECT * FROM tabcena "));
    }

    /// <summary>
    /// ColsOrder is checked by VerificaOrdinamento before it is pasted into the SQL text, because
    /// an ORDER BY list cannot be passed as a SQL parameter.
    /// </summary>
    public static tabcena_Collection GetAllCollection_Ord(string ColsOrder)
    {
    VerificaOrdinamento(ColsOrder);
    return GetByDataReader(new SqlCommand("SELECT * FROM tabcena ORDER BY " + ColsOrder + " "));
    }

    /// <summary>
    /// Runs the same query as GetAllCollection but returns the raw DataTable from
    /// TnetSql.ExecuteReader, so no tabcena objects are built and no constructor defaults are
    /// applied.
    /// </summary>
    public static DataTable GetAllDatatable()
    {
    return TnetSql.ExecuteReader("SELECT * FROM tabcena");
    }

    /// <summary>
    /// Returns a DataTable ordered by ColsOrder, which is checked the same way as in
    /// GetAllCollection_Ord.
    /// </summary>
    public static DataTable GetAllDatatable_Ord(string ColsOrder)
    {
    VerificaOrdinamento(ColsOrder);
    return TnetSql.ExecuteReader("SELECT * FROM tabcena ORDER BY " + ColsOrder + " ");
    }

    /// <summary>
    /// Accetta solo elenchi di colonne con ASC/DESC opzionale.
    /// </summary>
    private static void VerificaOrdinamento(string ColsOrder)
    {
      // Null or empty text returns without any pattern check and without throwing.
      if (String.IsNullOrEmpty(ColsOrder))
        return;
      // Accepts one or more comma-separated names made of letters, digits, underscores, dots and
      // square brackets, each optionally followed by ASC or DESC in any case. For example
      // "tb_descena desc, [codditt]" passes. "tb_descena; x" and "LEN(tb_descena)" throw, because
      // semicolons and parentheses are not in the allowed set.
      if (!Regex.IsMatch(ColsOrder, @"^\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*(,\s*[\w\.\[\]]+(\s+(ASC|DESC))?\s*)*$", RegexOptions.IgnoreCase))
        throw new ArgumentException("Ordinamento non valido", "ColsOrder");
    }

    /// <summary>
    /// Runs cmd on a new connection built from TnetSql.ConnectionString, replacing any connection
    /// cmd already had, and maps every returned row through GetByReaderRow. The reader and
    /// connection are closed in finally whether reading succeeds or not. An empty result gives an
    /// empty collection with a total of 0.
    /// </summary>
    public static tabcena_Collection GetByDataReader(SqlCommand cmd)
    {
      tabcena_Collection _tabcenaCollection = new tabcena_Collection();
		
      SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
      SqlDataReader rd = null;
      cmd.Connection = cn;
      cn.Open();
      bool isFirst = true;

      try
      {
        // Any failure from here on is rethrown as a plain Exception with the same message and the
        // original as InnerException. Callers that want to catch SqlException must therefore look
        // at InnerException.
        rd = cmd.ExecuteReader();
        while (rd.Read())
        {
            // Only the first row is probed for the totaleRigheQuery column, since a single total
            // applies to the whole result.
            if (isFirst)
            {
                isFirst = false;
                try
                {
                   // If the column is absent, the indexer throws and the empty catch leaves the
                   // total at 0. A value that is not a boxed int, such as a bigint, also fails the
                   // cast and leaves 0.
                   _tabcenaCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                }
                catch
                {
                }
            }
            _tabcenaCollection.Add(GetByReaderRow(rd));
        }
      }

      catch (SqlException SqlEx)
      {
        throw new Exception(SqlEx.Message, SqlEx);
      }
      catch (Exception Ex)
      {
        throw new Exception(Ex.Message, Ex);
      }
      finally
      {
        if(rd != null && !rd.IsClosed) rd.Close();
        // The connection is closed and disposed even when rd was never created, for example when
        // ExecuteReader itself fails.
        cn.Close();
        cn.Dispose();

      }

      return _tabcenaCollection;
    }


		/// <summary>
		/// Looks up one row by its two key values through tabcena_Query, adding an equality
		/// condition on each key column. It returns the first match, or null when there is none.
		/// </summary>
		public static tabcena GetByPk(object par_codditt, object par_tb_codcena)
    {
      tabcena_Query q = new tabcena_Query();

      q.AddWhereUguale("codditt",par_codditt);

      q.AddWhereUguale("tb_codcena",par_tb_codcena);

      tabcena_Collection c = q.GetCollection();
      if (c.Count > 0)
        return c[0];
      else
        return null;
    }
    #endregion

    #region "Insert/Update/Delete + Save"

       /// <summary>
       /// Adds one parameter for each of the 19 columns, in the order of the Columns list. Each
       /// null field becomes DBNull.Value, and SqlDbType is set after construction so the parameter
       /// is typed even when its value is DBNull. INSERT and UPDATE both use this full set; the
       /// UPDATE uses codditt and tb_codcena only in its WHERE clause.
       /// </summary>
       private void AddParameters(SqlCommand cmd)
    {
		 SqlParameter par_codditt;
      if (_codditt == null)
        {
          par_codditt = new SqlParameter("@codditt", DBNull.Value);
        }
        else
        {
          par_codditt = new SqlParameter("@codditt",_codditt);
        }
          par_codditt.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_codditt);

		 SqlParameter par_tb_codcena;
      if (_tb_codcena == null)
        {
          par_tb_codcena = new SqlParameter("@tb_codcena", DBNull.Value);
        }
        else
        {
          par_tb_codcena = new SqlParameter("@tb_codcena",_tb_codcena);
        }
          par_tb_codcena.SqlDbType = SqlDbType.SmallInt;
       cmd.Parameters.Add(par_tb_codcena);

		 SqlParameter par_tb_descena;
      if (_tb_descena == null)
        {
          par_tb_descena = new SqlParameter("@tb_descena", DBNull.Value);
        }
        else
        {
          par_tb_descena = new SqlParameter("@tb_descena",_tb_descena);
        }
          par_tb_descena.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_tb_descena);

		 SqlParameter par_tb_nomresp;
      if (_tb_nomresp == null)
        {
          par_tb_nomresp = new SqlParameter("@tb_nomresp", DBNull.Value);
        }
        else
        {
          par_tb_nomresp = new SqlParameter("@tb_nomresp",_tb_nomresp);
        }
          par_tb_nomresp.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_tb_nomresp);

		 SqlParameter par_tb_tipcena;
      if (_tb_tipcena == null)
        {
          par_tb_tipcena = new SqlParameter("@tb_tipcena", DBNull.Value);
        }
        else
        {
          par_tb_tipcena = new SqlParameter("@tb_tipcena",_tb_tipcena);
        }
          par_tb_tipcena.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_tb_tipcena);

		 SqlParameter par_tb_codsett;
      if (_tb_codsett == null)
        {
          par_tb_codsett = new SqlParameter("@tb_codsett", DBNull.Value);
        }
        else
        {
          par_tb_codsett = new SqlParameter("@tb_codsett",_tb_codsett);
        }
          par_tb_codsett.SqlDbType = SqlDbType.SmallInt;
       cmd.Parameters.Add(par_tb_codsett);

		 SqlParameter par_tb_tipripa;
      if (_tb_tipripa == null)
        {
          par_tb_tipripa = new SqlParameter("@tb_tipripa", DBNull.Value);
        }
        else
        {
          par_tb_tipripa = new SqlParameter("@tb_tipripa",_tb_tipripa);
        }
          par_tb_tipripa.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_tb_tipripa);

		 SqlParameter par_tb_contoripa;
      if (_tb_contoripa == null)
        {
          par_tb_contoripa = new SqlParameter("@tb_contoripa", DBNull.Value);
        }
        else
        {
          par_tb_contoripa = new SqlParameter("@tb_contoripa",_tb_contoripa);
        }
          par_tb_contoripa.SqlDbType = SqlDbType.Int;
       cmd.Parameters.Add(par_tb_contoripa);

		 SqlParameter par_tb_origripa;
      if (_tb_origripa == null)
        {
          par_tb_origripa = new SqlParameter("@tb_origripa", DBNull.Value);
        }
        else
        {
          par_tb_origripa = new SqlParameter("@tb_origripa",_tb_origripa);
        }
          par_tb_origripa.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_tb_origripa);

		 SqlParameter par_tb_artfam;
      if (_tb_artfam == null)
        {
          par_tb_artfam = new SqlParameter("@tb_artfam", DBNull.Value);
        }
        else
        {
          par_tb_artfam = new SqlParameter("@tb_artfam",_tb_artfam);
        }
          par_tb_artfam.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_tb_artfam);

		 SqlParameter par_tb_mastroripa;
      if (_tb_mastroripa == null)
        {
          par_tb_mastroripa = new SqlParameter("@tb_mastroripa", DBNull.Value);
        }
        else
        {
          par_tb_mastroripa = new SqlParameter("@tb_mastroripa",_tb_mastroripa);
        }
          par_tb_mastroripa.SqlDbType = SqlDbType.Int;
       cmd.Parameters.Add(par_tb_mastroripa);

		 SqlParameter par_tb_coddivi;
      if (_tb_coddivi == null)
        {
          par_tb_coddivi = new SqlParameter("@tb_coddivi", DBNull.Value);
        }
        else
        {
          par_tb_coddivi = new SqlParameter("@tb_coddivi",_tb_coddivi);
        }
          par_tb_coddivi.SqlDbType = SqlDbType.SmallInt;
       cmd.Parameters.Add(par_tb_coddivi);

		 SqlParameter par_tb_nteste;
      if (_tb_nteste == null)
        {
          par_tb_nteste = new SqlParameter("@tb_nteste", DBNull.Value);
        }
        else
        {
          par_tb_nteste = new SqlParameter("@tb_nteste",_tb_nteste);
        }
          // The three decimal fields are sent as Float, matching the Float entries in
          // tabcena_Query, so a value such as 0.1m reaches the server as a double.
          par_tb_nteste.SqlDbType = SqlDbType.Float;
       cmd.Parameters.Add(par_tb_nteste);

		 SqlParameter par_tb_nmq;
      if (_tb_nmq == null)
        {
          par_tb_nmq = new SqlParameter("@tb_nmq", DBNull.Value);
        }
        else
        {
          par_tb_nmq = new SqlParameter("@tb_nmq",_tb_nmq);
        }
          par_tb_nmq.SqlDbType = SqlDbType.Float;
       cmd.Parameters.Add(par_tb_nmq);

		 SqlParameter par_tb_naltro;
      if (_tb_naltro == null)
        {
          par_tb_naltro = new SqlParameter("@tb_naltro", DBNull.Value);
        }
        else
        {
          par_tb_naltro = new SqlParameter("@tb_naltro",_tb_naltro);
        }
          par_tb_naltro.SqlDbType = SqlDbType.Float;
       cmd.Parameters.Add(par_tb_naltro);

		 SqlParameter par_tb_codstab;
      if (_tb_codstab == null)
        {
          par_tb_codstab = new SqlParameter("@tb_codstab", DBNull.Value);
        }
        else
        {
          par_tb_codstab = new SqlParameter("@tb_codstab",_tb_codstab);
        }
          par_tb_codstab.SqlDbType = SqlDbType.Int;
       cmd.Parameters.Add(par_tb_codstab);

		 SqlParameter par_tb_coddica;
      if (_tb_coddica == null)
        {
          par_tb_coddica = new SqlParameter("@tb_coddica", DBNull.Value);
        }
        else
        {
          par_tb_coddica = new SqlParameter("@tb_coddica",_tb_coddica);
        }
          par_tb_coddica.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_tb_coddica);

		 SqlParameter par_tb_coddicv;
      if (_tb_coddicv == null)
        {
          par_tb_coddicv = new SqlParameter("@tb_coddicv", DBNull.Value);
        }
        else
        {
          par_tb_coddicv = new SqlParameter("@tb_coddicv",_tb_coddicv);
        }
          par_tb_coddicv.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_tb_coddicv);

		 SqlParameter par_tb_codtcdc;
      if (_tb_codtcdc == null)
        {
          par_tb_codtcdc = new SqlParameter("@tb_codtcdc", DBNull.Value);
        }
        else
        {
          par_tb_codtcdc = new SqlParameter("@tb_codtcdc",_tb_codtcdc);
        }
          par_tb_codtcdc.SqlDbType = SqlDbType.SmallInt;
       cmd.Parameters.Add(par_tb_codtcdc);
    }

    /// <summary>
    /// Verifica runs first, so an over-long string throws before any parameter is built. The
    /// command is returned without a connection.
    /// </summary>
    public SqlCommand GetInsertCommand()
    {
        Verifica();
        SqlCommand cmd = new SqlCommand();
        AddParameters(cmd);

        // Query Insert
        cmd.CommandText = "INSERT INTO tabcena(codditt, tb_codcena, tb_descena, tb_nomresp, tb_tipcena, tb_codsett, tb_tipripa, tb_contoripa, tb_origripa, tb_artfam, tb_mastroripa, tb_coddivi, tb_nteste, tb_nmq, tb_naltro, tb_codstab, tb_coddica, tb_coddicv, tb_codtcdc) VALUES (@codditt, @tb_codcena, @tb_descena, @tb_nomresp, @tb_tipcena, @tb_codsett, @tb_tipripa, @tb_contoripa, @tb_origripa, @tb_artfam, @tb_mastroripa, @tb_coddivi, @tb_nteste, @tb_nmq, @tb_naltro, @tb_codstab, @tb_coddica, @tb_coddicv, @tb_codtcdc)";

        return cmd;
    }

    public int Insert()
    {
        // Returns whatever TnetSql.ExecuteNonQuery returns for the INSERT from GetInsertCommand.
        // Verifica failures throw before anything is sent.
        return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
    }

    /// <summary>
    /// Writes every non-key column from the current fields, including nulls and constructor
    /// defaults, to the row that matches codditt and tb_codcena. The key columns are never in the
    /// SET list, so changing them on a loaded object makes the UPDATE target a different row, or
    /// none.
    /// </summary>
    public SqlCommand GetUpdateCommand()
    {
        Verifica();
        SqlCommand cmd = new SqlCommand();
        AddParameters(cmd);

        // Query Update
        cmd.CommandText = "UPDATE tabcena SET " +
        "tb_descena = @tb_descena," +
        "tb_nomresp = @tb_nomresp," +
        "tb_tipcena = @tb_tipcena," +
        "tb_codsett = @tb_codsett," +
        "tb_tipripa = @tb_tipripa," +
        "tb_contoripa = @tb_contoripa," +
        "tb_origripa = @tb_origripa," +
        "tb_artfam = @tb_artfam," +
        "tb_mastroripa = @tb_mastroripa," +
        "tb_coddivi = @tb_coddivi," +
        "tb_nteste = @tb_nteste," +
        "tb_nmq = @tb_nmq," +
        "tb_naltro = @tb_naltro," +
        "tb_codstab = @tb_codstab," +
        "tb_coddica = @tb_coddica," +
        "tb_coddicv = @tb_coddicv," +
        "tb_codtcdc = @tb_codtcdc" +
" WHERE codditt = @codditt AND tb_codcena = @tb_codcena";

        return cmd;

    }

    public int Update()
    {
        return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
    }

    /// <summary>
    /// Builds only the two key parameters instead of calling AddParameters, and does not call
    /// Verifica. A null key is sent as DBNull, and with ANSI null comparison "= NULL" matches no
    /// row.
    /// </summary>
    public SqlCommand GetDeleteCommand()
    {
        SqlCommand cmd = new SqlCommand();

         SqlParameter par_codditt;
          if (_codditt == null)
          {
            par_codditt = new SqlParameter("@codditt", DBNull.Value);
          }
          else
          {
            par_codditt = new SqlParameter("@codditt",_codditt);
          }
          par_codditt.SqlDbType = SqlDbType.VarChar;
       cmd.Parameters.Add(par_codditt);

         SqlParameter par_tb_codcena;
          if (_tb_codcena == null)
          {
            par_tb_codcena = new SqlParameter("@tb_codcena", DBNull.Value);
          }
          else
          {
            par_tb_codcena = new SqlParameter("@tb_codcena",_tb_codcena);
          }
          par_tb_codcena.SqlDbType = SqlDbType.SmallInt;
       cmd.Parameters.Add(par_tb_codcena);

        // Query Delete
        cmd.CommandText = "DELETE tabcena WHERE codditt = @codditt AND tb_codcena = @tb_codcena";

        return cmd;
    }

    public int Delete()
    {
        return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
    }

    /// <summary>
    /// IsNew is left unchanged here. After an insert through Save the object still reports IsNew,
    /// so a second Save issues another INSERT.
    /// </summary>
    public void Save()
    {
      if (IsNew)
        Insert();
      else
        Update();
    }

    /// <summary>
    /// Chooses the same command Save would run, but returns it without executing it.
    /// </summary>
    public SqlCommand GetSaveCommand()
    {
      if (IsNew)
        return GetInsertCommand();
      else
        return GetUpdateCommand();
    }

    /// <summary>
    /// Checks string lengths against the same limits GetLength reports: 12 for codditt, tb_coddica
    /// and tb_coddicv, 30 for tb_descena and tb_nomresp, and 1 for the four single-letter codes.
    /// Null or empty strings pass. For example, tb_tipcena = "PX" has length 2 &gt; 1 and throws.
    /// Numeric fields are not checked.
    /// </summary>
    private void Verifica()
    {
      if (!String.IsNullOrEmpty(this._codditt) && this._codditt.Length > 12)
			{
			throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");			}
      if (!String.IsNullOrEmpty(this._tb_descena) && this._tb_descena.Length > 30)
			{
			throw new Exception("Campo tb_descena: la lunghezza eccede i 30 caratteri consentiti");			}
      if (!String.IsNullOrEmpty(this._tb_nomresp) && this._tb_nomresp.Length > 30)
			{
			throw new Exception("Campo tb_nomresp: la lunghezza eccede i 30 caratteri consentiti");			}
      if (!String.IsNullOrEmpty(this._tb_tipcena) && this._tb_tipcena.Length > 1)
			{
			throw new Exception("Campo tb_tipcena: la lunghezza eccede i 1 caratteri consentiti");			}
      if (!String.IsNullOrEmpty(this._tb_tipripa) && this._tb_tipripa.Length > 1)
			{
			throw new Exception("Campo tb_tipripa: la lunghezza eccede i 1 caratteri consentiti");			}
      if (!String.IsNullOrEmpty(this._tb_origripa) && this._tb_origripa.Length > 1)
			{
			throw new Exception("Campo tb_origripa: la lunghezza eccede i 1 caratteri consentiti");			}
      if (!String.IsNullOrEmpty(this._tb_artfam) && this._tb_artfam.Length > 1)
			{
			throw new Exception("Campo tb_artfam: la lunghezza eccede i 1 caratteri consentiti");			}
      if (!String.IsNullOrEmpty(this._tb_coddica) && this._tb_coddica.Length > 12)
			{
			throw new Exception("Campo tb_coddica: la lunghezza eccede i 12 caratteri consentiti");			}
      if (!String.IsNullOrEmpty(this._tb_coddicv) && this._tb_coddicv.Length > 12)
			{
			throw new Exception("Campo tb_coddicv: la lunghezza eccede i 12 caratteri consentiti");			}
    }
    #endregion
		#region "Metodi di Istanza"
		/// <summary>
		/// Returns the maximum length for the nine string columns and -1 for the numeric columns
		/// and any other name. The comparison is case-sensitive, so "TB_DESCENA" also gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{ 
      if ((campo == "codditt"))
			{ 
        return 12;			}
      if ((campo == "tb_descena"))
			{ 
        return 30;			}
      if ((campo == "tb_nomresp"))
			{ 
        return 30;			}
      if ((campo == "tb_tipcena"))
			{ 
        return 1;			}
      if ((campo == "tb_tipripa"))
			{ 
        return 1;			}
      if ((campo == "tb_origripa"))
			{ 
        return 1;			}
      if ((campo == "tb_artfam"))
			{ 
        return 1;			}
      if ((campo == "tb_coddica"))
			{ 
        return 12;			}
      if ((campo == "tb_coddicv"))
			{ 
        return 12;			}
			return -1;
		}



        /// <summary>
        /// Performs the same key lookup as GetByPk, but against the database chosen by idDb through
        /// GetCollection(idDb).
        /// </summary>
        public static tabcena GetByPk(object par_codditt, object par_tb_codcena, string idDb)
        {
            tabcena_Query q = new tabcena_Query();
            q.AddWhereUguale("codditt", par_codditt);
            q.AddWhereUguale("tb_codcena", par_tb_codcena);
            tabcena_Collection c = q.GetCollection(idDb);
            if (c.Count > 0)
                return c[0];
            else
                return null;
        }

        /// <summary>
        /// Matches GetByDataReader(SqlCommand) step for step, except that the connection string
        /// comes from TnetSql.GetScringaconnessioneDbAlternativo(idDb). Any change to row mapping
        /// or error handling has to be made in both overloads to keep them consistent.
        /// </summary>
        public static tabcena_Collection GetByDataReader(SqlCommand cmd, string idDb)
        {
            tabcena_Collection _tabcenaCollection = new tabcena_Collection();

            SqlConnection cn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            bool isFirst = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (isFirst)
                    {
                        isFirst = false;
                        try
                        {
                            // Reads the same first-row total as the single-database overload; a
                            // missing or non-int value leaves 0.
                            _tabcenaCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    _tabcenaCollection.Add(GetByReaderRow(rd));
                }
            }

            catch (SqlException SqlEx)
            {
                throw new Exception(SqlEx.Message, SqlEx);
            }
            catch (Exception Ex)
            {
                throw new Exception(Ex.Message, Ex);
            }
            finally
            {
                if (rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();

            }

            return _tabcenaCollection;
        }



    #endregion

  }

  [Serializable()]
  public class tabcena_Collection : List<tabcena>
  {
    /// <summary>
    /// Holds the total copied by GetByDataReader from the totaleRigheQuery column of the first row.
    /// It stays 0 when that column is missing or the result is empty, and it can differ from Count,
    /// which counts only the rows actually read.
    /// </summary>
    private int _totaleRighePerPaginazione;

    public tabcena_Collection()
    {
    }

    public int TotaleRighePerPaginazione
    {
        get { return _totaleRighePerPaginazione; }
        set { _totaleRighePerPaginazione = value; } 
    }
  }


  public class tabcena_Query : EntityQuery
  {
    public tabcena_Query()
    {
     // The base SELECT wraps the table in a derived table aliased tabcena. selectTop1 does the
     // same but limits the inner query to one row.
     this.select = "SELECT * FROM (SELECT * FROM tabcena) AS tabcena";
      this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM tabcena) AS tabcena";
 
      // popolo la collection dei tipi di dato
			EntityQuery_ColumnSqlDbType type = new EntityQuery_ColumnSqlDbType();
				// This column-to-SqlDbType map is handed to the base class through
				// ColumnCollectionSqldbtype. Its entries match the types set in AddParameters,
				// including Float for the three decimal columns.
				type.Add("codditt", SqlDbType.VarChar);
				type.Add("tb_codcena", SqlDbType.SmallInt);
				type.Add("tb_descena", SqlDbType.VarChar);
				type.Add("tb_nomresp", SqlDbType.VarChar);
				type.Add("tb_tipcena", SqlDbType.VarChar);
				type.Add("tb_codsett", SqlDbType.SmallInt);
				type.Add("tb_tipripa", SqlDbType.VarChar);
				type.Add("tb_contoripa", SqlDbType.Int);
				type.Add("tb_origripa", SqlDbType.VarChar);
				type.Add("tb_artfam", SqlDbType.VarChar);
				type.Add("tb_mastroripa", SqlDbType.Int);
				type.Add("tb_coddivi", SqlDbType.SmallInt);
				type.Add("tb_nteste", SqlDbType.Float);
				type.Add("tb_nmq", SqlDbType.Float);
				type.Add("tb_naltro", SqlDbType.Float);
				type.Add("tb_codstab", SqlDbType.Int);
				type.Add("tb_coddica", SqlDbType.VarChar);
				type.Add("tb_coddicv", SqlDbType.VarChar);
				type.Add("tb_codtcdc", SqlDbType.SmallInt);
			ColumnCollectionSqldbtype = type;
		}

    public tabcena_Collection GetCollection()
    {
      // Builds the command with GetSqlCommand and reads it through tabcena.GetByDataReader on the
      // default connection.
      return tabcena.GetByDataReader(this.GetSqlCommand());
    }


    public tabcena_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
    {
      // numPagina is nullable and is passed unchanged to GetSqlCommandPaged. If the paged command
      // returns a totaleRigheQuery column, the collection's TotaleRighePerPaginazione holds that
      // value.
      return tabcena.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina,ordineGriglia));
    }

    public tabcena_Collection GetCollection(string idDb)
    {
        // Works like GetCollection(), but reads from the database selected by idDb.
        return tabcena.GetByDataReader(this.GetSqlCommand(), idDb);
    }
  }
}
