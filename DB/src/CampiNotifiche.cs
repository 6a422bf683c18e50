/*
 * Maps rows of the CampiNotifiche table, keyed by CodiceDitta, CodScheda, NumCampo and
 * Progressivo, to objects and writes them back. On the read side, each finder builds a SqlCommand,
 * either directly or through CampiNotifiche_Query. GetByDataReader then runs it on its own
 * connection and turns every row into an object through GetByReaderRow. On the write side, Save
 * chooses insert or update from IsNew; both commands first check text lengths in Verifica and bind
 * all eight columns in AddParameters, while delete binds only the four key columns.
 * Caller-supplied sort strings pass through VerificaOrdinamento before they are joined into SQL.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public class CampiNotifiche : EntityGeneric
    {
        #region Fields		
        private string _CodiceDitta;
        private Nullable<int> _CodScheda;
        private Nullable<int> _NumCampo;
        private Nullable<int> _Progressivo;
        private string _ValoreCampo;
        private string _TestoOggetto;
        private string _TestoEmail;
        private string _indirizziEmail;
        /// <summary>
        /// True after the constructor and false after GetByReaderRow or a successful Save insert;
        /// Save and GetSaveCommand read it to choose between INSERT and UPDATE.
        /// </summary>
        private bool _IsNew;  
        #endregion



        #region Properties

        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        public Nullable<int> CodScheda
        {
            get { return _CodScheda; }
            set { _CodScheda = value; }
        }
        public Nullable<int> NumCampo
        {
            get { return _NumCampo; }
            set { _NumCampo = value; }
        }
        public Nullable<int> Progressivo
        {
            get { return _Progressivo; }
            set { _Progressivo = value; }
        }
        public string ValoreCampo
        {
            get { return _ValoreCampo; }
            set { _ValoreCampo = value; }
        }
        public string TestoOggetto
        {
            get { return _TestoOggetto; }
            set { _TestoOggetto = value; }
        }
        public string TestoEmail
        {
            get { return _TestoEmail; }
            set { _TestoEmail = value; }
        }
        public string indirizziEmail
        {
            get { return _indirizziEmail; }
            set { _indirizziEmail = value; }
        }
        /// <summary>
        /// Non-nullable view of CodScheda: a null value boxes to a null object, and Convert.ToInt32
        /// turns that into 0, so callers cannot tell a missing value from a real 0.
        /// </summary>
        public int NN_CodScheda
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._CodScheda);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same conversion as NN_CodScheda: a null NumCampo reads as 0.
        /// </summary>
        public int NN_NumCampo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._NumCampo);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same conversion as NN_CodScheda: a null Progressivo reads as 0.
        /// </summary>
        public int NN_Progressivo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._Progressivo);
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

        #region Constructors
		
        /// <summary>
        /// New instances start with IsNew set to true, so the first Save runs an INSERT.
        /// </summary>
        public CampiNotifiche()
        {
            
			_IsNew = true;
									
        }
		

        #endregion

        #region Methods

        /// <summary>
        /// Builds one object from the reader's current row. All eight columns must be in the result
        /// set, because the SqlDataReader indexer throws on an unknown name. A DBNull column leaves
        /// its field null, and the object is marked as not new so that Save updates it.
        /// </summary>
        static CampiNotifiche GetByReaderRow(SqlDataReader rd)
        {
            CampiNotifiche obj = new CampiNotifiche();

            if (rd["CodiceDitta"] != DBNull.Value)
            {
                obj.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
            }
            if (rd["CodScheda"] != DBNull.Value)
            {
                obj.CodScheda = Convert.ToInt32(rd["CodScheda"]);
            }
            if (rd["NumCampo"] != DBNull.Value)
            {
                obj.NumCampo = Convert.ToInt32(rd["NumCampo"]);
            }
            if (rd["Progressivo"] != DBNull.Value)
            {
                obj.Progressivo = Convert.ToInt32(rd["Progressivo"]);
            }
            if (rd["ValoreCampo"] != DBNull.Value)
            {
                obj.ValoreCampo = Convert.ToString(rd["ValoreCampo"]);
            }
            if (rd["TestoOggetto"] != DBNull.Value)
            {
                obj.TestoOggetto = Convert.ToString(rd["TestoOggetto"]);
            }
            if (rd["TestoEmail"] != DBNull.Value)
            {
                obj.TestoEmail = Convert.ToString(rd["TestoEmail"]);
            }
            if (rd["indirizziEmail"] != DBNull.Value)
            {
                obj.indirizziEmail = Convert.ToString(rd["indirizziEmail"]);
            }



            obj.IsNew = false;
            return obj;
        }
		
		

        /// <summary>
        /// Column-name constants, also used by VerificaOrdinamento as the full list of columns a
        /// caller may sort on.
        /// </summary>
        public struct Columns
        {
            public const string CodiceDitta = "CodiceDitta";
            public const string CodScheda = "CodScheda";
            public const string NumCampo = "NumCampo";
            public const string Progressivo = "Progressivo";
            public const string ValoreCampo = "ValoreCampo";
            public const string TestoOggetto = "TestoOggetto";
            public const string TestoEmail = "TestoEmail";
            public const string indirizziEmail = "indirizziEmail";
        }
		
		#endregion
		#region Collection Factory

        public static CampiNotifiche_Collection GetAllCollection()
        {
            // Unfiltered and unordered, so row order is whatever SQL Server returns.
            return CampiNotifiche.GetByDataReader(new SqlCommand("SELECT * FROM CampiNotifiche "));
        }
        public static CampiNotifiche_Collection GetAllCollection_Ord(String ColsOrder)
        {
            // The order string is rewritten by VerificaOrdinamento, and only its output is
            // concatenated into the SQL text.
            return CampiNotifiche.GetByDataReader(new SqlCommand("SELECT * FROM CampiNotifiche ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Turns a comma-separated sort list into bracketed canonical column names with an optional
        /// direction; for example "codscheda desc, [NumCampo]" becomes "[CodScheda] DESC,
        /// [NumCampo]". Any other input throws ArgumentException.
        /// </summary>
        private static string VerificaOrdinamento(string colsOrder)
        {
            string[] colonne = { Columns.CodiceDitta, Columns.CodScheda, Columns.NumCampo, Columns.Progressivo, Columns.ValoreCampo, Columns.TestoOggetto, Columns.TestoEmail, Columns.indirizziEmail };
            List<string> parti = new List<string>();
            // A null or empty string splits into one empty item, which yields zero tokens and
            // throws. A trailing comma does the same.
            foreach (string item in (colsOrder ?? string.Empty).Split(','))
            {
                // Splitting on whitespace means a bracketed name containing a space, such as "[Cod
                // Scheda]", gives two tokens, and the second fails the direction check.
                string[] tokens = item.Trim().Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (tokens.Length < 1 || tokens.Length > 2)
                    throw new ArgumentException("Ordinamento non valido: " + colsOrder);
                string col = tokens[0].TrimStart('[').TrimEnd(']');
                // Matching ignores case, but the name written to the output is the one from
                // colonne, not the caller's spelling.
                string match = Array.Find(colonne, c => string.Equals(c, col, StringComparison.OrdinalIgnoreCase));
                if (match == null)
                    throw new ArgumentException("Colonna di ordinamento non valida: " + tokens[0]);
                string dir = string.Empty;
                if (tokens.Length == 2)
                {
                    if (string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase))
                        dir = " ASC";
                    else if (string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase))
                        dir = " DESC";
                    else
                        throw new ArgumentException("Direzione di ordinamento non valida: " + tokens[1]);
                }
                // With no direction token the sort falls back to SQL Server's default, ascending.
                parti.Add("[" + match + "]" + dir);
            }
            return string.Join(", ", parti);
        }

        public static DataTable GetAllDatatable()
        {
            string sql;
            sql = "SELECT * FROM CampiNotifiche";
            // Returns a DataTable instead of entity objects, so IsNew and the other properties are
            // not involved.
            return TnetSql.ExecuteReader(sql);
        }
        public static DataTable GetAllDatatable_Ord(String ColsOrder)
        {
            string sql;
            // Ordered through the same VerificaOrdinamento check as GetAllCollection_Ord.
            sql = "SELECT * FROM CampiNotifiche ORDER BY " + VerificaOrdinamento(ColsOrder) + " ";
            return TnetSql.ExecuteReader(sql);
        }

        /// <summary>
        /// Runs any command against its own new connection and reads every row into a collection
        /// before returning. The reader and connection are closed in the finally block, so the
        /// result stays usable after they are gone. Every exception is rethrown as a plain
        /// Exception that keeps the original message and sets the original as inner exception.
        /// </summary>
        public static CampiNotifiche_Collection GetByDataReader(SqlCommand cmd)
        {
            CampiNotifiche_Collection collection = new CampiNotifiche_Collection();
            SqlConnection connection = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = connection;
            connection.Open();

            bool pagingRead = true;
            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {

                    // Only the first row is checked for a totaleRigheQuery column. If it is absent
                    // or not an int, the empty catch leaves TotaleRighePerPaginazione at 0.
                    if (pagingRead)
                    {
                        pagingRead = false;
                        //Salvo il Totale delle righe calcolato dalla query
                        try { collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }

                    collection.Add(CampiNotifiche.GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlEx)
            {
                throw new Exception(sqlEx.Message, sqlEx);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
				
                connection.Close();
                connection.Dispose();
            }

            return collection;
        }



        /// <summary>
        /// Adds one equality condition for each key column and returns the first match, or null
        /// when no row matches.
        /// </summary>
        public static CampiNotifiche GetByPk(object par_CodiceDitta, object par_CodScheda, object par_NumCampo, object par_Progressivo)
        {
            CampiNotifiche_Query qry = new CampiNotifiche_Query();
            qry.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            qry.AddWhereUguale("CodScheda", par_CodScheda);
            qry.AddWhereUguale("NumCampo", par_NumCampo);
            qry.AddWhereUguale("Progressivo", par_Progressivo);
            
			CampiNotifiche_Collection coll = qry.GetCollection();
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

        #region DB

        /// <summary>
        /// Verifica runs before any parameter is built, so an over-long text field throws here and
        /// no command is returned.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
			Verifica();
            
			SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);
						// The parameter names in VALUES must match those added by AddParameters.
						cmd.CommandText = "INSERT INTO CampiNotifiche(CodiceDitta, CodScheda, NumCampo, Progressivo, ValoreCampo, TestoOggetto, TestoEmail, indirizziEmail) " +
                            "                      VALUES (@CodiceDitta, @CodScheda, @NumCampo, @Progressivo, @ValoreCampo, @TestoOggetto, @TestoEmail, @indirizziEmail)";
						
			
			return cmd;
        }

        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Binds all eight parameters, but the SET clause writes only the four non-key columns; the
        /// key columns appear only in WHERE, so an update cannot change a row's key.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
			Verifica();
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);
						cmd.CommandText = "UPDATE CampiNotifiche " +
                           "SET ValoreCampo = @ValoreCampo, TestoOggetto = @TestoOggetto, TestoEmail = @TestoEmail, indirizziEmail = @indirizziEmail " +
                            "WHERE CodiceDitta = @CodiceDitta AND CodScheda = @CodScheda AND NumCampo = @NumCampo AND Progressivo = @Progressivo" ;
			
			
			return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Binds only the four key parameters and does not call Verifica, so text-field lengths
        /// play no part in a delete.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter p;
            
			#region parameters

            
			if (_CodiceDitta == null)
                p = new SqlParameter("@CodiceDitta", DBNull.Value);
            else
                p = new SqlParameter("@CodiceDitta", _CodiceDitta);

            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            
            
			// HasValue is the same test as the null comparison used in AddParameters: an empty key
			// value is sent as DBNull.
			if (!_CodScheda.HasValue)
                p = new SqlParameter("@CodScheda", DBNull.Value);
            else
                p = new SqlParameter("@CodScheda", _CodScheda);

            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);
            
            
			if (!_NumCampo.HasValue)
                p = new SqlParameter("@NumCampo", DBNull.Value);
            else
                p = new SqlParameter("@NumCampo", _NumCampo);

            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);
            
            
			if (!_Progressivo.HasValue)
                p = new SqlParameter("@Progressivo", DBNull.Value);
            else
                p = new SqlParameter("@Progressivo", _Progressivo);

            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);


			
			#endregion
            
            cmd.CommandText = "DELETE CampiNotifiche " +
                              " WHERE CodiceDitta = @CodiceDitta AND CodScheda = @CodScheda AND NumCampo = @NumCampo AND Progressivo = @Progressivo";

            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// IsNew is cleared only after Insert returns. If Insert throws, the object stays new, and
        /// the next Save tries the INSERT again.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
                IsNew = false;
            }
            else
                Update();
        }

        /// <summary>
        /// Only builds the command; IsNew is not changed here, so a caller that runs an insert
        /// command itself must clear IsNew before saving again.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        /// <summary>
        /// Null or empty strings always pass. Otherwise the first field over its limit throws, in
        /// the order shown; for example a 16-character CodiceDitta throws, while 15 characters
        /// pass.
        /// </summary>
        private void Verifica()
        {
            //verifica lunghezze
            if (!string.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15)
            {
                throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_ValoreCampo) && _ValoreCampo.Length > 250)
            {
                throw new Exception("Campo ValoreCampo: la lunghezza eccede i 250 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_TestoOggetto) && _TestoOggetto.Length > 250)
            {
                throw new Exception("Campo TestoOggetto: la lunghezza eccede i 250 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_TestoEmail) && _TestoEmail.Length > 500)
            {
                throw new Exception("Campo TestoEmail: la lunghezza eccede i 500 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_indirizziEmail) && _indirizziEmail.Length > 500)
            {
                throw new Exception("Campo indirizziEmail: la lunghezza eccede i 500 caratteri consentiti");
            }
            
            
        }
		
		/// <summary>
		/// Returns the same limits that Verifica enforces. Names are compared case-sensitively, and
		/// any other name, including the int columns, gives -1.
		/// </summary>
		public static int GetLength(string campo)
		{
			int result = -1;
			if (campo == "CodiceDitta")
				result = 15;
			else if (campo == "ValoreCampo")
				result = 250;
			else if (campo == "TestoOggetto")
				result = 250;
			else if (campo == "TestoEmail")
				result = 500;
			else if (campo == "indirizziEmail")
				result = 500;
			
			return result;
		}
		
        /// <summary>
        /// Shared by the insert and update commands. It adds all eight parameters with their SQL
        /// types: VarChar for CodiceDitta, Int for the three numeric keys and NVarChar for the text
        /// fields. A null value becomes DBNull.
        /// </summary>
        private void AddParameters(SqlCommand cmd)


        {
            SqlParameter p;
              
            #region parameters

            if (_CodiceDitta == null)
                p = new SqlParameter("@CodiceDitta", DBNull.Value);
            else
                p = new SqlParameter("@CodiceDitta", _CodiceDitta);

            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            
            
            if (_CodScheda == null)
                p = new SqlParameter("@CodScheda", DBNull.Value);
            else
                p = new SqlParameter("@CodScheda", _CodScheda);

            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);
            
            
            if (_NumCampo == null)
                p = new SqlParameter("@NumCampo", DBNull.Value);
            else
                p = new SqlParameter("@NumCampo", _NumCampo);

            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);
            
            
            if (_Progressivo == null)
                p = new SqlParameter("@Progressivo", DBNull.Value);
            else
                p = new SqlParameter("@Progressivo", _Progressivo);

            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);

            if (_ValoreCampo == null)
                p = new SqlParameter("@ValoreCampo", DBNull.Value);
            else
                p = new SqlParameter("@ValoreCampo", _ValoreCampo);

            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);

            if (_TestoOggetto == null)
                p = new SqlParameter("@TestoOggetto", DBNull.Value);
            else
                p = new SqlParameter("@TestoOggetto", _TestoOggetto);

            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);

            if (_TestoEmail == null)
                p = new SqlParameter("@TestoEmail", DBNull.Value);
            else
                p = new SqlParameter("@TestoEmail", _TestoEmail);

            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);

            if (_indirizziEmail == null)
                p = new SqlParameter("@indirizziEmail", DBNull.Value);
            else
                p = new SqlParameter("@indirizziEmail", _indirizziEmail);

            p.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p);



            #endregion
        }

        #endregion

        /// <summary>
        /// Matches CodiceDitta and CodScheda but leaves out rows whose NumCampo is -1. It returns
        /// null instead of an empty collection when nothing matches, so callers must check for null
        /// before iterating.
        /// </summary>
        public static CampiNotifiche_Collection GetByCodiceCategoria(object par_CodiceDitta, object par_CodScheda)
        {
            CampiNotifiche_Query qry = new CampiNotifiche_Query();
            qry.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            qry.AddWhereUguale("CodScheda", par_CodScheda);
            qry.AddWhereDiverso("NumCampo", -1);
            
            CampiNotifiche_Collection coll = qry.GetCollection();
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
        /// Leaves Progressivo unfiltered, so several rows can match. The query has no ORDER BY, so
        /// SQL does not define which of them comes back first.
        /// </summary>
        public static CampiNotifiche GetByCodiceCategoriaNumCampo(object par_CodiceDitta, object par_CodScheda, object par_NumCampo)
        {
            CampiNotifiche_Query qry = new CampiNotifiche_Query();
            qry.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            qry.AddWhereUguale("CodScheda", par_CodScheda);
            qry.AddWhereUguale("NumCampo", par_NumCampo);

            CampiNotifiche_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
            {
                return coll[0];
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns the highest Progressivo for the given three key values. ISNULL turns an empty
        /// match into 0; for example, stored values 1, 2 and 5 give 5, and no rows give 0.
        /// </summary>
        public static int GetMax(Object CodiceDitta, Object CodScheda, Object NumCampo)
        {
            SqlParameter p;

            SqlCommand cmd = new SqlCommand(" SELECT     ISNULL(MAX(Progressivo), 0) AS massimo " +
                                                " FROM         CampiNotifiche " +
                                                " WHERE     (CodiceDitta = @CodiceDitta) AND (CodScheda = @CodScheda) AND (NumCampo = @NumCampo)");

            if (CodiceDitta == null)
            {
                p = new SqlParameter("@CodiceDitta", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CodiceDitta", CodiceDitta);
            }

            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);

            if (CodScheda == null)
            {
                p = new SqlParameter("@CodScheda", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@CodScheda", CodScheda);
            }

            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);

            if (NumCampo == null)
            {
                p = new SqlParameter("@NumCampo", DBNull.Value);
            }
            else
            {
                p = new SqlParameter("@NumCampo", NumCampo);
            }

            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);


            // The single row's first column is read as int, turned into a string and converted
            // back to int.
            return Convert.ToInt32(TnetSql.ExecuteReader(cmd).Rows[0].Field<int>(0).ToString());
            
        }




    }

    /// <summary>
    /// List of entities that also carries TotaleRighePerPaginazione, which is filled from the first
    /// row's totaleRigheQuery column when the command returns one.
    /// </summary>
    [Serializable]
    public class CampiNotifiche_Collection : List<CampiNotifiche>
    {

        /// <summary>
        /// Stays 0 when the result has no totaleRigheQuery column or no rows at all.
        /// </summary>
        private int _totaleRighePerPaginazione = 0;
        public CampiNotifiche_Collection() { }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }
	
	/// <summary>
	/// Query builder for this table: it gives EntityQuery the base select statements and the SQL
	/// type of each column, which the base uses to build the filters added by AddWhereUguale and
	/// AddWhereDiverso.
	/// </summary>
	public class CampiNotifiche_Query : EntityQuery
    {
        public CampiNotifiche_Query()
        {
            // The table is wrapped in a derived table aliased with its own name, so the WHERE
            // conditions the base appends refer to the same column names.
            base.select = "SELECT * FROM (SELECT * FROM CampiNotifiche) AS CampiNotifiche";            
            base.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM CampiNotifiche) AS CampiNotifiche";
            
			EntityQuery_ColumnSqlDbType ColSqlDbtype = new EntityQuery_ColumnSqlDbType();
			
			ColSqlDbtype.Add("CodiceDitta", SqlDbType.VarChar);
            ColSqlDbtype.Add("CodScheda", SqlDbType.Int);
            ColSqlDbtype.Add("NumCampo", SqlDbType.Int);
            ColSqlDbtype.Add("Progressivo", SqlDbType.Int);
            ColSqlDbtype.Add("ValoreCampo", SqlDbType.NVarChar);
            ColSqlDbtype.Add("TestoOggetto", SqlDbType.NVarChar);
            ColSqlDbtype.Add("TestoEmail", SqlDbType.NVarChar);
            ColSqlDbtype.Add("indirizziEmail", SqlDbType.NVarChar);
						
			// The type map must list all the columns used in filters. Its types match those bound
			// in AddParameters.
			base.ColumnCollectionSqldbtype = ColSqlDbtype;			
                                    
        }

        /// <summary>
        /// Hides the base method with new, so the typed collection comes back only when the call is
        /// made through a CampiNotifiche_Query reference.
        /// </summary>
        public new CampiNotifiche_Collection GetCollection()
        {
            return CampiNotifiche.GetByDataReader(base.GetSqlCommand());
        }
        
		
		/// <summary>
		/// The base builds the paged command. If that command returns totaleRigheQuery,
		/// GetByDataReader stores the total on the returned collection.
		/// </summary>
		public new CampiNotifiche_Collection GetCollectionPaged(int? numPagina, int dimPagina, String ordineGriglia)
        {
            return CampiNotifiche.GetByDataReader(base.GetSqlCommandPaged(numPagina,dimPagina,ordineGriglia));
        }

    }

    
    /// <summary>
    /// Holds no members; its constructor does nothing.
    /// </summary>
    public class CampiTabella_Validation
    {
        public CampiTabella_Validation()
        {
        }

    }
}
