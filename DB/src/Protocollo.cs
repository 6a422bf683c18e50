/*
 * Maps rows of the Protocollo table to Protocollo objects and writes them back with parameterised
 * INSERT, UPDATE and DELETE commands. Reads go through GetByDataReader, which opens its own
 * connection, turns each row into an object with GetByReaderRow and marks it IsNew = false.
 * Protocollo_Query holds the column filters, and its GetCollection sends the command back into
 * GetByDataReader. Writes run Verifica first, then AddParameters, and Save chooses INSERT or
 * UPDATE from IsNew. The overloads that take a company code and login also write a log entry, and
 * they report failure through a bool and the Errore string instead of throwing.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;



namespace DB
{
    /// <summary>
    /// Summary description for Business Object The Nested Card Data for mapping Protocollo
    /// </summary>
    public class Protocollo : EntityGeneric
    {
        /// <summary>
        /// Primary key value. It is written explicitly on INSERT, is the WHERE key for UPDATE and
        /// DELETE, and is the column GetMax reads.
        /// </summary>
        private Int32? _ProtocoloID;
        public Int32? ProtocoloID
        {
            get { return _ProtocoloID; }
            set { _ProtocoloID = value; }
        }
        private String _CodiceDitta;
        public String CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }
        private String _Tipo;
        public String Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }
        private String _Serie;
        public String Serie
        {
            get { return _Serie; }
            set { _Serie = value; }
        }
        private Int32? _Anno;
        public Int32? Anno
        {
            get { return _Anno; }
            set { _Anno = value; }
        }
        private Int64? _NumeroProtocollo;
        public Int64? NumeroProtocollo
        {
            get { return _NumeroProtocollo; }
            set { _NumeroProtocollo = value; }
        }
        /// <summary>
        /// Verifica limits this to a single character, like DisabilitaUnivocitaInsert below.
        /// </summary>
        private String _DisbilitaUnivocitaUpdate;
        public String DisbilitaUnivocitaUpdate
        {
            get { return _DisbilitaUnivocitaUpdate; }
            set { _DisbilitaUnivocitaUpdate = value; }
        }
        private String _DisabilitaUnivocitaInsert;
        public String DisabilitaUnivocitaInsert
        {
            get { return _DisabilitaUnivocitaInsert; }
            set { _DisabilitaUnivocitaInsert = value; }
        }
        
        #region Custom (aggiunte manuali)

        /// <summary>
        /// A null ID reads as 0, because Convert.ToInt32 of a boxed null returns 0. The catch also
        /// falls back to 0.
        /// </summary>
        public int NN_ProtocoloID
        {
            get { try { return Convert.ToInt32(_ProtocoloID); } catch { return 0; } }
        }
        public int NN_Anno
        {
            get { try { return Convert.ToInt32(_Anno); } catch { return 0; } }
        }
        /// <summary>
        /// Same pattern as NN_ProtocoloID, widened to long to match the BigInt column.
        /// </summary>
        public long NN_NumeroProtocollo
        {
            get { try { return Convert.ToInt64(_NumeroProtocollo); } catch { return 0; } }
        }
        #endregion

        /// <summary>
        /// True for objects built with the constructor and false for objects loaded by
        /// GetByReaderRow. Save and GetSaveCommand use it to choose INSERT or UPDATE.
        /// </summary>
        private Boolean _IsNew;
        public Boolean IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        /// <summary>
        /// Passed as the class name in every LogAttivita call made by the logging Insert, Update
        /// and Delete overloads.
        /// </summary>
        private string nomeClasse = "Protocollo";

        // COSTRUTTORE
        public Protocollo()
        {
            _IsNew = true;
        }

        // PER RESTITUIRE UN OGGETTO DA UNA RIGA RESTITUITA DA UNA READER
        private static Protocollo GetByReaderRow(SqlDataReader rd)
        {
            // Columns that hold DBNull are skipped, so the matching properties keep their null
            // default. The reader must expose every column named here, or the indexer throws.
            Protocollo tmp = new Protocollo();
            if (rd["ProtocoloID"] != DBNull.Value)
            {
                tmp.ProtocoloID = Convert.ToInt32(rd["ProtocoloID"]);
            }
            if (rd["CodiceDitta"] != DBNull.Value)
            {
                tmp.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
            }
            if (rd["Tipo"] != DBNull.Value)
            {
                tmp.Tipo = Convert.ToString(rd["Tipo"]);
            }
            if (rd["Serie"] != DBNull.Value)
            {
                tmp.Serie = Convert.ToString(rd["Serie"]);
            }
            if (rd["Anno"] != DBNull.Value)
            {
                tmp.Anno = Convert.ToInt32(rd["Anno"]);
            }
            if (rd["NumeroProtocollo"] != DBNull.Value)
            {
                tmp.NumeroProtocollo = Convert.ToInt64(rd["NumeroProtocollo"]);
            }
            if (rd["DisbilitaUnivocitaUpdate"] != DBNull.Value)
            {
                tmp.DisbilitaUnivocitaUpdate = Convert.ToString(rd["DisbilitaUnivocitaUpdate"]);
            }
            if (rd["DisabilitaUnivocitaInsert"] != DBNull.Value)
            {
                tmp.DisabilitaUnivocitaInsert = Convert.ToString(rd["DisabilitaUnivocitaInsert"]);
            }
            // A loaded row already exists in the table, so a later Save on it issues an UPDATE.
            tmp.IsNew = false;
            return tmp;
        }

        // CONSENTE SOLO NOMI DI COLONNA, SPAZI, VIRGOLE E PARENTESI QUADRE NELL'ORDINAMENTO
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // A null or empty order string is returned unchanged without the regex check. Any
            // other string must match TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, or an ArgumentException
            // is thrown before any SQL runs.
            if (!String.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido");
            }
            return ColsOrder;
        }

        // PER RESTITUIRE TUTTI GLI OGGETTI
        // NON UTILIZZARE SE LA TABELLA HA MOLTISSIMI RECORD
        public static Protocollo_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM Protocollo "));
        }

        public static Protocollo_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The order text is concatenated into the SQL, which is why it goes through
            // VerificaOrdinamento first.
            return GetByDataReader(new SqlCommand("SELECT * FROM Protocollo ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            // Returns raw rows as a DataTable through TnetSql instead of Protocollo objects.
            return TnetSql.ExecuteReader("SELECT * FROM Protocollo");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Protocollo ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        // PER RESTITUIRE UN ARRAYLIST DI OGGETTI DA DATAREADER
        // USATO DA GetAllCollection e dalla Query
        public static Protocollo_Collection GetByDataReader(SqlCommand cmd)
        {
            // Shared by GetAllCollection, GetAllCollection_Ord and both Protocollo_Query readers.
            // Any connection already set on cmd is replaced with a new one built from
            // TnetSql.ConnectionString.
            Protocollo_Collection tmpList = new Protocollo_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader reader = null;
            cmd.Connection = conn;
            // The connection is opened outside the try, so a failure here propagates unwrapped and
            // skips the finally block.
            conn.Open();
            bool primaRigaLetta = true;
            try
            {
                reader = cmd.ExecuteReader();
                while (reader.Read())
                {
                    // Only the first row is checked for a totaleRigheQuery column, which carries
                    // the total row count for a paged query. If the column is missing or is not an
                    // int, the exception is swallowed and TotaleRighePerPaginazione stays 0.
                    if (primaRigaLetta)
                    {
                        primaRigaLetta = false;
                        try
                        {
                            tmpList.TotaleRighePerPaginazione = (int)reader["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    tmpList.Add(GetByReaderRow(reader));
                }
            }
            catch (SqlException ex)
            {
                // Both catch blocks rethrow a plain Exception with the same message and keep the
                // original as InnerException.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // Closes the reader before the connection. This runs on success and on failure.
                if (reader != null && !reader.IsClosed) { reader.Close(); }
                conn.Close();
                conn.Dispose();
            }
            return tmpList;
        }

        /// <summary>
        /// Filters on ProtocoloID through Protocollo_Query and returns the first match, or null
        /// when no row matches.
        /// </summary>
        public static Protocollo GetByPk(object par_ProtocoloID)
        {


            Protocollo_Query qry = new Protocollo_Query();

            qry.AddWhereUguale(Columns.ProtocoloID, par_ProtocoloID);

            Protocollo_Collection rec = qry.GetCollection();

            if (rec.Count > 0) { return rec[0]; }
            return null;
        }

        /// <summary>
        /// Adds all eight parameters in column order. A null field is sent as DBNull.Value.
        /// SqlDbType is set explicitly so that null parameters still carry a type. Both the INSERT
        /// and the UPDATE command use this method.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {

            SqlParameter par_ProtocoloID;
            if (_ProtocoloID == null)
            {
                par_ProtocoloID = new SqlParameter("@ProtocoloID", System.DBNull.Value);
            }
            else
            {
                par_ProtocoloID = new SqlParameter("@ProtocoloID", _ProtocoloID);
            }
            par_ProtocoloID.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_ProtocoloID);

            SqlParameter par_CodiceDitta;
            if (_CodiceDitta == null)
            {
                par_CodiceDitta = new SqlParameter("@CodiceDitta", System.DBNull.Value);
            }
            else
            {
                par_CodiceDitta = new SqlParameter("@CodiceDitta", _CodiceDitta);
            }
            par_CodiceDitta.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_CodiceDitta);

            SqlParameter par_Tipo;
            if (_Tipo == null)
            {
                par_Tipo = new SqlParameter("@Tipo", System.DBNull.Value);
            }
            else
            {
                par_Tipo = new SqlParameter("@Tipo", _Tipo);
            }
            par_Tipo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Tipo);

            SqlParameter par_Serie;
            if (_Serie == null)
            {
                par_Serie = new SqlParameter("@Serie", System.DBNull.Value);
            }
            else
            {
                par_Serie = new SqlParameter("@Serie", _Serie);
            }
            par_Serie.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Serie);

            SqlParameter par_Anno;
            if (_Anno == null)
            {
                par_Anno = new SqlParameter("@Anno", System.DBNull.Value);
            }
            else
            {
                par_Anno = new SqlParameter("@Anno", _Anno);
            }
            par_Anno.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_Anno);

            SqlParameter par_NumeroProtocollo;
            if (_NumeroProtocollo == null)
            {
                par_NumeroProtocollo = new SqlParameter("@NumeroProtocollo", System.DBNull.Value);
            }
            else
            {
                par_NumeroProtocollo = new SqlParameter("@NumeroProtocollo", _NumeroProtocollo);
            }
            par_NumeroProtocollo.SqlDbType = SqlDbType.BigInt;
            cmd.Parameters.Add(par_NumeroProtocollo);

            SqlParameter par_DisbilitaUnivocitaUpdate;
            if (_DisbilitaUnivocitaUpdate == null)
            {
                par_DisbilitaUnivocitaUpdate = new SqlParameter("@DisbilitaUnivocitaUpdate", System.DBNull.Value);
            }
            else
            {
                par_DisbilitaUnivocitaUpdate = new SqlParameter("@DisbilitaUnivocitaUpdate", _DisbilitaUnivocitaUpdate);
            }
            par_DisbilitaUnivocitaUpdate.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_DisbilitaUnivocitaUpdate);

            SqlParameter par_DisabilitaUnivocitaInsert;
            if (_DisabilitaUnivocitaInsert == null)
            {
                par_DisabilitaUnivocitaInsert = new SqlParameter("@DisabilitaUnivocitaInsert", System.DBNull.Value);
            }
            else
            {
                par_DisabilitaUnivocitaInsert = new SqlParameter("@DisabilitaUnivocitaInsert", _DisabilitaUnivocitaInsert);
            }
            par_DisabilitaUnivocitaInsert.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_DisabilitaUnivocitaInsert);
        }

		public SqlCommand GetInsertCommand()
		{
            // Verifica runs before the command is built, so an over-long string throws here and no
            // SQL is produced.
            Verifica();
			SqlCommand cmd = new SqlCommand();

			AddParameters(cmd);

			// ProtocoloID is inserted from the object itself. The caller must set it, for example
			// from GetMax() + 1.
			cmd.CommandText = "INSERT INTO Protocollo" +
						"(ProtocoloID, CodiceDitta, Tipo, Serie, Anno, NumeroProtocollo, DisbilitaUnivocitaUpdate, DisabilitaUnivocitaInsert) " +
					"VALUES " +
						"(@ProtocoloID, @CodiceDitta, @Tipo, @Serie, @Anno, @NumeroProtocollo, @DisbilitaUnivocitaUpdate, @DisabilitaUnivocitaInsert)";
			// The command has no connection attached. Insert runs it through
			// TnetSql.ExecuteNonQuery, and other callers can run it however they choose.
			return cmd;
        }
        public int Insert()
        {
            // Returns the row count reported by TnetSql.ExecuteNonQuery.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);
            

            // Every column except ProtocoloID is overwritten, including with NULL where the field
            // is null. ProtocoloID only selects the row.
            cmd.CommandText = "UPDATE Protocollo SET " +
									"CodiceDitta = @CodiceDitta," +
									"Tipo = @Tipo," +
									"Serie = @Serie," +
									"Anno = @Anno," +
									"NumeroProtocollo = @NumeroProtocollo," +
									"DisbilitaUnivocitaUpdate = @DisbilitaUnivocitaUpdate," +
									"DisabilitaUnivocitaInsert = @DisabilitaUnivocitaInsert " +
									"WHERE ProtocoloID = @ProtocoloID";

            return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        public SqlCommand GetDeleteCommand()
        {
            // Builds only the key parameter and does not call Verifica, since nothing else is
            // written.
            SqlCommand cmd = new SqlCommand();
            SqlParameter par_ProtocoloID;
            if (_ProtocoloID == null)
            {
                par_ProtocoloID = new SqlParameter("@ProtocoloID", System.DBNull.Value);
            }
            else
            {
                par_ProtocoloID = new SqlParameter("@ProtocoloID", _ProtocoloID);
            }
            par_ProtocoloID.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_ProtocoloID);
            cmd.CommandText = "DELETE Protocollo WHERE ProtocoloID = @ProtocoloID";

            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        
        /// <summary>
        /// IsNew decides the statement: a constructed object inserts and a loaded one updates. The
        /// affected row count is discarded.
        /// </summary>
        public void Save()
        {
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
        /// Applies the same IsNew choice as Save, but returns the unexecuted command.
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
        /// Length limits for the string columns: CodiceDitta 15, Tipo 50, Serie 50, and 1 for each
        /// of the two flag columns. For example, a 16-character CodiceDitta throws. Null and empty
        /// strings always pass. The numeric fields are not checked.
        /// </summary>
        private void Verifica()
        {

            if (!String.IsNullOrEmpty(_CodiceDitta) && _CodiceDitta.Length > 15)
            {
                throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(_Tipo) && _Tipo.Length > 50)
            {
                throw new Exception("Campo Tipo: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(_Serie) && _Serie.Length > 50)
            {
                throw new Exception("Campo Serie: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(_DisbilitaUnivocitaUpdate) && _DisbilitaUnivocitaUpdate.Length > 1)
            {
                throw new Exception("Campo DisbilitaUnivocitaUpdate: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(_DisabilitaUnivocitaInsert) && _DisabilitaUnivocitaInsert.Length > 1)
            {
                throw new Exception("Campo DisabilitaUnivocitaInsert: la lunghezza eccede i 1 caratteri consentiti");
            }
        }

        /// <summary>
        /// Returns the same limits that Verifica enforces. The name match is exact and
        /// case-sensitive, so "Anno", "tipo" or an unknown name returns -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "CodiceDitta") { return 15; }
            if (campo == "Tipo") { return 50; }
            if (campo == "Serie") { return 50; }
            if (campo == "DisbilitaUnivocitaUpdate") { return 1; }
            if (campo == "DisabilitaUnivocitaInsert") { return 1; }
            
            return -1;
        }

        // COSTANTI PER LE COLONNE, DA UTILIZZARE PREFERIBILMENTE
        public partial struct Columns
        {
            /// <summary>
            /// Column-name constants for building filters, as GetByPk and GetByTipoSerie do with
            /// AddWhereUguale.
            /// </summary>
            public const string ProtocoloID = "ProtocoloID";
            public const string CodiceDitta = "CodiceDitta";
            public const string Tipo = "Tipo";
            public const string Serie = "Serie";
            public const string Anno = "Anno";
            public const string NumeroProtocollo = "NumeroProtocollo";
            public const string DisbilitaUnivocitaUpdate = "DisbilitaUnivocitaUpdate";
            public const string DisabilitaUnivocitaInsert = "DisabilitaUnivocitaInsert";
        }
        public static int GetMax()
        {
            // isnull maps an empty table to 0. For example, IDs 3 and 7 give 7, and no rows give
            // 0. Field<int> expects the first column of the first row to be an int.
            return Convert.ToInt32(TnetSql.ExecuteReader(" SELECT  isnull(max(ProtocoloID),0) AS massimo FROM  Protocollo ").Rows[0].Field<int>(0).ToString());
        }
        #region CONTROLLO LOGICHE BUSINESS
        public bool Update(string _Ditta, string _Login, ref string Errore)
        {
            // The update command is built twice: once here to render SQL text for the log, and
            // once inside the try to execute. Because this first build calls Verifica outside the
            // try, a length violation is thrown rather than returned as false.
            string sql = TnetSql.GetSqlQuery(GetUpdateCommand());
            try
            {
                // On success the log entry records MODIFICA with "OPERAZIONE EFFETTUATA". Errore
                // is passed by ref to the logger in both branches.
                TnetSql.ExecuteNonQuery(GetUpdateCommand());
                LOG_ATTIVITA_BUSINESSFILE.LogAttivita(_Ditta, _Login, LOG_TIPO_OPERAZIONE.MODIFICA, "OPERAZIONE EFFETTUATA", sql, nomeClasse, ref Errore);
                return true;
            }
            catch (Exception ex)
            {
                // Errore receives the full exception text, which is also embedded in the failure
                // log message. The method then returns false instead of throwing.
                Errore = ex.ToString();
                LOG_ATTIVITA_BUSINESSFILE.LogAttivita(_Ditta, _Login, LOG_TIPO_OPERAZIONE.MODIFICA, "OPERAZIONE NON EFFETTUATA: '" + ex.ToString() + "'", sql, nomeClasse, ref Errore);
                return false;
            }
        }
        public bool Insert(string _Ditta, string _Login, ref string Errore)
        {
            // Same flow as the logging Update: Verifica runs outside the try, then the command
            // executes and the outcome is logged as INSERIMENTO.
            string sql = TnetSql.GetSqlQuery(GetInsertCommand());
            try
            {
                TnetSql.ExecuteNonQuery(GetInsertCommand());
                LOG_ATTIVITA_BUSINESSFILE.LogAttivita(_Ditta, _Login, LOG_TIPO_OPERAZIONE.INSERIMENTO, "OPERAZIONE EFFETTUATA", sql, nomeClasse, ref Errore);
                return true;
            }
            catch (Exception ex)
            {
                Errore = ex.ToString();
                LOG_ATTIVITA_BUSINESSFILE.LogAttivita(_Ditta, _Login, LOG_TIPO_OPERAZIONE.INSERIMENTO, "OPERAZIONE NON EFFETTUATA: '" + ex.ToString() + "'", sql, nomeClasse, ref Errore);
                return false;
            }
        }
        public bool Delete(string _Ditta, string _Login, ref string Errore)
        {
            // GetDeleteCommand does not validate, so only the execution step can fail, and that
            // failure is caught and logged as CANCELLAZIONE.
            string sql = TnetSql.GetSqlQuery(GetDeleteCommand());
            try
            {
                TnetSql.ExecuteNonQuery(GetDeleteCommand());
                LOG_ATTIVITA_BUSINESSFILE.LogAttivita(_Ditta, _Login, LOG_TIPO_OPERAZIONE.CANCELLAZIONE, "OPERAZIONE EFFETTUATA", sql, nomeClasse, ref Errore);
                return true;
            }
            catch (Exception ex)
            {

                Errore = ex.ToString();
                LOG_ATTIVITA_BUSINESSFILE.LogAttivita(_Ditta, _Login, LOG_TIPO_OPERAZIONE.CANCELLAZIONE, "OPERAZIONE NON EFFETTUATA: '" + ex.ToString() + "'", sql, nomeClasse, ref Errore);
                return false;
            }
        }
        #endregion
        
        /// <summary>
        /// Adds four equality filters on Tipo, Serie, CodiceDitta and Anno, and returns the first
        /// match or null. GetByTipoSerieDittaAnno applies the same four filters.
        /// </summary>
        public static Protocollo GetByTipoSerie(object par_tipo, object par_serie, object par_CodiceDitta, object par_Anno)
        {


            Protocollo_Query qry = new Protocollo_Query();

            qry.AddWhereUguale(Protocollo.Columns.Tipo, par_tipo);
            qry.AddWhereUguale(Protocollo.Columns.Serie, par_serie);
            qry.AddWhereUguale(Protocollo.Columns.CodiceDitta, par_CodiceDitta);
            qry.AddWhereUguale(Protocollo.Columns.Anno, par_Anno);

            Protocollo_Collection rec = qry.GetCollection();

            if (rec.Count > 0) { return rec[0]; }
            return null;
        }
        public static Protocollo GetByTipoSerieDittaAnno(object par_tipo, object par_serie, object par_CodDitta, object par_Anno)
        {
            Protocollo_Query qry = new Protocollo_Query();

            qry.AddWhereUguale(Protocollo.Columns.Tipo, par_tipo);
            qry.AddWhereUguale(Protocollo.Columns.Serie, par_serie);
            qry.AddWhereUguale(Protocollo.Columns.CodiceDitta, par_CodDitta);
            qry.AddWhereUguale(Protocollo.Columns.Anno, par_Anno);
            

            Protocollo_Collection rec = qry.GetCollection();

            if (rec.Count > 0) { return rec[0]; }
            return null;
        }

        /// <summary>
        /// Returns every record for one company code. The result is empty, not null, when nothing
        /// matches.
        /// </summary>
        public static Protocollo_Collection GetAllCollectionByDitta(object par_codDitta)
        {


            Protocollo_Query qry = new Protocollo_Query();

            qry.AddWhereUguale(Columns.CodiceDitta, par_codDitta);

            return qry.GetCollection();
        }

        /// <summary>
        /// Unlike GetByTipoSerie, this returns every match for the Tipo value as a collection.
        /// </summary>
        public static Protocollo_Collection GetByTipo(object par_tipo)
        {


            Protocollo_Query qry = new Protocollo_Query();

            qry.AddWhereUguale(Columns.Tipo, par_tipo);

            return qry.GetCollection();
        }
    }
    [Serializable]
    public partial class Protocollo_Collection : System.Collections.Generic.List<Protocollo>
    {
        /// <summary>
        /// Total row count for paged reads. GetByDataReader sets it from the first row's
        /// totaleRigheQuery column and otherwise leaves it at 0.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }


    public class Protocollo_Query : EntityQuery
    {

        public Protocollo_Query()
        {

            // The table is wrapped in a derived table aliased with its own name, so the base query
            // can add conditions against Protocollo columns.
            this.select = "SELECT * FROM (SELECT * FROM Protocollo) AS Protocollo";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM Protocollo) AS Protocollo";
            // Maps each column name to the same SqlDbType that AddParameters uses. The map is
            // stored on ColumnCollectionSqldbtype for the base EntityQuery.
            EntityQuery_ColumnSqlDbType sqltypes = new EntityQuery_ColumnSqlDbType();
            sqltypes.Add("ProtocoloID", SqlDbType.Int);
            sqltypes.Add("CodiceDitta", SqlDbType.NVarChar);
            sqltypes.Add("Tipo", SqlDbType.NVarChar);
            sqltypes.Add("Serie", SqlDbType.NVarChar);
            sqltypes.Add("Anno", SqlDbType.Int);
            sqltypes.Add("NumeroProtocollo", SqlDbType.BigInt);
            sqltypes.Add("DisbilitaUnivocitaUpdate", SqlDbType.NVarChar);
            sqltypes.Add("DisabilitaUnivocitaInsert", SqlDbType.NVarChar);
            this.ColumnCollectionSqldbtype = sqltypes;
        }
        /// <summary>
        /// Builds the SQL from the filters added so far and reads the result through
        /// Protocollo.GetByDataReader.
        /// </summary>
        public Protocollo_Collection GetCollection()
        {
            SqlCommand cmd = this.GetSqlCommand();
            return Protocollo.GetByDataReader(cmd);
        }

        /// <summary>
        /// The paged command is read the same way. GetByDataReader takes the page total from
        /// totaleRigheQuery when that column comes back with the rows.
        /// </summary>
        public Protocollo_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            SqlCommand cmd = this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia);
            return Protocollo.GetByDataReader(cmd);
        }
    }
}
