/*
 * Maps the KEY_ModuliAttivati table, with columns Id, NomeModulo, IdMacchina, NomeMacchina and
 * DataAttivazione, to an entity class that has static lookups and per-row insert, update and
 * delete. Reads go through KEY_ModuliAttivati_Query, whose GetCollection calls back into
 * GetByDataReader, or through raw SqlCommand text. GetByDataReader turns each row into an entity
 * via GetByReaderRow with IsNew cleared. Writes take parameters from the instance fields through
 * AddParameters after Verifica checks string lengths. They either run at once or are returned for
 * batching, as InsertModuliAttivati does in one transaction. The DataTable helpers list distinct
 * machines and modules, and some add a '(Tutto)' row that GetModuliAttivati reads as no filter.
 */
using System;
using System.Data;
using System.Collections.Generic;
using System.Data.SqlClient;

namespace DB
{
    /// <summary>
    /// Id, NomeModulo, IdMacchina and NomeMacchina together act as the row key: GetByPk,
    /// GetUpdateCommand and GetDeleteCommand all match on these four columns.
    /// </summary>
    public class KEY_ModuliAttivati : EntityGeneric
    {
        // genera le colonne e le variabili pubbliche di accesso
        private int? _Id;
        private string _NomeModulo;
        private string _IdMacchina;
        private string _NomeMacchina;
        private DateTime? _DataAttivazione;
        /// <summary>
        /// True for objects built by the constructor and false for ones built by GetByReaderRow;
        /// Save and GetSaveCommand use it to choose between insert and update.
        /// </summary>
        private bool _IsNew;
        
