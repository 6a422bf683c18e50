/*
 * Maps rows of T_Tmp_Multifile, keyed by a Guid, to objects that hold a user name and an integer,
 * text, decimal and date value, and writes them back. Reads go through GetByDataReader, which
 * opens its own connection and turns rows into objects with GetByReaderRow. Writes build commands
 * from the field values through Verifica and AddParameters and run them with
 * TnetSql.ExecuteNonQuery. IsNew is true after construction and false after loading, and it
 * decides whether Save inserts or updates. A row can also be deleted by key alone through the
 * static Delete(Guid).
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace DB {
/// <summary>
///		[Description: Entity che rappresenta il database: T_Tmp_MultifileDatabase]
/// </summary>
	public class T_Tmp_Multifile : EntityGeneric
	{	
		#region Const
		public struct Columns {
			public const string Id_Key_Tmp = "Id_Key_Tmp";
			public const string Utente = "Utente";
			public const string ValoreNumerico = "ValoreNumerico";
			public const string ValoreStringa = "ValoreStringa";
			public const string ValoreDecimale = "ValoreDecimale";
			public const string ValoreData = "ValoreData";
		}
		#endregion		
		
    /// <summary>
    /// Holds the name of the computed ValoreData_Str property, which has no table column of its
    /// own.
    /// </summary>
    public struct ColumnsFix
    {
        public const string ValoreData_Str = "ValoreData_Str";
    }

    #region Private Fields
    private Guid? _Id_Key_Tmp;
		private String _Utente;
		private Int32? _ValoreNumerico;
		private String _ValoreStringa;
		private Decimal? _ValoreDecimale;
		private DateTime? _ValoreData;
		#endregion
		
		#region Private Fields for Tracking
		private bool _IsNew;
		#endregion
		
		#region Public Properties
		public Guid? Id_Key_Tmp
		{
			get { return _Id_Key_Tmp; }
			set { _Id_Key_Tmp = value; }
		}

		public String Utente
		{
			get { return _Utente; }
			set { _Utente = value; }
		}

		public Int32? ValoreNumerico
		{
			get { return _ValoreNumerico; }
			set { _ValoreNumerico = value; }
		}

		public String ValoreStringa
		{
			get { return _ValoreStringa; }
			set { _ValoreStringa = value; }
		}

		public Decimal? ValoreDecimale
		{
			get { return _ValoreDecimale; }
			set { _ValoreDecimale = value; }
		}

		public DateTime? ValoreData
		{
			get { return _ValoreData; }
			set { _ValoreData = value; }
		}

        /// <summary>
        /// Gives a text view of ValoreData through TnetConvert. The getter and setter share
        /// ValoreData's backing field, so setting this property replaces ValoreData.
        /// </summary>
        public String ValoreData_Str
        {
            get { return TnetConvert.ToDataString(_ValoreData); }
            set { _ValoreData = TnetConvert.ToDatetimeOrNull(value); }
        }
        #endregion
		
		#region Conversione tipi Nullable
		/// <summary>
		/// A null key makes ToString return an empty string, which new Guid rejects with
		/// FormatException, so the catch returns Guid.Empty.
		/// </summary>
		public Guid NN_Id_Key_Tmp { get { try{return new Guid(_Id_Key_Tmp.ToString());}catch{return Guid.Empty;}} }
		/// <summary>
		/// A null number converts to 0, and the decimal below does the same.
		/// </summary>
		public int NN_ValoreNumerico { get { try{return Convert.ToInt32(_ValoreNumerico);}catch{return 0;}} }
		public decimal NN_ValoreDecimale { get { try{return Convert.ToDecimal(_ValoreDecimale);}catch{return 0;}} }
		public DateTime NN_ValoreData { get { try{return Convert.ToDateTime(_ValoreData);}catch{return new DateTime(1900,1,1);}} }
		#endregion
		
		#region Public Properties for Tracking
		public bool IsNew {
			get { return _IsNew;}
			set { _IsNew = value;}
		}
		#endregion

        #region Constructors
        /// <summary>
        /// Initializes a new instance of the T_Tmp_Multifile class.
        /// </summary>
        public T_Tmp_Multifile()
        {
            // A freshly built object counts as not yet stored and has no default values.
            _IsNew = true;
        }
        #endregion

        #region Retrieve Methods

        #region GetByReaderRow
        /// <summary>
        /// Copies each non-DBNull column into a new object and marks it as loaded. NULL columns
        /// leave their properties null, and all six columns must be present by name.
        /// </summary>
        private static T_Tmp_Multifile GetByReaderRow(SqlDataReader rd)
		{      
			T_Tmp_Multifile c = new T_Tmp_Multifile();
				
			if(rd["Id_Key_Tmp"] != DBNull.Value)
				c.Id_Key_Tmp = new Guid(rd["Id_Key_Tmp"].ToString());
			if(rd["Utente"] != DBNull.Value)
				c.Utente = Convert.ToString(rd["Utente"]);
			if(rd["ValoreNumerico"] != DBNull.Value)
				c.ValoreNumerico = Convert.ToInt32(rd["ValoreNumerico"]);
			if(rd["ValoreStringa"] != DBNull.Value)
				c.ValoreStringa = Convert.ToString(rd["ValoreStringa"]);
			if(rd["ValoreDecimale"] != DBNull.Value)
				c.ValoreDecimale = Convert.ToDecimal(rd["ValoreDecimale"]);
			if(rd["ValoreData"] != DBNull.Value)
				c.ValoreData = Convert.ToDateTime(rd["ValoreData"]);
            
			c.IsNew = false;
			return c; 
		}
		#endregion
		
		#region Collection
		/// <summary>
		/// Loads every row in no set order, and GetByDataReader supplies the connection.
		/// </summary>
		public static T_Tmp_Multifile_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand();
			cmd.CommandText="SELECT * FROM T_Tmp_Multifile ";
    
			return GetByDataReader(cmd);
		}
		/// <summary>
		/// ColsOrder is concatenated into the SQL text after CheckColsOrder has matched it against
		/// the allowed pattern.
		/// </summary>
		public static T_Tmp_Multifile_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd = new SqlCommand();
			cmd.CommandText="SELECT * FROM T_Tmp_Multifile ORDER BY " + CheckColsOrder(ColsOrder) + " ";
    
			return GetByDataReader(cmd);
		}
		#endregion

		#region Datatable
		/// <summary>
		/// Returns raw rows as a DataTable, with no entity mapping and no IsNew tracking.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM T_Tmp_Multifile");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM T_Tmp_Multifile ORDER BY " + CheckColsOrder(ColsOrder) + " ");

		}

		/// <summary>
		/// Null or empty input passes unchecked. Other text must match TnetSql.ORDINAMENTO_COLONNE,
		/// ignoring case, or ArgumentException is thrown before the query is built.
		/// </summary>
		private static string CheckColsOrder(string ColsOrder)
		{
			if (!String.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
				throw new ArgumentException("Ordinamento non valido");
			return ColsOrder;
		}
		#endregion
		
		#region GetByDataReader
		/// <summary>
		/// Runs the given SELECT on a new connection, replacing the command's own Connection, and
		/// maps every row into the collection.
		/// </summary>
		public static T_Tmp_Multifile_Collection GetByDataReader(SqlCommand cmd)
		{
			T_Tmp_Multifile_Collection coll = new T_Tmp_Multifile_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);

			cmd.Connection = cn;
			cn.Open();
			SqlDataReader rd=null;
            bool isFirst = true;
            try
			{
				rd=cmd.ExecuteReader();
				
				while(rd.Read())
				{
                    if (isFirst)
                    {
                        isFirst = false;
                        // Results without an int totaleRigheQuery column throw here, and the empty
                        // catch leaves the count at 0.
                        try
                        {
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }
					coll.Add(GetByReaderRow(rd));
				}
			}
			catch(SqlException sqlex)
			{
				// Rethrows as a plain Exception that keeps the message and the original as
				// InnerException.
				throw new Exception(sqlex.Message,sqlex);
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message,ex);
			}
			finally
			{
				// The reader and connection are closed on both success and failure.
				if(rd != null && !rd.IsClosed) {rd.Close();}
				cn.Close();
                cn.Dispose();
            }
			
			return coll;
		}
		#endregion
		#endregion
		#region GetByPK

		/// <summary>
		/// Takes no key and applies no filter. It returns the first row the unfiltered query
		/// yields, or null when the table is empty.
		/// </summary>
		public static T_Tmp_Multifile GetByPk(  )
		{
            T_Tmp_Multifile_Query q = new T_Tmp_Multifile_Query();
            T_Tmp_Multifile_Collection coll = q.GetCollection();

            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
		#endregion
	#region Insert-Update-Delete
		#region AddParameters
		/// <summary>
		/// Adds one typed parameter per column, with DBNull for null fields, so that insert, update
		/// and delete all read the same named parameters.
		/// </summary>
		private void AddParameters(SqlCommand cmd)
		{
			
			SqlParameter par_Id_Key_Tmp;
			if (_Id_Key_Tmp==null)
				par_Id_Key_Tmp=new SqlParameter("@Id_Key_Tmp", DBNull.Value);
			else
				par_Id_Key_Tmp=new SqlParameter("@Id_Key_Tmp", _Id_Key_Tmp);
			par_Id_Key_Tmp.SqlDbType=SqlDbType.UniqueIdentifier ;
			cmd.Parameters.Add(par_Id_Key_Tmp);
			
			SqlParameter par_Utente;
			if (_Utente==null)
				par_Utente=new SqlParameter("@Utente", DBNull.Value);
			else
				par_Utente=new SqlParameter("@Utente", _Utente);
			par_Utente.SqlDbType=SqlDbType.NVarChar ;
			cmd.Parameters.Add(par_Utente);
			
			SqlParameter par_ValoreNumerico;
			if (_ValoreNumerico==null)
				par_ValoreNumerico=new SqlParameter("@ValoreNumerico", DBNull.Value);
			else
				par_ValoreNumerico=new SqlParameter("@ValoreNumerico", _ValoreNumerico);
			par_ValoreNumerico.SqlDbType=SqlDbType.Int ;
			cmd.Parameters.Add(par_ValoreNumerico);
			
			SqlParameter par_ValoreStringa;
			if (_ValoreStringa==null)
				par_ValoreStringa=new SqlParameter("@ValoreStringa", DBNull.Value);
			else
				par_ValoreStringa=new SqlParameter("@ValoreStringa", _ValoreStringa);
			par_ValoreStringa.SqlDbType=SqlDbType.NVarChar ;
			cmd.Parameters.Add(par_ValoreStringa);
			
			SqlParameter par_ValoreDecimale;
			if (_ValoreDecimale==null)
				par_ValoreDecimale=new SqlParameter("@ValoreDecimale", DBNull.Value);
			else
				par_ValoreDecimale=new SqlParameter("@ValoreDecimale", _ValoreDecimale);
			par_ValoreDecimale.SqlDbType=SqlDbType.Float ;
			cmd.Parameters.Add(par_ValoreDecimale);
			
			SqlParameter par_ValoreData;
			if (_ValoreData==null)
				par_ValoreData=new SqlParameter("@ValoreData", DBNull.Value);
			else
				par_ValoreData=new SqlParameter("@ValoreData", _ValoreData);
			par_ValoreData.SqlDbType=SqlDbType.DateTime ;
			cmd.Parameters.Add(par_ValoreData);
            
        }
		#endregion		
		
		#region INSERT
		public SqlCommand GetInsertCommand()
		{
			// Length checks run before the command is built, so an over-long field throws before
			// any SQL is sent.
			Verifica();
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			
			// The Guid key comes from the object and is not generated here.
			cmd.CommandText="INSERT INTO T_Tmp_Multifile(Id_Key_Tmp, Utente, ValoreNumerico, ValoreStringa, ValoreDecimale, ValoreData) VALUES (@Id_Key_Tmp, @Utente, @ValoreNumerico, @ValoreStringa, @ValoreDecimale, @ValoreData)";
            
			return cmd;

		}
		
		public int Insert()
		{
			return TnetSql.ExecuteNonQuery(GetInsertCommand());
		}
		#endregion
		
		#region UPDATE
		public SqlCommand GetUpdateCommand()
		{	
			Verifica();
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);

			// Id_Key_Tmp is both set and matched through the same parameter, so the key stays as
			// it is while every other column of the row with that key is overwritten.
			cmd.CommandText="UPDATE T_Tmp_Multifile SET Id_Key_Tmp = @Id_Key_Tmp,Utente = @Utente,ValoreNumerico = @ValoreNumerico,ValoreStringa = @ValoreStringa,ValoreDecimale = @ValoreDecimale,ValoreData = @ValoreData WHERE Id_Key_Tmp = @Id_Key_Tmp";

			return cmd;

		}
		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		#endregion
		
		#region DELETE
		public SqlCommand GetDeleteCommand()
		{	
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			cmd.CommandText="DELETE T_Tmp_Multifile WHERE Id_Key_Tmp = @Id_Key_Tmp";
			return cmd;
		}
		
		public int Delete( )
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion
		#region SAVE
		/// <summary>
		/// Chooses INSERT or UPDATE from IsNew alone and does not change the flag. After an insert,
		/// IsNew stays true until the caller clears it.
		/// </summary>
		public void Save()
		{
			if(IsNew)
				Insert();
			else
				Update();
		}

		public SqlCommand GetSaveCommand()
		{
			if(IsNew)
				return GetInsertCommand();
			else
				return GetUpdateCommand();
		}
		#endregion
		#region Verifica
		/// <summary>
		/// Limits Utente to 50 characters and ValoreStringa to 500; null or empty values pass.
		/// Example: a 51-character Utente throws.
		/// </summary>
		private void Verifica()
		{
			if(!String.IsNullOrEmpty(_Utente) && _Utente.Length>50)
			{
				throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
			}
			if(!String.IsNullOrEmpty(_ValoreStringa) && _ValoreStringa.Length>500)
			{
				throw new Exception("Campo ValoreStringa: la lunghezza eccede i 500 caratteri consentiti");
			}
		}
		#endregion
		
		#region GetLength
		/// <summary>
		/// Returns 50 for Utente, 500 for ValoreStringa and -1 for any other name, matched
		/// case-sensitively.
		/// </summary>
		public static int GetLength(string campo)
		{
			if(campo=="Utente")
			{
				return 50;
			}
			if(campo=="ValoreStringa")
			{
				return 500;
			}
				return -1;
		}
		#endregion

    #endregion
    /// <summary>
    /// Deletes by key without needing a loaded object, and returns what TnetSql.ExecuteNonQuery
    /// returns.
    /// </summary>
    public static int Delete(Guid key)
    {
        return TnetSql.ExecuteNonQuery(GetDeleteCommandByKey(key));

    }

    /// <summary>
    /// Builds a single parameter; a Guid argument always has a value, so no DBNull branch is
    /// needed.
    /// </summary>
    public static SqlCommand GetDeleteCommandByKey(Guid key)
    {
        SqlCommand cmd = new SqlCommand();

        SqlParameter par_key = new SqlParameter("@Id_Key_Tmp", key);
        par_key.SqlDbType = SqlDbType.UniqueIdentifier;
        cmd.Parameters.Add(par_key);
        cmd.CommandText = "DELETE T_Tmp_Multifile WHERE Id_Key_Tmp = @Id_Key_Tmp";
        return cmd;

    }
}
}
