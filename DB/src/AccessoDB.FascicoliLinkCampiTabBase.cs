/*
 * Maps rows of SQL Server tables to C# objects: for BUS_LinkCampiTabBaseCampiGestionale it reads,
 * inserts, updates and deletes rows keyed by AziendaBusiness, CodTabBase and CodCampoTabBase, and
 * for BUS_FascicoliAutomatici it only supplies a typed query and a result list. Reads go from a
 * query object or a raw SqlCommand into the entity's static GetByDataReader, which opens its own
 * connection, builds one entity per row with GetByReaderRow and takes a paging total from the
 * first row. Writes run the length checks in Verifica, bind every field as a typed parameter
 * through AddParameters and pass the command to TnetSql.ExecuteNonQuery. The IsNew flag, true
 * after construction and false after loading from a reader, decides whether Save and
 * GetSaveCommand insert or update.
 */
using System;
using System.Text.RegularExpressions;
using System.Web;
using System.Data;
using System.Data.SqlClient;
using Microsoft.VisualBasic;
using System.Collections.Generic;
using Utility;

//Oggetto Letto dalla tabella: BUS_FascicoliAutomatici
namespace DB
{
    #region "BUS_FascicoliAutomatici"
    /// <summary>
    /// List of BUS_FascicoliAutomatici results that also carries the total row count of the whole
    /// query, so a paged grid can show the full count while holding only one page.
    /// </summary>
    [System.SerializableAttribute()]
    public class BUS_FascicoliAutomatici_Collection : System.Collections.Generic.List<BUS_FascicoliAutomatici>
    {
        private int _totaleRighePerPaginazione;
        public BUS_FascicoliAutomatici_Collection()
            : base()
        {
        }

