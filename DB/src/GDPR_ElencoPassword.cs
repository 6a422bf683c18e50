/*
 * Maps rows of the GDPR_ElencoPassword table to objects and back; each row holds an Id, a Login
 * and a Password string. Reads that return objects go through GetByDataReader, which turns each
 * row into an object via GetByReaderRow and marks it as not new. GDPR_ElencoPassword_Query builds
 * the filtered commands used by GetByPk, GetBylogin and PasswordUsata. Inserts and updates first
 * run the Verifica length checks, then build parameterized commands from the private fields
 * through AddParameters, and Save picks INSERT or UPDATE from the IsNew flag. PasswordUsata tells
 * whether a given password string is among a login's most recent rows, taking the highest Ids
 * first.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
    
    /// <summary>
    /// Holds only an empty constructor, so no validation runs here; the string length checks live
    /// in Verifica.
    /// </summary>
    public class GDPR_ElencoPassword_Validation
    {
        public GDPR_ElencoPassword_Validation()
        {
        }
    }

    public class GDPR_ElencoPassword: EntityGeneric
    {

        /// <summary>
        /// Column names as constants, passed to GDPR_ElencoPassword_Query when filtering or
        /// ordering so that they match the table's columns.
        /// </summary>
        public struct Columns
        {
            public const string Id = "Id";
            public const string Login = "Login";
            public const string Password = "Password";
        }


        private int? _Id;
        private string _Login;
        private string _Password;

        /// <summary>
        /// True for objects built by the constructor and false for objects read from the table;
        /// Save and GetSaveCommand use it to choose between INSERT and UPDATE.
        /// </summary>
        private bool _IsNew;

        private string nomeClasse = "GDPR_ElencoPassword";

        public int? Id
        {
            get { return _Id; }
            set { _Id = value; }
        }
        /// <summary>
        /// max.lunghezza:50
        /// </summary>
        public string Login
        {
            get { return _Login; }
            set { _Login = value; }
        }
        /// <summary>
        /// max.lunghezza:500
        /// </summary>
        public string Password
        {
            get { return _Password; }
            set { _Password = value; }
        }

        #region Proprieta di utilita e pk
        /// <summary>
        /// A null Id gives 0, because the nullable value is boxed to a null object and
        /// Convert.ToInt32 returns 0 for that; the catch returns 0 for any other conversion
        /// failure.
        /// </summary>
        public int NN_Id
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Id);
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


        /// <summary>
        /// Costruttore di default
        /// </summary>
        public GDPR_ElencoPassword()
        {
            // A new object goes to INSERT on Save until IsNew is set to false.
            _IsNew = true;
        }


        #region metodo GetByReaderRow
        /// <summary>
        ///  Metodo che estrae da sqlreader la prima riga di dati e restituisce un oggetto di tipo GDPR_ElencoPassword con le property valorizzate...
        /// </summary>
        /// <param name="rd">SqlDataReader</param>
        /// <returns>GDPR_ElencoPassword</returns>

        private static GDPR_ElencoPassword GetByReaderRow(SqlDataReader rd)
        {
            // Each property is set only when its column is not DBNull, so a NULL Login or Password
            // leaves the property null; the reader must expose columns named Id, Login and
            // Password, or the indexer throws.
            GDPR_ElencoPassword gdprelencopassword = new GDPR_ElencoPassword();
            if ((rd["Id"] != DBNull.Value))
                gdprelencopassword.Id = Convert.ToInt32(rd["Id"]);
            if ((rd["Login"] != DBNull.Value))
                gdprelencopassword.Login = Convert.ToString(rd["Login"]);
            if ((rd["Password"] != DBNull.Value))
                gdprelencopassword.Password = Convert.ToString(rd["Password"]);
            
            // Objects loaded from the table are marked as existing, so a later Save issues an
            // UPDATE keyed on Id.
            gdprelencopassword.IsNew = false;
            return gdprelencopassword;
        }
        #endregion

        #region metodo GetListAll
        /// <summary>
        /// Metodo statico che restituisce GDPR_ElencoPassword_Collection di tutti i record della tabella
        /// </summary>
        /// <returns>GDPR_ElencoPassword_Collection</returns>
        public static GDPR_ElencoPassword_Collection GetAllCollection()
        {
            // Reads every row with no filter and no order; an empty table gives an empty
            // collection.
            return GetByDataReader(new SqlCommand("SELECT * FROM GDPR_ElencoPassword "));
        }

        public static GDPR_ElencoPassword_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The ordering text is spliced into the SQL only after VerificaOrdinamento accepts it,
            // and that check throws ArgumentException before the command exists.
            return GetByDataReader(new SqlCommand("SELECT * FROM GDPR_ElencoPassword ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Metodo statico che restituisce DataTable di tutti i record della tabella
        /// </summary>
        /// <returns>DataTable</returns>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM GDPR_ElencoPassword");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            // This is the DataTable counterpart of GetAllCollection_Ord, with the same ordering
            // check before the text reaches the SQL.
            return TnetSql.ExecuteReader("SELECT * FROM GDPR_ElencoPassword ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Ammette nell'ordinamento solo nomi di colonna, ASC/DESC, virgole e spazi
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // A null ColsOrder skips the pattern check and comes back as null; any other value
            // must match TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case.
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }

        #endregion


        #region metodo GetByDataReader
        /// <summary>
        ///  Metodo che compone la Lista di oggetti di questo tipo in base al comando SQL inviato.
        ///  E' da preferire come tecnica rispetto ad estrarre un DATATABLE
        /// </summary>               
        /// <param name="cmd">Sqlcommand</param>
        /// <returns>GDPR_ElencoPassword_Collection</returns>

        public static GDPR_ElencoPassword_Collection GetByDataReader(SqlCommand cmd)
        {
            // The connection is created and opened here and closed in the finally block, so the
            // caller's command needs only its text and parameters; any Connection already on it is
            // replaced.
            GDPR_ElencoPassword_Collection col = new GDPR_ElencoPassword_Collection();
            SqlConnection connessione = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = connessione;
            connessione.Open();

            // This flag makes sure the paging total is read only from the first row.
            Boolean effettuatoPrimoRead = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (effettuatoPrimoRead)
                    {
                        //recupero il valore del campo TotaleRigheQuery che c'e in ogni dataset solo per aiutarmi in seguito nella visualizzazione del button della paginazione 
                        effettuatoPrimoRead = false;
                        try
                        {
                            // The cast works only if the column exists and holds an int; otherwise
                            // the catch leaves TotaleRighePerPaginazione at 0, so plain SELECTs
                            // without that column still load.
                            col.TotaleRighePerPaginazione = (Int32)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                            //niente perche il campo totalerigheQuery && paginazione non c'è nella query
                        }
                    }
                    col.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex)
            {
                // Every failure, SQL or not, is rethrown as a plain Exception with the same
                // message and the original as its inner exception, so callers see SqlException
                // only through InnerException.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is closed before the connection, and both are released even when
                // reading throws.
                if (rd != null && !rd.IsClosed) rd.Close();
                connessione.Close();
                connessione.Dispose();
            }
            // A query that matches no rows returns an empty collection rather than null.
            return col;

        }
        #endregion


        /// <summary>
        /// Metodo per estrarre un GDPR_ElencoPassword in base a primary key
        /// </summary> 
        /// <param name="par_Id">Int32</param>   
        /// <returns>GDPR_ElencoPassword</returns>
        public static GDPR_ElencoPassword GetByPk(object par_Id)
        {

            // Filters on Id equal to par_Id and returns the first row read, or null when nothing
            // matches; the object argument goes to the query without conversion.
            GDPR_ElencoPassword_Query qry = new GDPR_ElencoPassword_Query();
            qry.AddWhereUguale(GDPR_ElencoPassword.Columns.Id, par_Id);
            GDPR_ElencoPassword_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            return null;
        }



        #region metodo AddParameters
        /// <summary>
        /// Aggiunge i parametri del SQLCOMMAND
        /// </summary>
        /// <param name="cmd">Sqlcommand</param>
        private void AddParameters(SqlCommand cmd)
        {
            // Each field becomes a parameter, with null mapped to DBNull.Value and the SqlDbType
            // set explicitly; insert and update share these three parameters, and update uses @Id
            // only in its WHERE clause.
            SqlParameter param_Id;
            if (_Id == null)
            {
                param_Id = new SqlParameter("@Id", DBNull.Value); }
            else
            {
                param_Id = new SqlParameter("@Id", _Id);
            }
            param_Id.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param_Id);

            SqlParameter param_Login;
            if (_Login == null)
            { param_Login = new SqlParameter("@Login", DBNull.Value); }
            else
            {
                param_Login = new SqlParameter("@Login", _Login);
            }
            param_Login.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param_Login);

            SqlParameter param_Password;
            if (_Password == null)
            { param_Password = new SqlParameter("@Password", DBNull.Value); }
            else
            {
                param_Password = new SqlParameter("@Password", _Password);
            }
            param_Password.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(param_Password);

        }
        #endregion


        #region metodo Insert
        /// <summary>
        /// Metodo che restituisce il comando INSERT
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetInsertCommand()
        {
            // The length checks run before any parameter is built, so an over-long Login or
            // Password throws without touching the database.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Id is inserted from the object's own value, and a null Id becomes NULL, so this
            // statement does not generate an Id; GetMax returns the highest Id currently stored.
            cmd.CommandText = "INSERT INTO GDPR_ElencoPassword(Id, Login, Password) VALUES (@Id, @Login, @Password)";
            return cmd;
        }


        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }
        #endregion







        #region metodo Update
        /// <summary>
        /// Metodo che restituisce il comando UPDATE
        /// </summary>
        /// <returns>SqlCommand</returns>

        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Only Login and Password are changed, and the row is found by Id, so this command
            // cannot change Id itself.
            cmd.CommandText = "UPDATE GDPR_ElencoPassword SET Login = @Login,Password = @Password WHERE Id = @Id";
            return cmd;
        }


        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }
        #endregion



        #region metodo Delete
        /// <summary>
        /// Metodo che restituisce il comando DELETE
        /// </summary>
        /// <returns>SqlCommand</returns>

        public SqlCommand GetDeleteCommand()
        {
            // Builds only the @Id parameter and skips Verifica, since the delete reads no other
            // field.
            SqlCommand cmd = new SqlCommand();
            SqlParameter param_Id;
            if (_Id == null)
            { param_Id = new SqlParameter("@Id", DBNull.Value); }
            else
            {
                param_Id = new SqlParameter("@Id", _Id);
            }
            param_Id.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param_Id);
            cmd.CommandText = "DELETE GDPR_ElencoPassword WHERE Id = @Id";
            return cmd; 
            }


        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        #endregion


        /// <summary>
        /// Insert and Update leave IsNew unchanged, so after an insert IsNew must be set to false
        /// before another Save will update the row rather than insert it again.
        /// </summary>
        public void Save()
        {
            if (IsNew)
                Insert();
            else
                Update();
        }
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }


        #region metodo Verifica
        /// <summary>
        /// Verifica semplice dei limiti di lunghezza delle stringhe...
        /// va implementata con altri controlli piu specifici(per esempio controllo date o numerici)
        /// </summary>       

        private void Verifica()
        {
            // Null or empty strings pass, and the limits match GetLength and the property
            // summaries; for example, a 51-character Login throws while a 50-character one passes.
            if (!string.IsNullOrEmpty(_Login))
                if (_Login.Length > 50)
                    throw new Exception("Campo Login: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_Password))
                if (_Password.Length > 500)
                    throw new Exception("Campo Password: la lunghezza eccede i 500 caratteri consentiti");
        }
        #endregion




        #region metodo GetLength
        /// <summary>
        /// Metodo per la restituzione della lunghezza massima del campo.
        /// <para>Se non campo non trovato ritorna -1</para>
        /// </summary> 
        /// <param name="campo">Colonna</param>   
        /// <returns>Int32</returns>

        public static int GetLength(string campo)
        {
            // Matching is exact and case-sensitive, so "login" returns -1; a null campo throws
            // before any comparison.
            if (campo.Equals("Login"))
                return 50;
            if (campo.Equals("Password"))
                return 500;
            return -1;
        }

        #endregion


        #region metodo GetByLogin
        /// <summary>
        /// Metodo per estrarre i GDPR_ElencoPassword in base a campo Login
        /// </summary> 
        /// <param name="par_login">String</param> 
        /// <returns>GDPR_ElencoPassword_Collection</returns>
        public static GDPR_ElencoPassword_Collection GetBylogin(object par_login)
        {
            // Returns every row for the login in no set order, and the collection may be empty.
            GDPR_ElencoPassword_Query qry = new GDPR_ElencoPassword_Query();
            qry.AddWhereUguale(GDPR_ElencoPassword.Columns.Login, par_login);
            return qry.GetCollection();
        }

        #endregion

        public static int GetMax()
        {
            // isnull turns the NULL that max gives on an empty table into 0, so Ids 3 and 7 give 7
            // and no rows give 0; the value is read as int, formatted as text and converted back.
            return Convert.ToInt32(TnetSql.ExecuteReader(" SELECT  isnull(max([id]),0) AS massimo FROM  GDPR_ElencoPassword ").Rows[0].Field<int>(0).ToString());
        }

        #region metodo PasswordUsata
        /// <summary>
        /// Metodo che verifica se la password criptata e' tra le ultime password utilizzate dal Login
        /// </summary> 
        /// <param name="par_login">String</param>
        /// <param name="numeroPasswordUtilizzate">numeroPasswordUtilizzate</param>
        /// <param name="pwdCriptata">pwdCriptata</param>
        /// <returns>bool</returns>
        public static bool PasswordUsata(object par_login, int numeroPasswordUtilizzate, string pwdCriptata)
        {
            GDPR_ElencoPassword_Query qry = new GDPR_ElencoPassword_Query();
            qry.AddWhereUguale(GDPR_ElencoPassword.Columns.Login, par_login);
            // Descending Id order puts the most recent rows first.
            qry.AddOrderByDesc(GDPR_ElencoPassword.Columns.Id);
            GDPR_ElencoPassword_Collection coll = qry.GetCollection();
            if (coll == null) { return false; }
            var iMax = numeroPasswordUtilizzate;
            // At most numeroPasswordUtilizzate rows are checked: with 5 rows and a limit of 3, the
            // three highest Ids are compared; with 2 rows and a limit of 3, both are; a limit of 0
            // or less compares none and returns false.
            if (iMax > coll.Count) { iMax = coll.Count; }
            for (int i = 0; i < iMax; i++)
            {
                // An exact, case-sensitive string comparison against the stored value.
                if (coll[i].Password == pwdCriptata) { return true; }
            }
            return false;
        }
        #endregion


    }  // fine classe principale GDPR_ElencoPassword 



    [Serializable()]
    public class GDPR_ElencoPassword_Collection : System.Collections.Generic.List<GDPR_ElencoPassword>
    {
        /// <summary>
        /// Set by GetByDataReader from the first row's totaleRigheQuery column; it stays 0 when the
        /// query has no such column.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    public class GDPR_ElencoPassword_Query : EntityQuery
    {

        public GDPR_ElencoPassword_Query()
            : base()
        {
            // Base statements for full reads and single-row reads; the table is wrapped in a
            // subquery that carries its own name as alias.
            this.select = "SELECT * FROM (SELECT * FROM GDPR_ElencoPassword) AS GDPR_ElencoPassword";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM GDPR_ElencoPassword) AS GDPR_ElencoPassword";
            this.ColumnCollectionSqldbtype = new EntityQuery_ColumnSqlDbType();
            // Registers the SQL type of each of the three columns, under the same names as in
            // Columns.
            this.ColumnCollectionSqldbtype.Add("Id", SqlDbType.Int);
            this.ColumnCollectionSqldbtype.Add("Login", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype.Add("Password", SqlDbType.NVarChar);
        }
        public GDPR_ElencoPassword_Collection GetCollection()
        {
            return GDPR_ElencoPassword.GetByDataReader(this.GetSqlCommand());
        }
        public GDPR_ElencoPassword_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return GDPR_ElencoPassword.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

    }

}
