/*
 * Maps the RecentPerUtente table (rows of Codice, Valore and Utente) to objects and back. Reads
 * run through GetByDataReader, which opens its own connection and maps each row with
 * GetByReaderRow. Ordered reads validate their ORDER BY text with VerificaOrdinamento, and
 * RecentPerUtente_Query builds filtered or paged commands ending in the same reader. Writes check
 * string lengths, bind the fields as parameters and go to TnetSql.ExecuteNonQuery. IsNew picks
 * insert or update in Save, which clears it after an insert, and a static GetDeleteCommand builds
 * a delete by Utente instead of by key.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;

namespace DB
{
    /// <summary>
    /// Has no members beyond an empty constructor.
    /// </summary>
    public class RecentPerUtente_Validation
    {
        public RecentPerUtente_Validation()
        {
        }
    }

    /// <summary>
    /// One table row; Codice is the column that GetByPk filters on and that Update and the instance
    /// Delete use in WHERE.
    /// </summary>
    public class RecentPerUtente : EntityGeneric
    {
        // Attributi
        private int? _Codice;
        private string _Valore;
        private string _Utente;
        /// <summary>
        /// Set to true by the constructor, cleared by GetByReaderRow and by Save after an insert.
        /// </summary>
        private bool _IsNew;


        /// <summary>
        /// Column name constants, shared by query filters and the column type map so both name the
        /// columns the reader reads.
        /// </summary>
        public struct Columns
        {
            public const string Codice = "Codice";
            public const string Valore = "Valore";
            public const string Utente = "Utente";

        }

        #region Proprietà

        public int? Codice
        {
            get { return _Codice; }
            set
            {
               _Codice = value;
            }
        }
        public string Valore
        {
            get
            {
                return _Valore;
            }
            set
            {
               _Valore = value;
            }
        }
        public string Utente
        {
            get
            {
                return _Utente;
            }
            set
            {
               _Utente = value;
            }
        }

        /// <summary>
        /// Codice with null read as 0: Convert.ToInt32 on the boxed nullable returns 0 for null, so
        /// null gives 0 and 12 gives 12.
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

        #region Costruttori

        public RecentPerUtente()
        {
            _IsNew = true;
        }
        #endregion

        #region Popolamento

        /// <summary>
        /// Fills an entity from the current reader row, leaving a property null when its column is
        /// DBNull. It marks the entity as not new, since the row already exists, so Save on it
        /// issues an Update.
        /// </summary>
        private static RecentPerUtente GetByReaderRow(SqlDataReader rd)
        {
            RecentPerUtente d = new RecentPerUtente();
            if (rd["Codice"] != DBNull.Value)
            d.Codice = Convert.ToInt32(rd["Codice"]);
            if (rd["Valore"] != DBNull.Value)
            d.Valore = Convert.ToString(rd["Valore"]);
            if (rd["Utente"] != DBNull.Value)
            d.Utente = Convert.ToString(rd["Utente"]);
            d.IsNew = false;
            return d;

        }

        /// <summary>
        /// Returns the ordering text unchanged if it is null or matches
        /// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO ignoring case; any other text throws
        /// ArgumentException before a query is built.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido");
            }
            return ColsOrder;
        }

        public static RecentPerUtente_Collection GetAllCollection()
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = "SELECT * FROM RecentPerUtente ";
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// The ordering text is concatenated straight into the SQL, so it is checked by
        /// VerificaOrdinamento first.
        /// </summary>
        public static RecentPerUtente_Collection GetAllCollection_Ord(string ColsOrder)
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = "SELECT * FROM RecentPerUtente ORDER BY " + VerificaOrdinamento(ColsOrder) +" ";
            return GetByDataReader(cmd);
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM RecentPerUtente");
        }

        /// <summary>
        /// DataTable form of the ordered read, using the same ordering check.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM RecentPerUtente ORDER BY " + VerificaOrdinamento(ColsOrder) +" ");
        }

        /// <summary>
        /// Common reader for all collection queries: sets a new connection on the caller's command,
        /// opens it, and adds one entity per row. A failure in Open happens outside the try and
        /// propagates unwrapped. Any error while executing or reading is rethrown as Exception with
        /// the original inside, and the finally block always closes the reader and the connection.
        /// </summary>
        public static RecentPerUtente_Collection GetByDataReader(SqlCommand cmd)
        {
            RecentPerUtente_Collection l = new RecentPerUtente_Collection();
            SqlDataReader rd = null;
            SqlConnection cn=new SqlConnection(TnetSql.ConnectionString);
            cmd.Connection = cn;
            cn.Open();
            bool first = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // The paging total is read only once, from the first row.
                    if (first == true)
                    {
                        first = false;
                        // If the row has no int column named totaleRigheQuery the error is ignored
                        // and TotaleRighePerPaginazione stays 0; it also stays 0 when the query
                        // returns no rows.
                        try
                        {
                            l.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }

                    }
                    l.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException err)
            {
                throw new Exception(err.Message, err);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                cn.Close();
                cn.Dispose();
            }
            return l;

        }

        /// <summary>
        /// Filters on Codice equal to par_Codice and returns the first entity found, or null for an
        /// empty result.
        /// </summary>
        public static RecentPerUtente GetByPk(object par_Codice)
        {
            RecentPerUtente_Query qry = new RecentPerUtente_Query();
            qry.AddWhereUguale(RecentPerUtente.Columns.Codice, par_Codice);
            RecentPerUtente_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
        #endregion

        #region Insert Update Delete
        /// <summary>
        /// Adds the three parameters shared by insert and update. A null field is bound as DBNull
        /// and stored as NULL. The explicit SqlDbType gives every parameter a type even when its
        /// value is DBNull.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter Codice;
            if (this._Codice == null)
            {
               Codice =new SqlParameter("@Codice", DBNull.Value) ;
            }
            else
            {
                Codice = new SqlParameter("@Codice", this._Codice) ;
            }
            Codice.SqlDbType =  SqlDbType.Int;
            cmd.Parameters.Add(Codice);
            SqlParameter Valore;
            if (this._Valore == null)
            {
               Valore =new SqlParameter("@Valore", DBNull.Value) ;
            }
            else
            {
                Valore = new SqlParameter("@Valore", this._Valore) ;
            }
            Valore.SqlDbType =  SqlDbType.VarChar;
            cmd.Parameters.Add(Valore);
            SqlParameter Utente;
            if (this._Utente == null)
            {
               Utente =new SqlParameter("@Utente", DBNull.Value) ;
            }
            else
            {
                Utente = new SqlParameter("@Utente", this._Utente) ;
            }
            Utente.SqlDbType =  SqlDbType.VarChar;
            cmd.Parameters.Add(Utente);

        }

        /// <summary>
        /// Verifica runs first, so a string over 50 characters throws instead of returning a
        /// command. The key is inserted from Codice as set by the caller, and NULL if it was left
        /// null.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "INSERT INTO RecentPerUtente(Codice, Valore, Utente) VALUES (@Codice, @Valore, @Utente)";
            return cmd;
            
        }
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }
        /// <summary>
        /// Codice is used only to select the row, so the update rewrites Valore and Utente and
        /// leaves the key as it is.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "UPDATE RecentPerUtente SET Valore = @Valore,Utente = @Utente WHERE Codice = @Codice" ;
            return cmd;

        }
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter Codice;
            if (this._Codice == null)
            {
               Codice =new SqlParameter("@Codice", DBNull.Value) ;
            }
            else
            {
                Codice = new SqlParameter("@Codice", this._Codice) ;
            }
            Codice.SqlDbType =  SqlDbType.Int;
            cmd.Parameters.Add(Codice);
            cmd.CommandText = "DELETE RecentPerUtente WHERE Codice = @Codice";
            return cmd;
        }
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }
        /// <summary>
        /// Chooses Insert or Update from IsNew and ignores the int either returns. After an insert
        /// IsNew is cleared, so calling Save again on the same object updates that row.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
            {
                this.Insert();
                this.IsNew = false;
            }
            else
            {
                this.Update();
            }
        }
        /// <summary>
        /// Builds the command Save would run without executing it; IsNew is left unchanged, so
        /// after running an insert command the caller must clear IsNew for a later Save to update.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (this.IsNew)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }

        /// <summary>
        /// Throws when Valore or Utente is longer than 50 characters: 50 passes and 51 fails. Null
        /// and empty values are not length-checked.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(this._Valore) && this._Valore.Length > 50)
            {
                throw new Exception("Campo Valore: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._Utente) && this._Utente.Length > 50)
            {
                throw new Exception("Campo Utente: la lunghezza eccede i 50 caratteri consentiti");
            }
        }

    /// <summary>
    /// Gives the length Verifica allows for a column: 50 for "Valore" or "Utente", -1 for Codice or
    /// any other name, compared exactly and case-sensitively.
    /// </summary>
    public static int GetLength(string campo)
    {
            switch (campo)
            {
                case "Valore": 
                   return 50; 
                case "Utente": 
                   return 50; 
            }
            return -1;
        }
    #endregion


    #region Delete Per chiavi alternative

 /// <summary>
 /// Static overload keyed on Utente rather than Codice: the command removes every row whose Utente
 /// equals par_Utente, which can be several rows. It only builds the command; the caller executes
 /// it.
 /// </summary>
 public static SqlCommand GetDeleteCommand(string par_Utente)
        {

            string Statement = "DELETE RecentPerUtente " +
            " WHERE Utente = @Utente";

            SqlCommand cmd = new SqlCommand();

#region "Caricamento Parametri"
            SqlParameter Utente;
            // A null par_Utente is bound as DBNull.
            if (par_Utente == null)
            {
               Utente =new SqlParameter("@Utente", DBNull.Value) ;
            }
            else
            {
                Utente = new SqlParameter("@Utente", par_Utente);
            }
               Utente.SqlDbType =  SqlDbType.NVarChar;
            cmd.Parameters.Add(Utente);
             #endregion "Caricamento Parametri"
            cmd.CommandText = Statement;
            return cmd;
        }
    #endregion


    }

    /// <summary>
    /// Entity list that also carries TotaleRighePerPaginazione, filled from totaleRigheQuery on the
    /// first row by GetByDataReader.
    /// </summary>
    [Serializable]
    public class RecentPerUtente_Collection : List<RecentPerUtente>
    {
        private int _totaleRighePerPaginazione;
        public RecentPerUtente_Collection() : base()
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

    /// <summary>
    /// Query builder whose base EntityQuery produces the commands that GetCollection and
    /// GetCollectionPaged run through RecentPerUtente.GetByDataReader.
    /// </summary>
    public class RecentPerUtente_Query : EntityQuery
    {
        public RecentPerUtente_Query() : base()
        {
            // Both base selects wrap the table in a derived table aliased RecentPerUtente; the
            // selectTop1 form keeps one row in the inner select.
            select = "SELECT * FROM (SELECT * FROM RecentPerUtente) AS RecentPerUtente";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM RecentPerUtente) AS RecentPerUtente";
            // Registers each column's SqlDbType with the base query: Int for Codice and VarChar
            // for Valore and Utente.
            EntityQuery_ColumnSqlDbType ckeys = new EntityQuery_ColumnSqlDbType();
            ckeys.Add(RecentPerUtente.Columns.Codice, SqlDbType.Int);
            ckeys.Add(RecentPerUtente.Columns.Valore, SqlDbType.VarChar);
            ckeys.Add(RecentPerUtente.Columns.Utente, SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = ckeys;
        }
        public RecentPerUtente_Collection GetCollection()
        {
            return RecentPerUtente.GetByDataReader(this.GetSqlCommand());

        }
        /// <summary>
        /// Page number, page size and grid ordering go unchanged to GetSqlCommandPaged. The rows
        /// are mapped by GetByDataReader, which also picks up totaleRigheQuery when the paged
        /// result contains it.
        /// </summary>
        public RecentPerUtente_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return RecentPerUtente.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));

        }

    }
}
