/*
 * Runs SQL against SQL Server on short-lived connections and returns DataTables, readers, scalars
 * or affected-row counts. Most calls get their connection string from the private _strConn
 * property, which builds it from ClsSecurityDB on first use and caches it. Two static fields can
 * select another database instead: a business id looked up in BUS_Connessioni, or a ready
 * connection string. Overloads taking idDbAlternativo set that field before the call and clear it
 * afterwards, and because the fields are static, every thread shares them. Executors log through
 * ClsDebug when SQL debugging is on and rethrow failures as a plain Exception with the original as
 * its inner exception.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Linq;
using Utility;
using VELTADEX_Utility_Cript;
using DB;

public static class TnetSql
{
    // La clausola ORDER BY che le entita' accettano: nomi di colonna (anche [tra parentesi] e col prefisso della tabella),
    // separati da virgole, ognuno con ASC o DESC facoltativo
    private const string COLONNA_ORDINAMENTO = @"(?:\[[\w\s]+\]|\w+)(?:\.(?:\[[\w\s]+\]|\w+))*(?:\s+(?:ASC|DESC))?";
    /// <summary>
    /// Both ends are anchored, so the whole string must be terms joined by commas: "Nome, Cognome
    /// DESC" matches, "Nome;Cognome" fails at the semicolon, and an empty string fails.
    /// </summary>
    public const string ORDINAMENTO_COLONNE = @"^\s*(?:" + COLONNA_ORDINAMENTO + @"(?:\s*,\s*" + COLONNA_ORDINAMENTO + @")*\s*)$";
    /// <summary>
    /// The same list made optional as a whole, so an empty or whitespace-only string also matches.
    /// </summary>
    public const string ORDINAMENTO_COLONNE_O_VUOTO = @"^\s*(?:" + COLONNA_ORDINAMENTO + @"(?:\s*,\s*" + COLONNA_ORDINAMENTO + @")*\s*)?$";

	/// <summary>
	/// When true, getStringaConnessione appends a zero connection timeout and
	/// ExecuteNonQuery(string) sets a zero command timeout. The flag is read when a string is
	/// built, so a cached default keeps the value the flag had at that moment.
	/// </summary>
	public static bool _bNoTimeOut = false;


    /// <summary>
    /// Business-database id for the current call. While it is non-empty, every _strConn read
    /// rebuilds the string from BUS_Connessioni and the cache is not used.
    /// </summary>
    private static string _idDbAlternativo = string.Empty;
    /// <summary>
    /// Ready connection string for the current call. When it is set and no id is set,
    /// impostaStringaConnessione returns it unchanged.
    /// </summary>
    private static string _parametriDbAlternativo = string.Empty;

    /// <summary>
    /// Connection string used by ExecuteScalarBackUp, ExecuteTransactionBackUp and
    /// ExecuteTransaction when bBackkUp is true. Nothing in this class assigns it, so callers must
    /// set it.
    /// </summary>
    public static string _strConnBackUp
    {
        get;set;
    }

    /// <summary>
    /// Builds a string from the given parts and stores it in the default cache. Later _strConn
    /// reads return it instead of reading configuration, as long as no alternative database is
    /// selected; _strConnBackUp keeps its value.
    /// </summary>
    public static void SetConnessioneBackUp(string NomeServer, string NomeDb, string login, string Password, string TipoConnessione)
    {
        _strConnDefault = TnetSql.getStringaConnessione(TipoConnessione, NomeServer, NomeDb, login, Password);
    }
    /// <summary>
    /// With the cache empty, the next _strConn read rebuilds the default from ClsSecurityDB.
    /// </summary>
    public static void ResetConnessioneBackUp()
    {
        _strConnDefault = "";
    }
    /// <summary>
    /// Cached default connection string; empty means it has not been built yet.
    /// </summary>
    private static String _strConnDefault = String.Empty;
    /// <summary>
    /// Resolves the string for the current call. Any alternative selection bypasses the cache and
    /// rebuilds; otherwise the default is built once and reused. The setter writes the cache, so an
    /// assigned value replaces configuration until a reset.
    /// </summary>
    private static String _strConn
    {
        get
        {
            // Alternative targets are never cached, so each selection gets its own string and
            // cannot leak into the default.
            if (_idDbAlternativo != String.Empty || _parametriDbAlternativo != string.Empty)
            {
                return impostaStringaConnessione();
            }
            else
            {
                // If building fails, impostaStringaConnessione returns empty, the cache stays
                // empty, and the next read tries again.
                if (_strConnDefault == String.Empty)
                {
                    _strConnDefault = impostaStringaConnessione();
                }

                return _strConnDefault;
            }

        }

        set { _strConnDefault = value; }
    }

    /// <summary>
    /// Provoca il reset della stringa di connessione per consentire al programma di andare a leggere nuovamente
    /// nel file di configurazione il nome del database e il server su cui connettersi (utile quando si cambiano utenti)
    /// </summary>
    public static void ResetStringaConnessione()
    {
        TnetSql._strConnDefault = String.Empty;
    }

    /// <summary>
    /// Last parameters read for the default database; impostaStringaConnessione stores them each
    /// time it builds the default.
    /// </summary>
    private static string _strTipoDb = String.Empty;
    private static string _NomeDb = String.Empty;
    private static string _NomeServer = String.Empty;
    private static string _UtenteDb = String.Empty;
    private static string _passwordDb = String.Empty;

    /// <summary>
    /// Returns true only if a connection with the given string both opens and closes; an exception
    /// thrown inside the try gives false.
    /// </summary>
    public static bool TestStringaConnessione(string _stringaConnessione)
    {

        SqlConnection cnAccesso = new SqlConnection(_stringaConnessione);
        bool bTest = false;
        try
        {
            cnAccesso.Open();
            cnAccesso.Close();
            bTest = true;
        }
        catch (Exception ex)
        {
            bTest = false;
        }
        return bTest;
    }

    /// <summary>
    /// Picks the source of the string. With no alternative it uses the ClsSecurityDB parameters,
    /// with an id it uses the BUS_Connessioni row, and otherwise it returns the ready string.
    /// Returns empty when the chosen parameter lookup reports failure.
    /// </summary>
    private static String impostaStringaConnessione()
    {
        string strTipoDb = String.Empty;
        string NomeDb = String.Empty;
        string NomeServer = String.Empty;
        string UtenteDb = String.Empty;
        string passwordDb = String.Empty;
        bool bOk = false;

        if (_idDbAlternativo == string.Empty && _parametriDbAlternativo == string.Empty)
        {
            bOk = ClsSecurityDB.GetParametriConnectionString(out strTipoDb, out NomeServer, out NomeDb, out UtenteDb, out passwordDb);
            TnetSql._strTipoDb = strTipoDb;
            TnetSql._NomeDb = NomeDb;
            TnetSql._NomeServer = NomeServer;
            TnetSql._UtenteDb = UtenteDb;
            TnetSql._passwordDb = passwordDb;
        }
        else if (_idDbAlternativo != String.Empty)
        {
            // ScriviConnessioneDbAlternativo takes NomeDb before NomeServer, unlike
            // ClsSecurityDB.GetParametriConnectionString, so these out arguments follow its order.
            bOk = ScriviConnessioneDbAlternativo(out strTipoDb, out NomeDb, out NomeServer, out UtenteDb, out passwordDb);
        }
        else
        {
            // A ready string is used only when no id is set, because the id branch is tested
            // first.
            return TnetSql._parametriDbAlternativo;
        }
        if (bOk)
        {
            return TnetSql.getStringaConnessione(strTipoDb, NomeServer, NomeDb, UtenteDb, passwordDb);
        }
        else
            return string.Empty;
    }

    /// <summary>
    /// Builds the string for a business id without running a query. The shared id is set only for
    /// the lookup and cleared straight after; on any exception it is cleared and null is returned.
    /// </summary>
    public static string GetScringaconnessioneDbAlternativo(string idDbAlternativo)
    {

        try
        {
            string strTipoDb = String.Empty;
            string NomeDb = String.Empty;
            string NomeServer = String.Empty;
            string UtenteDb = String.Empty;
            string passwordDb = String.Empty;
            _idDbAlternativo = idDbAlternativo;

            bool bOk = ScriviConnessioneDbAlternativo(out strTipoDb, out NomeDb, out NomeServer, out UtenteDb, out passwordDb);
            _idDbAlternativo = string.Empty;
            return TnetSql.getStringaConnessione(strTipoDb, NomeServer, NomeDb, UtenteDb, passwordDb);
        }

        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            return null;
        }
    }
    /// <summary>
    /// Reads BUS_Connessioni over the default database and fills the out values from the first row
    /// whose AziendaBusiness equals _idDbAlternativo. It then decrypts the stored password with
    /// ClsHelperCripty. The out values start as the default parameters, and any exception inside
    /// the try gives false.
    /// </summary>
    private static bool ScriviConnessioneDbAlternativo(out string strTipoDb, out string NomeDb, out string NomeServer, out string UtenteDb, out string passwordDb)
    {
        bool bRis = false;

        string _stringaConnessione = String.Empty;
        // The lookup tables live in the default database, so its string is built first; if its
        // parameters are unavailable, the string stays empty.
        if (ClsSecurityDB.GetParametriConnectionString(out strTipoDb, out NomeServer, out NomeDb, out UtenteDb, out passwordDb))
        {
            _stringaConnessione = getStringaConnessione(strTipoDb, NomeServer, NomeDb, UtenteDb, passwordDb);
        }

        #region connessioni business
        SqlCommand cmd = new SqlCommand();

        cmd.CommandText = "select * from   BUS_Connessioni ";

        DataTable objTable = TnetSql.ExecuteReader(cmd, _stringaConnessione);
        // The license code is read once and cached in _codiceStr; only an empty cache causes
        // another read of KEY_DatiLicenza.
        if (_codiceStr == string.Empty)
        {
            cmd = new SqlCommand();

            cmd.CommandText = "select Codice from   KEY_DatiLicenza ";

            DataTable _dtCodice = TnetSql.ExecuteReader(cmd, _stringaConnessione);
            if (_dtCodice != null)
                _codiceStr = _dtCodice.Rows[0].Field<string>("Codice");

        }
        if (objTable != null)
        {
            try
            {
                DataRow[] rows = objTable.Select("AziendaBusiness = '" + _idDbAlternativo + "'");
                if (rows.Length > 0)
                {
                    // Only the first matching row is used, even if several rows carry the same
                    // AziendaBusiness.
                    DataRow dr = rows[0];
                    NomeServer =  dr.Field<string>("Server");
                    NomeDb = dr.Field<string>("Db");
                    UtenteDb =  dr.Field<string>("Login");
                    passwordDb = dr.Field<string>("Password");
                    strTipoDb =  dr.Field<string>("TipoDatabase");
                    bRis = true;
                }

                string _Error = string.Empty;
                string _DecriptedValue = string.Empty;

                // The password is stored encrypted. A failed decryption throws, and the catch
                // below turns that into a false result.
                if (ClsHelperCripty.DencryptData(passwordDb, ref _DecriptedValue, ref _Error))
                {
                    passwordDb = _DecriptedValue;
                    return true;
                }
                else
                {
                    throw new ArgumentException("Errore nella decriptazione delle connessioni a business. Err: '" + _Error + "'");
                }

            }
            catch (Exception)
            {

                return false;
            }
        }
        #endregion



        return bRis;
    }

    /// <summary>
    /// Exposes the license code cached by ScriviConnessioneDbAlternativo; setting a non-empty value
    /// skips the KEY_DatiLicenza read.
    /// </summary>
    public static string CodiceStr
    {
        get { return _codiceStr; }
        set { _codiceStr = value; }
    }
    private static string _codiceStr = "";

    /// <summary>
    /// Builds a SqlClient string by type: SQLSERVER or an empty type uses SQL login credentials,
    /// and SQLSERVER_INTSEC uses Windows integrated security and ignores the user and password.
    /// Both set us_english as the session language. Matching is exact and case-sensitive, so
    /// "sqlserver" returns an empty string, and a null type throws.
    /// </summary>
    public static string getStringaConnessione(string strTipoDb, string NomeServer, string NomeDb, string UtenteDb, string passwordDb)
    {
        string _strConn = String.Empty;


        if (strTipoDb.Equals("SQLSERVER") || strTipoDb.Equals(""))
        {
            // For server S1, database Vendite, user u and password p this gives "Initial
            // Catalog=Vendite;Password=p;Persist Security Info=True;User ID=u;Data
            // Source=S1;LANGUAGE=us_english;".
            _strConn = "Initial Catalog=" + NomeDb + ";Password=" + passwordDb + ";Persist Security Info=True;User ID=" + UtenteDb + ";Data Source=" + NomeServer + ";LANGUAGE=us_english;";
            if (_bNoTimeOut)
            {
                // A zero connection timeout makes Open wait without limit instead of failing after
                // the default interval.
                _strConn = _strConn + "connection timeout = 0;";
            }

        }
        if (strTipoDb.Equals("SQLSERVER_INTSEC"))
        {
            _strConn = "Integrated Security=SSPI;Persist Security Info=False;Initial Catalog=" + NomeDb + ";Data Source=" + NomeServer + ";LANGUAGE=us_english;";
            if (_bNoTimeOut)
            {
                _strConn = _strConn + "connection timeout = 0;";
            }


        }
        if (strTipoDb.Equals("MYSQL"))
        {
            _strConn = "TODO";


        }

        return _strConn;
    }




    /// <summary>
    /// Public access to _strConn: a read may build and cache the default or resolve an alternative,
    /// and a write replaces the cached default until ResetStringaConnessione.
    /// </summary>
    public static string ConnectionString
    {
        get
        {
            // Logica per recuperare la stringa connessione
            return _strConn;
        }
        set
        {
            _strConn = value;
        }

    }

    /// <summary>
    /// Runs sql against the id's business database or, when the id is empty, against the ready
    /// string in parametriDbAlternativo. This overload sets the ready string and the overload below
    /// sets the id; the innermost ExecuteReader clears both in its finally. With debugging on, the
    /// query is logged three times along this path.
    /// </summary>
    public static DataTable ExecuteReader(string sql, string idDbAlternativo, string parametriDbAlternativo)
    {

        _parametriDbAlternativo = parametriDbAlternativo;

        DataTable dt = new DataTable();

        // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
        if (ClsDebug.bAttivaDebugSQL)
        {
            ClsDebug.ScriviLogQuery(sql, idDbAlternativo);
        }

        dt = TnetSql.ExecuteReader(sql, idDbAlternativo);


        // Svuoto la variabile dopo l'operazione
        _parametriDbAlternativo = string.Empty;


        return dt;
    }
    /// <summary>
    /// Selects the business database for this one call. The id is cleared on success; on failure
    /// the ready string is cleared too before the wrapped rethrow.
    /// </summary>
    public static DataTable ExecuteReader(string sql, string idDbAlternativo)
    {
        try
        {
            _idDbAlternativo = idDbAlternativo;


            DataTable dt = new DataTable();

            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql, idDbAlternativo);
            }

            dt = TnetSql.ExecuteReader(sql);

            _idDbAlternativo = string.Empty;
            return dt;
        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            _parametriDbAlternativo = string.Empty;
            throw new System.Exception(ex.Message, ex);
        }
    }
    /// <summary>
    /// Fills a DataTable from whatever _strConn resolves to when the connection is built, so any
    /// alternative selection must already be set. The adapter and connection are released in
    /// finally.
    /// </summary>
    public static DataTable ExecuteReader(string sql)
    {
        SqlConnection cn = new SqlConnection(TnetSql._strConn);
        var da = new SqlDataAdapter(sql, cn);
        DataTable dt = new DataTable();
        cn.Open();
        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql);
            }
            da.Fill(dt);


            return dt;
        }
        catch (System.Data.SqlClient.SqlException ex)
        {
            throw new System.Exception(ex.Message, ex);
        }
        catch (System.Exception ex)
        {
            throw new System.Exception(ex.Message, ex);
        }
        finally
        {
            da.Dispose();
            cn.Close();
            cn.Dispose();
            // Clearing here ends the selections made by the callers above, even when the query
            // fails.
            _idDbAlternativo = string.Empty;
            _parametriDbAlternativo = string.Empty;
        }
    }

    /// <summary>
    /// Uses the current _strConn; with debugging on, the query is logged here and again in the
    /// overload it calls.
    /// </summary>
    public static DataTable ExecuteReader(SqlCommand cmd)
    {
        // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
        if (ClsDebug.bAttivaDebugSQL)
        {
            ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
        }
       return ExecuteReader(cmd, _strConn);
    }


    /// <summary>
    /// Queries the business database for idDbAlternativo. _strConn is read after the id is set, so
    /// the BUS_Connessioni lookup runs before the query itself, and the id is cleared on both
    /// paths.
    /// </summary>
    public static DataTable ExecuteReaderBus(SqlCommand cmd, string idDbAlternativo)

    {
        try
        {

            _idDbAlternativo = idDbAlternativo;
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd), idDbAlternativo);
            }

            DataTable dt = TnetSql.ExecuteReader(cmd, _strConn);

            _idDbAlternativo = string.Empty;
            return dt;

        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            _parametriDbAlternativo = string.Empty;
            throw new Exception(ex.Message, ex);
        }
    }

    /// <summary>
    /// Runs cmd on a new connection built from the given string, with no alternative selection
    /// involved. cmd is rebound to that connection, replacing any earlier one; the adapter and
    /// connection are disposed, but cmd is left to the caller.
    /// </summary>
    public static DataTable ExecuteReader(SqlCommand cmd, string connessione)
    {
        SqlConnection cn = new SqlConnection(connessione);
        SqlDataAdapter da = new SqlDataAdapter(cmd);

        cmd.Connection = cn;
        DataTable dt = new DataTable();
        cn.Open();
        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            da.Fill(dt);


            return dt;
        }
        catch (SqlException ex)
        {
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            da.Dispose();
            cn.Close();
            cn.Dispose();
        }

    }
    /// <summary>
    /// Returns an open reader over the business database for idDbAlternativo. The id is needed only
    /// while _strConn is read for the connection, so it is cleared right after Open.
    /// CommandBehavior.CloseConnection ties the connection to the reader, so the caller must close
    /// or dispose the reader.
    /// </summary>
    public static SqlDataReader GetReader(SqlCommand cmd, string idDbAlternativo)
    {
        _idDbAlternativo = idDbAlternativo;
        SqlConnection cn = new SqlConnection(_strConn);
        cmd.Connection = cn;

        cn.Open();
        _idDbAlternativo = string.Empty;

        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd), idDbAlternativo);
            }

            return cmd.ExecuteReader(CommandBehavior.CloseConnection);
        }
        catch (SqlException ex)
        {
            _idDbAlternativo = string.Empty;
            cn.Close();
            cn.Dispose();
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            cn.Close();
            cn.Dispose();
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            _idDbAlternativo = string.Empty;
        }
    }
    /// <summary>
    /// Returns a reader on the current _strConn. If execution fails, no reader owns the connection
    /// yet, so the catches close it here.
    /// </summary>
    public static SqlDataReader GetReader(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        cmd.Connection = cn;

        cn.Open();

        try
        {

            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }
            return cmd.ExecuteReader(CommandBehavior.CloseConnection);
        }
        catch (SqlException ex)
        {
            cn.Close();
            cn.Dispose();
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            cn.Close();
            cn.Dispose();
            throw new Exception(ex.Message, ex);
        }
    }

    /// <summary>
    /// Returns column metadata for sql without reading rows: SchemaOnly makes the server describe
    /// only the result shape, and GetSchemaTable gives one row per result column.
    /// </summary>
    public static DataTable GetSchemaTable(string sql)
    {
        SqlCommand cmd = new SqlCommand(sql);
        SqlConnection cn = new SqlConnection(_strConn);

        cmd.Connection = cn;

        cn.Open();

        try
        {

            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }


            SqlDataReader reader = cmd.ExecuteReader(CommandBehavior.SchemaOnly);
            DataTable _dtRet = reader.GetSchemaTable();
            reader.Close();
            return _dtRet;
        }
        catch (SqlException ex)
        {
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cn.Close();
            cn.Dispose();
        }
    }

    /// <summary>
    /// Runs a statement on the current _strConn and returns SqlCommand's affected-row count, which
    /// is -1 for statements that report none. With _bNoTimeOut on, the command runs without a time
    /// limit.
    /// </summary>
    public static int ExecuteNonQuery(string sql)
    {
        SqlConnection cn = new SqlConnection(TnetSql._strConn);
        SqlCommand cmd = new SqlCommand(sql, cn);
        cn.Open();

        try
        {
            if (_bNoTimeOut)
            {
                cmd.CommandTimeout = 0;
            }
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql);
            }

            return cmd.ExecuteNonQuery();
        }
        catch (SqlException ex)
        {
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
        }
    }

    /// <summary>
    /// Runs cmd on the business database for idDbAlternativo. cn starts as null so the finally
    /// block can tell whether a connection was ever created, for example when the lookup behind
    /// _strConn throws.
    /// </summary>
    public static int ExecuteNonQuery(SqlCommand cmd, string idDbAlternativo)
    {
        SqlConnection cn = null;
        try
        {
            _idDbAlternativo = idDbAlternativo;
            cn = new SqlConnection(TnetSql._strConn);
            cmd.Connection = cn;

            cn.Open();

            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd), idDbAlternativo);
            }
            int iRet = cmd.ExecuteNonQuery();
            _idDbAlternativo = string.Empty;
            return iRet;
        }
        catch (Exception ex)
        {
            _idDbAlternativo = string.Empty;
            _parametriDbAlternativo = string.Empty;
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            if (cn != null)
            {
                cn.Close();
                cn.Dispose();
            }
        }

    }

    /// <summary>
    /// cmd is disposed in finally, so ownership of the command passes to this method.
    /// </summary>
    public static int ExecuteNonQuery(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(TnetSql._strConn);
        cmd.Connection = cn;

        cn.Open();

        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            return cmd.ExecuteNonQuery();
        }
        catch (SqlException ex)
        {
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
        }
    }

    /// <summary>
    /// Runs cmd in its own transaction on _strConnBackUp, commits after reading the scalar and
    /// rolls back on failure. Returns the first column of the first row, or null when the result
    /// has no rows.
    /// </summary>
    public static object ExecuteScalarBackUp(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(TnetSql._strConnBackUp);
        cn.Open();
        SqlTransaction tr = cn.BeginTransaction();
        cmd.Connection = cn;
        cmd.Transaction = tr;

        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            object _strRet = cmd.ExecuteScalar();

            tr.Commit();
            return _strRet;
        }
        catch (System.Data.SqlClient.SqlException ex)
        {
            tr.Rollback();

            throw new System.Exception(ex.Message, ex);
        }
        catch (System.Exception ex)
        {
            tr.Rollback();

            throw new System.Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            tr.Dispose();
        }
    }


    /// <summary>
    /// Same transaction pattern on the current _strConn. The alternative id is cleared in finally,
    /// so a selection made before the call lasts only for it.
    /// </summary>
    public static object ExecuteScalar(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(TnetSql._strConn);
        cn.Open();
        SqlTransaction tr = cn.BeginTransaction();
        cmd.Connection = cn;
        cmd.Transaction = tr;

        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            object _strRet = cmd.ExecuteScalar();

            tr.Commit();
            return _strRet;
        }
        catch (System.Data.SqlClient.SqlException ex)
        {
            tr.Rollback();
            _idDbAlternativo = string.Empty;
            throw new System.Exception(ex.Message, ex);
        }
        catch (System.Exception ex)
        {
            tr.Rollback();
            _idDbAlternativo = string.Empty;
            throw new System.Exception(ex.Message, ex);
        }
        finally
        {
            _idDbAlternativo = string.Empty;
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            tr.Dispose();
        }
    }

    /// <summary>
    /// Sets the id before delegating, so the inner _strConn read resolves the business database.
    /// </summary>
    public static object ExecuteScalar(SqlCommand cmd, string idDbAlternativo)
    {
        _idDbAlternativo = idDbAlternativo;
        try
        {
            return ExecuteScalar(cmd);
        }
        finally
        {
            _idDbAlternativo = string.Empty;
        }
    }

    /// <summary>
    /// Runs sql in a transaction on the current _strConn and commits once the scalar is read, so
    /// any side effects of the statement are kept.
    /// </summary>
    public static object ExecuteScalar(string sql)
    {
        SqlConnection cn = new SqlConnection(TnetSql._strConn);
        SqlCommand cmd = new SqlCommand(sql, cn);
        cn.Open();
        SqlTransaction tr = cn.BeginTransaction();
        cmd.Transaction = tr;

        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql);
            }

            object _strRet = cmd.ExecuteScalar();
            tr.Commit();
            return _strRet;
        }
        catch (System.Data.SqlClient.SqlException ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        catch (System.Exception ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            tr.Dispose();
        }
    }
    /// <summary>
    /// Same as ExecuteScalar(sql) but on the connection string passed in.
    /// </summary>
    public static object ExecuteScalarBacKUp(string sql, string ConnessioneBacKUp)
    {
        SqlConnection cn = new SqlConnection(ConnessioneBacKUp);
        SqlCommand cmd = new SqlCommand(sql, cn);
        cn.Open();
        SqlTransaction tr = cn.BeginTransaction();
        cmd.Transaction = tr;

        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(sql);
            }

            object _strRet = cmd.ExecuteScalar();
            tr.Commit();
            return _strRet;
        }
        catch (System.Data.SqlClient.SqlException ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        catch (System.Exception ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
            tr.Dispose();
        }
    }
    public static string GetSqlQuery(SqlCommand command)
    {
        String query = command.CommandText;
        if (command.CommandType == CommandType.Text)
        {

            foreach (SqlParameter parameter in command.Parameters)
            {
                string value;  //lo dichiaro perchè i boolean non li transcoda in 0 oppure 1 ma restituisce true o false, dando errore con sql server
                switch (parameter.DbType)
                {
                    case DbType.Boolean:
                        value = parameter.Value == DBNull.Value ? "NULL" : (Convert.ToBoolean(parameter.Value) ? "1" : "0");
                        break;

                    case DbType.String:
                        value = "'" + parameter.Value + "'";
                        break;
                    case DbType.AnsiString:
                        value = "'" + parameter.Value + "'";
                        break;
                    case DbType.Int32:
                        value = parameter.Value.ToString();
                        break;
                    case DbType.Int16:
                        value = parameter.Value.ToString();
                        break;
                    default:
                        value = parameter.Value.ToString();
                        break;

                }

                query = query.Replace(parameter.ParameterName, value);
            }
        }

        return query;
    }

    /// <summary>
    /// Commits the batch on the current _strConn.
    /// </summary>
    public static void ExecuteTransaction(TnetSqlCommandCollection coll)
    {
        TnetSql.ExecuteTransaction(coll, false);
    }

    /// <summary>
    /// Runs the batch on the business database for idDbAlternativo and clears the id whether or not
    /// the batch fails.
    /// </summary>
    public static void ExecuteTransaction(TnetSqlCommandCollection coll, bool bSimulazione, string idDbAlternativo)
    {
        try
        {
            _idDbAlternativo = idDbAlternativo;
            TnetSql.ExecuteTransaction(coll, bSimulazione);
            _idDbAlternativo = string.Empty;
        }
        catch(Exception ex)
        {
            _idDbAlternativo = string.Empty;
            throw new Exception(ex.Message, ex);
        }
    }
    /// <summary>
    /// Points the cached default at _strConnBackUp for the batch, then writes back the string that
    /// _strConn resolved to beforehand, in both outcomes.
    /// </summary>
    public static void ExecuteTransactionBackUp(TnetSqlCommandCollection coll)
    {
        string _strSave = _strConn;
        try
        {
            _strConn = _strConnBackUp;
            TnetSql.ExecuteTransaction(coll);
            _strConn = _strSave;
        }
        catch (Exception ex)
        {
            _strConn = _strSave;
        }
    }

    /// <summary>
    /// Passes bBackkUp as false, so the batch uses _strConn.
    /// </summary>
    public static void ExecuteTransaction(TnetSqlCommandCollection coll, bool bSimulazione)
    {
        ExecuteTransaction(coll, bSimulazione,false);
    }

    /// <summary>
    /// Runs every command in coll, in order, on one connection and one transaction with no command
    /// timeout. With bSimulazione true the transaction is rolled back at the end, so the batch runs
    /// without keeping its changes. Any failure rolls back every command run so far. An
    /// SqlException message gets the failing command's text from GetSqlQuery appended, with each
    /// pair of spaces deleted.
    /// </summary>
    public static void ExecuteTransaction(TnetSqlCommandCollection coll,bool bSimulazione,bool bBackkUp)
    {

        string _strConnDaUsareggg = _strConn;
        if (bBackkUp)
        {
            _strConnDaUsareggg = TnetSql._strConnBackUp;
        }

        SqlConnection cn = new SqlConnection(_strConnDaUsareggg);
        cn.Open();
        SqlTransaction tr = cn.BeginTransaction();

        // Creo la variabile di testo per contenere l'eventuale query con errore
        string _StrExecute = "";
        try
        {
            for (int i = 0; i < coll.Count; i++)
            {
                // Each command is rebound to this connection and transaction, overwriting the
                // caller's settings. SqlClient rejects a command on a connection with a pending
                // local transaction unless the command carries that transaction.
                coll[i].Connection = cn;
                coll[i].CommandTimeout = 0;
                coll[i].Transaction = tr;

                // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
                _StrExecute = GetSqlQuery(coll[i]);
                if (ClsDebug.bAttivaDebugSQL)
                {
                    ClsDebug.ScriviLogQuery(_StrExecute);
                }

                coll[i].ExecuteNonQuery();
            }

            if (bSimulazione)
                tr.Rollback();
            else
                tr.Commit();
        }
        catch (System.Data.SqlClient.SqlException ex)
        {
            // Controllo se il rollback è stato fatto
            if (tr.Connection != null)
            {
                // A server error can already have ended the transaction, which leaves
                // tr.Connection null; a second Rollback would then throw and hide the original
                // error.
                tr.Rollback();
            }
            throw new System.Exception(ex.Message + System.Environment.NewLine + "Sql: " + _StrExecute.Replace("  ", ""), ex);
        }
        catch (System.Exception ex)
        {
            tr.Rollback();
            
            throw new System.Exception(ex.Message, ex);
        }
        finally
        {
            cn.Close();
            cn.Dispose();
            tr.Dispose();
        }
    }
    /// <summary>
    /// Loads a query's result into a DataTable inside a transaction and commits only after loading,
    /// so data changes made by the same command are kept only if reading completes.
    /// </summary>
    public static DataTable ExcuteTransactionDataReader(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(TnetSql._strConn);
        cn.Open();
        SqlTransaction tr = cn.BeginTransaction();
        DataTable dt = new DataTable();
        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            cmd.Connection = cn;
            cmd.Transaction = tr;
            SqlDataReader _idr =  cmd.ExecuteReader();
            dt.Load(_idr);
            tr.Commit();
            return dt;
        }
        catch (System.Data.SqlClient.SqlException ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        catch (System.Exception ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        finally
        {
            cn.Close();
            cn.Dispose();
            tr.Dispose();
        }
    }

    /// <summary>
    /// Runs one command in its own transaction on the current _strConn; unlike
    /// ExecuteNonQuery(cmd), this method does not dispose cmd.
    /// </summary>
    public static void ExecuteTransaction(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        cn.Open();
        SqlTransaction tr = cn.BeginTransaction();

        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            cmd.Connection = cn;
            cmd.Transaction = tr;
            cmd.ExecuteNonQuery();
            tr.Commit();
        }
        catch (System.Data.SqlClient.SqlException ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        catch (System.Exception ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        finally
        {
            cn.Close();
            cn.Dispose();
            tr.Dispose();
        }
    }

    /// <summary>
    /// Same as ExecuteTransaction(cmd) but with the command timeout set to zero, so the command
    /// waits without limit; the setting stays on cmd after the call.
    /// </summary>
    public static void ExecuteTransactionNoTimeout(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(_strConn);
        cn.Open();
        SqlTransaction tr = cn.BeginTransaction();

        try
        {
            cmd.CommandTimeout = 0;

            cmd.Connection = cn;
            cmd.Transaction = tr;

            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            cmd.ExecuteNonQuery();
            tr.Commit();
        }
        catch (System.Data.SqlClient.SqlException ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        catch (System.Exception ex)
        {
            tr.Rollback();
            throw new System.Exception(ex.Message, ex);
        }
        finally
        {
            cn.Close();
            cn.Dispose();
            tr.Dispose();
        }
    }



    /// <summary>
    /// Builds a stored-procedure command from name and coll and returns its affected-row count. The
    /// parameter objects of coll are added as they are, so output parameters in coll hold their
    /// values after execution. The log shows only the procedure name.
    /// </summary>
    public static int ExecuteStoredProcedure(string name, TnetSqlParameterCollection coll)
    {
        SqlConnection cn = new SqlConnection(TnetSql._strConn);
        SqlCommand cmd = GetStoredProcedureSqlCommand(name, coll);
        cmd.Connection = cn;

        cn.Open();

        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            return cmd.ExecuteNonQuery();
        }
        catch (SqlException ex)
        {
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
        }
    }

    /// <summary>
    /// Returns the affected-row count boxed as object; cmd supplies its own type and parameters and
    /// is disposed afterwards.
    /// </summary>
    public static object ExecuteStoredProcedure(SqlCommand cmd)
    {
        SqlConnection cn = new SqlConnection(TnetSql._strConn);
        cmd.Connection = cn;

        cn.Open();

        try
        {
            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            return cmd.ExecuteNonQuery();
        }
        catch (SqlException ex)
        {
            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();
        }
    }

    /// <summary>
    /// Fills a DataTable from cmd on the business database for idDbAlternativo. The id is set
    /// before _strConn is read for the connection and is cleared on every path.
    /// </summary>
    public static DataTable ExecuteStoredProcedure(SqlCommand cmd,string idDbAlternativo)
    {
        // Dichiaro il data table
        DataTable dtRis = new DataTable();
        _idDbAlternativo = idDbAlternativo; 


        SqlConnection cn = new SqlConnection(TnetSql._strConn);
        cmd.Connection = cn;

        try
        {
            cn.Open();

            // SE GESTITO IL DEBUG TRACCIA TUTTE LE LOG
            if (ClsDebug.bAttivaDebugSQL)
            {
                ClsDebug.ScriviLogQuery(GetSqlQuery(cmd));
            }

            SqlDataAdapter _Sda = new SqlDataAdapter(cmd);
            _Sda.Fill(dtRis);

            // Svuoto le variabili
            _idDbAlternativo = string.Empty;


            return dtRis;
        }
        catch (SqlException ex)
        {
            // Svuoto le variabili
            _idDbAlternativo = string.Empty;

            throw new Exception(ex.Message, ex);
        }
        catch (Exception ex)
        {
            // Svuoto le variabili
            _idDbAlternativo = string.Empty;

            throw new Exception(ex.Message, ex);
        }
        finally
        {
            cmd.Dispose();
            cn.Close();
            cn.Dispose();

            // Svuoto le variabili
            _idDbAlternativo = string.Empty;
        }


    }

    /// <summary>
    /// Returns an unbound StoredProcedure command named name, with the parameters of coll added in
    /// order; the caller attaches the connection.
    /// </summary>
    public static SqlCommand GetStoredProcedureSqlCommand(string name, TnetSqlParameterCollection coll)
    {
        SqlCommand cmd = new SqlCommand(name);
        cmd.CommandType = CommandType.StoredProcedure;

        for (int i = 0; i < coll.Count; i++)
        {
            cmd.Parameters.Add(coll[i]);
        }
        return cmd;
    }

    public static SqlCommand GetFunctionScalarSqlCommand(string testo, TnetSqlParameterCollection coll)
    {
        SqlCommand cmd = new SqlCommand(testo);
        cmd.CommandType = CommandType.Text;

        for (int i = 0; i < coll.Count; i++)
        {
            cmd.Parameters.Add(coll[i]);
        }

        return cmd;
    }

    #region Transazioni
    /// <summary>
    /// Shared transaction and connection: BeginTransaction opens them, and CommitTransactionBackUp
    /// or RollbackTransactionBackUp ends them and sets both back to null.
    /// </summary>
    public static SqlTransaction TrConnBackUp = null;
    public static SqlConnection _cnConnBackUp = null;
    /// <summary>
    /// Requires a prior BeginTransaction; calling it again after the fields are null throws.
    /// </summary>
    public static void CommitTransactionBackUp()
    {
        TrConnBackUp.Commit();
        TrConnBackUp = null;
        _cnConnBackUp.Close();
        _cnConnBackUp = null;
    }

    /// <summary>
    /// Rolls back the shared transaction and closes its connection; like the commit, it requires
    /// BeginTransaction first.
    /// </summary>
    public static void RollbackTransactionBackUp(SqlTransaction tr)
    {
        TrConnBackUp.Rollback();
        TrConnBackUp = null;
        _cnConnBackUp.Close();
        _cnConnBackUp = null;
    }

    /// <summary>
    /// The parameter hides the _strConn property, so the connection uses the string passed in, not
    /// the resolved default.
    /// </summary>
    public static void BeginTransaction(string _strConn)
    {
        _cnConnBackUp = new SqlConnection(_strConn);
        _cnConnBackUp.Open();
        TrConnBackUp = _cnConnBackUp.BeginTransaction();
    }
    #endregion
}