        //recupero per pk
        public static KEY_ModuliAttivati_Collection GetBy_NomeModulo_IdMacchina_NomeMacchina(object par_Id, object par_NomeModulo, object par_IdMacchina, object par_NomeMacchina)
        {
            // This overload filters on Id as well as the three named columns, one AddWhereUguale
            // call per column, and it returns null rather than an empty collection when no row
            // matches.
            KEY_ModuliAttivati_Query q = new KEY_ModuliAttivati_Query();
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.Id, par_Id);
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.NomeModulo, par_NomeModulo);
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.NomeMacchina, par_NomeMacchina);
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.IdMacchina, par_IdMacchina);
            KEY_ModuliAttivati_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;
        }


        /// <summary>
        /// Same lookup without Id, so a row under any Id counts as a match; InsertModuliAttivati
        /// treats the null result as meaning the module is not yet stored for the machine.
        /// </summary>
        public static KEY_ModuliAttivati_Collection GetBy_NomeModulo_IdMacchina_NomeMacchina(object par_NomeModulo, object par_IdMacchina, object par_NomeMacchina)
        {
            KEY_ModuliAttivati_Query q = new KEY_ModuliAttivati_Query();
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.NomeModulo, par_NomeModulo);
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.NomeMacchina, par_NomeMacchina);
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.IdMacchina, par_IdMacchina);
            KEY_ModuliAttivati_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;
        }


        /// <summary>
        /// Matches only Id and NomeModulo, so the result can hold rows for several machines; null
        /// when nothing matches.
        /// </summary>
        public static KEY_ModuliAttivati_Collection GetById_NomeModulo(object par_Id, object par_NomeModulo)
        {
            KEY_ModuliAttivati_Query q = new KEY_ModuliAttivati_Query();
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.Id, par_Id);
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.NomeModulo, par_NomeModulo);
            KEY_ModuliAttivati_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;
        }

        /// <summary>
        /// The UNION adds a literal '(Tutto)' row to the distinct machine names. UNION also drops
        /// duplicates, and the ORDER BY sorts the combined result, so '(Tutto)' is placed by
        /// collation like any other name. GetModuliAttivati treats that value as no machine filter.
        /// </summary>
        public static DataTable GetElencoMacchine()
        {
            // Costruzione select
            string sql =
                "SELECT '(Tutto)' As NomeMacchina  \r\n" +
                "                  UNION\r\n" +
                "                SELECT Distinct NomeMacchina FROM KEY_ModuliAttivati order by NomeMacchina";
            SqlCommand sqlDaEseguire = new SqlCommand();
            sqlDaEseguire.CommandText = sql;
            DataTable dt = TnetSql.ExecuteReaderBus(sqlDaEseguire, "");
            return dt;
        }

        /// <summary>
        /// One row per distinct NomeMacchina/IdMacchina pair, so a name stored with two ids appears
        /// twice.
        /// </summary>
        public static DataTable GetElencoMacchineGrid()
        {
            // Costruzione select
            string sql = "SELECT Distinct NomeMacchina, IdMacchina FROM KEY_ModuliAttivati order by NomeMacchina";
            SqlCommand sqlDaEseguire = new SqlCommand();
            sqlDaEseguire.CommandText = sql;
            DataTable dt = TnetSql.ExecuteReaderBus(sqlDaEseguire, "");
            return dt;
        }       
        
        /// <summary>
        /// Lists every machine pair except those with the given name; a null argument is sent as an
        /// empty string.
        /// </summary>
        public static DataTable GetElencoMacchineGridAltre(string nomeMacchina)
        {
            // Costruzione select
            string sql = " SELECT Distinct NomeMacchina, IdMacchina " +
                         " FROM KEY_ModuliAttivati " +
                         " WHERE NomeMacchina <> @NomeMacchina" +
                         " ORDER BY NomeMacchina";
            SqlCommand sqlDaEseguire = new SqlCommand();
            sqlDaEseguire.CommandText = sql;
            sqlDaEseguire.Parameters.Add("@NomeMacchina", SqlDbType.VarChar).Value = nomeMacchina ?? string.Empty;
            DataTable dt = TnetSql.ExecuteReaderBus(sqlDaEseguire, "");
            return dt;
        }

        /// <summary>
        /// All distinct module names, without the '(Tutto)' row that GetElencoModuli adds.
        /// </summary>
        public static DataTable GetElencoModuliGrid()
        {
            // Costruzione select
            string sql = "SELECT Distinct NomeModulo FROM KEY_ModuliAttivati order by NomeModulo";
            SqlCommand sqlDaEseguire = new SqlCommand();
            sqlDaEseguire.CommandText = sql;
            DataTable dt = TnetSql.ExecuteReaderBus(sqlDaEseguire, "");
            return dt;
        }

        /// <summary>
        /// DISTINCT applies to the name and date together, so a module stored under two Ids with
        /// different dates for the same machine is listed twice. Null arguments are sent as empty
        /// strings.
        /// </summary>
        public static DataTable GetElencoModuliGrid(string nomeMacchina, string idMacchina)
        {
            // Costruzione select
            string sql = " SELECT Distinct NomeModulo, DataAttivazione" +
                         " FROM KEY_ModuliAttivati " +
                         " WHERE NomeMacchina = @NomeMacchina" +
                         " AND IdMacchina = @IdMacchina" +
                         " ORDER BY NomeModulo";
            SqlCommand sqlDaEseguire = new SqlCommand();
            sqlDaEseguire.CommandText = sql;
            sqlDaEseguire.Parameters.Add("@NomeMacchina", SqlDbType.VarChar).Value = nomeMacchina ?? string.Empty;
            sqlDaEseguire.Parameters.Add("@IdMacchina", SqlDbType.VarChar).Value = idMacchina ?? string.Empty;
            DataTable dt = TnetSql.ExecuteReaderBus(sqlDaEseguire, "");
            return dt;
        }

        /// <summary>
        /// Same query as GetElencoMacchine but without the '(Tutto)' row.
        /// </summary>
        public static DataTable GetElencoMacchineDaemonAgg()
        {
            // Costruzione select
            string sql = "SELECT Distinct NomeMacchina FROM KEY_ModuliAttivati order by NomeMacchina";
            SqlCommand sqlDaEseguire = new SqlCommand();
            sqlDaEseguire.CommandText = sql;
            DataTable dt = TnetSql.ExecuteReaderBus(sqlDaEseguire, "");
            return dt;
        }

        /// <summary>
        /// Module counterpart of GetElencoMacchine: '(Tutto)' is unioned in and sorted with the
        /// names, and GetModuliAttivati reads it as no module filter.
        /// </summary>
        public static DataTable GetElencoModuli()
        {
            // Costruzione select
            string sql =
                "SELECT '(Tutto)' As NomeModulo  \r\n" +
                "                  UNION\r\n" +
                "                SELECT Distinct NomeModulo FROM KEY_ModuliAttivati order by NomeModulo";
            SqlCommand sqlDaEseguire = new SqlCommand();
            sqlDaEseguire.CommandText = sql;
            DataTable dt = TnetSql.ExecuteReaderBus(sqlDaEseguire, "");
            return dt;
        }

        public static KEY_ModuliAttivati_Collection GetModuliAttivati(string nomeMacchima, string nomeModulo)
        {
            // The always-true 0 = 0 lets every optional filter begin with AND.
            string sql = "SELECT * FROM KEY_ModuliAttivati WHERE 0 = 0";
            bool filtroMacchina = false;
            bool filtroModulo = false;

            if (!nomeMacchima.Equals(string.Empty) && !nomeMacchima.Equals("(Tutto)"))
            {
                sql += " AND NomeMacchina = @NomeMacchina";
                filtroMacchina = true;
            }
            if (!nomeModulo.Equals(string.Empty) && !nomeModulo.Equals("(Tutto)"))
            {
                sql += " AND NomeModulo = @NomeModulo";
                filtroModulo = true;
            }

            sql +=" ORDER BY NomeMacchina, nomeModulo";

            SqlCommand sqlDaEffettuare = new SqlCommand(sql);
            if (filtroMacchina)
                sqlDaEffettuare.Parameters.Add("@NomeMacchina", SqlDbType.VarChar).Value = nomeMacchima;
            if (filtroModulo)
                sqlDaEffettuare.Parameters.Add("@NomeModulo", SqlDbType.VarChar).Value = nomeModulo;

            // Unlike the GetBy lookups, this returns an empty collection, not null, when nothing
            // matches.
            KEY_ModuliAttivati_Collection coll1 = GetByDataReader(sqlDaEffettuare);
            return coll1;
        }

        /// <summary>
        /// Id, NomeMacchina and IdMacchina always filter. An empty nomeModulo drops the module
        /// clause, so every module of that Id and machine is deleted, and a null nomeModulo throws
        /// on .Equals. Returns the count from TnetSql.ExecuteNonQuery.
        /// </summary>
        public static int DeleteModuliAttivati(int id, string nomeMacchina, string idMacchina, string nomeModulo)
        {
            string sql = "DELETE KEY_ModuliAttivati WHERE Id = @Id AND NomeMacchina = @NomeMacchina" +
                         " AND IdMacchina = @IdMacchina";
            bool filtroModulo = false;

            if (!nomeModulo.Equals(string.Empty))
            {
                sql += " AND NomeModulo = @NomeModulo";
                filtroModulo = true;
            }
            SqlCommand sqlDaEffettuare = new SqlCommand(sql);
            sqlDaEffettuare.Parameters.Add("@Id", SqlDbType.Int).Value = id;
            sqlDaEffettuare.Parameters.Add("@NomeMacchina", SqlDbType.VarChar).Value = nomeMacchina ?? string.Empty;
            sqlDaEffettuare.Parameters.Add("@IdMacchina", SqlDbType.VarChar).Value = idMacchina ?? string.Empty;
            if (filtroModulo)
                sqlDaEffettuare.Parameters.Add("@NomeModulo", SqlDbType.VarChar).Value = nomeModulo;

            return TnetSql.ExecuteNonQuery(sqlDaEffettuare);
        }

        /// <summary>
        /// Collects one insert command for each module code not yet stored for the machine pair
        /// under any Id, then runs them all in a single TnetSql.ExecuteTransaction call. Example:
        /// codes A and B with A already stored give one insert, for B. Every check reads the table
        /// before anything is inserted, so a code repeated in the list that is not yet stored
        /// yields two commands. Returns true whenever ExecuteTransaction returns without throwing.
        /// </summary>
        public static bool InsertModuliAttivati(int id, string nomeMacchina, string idMacchina, List<string> codModuliDaAttivare, DateTime dataAttivazione)
        {
            // Inizializzo la transazione di inserimenti.
            TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();

            foreach (string codMod in codModuliDaAttivare)
            {
                if (GetBy_NomeModulo_IdMacchina_NomeMacchina(codMod, idMacchina, nomeMacchina) == null)
                {
                    KEY_ModuliAttivati nuovoRecord = new KEY_ModuliAttivati();
                    nuovoRecord.Id              = id;
                    nuovoRecord.NomeMacchina    = nomeMacchina;
                    nuovoRecord.IdMacchina      = idMacchina;
                    nuovoRecord.NomeModulo      = codMod;
                    nuovoRecord.DataAttivazione = dataAttivazione;

                    // GetInsertCommand runs Verifica, so an over-long code throws here, before any
                    // command in the batch is executed.
                    cmdColl.AddCommand(nuovoRecord.GetInsertCommand());
                }
            }

            //attivo Transaction
            TnetSql.ExecuteTransaction(cmdColl);
            return true;
        }

        public int? Id
        {
            get { return _Id; }
            set { _Id = value; }
        }

        public string NomeModulo
        {
            get { return _NomeModulo; }
            set
            {
                _NomeModulo = value;
            }
        }

        public string IdMacchina
        {
            get { return _IdMacchina; }
            set
            {
                _IdMacchina = value;
            }
        }

        public string NomeMacchina
        {
            get { return _NomeMacchina; }
            set
            {
                _NomeMacchina = value;
            }
        }

        public DateTime? DataAttivazione
        {
            get { return _DataAttivazione; }
            set
            {
                _DataAttivazione = value;
            }
        }

        /// <summary>
        /// A string view of the same field, converted both ways by TnetConvert; setting it replaces
        /// DataAttivazione.
        /// </summary>
        public string DataAttivazione_Str
        {
            get { return TnetConvert.ToDataString(_DataAttivazione); }
            set { _DataAttivazione = TnetConvert.ToDatetimeOrNull(value); }
        }

        /// <summary>
        /// Convert.ToInt32 on a boxed null returns 0, so a missing Id reads as 0 here.
        /// </summary>
        public int NN_Id
        {
            get
            {
                try { return Convert.ToInt32(_Id); }
                catch { return 0; }
            }
        }

        /// <summary>
        /// A null value gives DateTime.MinValue from Convert.ToDateTime; the fixed fallback is
        /// returned only if the conversion throws.
        /// </summary>
        public DateTime NN_DataAttivazione
        {
            get
            {
                try { return Convert.ToDateTime(_DataAttivazione); }
                catch { return new DateTime(1900, 1, 1); }
            }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set
            {
                    _IsNew = value;
            }
        }

        /// <summary>
        /// New objects start with IsNew true and DataAttivazione set to a fixed default date parsed
        /// with the it-IT culture, so an unsaved entity has a date even before one is assigned.
        /// </summary>
        public KEY_ModuliAttivati()
        {
            // se vuoi dei valori di default li metti qui (dal file creato a mano)
            _IsNew = true;
            _DataAttivazione = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT", false)); //esempio di inizializzazione a default
        }

        /// <summary>
        /// Reads all five columns by name, so the command must select every one of them. A NULL
        /// column leaves the constructor default in place, which for DataAttivazione means the
        /// fixed default date rather than null. IsNew is cleared so that Save updates instead of
        /// inserting.
        /// </summary>
        private static KEY_ModuliAttivati GetByReaderRow(SqlDataReader rd)
        {
            KEY_ModuliAttivati obj = new KEY_ModuliAttivati();
            if (rd["Id"] != DBNull.Value)
                obj.Id = Convert.ToInt32(rd["Id"]);
            if (rd["NomeModulo"] != DBNull.Value)
                obj.NomeModulo = Convert.ToString(rd["NomeModulo"]);
            if (rd["IdMacchina"] != DBNull.Value)
                obj.IdMacchina = Convert.ToString(rd["IdMacchina"]);
            if (rd["NomeMacchina"] != DBNull.Value)
                obj.NomeMacchina = Convert.ToString(rd["NomeMacchina"]);
            if (rd["DataAttivazione"] != DBNull.Value)
                obj.DataAttivazione = Convert.ToDateTime(rd["DataAttivazione"]);
            obj.IsNew = false;
            return obj;
        }

        /// <summary>
        /// No ORDER BY, so the rows come back in whatever order the server returns.
        /// </summary>
        public static KEY_ModuliAttivati_Collection GetAllCollection()
        {
            return (GetByDataReader(new SqlCommand("SELECT * FROM KEY_ModuliAttivati ")));
        }

        /// <summary>
        /// ColsOrder is placed into the SQL text exactly as given, so it must be a valid ORDER BY
        /// list such as NomeMacchina, NomeModulo.
        /// </summary>
        public static KEY_ModuliAttivati_Collection GetAllCollection_Ord(String ColsOrder)
        {
            return (GetByDataReader(new SqlCommand("SELECT * FROM KEY_ModuliAttivati ORDER BY " + ColsOrder + " ")));
        }

        public static DataTable GetAllDatatable()
        {
            return (TnetSql.ExecuteReader("SELECT * FROM KEY_ModuliAttivati"));
        }

        public static DataTable GetAllDatatable_Ord(String ColsOrder)
        {
            return (TnetSql.ExecuteReader("SELECT * FROM KEY_ModuliAttivati ORDER BY " + ColsOrder + " "));
        }

        /// <summary>
        /// Shared reader for every collection lookup in this class and in KEY_ModuliAttivati_Query.
        /// It attaches a new connection from TnetSql.ConnectionString to cmd and maps each row
        /// through GetByReaderRow. The reader and connection are closed in finally. Errors are
        /// rethrown as Exception with the same message and the original as the inner exception.
        /// </summary>
        public static KEY_ModuliAttivati_Collection GetByDataReader(SqlCommand cmd)
        {
            KEY_ModuliAttivati_Collection list = new KEY_ModuliAttivati_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();
            bool primoRecord = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (primoRecord)
                    {
                        primoRecord = false;
                        // Only the first row is probed for totaleRigheQuery. When that column is
                        // missing or not an int, the lookup throws, the empty catch ignores it,
                        // and TotaleRighePerPaginazione stays 0.
                        try
                        {
                            list.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        { }
                    }
                    list.Add(GetByReaderRow(rd));
                }

            }
            catch (SqlException sqle)
            {
                throw new Exception(sqle.Message, sqle);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return list;
        }

        /// <summary>
        /// Single-row form of the key lookup: returns the first match, or null when there is none.
        /// </summary>
        public static KEY_ModuliAttivati GetByPk(object par_Id, object par_NomeModulo, object par_IdMacchina, object par_NomeMacchina)
        {
            KEY_ModuliAttivati_Query q = new KEY_ModuliAttivati_Query();
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.Id, par_Id);
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.NomeModulo, par_NomeModulo);
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.IdMacchina, par_IdMacchina);
            q.AddWhereUguale(KEY_ModuliAttivati.Columns.NomeMacchina, par_NomeMacchina);
            KEY_ModuliAttivati_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }

        /// <summary>
        /// Adds all five parameters with explicit SqlDbTypes and maps null fields to DBNull; the
        /// insert text and the update text both use all five.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter pId;
            if (!_Id.HasValue)
                pId = new SqlParameter("@Id", DBNull.Value);
            else
                pId = new SqlParameter("@Id", _Id);
            pId.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(pId);

            SqlParameter pNomeModulo;
            if (_NomeModulo == null)
            {
                pNomeModulo = new SqlParameter("@NomeModulo", DBNull.Value);
            }
            else
            {
                pNomeModulo = new SqlParameter("@NomeModulo", _NomeModulo);
            }
            pNomeModulo.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(pNomeModulo);

            SqlParameter pIdMacchina;
            if (_IdMacchina == null)
            {
                pIdMacchina = new SqlParameter("@IdMacchina", DBNull.Value);
            }
            else
            {
                pIdMacchina = new SqlParameter("@IdMacchina", _IdMacchina);
            }
            pIdMacchina.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(pIdMacchina);

            SqlParameter pNomeMacchina;
            if (_NomeMacchina == null)
            {
                pNomeMacchina = new SqlParameter("@NomeMacchina", DBNull.Value);
            }
            else
            {
                pNomeMacchina = new SqlParameter("@NomeMacchina", _NomeMacchina);
            }
            pNomeMacchina.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(pNomeMacchina);

            SqlParameter pDataAttivazione;
            if (!_DataAttivazione.HasValue)
                pDataAttivazione = new SqlParameter("@DataAttivazione", DBNull.Value);
            else
                pDataAttivazione = new SqlParameter("@DataAttivazione", _DataAttivazione);
            pDataAttivazione.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(pDataAttivazione);

        }

        /// <summary>
        /// Verifica runs before the command is built, so an over-long field throws instead of
        /// reaching the database.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO KEY_ModuliAttivati(Id, NomeModulo, IdMacchina, NomeMacchina, DataAttivazione) " +
