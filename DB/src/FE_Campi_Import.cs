/*
 * Maps rows of the FE_Campi_Import table to FE_Campi_Import objects and writes them back. Reads go
 * through GetByDataReader, which runs a command on its own connection and turns each row into an
 * entity via GetByReaderRow, gathering them in an FE_Campi_Import_Collection.
 * FE_Campi_Import_Query builds filtered or paged SELECT commands and feeds them into that same
 * path. Writes build parameterised INSERT, UPDATE or DELETE commands from the private fields after
 * Verifica checks string lengths, and the IsNew flag decides whether Save inserts or updates.
 */
namespace DB
{

    public class FE_Campi_Import_Validation
    {
    }


    public class FE_Campi_Import : EntityGeneric
    {
        #region Private Members

        /// <summary>
        /// Key column: it is the WHERE value of the UPDATE and DELETE commands and the value
        /// GetByPk filters on.
        /// </summary>
        private int? _FE_Codice_Campo;
        private string _Descizione;
        private string _XPathNavigator;
        private string _TipoCampo;
        private int? _LunghezzaCampo;
        private string _Separatore;
        private int? _IndiceSeparatore;
        /// <summary>
        /// Set to true by the constructor and to false by GetByReaderRow, so it tells objects built
        /// in code from objects loaded from the table.
        /// </summary>
        private bool _IsNew;

        #endregion Private Members


        #region Constructors

        public FE_Campi_Import()
        {
            this._IsNew = true;
        }

        #endregion Constructors


        #region Structs

        #endregion Structs


        #region Properties

        public int? FE_Codice_Campo
        {
            get { return this._FE_Codice_Campo; }
            set { this._FE_Codice_Campo = value; }
        }

        public string Descizione
        {
            get { return this._Descizione; }
            set { this._Descizione = value; }
        }

        public string XPathNavigator
        {
            get { return this._XPathNavigator; }
            set { this._XPathNavigator = value; }
        }

        public string TipoCampo
        {
            get { return this._TipoCampo; }
            set { this._TipoCampo = value; }
        }

        public int? LunghezzaCampo
        {
            get { return this._LunghezzaCampo; }
            set { this._LunghezzaCampo = value; }
        }

        public string Separatore
        {
            get { return this._Separatore; }
            set { this._Separatore = value; }
        }

        public int? IndiceSeparatore
        {
            get { return this._IndiceSeparatore; }
            set { this._IndiceSeparatore = value; }
        }

        /// <summary>
        /// A null key yields 0, because Convert.ToInt32 of a null boxed value returns 0; for
        /// example, a key of null gives 0 and a key of 7 gives 7.
        /// </summary>
        public int NN_FE_Codice_Campo
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(this._FE_Codice_Campo);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same rule as NN_FE_Codice_Campo: a null length reads as 0.
        /// </summary>
        public int NN_LunghezzaCampo
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(this._LunghezzaCampo);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same rule as NN_FE_Codice_Campo: a null index reads as 0.
        /// </summary>
        public int NN_IndiceSeparatore
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(this._IndiceSeparatore);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public bool IsNew
        {
            get { return this._IsNew; }
            set { this._IsNew = value; }
        }

        #endregion Properties


        #region Data Functions

        /// <summary>
        /// Builds one entity from the reader's current row, leaving a property null wherever the
        /// column holds DBNull. IsNew is cleared so that a later Save on this object runs an
        /// UPDATE, not an INSERT.
        /// </summary>
        private static FE_Campi_Import GetByReaderRow(System.Data.SqlClient.SqlDataReader rd)
        {
            FE_Campi_Import result = new FE_Campi_Import();
            if (rd["FE_Codice_Campo"] != System.DBNull.Value)
            {
                result.FE_Codice_Campo = System.Convert.ToInt32(rd["FE_Codice_Campo"]);
            }
            if (rd["Descizione"] != System.DBNull.Value)
            {
                result.Descizione = System.Convert.ToString(rd["Descizione"]);
            }
            if (rd["XPathNavigator"] != System.DBNull.Value)
            {
                result.XPathNavigator = System.Convert.ToString(rd["XPathNavigator"]);
            }
            if (rd["TipoCampo"] != System.DBNull.Value)
            {
                result.TipoCampo = System.Convert.ToString(rd["TipoCampo"]);
            }
            if (rd["LunghezzaCampo"] != System.DBNull.Value)
            {
                result.LunghezzaCampo = System.Convert.ToInt32(rd["LunghezzaCampo"]);
            }
            if (rd["Separatore"] != System.DBNull.Value)
            {
                result.Separatore = System.Convert.ToString(rd["Separatore"]);
            }
            if (rd["IndiceSeparatore"] != System.DBNull.Value)
            {
                result.IndiceSeparatore = System.Convert.ToInt32(rd["IndiceSeparatore"]);
            }
            result.IsNew = false;
            return result;
        }

