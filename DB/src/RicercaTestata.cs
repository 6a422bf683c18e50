/*
 * Maps rows of the RicercaTestata table to objects and back, using SqlClient commands built in
 * code. Reads go through GetByDataReader, which opens its own connection, turns each row into an
 * object with GetByReaderRow and returns a RicercaTestata_Collection. The filtered lookups build a
 * RicercaTestata_Query and end in that same method. Writes build a SqlCommand from the current
 * field values: Verifica checks lengths first, AddParameters supplies the shared parameter set,
 * and Insert, Update and Delete pass the command to TnetSql.ExecuteNonQuery. The IsNew flag is set
 * by the constructor and cleared by GetByReaderRow and Save, and it decides whether Save inserts
 * or updates.
 */
using System;
using System.Data.SqlClient;
using System.Data;

namespace DB {
/// <summary>
///		[Description: Entity che rappresenta il database: RicercaTestataDatabase]
/// </summary>
	public class RicercaTestata:EntityGeneric
	{	
		#region Const
		/// <summary>
		/// These constants match the column names used in the SQL text and reader lookups below, so
		/// renaming a column means changing both.
		/// </summary>
		public struct Columns {
			public const string IdTestataRicerca = "IdTestataRicerca";
			public const string Descrizione = "Descrizione";
			public const string TipoQuery = "TipoQuery";
			public const string CodificaQuery = "CodificaQuery";
			public const string VisualizzaRevisioni = "VisualizzaRevisioni";
			public const string VisualizzaScaduti = "VisualizzaScaduti";
		}
		#endregion
		
		#region Private Fields
		private Int32? _IdTestataRicerca;
		private String _Descrizione;
		private String _TipoQuery;
		private String _CodificaQuery;
		private String _VisualizzaRevisioni;
		private String _VisualizzaScaduti;
		#endregion
		
		#region Private Fields for Tracking
		/// <summary>
		/// True for an object that has not come from the table; Save and GetSaveCommand use it to
		/// choose between INSERT and UPDATE.
		/// </summary>
		private bool _IsNew;
		#endregion
		
		#region Public Properties
		public Int32? IdTestataRicerca
		{
			get { return _IdTestataRicerca; }
			set { _IdTestataRicerca = value; }
		}

		public String Descrizione
		{
			get { return _Descrizione; }
			set { _Descrizione = value; }
		}

		public String TipoQuery
		{
			get { return _TipoQuery; }
			set { _TipoQuery = value; }
		}

		public String CodificaQuery
		{
			get { return _CodificaQuery; }
			set { _CodificaQuery = value; }
		}

		public String VisualizzaRevisioni
		{
			get { return _VisualizzaRevisioni; }
			set { _VisualizzaRevisioni = value; }
		}

		public String VisualizzaScaduti
		{
			get { return _VisualizzaScaduti; }
			set { _VisualizzaScaduti = value; }
		}
		#endregion
		
		#region Conversione tipi Nullable
		/// <summary>
		/// Returns the id as a plain int. A null id converts to 0, so a 0 here cannot be told apart
		/// from a stored id of 0.
		/// </summary>
		public int NN_IdTestataRicerca { get { try { return Convert.ToInt32(_IdTestataRicerca); } catch { return 0; } } }
		#endregion
		
		#region Public Properties for Tracking
		public bool IsNew {
			get { return _IsNew;}
			set { _IsNew = value;}
		}
		#endregion

        #region Constructors
        /// <summary>
        /// Initializes a new instance of the RicercaTestata class.
        /// </summary>
        public RicercaTestata()
        {
            // A freshly built object counts as not yet stored.
            _IsNew = true;
            // Defaults to the one-character "N", which is within Verifica's limit. GetByReaderRow
            // builds objects through this constructor and overwrites the value only when the
            // column is not NULL, so a NULL column keeps "N".
            _VisualizzaScaduti = "N";
        }
        #endregion

        #region Retrieve Methods

        #region GetByReaderRow
        /// <summary>
        /// Builds one object from the reader's current row. Each column is copied only when it is
        /// not DBNull, so NULL columns leave the property null. The row must expose all six columns
        /// by name, or the indexer throws. IsNew is cleared because the object came from the table.
        /// </summary>
        private static RicercaTestata GetByReaderRow(SqlDataReader rd)
		{      
			RicercaTestata c = new RicercaTestata();
				
			if(rd["IdTestataRicerca"] != DBNull.Value)
				c.IdTestataRicerca = Convert.ToInt32(rd["IdTestataRicerca"]);
			if(rd["Descrizione"] != DBNull.Value)
				c.Descrizione = Convert.ToString(rd["Descrizione"]);
			if(rd["TipoQuery"] != DBNull.Value)
				c.TipoQuery = Convert.ToString(rd["TipoQuery"]);
			if(rd["CodificaQuery"] != DBNull.Value)
				c.CodificaQuery = Convert.ToString(rd["CodificaQuery"]);
			if(rd["VisualizzaRevisioni"] != DBNull.Value)
				c.VisualizzaRevisioni = Convert.ToString(rd["VisualizzaRevisioni"]);
			if(rd["VisualizzaScaduti"] != DBNull.Value)
				c.VisualizzaScaduti = Convert.ToString(rd["VisualizzaScaduti"]);
            
			c.IsNew = false;
			return c; 
		}
		#endregion
		
