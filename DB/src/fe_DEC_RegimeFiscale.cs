/*
 * Maps the FE_DEC_RegimeFiscale table, a code and description pair, to objects and back. Reads go
 * through GetByDataReader, which runs a command on a fresh connection and turns each row into an
 * entity marked as not new. GetByPk and the query class build their commands elsewhere but fill
 * the results through that same method. Writes build a parameterized command through
 * AddParameters, with Verifica enforcing the column lengths first, and run it through
 * TnetSql.ExecuteNonQuery. The IsNew flag, true for constructed objects and false for loaded ones,
 * decides whether Save inserts or updates.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public class FE_DEC_RegimeFiscale_Validation
    {
        public FE_DEC_RegimeFiscale_Validation()
        {
        }
    }

    public class FE_DEC_RegimeFiscale : EntityGeneric
    {
        private string _Codice;
        private string _Descrizione;
        /// <summary>
        /// True for objects made with the constructor and false for objects built from a reader
        /// row; Save and GetSaveCommand read it to choose between insert and update.
        /// </summary>
        private bool _IsNew;
        public string Codice
        {
            get
            {
                return this._Codice;
            }
            set
            {
                this._Codice = value;
            }
        }
        public string Descrizione
        {
            get
            {
                return this._Descrizione;
            }
            set
            {
                this._Descrizione = value;
            }
        }
        public bool IsNew
        {
            get
            {
                return this._IsNew;
            }
            set
            {
                this._IsNew = value;
            }
        }

        public FE_DEC_RegimeFiscale()
        {
            this._IsNew = true;
        }

        /// <summary>
        /// Builds one entity from the reader's current row. A NULL column leaves the matching
        /// property null, and the result is marked not new so that a later Save updates instead of
        /// inserting.
        /// </summary>
        private static FE_DEC_RegimeFiscale GetByReaderRow(SqlDataReader rd)
        {
            FE_DEC_RegimeFiscale fE_DEC_RegimeFiscale = new FE_DEC_RegimeFiscale();
            if (rd["Codice"] != DBNull.Value)
            {
                fE_DEC_RegimeFiscale.Codice = Convert.ToString(rd["Codice"]);
            }
            if (rd["Descrizione"] != DBNull.Value)
            {
                fE_DEC_RegimeFiscale.Descrizione = Convert.ToString(rd["Descrizione"]);
            }
            fE_DEC_RegimeFiscale.IsNew = false;
            return fE_DEC_RegimeFiscale;
        }

        /// <summary>
        /// The ordering text is concatenated into SQL, so each character must be a letter, digit,
        /// underscore, space, comma, period or square bracket. For example "Descrizione DESC,
        /// Codice" passes, while "Codice;" throws ArgumentException. Null or empty input is
        /// returned unchanged.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder))
            {
                foreach (char ch in ColsOrder)
                {
                    if (!char.IsLetterOrDigit(ch) && ch != '_' && ch != ' ' && ch != ',' && ch != '.' && ch != '[' && ch != ']')
                    {
                        throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                    }
                }
            }
            return ColsOrder;
        }

        public static FE_DEC_RegimeFiscale_Collection GetAllCollection()
        {
            return FE_DEC_RegimeFiscale.GetByDataReader(new SqlCommand("SELECT * FROM FE_DEC_RegimeFiscale "));
        }

        public static FE_DEC_RegimeFiscale_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return FE_DEC_RegimeFiscale.GetByDataReader(new SqlCommand("SELECT * FROM FE_DEC_RegimeFiscale ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_DEC_RegimeFiscale");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM FE_DEC_RegimeFiscale ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Runs cmd on a new connection owned by this method and returns every row as an entity; an
        /// empty result gives an empty collection. As a side effect, the caller's command is bound
        /// to that connection.
        /// </summary>
        public static FE_DEC_RegimeFiscale_Collection GetByDataReader(SqlCommand cmd)
        {
            FE_DEC_RegimeFiscale_Collection fE_DEC_RegimeFiscale_Collection = new FE_DEC_RegimeFiscale_Collection();
            SqlConnection sqlConnection = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader sqlDataReader = null;
            cmd.Connection = sqlConnection;
            sqlConnection.Open();
            // Only the first row is probed for the totaleRigheQuery column. When the column is
            // missing or not an int, the empty catch swallows the error and the total stays 0.
            bool flag = true;
            try
            {
                sqlDataReader = cmd.ExecuteReader();
                while (sqlDataReader.Read())
                {
                    if (flag)
                    {
                        flag = false;
                        try
                        {
                            fE_DEC_RegimeFiscale_Collection.TotaleRighePerPaginazione = (int)sqlDataReader["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    fE_DEC_RegimeFiscale_Collection.Add(FE_DEC_RegimeFiscale.GetByReaderRow(sqlDataReader));
                }
            }
            catch (SqlException ex)
            {
                // Errors raised while reading are rethrown as a plain Exception with the same
                // message and the original as the inner exception. A failure in Open above happens
                // before the try and is not wrapped.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex2)
            {
                throw new Exception(ex2.Message, ex2);
            }
            finally
            {
                // The reader is closed before the connection, and both are released whether or not
                // the read succeeded.
                if (sqlDataReader != null && !sqlDataReader.IsClosed)
                {
                    sqlDataReader.Close();
                }
                sqlConnection.Close();
                sqlConnection.Dispose();
            }
            return fE_DEC_RegimeFiscale_Collection;
        }

        /// <summary>
        /// Filters the query by equality on Codice and returns the first match, or null when no row
        /// matches.
        /// </summary>
        public static FE_DEC_RegimeFiscale GetByPk(object par_Codice)
        {
            FE_DEC_RegimeFiscale_Query fE_DEC_RegimeFiscale_Query = new FE_DEC_RegimeFiscale_Query();
            fE_DEC_RegimeFiscale_Query.AddWhereUguale("Codice", par_Codice);
            FE_DEC_RegimeFiscale_Collection collection = fE_DEC_RegimeFiscale_Query.GetCollection();
            if (collection.Count > 0)
            {
                return collection[0];
            }
            return null;
        }

        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter sqlParameter;
            if (this._Codice == null)
            {
                sqlParameter = new SqlParameter("@Codice", DBNull.Value);
            }
            else
            {
                sqlParameter = new SqlParameter("@Codice", this._Codice);
            }
            sqlParameter.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(sqlParameter);
            SqlParameter sqlParameter2;
            if (this._Descrizione == null)
            {
                sqlParameter2 = new SqlParameter("@Descrizione", DBNull.Value);
            }
            else
            {
                sqlParameter2 = new SqlParameter("@Descrizione", this._Descrizione);
            }
            sqlParameter2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(sqlParameter2);
        }

        /// <summary>
        /// Validates the lengths first, so an over-long field throws before any command exists. The
        /// returned command has no connection; Insert runs it through TnetSql.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            this.Verifica();
            SqlCommand sqlCommand = new SqlCommand();
            this.AddParameters(sqlCommand);
            sqlCommand.CommandText = "INSERT INTO FE_DEC_RegimeFiscale(Codice, Descrizione) VALUES (@Codice, @Descrizione)";
            return sqlCommand;
        }

        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        public SqlCommand GetUpdateCommand()
        {
            this.Verifica();
            SqlCommand sqlCommand = new SqlCommand();
            this.AddParameters(sqlCommand);
            sqlCommand.CommandText = "UPDATE FE_DEC_RegimeFiscale SET Descrizione = @Descrizione WHERE Codice = @Codice";
            return sqlCommand;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        public SqlCommand GetDeleteCommand()
        {
            SqlCommand sqlCommand = new SqlCommand();
            SqlParameter sqlParameter;
            if (this._Codice == null)
            {
                sqlParameter = new SqlParameter("@Codice", DBNull.Value);
            }
            else
            {
                sqlParameter = new SqlParameter("@Codice", this._Codice);
            }
            sqlParameter.SqlDbType = SqlDbType.VarChar;
            sqlCommand.Parameters.Add(sqlParameter);
            sqlCommand.CommandText = "DELETE FE_DEC_RegimeFiscale WHERE Codice = @Codice";
            return sqlCommand;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Chooses insert or update from IsNew and discards the affected-row count that Insert and
        /// Update return.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
            {
                this.Insert();
                return;
            }
            this.Update();
        }

        public SqlCommand GetSaveCommand()
        {
            if (this.IsNew)
            {
                return this.GetInsertCommand();
            }
            return this.GetUpdateCommand();
        }

        /// <summary>
        /// The limits are 1 character for Codice and 500 for Descrizione, and null or empty values
        /// skip the check. For example, Codice "AB" has length 2 and throws.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(this._Codice) && this._Codice.Length > 1)
            {
                throw new Exception("Campo Codice: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._Descrizione) && this._Descrizione.Length > 500)
            {
                throw new Exception("Campo Descrizione: la lunghezza eccede i 500 caratteri consentiti");
            }
        }

        /// <summary>
        /// Returns the same limits Verifica enforces for an exact, case-sensitive column name, and
        /// -1 for any other name.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Codice")
            {
                return 1;
            }
            if (campo == "Descrizione")
            {
                return 500;
            }
            return -1;
        }

        /// <summary>
        /// Column names as constants, matching the names read in GetByReaderRow.
        /// </summary>
        public struct Columns
        {
            public const string Codice = "Codice";
            public const string Descrizione = "Descrizione";
        }
    }

    [Serializable]
    public class FE_DEC_RegimeFiscale_Collection : System.Collections.Generic.List<FE_DEC_RegimeFiscale>
    {
        private int _totaleRighePerPaginazione;

        public FE_DEC_RegimeFiscale_Collection()
        {
        }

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

    public class FE_DEC_RegimeFiscale_Query : EntityQuery
    {
        public FE_DEC_RegimeFiscale_Query()
        {
            // The select text wraps the table in a subquery aliased with the table's own name;
            // selectTop1 limits that subquery to one row.
            this.select = "SELECT * FROM (SELECT * FROM FE_DEC_RegimeFiscale) AS FE_DEC_RegimeFiscale";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM FE_DEC_RegimeFiscale) AS FE_DEC_RegimeFiscale";
            EntityQuery_ColumnSqlDbType entityQuery_ColumnSqlDbType = new EntityQuery_ColumnSqlDbType();
            entityQuery_ColumnSqlDbType.Add("Codice", SqlDbType.VarChar);
            entityQuery_ColumnSqlDbType.Add("Descrizione", SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = entityQuery_ColumnSqlDbType;
        }

        public FE_DEC_RegimeFiscale_Collection GetCollection()
        {
            return FE_DEC_RegimeFiscale.GetByDataReader(this.GetSqlCommand());
        }

        public FE_DEC_RegimeFiscale_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return FE_DEC_RegimeFiscale.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
}