        /// <summary>
        /// Set by the reader from the first row's totaleRigheQuery column when that column exists;
        /// otherwise it stays 0.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    /// <summary>
    /// Query over BUS_FascicoliAutomatici whose results are built by
    /// BUS_FascicoliAutomatici.GetByDataReader; filters are added through the EntityQuery base
    /// before calling GetCollection or GetCollectionPaged.
    /// </summary>
    public class BUS_FascicoliAutomatici_Query : EntityQuery
    {
        public BUS_FascicoliAutomatici_Query()
        {
            // The table is wrapped in a derived table aliased with its own name, and selectTop1
            // does the same with TOP 1 inside.
            select = "SELECT * FROM (SELECT * FROM BUS_FascicoliAutomatici) AS BUS_FascicoliAutomatici";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_FascicoliAutomatici) AS BUS_FascicoliAutomatici";
            // Pairs each column name with its SqlDbType; the finished map is handed to the base
            // class through ColumnCollectionSqldbtype.
            EntityQuery_ColumnSqlDbType Columns_ = new EntityQuery_ColumnSqlDbType();
            Columns_.Add("CodFascicolo", System.Data.SqlDbType.Int);
            Columns_.Add("codditt", System.Data.SqlDbType.VarChar);
            Columns_.Add("tm_tipork", System.Data.SqlDbType.VarChar);
            Columns_.Add("tm_anno", System.Data.SqlDbType.SmallInt);
            Columns_.Add("tm_serie", System.Data.SqlDbType.VarChar);
            Columns_.Add("tm_numdoc", System.Data.SqlDbType.Int);
            Columns_.Add("AziendaBusiness", System.Data.SqlDbType.VarChar);
            Columns_.Add("ar_codart", System.Data.SqlDbType.VarChar);
            Columns_.Add("mo_tipork", System.Data.SqlDbType.VarChar);
            Columns_.Add("mo_anno", System.Data.SqlDbType.SmallInt);
            Columns_.Add("mo_serie", System.Data.SqlDbType.VarChar);
            Columns_.Add("mo_numord", System.Data.SqlDbType.Int);
            Columns_.Add("mo_riga", System.Data.SqlDbType.Int);
            Columns_.Add("mm_tipork", System.Data.SqlDbType.VarChar);
            Columns_.Add("mm_anno", System.Data.SqlDbType.SmallInt);
            Columns_.Add("mm_serie", System.Data.SqlDbType.VarChar);
            Columns_.Add("mm_numdoc", System.Data.SqlDbType.Int);
            Columns_.Add("mm_riga", System.Data.SqlDbType.Int);
            Columns_.Add("mo_vers", System.Data.SqlDbType.Int);
            Columns_.Add("td_tipork", System.Data.SqlDbType.VarChar);
            Columns_.Add("td_anno", System.Data.SqlDbType.SmallInt);
            Columns_.Add("td_serie", System.Data.SqlDbType.VarChar);
            Columns_.Add("td_numord", System.Data.SqlDbType.Int);
            Columns_.Add("an_conto", System.Data.SqlDbType.Int);
            Columns_.Add("pn_datreg", System.Data.SqlDbType.DateTime);
            Columns_.Add("pn_numreg", System.Data.SqlDbType.Int);
            Columns_.Add("td_numrda", System.Data.SqlDbType.Int);
            Columns_.Add("to_rdotipork", System.Data.SqlDbType.VarChar);
            Columns_.Add("to_rdoanno", System.Data.SqlDbType.SmallInt);
            Columns_.Add("to_rdoserie", System.Data.SqlDbType.VarChar);
            Columns_.Add("to_rdonum", System.Data.SqlDbType.Int);
            Columns_.Add("co_comme", System.Data.SqlDbType.Int);
            Columns_.Add("tb_codcage", System.Data.SqlDbType.SmallInt);
            Columns_.Add("td_numrda1", System.Data.SqlDbType.Int);
            Columns_.Add("to_rdotipork1", System.Data.SqlDbType.VarChar);
            Columns_.Add("to_rdoanno1", System.Data.SqlDbType.SmallInt);
            Columns_.Add("to_rdoserie1", System.Data.SqlDbType.VarChar);
            Columns_.Add("to_rdonum1", System.Data.SqlDbType.Int);
            Columns_.Add("co_comme1", System.Data.SqlDbType.Int);
            Columns_.Add("tb_codcage1", System.Data.SqlDbType.SmallInt);
            Columns_.Add("le_codlead", System.Data.SqlDbType.Int);
            Columns_.Add("op_codoppo", System.Data.SqlDbType.Int);
            ColumnCollectionSqldbtype = Columns_;  
        }
        /// <summary>
        /// Runs the base class command with the filters added so far and returns every matching
        /// row.
        /// </summary>
        public BUS_FascicoliAutomatici_Collection GetCollection()
        {
            return BUS_FascicoliAutomatici.GetByDataReader(GetSqlCommand());
        }
        /// <summary>
        /// Same as GetCollection but uses the base class paged command for page numPagina of size
        /// dimPagina, sorted by ordineGriglia.
        /// </summary>
        public BUS_FascicoliAutomatici_Collection GetCollectionPaged(Int32? numPagina, Int32 dimPagina, string ordineGriglia)
        {
            return BUS_FascicoliAutomatici.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
    #endregion
}
namespace DB
{
    #region "BUS_LinkCampiTabBaseCampiGestionale"
    /// <summary>
    /// Holds no members.
    /// </summary>
    public class BUS_LinkCampiTabBaseCampiGestionale_Validation
    {

    }
    /// <summary>
    /// One row of BUS_LinkCampiTabBaseCampiGestionale, which links a field (CodCampoTabBase) of a
    /// base table (CodTabBase) for one AziendaBusiness to a field name in CampoTabellaGestionale;
    /// the three codes together identify the row in UPDATE and DELETE.
    /// </summary>
    public class BUS_LinkCampiTabBaseCampiGestionale : EntityGeneric
    {
        /// <summary>
        /// Nullable backing fields; a null value is sent to the database as DBNull by
        /// AddParameters.
        /// </summary>
        private string _AziendaBusiness;
        private Int32? _CodTabBase;
        private Int32? _CodCampoTabBase;
        private string _DescrCampoTabBase;
        private string _CampoTabellaGestionale;

        /// <summary>
        /// True means Save inserts, false means Save updates.
        /// </summary>
        private bool _IsNew;

        public string AziendaBusiness
        {
            get { return _AziendaBusiness; }
            set { _AziendaBusiness = value; }
        }

        public Int32? CodTabBase
        {
            get { return _CodTabBase; }
            set { _CodTabBase = value; }
        }

        public Int32? CodCampoTabBase
        {
            get { return _CodCampoTabBase; }
            set { _CodCampoTabBase = value; }
        }

        public string DescrCampoTabBase
        {
            get { return _DescrCampoTabBase; }
            set { _DescrCampoTabBase = value; }
        }

        public string CampoTabellaGestionale
        {
            get { return _CampoTabellaGestionale; }
            set { _CampoTabellaGestionale = value; }
        }