        /// <summary>
        /// ColsOrder is pasted straight into the SQL text, so a non-null value must match the
        /// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO pattern (case-insensitive) or an ArgumentException
        /// is thrown. Null is returned unchanged without any check.
        /// </summary>
        private static string CheckColsOrder(string ColsOrder)
        {
            if (ColsOrder != null && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
            {
                throw new System.ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            return ColsOrder;
        }

        /// <summary>
        /// Loads every row unfiltered and unordered through GetByDataReader.
        /// </summary>
        public static FE_Campi_Import_Collection GetAllCollection()
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM FE_Campi_Import ");
            return FE_Campi_Import.GetByDataReader(cmd);
        }

        /// <summary>
        /// The order text is validated by CheckColsOrder before it is appended after ORDER BY.
        /// </summary>
        public static FE_Campi_Import_Collection GetAllCollection_Ord(string ColsOrder)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand("SELECT * FROM FE_Campi_Import ORDER BY " + CheckColsOrder(ColsOrder) + " ");
            return FE_Campi_Import.GetByDataReader(cmd);
        }

        /// <summary>
        /// Returns the rows as a DataTable through TnetSql instead of as entities.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_Campi_Import");
        }

        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_Campi_Import ORDER BY " + CheckColsOrder(ColsOrder) + " ");
        }

        /// <summary>
        /// Runs cmd and converts every returned row with GetByReaderRow. An empty result gives an
        /// empty collection, not null. The reader and the connection are closed in finally whether
        /// reading succeeds or throws.
        /// </summary>
        public static FE_Campi_Import_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
        {
            FE_Campi_Import_Collection result = new FE_Campi_Import_Collection();
            System.Data.SqlClient.SqlConnection conn = new System.Data.SqlClient.SqlConnection(TnetSql.ConnectionString);
            System.Data.SqlClient.SqlDataReader rd = null;
            // Any connection already on cmd is replaced by a new one built from
            // TnetSql.ConnectionString.
            cmd.Connection = conn;
            conn.Open();
            bool FirstRead = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Only the first row is checked for a totaleRigheQuery column. When that
                    // column is missing or not an int, the empty catch leaves
                    // TotaleRighePerPaginazione at 0.
                    if (FirstRead)
                    {
                        FirstRead = false;
                        try
                        {
                            result.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }

                    result.Add(FE_Campi_Import.GetByReaderRow(rd));
                }
            }
            catch (System.Data.SqlClient.SqlException exc)
            {
                // Both handlers rethrow as a plain System.Exception with the same message and keep
                // the original as InnerException.
                throw new System.Exception(exc.Message, exc);
            }
            catch (System.Exception exc)
            {
                throw new System.Exception(exc.Message, exc);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return result;
        }

        /// <summary>
        /// Filters on the key through FE_Campi_Import_Query and returns the first match, or null
        /// when no row matches.
        /// </summary>
        public static FE_Campi_Import GetByPk(object par_FE_Codice_Campo)
        {
            FE_Campi_Import_Query Qry = new FE_Campi_Import_Query();
            Qry.AddWhereUguale("FE_Codice_Campo", par_FE_Codice_Campo);
            FE_Campi_Import_Collection coll = Qry.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }

        /// <summary>
        /// Adds all seven parameters, turning null fields into DBNull and setting each SqlDbType
        /// explicitly. The parameter names must match the placeholders in both the INSERT and
        /// UPDATE texts, so any column change must be made here too.
        /// </summary>
        private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
        {
            System.Data.SqlClient.SqlParameter Param;
            if (this._FE_Codice_Campo == null)
                Param = new System.Data.SqlClient.SqlParameter("@FE_Codice_Campo", System.DBNull.Value);
            else
                Param = new System.Data.SqlClient.SqlParameter("@FE_Codice_Campo", this._FE_Codice_Campo);
            Param.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(Param);
            if (this._Descizione == null)
                Param = new System.Data.SqlClient.SqlParameter("@Descizione", System.DBNull.Value);
            else
                Param = new System.Data.SqlClient.SqlParameter("@Descizione", this._Descizione);
            Param.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(Param);
            if (this._XPathNavigator == null)
                Param = new System.Data.SqlClient.SqlParameter("@XPathNavigator", System.DBNull.Value);
            else
                Param = new System.Data.SqlClient.SqlParameter("@XPathNavigator", this._XPathNavigator);
            Param.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(Param);
            if (this._TipoCampo == null)
                Param = new System.Data.SqlClient.SqlParameter("@TipoCampo", System.DBNull.Value);
            else
                Param = new System.Data.SqlClient.SqlParameter("@TipoCampo", this._TipoCampo);
            Param.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(Param);
            if (this._LunghezzaCampo == null)
                Param = new System.Data.SqlClient.SqlParameter("@LunghezzaCampo", System.DBNull.Value);
            else
                Param = new System.Data.SqlClient.SqlParameter("@LunghezzaCampo", this._LunghezzaCampo);
            Param.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(Param);
            if (this._Separatore == null)
                Param = new System.Data.SqlClient.SqlParameter("@Separatore", System.DBNull.Value);
            else
                Param = new System.Data.SqlClient.SqlParameter("@Separatore", this._Separatore);
            Param.SqlDbType = System.Data.SqlDbType.NVarChar;
            cmd.Parameters.Add(Param);
            if (this._IndiceSeparatore == null)
                Param = new System.Data.SqlClient.SqlParameter("@IndiceSeparatore", System.DBNull.Value);
            else
                Param = new System.Data.SqlClient.SqlParameter("@IndiceSeparatore", this._IndiceSeparatore);
            Param.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(Param);
        }

        /// <summary>
        /// Verifica runs first, so a field that is too long throws before any command exists and
        /// nothing reaches the database.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetInsertCommand()
        {
            this.Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            this.AddParameters(cmd);
            // The key is inserted explicitly from FE_Codice_Campo, so it must be set before
            // inserting; a null key is sent as DBNull.
            cmd.CommandText = "INSERT INTO FE_Campi_Import(FE_Codice_Campo, Descizione, XPathNavigator, TipoCampo, LunghezzaCampo, Separatore, IndiceSeparatore) VALUES (@FE_Codice_Campo, @Descizione, @XPathNavigator, @TipoCampo, @LunghezzaCampo, @Separatore, @IndiceSeparatore)";
            return cmd;
        }

        public int Insert()
        {
            // Returns whatever TnetSql.ExecuteNonQuery returns for the command.
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        public System.Data.SqlClient.SqlCommand GetUpdateCommand()
        {
            this.Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            this.AddParameters(cmd);
            // The key column is not in the SET list, so the key itself can't be changed through an
            // update.
            cmd.CommandText = "UPDATE FE_Campi_Import SET Descizione = @Descizione,XPathNavigator = @XPathNavigator,TipoCampo = @TipoCampo,LunghezzaCampo = @LunghezzaCampo,Separatore = @Separatore,IndiceSeparatore = @IndiceSeparatore WHERE FE_Codice_Campo = @FE_Codice_Campo";
            return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        /// Needs only the key, so no length check runs; a null key is sent as DBNull.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetDeleteCommand()
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            System.Data.SqlClient.SqlParameter Param;
            if (this._FE_Codice_Campo == null)
                Param = new System.Data.SqlClient.SqlParameter("@FE_Codice_Campo", System.DBNull.Value);
            else
                Param = new System.Data.SqlClient.SqlParameter("@FE_Codice_Campo", this._FE_Codice_Campo);
            Param.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(Param);
            cmd.CommandText = "DELETE FE_Campi_Import WHERE FE_Codice_Campo = @FE_Codice_Campo";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Chooses INSERT or UPDATE from IsNew and discards the result of the call; IsNew is left
        /// unchanged after an insert.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
                this.Insert();
            else
                this.Update();
        }

        /// <summary>
        /// Same choice as Save, but it returns the command without running it so the caller can
        /// execute it.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetSaveCommand()
        {
            if (this.IsNew)
                return this.GetInsertCommand();
            else
                return this.GetUpdateCommand();
        }

        /// <summary>
        /// Enforces the length limits of the string columns, which match GetLength. For example, a
        /// 51-character Descizione throws, while 50 characters pass. Null strings are skipped, and
        /// the integer fields are not checked.
        /// </summary>
        private void Verifica()
        {
            if ((this._Descizione != null) && (this._Descizione.Length > 50))
            {
                throw new System.Exception("Campo Descizione: la lunghezza eccede i 50 caratteri consentiti");
            }
            if ((this._XPathNavigator != null) && (this._XPathNavigator.Length > 500))
            {
                throw new System.Exception("Campo XPathNavigator: la lunghezza eccede i 500 caratteri consentiti");
            }
            if ((this._TipoCampo != null) && (this._TipoCampo.Length > 1))
            {
                throw new System.Exception("Campo TipoCampo: la lunghezza eccede i 1 caratteri consentiti");
            }
            if ((this._Separatore != null) && (this._Separatore.Length > 1))
            {
                throw new System.Exception("Campo Separatore: la lunghezza eccede i 1 caratteri consentiti");
            }
        }

        #endregion Data Functions


        #region Utils

        /// <summary>
        /// Returns the maximum length of a string column, or -1 for the integer columns and unknown
        /// names. For example, "Separatore" gives 1 and "LunghezzaCampo" gives -1. The comparison
        /// is exact and case-sensitive.
        /// </summary>
        public static int GetLength(string campo)
        {
            int result = -1;
            if (campo == "Descizione")
            {
                return 50;
            }
            else if (campo == "XPathNavigator")
            {
                return 500;
            }
            else if (campo == "TipoCampo")
            {
                return 1;
            }
            else if (campo == "Separatore")
            {
                return 1;
            }
            return result;
        }

        /// <summary>
        /// Selects rows whose TipoCampo equals "A" and whose Descizione contains "serie", in
        /// descending Descizione order. It returns null instead of an empty collection when nothing
        /// matches, so callers must check for null.
        /// </summary>
        public static FE_Campi_Import_Collection GetAllCollectionBySerie()
        {
            FE_Campi_Import_Query Qry = new FE_Campi_Import_Query();
            Qry.AddWhereUguale("TipoCampo", "A");
            Qry.AddWhereLike("Descizione", "%serie%");
            Qry.AddOrderByDesc("Descizione");
            FE_Campi_Import_Collection coll = Qry.GetCollection();
            if (coll.Count > 0)
                return coll;
            else
                return null;
        }


        #endregion Utils


        #region Columns Struct
        /// <summary>
        /// Column-name constants matching the names used by the reader mapping, the parameters and
        /// the query type map.
        /// </summary>
        public struct Columns
        {
            public const string FE_Codice_Campo = "FE_Codice_Campo";
            public const string Descizione = "Descizione";
            public const string XPathNavigator = "XPathNavigator";
            public const string TipoCampo = "TipoCampo";
            public const string LunghezzaCampo = "LunghezzaCampo";
            public const string Separatore = "Separatore";
            public const string IndiceSeparatore = "IndiceSeparatore";
        }

        #endregion

    }


    /// <summary>
    /// A list of entities that also carries the total row count read from the first row of a query.
    /// </summary>
    [System.Serializable()]
    public class FE_Campi_Import_Collection : System.Collections.Generic.List<DB.FE_Campi_Import>
    {
        #region Constructors
        public FE_Campi_Import_Collection()
            : base()
        {
        }

        #endregion

        #region PerPaginazione
        /// <summary>
        /// Set only by GetByDataReader from the totaleRigheQuery column; it stays 0 when that
        /// column is absent.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return this._totaleRighePerPaginazione; }
            set { this._totaleRighePerPaginazione = value; }
        }

        #endregion
    }


    public class FE_Campi_Import_Query : EntityQuery
    {
        #region Constructors
        public FE_Campi_Import_Query()
        {
            // The table is wrapped in a subquery aliased with its own name, so the filters and
            // ordering that EntityQuery adds can refer to it as FE_Campi_Import.
            this.select = "SELECT * FROM (SELECT * FROM FE_Campi_Import) AS FE_Campi_Import";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_Campi_Import) AS FE_Campi_Import";
            // Records the SqlDbType of each column, matching the types used in AddParameters, and
            // hands the map to the base query.
            EntityQuery_ColumnSqlDbType c = new EntityQuery_ColumnSqlDbType();
            c.Add("FE_Codice_Campo", System.Data.SqlDbType.Int);
            c.Add("Descizione", System.Data.SqlDbType.NVarChar);
            c.Add("XPathNavigator", System.Data.SqlDbType.NVarChar);
            c.Add("TipoCampo", System.Data.SqlDbType.NVarChar);
            c.Add("LunghezzaCampo", System.Data.SqlDbType.Int);
            c.Add("Separatore", System.Data.SqlDbType.NVarChar);
            c.Add("IndiceSeparatore", System.Data.SqlDbType.Int);
            this.ColumnCollectionSqldbtype = c;
        }
        #endregion

        #region Functions
        /// <summary>
        /// Runs the command built by the base query through GetByDataReader, so the rows come back
        /// as entities.
        /// </summary>
        public FE_Campi_Import_Collection GetCollection()
        {
            return FE_Campi_Import.GetByDataReader(this.GetSqlCommand());
        }

        /// <summary>
        /// When the paged command returns a totaleRigheQuery column, its first-row value ends up in
        /// TotaleRighePerPaginazione on the result.
        /// </summary>
        public FE_Campi_Import_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return FE_Campi_Import.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

        #endregion
    }
}
