/*
 * Maps rows of the AS_CampiCategorie table, which links a category and a category field code to a
 * document-type field code, to objects and back. Reads go through GetByDataReader, which opens its
 * own connection, turns each row into an entity via GetByReaderRow and fills the paging total on
 * the collection. The key lookups build an AS_CampiCategorie_Query and let it produce the command.
 * Writes build parameterized commands from the three nullable keys through AddParameters, and
 * IsNew decides whether Save inserts or updates. A separate helper finds which category fields
 * hold the validity start and end dates of a category's documents.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.Sql;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
    #region AS_CampiCategorie_Validation
    public class AS_CampiCategorie_Validation
    {
    }
    #endregion

    #region AS_CampiCategorie
    /// <summary>
    /// One row of AS_CampiCategorie; the three columns together form the key used by GetByPk, the
    /// update and the delete.
    /// </summary>
    public class AS_CampiCategorie : EntityGeneric
    {
        /// <summary>
        /// Column-name constants matching the literals used by the reader, the query column map and
        /// the SQL text; a renamed column has to change in all these places.
        /// </summary>
        public struct Columns
        {
            public const string CodCategoria = "CodCategoria";
            public const string CodCampoCategoria = "CodCampoCategoria";
            public const string CodCampoTipoDocumento = "CodCampoTipoDocumento";
        }

        #region Private Properties

        private Nullable<int> _CodCategoria;

        private Nullable<int> _CodCampoCategoria;

        private Nullable<int> _CodCampoTipoDocumento;

        /// <summary>
        /// True for an object not yet stored; Save and GetSaveCommand use it to pick INSERT or
        /// UPDATE.
        /// </summary>
        private bool _IsNew;

        #endregion Private Properties 

        #region Public   Properties

      public Nullable<int> CodCategoria
        {
            get { return _CodCategoria; }
            set {  _CodCategoria = value; }
        }

      public Nullable<int> CodCampoCategoria
        {
            get { return _CodCampoCategoria; }
            set {  _CodCampoCategoria = value; }
        }

      public Nullable<int> CodCampoTipoDocumento
        {
            get { return _CodCampoTipoDocumento; }
            set {  _CodCampoTipoDocumento = value; }
        }

        /// <summary>
        /// Non-nullable view of CodCategoria: a null key gives 0, since Convert.ToInt32 on a null
        /// object returns 0, so callers cannot tell a missing key from a stored 0.
        /// </summary>
        public int NN_CodCategoria
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodCategoria);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same null-to-0 conversion as NN_CodCategoria, for CodCampoCategoria.
        /// </summary>
        public int NN_CodCampoCategoria
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodCampoCategoria);
                }
                catch
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// Same null-to-0 conversion as NN_CodCategoria, for CodCampoTipoDocumento.
        /// </summary>
        public int NN_CodCampoTipoDocumento
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodCampoTipoDocumento);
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

        #endregion Public   Properties

        #region Public   Methods
        /// <summary>
        /// New objects start with IsNew true, so Save on them runs an INSERT until IsNew is
        /// cleared.
        /// </summary>
        public AS_CampiCategorie()
        {
            _IsNew = true;
        }

        #region GetByReader
        /// <summary>
        /// Builds one entity from the reader's current row, so the caller must already have called
        /// Read. A column holding DBNull leaves the matching property null rather than 0, and each
        /// column name must exist in the result set or the indexer throws.
        /// </summary>
        private static AS_CampiCategorie GetByReaderRow(SqlDataReader rd)
        {
            AS_CampiCategorie rec = new AS_CampiCategorie();

            if (rd["CodCategoria"] != System.DBNull.Value)
                rec.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);

            if (rd["CodCampoCategoria"] != System.DBNull.Value)
                rec.CodCampoCategoria = Convert.ToInt32(rd["CodCampoCategoria"]);

            if (rd["CodCampoTipoDocumento"] != System.DBNull.Value)
                rec.CodCampoTipoDocumento = Convert.ToInt32(rd["CodCampoTipoDocumento"]);


            // Rows read from the database are marked as existing, so Save on them goes to Update.
            rec.IsNew = false;
            return rec;
        }
        #endregion

        #region GetAll

        /// <summary>
        /// Unfiltered read of every row through GetByDataReader, with a new connection for each
        /// call.
        /// </summary>
        public static AS_CampiCategorie_Collection GetAllCollection()
       {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_CampiCategorie "));
       }

        /// <summary>
        /// ColsOrder is concatenated into the SQL text rather than passed as a parameter, so it is
        /// checked by CheckOrderColumns before use.
        /// </summary>
        public static AS_CampiCategorie_Collection GetAllCollection_Ord(string ColsOrder)
       {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_CampiCategorie ORDER BY " + CheckOrderColumns(ColsOrder) + " "));
       }

        /// <summary>
        /// Same query as GetAllCollection, but returns TnetSql's DataTable instead of entity
        /// objects, so no IsNew flags or NN_ conversions apply.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_CampiCategorie");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_CampiCategorie ORDER BY " + CheckOrderColumns(ColsOrder) + " ");
        }

        /// <summary>
        /// Lets null or empty input through unchanged. Any other text that does not match
        /// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, case-insensitively, is rejected with an
        /// ArgumentException naming ColsOrder.
        /// </summary>
        private static string CheckOrderColumns(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
                throw new ArgumentException("Invalid order columns.", "ColsOrder");
            return ColsOrder;
        }
       #endregion
        #endregion Public   Methods 

        #region Static Methods

        #region GetAll 

        /// <summary>
        /// Runs any SELECT command on a new connection built from TnetSql.ConnectionString and
        /// returns every row as an entity, in reader order. An empty result gives an empty
        /// collection, never null. Any Connection already set on the command is overwritten, and
        /// the reader and connection are closed here, so callers pass only the command.
        /// </summary>
        public static AS_CampiCategorie_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_CampiCategorie_Collection coll = new AS_CampiCategorie_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            // Only the first row is probed for totaleRigheQuery, a total that a paged query may
            // add to every row; later rows skip the lookup.
            Boolean leggi_totaleRigheQuery = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    //Totale righe x paginazione <inizio>
                    if (leggi_totaleRigheQuery)
                    {
                        leggi_totaleRigheQuery = false;
                        // A missing column or a value that is not exactly int throws on this cast
                        // and is swallowed, leaving TotaleRighePerPaginazione at 0; for example, a
                        // bigint total would also end at 0.
                        try
                        {
                            coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    //Totale righe x paginazione <fine>
                    coll.Add(GetByReaderRow(rd));
                }
            }            
            catch (SqlException sqlEx)
            {
                // SQL errors are rethrown as a plain Exception with the same message and the
                // original as InnerException, so a caller catching SqlException will not see it.
                // Catch Exception and inspect InnerException instead.
                throw new Exception(sqlEx.Message, sqlEx);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // Cleanup runs on success and on failure; the reader is closed before the
                // connection.
                if (rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();
            }

            return coll;
        }

        #endregion

        #region GetByPk

        /// <summary>
        /// Looks up one row by its full three-part key through AS_CampiCategorie_Query and returns
        /// the first match, or null when nothing matches.
        /// </summary>
        public static AS_CampiCategorie GetByPk(object par_CodCategoria, object par_CodCampoCategoria, object par_CodCampoTipoDocumento)
        {
            AS_CampiCategorie_Query myQuery = new AS_CampiCategorie_Query();
            myQuery.AddWhereUguale("CodCategoria", par_CodCategoria);
            myQuery.AddWhereUguale("CodCampoCategoria", par_CodCampoCategoria);
            myQuery.AddWhereUguale("CodCampoTipoDocumento", par_CodCampoTipoDocumento);
            AS_CampiCategorie_Collection list = myQuery.GetCollection();
            if (list.Count > 0)
            {
                return list[0];
            }
            else
            {
                return null;
            }
        }

        #endregion
        #endregion

        #region User Methods
        #region insert/amend/delete/save
        /// <summary>
        /// Adds the three key parameters, typed as Int, to the command. A key without a value is
        /// sent as DBNull, so the SQL sees NULL. Insert and update both rely on these exact
        /// parameter names.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
        SqlParameter parCodCategoria;
        if (!_CodCategoria.HasValue)
        {
            parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
        }
        else
            {
            parCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
        }
        parCodCategoria.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(parCodCategoria);

        SqlParameter parCodCampoCategoria;
        if (!_CodCampoCategoria.HasValue)
        {
            parCodCampoCategoria = new SqlParameter("@CodCampoCategoria", DBNull.Value);
        }
        else
            {
            parCodCampoCategoria = new SqlParameter("@CodCampoCategoria", _CodCampoCategoria);
        }
        parCodCampoCategoria.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(parCodCampoCategoria);

        SqlParameter parCodCampoTipoDocumento;
        if (!_CodCampoTipoDocumento.HasValue)
        {
            parCodCampoTipoDocumento = new SqlParameter("@CodCampoTipoDocumento", DBNull.Value);
        }
        else
            {
            parCodCampoTipoDocumento = new SqlParameter("@CodCampoTipoDocumento", _CodCampoTipoDocumento);
        }
        parCodCampoTipoDocumento.SqlDbType = SqlDbType.Int;
        cmd.Parameters.Add(parCodCampoTipoDocumento);
            }

        /// <summary>
        /// Builds but does not run the INSERT; Insert executes it through TnetSql.ExecuteNonQuery,
        /// and GetSaveCommand returns it for new objects.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO AS_CampiCategorie" +
            "(CodCategoria, CodCampoCategoria, CodCampoTipoDocumento)" +
            " VALUES " +
            "(@CodCategoria, @CodCampoCategoria, @CodCampoTipoDocumento)";
            return (cmd);
        }

        /// <summary>
        /// Returns the row count reported by TnetSql.ExecuteNonQuery; IsNew is left unchanged.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Builds the UPDATE keyed on all three columns, using the same parameters as the insert;
        /// Update runs it through TnetSql.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "UPDATE AS_CampiCategorie SET CodCategoria = @CodCategoria" +
             " WHERE CodCategoria = @CodCategoria AND CodCampoCategoria = @CodCampoCategoria AND CodCampoTipoDocumento = @CodCampoTipoDocumento";
            return (cmd);
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Builds the DELETE keyed on all three columns, with the same null-to-DBNull rules as
        /// AddParameters written out inline. A null key is compared as NULL, and under standard SQL
        /// equality that matches no row, so Delete then returns 0.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();

            SqlParameter parCodCategoria;
            if (!_CodCategoria.HasValue)
            {
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            else
            {
                parCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            }
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);

            SqlParameter parCodCampoCategoria;
            if (!_CodCampoCategoria.HasValue)
            {
                parCodCampoCategoria = new SqlParameter("@CodCampoCategoria", DBNull.Value);
            }
            else
            {
                parCodCampoCategoria = new SqlParameter("@CodCampoCategoria", _CodCampoCategoria);
            }
            parCodCampoCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCampoCategoria);

            SqlParameter parCodCampoTipoDocumento;
            if (!_CodCampoTipoDocumento.HasValue)
            {
                parCodCampoTipoDocumento = new SqlParameter("@CodCampoTipoDocumento", DBNull.Value);
            }
            else
            {
                parCodCampoTipoDocumento = new SqlParameter("@CodCampoTipoDocumento", _CodCampoTipoDocumento);
            }
            parCodCampoTipoDocumento.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCampoTipoDocumento);
            cmd.CommandText = "DELETE AS_CampiCategorie WHERE CodCategoria = @CodCategoria AND CodCampoCategoria = @CodCampoCategoria AND CodCampoTipoDocumento = @CodCampoTipoDocumento";
            return (cmd);
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Chooses INSERT for new objects and UPDATE for loaded ones; the affected-row count from
        /// either is discarded.
        /// </summary>
        public void Save()
        {
            if (IsNew)
                Insert();           
            else
                Update();
        }

        /// <summary>
        /// Makes the same choice as Save, but returns the command without running it.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        private void Verifica()
        {
        }
        #endregion

        #region GetOthers

        /// <summary>
        /// Filters on category and category-field code only, so several rows with different
        /// CodCampoTipoDocumento may match. The first row the reader returns is taken, or null if
        /// none match.
        /// </summary>
        public static AS_CampiCategorie GetByCategoriaNumCampo(object par_CodCategoria, object par_CodCampoCategoria)
        {
            AS_CampiCategorie_Query myQuery = new AS_CampiCategorie_Query();
            myQuery.AddWhereUguale("CodCategoria", par_CodCategoria);
            myQuery.AddWhereUguale("CodCampoCategoria", par_CodCampoCategoria);
            AS_CampiCategorie_Collection list = myQuery.GetCollection();
            if (list.Count > 0)
            {
                return list[0];
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns all rows of one category, or null instead of an empty collection when none
        /// match, so callers must check for null before iterating.
        /// </summary>
        public static AS_CampiCategorie_Collection GetByCategoria(object par_CodCategoria)
        {
            AS_CampiCategorie_Query myQuery = new AS_CampiCategorie_Query();
            myQuery.AddWhereUguale("CodCategoria", par_CodCategoria);
            AS_CampiCategorie_Collection list = myQuery.GetCollection();
            if (list.Count > 0)
            {
                return list;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Same null-on-empty rule as GetByCategoria, filtering on category and document-type field
        /// code.
        /// </summary>
        public static AS_CampiCategorie_Collection GetByCodiceCategoriaCodCampoTipoDocumento(object par_CodCategoria, object par_CodCampoTipoDocumento)
        {
            AS_CampiCategorie_Query myQuery = new AS_CampiCategorie_Query();
            myQuery.AddWhereUguale("CodCategoria", par_CodCategoria);
            myQuery.AddWhereUguale("CodCampoTipoDocumento", par_CodCampoTipoDocumento);
            AS_CampiCategorie_Collection list = myQuery.GetCollection();
            if (list.Count > 0)
            {
                return list;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// questa è la funzione con cui vado a cercare i campi dei documenti di una corrispondente categoria
        /// che corrisponde al campo del tipo di documento che contiene la data inizio validità del documento
        /// </summary>
        /// <param name="codCategoria">codice della categoria</param>
        /// <param name="codCampoCategoriaDataInizioValidita">codice del campo del documento della Categoria</param>
        /// <param name="codCampoCategoriaDataFineValidita">codice del campo del documento della Categoria</param>
        public static Boolean GetCodCampiCategoriaDateValiditaDocumenti(int codCategoria, ref int codCampoCategoriaDataInizioValidita, ref int codCampoCategoriaDataFineValidita)
        {
            // Both outputs start at -1, which stays as the not-found value. The method returns
            // true in every path, so callers read the result from the two ref values.
            codCampoCategoriaDataInizioValidita = -1;
            codCampoCategoriaDataFineValidita = -1;

            // Joins the category to its fields and to the body of its document type, matching on
            // the category's document type and on the field's document-type code. It keeps only
            // fields whose document-type field is flagged 'S' as validity start. Example: if
            // category 3's document type has field 7 flagged, and category 3 maps category field 2
            // to field 7, the result is 2.
            SqlCommand cmd1 = new SqlCommand("SELECT CC.CodCampoCategoria" +
            @"
            FROM AS_Categorie AS C JOIN AS_CampiCategorie AS CC
                    ON CC.CodCategoria = C.CodCategoria
                JOIN AS_TipiDocumento_Corpo AS TD
                    ON C.CodTipoDocumento = TD.CodTipoDocumento AND CC.CodCampoTipoDocumento = TD.CodCampo
            WHERE C.CodCategoria=@CodCategoria
                 AND TD.DataInizioValiditaDocumenti = 'S'");

            SqlParameter parCodCategoria = new SqlParameter("@CodCategoria", codCategoria);
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd1.Parameters.Add(parCodCategoria);

            DataTable dt = TnetSql.ExecuteReader(cmd1);
            // If several fields are flagged, only the first row returned is used, and no ORDER BY
            // fixes which one that is.
            if (dt != null && dt.Rows.Count > 0)
            {
                codCampoCategoriaDataInizioValidita = Convert.ToInt32(dt.Rows[0][0]);
            }

            // Same join as the first query, but keyed on the validity-end flag, so each date field
            // is resolved on its own.
            SqlCommand cmd2 = new SqlCommand("SELECT CC.CodCampoCategoria" +
            @"
            FROM AS_Categorie AS C JOIN AS_CampiCategorie AS CC
                    ON CC.CodCategoria = C.CodCategoria
                JOIN AS_TipiDocumento_Corpo AS TD
                    ON C.CodTipoDocumento = TD.CodTipoDocumento AND CC.CodCampoTipoDocumento = TD.CodCampo
            WHERE C.CodCategoria=@CodCategoria
                 AND TD.DataFineValiditaDocumenti = 'S'");

            SqlParameter parCodCategoria2 = new SqlParameter("@CodCategoria", codCategoria);
            parCodCategoria2.SqlDbType = SqlDbType.Int;
            cmd2.Parameters.Add(parCodCategoria2);

            DataTable dt2 = TnetSql.ExecuteReader(cmd2);
            if (dt2 != null && dt2.Rows.Count > 0)
            {
                codCampoCategoriaDataFineValidita = Convert.ToInt32(dt2.Rows[0][0]);
            }

            return true;
        }
        #endregion
        #endregion
    }
    #endregion

    #region AS_CampiCategorie_Collection
    /// <summary>
    /// Collection returned by the entity reads in this file. TotaleRighePerPaginazione holds the
    /// total row count a paged query reports for page navigation, and stays 0 otherwise.
    /// </summary>
    [Serializable]
    public class AS_CampiCategorie_Collection : List<AS_CampiCategorie>
    {
        #region Public Properties
        private int _totaleRighePerPaginazione = 0;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion
    }
    #endregion

    #region AS_CampiCategorie_Query
    /// <summary>
    /// Query builder for AS_CampiCategorie. Filtering and paging come from the inherited
    /// EntityQuery; this class supplies the base SELECT, the column types and the conversion to
    /// entities.
    /// </summary>
    public class AS_CampiCategorie_Query : EntityQuery
    {
        #region Constructors

        public AS_CampiCategorie_Query()
        {
            // Base SELECT text and a variant limited to one row, both wrapping the table as a
            // derived table under its own name.
            select = "SELECT * FROM (SELECT * FROM AS_CampiCategorie) AS AS_CampiCategorie";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_CampiCategorie) AS AS_CampiCategorie";
            // Declares each filterable column with its SqlDbType; every column name passed to
            // AddWhereUguale in this file is listed here.
            EntityQuery_ColumnSqlDbType columns = new EntityQuery_ColumnSqlDbType();
            columns.Add("CodCategoria", SqlDbType.Int);
            columns.Add("CodCampoCategoria", SqlDbType.Int);
            columns.Add("CodCampoTipoDocumento", SqlDbType.Int);
            ColumnCollectionSqldbtype = columns;
        }
        #endregion

        #region Methods

        #region GetCollection

        /// <summary>
        /// Runs the built command through AS_CampiCategorie.GetByDataReader, so a query with no
        /// matches yields an empty collection.
        /// </summary>
        public AS_CampiCategorie_Collection GetCollection()
        {
            return AS_CampiCategorie.GetByDataReader(GetSqlCommand());
        }

        #endregion

        #region GetCollectionPaged

        /// <summary>
        /// Paged variant: numPagina, dimPagina and ordineGriglia go to the inherited
        /// GetSqlCommandPaged. A totaleRigheQuery column, if that command returns one, ends up in
        /// TotaleRighePerPaginazione.
        /// </summary>
        public AS_CampiCategorie_Collection GetCollectionPaged(Int32? numPagina, int dimPagina, string ordineGriglia)
        {
            return AS_CampiCategorie.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

        #endregion

        #endregion

    }
    #endregion    
}