        /// <summary>
        /// Non-nullable view of CodTabBase: Convert.ToInt32 turns a null into 0, so null gives 0
        /// and 7 gives 7.
        /// </summary>
        public Int32 NN_CodTabBase
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(_CodTabBase);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same rule as NN_CodTabBase, for CodCampoTabBase: null reads as 0.
        /// </summary>
        public Int32 NN_CodCampoTabBase
        {
            get
            {
                try
                {
                    return System.Convert.ToInt32(_CodCampoTabBase);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Set to false by GetByReaderRow; Save and Insert do not change it, so a caller that wants
        /// later saves of a new object to update must set it to false.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        //COSTRUTTORE
        public BUS_LinkCampiTabBaseCampiGestionale()
        {
            // A new object is treated as not yet stored, and the two descriptive strings start
            // empty rather than null, so they are written as '' unless set to null explicitly.
            _IsNew = true;
            _DescrCampoTabBase = "";
            _CampoTabellaGestionale = "";
        }

        /// <summary>
        /// Builds one entity from the reader's current row; each column is copied only when it is
        /// not DBNull, so a NULL column leaves the constructor default (null for codes and
        /// AziendaBusiness, "" for the two strings).
        /// </summary>
        private static BUS_LinkCampiTabBaseCampiGestionale GetByReaderRow(SqlDataReader rd)
        {
            BUS_LinkCampiTabBaseCampiGestionale ent = new BUS_LinkCampiTabBaseCampiGestionale();
            if (rd["AziendaBusiness"] != DBNull.Value)
            {
                ent.AziendaBusiness = System.Convert.ToString(rd["AziendaBusiness"]);
            }
            if (rd["CodTabBase"] != DBNull.Value)
            {
                ent.CodTabBase = System.Convert.ToInt32(rd["CodTabBase"]);
            }
            if (rd["CodCampoTabBase"] != DBNull.Value)
            {
                ent.CodCampoTabBase = System.Convert.ToInt32(rd["CodCampoTabBase"]);
            }
            if (rd["DescrCampoTabBase"] != DBNull.Value)
            {
                ent.DescrCampoTabBase = System.Convert.ToString(rd["DescrCampoTabBase"]);
            }
            if (rd["CampoTabellaGestionale"] != DBNull.Value)
            {
                ent.CampoTabellaGestionale = System.Convert.ToString(rd["CampoTabellaGestionale"]);
            }
            // Marks the object as loaded from the database so a later Save issues an UPDATE on the
            // same key.
            ent.IsNew = false;
            return ent;
        }

        /// <summary>
        /// Guards the text that is concatenated after ORDER BY: any non-null value that does not
        /// match the TnetSql.ORDINAMENTO_COLONNE_O_VUOTO pattern throws ArgumentException; null
        /// passes the check.
        /// </summary>
        private static void VerificaOrdinamento(string ColsOrder)
        {
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new System.ArgumentException("Ordinamento non valido", "ColsOrder");
            }
        }

        /// <summary>
        /// Returns every row of the table for all companies, unsorted.
        /// </summary>
        public static BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection()
        {
            return BUS_LinkCampiTabBaseCampiGestionale.GetByDataReader(new SqlCommand("SELECT * FROM BUS_LinkCampiTabBaseCampiGestionale "));
        }
        /// <summary>
        /// ColsOrder is checked first because it goes into the SQL text as is and cannot be a
        /// parameter.
        /// </summary>
        public static BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection_Ord(string ColsOrder)
        {
            VerificaOrdinamento(ColsOrder);
            return BUS_LinkCampiTabBaseCampiGestionale.GetByDataReader(new SqlCommand("SELECT * FROM BUS_LinkCampiTabBaseCampiGestionale ORDER BY " + ColsOrder + " "));
        }

        /// <summary>
        /// Same full read as GetAllCollection but returned as a DataTable from TnetSql instead of
        /// entity objects.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM BUS_LinkCampiTabBaseCampiGestionale");
        }
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            VerificaOrdinamento(ColsOrder);
            return TnetSql.ExecuteReader("SELECT * FROM BUS_LinkCampiTabBaseCampiGestionale ORDER BY " + ColsOrder + " ");
        }

