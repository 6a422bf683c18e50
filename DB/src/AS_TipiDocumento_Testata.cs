/*
 * Maps one row of AS_TipiDocumento_Testata to an object and back. Reads go through
 * GetByDataReader, which runs a command on its own connection and builds each object with
 * GetByReaderRow, marking it as not new; the query class, the primary-key and description lookups,
 * and the ordered lists all end there. Writes build parameterised commands from the fields through
 * AddParameters after Verifica checks string lengths, and Save picks insert or update from IsNew.
 * DeleteCascate removes the header together with its AS_TipiDocumento_Corpo rows. GetflgFenberia
 * reads an optional column only after confirming that it exists.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;


namespace DB
{
    public class AS_TipiDocumento_Testata : EntityGeneric
    {
        /// <summary>
        /// Primary key, used in the WHERE clause of update and delete; a null value is sent as a
        /// DBNull parameter.
        /// </summary>
        private int? _Codice;
        private string _Descrizione;
        private string _AmmetteControlloProgressivi;
        private string _Obbligatorio;
        private string _TipoProceduraSolrilin;
        private short? _TipoDocImprontaInf;
        private string _flgDocEasy;
        private string _CartellaDocEasy;
        private string _ClasseDocumentaleDocEasy;
        private string _LUL;
        /// <summary>
        /// True after construction and false for objects read from the database; Save and
        /// GetSaveCommand branch on it.
        /// </summary>
        private bool _IsNew;

        /// <summary>
        /// Column name constants, reused by the query class column map and by OrderableColumns.
        /// </summary>
        public struct Columns
        {
            public const string Codice = "Codice";
            public const string Descrizione = "Descrizione";
            public const string AmmetteControlloProgressivi = "AmmetteControlloProgressivi";
            public const string Obbligatorio = "Obbligatorio";
            public const string TipoProceduraSolrilin = "TipoProceduraSolrilin";
            public const string TipoDocImprontaInf = "TipoDocImprontaInf";
            public const string flgDocEasy = "flgDocEasy";
            public const string CartellaDocEasy = "CartellaDocEasy";
            public const string ClasseDocumentaleDocEasy = "ClasseDocumentaleDocEasy";
            public const string LUL = "LUL";
        }
        #region Properties
        public int? Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }

        public string Descrizione
        {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        public string AmmetteControlloProgressivi
        {
            get { return _AmmetteControlloProgressivi; }
            set { _AmmetteControlloProgressivi = value; }
        }

        public string Obbligatorio
        {
            get { return _Obbligatorio; }
            set { _Obbligatorio = value; }
        }

        public string TipoProceduraSolrilin
        {
            get { return _TipoProceduraSolrilin; }
            set { _TipoProceduraSolrilin = value; }
        }

        public short? TipoDocImprontaInf
        {
            get { return _TipoDocImprontaInf; }
            set { _TipoDocImprontaInf = value; }
        }

        public string flgDocEasy
        {
            get { return _flgDocEasy; }
            set { _flgDocEasy = value; }
        }

        public string CartellaDocEasy
        {
            get { return _CartellaDocEasy; }
            set { _CartellaDocEasy = value; }
        }

        public string ClasseDocumentaleDocEasy
        {
            get { return _ClasseDocumentaleDocEasy; }
            set { _ClasseDocumentaleDocEasy = value; }
        }

        public string LUL
        {
            get { return _LUL; }
            set { _LUL = value; }
        }

        /// <summary>
        /// Returns Codice as a plain int. It gives 0 when Codice is null, because Convert.ToInt32
        /// maps a null object to zero.
        /// </summary>
        public int NN_Codice
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_Codice);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Returns TipoDocImprontaInf as a plain short, 0 when it is null, because Convert.ToInt16
        /// maps a null object to zero.
        /// </summary>
        public short NN_TipoDocImprontaInf
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_TipoDocImprontaInf);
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
        #endregion Properties

        /// <summary>
        /// Fills defaults for a new row: empty text for Descrizione and TipoProceduraSolrilin, 'N'
        /// for the single-character flags, and a TipoDocImprontaInf of 85. Codice, CartellaDocEasy
        /// and ClasseDocumentaleDocEasy stay null and are written as NULL unless set.
        /// </summary>
        public AS_TipiDocumento_Testata()
        {
            this._IsNew = true;
            this._Descrizione = "";
            this._AmmetteControlloProgressivi = "N";
            this._Obbligatorio = "N";
            this._TipoProceduraSolrilin = "";
            this._TipoDocImprontaInf = 85;
            this._flgDocEasy = "N";
            this._LUL = "N";
        }
        #region From DataReader
        /// <summary>
        /// Copies each column that is not DBNull and otherwise leaves the constructor default in
        /// place; for example, a NULL LUL keeps 'N' rather than becoming null. Every listed column
        /// must exist in the reader, or the SqlDataReader indexer throws.
        /// </summary>
        private static AS_TipiDocumento_Testata GetByReaderRow(SqlDataReader rd)
        {
            AS_TipiDocumento_Testata obj = new AS_TipiDocumento_Testata();

            if (rd["Codice"] != System.DBNull.Value)
                obj.Codice = Convert.ToInt32(rd["Codice"]);
            if (rd["Descrizione"] != System.DBNull.Value)
                obj.Descrizione = Convert.ToString(rd["Descrizione"]);
            if (rd["AmmetteControlloProgressivi"] != System.DBNull.Value)
                obj.AmmetteControlloProgressivi = Convert.ToString(rd["AmmetteControlloProgressivi"]);
            if (rd["Obbligatorio"] != System.DBNull.Value)
                obj.Obbligatorio = Convert.ToString(rd["Obbligatorio"]);
            if (rd["TipoProceduraSolrilin"] != System.DBNull.Value)
                obj.TipoProceduraSolrilin = Convert.ToString(rd["TipoProceduraSolrilin"]);
            if (rd["TipoDocImprontaInf"] != System.DBNull.Value)
                obj.TipoDocImprontaInf = Convert.ToInt16(rd["TipoDocImprontaInf"]);
            if (rd["flgDocEasy"] != System.DBNull.Value)
                obj.flgDocEasy = Convert.ToString(rd["flgDocEasy"]);
            if (rd["CartellaDocEasy"] != System.DBNull.Value)
                obj.CartellaDocEasy = Convert.ToString(rd["CartellaDocEasy"]);
            if (rd["ClasseDocumentaleDocEasy"] != System.DBNull.Value)
                obj.ClasseDocumentaleDocEasy = Convert.ToString(rd["ClasseDocumentaleDocEasy"]);
            if (rd["LUL"] != System.DBNull.Value)
                obj.LUL = Convert.ToString(rd["LUL"]);

            // Marks the object as loaded, so a later Save runs an update instead of an insert.
            obj.IsNew = false;
            return obj;
        }
        #endregion

        #region Collections

        /// <summary>
        /// Returns every row in whatever order the server yields, with no paging total.
        /// </summary>
        public static AS_TipiDocumento_Testata_Collection GetAllCollection()
        {
            return AS_TipiDocumento_Testata.GetByDataReader(new SqlCommand("SELECT * FROM AS_TipiDocumento_Testata "));
        }

        /// <summary>
        /// ColsOrder is never placed in the SQL as given. GetOrderBy rebuilds it from known column
        /// names, and invalid text throws ArgumentException before any query runs.
        /// </summary>
        public static AS_TipiDocumento_Testata_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return AS_TipiDocumento_Testata.GetByDataReader(new SqlCommand("SELECT * FROM AS_TipiDocumento_Testata ORDER BY " + GetOrderBy(ColsOrder) + " "));
        }

        /// <summary>
        /// Names accepted by GetOrderBy; a new sortable column must be added here as well as to
        /// Columns.
        /// </summary>
        private static readonly string[] OrderableColumns =
        {
            Columns.Codice, Columns.Descrizione, Columns.AmmetteControlloProgressivi, Columns.Obbligatorio,
            Columns.TipoProceduraSolrilin, Columns.TipoDocImprontaInf, Columns.flgDocEasy, Columns.CartellaDocEasy,
            Columns.ClasseDocumentaleDocEasy, Columns.LUL
        };

        /// <summary>
        /// Turns a comma-separated list of "column [ASC|DESC]" items into an ORDER BY list. Each
        /// item must have one or two tokens, and its name, stripped of square brackets, is matched
        /// case-insensitively against OrderableColumns and rewritten in its declared casing.
        /// Example: "descrizione desc, [Codice]" becomes "[Descrizione] DESC, [Codice]". These
        /// inputs throw: null or blank text, an empty item such as the trailing one in "Codice,",
        /// an unknown column, and any direction other than ASC or DESC.
        /// </summary>
        private static string GetOrderBy(string colsOrder)
        {
            if (string.IsNullOrWhiteSpace(colsOrder))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            List<string> parts = new List<string>();
            foreach (string part in colsOrder.Split(','))
            {
                // A null separator array makes Split break on any whitespace, and
                // RemoveEmptyEntries drops runs of spaces, so "Codice   DESC" still yields two
                // tokens.
                string[] tokens = part.Split((char[])null, StringSplitOptions.RemoveEmptyEntries);
                if (tokens.Length < 1 || tokens.Length > 2)
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                string name = tokens[0].Trim('[', ']');
                string column = Array.Find(OrderableColumns, c => string.Equals(c, name, StringComparison.OrdinalIgnoreCase));
                if (column == null)
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                string direction = "";
                if (tokens.Length == 2)
                {
                    if (string.Equals(tokens[1], "ASC", StringComparison.OrdinalIgnoreCase))
                        direction = " ASC";
                    else if (string.Equals(tokens[1], "DESC", StringComparison.OrdinalIgnoreCase))
                        direction = " DESC";
                    else
                        throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                }
                // When there is no direction token, direction stays empty and the SQL default
                // ascending order applies.
                parts.Add("[" + column + "]" + direction);
            }
            return string.Join(", ", parts);
        }
        #endregion 

        #region Datatable

        /// <summary>
        /// Returns the same rows as GetAllCollection, but as a DataTable from
        /// TnetSql.ExecuteReader, without building entity objects.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_TipiDocumento_Testata");
        }

        /// <summary>
        /// ColsOrder goes through the same GetOrderBy checks as GetAllCollection_Ord.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_TipiDocumento_Testata ORDER BY " + GetOrderBy(ColsOrder) + " ");
        }

        #endregion

        #region GetByDataReader
        /// <summary>
        /// Runs cmd on a new connection from TnetSql.ConnectionString, replacing any connection
        /// already set on it, and returns one object per row. An empty result gives an empty
        /// collection with a total of 0. Any error during reading is rethrown wrapped in a plain
        /// Exception with the same message and the original as inner exception.
        /// </summary>
        public static AS_TipiDocumento_Testata_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_TipiDocumento_Testata_Collection Collection = new AS_TipiDocumento_Testata_Collection();
            SqlConnection dbConn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = dbConn;
            // The connection is opened before the try block, so a failure to open propagates as
            // thrown and is not wrapped by the handlers below.
            dbConn.Open();
            Boolean first = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // la prima riga di ogni pagina contiene il numero totale delle righe del resultset
                    if (first)
                    {
                        first = false;
                        try
                        {
                            // Only the first row is probed. If the column is absent or not an int,
                            // the exception is swallowed and the total stays 0.
                            Collection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        { /* se la query non supporta la paginazione non si verifica errore */ }
                    }
                    Collection.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlex)
            {
                throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is closed only if ExecuteReader returned one. Once opening has
                // succeeded, the connection is closed and disposed in every case.
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                dbConn.Close();
                dbConn.Dispose();
            }
            return Collection;
        }
        #endregion 

        #region Obj by pk
        /// <summary>
        /// Looks up a row by Codice through the query class and returns the first match, or null
        /// when none exists.
        /// </summary>
        public static AS_TipiDocumento_Testata GetByPk(object par_Codice)
        {
            AS_TipiDocumento_Testata_Query q = new AS_TipiDocumento_Testata_Query();
            q.AddWhereUguale("Codice", par_Codice);
            AS_TipiDocumento_Testata_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else return null;
        }
        #endregion 

        #region Commands

        #region Parameters
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter p_Codice;
            if (_Codice == null)
                p_Codice = new SqlParameter("@Codice", DBNull.Value);
            else
                p_Codice = new SqlParameter("@Codice", _Codice);
            p_Codice.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p_Codice);

            SqlParameter p_Descrizione;
            if (_Descrizione == null)
                p_Descrizione = new SqlParameter("@Descrizione", DBNull.Value);
            else
                p_Descrizione = new SqlParameter("@Descrizione", _Descrizione);
            p_Descrizione.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p_Descrizione);

            SqlParameter p_AmmetteControlloProgressivi;
            if (_AmmetteControlloProgressivi == null)
                p_AmmetteControlloProgressivi = new SqlParameter("@AmmetteControlloProgressivi", DBNull.Value);
            else
                p_AmmetteControlloProgressivi = new SqlParameter("@AmmetteControlloProgressivi", _AmmetteControlloProgressivi);
            p_AmmetteControlloProgressivi.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p_AmmetteControlloProgressivi);

            SqlParameter p_Obbligatorio;
            if (_Obbligatorio == null)
                p_Obbligatorio = new SqlParameter("@Obbligatorio", DBNull.Value);
            else
                p_Obbligatorio = new SqlParameter("@Obbligatorio", _Obbligatorio);
            p_Obbligatorio.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p_Obbligatorio);

            SqlParameter p_TipoProceduraSolrilin;
            if (_TipoProceduraSolrilin == null)
                p_TipoProceduraSolrilin = new SqlParameter("@TipoProceduraSolrilin", DBNull.Value);
            else
                p_TipoProceduraSolrilin = new SqlParameter("@TipoProceduraSolrilin", _TipoProceduraSolrilin);
            p_TipoProceduraSolrilin.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p_TipoProceduraSolrilin);

            SqlParameter p_TipoDocImprontaInf;
            if (_TipoDocImprontaInf == null)
                p_TipoDocImprontaInf = new SqlParameter("@TipoDocImprontaInf", DBNull.Value);
            else
                p_TipoDocImprontaInf = new SqlParameter("@TipoDocImprontaInf", _TipoDocImprontaInf);
            p_TipoDocImprontaInf.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(p_TipoDocImprontaInf);

            SqlParameter p_flgDocEasy;
            if (_flgDocEasy == null)
                p_flgDocEasy = new SqlParameter("@flgDocEasy", DBNull.Value);
            else
                p_flgDocEasy = new SqlParameter("@flgDocEasy", _flgDocEasy);
            p_flgDocEasy.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p_flgDocEasy);

            SqlParameter p_CartellaDocEasy;
            if (_CartellaDocEasy == null)
                p_CartellaDocEasy = new SqlParameter("@CartellaDocEasy", DBNull.Value);
            else
                p_CartellaDocEasy = new SqlParameter("@CartellaDocEasy", _CartellaDocEasy);
            p_CartellaDocEasy.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p_CartellaDocEasy);

            SqlParameter p_ClasseDocumentaleDocEasy;
            if (_ClasseDocumentaleDocEasy == null)
                p_ClasseDocumentaleDocEasy = new SqlParameter("@ClasseDocumentaleDocEasy", DBNull.Value);
            else
                p_ClasseDocumentaleDocEasy = new SqlParameter("@ClasseDocumentaleDocEasy", _ClasseDocumentaleDocEasy);
            p_ClasseDocumentaleDocEasy.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p_ClasseDocumentaleDocEasy);

            SqlParameter p_LUL;
            if (_LUL == null)
                p_LUL = new SqlParameter("@LUL", DBNull.Value);
            else
                p_LUL = new SqlParameter("@LUL", _LUL);
            p_LUL.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(p_LUL);
        }
        #endregion 

        #region Insert
        /// <summary>
        /// Returns SqlCommand Insert Command
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetInsertCommand()
        {
            // Validation runs first, so an over-long field throws before any command is built or
            // sent.
            Verifica();
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            // Codice is inserted from the field, so the caller sets it beforehand, for instance
            // from GetProgressivo. A null Codice is sent as NULL.
            cmd.CommandText = "INSERT INTO AS_TipiDocumento_Testata(" +
            "Codice" +
            ", Descrizione" +
            ", AmmetteControlloProgressivi" +
            ", Obbligatorio" +
            ", TipoProceduraSolrilin" +
            ", TipoDocImprontaInf" +
            ", flgDocEasy" +
            ", CartellaDocEasy" +
            ", ClasseDocumentaleDocEasy" +
            ", LUL" +
            ") VALUES (" +
            "@Codice" +
            ", @Descrizione" +
            ", @AmmetteControlloProgressivi" +
            ", @Obbligatorio" +
            ", @TipoProceduraSolrilin" +
            ", @TipoDocImprontaInf" +
            ", @flgDocEasy" +
            ", @CartellaDocEasy" +
            ", @ClasseDocumentaleDocEasy" +
            ", @LUL" +
            ")";

            // The command has no connection. Insert hands it to TnetSql.ExecuteNonQuery, and
            // GetSaveCommand returns it for callers to run.
            return cmd;
        }

        /// <summary>
        /// Executes Insert Command
        /// </summary>
        /// <returns>Number of Rows affected</returns>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }
        #endregion 

        #region Update
        /// <summary>
        /// Returns SqlCommand Update Command
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            // Codice is not in the SET list; it only selects the row, so this command cannot
            // change the key of an existing row.
            cmd.CommandText = "UPDATE AS_TipiDocumento_Testata SET " +
            "Descrizione = @Descrizione" +
            ",AmmetteControlloProgressivi = @AmmetteControlloProgressivi" +
            ",Obbligatorio = @Obbligatorio" +
            ",TipoProceduraSolrilin = @TipoProceduraSolrilin" +
            ",TipoDocImprontaInf = @TipoDocImprontaInf" +
            ",flgDocEasy = @flgDocEasy" +
            ",CartellaDocEasy = @CartellaDocEasy" +
            ",ClasseDocumentaleDocEasy = @ClasseDocumentaleDocEasy" +
            ",LUL = @LUL" +
            " WHERE Codice = @Codice";

            return cmd;
        }

        /// <summary>
        /// Executes Update Command
        /// </summary>
        /// <returns>Number of Rows affected</returns>
        public int Update()
        {
            // Returns the affected row count, which is 0 when no row has this Codice.
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }
        #endregion 

        #region Delete
        /// <summary>
        /// Returns SqlCommand Delete Command
        /// </summary>
        /// <returns>SqlCommand</returns>
        public SqlCommand GetDeleteCommand()
        {
            // Builds only the @Codice parameter and skips Verifica, since no other field is
            // written.
            SqlCommand cmd = new SqlCommand();

            SqlParameter p_Codice;
            if (_Codice == null)
                p_Codice = new SqlParameter("@Codice", DBNull.Value);
            else
                p_Codice = new SqlParameter("@Codice", _Codice);
            p_Codice.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p_Codice);

            // Removes only the header row; DeleteCascate also removes the AS_TipiDocumento_Corpo
            // rows linked to it.
            cmd.CommandText = "DELETE AS_TipiDocumento_Testata WHERE Codice = @Codice";
            return cmd;
        }

        /// <summary>
        /// Executes Delete Command
        /// </summary>
        /// <returns>Number of Rows affected</returns>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }
        #endregion 

        #region Save
        /// <summary>
        /// Executes an Insert or an Update
        /// </summary>
        public void Save()
        {
            // IsNew is not changed here. If the same object will be saved again as an update after
            // a successful insert, the caller must set IsNew to false.
            if (IsNew)
                this.Insert();
            else
                this.Update();
        }
        /// <summary>
        /// return Insert or Update Command
        /// </summary>
        /// <returns></returns>
        public SqlCommand GetSaveCommand()
        {
            // Makes the same IsNew choice as Save, but returns the command without running it, so
            // the caller can run it alongside other commands.
            if (IsNew)
                return this.GetInsertCommand();
            else
                return this.GetUpdateCommand();
        }
        #endregion 
        #endregion 

        #region Validation
        /// <summary>
        /// Checks only the maximum lengths of string fields; null or empty values pass, and numeric
        /// fields are not checked. Example: a 51-character Descrizione throws, while 50 characters
        /// pass. These limits must stay in step with GetLength.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 50)
                throw new Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
            if (!string.IsNullOrEmpty(_AmmetteControlloProgressivi) && _AmmetteControlloProgressivi.Length > 1)
                throw new Exception("Campo AmmetteControlloProgressivi: la lunghezza eccede i 1 caratteri consentiti");
            if (!string.IsNullOrEmpty(_Obbligatorio) && _Obbligatorio.Length > 1)
                throw new Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
            if (!string.IsNullOrEmpty(_TipoProceduraSolrilin) && _TipoProceduraSolrilin.Length > 2)
                throw new Exception("Campo TipoProceduraSolrilin: la lunghezza eccede i 2 caratteri consentiti");
            if (!string.IsNullOrEmpty(_flgDocEasy) && _flgDocEasy.Length > 1)
                throw new Exception("Campo flgDocEasy: la lunghezza eccede i 1 caratteri consentiti");
            if (!string.IsNullOrEmpty(_CartellaDocEasy) && _CartellaDocEasy.Length > 150)
                throw new Exception("Campo CartellaDocEasy: la lunghezza eccede i 150 caratteri consentiti");
            if (!string.IsNullOrEmpty(_ClasseDocumentaleDocEasy) && _ClasseDocumentaleDocEasy.Length > 200)
                throw new Exception("Campo ClasseDocumentaleDocEasy: la lunghezza eccede i 200 caratteri consentiti");
            if (!string.IsNullOrEmpty(_LUL) && _LUL.Length > 1)
                throw new Exception("Campo LUL: la lunghezza eccede i 1 caratteri consentiti");
        }
        #endregion 
        #region GetLength
        /// <summary>
        /// Returns the maximum length of a string column, looked up by exact, case-sensitive name,
        /// using the same limits as Verifica. Codice, TipoDocImprontaInf and unknown names give -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Descrizione")
                return 50;
            if (campo == "AmmetteControlloProgressivi")
                return 1;
            if (campo == "Obbligatorio")
                return 1;
            if (campo == "TipoProceduraSolrilin")
                return 2;
            if (campo == "flgDocEasy")
                return 1;
            if (campo == "CartellaDocEasy")
                return 150;
            if (campo == "ClasseDocumentaleDocEasy")
                return 200;
            if (campo == "LUL")
                return 1;
            return -1;
        }
        /// <summary>
        /// Returns true only when the flgFenberia column exists in AS_TipiDocumento_Testata and the
        /// row with the given Codice holds "S" in either case, ignoring surrounding spaces; for
        /// example, " s " counts as true. A missing column, no matching row or a NULL value gives
        /// false.
        /// </summary>
        public static bool GetflgFenberia(object par_Codice)
        {
            // Checks INFORMATION_SCHEMA first, so the later select never references a column the
            // table lacks.
            DataTable dt1 = TnetSql.ExecuteReader(" SELECT column_name "
              + " FROM INFORMATION_SCHEMA.columns "
              + " WHERE table_name = 'AS_TipiDocumento_Testata' "
              + "   AND column_name = 'flgFenberia'");

            if (dt1 == null || dt1.Rows.Count == 0)
            {
                return false;
            }
            // Only the first column of the first matching row is read below.
            SqlCommand cmdFlg = new SqlCommand(" select flgFenberia  "
             + " FROM[AS_TipiDocumento_Testata] "
             + " where codice = @Codice");
            // par_Codice is sent as a string parameter, so a null argument throws here before any
            // query runs.
            cmdFlg.Parameters.AddWithValue("@Codice", par_Codice.ToString());
            dt1 = new DataTable();
            // SqlDataAdapter.Fill opens and closes the connection itself, so no explicit Open is
            // needed.
            using (SqlConnection dbConn = new SqlConnection(TnetSql.ConnectionString))
            {
                cmdFlg.Connection = dbConn;
                using (SqlDataAdapter da = new SqlDataAdapter(cmdFlg))
                {
                    da.Fill(dt1);
                }
            }

            if (dt1 == null || dt1.Rows.Count == 0)
            {
                return false;
            }
            else
            {
                // The null-coalesce turns a NULL value into an empty string, which does not equal
                // "s".
                return (dt1.Rows[0].Field<string>(0) ?? "").ToString().ToLower().Trim() == "S".ToLower();
            }

        }
        #endregion
        /// <summary>
        /// Returns the first row whose Descrizione matches, or null. If several rows share a
        /// description, which one comes first depends on the order the query returns them in.
        /// </summary>
        public static AS_TipiDocumento_Testata GetByDescrizione(object par_Descrizione)
        {
            AS_TipiDocumento_Testata_Query q = new AS_TipiDocumento_Testata_Query();
            q.AddWhereUguale("Descrizione", par_Descrizione);
            AS_TipiDocumento_Testata_Collection coll = q.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else return null;
        }
        /// <summary>
        /// Returns the highest Codice plus one, and 1 for an empty table, because MAX yields NULL
        /// there and GetValueOrDefault turns it into 0. Example: with codes 3 and 7 the result is
        /// 8. The value is only computed; nothing is inserted or reserved here.
        /// </summary>
        public static int GetProgressivo()
        {
            return Convert.ToInt32(TnetSql.ExecuteReader(
            "SELECT MAX(Codice) AS massimo FROM  [AS_TipiDocumento_Testata]").Rows[0].Field<int?>(0).GetValueOrDefault().ToString()) + 1;
        }
        /// <summary>
        /// Deletes the AS_TipiDocumento_Corpo rows whose CodTipoDocumento equals this Codice, then
        /// the header row, passing both commands to TnetSql.ExecuteTransaction in that order.
        /// Returns 1 when that call completes and -1 when anything throws. The exception itself is
        /// discarded, so callers see only the code.
        /// </summary>
        public int DeleteCascate()
        {
            try
            {
                TnetSqlCommandCollection collCmd = new TnetSqlCommandCollection();

                SqlCommand cmd_Elimina = new SqlCommand();

                SqlParameter param_Codice;
                if (_Codice == null)
                    param_Codice = new SqlParameter("@Codice", DBNull.Value);
                else
                    param_Codice = new SqlParameter("@Codice", _Codice);
                param_Codice.SqlDbType = SqlDbType.Int;
                cmd_Elimina.Parameters.Add(param_Codice);

                cmd_Elimina.CommandText = "DELETE AS_TipiDocumento_Corpo WHERE CodTipoDocumento = @Codice";


                // Detail rows are queued first, so no AS_TipiDocumento_Corpo row is left referring
                // to the removed header's code.
                collCmd.AddCommand(cmd_Elimina);

                SqlCommand cmd_elimina2 = this.GetDeleteCommand();
                collCmd.AddCommand(cmd_elimina2);

                // Any failure inside ExecuteTransaction falls through to the catch below and
                // becomes -1.
                TnetSql.ExecuteTransaction(collCmd);
                return 1;
            }
            catch (Exception)
            {
                return -1;
            }
        }
    }
}