		#region Collection
		/// <summary>
		/// Loads every row in no set order. The command has no connection yet because
		/// GetByDataReader attaches one.
		/// </summary>
		public static RicercaTestata_Collection GetAllCollection()
		{
			SqlCommand cmd = new SqlCommand();
			cmd.CommandText="SELECT * FROM RicercaTestata ";
    
			return GetByDataReader(cmd);
		}
		/// <summary>
		/// ColsOrder is pasted into the SQL text, so it first passes through CheckColsOrder, which
		/// throws ArgumentException on text that does not match the allowed pattern.
		/// </summary>
		public static RicercaTestata_Collection GetAllCollection_Ord(string ColsOrder)
		{
			SqlCommand cmd = new SqlCommand();
			cmd.CommandText="SELECT * FROM RicercaTestata ORDER BY " + CheckColsOrder(ColsOrder) + " ";
    
			return GetByDataReader(cmd);
		}
		#endregion

		#region Datatable
		/// <summary>
		/// Returns the table as a DataTable from TnetSql.ExecuteReader rather than as entity
		/// objects, so no GetByReaderRow mapping or IsNew tracking applies.
		/// </summary>
		public static DataTable GetAllDatatable()
		{
			return TnetSql.ExecuteReader("SELECT * FROM RicercaTestata");
		}
		public static DataTable GetAllDatatable_Ord(string ColsOrder)
		{
			return TnetSql.ExecuteReader("SELECT * FROM RicercaTestata ORDER BY " + CheckColsOrder(ColsOrder) + " ");

		}

		/// <summary>
		/// Null or empty input is returned unchanged without a check. Any other value must match
		/// TnetSql.ORDINAMENTO_COLONNE, compared ignoring case, or an ArgumentException stops the
		/// query before its text is built.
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
		/// Runs any SELECT command on a new connection and maps every row. The caller's command
		/// needs only its text and parameters, because its Connection is overwritten here.
		/// </summary>
		public static RicercaTestata_Collection GetByDataReader(SqlCommand cmd)
		{
			RicercaTestata_Collection coll = new RicercaTestata_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);