        /// <summary>
        /// Runs any SELECT whose columns match this table and returns one entity per row; the
        /// command gets a fresh connection from TnetSql.ConnectionString, which is closed and
        /// disposed in the finally block whether or not the read succeeds.
        /// </summary>
        public static BUS_LinkCampiTabBaseCampiGestionale_Collection GetByDataReader(System.Data.SqlClient.SqlCommand cmd)
        {
            BUS_LinkCampiTabBaseCampiGestionale_Collection result = new BUS_LinkCampiTabBaseCampiGestionale_Collection();

            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            System.Data.SqlClient.SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();

            // Only the first row is inspected for the paging total, since the same total is
            // assumed on every row.
            bool primariga = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (primariga)
                    {
                        primariga = false;
                        // Non-paged queries have no totaleRigheQuery column; the failed lookup or
                        // cast is swallowed and the total stays 0. Example: first row carrying 250
                        // with 20 rows returned gives Count 20 and TotaleRighePerPaginazione 250.
                        try
                        {
                            result.TotaleRighePerPaginazione = ((int)rd["totaleRigheQuery"]);
                        }
                        catch { }
                    }
                    result.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlErr)
            {
                // Both SQL and other errors are rethrown as a plain Exception with the same
                // message and the original kept as InnerException.
                throw new System.Exception(sqlErr.Message, sqlErr);
            }
            catch (System.Exception err)
            {
                throw new System.Exception(err.Message, err);
            }
            finally
            {
                // The reader is closed before the connection; rd is still null if ExecuteReader
                // itself failed.
                if (rd != null && !rd.IsClosed) rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return result;
        }

