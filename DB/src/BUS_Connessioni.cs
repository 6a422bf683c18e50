/*
 * Maps rows of the BUS_Connessioni table, keyed by AziendaBusiness, to objects and writes them
 * back, and adds static helpers that test database connections and apply update scripts to the
 * databases those rows describe. Objects loaded through GetByDataReader carry IsNew false, so Save
 * issues an UPDATE; an object built with the constructor carries IsNew true, so Save issues an
 * INSERT. Insert and update commands share one parameter builder and run the length checks in
 * Verifica first, throwing before any command is returned. The update helpers read query lists
 * with clsFile.ReadXml and either hand them to QueryCustom or queue commands for one
 * TnetSql.ExecuteTransaction call against the database id passed in. The connection checks build a
 * connection string, test it, and then probe for a table expected in the chosen kind of database.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.IO;
using DB;
using System.Data;
using System.Linq;
using Utility;

namespace DB
{
    /// <summary>
    /// An instance holds fourteen column fields plus IsNew, and its instance methods only build or
    /// run SQL from that state, so a loaded object has no live link to the database until Save,
    /// Update or Delete is called.
    /// </summary>
    public class BUS_Connessioni:EntityGeneric
    {
		#region private variables

         /// <summary>
         /// Primary key used in the WHERE clause of every update and delete; the constructor leaves
         /// it null, so a new object sends DBNull for the key unless it is set first.
         /// </summary>
         private string _AziendaBusiness;
         private string _Descrizione;
         /// <summary>
         /// Connection details stored per row; the connection-test helpers below take server, login
         /// and password as separate arguments rather than reading them from an instance.
         /// </summary>
         private string _Server;
         private string _Login;
         private string _Password;
         private string _Db;
         /// <summary>
         /// Single-character flag, limited to 1 by Verifica; the queries in this file treat 'S' and
         /// 'N' as the two kinds of row, and the constructor defaults it to "N".
         /// </summary>
         private string _TipoArcProc;
         /// <summary>
         /// Also limited to one character, with "S" as the constructor default.
         /// </summary>
         private string _DbBusiness;
         private string _TipoDatabase;
         /// <summary>
         /// The only non-string column: null is written as DBNull, and NN_Converita reads it back
         /// as 0.
         /// </summary>
         private int? _Converita;
         /// <summary>
         /// chekDB_Configurati requires this and PathAgg to be non-NULL on every 'S' row; Verifica
         /// limits both to 550 characters.
         /// </summary>
         private string _PathRpt;
         private string _PathAgg;
         private string _PosMenuFeBus;
         private string _IsSBC;

        /// <summary>
        /// Chooses INSERT or UPDATE in Save and GetSaveCommand; the constructor sets it to true and
        /// GetByReaderRow sets it to false.
        /// </summary>
        bool _IsNew;

		#endregion private variables
		
		#region public properties

         public string AziendaBusiness
         {
             get { return _AziendaBusiness; }
             set { _AziendaBusiness = value; }
         }

         public string Descrizione
         {
             get { return _Descrizione; }
             set { _Descrizione = value; }
         }

         public string Server
         {
             get { return _Server; }
             set { _Server = value; }
         }

         public string Login
         {
             get { return _Login; }
             set { _Login = value; }
         }

         public string Password
         {
             get { return _Password; }
             set { _Password = value; }
         }

         public string Db
         {
             get { return _Db; }
             set { _Db = value; }
         }

         public string TipoArcProc
         {
             get { return _TipoArcProc; }
             set { _TipoArcProc = value; }
         }

         public string DbBusiness
         {
             get { return _DbBusiness; }
             set { _DbBusiness = value; }
         }

         public string TipoDatabase
         {
             get { return _TipoDatabase; }
             set { _TipoDatabase = value; }
         }

         public int? Converita
         {
             get { return _Converita; }
             set { _Converita = value; }
         }

         public string PathRpt
         {
             get { return _PathRpt; }
             set { _PathRpt = value; }
         }

         public string PathAgg
         {
             get { return _PathAgg; }
             set { _PathAgg = value; }
         }

         public string PosMenuFeBus
         {
             get { return _PosMenuFeBus; }
             set { _PosMenuFeBus = value; }
         }

         public string IsSBC
         {
             get { return _IsSBC; }
             set { _IsSBC = value; }
         }

        //------------------------------------------------------
        /// <summary>
        /// ritorna il valore 0 se _Converita è null
        /// </summary>
        public int NN_Converita
        {
            // Convert.ToInt32 on the boxed nullable gives 0 when _Converita is null and the stored
            // value otherwise, so 7 gives 7 and null gives 0; the catch also turns any conversion
            // error into 0.
            get 
            {
                try
                {
                    return Convert.ToInt32(_Converita);
                }
                catch
                {
                    return 0;
                }
            }
        }

        //------------------------------------------------------
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
//------------------------------------------------------
        

		#endregion
		
		#region constructors
		
		public BUS_Connessioni()
        {
			// Fields given "" here are sent as empty strings on insert, while the fields left null
			// (AziendaBusiness, TipoDatabase, PathRpt, PathAgg, PosMenuFeBus and Converita) are
			// sent as DBNull.
			_IsNew=true;

            _Descrizione = "";
            _Server = "";
            _Login = "";
            _Password = "";
            _Db = "";
            // These three defaults pass Verifica, which limits each of these columns to one
            // character.
            _TipoArcProc = "N";
            _DbBusiness = "S";
            _IsSBC = "N";
		}

		#endregion



        #region public methods

        private static BUS_Connessioni GetByReaderRow(SqlDataReader rd)
        {
            // Starts from the constructor defaults, so a NULL column keeps the default rather than
            // becoming null: a NULL TipoArcProc reads back as "N" and a NULL Descrizione as an
            // empty string.
            BUS_Connessioni currentItem = new BUS_Connessioni();


            // Every column is looked up by name, so the reader must return all fourteen; the
            // SELECT * queries in this file do, and a missing column makes the reader indexer
            // throw.
            if (rd["AziendaBusiness"] != DBNull.Value)
                    currentItem.AziendaBusiness=Convert.ToString(rd["AziendaBusiness"]);
            if (rd["Descrizione"] != DBNull.Value)
                    currentItem.Descrizione=Convert.ToString(rd["Descrizione"]);
            if (rd["Server"] != DBNull.Value)
                    currentItem.Server=Convert.ToString(rd["Server"]);
            if (rd["Login"] != DBNull.Value)
                    currentItem.Login=Convert.ToString(rd["Login"]);
            if (rd["Password"] != DBNull.Value)
                    currentItem.Password=Convert.ToString(rd["Password"]);
            if (rd["Db"] != DBNull.Value)
                    currentItem.Db=Convert.ToString(rd["Db"]);
            if (rd["TipoArcProc"] != DBNull.Value)
                    currentItem.TipoArcProc=Convert.ToString(rd["TipoArcProc"]);
            if (rd["DbBusiness"] != DBNull.Value)
                    currentItem.DbBusiness=Convert.ToString(rd["DbBusiness"]);
            if (rd["TipoDatabase"] != DBNull.Value)
                    currentItem.TipoDatabase=Convert.ToString(rd["TipoDatabase"]);
            // Convert.ToInt32 also accepts other integer column types, provided the stored value
            // fits in an int.
            if (rd["Converita"] != DBNull.Value)
                    currentItem.Converita=Convert.ToInt32(rd["Converita"]);
            if (rd["PathRpt"] != DBNull.Value)
                    currentItem.PathRpt=Convert.ToString(rd["PathRpt"]);
            if (rd["PathAgg"] != DBNull.Value)
                    currentItem.PathAgg=Convert.ToString(rd["PathAgg"]);
            if (rd["PosMenuFeBus"] != DBNull.Value)
                    currentItem.PosMenuFeBus=Convert.ToString(rd["PosMenuFeBus"]);
            if (rd["IsSBC"] != DBNull.Value)
                    currentItem.IsSBC=Convert.ToString(rd["IsSBC"]);
            // Marks the object as already stored, so a later Save sends an UPDATE matched on
            // AziendaBusiness.
            currentItem.IsNew = false;
            return currentItem;
        }

        public static BUS_Connessioni_Collection GetAllCollection()
        {
             // Loads the whole table in no particular order through GetByDataReader, so every item
             // has IsNew false.
             return GetByDataReader(new SqlCommand("SELECT * FROM BUS_Connessioni "));  
        }

        public static BUS_Connessioni_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The ordering text is concatenated into the SQL, so it goes through
            // VerificaOrdinamento first, which throws on anything it does not accept instead of
            // returning it.
            return GetByDataReader(new SqlCommand("SELECT * FROM BUS_Connessioni ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));  
        }

        /// <summary>
        /// Whitelist of names accepted in ORDER BY, built from the Columns constants; a column
        /// added to the table becomes sortable only once it is also listed here.
        /// </summary>
        private static readonly string[] _ColonneOrdinabili = {
            Columns.AziendaBusiness, Columns.Descrizione, Columns.Server, Columns.Login, Columns.Password,
            Columns.Db, Columns.TipoArcProc, Columns.DbBusiness, Columns.TipoDatabase, Columns.Converita,
            Columns.PathRpt, Columns.PathAgg, Columns.PosMenuFeBus, Columns.IsSBC };

        /// <summary>
        /// Accepts a comma-separated list in which each item is a column name or a positive column
        /// position, optionally followed by ASC or DESC in any letter case. For example "[Server]
        /// desc, 2" passes, "Server," fails on its empty second item, "0" fails the pos &gt; 0 test
        /// and "Server DESC NULLS" fails on three tokens. Any rejected item throws, naming that
        /// item in the message.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (string.IsNullOrWhiteSpace(ColsOrder))
                throw new Exception("Ordinamento non valido");
            foreach (string parte in ColsOrder.Split(','))
            {
                // Splitting on whitespace with empty entries removed lets an item carry extra
                // spaces, tabs or line breaks between the name and the direction.
                string[] tok = parte.Trim().Split(new[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (tok.Length < 1 || tok.Length > 2)
                    throw new Exception("Ordinamento non valido: " + parte);
                if (tok.Length == 2 && !tok[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) && !tok[1].Equals("DESC", StringComparison.OrdinalIgnoreCase))
                    throw new Exception("Ordinamento non valido: " + parte);
                // Brackets are removed anywhere in the token, so "[BUS_Connessioni].[Db]" becomes
                // "BUS_Connessioni.Db" and then "Db" once the table prefix is stripped, matched
                // case-insensitively.
                string col = tok[0].Replace("[", "").Replace("]", "");
                if (col.StartsWith("BUS_Connessioni.", StringComparison.OrdinalIgnoreCase))
                    col = col.Substring("BUS_Connessioni.".Length);
                int pos;
                // A name passes if it is in the whitelist, ignoring case; a number also needs
                // int.TryParse, a value above zero and only digit characters, so "+1" parses but
                // fails the digit test and "-3" fails the positive test.
                if (!_ColonneOrdinabili.Contains(col, StringComparer.OrdinalIgnoreCase) && !(int.TryParse(col, out pos) && pos > 0 && col.All(char.IsDigit)))
                    throw new Exception("Ordinamento non valido: " + parte);
            }
            // Returns the caller's original text, not the cleaned tokens, so brackets and spacing
            // reach the SQL exactly as they were passed in.
            return ColsOrder;
        }

        public static DataTable GetAllDatatable()
        {
            // Same rows as GetAllCollection, but as a DataTable from TnetSql with no constructor
            // defaults applied and no IsNew tracking.
            return TnetSql.ExecuteReader("SELECT * FROM BUS_Connessioni");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            // Same whitelist check as GetAllCollection_Ord, with a DataTable result.
            return TnetSql.ExecuteReader("SELECT * FROM BUS_Connessioni ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

     

		/// <summary>
        /// Ritorna un BUS_Connessioni_Collection dalla query passata nel parametro
        /// </summary>
        public static BUS_Connessioni_Collection GetByDataReader(SqlCommand cmd)
        {
             // Runs any caller-supplied command on a new connection built from
             // TnetSql.ConnectionString, replacing whatever connection the command had, and maps
             // each row through GetByReaderRow.
             BUS_Connessioni_Collection collection = new BUS_Connessioni_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);

            SqlDataReader rd = null;
            cmd.Connection = conn;
            // The connection opens before the try, so a failure to open propagates as the original
            // exception, without the wrapping done by the catch blocks below.
            conn.Open();
            bool firstRow = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Only the first row is checked for a totaleRigheQuery column. When the query
                    // has no such column, or its value is not a boxed int, the read throws, the
                    // empty catch swallows it and TotaleRighePerPaginazione keeps its previous
                    // value.
                    if (firstRow)
                    {
                        firstRow = false;
                        try
                        {
                            collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
					collection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlEx)
            {
                // Both catch blocks rethrow a plain Exception with the same message and the
                // original as InnerException, so a caller has to inspect InnerException to find
                // the SqlException.
                throw new Exception(sqlEx.Message, sqlEx);
            }
            catch (Exception Ex)
            {
                throw new Exception(Ex.Message, (Exception)Ex);
            }
            finally
            {
                // Closing the reader and then the connection in finally releases both whether the
                // loop finished or threw.
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                conn.Close();
                conn.Dispose();

            }

            return collection;
           
        }

        

		/// <summary>
        /// Ritorna un oggetto di tipo BUS_Connessioni data la chiave primaria
		/// </summary>
        public static BUS_Connessioni GetByPk(
            object par_AziendaBusiness
            )
        {
            
            // Looks the row up through BUS_Connessioni_Query with a filter on AziendaBusiness and
            // returns the first match, or null when the key is absent, so callers must check for
            // null.
            BUS_Connessioni_Query query = new BUS_Connessioni_Query();
			query.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);

            BUS_Connessioni_Collection coll=query.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            return null;  
        }
	#endregion
	
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter par_AziendaBusiness;
            // Null and empty differ here: null is written as SQL NULL, while "" is written as an
            // empty string.
            if (_AziendaBusiness == null)
            {
                par_AziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            }
            else
            {
                par_AziendaBusiness = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
            }
            par_AziendaBusiness.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_AziendaBusiness);
            SqlParameter par_Descrizione;
            if (_Descrizione == null)
            {
                par_Descrizione = new SqlParameter("@Descrizione", DBNull.Value);
            }
            else
            {
                par_Descrizione = new SqlParameter("@Descrizione", _Descrizione);
            }
            par_Descrizione.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Descrizione);
            SqlParameter par_Server;
            if (_Server == null)
            {
                par_Server = new SqlParameter("@Server", DBNull.Value);
            }
            else
            {
                par_Server = new SqlParameter("@Server", _Server);
            }
            par_Server.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Server);
            SqlParameter par_Login;
            if (_Login == null)
            {
                par_Login = new SqlParameter("@Login", DBNull.Value);
            }
            else
            {
                par_Login = new SqlParameter("@Login", _Login);
            }
            par_Login.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Login);
            SqlParameter par_Password;
            if (_Password == null)
            {
                par_Password = new SqlParameter("@Password", DBNull.Value);
            }
            else
            {
                par_Password = new SqlParameter("@Password", _Password);
            }
            par_Password.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Password);
            SqlParameter par_Db;
            if (_Db == null)
            {
                par_Db = new SqlParameter("@Db", DBNull.Value);
            }
            else
            {
                par_Db = new SqlParameter("@Db", _Db);
            }
            par_Db.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Db);
            SqlParameter par_TipoArcProc;
            if (_TipoArcProc == null)
            {
                par_TipoArcProc = new SqlParameter("@TipoArcProc", DBNull.Value);
            }
            else
            {
                par_TipoArcProc = new SqlParameter("@TipoArcProc", _TipoArcProc);
            }
            par_TipoArcProc.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_TipoArcProc);
            SqlParameter par_DbBusiness;
            if (_DbBusiness == null)
            {
                par_DbBusiness = new SqlParameter("@DbBusiness", DBNull.Value);
            }
            else
            {
                par_DbBusiness = new SqlParameter("@DbBusiness", _DbBusiness);
            }
            par_DbBusiness.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_DbBusiness);
            SqlParameter par_TipoDatabase;
            if (_TipoDatabase == null)
            {
                par_TipoDatabase = new SqlParameter("@TipoDatabase", DBNull.Value);
            }
            else
            {
                par_TipoDatabase = new SqlParameter("@TipoDatabase", _TipoDatabase);
            }
            par_TipoDatabase.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_TipoDatabase);
            SqlParameter par_Converita;
            if (_Converita == null)
            {
                par_Converita = new SqlParameter("@Converita", DBNull.Value);
            }
            else
            {
                par_Converita = new SqlParameter("@Converita", _Converita);
            }
            // The only parameter typed Int, matching the int? field.
            par_Converita.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_Converita);
            SqlParameter par_PathRpt;
            if (_PathRpt == null)
            {
                par_PathRpt = new SqlParameter("@PathRpt", DBNull.Value);
            }
            else
            {
                par_PathRpt = new SqlParameter("@PathRpt", _PathRpt);
            }
            par_PathRpt.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_PathRpt);
            SqlParameter par_PathAgg;
            if (_PathAgg == null)
            {
                par_PathAgg = new SqlParameter("@PathAgg", DBNull.Value);
            }
            else
            {
                par_PathAgg = new SqlParameter("@PathAgg", _PathAgg);
            }
            par_PathAgg.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_PathAgg);
            SqlParameter par_PosMenuFeBus;
            if (_PosMenuFeBus == null)
            {
                par_PosMenuFeBus = new SqlParameter("@PosMenuFeBus", DBNull.Value);
            }
            else
            {
                par_PosMenuFeBus = new SqlParameter("@PosMenuFeBus", _PosMenuFeBus);
            }
            par_PosMenuFeBus.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_PosMenuFeBus);
            SqlParameter par_IsSBC;
            if (_IsSBC == null)
            {
                par_IsSBC = new SqlParameter("@IsSBC", DBNull.Value);
            }
            else
            {
                par_IsSBC = new SqlParameter("@IsSBC", _IsSBC);
            }
            par_IsSBC.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_IsSBC);

        }

		/// <summary>
        /// Ritorna un SqlCommand di inserimento del record
		/// </summary>
		public SqlCommand GetInsertCommand()
        {
            // The length checks run before the command exists, so an oversized field throws and no
            // command is returned.
            Verifica();
			
            // The command is returned without a connection or transaction; whoever runs it
            // supplies them, as Insert does through TnetSql.ExecuteNonQuery.
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            // The column list and the VALUES list must stay in the same order, and each
            // placeholder must match a parameter name added by AddParameters.
            cmd.CommandText = "INSERT INTO BUS_Connessioni(" +
                "AziendaBusiness" +
                ", Descrizione" + 
                ", Server" +
                ", Login" +
                ", Password" +
                ", Db" +
                ", TipoArcProc" +
                ", DbBusiness" +
                ", TipoDatabase" +
                ", Converita" +
                ", PathRpt" +
                ", PathAgg" +
                ", PosMenuFeBus" +
                ", IsSBC" +
				") VALUES (" +
                "@AziendaBusiness" +
                ", @Descrizione" +
                ", @Server" +
                ", @Login" +
                ", @Password" +
                ", @Db" +
                ", @TipoArcProc" +
                ", @DbBusiness" +
                ", @TipoDatabase" +
                ", @Converita" +
                ", @PathRpt" +
                ", @PathAgg" +
                ", @PosMenuFeBus" +
                ", @IsSBC" +
				")";

			return cmd;
        }
		
		/// <summary>
        /// Esegue il comando di inserimento del record sul database
		/// </summary>
		public int Insert()
        {
			
			// Returns whatever TnetSql.ExecuteNonQuery reports for the insert; exceptions from
			// Verifica surface here before any SQL is sent.
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

		/// <summary>
        /// Ritorna un SqlCommand di aggiornamento del record
		/// </summary>
		public SqlCommand GetUpdateCommand()
        {
            // Validates and binds exactly as the insert does, so the same length limits apply.
            Verifica();
			
            SqlCommand cmd = new SqlCommand();
			
            AddParameters(cmd);

            // Every non-key column is overwritten from this object, so fields never set are
            // written back as they stand. AziendaBusiness is only matched, so changing it on a
            // loaded object makes the update target a different row, or none at all.
            cmd.CommandText = @"UPDATE BUS_Connessioni SET
Descrizione = @Descrizione,Server = @Server,Login = @Login,Password = @Password,Db = @Db,TipoArcProc = @TipoArcProc,DbBusiness = @DbBusiness,TipoDatabase = @TipoDatabase,Converita = @Converita,PathRpt = @PathRpt,PathAgg = @PathAgg,PosMenuFeBus = @PosMenuFeBus,IsSBC = @IsSBC
WHERE AziendaBusiness = @AziendaBusiness";


            return cmd;
   
        }
		
		/// <summary>
        /// Esegue il comando di aggiornamento sul database
		/// </summary>
		public int Update()
        {
			
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }


		/// <summary>
        /// Ritorna un SqlCommand di cancellazione del record
		/// </summary>
		public SqlCommand GetDeleteCommand()
        {
            // Binds only the key and skips Verifica; a null key becomes DBNull, which an equality
            // test does not match under the default ANSI_NULLS setting, so no row is deleted.
            SqlCommand cmd = new SqlCommand();

            SqlParameter par_AziendaBusiness;
            if (_AziendaBusiness == null)
            {
                par_AziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            }
            else
            {
                par_AziendaBusiness = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
            }
            par_AziendaBusiness.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_AziendaBusiness);
			
            cmd.CommandText = "DELETE BUS_Connessioni WHERE ";
			cmd.CommandText += "AziendaBusiness = @AziendaBusiness";

    		return cmd;
        }

		/// <summary>
        /// Esegue il comando di cancellazione sul database
		/// </summary>
		public int Delete()
        {
			// Returns whatever TnetSql.ExecuteNonQuery reports for the delete.
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }
		
		/// <summary>
        /// Esegue il comando di aggiornamento o inserimento del record sul database.
        /// Se IsNew=true eseguo l'inserimento
        /// Se IsNew=false eseguo l'aggiornamento
		/// </summary>
		public void Save()
        {
            // IsNew alone decides: an object built with new for a key that already exists still
            // goes to INSERT, and so does an object from GetBUS_ConnessioniAggiornamento, whose
            // IsNew stays true.
            if (IsNew)
				this.Insert();
            else
                this.Update();
        }
		
		/// <summary>
        /// Ritorna il comando di aggiornamento o inserimento del record sul database.
        /// Se IsNew=true ritorna il comando di inserimento
        /// Se IsNew=false ritorna il comando di aggiornamento
		/// </summary>
		public SqlCommand GetSaveCommand()
        {
            // Same choice as Save, but the command is returned unrun, so the caller decides when
            // and on which connection it executes.
            if (IsNew)
				return this.GetInsertCommand();
            else
                return this.GetUpdateCommand();
        }

#region Verifica Lunghezze

        /// <summary>
        /// Checks string lengths only, against the same limits GetLength returns; null and empty
        /// values are skipped and Converita has no check. TipoArcProc "SN" has length 2 and throws,
        /// and a Password passes at 500 characters but throws at 501. The first violation throws,
        /// so later fields go unchecked.
        /// </summary>
        private void Verifica()
        {

            #region intero
            
                #region AziendaBusiness
                if (!string.IsNullOrEmpty(_AziendaBusiness))
                {
                    if (_AziendaBusiness.Length > 100)
                       throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
                }
                #endregion
                #region Descrizione
                if (!string.IsNullOrEmpty(_Descrizione))
                {
                    if (_Descrizione.Length > 100)
                       throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti");
                }
                #endregion
                #region Server
                if (!string.IsNullOrEmpty(_Server))
                {
                    if (_Server.Length > 100)
                       throw new Exception("Campo Server: la lunghezza eccede i 100 caratteri consentiti");
                }
                #endregion
                #region Login
                if (!string.IsNullOrEmpty(_Login))
                {
                    if (_Login.Length > 100)
                       throw new Exception("Campo Login: la lunghezza eccede i 100 caratteri consentiti");
                }
                #endregion
                #region Password
                // Password allows 500 characters, more than the 100 allowed for most text fields.
                if (!string.IsNullOrEmpty(_Password))
                {
                    if (_Password.Length > 500)
                       throw new Exception("Campo Password: la lunghezza eccede i 500 caratteri consentiti");
                }
                #endregion
                #region Db
                if (!string.IsNullOrEmpty(_Db))
                {
                    if (_Db.Length > 100)
                       throw new Exception("Campo Db: la lunghezza eccede i 100 caratteri consentiti");
                }
                #endregion
                #region TipoArcProc
                if (!string.IsNullOrEmpty(_TipoArcProc))
                {
                    if (_TipoArcProc.Length > 1)
                       throw new Exception("Campo TipoArcProc: la lunghezza eccede i 1 caratteri consentiti");
                }
                #endregion
                #region DbBusiness
                if (!string.IsNullOrEmpty(_DbBusiness))
                {
                    if (_DbBusiness.Length > 1)
                       throw new Exception("Campo DbBusiness: la lunghezza eccede i 1 caratteri consentiti");
                }
                #endregion
                #region TipoDatabase
                if (!string.IsNullOrEmpty(_TipoDatabase))
                {
                    if (_TipoDatabase.Length > 100)
                       throw new Exception("Campo TipoDatabase: la lunghezza eccede i 100 caratteri consentiti");
                }
                #endregion
                #region PathRpt
                // Both paths allow 550 characters, the largest limit here.
                if (!string.IsNullOrEmpty(_PathRpt))
                {
                    if (_PathRpt.Length > 550)
                       throw new Exception("Campo PathRpt: la lunghezza eccede i 550 caratteri consentiti");
                }
                #endregion
                #region PathAgg
                if (!string.IsNullOrEmpty(_PathAgg))
                {
                    if (_PathAgg.Length > 550)
                       throw new Exception("Campo PathAgg: la lunghezza eccede i 550 caratteri consentiti");
                }
                #endregion
                #region PosMenuFeBus
                if (!string.IsNullOrEmpty(_PosMenuFeBus))
                {
                    // PosMenuFeBus is the only two-character field.
                    if (_PosMenuFeBus.Length > 2)
                       throw new Exception("Campo PosMenuFeBus: la lunghezza eccede i 2 caratteri consentiti");
                }
                #endregion
                #region IsSBC
                if (!string.IsNullOrEmpty(_IsSBC))
                {
                    if (_IsSBC.Length > 1)
                       throw new Exception("Campo IsSBC: la lunghezza eccede i 1 caratteri consentiti");
                }
                #endregion

            #endregion

        }

        /// <summary>
        /// Ritorna la lunghezza massima per il campo passato
        /// Se il campo è di tipo testo ritorna la lunghezza massima
        /// Se il campo è di tipo data ritorna 10
        /// Se il campo è numerico ritorna -1
        /// </summary>
        public static int GetLength(string campo)
        {
            #region AziendaBusiness
            // Compares with ==, which is ordinal and case-sensitive, so "server" falls through to
            // -1; Converita and any unknown name also give -1. These numbers must stay in step
            // with the limits in Verifica.
            if (campo == "AziendaBusiness")
            {
                    return 100;
            }
            #endregion
            #region Descrizione
            if (campo == "Descrizione")
            {
                    return 100;
            }
            #endregion
            #region Server
            if (campo == "Server")
            {
                    return 100;
            }
            #endregion
            #region Login
            if (campo == "Login")
            {
                    return 100;
            }
            #endregion
            #region Password
            if (campo == "Password")
            {
                    return 500;
            }
            #endregion
            #region Db
            if (campo == "Db")
            {
                    return 100;
            }
            #endregion
            #region TipoArcProc
            if (campo == "TipoArcProc")
            {
                    return 1;
            }
            #endregion
            #region DbBusiness
            if (campo == "DbBusiness")
            {
                    return 1;
            }
            #endregion
            #region TipoDatabase
            if (campo == "TipoDatabase")
            {
                    return 100;
            }
            #endregion
            #region PathRpt
            if (campo == "PathRpt")
            {
                    return 550;
            }
            #endregion
            #region PathAgg
            if (campo == "PathAgg")
            {
                    return 550;
            }
            #endregion
            #region PosMenuFeBus
            if (campo == "PosMenuFeBus")
            {
                    return 2;
            }
            #endregion
            #region IsSBC
            if (campo == "IsSBC")
            {
                    return 1;
            }
            #endregion
            return -1;
        }

		#endregion Verifica Lunghezze


        /// <summary>
        /// Nomi delle colonne della tabella.
        /// </summary>
        public struct Columns
        {
            /// <summary>
            /// Each constant equals its column name, so the same values serve as reader keys and as
            /// entries in the ORDER BY whitelist.
            /// </summary>
            public const string AziendaBusiness = "AziendaBusiness";
            public const string Descrizione = "Descrizione";
            public const string Server = "Server";
            public const string Login = "Login";
            public const string Password = "Password";
            public const string Db = "Db";
            public const string TipoArcProc = "TipoArcProc";
            public const string DbBusiness = "DbBusiness";
            public const string TipoDatabase = "TipoDatabase";
            public const string Converita = "Converita";
            public const string PathRpt = "PathRpt";
            public const string PathAgg = "PathAgg";
            public const string PosMenuFeBus = "PosMenuFeBus";
            public const string IsSBC = "IsSBC";
        }

        /// <summary>
        /// Puts a computed TIPO column before all table columns: TipoArcProc 'S' gives 'ARC', 'N'
        /// gives 'AZI', and any other value, NULL included, gives NULL because the CASE has no
        /// ELSE. Rows come sorted by TipoDatabase and then AziendaBusiness.
        /// </summary>
        public static DataTable GetBUS_AllConnessioniDettagliate()
        {

            string strsql = "";          
            strsql += "SELECT  ";
            strsql += "CASE TipoArcProc";
            strsql += "        WHEN 'S' THEN 'ARC'";
            strsql += "        WHEN 'N' THEN 'AZI'";
            strsql += "    END as TIPO , ";
            strsql += "  BUS_Connessioni.* ";
            strsql += "  from ";
            strsql += "  [BUS_Connessioni]";
            strsql += " order by TipoDatabase,[AziendaBusiness] ";

            
            // Runs through TnetSql and returns a DataTable, not entity objects, so no defaults or
            // IsNew apply.
            return TnetSql.ExecuteReader(new SqlCommand(strsql));
        }


        /// <summary>
        /// Verifica l'esistenza di almeno uno dei database arcProc e db Business
        /// </summary>
        /// <returns></returns>
        public static bool chekDB_Configurati()
        {
            //numero di Db Business
            try
            {
                // Returns true only when there is at least one 'N' row, at least one 'S' row, and
                // every 'S' row has both PathRpt and PathAgg non-NULL. With one 'N' row and two
                // 'S' rows, one of which lacks PathAgg, the counts are 2 and 1, so the result is
                // false. Empty strings count as set, because the test is IS NOT NULL.
                DataTable dt = TnetSql.ExecuteReader(" SELECT count (*) from  [BUS_Connessioni]  where TipoArcProc='N'");
                if ((dt != null) && (dt.Rows.Count > 0))
                {
                    // A null or empty result table is treated the same as a zero count.
                    if (Convert.ToInt32(dt.Rows[0][0]) == 0)
                        return false;
                }
                else
                    return false;


                //controllo db ARCproc
                dt = TnetSql.ExecuteReader(" SELECT count (*) from  [BUS_Connessioni]  where TipoArcProc='S'");
                if ((dt != null) && (dt.Rows.Count > 0))
                {
                    int nDBArcProc=Convert.ToInt32(dt.Rows[0][0]);
                    
                    if (nDBArcProc == 0)
                        return false;
                    
                    dt = TnetSql.ExecuteReader(" SELECT count (*) from  [BUS_Connessioni]  where TipoArcProc='S' and  [PathRpt] is not null and  PathAgg is not null ");

                    if ((dt != null) && (dt.Rows.Count > 0))
                    {
                        int nDBArcProcConPath = Convert.ToInt32(dt.Rows[0][0]);
                        // Comparing the two counts gives true only when no 'S' row lacks either
                        // path.
                        if (nDBArcProc == nDBArcProcConPath)
                            return true;
                    }

                }
                
                return false;
            }
            catch (Exception)
            {
                // Any database error, such as a missing table, reports the databases as not
                // configured instead of throwing.
                return false;
            }

            
            
        }

        /// <summary>
        /// Ritorna un BUS_Connessioni_Collection dalla connessione richiesta, stringa vuota per le aziende
        /// </summary>
        /// <param name="par_TipoArcProc"></param>
        /// <returns></returns>
        public static BUS_Connessioni_Collection GetByTipo(
           object par_TipoArcProc
           )
        {

            // Filters on TipoArcProc through BUS_Connessioni_Query; unlike the collection loaders,
            // it returns null rather than an empty collection when nothing matches.
            BUS_Connessioni_Query query = new BUS_Connessioni_Query();
            query.AddWhereUguale("TipoArcProc", par_TipoArcProc);

            BUS_Connessioni_Collection coll = query.GetCollection();
            if (coll.Count > 0)
                return coll;
            return null;
        }


        /// <summary>
        /// torna il più alto numero ordine di aggiornamento contenuto nel file
        /// </summary>
        /// <param name="path"></param>
        /// <returns></returns>
        public static int GetIndexFileAggiornamentoBusiness(string path, out string strErrore)
        {
            // Reads the query list with clsFile.ReadXml and returns the largest ordine, starting
            // from 0: orders 3, 7 and 5 give 7, and an empty list gives 0. If the result is not a
            // List<queryXml>, the as cast gives null and the loop throws; that case and any read
            // error return -1 with the message in strErrore.
            try
            {
                List<queryXml> xml = clsFile.ReadXml(path) as List<queryXml>;
                strErrore = string.Empty;
                int maxindex = 0;
                foreach (queryXml item in xml)
                {
                    if(item.ordine > maxindex)
                        maxindex = item.ordine;
                }
                return maxindex;
            }
            catch (Exception Err)
            {
                strErrore = Err.Message;
                return -1;
            }
        }

        public static Boolean AggiornamentoBusiness(string idDbBusiness, bool bsimulazione, string path, out string strErrore)
        {
            // Same as the five-argument overload with nomeFile set to an empty string.
            return AggiornamentoBusiness(idDbBusiness, bsimulazione, path, "", out strErrore);
        }

        public static Boolean AggiornamentoBusiness(string idDbBusiness, bool bsimulazione, string path, string nomeFile, out string strErrore)
        {
            try
            {
                // Runs the XML queries against idDbBusiness through QueryCustom.ExcuteByXML,
                // passing bsimulazione along, and returns false at the first failing step;
                // strErrore then holds the message set by that step or by the catch.
                List<queryXml> xml = clsFile.ReadXml(path, nomeFile) as List<queryXml>;
                strErrore = string.Empty;
                if (!QueryCustom.ExcuteByXML(xml, bsimulazione, idDbBusiness, ref strErrore))
                    return false;
                  //parte in cui viene fatto l'aggiornamento delle mappature
                if ((Path.GetFileName(path) == "AggBusiness") && (! AggiornamentoMappaturaFE(idDbBusiness, bsimulazione, out strErrore)))
                    return false;

                // Reached when the XML queries succeeded and, for a path whose last segment is
                // exactly "AggBusiness" (case-sensitive), the mapping update also succeeded; that
                // step runs after the queries and its out parameter replaces strErrore.
                return true;
            }
            catch (Exception Err)
            {
                strErrore = Err.Message;
                return false;
            }
        }



        /// <summary>
        /// Adds to the HHNTSPJ_FE_Map_* tables in the idDbBusiness database the codes they lack,
        /// taken from FE_* tables read by TnetSql.ExecuteReader without a database id. Each section
        /// runs only when its source table exists, reads the current target rows once, and queues
        /// an INSERT for each source code not found. Nothing is written until the end, so any
        /// exception returns false with no command run.
        /// </summary>
        public static Boolean AggiornamentoMappaturaFE(string idDbBusiness,  bool bsimulazione, out string strErrore)
        {
            try
            {
                strErrore = string.Empty;
                DataTable dt;
                DataTable dt2;
                DataTable dt3;
                // Collects the inserts from every section so they reach a single
                // TnetSql.ExecuteTransaction call at the end.
                TnetSqlCommandCollection listCmd = new TnetSqlCommandCollection();
                // OBJECT_ID returns NULL when the table does not exist, so a DBNull first cell
                // skips the whole section.
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_Natura')");
                if ((dt != null) && (dt.Rows.Count > 0) && (dt.Rows[0][0] != DBNull.Value))
                {
                    //Natura
                    dt3 = TnetSql.ExecuteReader("select distinct cast(CodGestionale as smallint) as CodGestionale, CodFE from FE_Natura where ISNUMERIC(CodGestionale + 'e0') = 1");
                    // Natura codes are read as smallint, keeping only codes that ISNUMERIC accepts
                    // once 'e0' is appended, with DISTINCT applied to each pair of code and FE
                    // value.
                    if ((dt3 != null) && (dt3.Rows.Count > 0))
                    {
                        // The existing mappings are read once, before the loop, so the check below
                        // sees only rows already stored, not inserts queued earlier in this run.
                        dt = TnetSql.ExecuteReader("select * from HHNTSPJ_FE_Map_Natura", idDbBusiness);
                        foreach (DataRow drFE in dt3.Rows)
                        {
                            short codGes = Convert.ToInt16(drFE["CodGestionale"]);
                            // DataTable.Select with a numeric literal: code 5 becomes the filter
                            // "ID_CodiceIva = 5", and an empty result queues an insert.
                            if (dt.Select("ID_CodiceIva = " + codGes.ToString()).Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                // INSERT ... SELECT from tabciva inserts nothing when the code has
                                // no tabciva row, so such codes add no row instead of failing the
                                // transaction.
                                cmd.CommandText = "INSERT INTO HHNTSPJ_FE_Map_Natura(ID_CodiceIva,Natura) select tb_codciva, @Natura from tabciva where tb_codciva = @ID_CodiceIva";
                                cmd.Parameters.AddWithValue("@ID_CodiceIva", codGes);
                                cmd.Parameters.AddWithValue("@Natura", drFE["CodFE"]);
                                listCmd.AddCommand(cmd);

                            }
                        }
                    }

                }

                //modalità di pagamento
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_ModalitaPagamento')");
                if ((dt != null) && (dt.Rows.Count > 0) && (dt.Rows[0][0] != DBNull.Value))
                {
                    // Same pattern as Natura, with payment codes matched on ID_CodicePagamento.
                    dt2 = TnetSql.ExecuteReader("select distinct cast(CodGestionale as smallint) as CodGestionale, CodFE from FE_ModalitaPagamento where ISNUMERIC(CodGestionale + 'e0') = 1");
                    if ((dt2 != null) && (dt2.Rows.Count > 0))
                    {
                        dt3 = TnetSql.ExecuteReader("select * from HHNTSPJ_FE_Map_ModalitaPagamento", idDbBusiness);
                        foreach (DataRow drFE in dt2.Rows)
                        {
                            short codGes = Convert.ToInt16(drFE["CodGestionale"]);
                            if (dt3.Select("ID_CodicePagamento = " + codGes.ToString()).Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                // Takes the payment type and code from tabpaga, so a code missing
                                // from tabpaga inserts no row.
                                cmd.CommandText = "INSERT INTO HHNTSPJ_FE_Map_ModalitaPagamento(ID_TipoPagamento, ID_CodicePagamento, ModalitaPagamento) select tb_tippaga, tb_codpaga, @ModalitaPagamento from tabpaga where tb_codpaga = @codicePagamento";
                                cmd.Parameters.AddWithValue("@codicePagamento", codGes);
                                cmd.Parameters.AddWithValue("@ModalitaPagamento", drFE["CodFE"]);
                                listCmd.AddCommand(cmd);
                            }
                        }
                    }
                }


                //TipoRitenuta
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_TipoRitenuta')");
                if ((dt != null) && (dt.Rows.Count > 0) && (dt.Rows[0][0] != DBNull.Value))
                {
                    // Unlike the first two sections, all rows are read and the codes are handled
                    // as strings, so non-numeric codes are mapped too.
                    dt2 = TnetSql.ExecuteReader("select * from FE_TipoRitenuta");
                    if ((dt2 != null) && (dt2.Rows.Count > 0))
                    {
                        dt3 = TnetSql.ExecuteReader("select * from HHNTSPJ_FE_Map_TipiRitenuta", idDbBusiness);
                        foreach (DataRow drFE in dt2.Rows)
                        {
                            // Codes are cut to their first four characters, so "ABCDE" becomes
                            // "ABCD"; that truncated value is both the lookup key and the inserted
                            // Codice.
                            string codGes = Convert.ToString(drFE["CodGestionale"]);
                            if (codGes.Length > 4)
                                codGes = codGes.Substring(0, 4);
                            // Single quotes are doubled for the DataTable filter literal, so O'K
                            // is searched as 'O''K'; the INSERT itself binds the value as a
                            // parameter.
                            if (dt3.Select("Codice = '" + codGes.Replace("'", "''") +"'").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = "INSERT INTO HHNTSPJ_FE_Map_TipiRitenuta (Codice,TipoRitenuta) VALUES (@Codice, @valore)";
                                cmd.Parameters.AddWithValue("@Codice", codGes);
                                cmd.Parameters.AddWithValue("@valore", drFE["CodFE"]);
                                listCmd.AddCommand(cmd);
                            }

                        }
                    }

                }

                //tipoCassa
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_TipoCassa')");
                if ((dt != null) && (dt.Rows.Count > 0) && (dt.Rows[0][0] != DBNull.Value))
                {
                    dt2 = TnetSql.ExecuteReader("select * from FE_TipoCassa");
                    if ((dt2 != null) && (dt2.Rows.Count > 0))
                    {
                        dt3 = TnetSql.ExecuteReader("select * from HHNTSPJ_FE_Map_TipiCassa", idDbBusiness);
                        foreach (DataRow drFE in dt2.Rows)
                        {
                            // Same four-character truncation and lookup as the TipoRitenuta
                            // section, writing to HHNTSPJ_FE_Map_TipiCassa.
                            string codGes = Convert.ToString(drFE["CodGestionale"]);
                            if (codGes.Length > 4)
                                codGes = codGes.Substring(0, 4);
                            if (dt3.Select("Codice = '" + codGes.Replace("'", "''") + "'").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = "INSERT INTO HHNTSPJ_FE_Map_TipiCassa (Codice,TipoCassa) VALUES (@Codice, @valore)";
                                cmd.Parameters.AddWithValue("@Codice", codGes);
                                cmd.Parameters.AddWithValue("@valore", drFE["CodFE"]);
                                listCmd.AddCommand(cmd);
                            }

                        }
                    }

                }

                //condizionePagamento
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_CondizioniPagamento')");
                if ((dt != null) && (dt.Rows.Count > 0) && (dt.Rows[0][0] != DBNull.Value))
                {
                    dt2 = TnetSql.ExecuteReader("select * from FE_CondizioniPagamento");
                    if ((dt2 != null) && (dt2.Rows.Count > 0))
                    {
                        dt3 = TnetSql.ExecuteReader("select * from HHNTSPJ_FE_Map_CondizioniPagamento", idDbBusiness);
                        foreach (DataRow drFE in dt2.Rows)
                        {
                            // Same truncation and lookup again, writing to
                            // HHNTSPJ_FE_Map_CondizioniPagamento.
                            string codGes = Convert.ToString(drFE["CodGestionale"]);
                            if (codGes.Length > 4)
                                codGes = codGes.Substring(0, 4);
                            if (dt3.Select("Codice = '" + codGes.Replace("'", "''") + "'").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = "INSERT INTO HHNTSPJ_FE_Map_CondizioniPagamento (Codice,CondizionePagamento) VALUES (@Codice, @valore)";
                                cmd.Parameters.AddWithValue("@Codice", codGes);
                                cmd.Parameters.AddWithValue("@valore", drFE["CodFE"]);
                                listCmd.AddCommand(cmd);
                            }

                        }
                    }

                }

                //causale pagamento
                dt = TnetSql.ExecuteReader("select OBJECT_ID('FE_CausalePagamento')");
                if ((dt != null) && (dt.Rows.Count > 0) && (dt.Rows[0][0] != DBNull.Value))
                {
                    dt2 = TnetSql.ExecuteReader("select * from FE_CausalePagamento");
                    if ((dt2 != null) && (dt2.Rows.Count > 0))
                    {
                        dt3 = TnetSql.ExecuteReader("select * from HHNTSPJ_FE_Map_CausaliPagamento", idDbBusiness);
                        foreach (DataRow drFE in dt2.Rows)
                        {
                            // Same truncation and lookup, writing to
                            // HHNTSPJ_FE_Map_CausaliPagamento.
                            string codGes = Convert.ToString(drFE["CodGestionale"]);
                            if (codGes.Length > 4)
                                codGes = codGes.Substring(0, 4);
                            if (dt3.Select("Codice = '" + codGes.Replace("'", "''") + "'").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = "INSERT INTO HHNTSPJ_FE_Map_CausaliPagamento (Codice,CausalePagamento) VALUES (@Codice, @valore)";
                                cmd.Parameters.AddWithValue("@Codice", codGes);
                                cmd.Parameters.AddWithValue("@valore", drFE["CodFE"]);
                                listCmd.AddCommand(cmd);
                            }

                        }
                    }

                    //tipo documento
                    dt2 = TnetSql.ExecuteReader("select distinct CodFE from FE_TipoDocumento");
                    // This section sits inside the FE_CausalePagamento existence check, so it runs
                    // only when that table exists; FE_TipoDocumento itself is not checked, and if
                    // it is missing the exception ends the method before any insert runs.
                    if ((dt2 != null) && (dt2.Rows.Count > 0))
                    {
                        dt3 = TnetSql.ExecuteReader("select Codice from HHNTSPJ_FE_Map_TipiDocumento", idDbBusiness);
                        foreach (DataRow drFE in dt2.Rows)
                        {
                            // The code comes from CodFE rather than CodGestionale, and after
                            // truncation the same value fills both Codice and TipoDocumento.
                            string codGes = Convert.ToString(drFE["CodFE"]);
                            if (codGes.Length > 4)
                                codGes = codGes.Substring(0, 4);
                            if (dt3.Select("Codice = '" + codGes.Replace("'", "''") + "'").Length == 0)
                            {
                                SqlCommand cmd = new SqlCommand();
                                cmd.CommandText = "INSERT INTO HHNTSPJ_FE_Map_TipiDocumento (Codice,TipoDocumento) VALUES (@Codice, @valore)";
                                cmd.Parameters.AddWithValue("@Codice", codGes);
                                cmd.Parameters.AddWithValue("@valore", codGes);
                                listCmd.AddCommand(cmd);
                            }
                        }
                    }

                }
                // The transaction call is skipped when nothing is missing; otherwise it receives
                // the queued commands together with bsimulazione and idDbBusiness.
                if (listCmd.Count > 0)
                    TnetSql.ExecuteTransaction(listCmd, bsimulazione, idDbBusiness);

                return true;
            }
            catch (Exception Err)
            {
                strErrore = Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Crea lecollegamenti alle aziende del business
        /// </summary>
        /// <param name="idDbBusiness"></param>
        /// <param name="path"></param>
        /// <param name="strErrore"></param>
        /// <returns></returns>
        public static Boolean CreaCollegamentiBusiness(string idDbBusiness,  string path,  out string strErrore)
        {
            // Delegates with an empty file name.
            return AggiornaBusinessFilePerBusiness(idDbBusiness, path, "", out strErrore);
        }

        public static Boolean AggiornaBusinessFilePerBusiness(string idDbBusiness, string path, string nomeFile, out string strErrore)
        {
            try
            {

                // Reads the XML queries, then supplies one AziendaBusiness parameter taken from
                // the BUS_Connessioni row whose key is idDbBusiness; if no such row exists, the
                // parameter list stays empty and the queries still run.
                List<queryXml> xml = clsFile.ReadXml(path, nomeFile) as List<queryXml>;

                List<parametriDb> param = new List<parametriDb>();

                BUS_Connessioni connessione = GetByPk(idDbBusiness);
                strErrore = string.Empty;
                if (connessione != null)
                {
                    parametriDb parametro = new parametriDb();
                    parametro.Nome = "AziendaBusiness";
                    parametro.Valore = connessione.AziendaBusiness;
                    param.Add(parametro);
                }
                    

                // Calls the overload that takes a parameter list; strErrore stays empty when it
                // returns false and is filled only when an exception is caught.
                return QueryCustom.ExcuteByXML(xml, null, false, param);
               
            }
            catch (Exception Err)
            {
                strErrore = Err.Message;
                return false;
            }
        }

        /// <summary>
        /// Torna lultimo numero d'ordine di aggiornamento eseguito sul business in quesione
        /// </summary>
        /// <param name="idDbBusiness"></param>
        /// <returns></returns>
        public static int GetMaxOrdineBusness(string idDbBusiness)
        {
            int order=0;
            DataTable dt = new DataTable();
            try
            {
                // MAX over an empty HHNTSPJ_FE_Release returns NULL, and Convert.ToInt32 on DBNull
                // throws, so an empty table, a missing table or any other error gives 0.
                dt = TnetSql.ExecuteReader("SELECT  max([hh_prog] ) as maxOrder from HHNTSPJ_FE_Release", idDbBusiness);
                if ((dt != null) && dt.Rows.Count > 0)
                {
                    order = Convert.ToInt32(dt.Rows[0][0]);
                }
                return order;
            }
            catch (Exception)
            {
                return order;
            }
        }

        /// <summary>
        /// torna la lista degli utenti del db ArcProc
        /// </summary>
        /// <param name="idDbArcProc"></param>
        /// <returns></returns>
        public static DataTable GetUtentiArcProc(string idDbArcProc)
        {
            DataTable dt = new DataTable();
            try
            {
                // On failure, the empty DataTable created above is returned instead of null, so
                // callers see zero rows rather than an error.
                dt = TnetSql.ExecuteReader("SELECT OpNome  FROM OPERAT", idDbArcProc);
                return dt;
            }
            catch (Exception)
            {
                return dt;
            }

        }

        /// <summary>
        /// Testa la connessione all'istanza passata, sul database master
        /// </summary>
        /// <param name="NomeServer"></param>
        /// <param name="NomeDb"></param>
        /// <param name="login"></param>
        /// <param name="Password"></param>
        /// <param name="err"></param>
        /// <returns></returns>
        public static bool TestIstanzaConnessione(string NomeServer,string NomeDb, string login, string Password,string TipoConnessione, out string err)
        {
            bool riuscito = false;
            err = "";
            try
            {
                List<string> listadb = new List<string>();
               
                // Both connection strings target the master database of NomeServer with the
                // us_english language; when TipoConnessione is exactly "SQLSERVER_INTSEC", Windows
                // integrated security replaces login and Password. A null TipoConnessione throws
                // at Equals, and the method returns false.
                string connectionStr = string.Format("Initial Catalog=master;Data Source={0};User ID={1};Password={2};LANGUAGE=us_english;",NomeServer , login, Password);

                if (TipoConnessione.Equals("SQLSERVER_INTSEC"))
                    connectionStr = string.Format("Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=master; Data Source={0};LANGUAGE=us_english;", NomeServer);
                  
                using (SqlConnection conn = new SqlConnection(connectionStr))
                {
                    conn.Open();

                    // Reading sys.databases and the Databases schema checks that the login can
                    // query the instance as well as open a connection; any failure goes to the
                    // catch, which returns false.
                    using (SqlCommand cmd = new SqlCommand("SELECT name from sys.databases", conn))
                    {
                        using (System.Data.IDataReader reader = cmd.ExecuteReader())
                        {
                            while (reader.Read())
                            {
                                listadb.Add(reader[0].ToString());
                            }
                        }
                    }
                    conn.GetSchema("Databases");
                    conn.Close();
                    riuscito = true;
                }

                return riuscito;
            }
            catch (Exception )
            {
                 
                return false;
            }
        }


        /// <summary>
        /// Controlla l'esstenza della tabella REGEDIT con la stringa di connessione passata
        /// </summary>
        /// <param name="ParametriConnessione"></param>
        /// <returns></returns>
        private static bool checkTableRegeditExists(string ParametriConnessione)
        {
            try
            {
                // Passes an empty database id together with the full connection string, so the
                // query runs on the connection described by ParametriConnessione; a query error
                // returns false, the same as a missing table.
                DataTable dt = TnetSql.ExecuteReader("SELECT * FROM INFORMATION_SCHEMA.TABLES WHERE TABLE_NAME = 'REGEDIT'",string.Empty, ParametriConnessione);

                if ((dt != null) && (dt.Rows.Count>0))
                    return true;
                else
                    return false;
            }
            catch (Exception )
            {
                return false;
            }
        }
        /// <summary>
        /// Torna il datatable dei Path dell'rpt con con una nuova connessione  sml che deve avere TipoArcProc = 'S'
        /// </summary>
        /// <returns></returns>
        public static bool GetElencoPathRpt(bool isArcProc, bool isBusiness, string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out bool bConnessioneValida, ref DataTable dtElencoPathRpt, ref string Err)
        {
            // Selects the RptDir property through the Rpt flag.
            return GetElencoPath(true, isArcProc, isBusiness, NomeServer, NomeDb, login, Password, TipoConnessione, out bConnessioneValida, ref dtElencoPathRpt, ref Err);
        }


        private static bool GetElencoPath(bool Rpt, bool isArcProc, bool isBusiness, string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out bool bConnessioneValida, ref DataTable dtElencoPath, ref string Err)
        {
            // Steps in order: refuse non-ArcProc requests, test the connection and its probe
            // table, then read the REGEDIT values. A true result with a null table means the
            // connection works but REGEDIT is absent, so callers must check dtElencoPath as well
            // as the return value.
            bConnessioneValida = false;
            try
            {

                // Returns false with bConnessioneValida still false, without touching the
                // database.
                if (!isArcProc)
                    return false;

                if (!TestConnessione(isArcProc, isBusiness, NomeServer, NomeDb, login, Password, TipoConnessione, out bConnessioneValida))
                    return false;

                //controlo l'esistenza della tabella go nel db
                string strConnessione = TnetSql.getStringaConnessione(TipoConnessione, NomeServer, NomeDb, login, Password);

                // Depending on Rpt, the 'RptDir' or 'BusAggDir' property is read, with one row per
                // distinct value.
                if (checkTableRegeditExists(strConnessione))
                {
                    //eseguo la query
                    if (Rpt)
                        dtElencoPath = TnetSql.ExecuteReader("select distinct  re_valprop from [REGEDIT] where re_nomprop = 'RptDir'", string.Empty, strConnessione);
                    else
                        dtElencoPath = TnetSql.ExecuteReader("select distinct  re_valprop from [REGEDIT] where re_nomprop = 'BusAggDir'", string.Empty, strConnessione);
                }
                else
                    dtElencoPath = null;

                return true;



            }
            catch (Exception Err_)
            {
                // Err receives the full exception text, stack trace included, rather than only the
                // message.
                Err = Err_.ToString();
                return false;
            }
        }

        /// <summary>
        /// Torna il datatable dei Path dell'Agg` con con una nuova connessione  sml che deve avere TipoArcProc = 'S'
        /// </summary>
        /// <returns></returns>
        public static bool GetElencoPathAgg(bool isArcProc, bool isBusiness, string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out bool bConnessioneValida, ref DataTable dtElencoPathAgg, ref string Err)
        {
            // Same as GetElencoPathRpt, but reads BusAggDir.
            return GetElencoPath(false, isArcProc, isBusiness, NomeServer, NomeDb, login, Password, TipoConnessione, out bConnessioneValida, ref dtElencoPathAgg, ref Err);
            
        }


        /// <summary>
        /// testa la connessione passata utilizzando i parametri passati
        /// </summary>
        /// <param name="NomeServer"></param>
        /// <param name="NomeDb"></param>
        /// <param name="login"></param>
        /// <param name="Password"></param>
        /// <param name="TipoConnessione"></param>
        /// <param name="bConnessioneValida"></param>
        /// <returns></returns>
        public static bool TestConnessione(bool isArcProc, bool isBusiness, string NomeServer, string NomeDb, string login, string Password, string TipoConnessione, out bool bConnessioneValida)
        {
            // bConnessioneValida reports only whether the connection string works, while the
            // return value also needs the probe table: tabanaz when isBusiness, otherwise OPERAT
            // when isArcProc, otherwise none. A working connection with isBusiness true and no
            // tabanaz returns false with bConnessioneValida true; with both flags false, a working
            // connection returns true.
            bConnessioneValida = false;
            bool ok = false;
            try
            {
                //testo la connessione
                string str = TnetSql.getStringaConnessione(TipoConnessione, NomeServer, NomeDb, login, Password);

                bConnessioneValida = TnetSql.TestStringaConnessione(str);
                ok = bConnessioneValida;
                //controllo che la connesione sia validia e che la abella esista nel db 
                if (bConnessioneValida)
                {
                    // isBusiness takes precedence when both flags are set, so OPERAT is not
                    // checked in that case.
                    if (isBusiness)
                    {
                        try
                        {

                            // The query result is discarded; what matters is whether the query
                            // throws.
                            TnetSql.ExecuteReader("SELECT *  FROM  tabanaz", string.Empty, str);
                            ok = true;
                        }
                        catch (Exception)
                        {
                            ok = false;
                        }
                    }
                    else
                    {
                        if (isArcProc)
                        {
                            try
                            {

                                TnetSql.ExecuteReader("SELECT *  FROM  OPERAT", string.Empty, str);
                                ok = true;
                            }
                            catch (Exception)
                            {
                                ok = false;
                            }

                        }
                    }
                    
                }
                
                return ok;


            }
            catch (Exception)
            {
                // Reached only when building or testing the connection string throws, so
                // bConnessioneValida is still false here.
                return false;
            }
            
        }


        /// <summary>
        /// Carica una lista BUS_ConnessioniAggiornamento - solo con il campo password caricato (serve per crittofrafìare o decrittografare)
        /// </summary>
        /// <returns></returns>
        public static BUS_Connessioni_Collection GetBUS_ConnessioniAggiornamento()
        {
            // Builds objects holding only AziendaBusiness and Password; every other field keeps
            // its constructor value (TipoArcProc "N", DbBusiness "S", IsSBC "N", the rest "" or
            // null), and IsNew stays true.
            BUS_Connessioni_Collection bUS_ConnessioniCollection = new BUS_Connessioni_Collection();


            DataTable dt = TnetSql.ExecuteReader(new SqlCommand("select * from BUS_Connessioni"));
            BUS_Connessioni bUS_Connessioni   = null;

            if (dt!=null)
            {
                for (int i = 0; i < dt.Rows.Count; i++)
                {
                    bUS_Connessioni = new BUS_Connessioni();
                    // DBNull.ToString() returns an empty string, so a NULL password or key arrives
                    // as "" rather than null.
                    bUS_Connessioni.Password = dt.Rows[i]["Password"].ToString();
                    bUS_Connessioni.AziendaBusiness = dt.Rows[i]["AziendaBusiness"].ToString();
                    bUS_ConnessioniCollection.Add(bUS_Connessioni);                                         
                }
            }

            return bUS_ConnessioniCollection;
        }

        #region Utilizzata solo nella function di aggiornameno delle password nel db AggiornaConnessioniBusiness

        /// <summary>
        /// Binds the key plus the eight columns that GetUpdateCommandAggiornaPwd sets, with null
        /// mapped to DBNull; most are typed VarChar here rather than the NVarChar of AddParameters,
        /// while PosMenuFeBus and IsSBC stay NVarChar.
        /// </summary>
        private void AddParametersAgg(SqlCommand cmd)
		{
            SqlParameter par_AziendaBusiness;
            if (_AziendaBusiness == null)
            {
                par_AziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            }
            else
            {
                par_AziendaBusiness = new SqlParameter("@AziendaBusiness", _AziendaBusiness);
            }
            par_AziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_AziendaBusiness);
            SqlParameter par_Password;
            if (_Password == null)
            {
                par_Password = new SqlParameter("@Password", DBNull.Value);
            }
            else
            {
                par_Password = new SqlParameter("@Password", _Password);
            }
            par_Password.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_Password);
            SqlParameter par_TipoArcProc;
            if (_TipoArcProc == null)
            {
                par_TipoArcProc = new SqlParameter("@TipoArcProc", DBNull.Value);
            }
            else
            {
                par_TipoArcProc = new SqlParameter("@TipoArcProc", _TipoArcProc);
            }
            par_TipoArcProc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_TipoArcProc);
            SqlParameter par_DbBusiness;
            if (_DbBusiness == null)
            {
                par_DbBusiness = new SqlParameter("@DbBusiness", DBNull.Value);
            }
            else
            {
                par_DbBusiness = new SqlParameter("@DbBusiness", _DbBusiness);
            }
            par_DbBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_DbBusiness);
            SqlParameter par_TipoDatabase;
            if (_TipoDatabase == null)
            {
                par_TipoDatabase = new SqlParameter("@TipoDatabase", DBNull.Value);
            }
            else
            {
                par_TipoDatabase = new SqlParameter("@TipoDatabase", _TipoDatabase);
            }
            par_TipoDatabase.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_TipoDatabase);
            SqlParameter par_PathRpt;
            if (_PathRpt == null)
            {
                par_PathRpt = new SqlParameter("@PathRpt", DBNull.Value);
            }
            else
            {
                par_PathRpt = new SqlParameter("@PathRpt", _PathRpt);
            }
            par_PathRpt.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_PathRpt);
            SqlParameter par_PathAgg;
            if (_PathAgg == null)
            {
                par_PathAgg = new SqlParameter("@PathAgg", DBNull.Value);
            }
            else
            {
                par_PathAgg = new SqlParameter("@PathAgg", _PathAgg);
            }
            par_PathAgg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_PathAgg);
            SqlParameter par_PosMenuFeBus;
            if (_PosMenuFeBus == null)
            {
                par_PosMenuFeBus = new SqlParameter("@PosMenuFeBus", DBNull.Value);
            }
            else
            {
                par_PosMenuFeBus = new SqlParameter("@PosMenuFeBus", _PosMenuFeBus);
            }
            par_PosMenuFeBus.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_PosMenuFeBus);

            SqlParameter par_IsSBC;
            if (_IsSBC == null)
            {
                par_IsSBC = new SqlParameter("@IsSBC", DBNull.Value);
            }
            else
            {
                par_IsSBC = new SqlParameter("@IsSBC", _IsSBC);
            }
            par_IsSBC.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_IsSBC);

        }
        /// <summary>
        /// Ritorna un SqlCommand di aggiornamento del record SOLO per la function di aggiornamento delle password
        /// </summary>
        public SqlCommand GetUpdateCommandAggiornaPwd()
        {
            

            // Skips Verifica, so field lengths are not checked before the command is sent.
            SqlCommand cmd = new SqlCommand();

            AddParametersAgg(cmd);

            // Besides Password, it writes TipoArcProc, DbBusiness, TipoDatabase, both paths,
            // PosMenuFeBus and IsSBC from this object, leaving Descrizione, Server, Login, Db and
            // Converita unchanged; all of these fields must therefore be filled on the object, not
            // only the password.
            cmd.CommandText = @"UPDATE BUS_Connessioni SET
Password = @Password, TipoArcProc = @TipoArcProc ,DbBusiness = @DbBusiness , TipoDatabase = @TipoDatabase,PathAgg=@PathAgg,PathRpt=@PathRpt, PosMenuFeBus = @PosMenuFeBus,IsSBC = @IsSBC  
WHERE AziendaBusiness = @AziendaBusiness ";


            return cmd;

        }
        #endregion Utilizzata solo nella function di aggiornameno delle password nel db AggiornaConnessioniBusiness


    }
}