			cmd.Connection = cn;
			cn.Open();
			SqlDataReader rd=null;
            // Limits the totaleRigheQuery lookup to the first row read, so it runs once per
            // result.
            bool isFirst = true;
            try
			{
				rd=cmd.ExecuteReader();
				
				while(rd.Read())
				{
                    if (isFirst)
                    {
                        isFirst = false;
                        // If a result has no totaleRigheQuery column, or that column is not an
                        // int, the lookup or cast throws. The empty catch then keeps the count at
                        // its default of 0, so plain selects work through the same code.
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
				// Failures are rethrown as a plain Exception that keeps the same message and holds
				// the original as InnerException. Callers therefore see Exception, not
				// SqlException.
				throw new Exception(sqlex.Message,sqlex);
			}
			catch(Exception ex)
			{
				throw new Exception(ex.Message,ex);
			}
			finally
			{
				// Runs on success and on failure. The reader is closed before the connection, and
				// the null and IsClosed checks cover a failed ExecuteReader.
				if(rd != null && !rd.IsClosed) {rd.Close();}
				cn.Close();
                cn.Dispose();
            }
			
			// A query with no rows returns an empty collection whose TotaleRighePerPaginazione is
			// 0.
			return coll;
		}
		#endregion
		#endregion
		#region GetByPK

		/// <summary>
		/// Looks up by id through RicercaTestata_Query and returns the first match, or null when no
		/// row has that id.
		/// </summary>
		public static RicercaTestata GetByPk(object par_IdTestataRicerca    )
		{
            RicercaTestata_Query q = new RicercaTestata_Query();
            q.AddWhereUguale("IdTestataRicerca", par_IdTestataRicerca);
            RicercaTestata_Collection coll = q.GetCollection();

            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
		#endregion
	#region Insert-Update-Delete
		#region AddParameters
		private void AddParameters(SqlCommand cmd)
		{
			
			SqlParameter par_IdTestataRicerca;
			if (_IdTestataRicerca==null)
				par_IdTestataRicerca=new SqlParameter("@IdTestataRicerca", DBNull.Value);
			else
				par_IdTestataRicerca=new SqlParameter("@IdTestataRicerca", _IdTestataRicerca);
			par_IdTestataRicerca.SqlDbType=SqlDbType.Int ;
			cmd.Parameters.Add(par_IdTestataRicerca);
			
			SqlParameter par_Descrizione;
			if (_Descrizione==null)
				par_Descrizione=new SqlParameter("@Descrizione", DBNull.Value);
			else
				par_Descrizione=new SqlParameter("@Descrizione", _Descrizione);
			par_Descrizione.SqlDbType=SqlDbType.NVarChar ;
			cmd.Parameters.Add(par_Descrizione);
			
			SqlParameter par_TipoQuery;
			if (_TipoQuery==null)
				par_TipoQuery=new SqlParameter("@TipoQuery", DBNull.Value);
			else
				par_TipoQuery=new SqlParameter("@TipoQuery", _TipoQuery);
			par_TipoQuery.SqlDbType=SqlDbType.NVarChar ;
			cmd.Parameters.Add(par_TipoQuery);
			
			SqlParameter par_CodificaQuery;
			if (_CodificaQuery==null)
				par_CodificaQuery=new SqlParameter("@CodificaQuery", DBNull.Value);
			else
				par_CodificaQuery=new SqlParameter("@CodificaQuery", _CodificaQuery);
			par_CodificaQuery.SqlDbType=SqlDbType.NVarChar ;
			cmd.Parameters.Add(par_CodificaQuery);
			
			SqlParameter par_VisualizzaRevisioni;
			if (_VisualizzaRevisioni==null)
				par_VisualizzaRevisioni=new SqlParameter("@VisualizzaRevisioni", DBNull.Value);
			else
				par_VisualizzaRevisioni=new SqlParameter("@VisualizzaRevisioni", _VisualizzaRevisioni);
			par_VisualizzaRevisioni.SqlDbType=SqlDbType.NVarChar ;
			cmd.Parameters.Add(par_VisualizzaRevisioni);
			
			SqlParameter par_VisualizzaScaduti;
			if (_VisualizzaScaduti==null)
				par_VisualizzaScaduti=new SqlParameter("@VisualizzaScaduti", DBNull.Value);
			else
				par_VisualizzaScaduti=new SqlParameter("@VisualizzaScaduti", _VisualizzaScaduti);
			par_VisualizzaScaduti.SqlDbType=SqlDbType.NVarChar ;
			cmd.Parameters.Add(par_VisualizzaScaduti);
            
        }
		#endregion		
		
		#region INSERT
		public SqlCommand GetInsertCommand()
		{
			// Verifica runs before the command exists, so a field over its length limit throws
			// before any SQL is sent.
			Verifica();
			SqlCommand cmd= new SqlCommand();
			AddParameters(cmd);
			
			// IdTestataRicerca is stored from the object's value rather than generated here, and a
			// null id is sent as DBNull.
			cmd.CommandText="INSERT INTO RicercaTestata(IdTestataRicerca, Descrizione, TipoQuery, CodificaQuery, VisualizzaRevisioni, VisualizzaScaduti) VALUES (@IdTestataRicerca, @Descrizione, @TipoQuery, @CodificaQuery, @VisualizzaRevisioni, @VisualizzaScaduti)";
            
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

            // The key appears only in the WHERE clause, so Update changes the row whose id equals
            // the object's current IdTestataRicerca and never changes the id itself.
            cmd.CommandText = "UPDATE RicercaTestata SET Descrizione = @Descrizione,TipoQuery = @TipoQuery,CodificaQuery = @CodificaQuery,VisualizzaRevisioni = @VisualizzaRevisioni,VisualizzaScaduti = @VisualizzaScaduti WHERE IdTestataRicerca = @IdTestataRicerca";

			return cmd;

		}
		
		public int Update()
		{
			return TnetSql.ExecuteNonQuery(GetUpdateCommand());
		}
		#endregion
		
		#region DELETE
		/// <summary>
		/// Needs only the key, so it skips AddParameters and Verifica. A null id sends DBNull,
		/// which with ANSI_NULLS on matches no row.
		/// </summary>
		public SqlCommand GetDeleteCommand()
		{	
			SqlCommand cmd= new SqlCommand();
				
			SqlParameter par_IdTestataRicerca;
			if (_IdTestataRicerca==null)
				par_IdTestataRicerca=new SqlParameter("@IdTestataRicerca", DBNull.Value);
			else
				par_IdTestataRicerca=new SqlParameter("@IdTestataRicerca", _IdTestataRicerca);
			par_IdTestataRicerca.SqlDbType=SqlDbType.Int ;
			cmd.Parameters.Add(par_IdTestataRicerca);

            cmd.CommandText = "DELETE RicercaTestata WHERE IdTestataRicerca = @IdTestataRicerca";

            return cmd;
        }
		
		public int Delete()
		{
			return TnetSql.ExecuteNonQuery(GetDeleteCommand());
		}
		#endregion
		#region SAVE
		/// <summary>
		/// A new object is inserted and then marked as stored, so the next Save updates it. If
		/// Insert throws, IsNew stays true and a retry inserts again.
		/// </summary>
		public void Save()
		{
			if(IsNew)
			{
				Insert();
				IsNew = false;
			}
			else
				Update();
		}

		/// <summary>
		/// Returns the insert or update command without running it and without touching IsNew. A
		/// caller that runs the command elsewhere has to set IsNew itself.
		/// </summary>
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
		/// Checks text lengths against the column limits. Null and empty values always pass, and
		/// CodificaQuery is not checked. Example: a TipoQuery of "ABCD" has length 4, which is over
		/// 3, so it throws.
		/// </summary>
		private void Verifica()
		{
			if(!String.IsNullOrEmpty(_Descrizione) && _Descrizione.Length>250)
			{
				throw new Exception("Campo Descrizione: la lunghezza eccede i 250 caratteri consentiti");
			}
			if(!String.IsNullOrEmpty(_TipoQuery) && _TipoQuery.Length>3)
			{
				throw new Exception("Campo TipoQuery: la lunghezza eccede i 3 caratteri consentiti");
			}
			if(!String.IsNullOrEmpty(_VisualizzaRevisioni) && _VisualizzaRevisioni.Length>1)
			{
				throw new Exception("Campo VisualizzaRevisioni: la lunghezza eccede i 1 caratteri consentiti");
			}
			if(!String.IsNullOrEmpty(_VisualizzaScaduti) && _VisualizzaScaduti.Length>1)
			{
				throw new Exception("Campo VisualizzaScaduti: la lunghezza eccede i 1 caratteri consentiti");
			}
		}
		#endregion
		
		#region GetLength
		/// <summary>
		/// Matches the field name exactly and case-sensitively. It returns the limits Verifica
		/// uses: 250, 3, 1 and 1. CodificaQuery gives 0 and any other name gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			if(campo=="Descrizione")
			{
				return 250;
			}
			if(campo=="TipoQuery")
			{
				return 3;
			}
			if(campo=="CodificaQuery")
			{
				return 0;
			}
			if(campo=="VisualizzaRevisioni")
			{
				return 1;
			}
			if(campo=="VisualizzaScaduti")
			{
				return 1;
			}
				return -1;
		}
		#endregion

    #endregion

    /// <summary>
    /// Returns the highest IdTestataRicerca, for example 7 when the ids are 3 and 7. isnull turns
    /// the NULL maximum of an empty table into 0.
    /// </summary>
    public static int GetMax()
        {
        return Convert.ToInt32( TnetSql.ExecuteReader(" SELECT  isnull(max(IdTestataRicerca),0) AS massimo FROM  RicercaTestata ").Rows[0].Field<int>(0).ToString());
    }

    /// <summary>
    /// Deletes the RicercaDettaglio rows linked to this object's IdTestataRicerca and leaves the
    /// RicercaTestata row in place. Removing that row takes a separate Delete call.
    /// </summary>
    public int DeleteAll()
        {
         SqlCommand cmd = new SqlCommand();
        SqlParameter par_IdTestataRicerca;
        if (_IdTestataRicerca == null)
    	{
		    par_IdTestataRicerca = new SqlParameter("@IdTestataRicerca", DBNull.Value);
        }               
		else
		{
		    par_IdTestataRicerca = new SqlParameter("@IdTestataRicerca", _IdTestataRicerca);
        	}
		    par_IdTestataRicerca.SqlDbType = SqlDbType.Int;
		    cmd.Parameters.Add(par_IdTestataRicerca);
    
		cmd.CommandText = "DELETE RicercaDettaglio  WHERE IdTestataRicerca = @IdTestataRicerca";

        return TnetSql.ExecuteNonQuery(cmd);
        }


		/// <summary>
		/// Filters on Descrizione through the query class. Unlike GetByPk it returns every match,
		/// which may be an empty collection.
		/// </summary>
		public static RicercaTestata_Collection GetByDescrizione(object par_Descrizione)
		{
			RicercaTestata_Query q = new RicercaTestata_Query();
			q.AddWhereUguale("Descrizione",par_Descrizione);
    
			return q.GetCollection();
		}
		
	}
}
