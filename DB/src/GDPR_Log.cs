/*
 * Maps rows of the GDPR_Log table to GDPR_Log objects and writes them back with parameterised
 * INSERT, UPDATE and DELETE commands. Reads go through GetByDataReader or GetByDataReaderPers,
 * which open their own connection, turn each row into an object through GetByReaderRow and gather
 * the objects in a GDPR_Log_Collection; GDPR_Log_Query and GetAllFiltro build the commands those
 * readers run. Insert and update share AddParameters and run Verifica's length checks first, and
 * IsNew (true from the constructor, false from GetByReaderRow) decides which of the two Save runs.
 * New log entries come from InsertLog, which takes the current maximum id plus one and retries
 * when the insert fails, and from InsertLogEvento, which writes only when one of the user's groups
 * enables the event for the category.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Linq;
using Utility;
using System.Reflection;
using System.Text.RegularExpressions;

namespace DB
{
    /// <summary>
    /// Each instance holds one table row. Nullable fields mirror nullable columns, and
    /// AddParameters writes a null field as DBNull.
    /// </summary>
    public class GDPR_Log : EntityGeneric
    {
        private Int32? _id;
        public Int32? id
        {
            get { return _id; }
            set { _id = value; }
        }

        private String _Login;
        public String Login
        {
            get { return _Login; }
            set { _Login = value; }
        }

        private String _Evento;
        public String Evento
        {
            get { return _Evento; }
            set { _Evento = value; }
        }

        private String _Note;
        public String Note
        {
            get { return _Note; }
            set { _Note = value; }
        }

        private String _CodiceDitta;
        public String CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        private Int32? _categoria;
        public Int32? categoria
        {
            get { return _categoria; }
            set { _categoria = value; }
        }

        private Int32? _idCampo;
        public Int32? idCampo
        {
            get { return _idCampo; }
            set { _idCampo = value; }
        }

        private String _NomeFileCancellato;
        public String NomeFileCancellato
        {
            get { return _NomeFileCancellato; }
            set { _NomeFileCancellato = value; }
        }

        private String _Origine;
        public String Origine
        {
            get { return _Origine; }
            set { _Origine = value; }
        }

        private DateTime? _Data;
        public DateTime? Data
        {
            get { return _Data; }
            set { _Data = value; }
        }

        /// <summary>
        /// String view of Data for binding. Both directions go through TnetConvert, so the format
        /// read and written is the one TnetConvert uses, and setting this property replaces _Data
        /// itself.
        /// </summary>
        public String Data_Str
        {
            get { return TnetConvert.ToDataString(_Data); }
            set
            {
                _Data = TnetConvert.ToDatetimeOrNull(value);
            }
        }

        private String _NomePC;
        public String NomePC
        {
            get { return _NomePC; }
            set { _NomePC = value; }
        }

        private String _NomeProgramma;
        public String NomeProgramma
        {
            get { return _NomeProgramma; }
            set { _NomeProgramma = value; }
        }

        private String _IdMacchina;
        public String IdMacchina
        {
            get { return _IdMacchina; }
            set { _IdMacchina = value; }
        }

        /// <summary>
        /// Non-null view of id. Convert.ToInt32 receives the boxed nullable, so a null id gives 0
        /// without reaching the catch; the catch returns 0 only if the conversion throws.
        /// </summary>
        public int NN_id
        {
            get
            {
                try { return Convert.ToInt32(_id); }
                catch { return 0; }
            }
        }

        /// <summary>
        /// Same pattern as NN_id: a null categoria reads as 0.
        /// </summary>
        public int NN_categoria
        {
            get
            {
                try { return Convert.ToInt32(_categoria); }
                catch { return 0; }
            }
        }

        /// <summary>
        /// Same pattern as NN_id: a null idCampo reads as 0.
        /// </summary>
        public int NN_idCampo
        {
            get
            {
                try { return Convert.ToInt32(_idCampo); }
                catch { return 0; }
            }
        }

        /// <summary>
        /// Convert.ToDateTime on a boxed null returns DateTime.MinValue, so a null _Data gives
        /// MinValue; the fixed fallback date in the catch is returned only when the conversion
        /// throws.
        /// </summary>
        public DateTime NN_Data
        {
            get
            {
                try { return Convert.ToDateTime(_Data); }
                catch { return new DateTime(1900, 01, 01); }
            }
        }

        /// <summary>
        /// True for objects built by the constructor and false for objects read by GetByReaderRow;
        /// Save and GetSaveCommand use it to pick insert or update.
        /// </summary>
        private bool _IsNew;
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        private string nomeClasse = "GDPR_Log";

        /// <summary>
        /// A new object starts as new and is stamped with the current time. InsertLog never sets
        /// Data, so its entries carry the moment the object was created.
        /// </summary>
        public GDPR_Log()
        {
            _IsNew = true;
            _Data = DateTime.Now;
        }

        /// <summary>
        /// Copies one reader row into a new object, column by column, and sets a property only when
        /// its column is not DBNull; a NULL column leaves the property at the value the constructor
        /// gave it. Every listed column must exist in the result set, or the indexer throws;
        /// GetByDataReaderPers relies on the same columns plus Descrizione.
        /// </summary>
        static GDPR_Log GetByReaderRow(SqlDataReader rd)
        {
            GDPR_Log o = new GDPR_Log();
            if (rd["id"] != DBNull.Value)
                o.id = Convert.ToInt32(rd["id"]);
            if (rd["Login"] != DBNull.Value)
                o.Login = Convert.ToString(rd["Login"]);
            if (rd["Evento"] != DBNull.Value)
                o.Evento = Convert.ToString(rd["Evento"]);
            if (rd["Note"] != DBNull.Value)
                o.Note = Convert.ToString(rd["Note"]);
            if (rd["CodiceDitta"] != DBNull.Value)
                o.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
            if (rd["categoria"] != DBNull.Value)
                o.categoria = Convert.ToInt32(rd["categoria"]);
            if (rd["idCampo"] != DBNull.Value)
                o.idCampo = Convert.ToInt32(rd["idCampo"]);
            if (rd["NomeFileCancellato"] != DBNull.Value)
                o.NomeFileCancellato = Convert.ToString(rd["NomeFileCancellato"]);
            if (rd["Origine"] != DBNull.Value)
                o.Origine = Convert.ToString(rd["Origine"]);
            // Because the constructor already set Data to the current time, a NULL Data column
            // leaves the object with its construction time, not with null.
            if (rd["Data"] != DBNull.Value)
                o.Data = Convert.ToDateTime(rd["Data"]);
            if (rd["NomePC"] != DBNull.Value)
                o.NomePC = Convert.ToString(rd["NomePC"]);
            if (rd["NomeProgramma"] != DBNull.Value)
                o.NomeProgramma = Convert.ToString(rd["NomeProgramma"]);
            if (rd["IdMacchina"] != DBNull.Value)
                o.IdMacchina = Convert.ToString(rd["IdMacchina"]);

            // Marks the object as stored, so a later Save runs Update against its id instead of
            // inserting a copy.
            o.IsNew = false;
            return o;
        }

        /// <summary>
        /// A null list passes this check; any other text must match
        /// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case. The ordering and column-name methods
        /// below call this check before putting the text into SQL.
        /// </summary>
        private static bool IsValidSqlIdentifierList(string s)
        {
            return s == null || Regex.IsMatch(s, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase);
        }

        #region Advanced


        /// <summary>
        /// Torna la collection di tutti gli elementi della classe GDPR_Log
        /// </summary>
        public static GDPR_Log_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand(@"SELECT * FROM GDPR_Log "));
        }

        public static GDPR_Log_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The column list is concatenated into the statement, not passed as a parameter, so
            // this check must stay ahead of the concatenation.
            if (!IsValidSqlIdentifierList(ColsOrder))
                throw new ArgumentException("Elenco colonne non valido", "ColsOrder");
            return GetByDataReader(new SqlCommand(@"SELECT * FROM GDPR_Log ORDER BY " + ColsOrder + " "));
        }

        /// <summary>
        /// Torna la DataTable di tutti gli elementi della classe GDPR_Log 
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            // Returns the raw rows as a DataTable from TnetSql, without mapping them to objects
            // and without a pagination total.
            return TnetSql.ExecuteReader(@"SELECT * FROM GDPR_Log");
        }
        /// <summary>
        /// Torna la DataTable di tutti gli elementi della classe GDPR_Log ordinati secondo i campi passati
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            // Same check as GetAllCollection_Ord, for the same reason: ColsOrder goes into the SQL
            // text as it is.
            if (!IsValidSqlIdentifierList(ColsOrder))
                throw new ArgumentException("Elenco colonne non valido", "ColsOrder");
            return TnetSql.ExecuteReader(@"SELECT * FROM GDPR_Log ORDER BY " + ColsOrder + " ");
        }



        /// <summary>
        /// Torna la collection degli elementi del comando Sql passato
        /// </summary>
        public static GDPR_Log_Collection GetByDataReader(SqlCommand cmd)
        {
            // The collection is returned even when the query yields no rows; it is then empty and
            // TotaleRighePerPaginazione stays 0.
            GDPR_Log_Collection coll = new GDPR_Log_Collection();

            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            // The command's connection is replaced, so callers pass commands with no connection of
            // their own, as GDPR_Log_Query does.
            cmd.Connection = cn;
            // The connection opens before the try block, so a failure here reaches the caller
            // without the wrapping below. The finally block still closes the connection whenever
            // the reader part fails.
            cn.Open();

            // The pagination total is read from the first row only, because a paged query repeats
            // the same total on every row.
            bool impostatoTotaleRighe = true;

            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (impostatoTotaleRighe)
                    {
                        impostatoTotaleRighe = false;

                        try
                        {
                            // The cast requires an int column named totaleRigheQuery. Unpaged
                            // queries lack this column, so the exception is swallowed and the
                            // total stays 0.
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        { }

                    }
                    coll.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlexc)
            {
                // Both handlers rethrow as a plain Exception that keeps the original message and
                // holds the original as InnerException, so callers catching SqlException directly
                // will not see it at the top level.
                throw new Exception(sqlexc.Message, sqlexc);
            }
            catch (Exception exc)
            {
                throw new Exception(exc.Message, exc);
            }
            finally
            {
                // The reader is closed before the connection in every outcome, including when
                // ExecuteReader itself failed and rd is still null.
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                cn.Close();
                cn.Dispose();
            }
            return coll;
        }

        /// <summary>
        /// Torna l'oggetto avente le proprietà con i valori passati. Torna null se non trova nessun elemento
        /// </summary>
        /// <param name="par_id"></param>
        public static GDPR_Log GetByPk(Object par_id)
        {
            // Builds a query with a single equality filter on id and returns the first row found,
            // or null when none matches.
            GDPR_Log_Query qry = new GDPR_Log_Query();
            qry.AddWhereUguale("id", par_id);
            GDPR_Log_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;

        }
        #endregion

        /// <summary>
        /// Aggiunge i parametri al command. Viene utilizzato dalla Insert, Update e Delete per evitare la ripetizione di codice
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            // Adds all thirteen parameters, one per column, each with an explicit SqlDbType.
            // Insert uses every one of them; Update uses @id only in its WHERE clause. A null
            // field becomes DBNull.Value, so for example a null _Note writes NULL to the Note
            // column.
            SqlParameter par_id;
            if (_id == null)
            {
                par_id = new SqlParameter("@id", DBNull.Value);
            }
            else
            {
                par_id = new SqlParameter("@id", _id);
            }
            // The type is set after construction so that parameters holding DBNull still carry the
            // column type instead of one inferred from the value.
            par_id.SqlDbType = SqlDbType.Int;

            cmd.Parameters.Add(par_id);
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
            SqlParameter par_Evento;
            if (_Evento == null)
            {
                par_Evento = new SqlParameter("@Evento", DBNull.Value);
            }
            else
            {
                par_Evento = new SqlParameter("@Evento", _Evento);
            }
            par_Evento.SqlDbType = SqlDbType.NVarChar;

            cmd.Parameters.Add(par_Evento);
            SqlParameter par_Note;
            if (_Note == null)
            {
                par_Note = new SqlParameter("@Note", DBNull.Value);
            }
            else
            {
                par_Note = new SqlParameter("@Note", _Note);
            }
            par_Note.SqlDbType = SqlDbType.NVarChar;

            cmd.Parameters.Add(par_Note);
            SqlParameter par_CodiceDitta;
            if (_CodiceDitta == null)
            {
                par_CodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
            }
            else
            {
                par_CodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
            }
            par_CodiceDitta.SqlDbType = SqlDbType.NVarChar;

            cmd.Parameters.Add(par_CodiceDitta);
            SqlParameter par_categoria;
            if (_categoria == null)
            {
                par_categoria = new SqlParameter("@categoria", DBNull.Value);
            }
            else
            {
                par_categoria = new SqlParameter("@categoria", _categoria);
            }
            par_categoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_categoria);
            SqlParameter par_idCampo;
            if (_idCampo == null)
            {
                par_idCampo = new SqlParameter("@idCampo", DBNull.Value);
            }
            else
            {
                par_idCampo = new SqlParameter("@idCampo", _idCampo);
            }
            par_idCampo.SqlDbType = SqlDbType.Int;

            cmd.Parameters.Add(par_idCampo);
            SqlParameter par_NomeFileCancellato;
            if (_NomeFileCancellato == null)
            {
                par_NomeFileCancellato = new SqlParameter("@NomeFileCancellato", DBNull.Value);
            }
            else
            {
                par_NomeFileCancellato = new SqlParameter("@NomeFileCancellato", _NomeFileCancellato);
            }
            par_NomeFileCancellato.SqlDbType = SqlDbType.NVarChar;

            cmd.Parameters.Add(par_NomeFileCancellato);
            SqlParameter par_Origine;
            if (_Origine == null)
            {
                par_Origine = new SqlParameter("@Origine", DBNull.Value);
            }
            else
            {
                par_Origine = new SqlParameter("@Origine", _Origine);
            }
            par_Origine.SqlDbType = SqlDbType.NVarChar;

            cmd.Parameters.Add(par_Origine);
            SqlParameter par_Data;
            if (_Data == null)
            {
                par_Data = new SqlParameter("@Data", DBNull.Value);
            }
            else
            {
                par_Data = new SqlParameter("@Data", _Data);
            }
            par_Data.SqlDbType = SqlDbType.DateTime;

            cmd.Parameters.Add(par_Data);
            SqlParameter par_NomePC;
            if (_NomePC == null)
            {
                par_NomePC = new SqlParameter("@NomePC", DBNull.Value);
            }
            else
            {
                par_NomePC = new SqlParameter("@NomePC", _NomePC);
            }
            par_NomePC.SqlDbType = SqlDbType.NVarChar;

            cmd.Parameters.Add(par_NomePC);
            SqlParameter par_NomeProgramma;
            if (_NomeProgramma == null)
            {
                par_NomeProgramma = new SqlParameter("@NomeProgramma", DBNull.Value);
            }
            else
            {
                par_NomeProgramma = new SqlParameter("@NomeProgramma", _NomeProgramma);
            }
            par_NomeProgramma.SqlDbType = SqlDbType.NVarChar;

            cmd.Parameters.Add(par_NomeProgramma);
            SqlParameter par_IdMacchina;
            if (_IdMacchina == null)
            {
                par_IdMacchina = new SqlParameter("@IdMacchina", DBNull.Value);
            }
            else
            {
                par_IdMacchina = new SqlParameter("@IdMacchina", _IdMacchina);
            }
            par_IdMacchina.SqlDbType = SqlDbType.NVarChar;

            cmd.Parameters.Add(par_IdMacchina);
        }

        /// <summary>
        /// Torna il SqlCommand di inserimento
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            // Verifica runs before the command is built, so an over-long field throws and no
            // command is returned.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // The id is written explicitly, so the caller must set it before inserting; InsertLog
            // computes it from GetMax.
            cmd.CommandText = "INSERT INTO GDPR_Log(id, Login, Evento, Note, CodiceDitta, categoria, idCampo, NomeFileCancellato, Origine, Data, NomePC, NomeProgramma, IdMacchina) VALUES (@id, @Login, @Evento, @Note, @CodiceDitta, @categoria, @idCampo, @NomeFileCancellato, @Origine, @Data, @NomePC, @NomeProgramma, @IdMacchina)";
            return cmd;
        }
        /// <summary>
        /// Esegue un'inserimento 
        /// </summary>
        public int Insert()
        {
            // Returns whatever TnetSql.ExecuteNonQuery returns for the insert command; Verifica's
            // exceptions pass through.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }


        /// <summary>
        /// Torna il SqlCommand di aggiornamento
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Every column except id is overwritten, and id only locates the row, so any null
            // field on the object sets its column to NULL.
            cmd.CommandText = "UPDATE GDPR_Log SET Login = @Login,Evento = @Evento,Note = @Note,CodiceDitta = @CodiceDitta,categoria = @categoria,idCampo = @idCampo,NomeFileCancellato = @NomeFileCancellato,Origine = @Origine,Data = @Data,NomePC = @NomePC,NomeProgramma = @NomeProgramma,IdMacchina = @IdMacchina WHERE id = @id";
            return cmd;
        }

        /// <summary>
        /// Esegue un'aggiornamento
        /// </summary>
        public Int32 Update()
        {
            // Same as Insert but with the update command; the length checks run first here as
            // well.
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Torna il SqlCommand di cancellazione
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Deletion needs only the key, so just @id is built here, not the full AddParameters
            // set, and Verifica is not called.
            SqlCommand cmd_GestAllegati = new SqlCommand();
            SqlParameter par_id;
            if (_id == null)
            {
                par_id = new SqlParameter("@id", DBNull.Value);
            }
            else
            {
                par_id = new SqlParameter("@id", _id);
            }
            par_id.SqlDbType = SqlDbType.Int;

            cmd_GestAllegati.Parameters.Add(par_id);
            cmd_GestAllegati.CommandText = "DELETE GDPR_Log WHERE id = @id";
            return cmd_GestAllegati;
        }
        /// <summary>
        /// Esegue la cancellazione
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }




        /// <summary>
        /// IsNew picks the path: objects from the constructor are inserted and objects read from
        /// the database are updated. This method does not change IsNew.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
                return;
            }
            Update();
        }

        /// <summary>
        /// torna il comando della save
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Makes the same choice as Save but returns the command without running it. The
            // command has no connection, so the caller must attach one and execute it.
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }


        /// <summary>
        /// Constant column names of the table, for use wherever a column is named in a string, for
        /// example in the query filters.
        /// </summary>
        public struct Columns
        {
            public const string id = "id";
            public const string Login = "Login";
            public const string Evento = "Evento";
            public const string Note = "Note";
            public const string CodiceDitta = "CodiceDitta";
            public const string categoria = "categoria";
            public const string idCampo = "idCampo";
            public const string NomeFileCancellato = "NomeFileCancellato";
            public const string Origine = "Origine";
            public const string Data = "Data";
            public const string NomePC = "NomePC";
            public const string NomeProgramma = "NomeProgramma";
            public const string IdMacchina = "IdMacchina";
        }
        /// <summary>
        /// Names of properties with no column of their own; Data_Str is the string form of Data.
        /// </summary>
        public struct ColumnsFix
        {
            public const string Data_Str = "Data_Str";
        }

        /// <summary>
        /// Checks only the string columns that have a fixed limit; a null or empty value is always
        /// accepted. For example, a CodiceDitta of 16 characters throws, while one of 15 passes.
        /// Note and NomeFileCancellato are not checked.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_Login) && _Login.Length > 50)
            {
                throw new Exception("Campo Login: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_Evento) && _Evento.Length > 50)
            {
                throw new Exception("Campo Evento: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15)
            {
                throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_Origine) && _Origine.Length > 50)
            {
                throw new Exception("Campo Origine: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_NomePC) && _NomePC.Length > 250)
            {
                throw new Exception("Campo NomePC: la lunghezza eccede i 250 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_NomeProgramma) && _NomeProgramma.Length > 250)
            {
                throw new Exception("Campo NomeProgramma: la lunghezza eccede i 250 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_IdMacchina) && _IdMacchina.Length > 250)
            {
                throw new Exception("Campo IdMacchina: la lunghezza eccede i 250 caratteri consentiti");
            }
        }

        /// <summary>
        /// Returns the maximum length that Verifica enforces, 0 for the unchecked string columns
        /// Note and NomeFileCancellato, and -1 for any other name, including the numeric and date
        /// columns. The comparison is case-sensitive, so "login" gives -1.
        /// </summary>
        public static Int32 GetLength(string campo)
        {
            if(campo=="Login")
                 return 50;
            if(campo=="Evento")
                 return 50;
            if(campo=="Note")
                 return 0;
            if(campo=="CodiceDitta")
                 return 15;
            if(campo=="NomeFileCancellato")
                 return 0;
            if(campo=="Origine")
                 return 50;
            if(campo=="NomePC")
                 return 250;
            if(campo=="NomeProgramma")
                 return 250;
            if(campo=="IdMacchina")
                 return 250;
            return -1;
        }


        /// <summary>
        /// Not a table column. Only GetByDataReaderPers fills it, from the Descrizione column of
        /// the join in GetAllFiltro; objects read any other way leave it null.
        /// </summary>
        private String _descrizioneCategoria;
        public String DescrizioneCategoria
        {
            get { return _descrizioneCategoria; }
            set { _descrizioneCategoria = value; }
        }


        #region CampiAggOrdinamentoRicerca
        /// <summary>
        /// isnull turns the NULL that max returns on an empty table into 0, so the first id
        /// InsertLog computes is 1.
        /// </summary>
        public static Int32 GetMax()
        {
            string sSql = " SELECT " +
                            "  isnull(max([id]),0) AS massimo " +
                            " FROM " +
                            "  GDPR_Log ";

            // The single value is read as an int from the first row and then converted back
            // through a string; the result is the same number.
            return Convert.ToInt32(TnetSql.ExecuteReader(sSql).Rows[0].Field<int>(0).ToString());
        }

        /// <summary>
        /// Returns the distinct values of one column, for filter lists. The column name is checked
        /// and then concatenated into the query.
        /// </summary>
        public static List<string> GetDistinctCollection(string nomecolonna)
        {
            if (!IsValidSqlIdentifierList(nomecolonna))
                throw new ArgumentException("Nome colonna non valido", "nomecolonna");

            List<string> resultList = new List<string>();

            string query = "SELECT distinct " + nomecolonna + " FROM GDPR_Log ";

            DataTable dt = TnetSql.ExecuteReader(query);

            if ((dt != null) && (dt.Rows.Count > 0))
            {
                // Values are read as strings, so the column must hold text, and a NULL value
                // appears as a null entry in the list.
                resultList = (from row in dt.AsEnumerable()
                              select row.Field<string>(nomecolonna)).ToList();
            }

            // "*" is put first as the "no filter" choice; GetAllFiltro skips any text argument
            // equal to "*".
            resultList.Insert(0, "*");
            return resultList;
        }



        #endregion


        /// <summary>
        /// Builds a filtered query from the arguments and adds a WHERE condition for each one that
        /// is set. An argument is skipped when it is null or equal to its "no filter" value: "*"
        /// for most text fields, the empty string for Note, "-1" for categoria, and NessunFiltro or
        /// DateTime.MinValue for the date.
        /// </summary>
        public static GDPR_Log_Collection GetAllFiltro(Object par_Login, Object par_Evento, Object par_Note, Object par_CodiceDitta, Object par_categoria, Object par_NomePC, Object par_NomeProgramma, Object par_IdMacchina, DateTime par_DataDa, TipoFiltro par_OperatoreData, DateTime par_DataA)
        {


            // The left join adds TestataProspettiva.Descrizione, which GetByDataReaderPers reads.
            // A row whose categoria has no matching Codice is still returned, with a NULL
            // description.
            GDPR_Log_QueryPers qry = new GDPR_Log_QueryPers(" select GDPR_Log.*,TestataProspettiva.Descrizione from GDPR_Log LEFT OUTER JOIN TestataProspettiva ON GDPR_Log.categoria = TestataProspettiva.Codice");

            if (par_Login != null && par_Login.ToString() != "*")
            {
                qry.AddWhereUguale("Login", par_Login);
            }
            if (par_Evento != null && par_Evento.ToString() != "*")
            {
                qry.AddWhereUguale("Evento", par_Evento);
            }
            // Note has no "*" choice, so only the empty string means no filter, and a value must
            // match the whole stored Note.
            if (par_Note != null && par_Note.ToString() != "")
            {
                qry.AddWhereUguale("Note", par_Note);
            }
            if (par_CodiceDitta != null && par_CodiceDitta.ToString() != "*")
            {
                qry.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            }
            // categoria is compared through its text form, so both the int -1 and the string "-1"
            // mean no filter.
            if (par_categoria != null && par_categoria.ToString() != "-1")
            {
                qry.AddWhereUguale("categoria", par_categoria);
            }
            if (par_NomePC != null && par_NomePC.ToString() != "*")
            {
                qry.AddWhereUguale("NomePC", par_NomePC);
            }
            if (par_NomeProgramma != null && par_NomeProgramma.ToString() != "*")
            {
                qry.AddWhereUguale("NomeProgramma", par_NomeProgramma);
            }
            if (par_IdMacchina != null && par_IdMacchina.ToString() != "*")
            {
                qry.AddWhereUguale("IdMacchina", par_IdMacchina);
            }
            // A date filter needs both an operator and a DataDa that is set; without DataDa, every
            // case is skipped, including Between when only DataA is given.
            if (par_OperatoreData != TipoFiltro.NessunFiltro && par_DataDa != DateTime.MinValue)
            {
                switch (par_OperatoreData)
                {
                    // "Equal" covers the whole day of DataDa. For DataDa at 14:30 on day D, the
                    // bounds are D 00:00:00 and D 23:59:59, both applied through AddWhereMaggiore
                    // and AddWhereMinore.
                    case TipoFiltro.AddWhereUguale:
                        {
                            DateTime d_da = new DateTime(par_DataDa.Year, par_DataDa.Month, par_DataDa.Day, 0, 0, 0);
                            DateTime d_a = new DateTime(par_DataDa.Year, par_DataDa.Month, par_DataDa.Day, 23, 59, 59);
                            qry.AddWhereMaggiore("Data", d_da);
                            qry.AddWhereMinore("Data", d_a);
                        }
                        break;
                    // DataDa is used with its time, and DataA is pushed to 23:59:59 of its day, so
                    // a DataA of D 08:00 still includes all of day D. If DataA is MinValue, only
                    // the lower bound applies.
                    case TipoFiltro.AddWhereBetween:
                        {
                            qry.AddWhereMaggiore("Data", par_DataDa);
                            if (par_DataA != DateTime.MinValue)
                            {
                                DateTime d_a = new DateTime(par_DataA.Year, par_DataA.Month, par_DataA.Day, 23, 59, 59);
                                qry.AddWhereMinore("Data", d_a);
                            }
                        }
                        break;
                    case TipoFiltro.AddWhereDiverso:
                        {
                            // Only the date part of DataDa is passed to AddWhereDiversoData.
                            qry.AddWhereDiversoData("Data", par_DataDa.Date);
                        }
                        break;
                    case TipoFiltro.AddWhereLike:
                        {
                            // This case sets the lower bound at the end of the DataDa day, so only
                            // rows after day D are kept.
                            DateTime d_da = new DateTime(par_DataDa.Year, par_DataDa.Month, par_DataDa.Day, 23, 59, 59);
                            qry.AddWhereMaggiore("Data", d_da);
                        }
                        break;
                    case TipoFiltro.AddWhereMaggioreUguale:
                        {
                            // DataDa is used with its time, so a DataDa of D 14:30 excludes the
                            // earlier rows of day D.
                            qry.AddWhereMaggioreUguale("Data", par_DataDa);
                        }
                        break;
                    case TipoFiltro.AddWhereMinoreUguale:
                        {
                            // The upper bound is moved to the end of the DataDa day, so all of day
                            // D is included.
                            DateTime d_a = new DateTime(par_DataDa.Year, par_DataDa.Month, par_DataDa.Day, 23, 59, 59);
                            qry.AddWhereMinoreUguale("Data", d_a);
                        }
                        break;
                    case TipoFiltro.AddWhereMinore:
                        {
                            // DataDa is used as given, with no adjustment to the day.
                            qry.AddWhereMinore("Data", par_DataDa);
                        }
                        break;
                    default:
                        break;
                }
            }
            // Reading goes through GetByDataReaderPers, because only it picks up the joined
            // Descrizione column.
            return GetByDataReaderPers(qry.GetSqlCommand());

        }

        /// <summary>
        /// Same steps as GetByDataReader, with one more: each row must also have a Descrizione
        /// column. Commands without the join from GetAllFiltro fail on the lookup, and that failure
        /// is rethrown wrapped like any other error.
        /// </summary>
        public static GDPR_Log_Collection GetByDataReaderPers(SqlCommand cmd)
        {
            GDPR_Log_Collection coll = new GDPR_Log_Collection();

            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();

            bool impostatoTotaleRighe = true;

            try
            {
                rd = cmd.ExecuteReader();

                while (rd.Read())
                {
                    if (impostatoTotaleRighe)
                    {
                        impostatoTotaleRighe = false;

                        try
                        {
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        { }

                    }

                    GDPR_Log o = GetByReaderRow(rd);
                    // A NULL description, which comes from the outer join when no category
                    // matches, leaves DescrizioneCategoria null.
                    if (rd["Descrizione"] != DBNull.Value)
                        o.DescrizioneCategoria= Convert.ToString(rd["Descrizione"]);

                    coll.Add(o);


                }
            }
            catch (SqlException sqlexc)
            {
                throw new Exception(sqlexc.Message, sqlexc);
            }
            catch (Exception exc)
            {
                throw new Exception(exc.Message, exc);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                cn.Close();
                cn.Dispose();
            }
            return coll;
        }



        /// <summary>
        /// Aggiunge un record al log
        /// </summary>
        public static int InsertLog(ClsStrutture.enumTipoProvenienzaLog _Origine, string _Login, string Codiceditta, ClsStrutture.enumEventoLog _Evento, string _Note)
        {
            // Forwards to the full overload with no category (0), no field (0) and an empty
            // deleted-file name. The argument order differs between the two overloads: CodiceDitta
            // comes before the event here.
            return InsertLog(_Origine, _Login, _Evento, _Note, Codiceditta, 0, 0, "");
        }

        /// <summary>
        /// Writes a log entry only if at least one group of the login has a GDPR_ParametriCategorie
        /// row for the category with the flag for this event set to 'S'. It returns 0 when no such
        /// row exists; otherwise it returns what InsertLog returns, including -1 on failure. The
        /// origin is always Utente.
        /// </summary>
        public static int InsertLogEvento(String _Login, ClsStrutture.enumEventoLog _evento, string _Note, string codiceDitta, Int32 _CodiceCategoria, int idCampo, string NomefileCancellato)
        {
            string strq = " SELECT " +
                      "  GDPR_ParametriCategorie.*  " +
                      " FROM   " +
                      "  Gruppi_AssociazioneUtenti INNER JOIN " +
                      "  Gruppi_Anagrafe ON Gruppi_AssociazioneUtenti.CodGruppo = Gruppi_Anagrafe.CodGruppo INNER JOIN " +
                      "  GDPR_ParametriCategorie ON Gruppi_Anagrafe.CodGruppo = GDPR_ParametriCategorie.CodiceGruppo " +
                      " WHERE " +
                      "  (Gruppi_AssociazioneUtenti.Utente = @Login) " +
                      " and GDPR_ParametriCategorie.CodiceCategoria = @CodiceCategoria";

            // Each known event adds its own flag condition. An event value not listed here adds no
            // condition, so any category row for one of the user's groups is enough to write the
            // entry.
            switch (_evento)
            {
                case ClsStrutture.enumEventoLog.Visualizzazione:
                    strq = strq + " And EventoVisualizzazione='S'";
                    break;
                case ClsStrutture.enumEventoLog.Inserimento:
                    strq = strq + " And EventoInserimento='S'";
                    break;
                case ClsStrutture.enumEventoLog.Modifica:
                    strq = strq + " And EventoModifica='S'";
                    break;
                case ClsStrutture.enumEventoLog.Cancellazione:
                    strq = strq + " And EventoCancellazione='S'";
                    break;
                case ClsStrutture.enumEventoLog.Stampa:
                    strq = strq + " And EventoStampa='S'";
                    break;
                case ClsStrutture.enumEventoLog.Export:
                    strq = strq + " And EventoExport='S'";
                    break;
            }

            SqlCommand cmd = new SqlCommand();

            SqlParameter parCodiceCategoria = new SqlParameter("@CodiceCategoria", _CodiceCategoria);
            parCodiceCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodiceCategoria);

            SqlParameter parLogin = new SqlParameter("@Login", _Login);
            parLogin.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(parLogin);

            cmd.CommandText = strq;

            // Login and category are passed as parameters, and the flag conditions above are fixed
            // text, so no argument is concatenated into the query.
            DataTable dt = TnetSql.ExecuteReader(cmd);

            if (dt != null && dt.Rows.Count > 0)
                return InsertLog(ClsStrutture.enumTipoProvenienzaLog.Utente, _Login, _evento, _Note, codiceDitta, _CodiceCategoria, idCampo, NomefileCancellato);
            else
                return 0;
        }
        /// <summary>
        /// Aggiunge un record nel log
        /// </summary>
        public static int InsertLog(ClsStrutture.enumTipoProvenienzaLog _Origine, string _Login, ClsStrutture.enumEventoLog _Evento, string _Note, string _CodiceDitta, Int32 _categoria, Int32 _idCampo, string _NomeFileCancellato)
        {
            // Any failure below, including from the id lookup, the machine information or the
            // insert retries, is turned into a return value of -1 by the outer catch.
            try
            {
                GDPR_Log nuovoLog = new GDPR_Log();
                // The id is the current maximum plus one, read before the insert. Two callers can
                // read the same maximum; the retry loop below handles that.
                nuovoLog.id = GetMax() + 1;
                nuovoLog.Origine = _Origine.ToString();
                nuovoLog.Login = _Login;
                nuovoLog.Evento = _Evento.ToString();
                // The stored note starts with the event's description text and a space, then the
                // caller's note; a null _Note still leaves the description and the trailing space.
                nuovoLog.Note = ClsStrutture.GetDescriptionFromEnumValue(_Evento) + " " + _Note;
                nuovoLog.categoria = _categoria;
                nuovoLog.idCampo = _idCampo;
                nuovoLog.NomeFileCancellato = _NomeFileCancellato;
                nuovoLog.CodiceDitta = _CodiceDitta;

                nuovoLog.NomePC = clsUtilitySecurity.getNomeMacchina();
                nuovoLog.IdMacchina = clsUtilitySecurity.getIDMacchina();
                // Records the file name of the entry assembly's manifest module. A process without
                // an entry assembly causes an exception here, which ends in the outer catch with
                // -1.
                nuovoLog.NomeProgramma = Assembly.GetEntryAssembly().ManifestModule.Name;

                // The loop ends only when an insert succeeds, which returns its result, or when
                // the rethrow below fires.
                while (true)
                {
                    try
                    {
                        return nuovoLog.Insert();
                    }
                    catch (Exception)
                    {
                        //Id preso nel frattempo da un'altra richiesta: si riprova con il nuovo massimo
                        int max = GetMax();
                        // If the maximum is still below the attempted id, the row with that id was
                        // not written by anyone else, so the failure has some other cause. It is
                        // rethrown and then returned as -1. Otherwise the next id is max + 1, for
                        // example 42 when another entry took 41.
                        if (max < nuovoLog.id)
                            throw;
                        nuovoLog.id = max + 1;
                    }
                }
            }
            catch (Exception)
            {

                // Callers see -1 for every failure instead of an exception.
                return -1;
            }

        }

    }
}
