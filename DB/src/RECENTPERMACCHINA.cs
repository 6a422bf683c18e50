/*
 * Maps the RecentPerMacchina table (rows of Codice, Valore and Macchina) to objects and back.
 * Reads go through GetByDataReader, which runs a SqlCommand on its own connection and turns each
 * row into an entity with GetByReaderRow. The ordered variants first pass the caller's ORDER BY
 * text through VerificaOrdinamento. RecentPerMacchina_Query builds filtered or paged commands that
 * end in the same reader. Writes check string lengths, bind the private fields as parameters and
 * hand the command to TnetSql.ExecuteNonQuery, while IsNew, true for constructed objects and false
 * for loaded ones, decides whether Save inserts or updates.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Collections.Generic;
using System.Text.RegularExpressions;


namespace DB
{
    /// <summary>
    /// One table row; Codice is the column that GetByPk filters on and that Update and Delete use
    /// in their WHERE clause.
    /// </summary>
    public class RecentPerMacchina : EntityGeneric
    {
        // Attributi
        private int? _Codice;
        private string _Valore;
        private string _Macchina;
        /// <summary>
        /// True from the constructor and false once built from a reader row; Save and
        /// GetSaveCommand branch on it.
        /// </summary>
        private bool _IsNew;


        /// <summary>
        /// Column names as constants, so query filters and the column type map use the same
        /// spelling the reader uses.
        /// </summary>
        public struct Columns
        {
            public const string Codice = "Codice";
            public const string Valore = "Valore";
            public const string Macchina = "Macchina";

        }

        #region Proprietà

        public int? Codice
        {
            get
            {
                return _Codice;
            }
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
        public string Macchina
        {
            get
            {
                return _Macchina;
            }
            set
            {
               _Macchina = value;
            }
        }

        /// <summary>
        /// Codice with null read as 0: the nullable value is boxed and Convert.ToInt32 of a null
        /// object gives 0, so null yields 0 and 7 yields 7.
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

        public RecentPerMacchina()
        {
            _IsNew = true;
        }
        #endregion

        #region Popolamento

        /// <summary>
        /// Builds one entity from the reader's current row. A DBNull column leaves its property
        /// null instead of reaching the conversion. IsNew is cleared because the row already
        /// exists, so a later Save updates rather than inserts.
        /// </summary>
        private static RecentPerMacchina GetByReaderRow(SqlDataReader rd)
        {
            RecentPerMacchina d = new RecentPerMacchina();
            if (rd["Codice"] != DBNull.Value)
            d.Codice = Convert.ToInt32(rd["Codice"]);
            if (rd["Valore"] != DBNull.Value)
            d.Valore = Convert.ToString(rd["Valore"]);
            if (rd["Macchina"] != DBNull.Value)
            d.Macchina = Convert.ToString(rd["Macchina"]);
            d.IsNew = false;
            return d;

        }

        /// <summary>
        /// Guards ORDER BY text that is pasted into SQL: non-null text must match
        /// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, ignoring case, or an ArgumentException is thrown
        /// before any query runs. Null is not checked and is returned as null.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido");
            }
            return ColsOrder;
        }

        public static RecentPerMacchina_Collection GetAllCollection()
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = "SELECT * FROM RecentPerMacchina ";
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// The ordering string is concatenated rather than bound as a parameter, which is why it is
        /// checked by VerificaOrdinamento first.
        /// </summary>
        public static RecentPerMacchina_Collection GetAllCollection_Ord(string ColsOrder)
        {
            SqlCommand cmd = new SqlCommand();
            cmd.CommandText = "SELECT * FROM RecentPerMacchina ORDER BY " + VerificaOrdinamento(ColsOrder) +" ";
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Same rows as GetAllCollection but returned as a DataTable from TnetSql.ExecuteReader,
        /// with no entity mapping.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM RecentPerMacchina");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM RecentPerMacchina ORDER BY " + VerificaOrdinamento(ColsOrder) +" ");
        }

        /// <summary>
        /// Shared read path for every collection query: attaches a new connection to the caller's
        /// command, runs it and maps each row. Open is called before the try, so a failure there
        /// propagates unwrapped. Errors while reading are rethrown as Exception with the original
        /// as inner exception, and the finally block closes the reader and the connection in either
        /// case.
        /// </summary>
        public static RecentPerMacchina_Collection GetByDataReader(SqlCommand cmd)
        {
            RecentPerMacchina_Collection l = new RecentPerMacchina_Collection();
            SqlDataReader rd = null;
            SqlConnection cn=new SqlConnection(TnetSql.ConnectionString);
            cmd.Connection = cn;
            cn.Open();
            // Only the first row is probed for the paging total.
            bool first = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (first == true)
                    {
                        first = false;
                        // The total is taken only if the row carries totaleRigheQuery as an int;
                        // otherwise the exception is swallowed and TotaleRighePerPaginazione keeps
                        // its default 0. With zero rows it also stays 0.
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
        /// Looks up one row through an equality filter on Codice and returns the first match, or
        /// null when nothing matches.
        /// </summary>
        public static RecentPerMacchina GetByPk(object par_Codice)
        {
            RecentPerMacchina_Query qry = new RecentPerMacchina_Query();
            qry.AddWhereUguale(RecentPerMacchina.Columns.Codice, par_Codice);
            RecentPerMacchina_Collection coll = qry.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
        #endregion

        #region Insert Update Delete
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
            SqlParameter Macchina;
            if (this._Macchina == null)
            {
               Macchina =new SqlParameter("@Macchina", DBNull.Value) ;
            }
            else
            {
                Macchina = new SqlParameter("@Macchina", this._Macchina) ;
            }
            Macchina.SqlDbType =  SqlDbType.VarChar;
            cmd.Parameters.Add(Macchina);

        }

        /// <summary>
        /// The length checks run first, so an over-long value throws here and no command is built.
        /// Codice is inserted from the field, so the caller supplies the key; a null Codice is sent
        /// as NULL.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "INSERT INTO RecentPerMacchina(Codice, Valore, Macchina) VALUES (@Codice, @Valore, @Macchina)";
            return cmd;
            
        }
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            cmd.CommandText = "UPDATE RecentPerMacchina SET Valore = @Valore,Macchina = @Macchina WHERE Codice = @Codice" ;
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
            cmd.CommandText = "DELETE RecentPerMacchina WHERE Codice = @Codice";
            return cmd;
        }
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }
        /// <summary>
        /// Runs Insert when IsNew is true and Update otherwise; the int returned by either call is
        /// discarded.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
            {
                this.Insert();
            }
            else
            {
                this.Update();
            }
        }
        /// <summary>
        /// Makes the same choice as Save but returns the command without running it, leaving
        /// execution to the caller; IsNew is not touched.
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
        /// Enforces a 50-character limit on both strings. Null, empty and exactly 50 characters
        /// pass, while 51 throws with the field named in the message.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(this._Valore) && this._Valore.Length > 50)
            {
                throw new Exception("Campo Valore: la lunghezza eccede i 50 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(this._Macchina) && this._Macchina.Length > 50)
            {
                throw new Exception("Campo Macchina: la lunghezza eccede i 50 caratteri consentiti");
            }
        }

    /// <summary>
    /// Reports the limit Verifica applies to a column: 50 for Valore or Macchina, and -1 for Codice
    /// or any other text. The match is exact and case-sensitive.
    /// </summary>
    public static int GetLength(string campo)
    {
            switch (campo)
            {
                case "Valore": 
                   return 50; 
                case "Macchina": 
                   return 50; 
            }
            return -1;
        }
        #endregion

    }

    /// <summary>
    /// Entity list plus TotaleRighePerPaginazione, which GetByDataReader sets from the first row's
    /// totaleRigheQuery.
    /// </summary>
    [Serializable]
    public class RecentPerMacchina_Collection : List<RecentPerMacchina>
    {
        private int _totaleRighePerPaginazione;
        public RecentPerMacchina_Collection() : base()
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
    /// Query builder for the table; its commands from the base EntityQuery are run through
    /// RecentPerMacchina.GetByDataReader.
    /// </summary>
    public class RecentPerMacchina_Query : EntityQuery
    {
        public RecentPerMacchina_Query() : base()
        {
            // The table sits inside a derived table aliased with its own name; selectTop1 does the
            // same but limits the inner select to one row.
            select = "SELECT * FROM (SELECT * FROM RecentPerMacchina) AS RecentPerMacchina";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM RecentPerMacchina) AS RecentPerMacchina";
            // Gives the base class the SqlDbType of each of the three columns: Int for Codice,
            // VarChar for Valore and Macchina.
            EntityQuery_ColumnSqlDbType ckeys = new EntityQuery_ColumnSqlDbType();
            ckeys.Add(RecentPerMacchina.Columns.Codice, SqlDbType.Int);
            ckeys.Add(RecentPerMacchina.Columns.Valore, SqlDbType.VarChar);
            ckeys.Add(RecentPerMacchina.Columns.Macchina, SqlDbType.VarChar);
            this.ColumnCollectionSqldbtype = ckeys;
        }
        public RecentPerMacchina_Collection GetCollection()
        {
            return RecentPerMacchina.GetByDataReader(this.GetSqlCommand());

        }
        /// <summary>
        /// Passes numPagina, dimPagina and ordineGriglia unchanged to GetSqlCommandPaged. The
        /// result goes through the same GetByDataReader, so a totaleRigheQuery column in its rows
        /// fills TotaleRighePerPaginazione.
        /// </summary>
        public RecentPerMacchina_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return RecentPerMacchina.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));

        }

    }
}