"VALUES (@Id, @NomeModulo, @IdMacchina, @NomeMacchina, @DataAttivazione)";
            return cmd;
        }

        public int Insert()
        {
            SqlCommand cmd = GetInsertCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Only DataAttivazione is changed, and the four key properties select the row, so changing
        /// a key property and calling Update targets a different row. A null key field is sent as
        /// NULL, which no = comparison matches under standard SQL, so no row is updated.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "UPDATE KEY_ModuliAttivati SET DataAttivazione = @DataAttivazione"
                              + " WHERE Id = @Id AND NomeModulo = @NomeModulo AND IdMacchina = @IdMacchina" +
                              " AND NomeMacchina = @NomeMacchina";
            return cmd;
        }

        public int Update()
        {
            SqlCommand cmd = GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Builds the same four key parameters as AddParameters, but without DataAttivazione and
        /// without calling Verifica, so over-long values are not rejected here.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter pId;
            if (!_Id.HasValue)
                pId = new SqlParameter("@Id", DBNull.Value);
            else
                pId = new SqlParameter("@Id", _Id);
            pId.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(pId);

            SqlParameter pNomeModulo;
            if (_NomeModulo == null)
            {
                pNomeModulo = new SqlParameter("@NomeModulo", DBNull.Value);
            }
            else
            {
                pNomeModulo = new SqlParameter("@NomeModulo", _NomeModulo);
            }
            pNomeModulo.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(pNomeModulo);

            SqlParameter pIdMacchina;
            if (_IdMacchina == null)
            {
                pIdMacchina = new SqlParameter("@IdMacchina", DBNull.Value);
            }
            else
            {
                pIdMacchina = new SqlParameter("@IdMacchina", _IdMacchina);
            }
            pIdMacchina.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(pIdMacchina);

            SqlParameter pNomeMacchina;
            if (_NomeMacchina == null)
            {
                pNomeMacchina = new SqlParameter("@NomeMacchina", DBNull.Value);
            }
            else
            {
                pNomeMacchina = new SqlParameter("@NomeMacchina", _NomeMacchina);
            }
            pNomeMacchina.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(pNomeMacchina);

            cmd.CommandText = "DELETE KEY_ModuliAttivati WHERE Id = @Id AND NomeModulo = @NomeModulo AND " +
                              "IdMacchina = @IdMacchina AND NomeMacchina = @NomeMacchina";
            return cmd;
        }

        public int Delete()
        {
            SqlCommand cmd = GetDeleteCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// IsNew is not changed here, so calling Save again on a new object issues another insert.
        /// </summary>
        public void Save()
        {
            if (IsNew)
                Insert();
            else
                Update();
        }

        /// <summary>
        /// Returns the command instead of running it, so it can be batched in a
        /// TnetSqlCommandCollection the way InsertModuliAttivati batches insert commands.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        /// <summary>
        /// Limits are 8 characters for NomeModulo and 64 for each machine field, the same numbers
        /// GetLength reports; null or empty values pass. Example: a 9-character NomeModulo throws.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_NomeModulo))
                if (_NomeModulo.Length > 8)
                    throw new Exception("Campo NomeModulo: la lunghezza eccede i 8 caratteri consentiti");
            if (!string.IsNullOrEmpty(_IdMacchina))
                if (_IdMacchina.Length > 64)
                    throw new Exception("Campo IdMacchina: la lunghezza eccede i 64 caratteri consentiti");
            if (!string.IsNullOrEmpty(_NomeMacchina))
                if (_NomeMacchina.Length > 64)
                    throw new Exception("Campo NomeMacchina: la lunghezza eccede i 64 caratteri consentiti");
        }

        /// <summary>
        /// Returns -1 for any other name, including Id and DataAttivazione, which have no length
        /// limit here.
        /// </summary>
        public static int GetLength(string campo)
        {
            switch (campo)
            {
                case "NomeModulo": return 8;
                case "IdMacchina": return 64;
                case "NomeMacchina": return 64;
            }
            return -1;
        }

        /// <summary>
        /// Column names passed to the query filters; they match the keys in
        /// KEY_ModuliAttivati_Query's type map.
        /// </summary>
        public struct Columns
        {
            public const string Id = "Id";
            public const string NomeModulo = "NomeModulo";
            public const string IdMacchina = "IdMacchina";
            public const string NomeMacchina = "NomeMacchina";
            public const string DataAttivazione = "DataAttivazione";
        }

        /// <summary>
        /// Names the string property DataAttivazione_Str, which has no column of its own.
        /// </summary>
        public struct ColumnsFix
        {
            public const string DataAttivazione_Str = "DataAttivazione_Str";
        }
    }
}