        //GET BY PK
        public static BUS_LinkCampiTabBaseCampiGestionale GetByPk(object par_AziendaBusiness, object par_CodTabBase, object par_CodCampoTabBase)
        {
            // Filters on all three key columns by equality; if no row matches the method returns
            // null rather than throwing.
            BUS_LinkCampiTabBaseCampiGestionale_Query qry = new BUS_LinkCampiTabBaseCampiGestionale_Query();
            qry.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
            qry.AddWhereUguale("CodTabBase", par_CodTabBase);
            qry.AddWhereUguale("CodCampoTabBase", par_CodCampoTabBase);

            BUS_LinkCampiTabBaseCampiGestionale_Collection coll = qry.GetCollection();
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
        /// Adds all five fields as typed parameters, mapping null to DBNull.Value; the INSERT and
        /// UPDATE texts both refer to these names, so renaming a parameter here requires changing
        /// both statements.
        /// </summary>
        private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
        {
            System.Data.SqlClient.SqlParameter par_AziendaBusiness;
            if (_AziendaBusiness == null)
            {
                par_AziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", System.DBNull.Value);
            }
            else
            {
                par_AziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", _AziendaBusiness);
            }
            par_AziendaBusiness.SqlDbType = System.Data.SqlDbType.VarChar;
            System.Data.SqlClient.SqlParameter par_CodTabBase;
            if (_CodTabBase == null)
            {
                par_CodTabBase = new System.Data.SqlClient.SqlParameter("@CodTabBase", System.DBNull.Value);
            }
            else
            {
                par_CodTabBase = new System.Data.SqlClient.SqlParameter("@CodTabBase", _CodTabBase);
            }
            par_CodTabBase.SqlDbType = System.Data.SqlDbType.Int;
            System.Data.SqlClient.SqlParameter par_CodCampoTabBase;
            if (_CodCampoTabBase == null)
            {
                par_CodCampoTabBase = new System.Data.SqlClient.SqlParameter("@CodCampoTabBase", System.DBNull.Value);
            }
            else
            {
                par_CodCampoTabBase = new System.Data.SqlClient.SqlParameter("@CodCampoTabBase", _CodCampoTabBase);
            }
            par_CodCampoTabBase.SqlDbType = System.Data.SqlDbType.Int;
            System.Data.SqlClient.SqlParameter par_DescrCampoTabBase;
            if (_DescrCampoTabBase == null)
            {
                par_DescrCampoTabBase = new System.Data.SqlClient.SqlParameter("@DescrCampoTabBase", System.DBNull.Value);
            }
            else
            {
                par_DescrCampoTabBase = new System.Data.SqlClient.SqlParameter("@DescrCampoTabBase", _DescrCampoTabBase);
            }
            par_DescrCampoTabBase.SqlDbType = System.Data.SqlDbType.VarChar;
            System.Data.SqlClient.SqlParameter par_CampoTabellaGestionale;
            if (_CampoTabellaGestionale == null)
            {
                par_CampoTabellaGestionale = new System.Data.SqlClient.SqlParameter("@CampoTabellaGestionale", System.DBNull.Value);
            }
            else
            {
                par_CampoTabellaGestionale = new System.Data.SqlClient.SqlParameter("@CampoTabellaGestionale", _CampoTabellaGestionale);
            }
            par_CampoTabellaGestionale.SqlDbType = System.Data.SqlDbType.VarChar;
            // Parameters are added only after all five are built; order does not matter because
            // SqlClient binds them by name.
            cmd.Parameters.Add(par_AziendaBusiness);
            cmd.Parameters.Add(par_CodTabBase);
            cmd.Parameters.Add(par_CodCampoTabBase);
            cmd.Parameters.Add(par_DescrCampoTabBase);
            cmd.Parameters.Add(par_CampoTabellaGestionale);
        }

        /// <summary>
        /// Builds but does not run the INSERT; Verifica runs first, so an over-long field throws
        /// before any parameter is created.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetInsertCommand()
        {
            Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();

            AddParameters(cmd);

            string sqlCmd = "INSERT INTO "
            + "BUS_LinkCampiTabBaseCampiGestionale"
            + "(AziendaBusiness, CodTabBase, CodCampoTabBase, DescrCampoTabBase, CampoTabellaGestionale) VALUES "
            + "(@AziendaBusiness, @CodTabBase, @CodCampoTabBase, @DescrCampoTabBase, @CampoTabellaGestionale)";
            cmd.CommandText = sqlCmd;
            return cmd;

        }

        /// <summary>
        /// Returns the rows affected as reported by TnetSql.ExecuteNonQuery, normally 1 for a
        /// successful insert.
        /// </summary>
        public Int32 Insert()
        {
            System.Data.SqlClient.SqlCommand cmd = GetInsertCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// Updates only the two descriptive columns; the three key columns sit in the WHERE clause,
        /// so a key change cannot be saved this way and an unmatched key updates 0 rows without
        /// error.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetUpdateCommand()
        {
            Verifica();
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            AddParameters(cmd);
            string sqlCmd = "UPDATE BUS_LinkCampiTabBaseCampiGestionale"
            + " SET "
            + "DescrCampoTabBase = @DescrCampoTabBase,"
            + "CampoTabellaGestionale = @CampoTabellaGestionale"
            + " WHERE AziendaBusiness = @AziendaBusiness AND CodTabBase = @CodTabBase AND CodCampoTabBase = @CodCampoTabBase";

            cmd.CommandText = sqlCmd;
            return cmd;

        }

        /// <summary>
        /// Returns the affected row count, 0 when no row has this key.
        /// </summary>
        public Int32 Update()
        {
            System.Data.SqlClient.SqlCommand cmd = GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// Binds only the three key fields and skips Verifica, since no string is written.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetDeleteCommand()
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            System.Data.SqlClient.SqlParameter par_AziendaBusiness;
            if (_AziendaBusiness == null)
            {
                par_AziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", System.DBNull.Value);
            }
            else
            {
                par_AziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", _AziendaBusiness);
            }
            par_AziendaBusiness.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(par_AziendaBusiness);
            System.Data.SqlClient.SqlParameter par_CodTabBase;
            if (_CodTabBase == null)
            {
                par_CodTabBase = new System.Data.SqlClient.SqlParameter("@CodTabBase", System.DBNull.Value);
            }
            else
            {
                par_CodTabBase = new System.Data.SqlClient.SqlParameter("@CodTabBase", _CodTabBase);
            }
            par_CodTabBase.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par_CodTabBase);
            System.Data.SqlClient.SqlParameter par_CodCampoTabBase;
            if (_CodCampoTabBase == null)
            {
                par_CodCampoTabBase = new System.Data.SqlClient.SqlParameter("@CodCampoTabBase", System.DBNull.Value);
            }
            else
            {
                par_CodCampoTabBase = new System.Data.SqlClient.SqlParameter("@CodCampoTabBase", _CodCampoTabBase);
            }
            par_CodCampoTabBase.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par_CodCampoTabBase);
            string sqlCmd = "DELETE BUS_LinkCampiTabBaseCampiGestionale WHERE AziendaBusiness = @AziendaBusiness AND CodTabBase = @CodTabBase AND CodCampoTabBase = @CodCampoTabBase";

            cmd.CommandText = sqlCmd;
            return cmd;
        }

