/*
 * Maps rows of the tabvett table to tabvett objects and back. Reads go through GetByDataReader,
 * which opens its own connection, runs the command and turns each row into an object with
 * GetByReaderRow, marking it as not new. tabvett_Query builds filtered or paged commands and sends
 * them down the same reader path. Writes build parameterized commands from the fields: Save picks
 * insert or update by IsNew, and both first run Verifica, whose length limits are mirrored by
 * GetLength. Ordering text supplied by callers is checked by ControllaOrdinamento before it is
 * concatenated into SQL.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;
using System.Text.RegularExpressions;

namespace DB
{
    #region tabvett
    public class tabvett : EntityGeneric
    {
        #region Fields

        string _codditt;
        short? _tb_codvett;
        string _tb_desvett;
        string _tb_desvet2;
        string _tb_ntelef;
        string _tb_nfax;
        string _tb_vettemail;
        int? _tb_codforn;
        string _tb_iscralb;
        /// <summary>
        /// True after construction and false once loaded from a row; Save and GetSaveCommand use it
        /// to choose between insert and update.
        /// </summary>
        bool _IsNew;
        #endregion

        #region Properties

        /// <summary>
        /// Column names as constants; they match the literals used in GetByReaderRow, AddParameters
        /// and the query's column map.
        /// </summary>
        public struct Columns
        {
            public const string codditt = "codditt";
            public const string tb_codvett = "tb_codvett";
            public const string tb_desvett = "tb_desvett";
            public const string tb_desvet2 = "tb_desvet2";
            public const string tb_ntelef = "tb_ntelef";
            public const string tb_nfax = "tb_nfax";
            public const string tb_vettemail = "tb_vettemail";
            public const string tb_codforn = "tb_codforn";
            public const string tb_iscralb = "tb_iscralb";
        }


        public string codditt
        {
            get
            {
                return _codditt;
            }
            set
            {
                _codditt = value;
            }
        }

        public short? tb_codvett
        {
            get
            {
                return _tb_codvett;
            }
            set
            {
                _tb_codvett = value;
            }
        }

        public string tb_desvett
        {
            get
            {
                return _tb_desvett;
            }
            set
            {
                _tb_desvett = value;
            }
        }

        public string tb_desvet2
        {
            get
            {
                return _tb_desvet2;
            }
            set
            {
                _tb_desvet2 = value;
            }
        }

        public string tb_ntelef
        {
            get
            {
                return _tb_ntelef;
            }
            set
            {
                _tb_ntelef = value;
            }
        }

        public string tb_nfax
        {
            get
            {
                return _tb_nfax;
            }
            set
            {
                _tb_nfax = value;
            }
        }

        public string tb_vettemail
        {
            get
            {
                return _tb_vettemail;
            }
            set
            {
                _tb_vettemail = value;
            }
        }

        public int? tb_codforn
        {
            get
            {
                return _tb_codforn;
            }
            set
            {
                _tb_codforn = value;
            }
        }

        public string tb_iscralb
        {
            get
            {
                return _tb_iscralb;
            }
            set
            {
                _tb_iscralb = value;
            }
        }

        /// <summary>
        /// Gives tb_codvett as a plain short. An unset value boxes to null, and Convert.ToInt16
        /// turns that into 0; the catch also yields 0 if the conversion fails.
        /// </summary>
        public short NN_tb_codvett
        {
            get
            {
                try { return Convert.ToInt16(_tb_codvett); }
                catch { return 0; }
            }
        }

        /// <summary>
        /// Same approach for tb_codforn: a null supplier code reads as 0.
        /// </summary>
        public int NN_tb_codforn
        {
            get
            {
                try { return Convert.ToInt32(_tb_codforn); }
                catch { return 0; }
            }
        }

        public bool IsNew
        {
            get
            {
                return _IsNew;
            }
            set
            {
                _IsNew = value;
            }
        }
        #endregion

        #region Constructors

        /// <summary>
        /// Defaults for a fresh record are one-character codes "P", "C" and "M" in the three
        /// contact fields, supplier 0 and a single space in tb_iscralb. They fit the one-character
        /// limits in Verifica and are inserted as they are unless overwritten.
        /// </summary>
        public tabvett()
        {
            _IsNew = true;
            _tb_ntelef = "P";
            _tb_nfax = "C";
            _tb_vettemail = "M";
            _tb_codforn = 0;
            _tb_iscralb = " ";
        }
        #endregion

        #region Methods
        /// <summary>
        /// Builds one object from the reader's current row. A DBNull column is skipped, so the
        /// constructor default stays in place: a NULL tb_ntelef comes back as "P", not null. IsNew
        /// is cleared so that a later Save updates the row instead of inserting it.
        /// </summary>
        static tabvett GetByReaderRow(SqlDataReader rd)
        {
            tabvett obj = new tabvett();
            if (rd["codditt"] != DBNull.Value) { obj.codditt = Convert.ToString(rd["codditt"]); }
            if (rd["tb_codvett"] != DBNull.Value) { obj.tb_codvett = Convert.ToInt16(rd["tb_codvett"]); }
            if (rd["tb_desvett"] != DBNull.Value) { obj.tb_desvett = Convert.ToString(rd["tb_desvett"]); }
            if (rd["tb_desvet2"] != DBNull.Value) { obj.tb_desvet2 = Convert.ToString(rd["tb_desvet2"]); }
            if (rd["tb_ntelef"] != DBNull.Value) { obj.tb_ntelef = Convert.ToString(rd["tb_ntelef"]); }
            if (rd["tb_nfax"] != DBNull.Value) { obj.tb_nfax = Convert.ToString(rd["tb_nfax"]); }
            if (rd["tb_vettemail"] != DBNull.Value) { obj.tb_vettemail = Convert.ToString(rd["tb_vettemail"]); }
            if (rd["tb_codforn"] != DBNull.Value) { obj.tb_codforn = Convert.ToInt32(rd["tb_codforn"]); }
            if (rd["tb_iscralb"] != DBNull.Value) { obj.tb_iscralb = Convert.ToString(rd["tb_iscralb"]); }
            obj.IsNew = false;
            return obj;
        }

        /// <summary>
        /// Checks ORDER BY text that callers concatenate into SQL. Each comma-separated term must
        /// be a column name, optionally table-qualified or bracketed, followed by nothing or by
        /// ASC/DESC in any case. For example, "tb_desvett DESC, tabvett.codditt" passes, while
        /// "tb_desvett; DROP" has two parts whose second is not a direction, so it throws. Null or
        /// empty input is returned unchanged.
        /// </summary>
        static string ControllaOrdinamento(string ColsOrder)
        {
            if (string.IsNullOrEmpty(ColsOrder)) return ColsOrder;
            foreach (string termine in ColsOrder.Split(','))
            {
                // RemoveEmptyEntries lets several spaces separate the name from the direction. An
                // empty term, as in "a,,b", gives zero parts and fails the length test before
                // parti[0] is read, so it throws ArgumentException rather than an index error.
                string[] parti = termine.Trim().Split(new char[] { ' ' }, StringSplitOptions.RemoveEmptyEntries);
                bool valido = parti.Length == 1 ||
                    (parti.Length == 2 && (string.Equals(parti[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(parti[1], "DESC", StringComparison.OrdinalIgnoreCase)));
                // The pattern accepts an identifier or a [bracketed] identifier with at most one
                // dotted prefix: "[tabvett].[tb_codvett]" matches, while "a.b.c" and "1col" do
                // not.
                if (valido) valido = Regex.IsMatch(parti[0], @"^\[?[A-Za-z_][A-Za-z0-9_]*\]?(\.\[?[A-Za-z_][A-Za-z0-9_]*\]?)?$");
                if (!valido) throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
            }
            return ColsOrder;
        }

        /// <summary>
        /// Reads every row through the reader path with no ordering, so each item comes back with
        /// IsNew false.
        /// </summary>
        public static tabvett_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM tabvett "));
        }

        public static tabvett_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The ordering is checked first, so invalid text throws ArgumentException before any
            // connection is opened.
            return GetByDataReader(new SqlCommand("SELECT * FROM tabvett ORDER BY " + ControllaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            // Returns the same rows as a DataTable through TnetSql, with no entity mapping.
            return TnetSql.ExecuteReader("SELECT * FROM tabvett");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM tabvett ORDER BY " + ControllaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Opens a connection from TnetSql.ConnectionString and assigns it to cmd, replacing any
        /// connection cmd already had, then maps every row. Open runs before the try, so a failure
        /// to open propagates unwrapped. The finally block closes the reader and the connection on
        /// every path.
        /// </summary>
        public static tabvett_Collection GetByDataReader(SqlCommand cmd)
        {
            tabvett_Collection col = new tabvett_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();
            bool primo = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Only the first row is probed for totaleRigheQuery. If that column is absent
                    // or is not an int, the empty catch leaves TotaleRighePerPaginazione at 0.
                    if (primo)
                    {
                        primo = false;
                        try
                        {
                            col.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    col.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex)
            {
                // Both handlers rethrow a plain Exception with the same message and keep the
                // original as the inner exception, so callers see Exception rather than
                // SqlException.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (rd != null && rd.IsClosed == false) rd.Close();
                conn.Close(); conn.Dispose();
            }
            return col;
        }

        /// <summary>
        /// Finds a row by the composite key codditt plus tb_codvett through tabvett_Query. Returns
        /// the first match, or null when nothing matches.
        /// </summary>
        public static tabvett GetByPk(object par_codditt, object par_tb_codvett)
        {
            tabvett_Query Qy = new tabvett_Query();
            Qy.AddWhereUguale("codditt", par_codditt);
            Qy.AddWhereUguale("tb_codvett", par_tb_codvett);
            tabvett_Collection objTabCollection = Qy.GetCollection();
            if (objTabCollection.Count > 0) return objTabCollection[0];
            else return null;
        }

        /// <summary>
        /// Adds one typed parameter for each of the nine columns, sending DBNull for null strings
        /// and empty nullables. Insert and update share it. Update uses codditt and tb_codvett only
        /// in its WHERE clause, so it never changes the key columns.
        /// </summary>
        void AddParameters(SqlCommand cmd)
        {
            SqlParameter p;

            if (_codditt == null) p = new SqlParameter("@codditt", System.DBNull.Value);
            else p = new SqlParameter("@codditt", _codditt);
            p.SqlDbType = System.Data.SqlDbType.VarChar; cmd.Parameters.Add(p);

            if (_tb_codvett.HasValue == false) p = new SqlParameter("@tb_codvett", System.DBNull.Value);
            else p = new SqlParameter("@tb_codvett", _tb_codvett);
            p.SqlDbType = System.Data.SqlDbType.SmallInt; cmd.Parameters.Add(p);

            if (_tb_desvett == null) p = new SqlParameter("@tb_desvett", System.DBNull.Value);
            else p = new SqlParameter("@tb_desvett", _tb_desvett);
            p.SqlDbType = System.Data.SqlDbType.VarChar; cmd.Parameters.Add(p);

            if (_tb_desvet2 == null) p = new SqlParameter("@tb_desvet2", System.DBNull.Value);
            else p = new SqlParameter("@tb_desvet2", _tb_desvet2);
            p.SqlDbType = System.Data.SqlDbType.VarChar; cmd.Parameters.Add(p);

            if (_tb_ntelef == null) p = new SqlParameter("@tb_ntelef", System.DBNull.Value);
            else p = new SqlParameter("@tb_ntelef", _tb_ntelef);
            p.SqlDbType = System.Data.SqlDbType.VarChar; cmd.Parameters.Add(p);

            if (_tb_nfax == null) p = new SqlParameter("@tb_nfax", System.DBNull.Value);
            else p = new SqlParameter("@tb_nfax", _tb_nfax);
            p.SqlDbType = System.Data.SqlDbType.VarChar; cmd.Parameters.Add(p);

            if (_tb_vettemail == null) p = new SqlParameter("@tb_vettemail", System.DBNull.Value);
            else p = new SqlParameter("@tb_vettemail", _tb_vettemail);
            p.SqlDbType = System.Data.SqlDbType.VarChar; cmd.Parameters.Add(p);

            if (_tb_codforn.HasValue == false) p = new SqlParameter("@tb_codforn", System.DBNull.Value);
            else p = new SqlParameter("@tb_codforn", _tb_codforn);
            p.SqlDbType = System.Data.SqlDbType.Int; cmd.Parameters.Add(p);

            if (_tb_iscralb == null) p = new SqlParameter("@tb_iscralb", System.DBNull.Value);
            else p = new SqlParameter("@tb_iscralb", _tb_iscralb);
            p.SqlDbType = System.Data.SqlDbType.VarChar; cmd.Parameters.Add(p);

        }

        /// <summary>
        /// Verifica runs first, so an over-long field throws before any command exists. The command
        /// is returned without a connection.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);

            cmd.CommandText = "INSERT INTO tabvett(codditt, tb_codvett, tb_desvett, tb_desvet2, tb_ntelef, tb_nfax, tb_vettemail, tb_codforn, tb_iscralb) " +
               "VALUES (@codditt, @tb_codvett, @tb_desvett, @tb_desvet2, @tb_ntelef, @tb_nfax, @tb_vettemail, @tb_codforn, @tb_iscralb)";
            return cmd;
        }
        /// <summary>
        /// Returns the count from TnetSql.ExecuteNonQuery. IsNew stays true afterwards, so Save
        /// keeps choosing Insert until the flag is cleared.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// The key fields select the target row. Changing codditt or tb_codvett on a loaded object
        /// points the update at another row, or at none, which gives a count of 0.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);

            cmd.CommandText =
               "UPDATE tabvett SET " +
               "tb_desvett = @tb_desvett," +
               "tb_desvet2 = @tb_desvet2," +
               "tb_ntelef = @tb_ntelef," +
               "tb_nfax = @tb_nfax," +
               "tb_vettemail = @tb_vettemail," +
               "tb_codforn = @tb_codforn," +
               "tb_iscralb = @tb_iscralb "
               + " WHERE codditt = @codditt AND tb_codvett = @tb_codvett";

            return cmd;
        }
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Binds only the two key parameters and skips Verifica, so delete works even when other
        /// fields exceed their limits.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();

            SqlParameter p;

            if (_codditt == null) p = new SqlParameter("@codditt", System.DBNull.Value);
            else p = new SqlParameter("@codditt", _codditt);
            p.SqlDbType = System.Data.SqlDbType.VarChar; cmd.Parameters.Add(p);

            if (_tb_codvett.HasValue == false) p = new SqlParameter("@tb_codvett", System.DBNull.Value);
            else p = new SqlParameter("@tb_codvett", _tb_codvett);
            p.SqlDbType = System.Data.SqlDbType.SmallInt; cmd.Parameters.Add(p);

            cmd.CommandText = "DELETE tabvett WHERE codditt = @codditt AND tb_codvett = @tb_codvett";

            return cmd;
        }
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// The affected-row count is discarded; call Insert or Update directly to get it.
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
        /// Makes the same choice as Save but returns the command unexecuted for the caller to run.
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
        /// Enforces only maximum lengths. Null and empty strings pass, and the numeric fields are
        /// not checked. The limits repeat those in GetLength, so change both together.
        /// </summary>
        void Verifica()
        {

            if (!string.IsNullOrEmpty(_codditt) && _codditt.Length > 12)
            {
                throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_tb_desvett) && _tb_desvett.Length > 30)
            {
                throw new Exception("Campo tb_desvett: la lunghezza eccede i 30 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_tb_desvet2) && _tb_desvet2.Length > 30)
            {
                throw new Exception("Campo tb_desvet2: la lunghezza eccede i 30 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_tb_ntelef) && _tb_ntelef.Length > 1)
            {
                throw new Exception("Campo tb_ntelef: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_tb_nfax) && _tb_nfax.Length > 1)
            {
                throw new Exception("Campo tb_nfax: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_tb_vettemail) && _tb_vettemail.Length > 1)
            {
                throw new Exception("Campo tb_vettemail: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_tb_iscralb) && _tb_iscralb.Length > 12)
            {
                throw new Exception("Campo tb_iscralb: la lunghezza eccede i 12 caratteri consentiti");
            }

        }

        /// <summary>
        /// Returns the maximum length Verifica enforces for a string column. It returns -1 for
        /// unknown names and for tb_codvett and tb_codforn. The match is case-sensitive: "Codditt"
        /// gives -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "codditt")
            {
                return 12;
            }

            if (campo == "tb_desvett")
            {
                return 30;
            }

            if (campo == "tb_desvet2")
            {
                return 30;
            }

            if (campo == "tb_ntelef")
            {
                return 1;
            }

            if (campo == "tb_nfax")
            {
                return 1;
            }

            if (campo == "tb_vettemail")
            {
                return 1;
            }

            if (campo == "tb_iscralb")
            {
                return 12;
            }

            return -1;
        }
        /// <summary>
        /// Same key lookup, but run against the database that idDb selects.
        /// </summary>
        public static tabvett GetByPk(object par_codditt, object par_tb_codvett, string idDb)
        {
            tabvett_Query Qy = new tabvett_Query();
            Qy.AddWhereUguale("codditt", par_codditt);
            Qy.AddWhereUguale("tb_codvett", par_tb_codvett);
            tabvett_Collection objTabCollection = Qy.GetCollection(idDb);
            if (objTabCollection.Count > 0) return objTabCollection[0];
            else return null;
        }
        /// <summary>
        /// Identical to the other overload except that the connection string comes from
        /// TnetSql.GetScringaconnessioneDbAlternativo(idDb).
        /// </summary>
        public static tabvett_Collection GetByDataReader(SqlCommand cmd, string idDb)
        {
            tabvett_Collection col = new tabvett_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();
            bool primo = true;

            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (primo)
                    {
                        primo = false;
                        try
                        {
                            col.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    col.Add(GetByReaderRow(rd));
                }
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
                if (rd != null && rd.IsClosed == false) rd.Close();
                conn.Close(); conn.Dispose();
            }
            return col;
        }

        #endregion
    }
    #endregion

    #region tabvett_Collection
    /// <summary>
    /// A list of loaded rows that also carries the total row count taken from the first row of the
    /// result.
    /// </summary>
    [Serializable()]
    public class tabvett_Collection : List<tabvett>
    {
        /// <summary>
        /// Stays 0 unless the first row of the result has an int totaleRigheQuery column.
        /// </summary>
        int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }
    #endregion

    #region tabvett_Query
    /// <summary>
    /// Gives EntityQuery the base select text and each column's SqlDbType. Its methods run the
    /// commands from GetSqlCommand and GetSqlCommandPaged through tabvett.GetByDataReader, so
    /// results come back as tabvett objects.
    /// </summary>
    public class tabvett_Query : EntityQuery
    {
        public tabvett_Query()
        {
            select = "SELECT * FROM (SELECT * FROM tabvett) AS tabvett";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM tabvett) AS tabvett";

            // The per-column types match the SqlDbType values that AddParameters uses for the same
            // columns.
            EntityQuery_ColumnSqlDbType col = new EntityQuery_ColumnSqlDbType();
            col.Add("codditt", System.Data.SqlDbType.VarChar);
            col.Add("tb_codvett", System.Data.SqlDbType.SmallInt);
            col.Add("tb_desvett", System.Data.SqlDbType.VarChar);
            col.Add("tb_desvet2", System.Data.SqlDbType.VarChar);
            col.Add("tb_ntelef", System.Data.SqlDbType.VarChar);
            col.Add("tb_nfax", System.Data.SqlDbType.VarChar);
            col.Add("tb_vettemail", System.Data.SqlDbType.VarChar);
            col.Add("tb_codforn", System.Data.SqlDbType.Int);
            col.Add("tb_iscralb", System.Data.SqlDbType.VarChar);
            ColumnCollectionSqldbtype = col;
        }

        public tabvett_Collection GetCollection()
        {
            return tabvett.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// The paged command goes through the same reader path. Any totaleRigheQuery value in the
        /// first row fills TotaleRighePerPaginazione.
        /// </summary>
        public tabvett_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return tabvett.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }

        public tabvett_Collection GetCollection(string idDb)
        {
            return tabvett.GetByDataReader(GetSqlCommand(), idDb);
        }
    }
    #endregion
}