        /// <summary>
        /// Executes the single-row delete at once and returns the affected row count.
        /// </summary>
        public Int32 Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// The return value of Insert or Update is discarded, so the caller cannot see from here
        /// whether a row was changed.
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
        /// Same insert-or-update choice as Save, but returns the command unexecuted so the caller
        /// can run it.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetSaveCommand()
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
        /// Column names as string constants, matching the names read in GetByReaderRow and used in
        /// the query column map.
        /// </summary>
        public struct Columns
        {
            public const string AziendaBusiness = "AziendaBusiness";
            public const string CodTabBase = "CodTabBase";
            public const string CodCampoTabBase = "CodCampoTabBase";
            public const string DescrCampoTabBase = "DescrCampoTabBase";
            public const string CampoTabellaGestionale = "CampoTabellaGestionale";
        }

        /// <summary>
        /// Enforces a limit of 100 characters on the three string fields; null or empty values skip
        /// the check. A 100-character value passes and a 101-character one throws.
        /// </summary>
        private void Verifica()
        {
            if (!String.IsNullOrEmpty(_AziendaBusiness) && _AziendaBusiness.Length > 100)
            {
                throw new System.Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(_DescrCampoTabBase) && _DescrCampoTabBase.Length > 100)
            {
                throw new System.Exception("Campo DescrCampoTabBase: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(_CampoTabellaGestionale) && _CampoTabellaGestionale.Length > 100)
            {
                throw new System.Exception("Campo CampoTabellaGestionale: la lunghezza eccede i 100 caratteri consentiti");
            }
        }

        /// <summary>
        /// Static delete by CodTabBase alone: the filter has no AziendaBusiness, so it removes the
        /// rows of that base table for every company.
        /// </summary>
        public static System.Data.SqlClient.SqlCommand GetDeleteCommand(int _TabBase)
        {
            System.Data.SqlClient.SqlCommand cmd_ = new System.Data.SqlClient.SqlCommand();
            System.Data.SqlClient.SqlParameter par_CodTabBase = new System.Data.SqlClient.SqlParameter("@CodTabBase", _TabBase);
            par_CodTabBase.SqlDbType = System.Data.SqlDbType.Int;
            cmd_.Parameters.Add(par_CodTabBase);
            string sqlCmd = "DELETE BUS_LinkCampiTabBaseCampiGestionale WHERE  CodTabBase = @CodTabBase ";
            cmd_.CommandText = sqlCmd;
            return cmd_;
        }

        /// <summary>
        /// Builds an UPDATE that copies CampiTabella.Nome into DescrCampoTabBase for one company
        /// and base table, matching CodTabBase to CodTabella and CodCampoTabBase to CodCampo.
        /// </summary>
        public static System.Data.SqlClient.SqlCommand GetUpdateDescrizioneCommand(string AziendaBusiness, Int32? CodTabBase)
        {
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            System.Data.SqlClient.SqlParameter par_AziendaBusiness;
            if (AziendaBusiness == null)
            {
                par_AziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", System.DBNull.Value);
            }
            else
            {
                par_AziendaBusiness = new System.Data.SqlClient.SqlParameter("@AziendaBusiness", AziendaBusiness);
            }
            par_AziendaBusiness.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(par_AziendaBusiness);
            System.Data.SqlClient.SqlParameter par_CodTabBase;
            if (CodTabBase == null)
            {
                par_CodTabBase = new System.Data.SqlClient.SqlParameter("@CodTabBase", System.DBNull.Value);
            }
            else
            {
                par_CodTabBase = new System.Data.SqlClient.SqlParameter("@CodTabBase", CodTabBase);
            }
            par_CodTabBase.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(par_CodTabBase);
            // The inner JOIN means link rows with no matching CampiTabella field keep their
            // current description.
            string sqlCmd = "" +
            "UPDATE L " +
            "SET L.DescrCampoTabBase=C.Nome " +
            "FROM BUS_LinkCampiTabBaseCampiGestionale L " +
            "JOIN CampiTabella C ON L.CodTabBase=C.CodTabella AND L.CodCampoTabBase=C.CodCampo " +
            "WHERE L.AziendaBusiness = @AziendaBusiness  AND L.CodTabBase=@CodTabBase";
            cmd.CommandText = sqlCmd;
            return cmd;
        }

        /// <summary>
        /// Any exception from the update is caught and reported only as false; true means the
        /// statement ran, even if it changed no rows.
        /// </summary>
        public static bool UpdateDescrizione(string AziendaBusiness, int CodTabBase)
        {
            try
            {
                TnetSql.ExecuteNonQuery(GetUpdateDescrizioneCommand(AziendaBusiness, CodTabBase));
                return true;
            }
            catch (System.Exception)
            {
                return false;
            }

        }

        /// <summary>
        /// Returns all links of one base table for one company, with filters added through the
        /// query object's equality helper.
        /// </summary>
        public static BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection(string AziendaBusiness, int CodTabBase)
        {
            BUS_LinkCampiTabBaseCampiGestionale_Query q = new BUS_LinkCampiTabBaseCampiGestionale_Query();
            q.AddWhereUguale("AziendaBusiness", AziendaBusiness);
            q.AddWhereUguale("CodTabBase", CodTabBase);

            return q.GetCollection();
        }

        /// <summary>
        /// Returns all links of one company across every base table.
        /// </summary>
        public static BUS_LinkCampiTabBaseCampiGestionale_Collection GetAllCollection(string AziendaBusiness)
        {
            BUS_LinkCampiTabBaseCampiGestionale_Query q = new BUS_LinkCampiTabBaseCampiGestionale_Query();
            q.AddWhereUguale("AziendaBusiness", AziendaBusiness);
            return q.GetCollection();
        }
    }

    /// <summary>
    /// List of link entities plus the total row count read from a paged query; see GetByDataReader
    /// for how that total is filled.
    /// </summary>
    [System.SerializableAttribute()]
    public class BUS_LinkCampiTabBaseCampiGestionale_Collection : System.Collections.Generic.List<BUS_LinkCampiTabBaseCampiGestionale>
    {
        private int _totaleRighePerPaginazione;
        public BUS_LinkCampiTabBaseCampiGestionale_Collection()
            : base()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    /// <summary>
    /// Query over BUS_LinkCampiTabBaseCampiGestionale whose rows are turned into entities by
    /// GetByDataReader; GetByPk and the filtered GetAllCollection overloads build their reads with
    /// it.
    /// </summary>
    public class BUS_LinkCampiTabBaseCampiGestionale_Query : EntityQuery
    {
        public BUS_LinkCampiTabBaseCampiGestionale_Query()
        {
            // The table is wrapped in a derived table aliased with its own name, the same form as
            // the BUS_FascicoliAutomatici query.
            select = "SELECT * FROM (SELECT * FROM BUS_LinkCampiTabBaseCampiGestionale) AS BUS_LinkCampiTabBaseCampiGestionale";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM BUS_LinkCampiTabBaseCampiGestionale) AS BUS_LinkCampiTabBaseCampiGestionale";
            EntityQuery_ColumnSqlDbType Columns_ = new EntityQuery_ColumnSqlDbType();
            Columns_.Add("AziendaBusiness", System.Data.SqlDbType.VarChar);
            Columns_.Add("CodTabBase", System.Data.SqlDbType.Int);
            Columns_.Add("CodCampoTabBase", System.Data.SqlDbType.Int);
            Columns_.Add("DescrCampoTabBase", System.Data.SqlDbType.VarChar);
            Columns_.Add("CampoTabellaGestionale", System.Data.SqlDbType.VarChar);
            ColumnCollectionSqldbtype = Columns_;  
        }
        /// <summary>
        /// Runs the filtered command from the base class and returns every matching row, with
        /// TotaleRighePerPaginazione left at 0.
        /// </summary>
        public BUS_LinkCampiTabBaseCampiGestionale_Collection GetCollection()
        {
            return BUS_LinkCampiTabBaseCampiGestionale.GetByDataReader(GetSqlCommand());
        }
        /// <summary>
        /// Paged variant; the total row count is read from the first row's totaleRigheQuery column
        /// if present.
        /// </summary>
        public BUS_LinkCampiTabBaseCampiGestionale_Collection GetCollectionPaged(Int32? numPagina, Int32 dimPagina, string ordineGriglia)
        {
            return BUS_LinkCampiTabBaseCampiGestionale.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
    #endregion
}
namespace DB
{
    #region "BUS_LinkOggettiCategorie"
    /// <summary>
    /// Holds no members.
    /// </summary>
    public class BUS_LinkOggettiCategorie_Validation
    {

    }
    #endregion
}
