/*
 * Maps rows of Fascicoli_DirittiGruppi_Temp to objects and writes them back with parameterized
 * INSERT, UPDATE and DELETE commands. Rows are read by GetByDataReader, which opens its own
 * connection and builds each object through GetByReaderRow. Reads either run a fixed SELECT or use
 * Fascicoli_DirittiGruppi_Temp_Query, which adds WHERE filters and paging. instid, CodGruppo and
 * CodFascicolo together identify a row, and Scrittura is the only updatable column. IsNew decides
 * whether Save inserts or updates, and Verifica checks field lengths before any insert or update
 * command is built.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public class Fascicoli_DirittiGruppi_Temp_Validation
    {
    }

    /// <summary>
    ///     Classe che rappresenta la tabella Fascicoli_DirittiGruppi_Temp
    /// </summary>	
    public class Fascicoli_DirittiGruppi_Temp : EntityGeneric
    {
        private int? _instid;
        public int? instid
        {
            get { return _instid; }
            set { _instid = value; }
        }
        private string _CodGruppo;
        public string CodGruppo
        {
            get { return _CodGruppo; }
            set { _CodGruppo = value; }
        }
        private int? _CodFascicolo;
        public int? CodFascicolo
        {
            get { return _CodFascicolo; }
            set { _CodFascicolo = value; }
        }
        private string _Scrittura;
        public string Scrittura
        {
            get { return _Scrittura; }
            set { _Scrittura = value; }
        }

        /// <summary>
        /// A null _instid gives 0, because Convert.ToInt32(object) returns 0 for null. A set value
        /// is returned as it is.
        /// </summary>
        public int NN_instid
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_instid);
                }
                catch 
                {
                    return 0;
                }
            }
        }
        public int NN_CodFascicolo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodFascicolo);
                }
                catch 
                {
                    return 0;
                }
            }
        }
        /// <summary>
        /// These constants are used to build the UPDATE and DELETE text, the GetByPk filters and
        /// the allowed names in NormalizzaOrdinamento, so SQL column names are spelled in one
        /// place.
        /// </summary>
        public struct Columns
        {
            public const string instid = "instid";
            public const string CodGruppo = "CodGruppo";
            public const string CodFascicolo = "CodFascicolo";
            public const string Scrittura = "Scrittura";
        }
        bool _IsNew;

        /// <summary>
        /// IsNew is true after the constructor and false after GetByReaderRow. Save and Insert do
        /// not change it.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        public Fascicoli_DirittiGruppi_Temp()
        {
            _IsNew = true;
            // The default "S" fits the one-character limit that Verifica enforces on Scrittura.
            _Scrittura = "S";
        }
        /// <summary>
        /// A DBNull column leaves its property unset. instid and CodFascicolo stay null, and
        /// Scrittura keeps the constructor default "S" instead of becoming null.
        /// </summary>
        static Fascicoli_DirittiGruppi_Temp GetByReaderRow(SqlDataReader rd)
        {
            Fascicoli_DirittiGruppi_Temp o = new Fascicoli_DirittiGruppi_Temp();
            if (rd["instid"] != DBNull.Value)
            {
                o.instid = Convert.ToInt32(rd["instid"]);
            }
            if (rd["CodGruppo"] != DBNull.Value)
            {
                o.CodGruppo = Convert.ToString(rd["CodGruppo"]);
            }
            if (rd["CodFascicolo"] != DBNull.Value)
            {
                o.CodFascicolo = Convert.ToInt32(rd["CodFascicolo"]);
            }
            if (rd["Scrittura"] != DBNull.Value)
            {
                o.Scrittura = Convert.ToString(rd["Scrittura"]);
            }
            o.IsNew = false;
            return o;
        }

        /// <summary>
        /// Restituisce uan collection di tutti gi elementi
        /// </summary>
        public static Fascicoli_DirittiGruppi_Temp_Collection GetAllCollection()
        {
            // The command has no connection yet. GetByDataReader attaches one.
            // TotaleRighePerPaginazione stays 0 unless the result has a totaleRigheQuery column.
            return Fascicoli_DirittiGruppi_Temp.GetByDataReader(new SqlCommand(@"SELECT * FROM Fascicoli_DirittiGruppi_Temp "));
        }
        /// <summary>
        /// Resituisce una collection di tutti gli elementi ordinati
        /// </summary>
        /// <param name="ColsOrder">Ordinamento (es. campo1 DESC, campo2 ASC) </param>
        public static Fascicoli_DirittiGruppi_Temp_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The ORDER BY text is rebuilt by NormalizzaOrdinamento, so only table columns and ASC
            // or DESC reach the SQL. Invalid input throws ArgumentException before any query runs.
            return Fascicoli_DirittiGruppi_Temp.GetByDataReader(new SqlCommand(@"SELECT * FROM Fascicoli_DirittiGruppi_Temp ORDER BY " + NormalizzaOrdinamento(ColsOrder) + " "));
        }
        /// <summary>
        ///Restituisce un datatable di tutti gli elementi 
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM Fascicoli_DirittiGruppi_Temp");
        }
        /// <summary>
        /// Restituisce un datatable di tutti gli elementi ordinati
        /// </summary>
        /// <param name="ColsOrder">Ordinamento (es. campo1 DESC, campo2 ASC) </param>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Fascicoli_DirittiGruppi_Temp ORDER BY " + NormalizzaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Ricostruisce l'ordinamento ammettendo solo le colonne della tabella e ASC/DESC
        /// </summary>
        private static string NormalizzaOrdinamento(string ColsOrder)
        {
            // Only names in this list may appear in the ORDER BY clause.
            string[] colonne = { Columns.instid, Columns.CodGruppo, Columns.CodFascicolo, Columns.Scrittura };
            List<string> parti = new List<string>();
            // A null or empty ColsOrder becomes one empty term. A trailing comma also leaves an
            // empty term, and both cases throw below.
            foreach (string termine in (ColsOrder ?? String.Empty).Split(','))
            {
                // Each term must be a column name, optionally followed by one direction word. For
                // example, "CodGruppo desc extra" has three tokens and is rejected.
                string[] tok = termine.Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (tok.Length < 1 || tok.Length > 2)
                    throw new ArgumentException("Ordinamento non valido: '" + ColsOrder + "'");
                // Square brackets around the name are removed, so "[instid]" is accepted as
                // instid.
                string nome = tok[0].Trim('[', ']');
                // The match ignores case, and the canonical spelling from the list is emitted. For
                // example, "codgruppo desc, [instid]" becomes "CodGruppo DESC, instid".
                string colonna = Array.Find(colonne, c => String.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
                if (colonna == null)
                    throw new ArgumentException("Ordinamento non valido: '" + ColsOrder + "'");
                // With no direction word, nothing is appended, so SQL Server's default ascending
                // order applies.
                string verso = String.Empty;
                if (tok.Length == 2)
                {
                    if (String.Equals(tok[1], "ASC", StringComparison.OrdinalIgnoreCase) || String.Equals(tok[1], "DESC", StringComparison.OrdinalIgnoreCase))
                        verso = " " + tok[1].ToUpperInvariant();
                    else
                        throw new ArgumentException("Ordinamento non valido: '" + ColsOrder + "'");
                }
                parti.Add(colonna + verso);
            }
            return String.Join(", ", parti);
        }
        
        /// <summary>
        /// This hides the inherited GetByDataReader. It sets cmd.Connection, opens the connection
        /// itself and always closes it in finally, so the caller must not supply an open
        /// connection.
        /// </summary>
        public static new Fascicoli_DirittiGruppi_Temp_Collection GetByDataReader(SqlCommand cmd)
        {
            Fascicoli_DirittiGruppi_Temp_Collection coll = new Fascicoli_DirittiGruppi_Temp_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            // Only the first row is checked for totaleRigheQuery, which a paged query can add to
            // carry the total row count. If the column is missing or is not an int, the empty
            // catch leaves the count at 0.
            bool isFirst = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (isFirst)
                    {
                        isFirst = false;
                        try { coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }
                    coll.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException err)
            {
                // Both catch blocks rethrow as a plain Exception with the same message, keeping
                // the original exception as InnerException.
                throw new Exception(err.Message , err);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message , err);
            }
            finally
            {
                // The reader is closed before the connection is closed and disposed, whether or
                // not reading succeeded.
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                cn.Close();
                cn.Dispose();
            }
            return coll;
        }

        /// <summary>
        /// Recupera un oggetto della classe Fascicoli_DirittiGruppi_Temp in base alla chiave primaria
        /// </summary>
        public static Fascicoli_DirittiGruppi_Temp GetByPk(object par_instid, object par_CodGruppo, object par_CodFascicolo)
        {
            // The filters use the three key columns. Scrittura is not part of the lookup.
            Fascicoli_DirittiGruppi_Temp_Query query = new Fascicoli_DirittiGruppi_Temp_Query();
            query.AddWhereUguale(Columns.instid, par_instid);
            query.AddWhereUguale(Columns.CodGruppo, par_CodGruppo);
            query.AddWhereUguale(Columns.CodFascicolo, par_CodFascicolo);
            Fascicoli_DirittiGruppi_Temp_Collection coll = query.GetCollection();
            // The first row is returned when the filters match more than one row, and null is
            // returned when they match none.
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
        /// Each null field is sent as DBNull.Value so SQL receives NULL. The SqlDbType is set
        /// explicitly on every parameter. All four parameters are added even when the command text
        /// uses only some of them.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter parinstid;
            if (_instid == null)
            {
                parinstid = new SqlParameter("@instid", DBNull.Value);
            }
            else
            {
                parinstid = new SqlParameter("@instid", _instid);
            }
            parinstid.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(parinstid);
            SqlParameter parCodGruppo;
            if (_CodGruppo == null)
            {
                parCodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
            }
            else
            {
                parCodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
            }
            parCodGruppo.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(parCodGruppo);
            SqlParameter parCodFascicolo;
            if (_CodFascicolo == null)
            {
                parCodFascicolo = new SqlParameter("@CodFascicolo", DBNull.Value);
            }
            else
            {
                parCodFascicolo = new SqlParameter("@CodFascicolo", _CodFascicolo);
            }
            parCodFascicolo.SqlDbType = System.Data.SqlDbType.Int;
            cmd.Parameters.Add(parCodFascicolo);
            SqlParameter parScrittura;
            if (_Scrittura == null)
            {
                parScrittura = new SqlParameter("@Scrittura", DBNull.Value);
            }
            else
            {
                parScrittura = new SqlParameter("@Scrittura", _Scrittura);
            }
            parScrittura.SqlDbType = System.Data.SqlDbType.VarChar;
            cmd.Parameters.Add(parScrittura);
        }
        /// <summary>
        /// Restituisce il comando insert
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            // Verifica throws before the command is created, so a field that is too long never
            // reaches the database.
            Verifica();
            SqlCommand command = new SqlCommand();
            AddParameters(command);
            command.CommandText = "INSERT INTO Fascicoli_DirittiGruppi_Temp(instid, CodGruppo, CodFascicolo, Scrittura) VALUES (@instid, @CodGruppo, @CodFascicolo, @Scrittura)";
            return command;
        }
        /// <summary>
        /// Effettua l'insert
        /// </summary>
        public int Insert()
        {
            // This returns the value of TnetSql.ExecuteNonQuery for the insert command.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Restituisce il comando update
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand command = new SqlCommand();
            AddParameters(command);
            // Only Scrittura is written. The three key columns are compared with "=", so a null
            // key field matches no row under SQL Server's default ANSI_NULLS setting.
            command.CommandText = "UPDATE Fascicoli_DirittiGruppi_Temp SET " + Columns.Scrittura + " = @" + Columns.Scrittura + " WHERE " + Columns.instid + " = @" + Columns.instid + " AND " + Columns.CodGruppo + " = @" + Columns.CodGruppo + " AND " + Columns.CodFascicolo + " = @" + Columns.CodFascicolo;
            return command;
        }
        /// <summary>
        /// Effettua l'update
        /// </summary>
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        /// <summary>
        /// Restituisce il comando Delete
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Delete builds only the three key parameters and does not call Verifica, because it
            // writes no field values.
            SqlCommand command = new SqlCommand();
            SqlParameter parinstid;
            if (_instid == null)
            {
                parinstid = new SqlParameter("@instid", DBNull.Value);
            }
            else
            {
                parinstid = new SqlParameter("@instid", _instid);
            }
            parinstid.SqlDbType = System.Data.SqlDbType.Int;
            command.Parameters.Add(parinstid);
            SqlParameter parCodGruppo;
            if (_CodGruppo == null)
            {
                parCodGruppo = new SqlParameter("@CodGruppo", DBNull.Value);
            }
            else
            {
                parCodGruppo = new SqlParameter("@CodGruppo", _CodGruppo);
            }
            parCodGruppo.SqlDbType = System.Data.SqlDbType.VarChar;
            command.Parameters.Add(parCodGruppo);
            SqlParameter parCodFascicolo;
            if (_CodFascicolo == null)
            {
                parCodFascicolo = new SqlParameter("@CodFascicolo", DBNull.Value);
            }
            else
            {
                parCodFascicolo = new SqlParameter("@CodFascicolo", _CodFascicolo);
            }
            parCodFascicolo.SqlDbType = System.Data.SqlDbType.Int;
            command.Parameters.Add(parCodFascicolo);
            // The WHERE clause has the same shape as in the update, so the same three key values
            // select the row.
            command.CommandText = "DELETE Fascicoli_DirittiGruppi_Temp WHERE " + Columns.instid + " = @" + Columns.instid + " AND " + Columns.CodGruppo + " = @" + Columns.CodGruppo + " AND " + Columns.CodFascicolo + " = @" + Columns.CodFascicolo;
            return command;
        }
        /// <summary>
        /// Effettua la delete
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        /// <summary>
        /// salva nel database l'oggetto corrente
        /// </summary>
        public void Save()
        {
            // This runs Insert or Update depending on IsNew, which Save leaves unchanged.
            if (IsNew)
            {
                this.Insert();
            }
            else
            {
                this.Update();
            }
        }
        /// <summary>
        /// This makes the same insert-or-update choice as Save but returns the command without
        /// running it. It has no connection attached.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
            {
                return this.GetInsertCommand();
            }
            else
            {
                return this.GetUpdateCommand();
            }
        }

        /// <summary>
        /// Funzione di validazione dell'oggetto
        /// </summary>
        private void Verifica()
        {
            // Null or empty values pass. CodGruppo is limited to 50 characters and Scrittura to 1,
            // and a longer value throws a plain Exception.
            if (!String.IsNullOrEmpty(_CodGruppo) && _CodGruppo.Length > 50)
                throw new Exception("Campo CodGruppo: la lunghezza eccede i 50 caratteri consentiti");
            if (!String.IsNullOrEmpty(_Scrittura) && _Scrittura.Length > 1)
                throw new Exception("Campo Scrittura: la lunghezza eccede i 1 caratteri consentiti");
        }
    }

    [Serializable]
    public class Fascicoli_DirittiGruppi_Temp_Collection : List<Fascicoli_DirittiGruppi_Temp>
    {
        /// <summary>
        /// This is set only by GetByDataReader from the first row's totaleRigheQuery column, and is
        /// 0 otherwise.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public Fascicoli_DirittiGruppi_Temp_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    public class Fascicoli_DirittiGruppi_Temp_Query : EntityQuery
    {
        public Fascicoli_DirittiGruppi_Temp_Query()
        {
            // The table is wrapped in a derived table with the same alias, so the filters that
            // EntityQuery adds refer to Fascicoli_DirittiGruppi_Temp.column.
            select = @"SELECT * FROM (SELECT * FROM Fascicoli_DirittiGruppi_Temp) AS Fascicoli_DirittiGruppi_Temp";
            selectTop1 = @"SELECT * FROM (SELECT Top 1 * FROM Fascicoli_DirittiGruppi_Temp) AS Fascicoli_DirittiGruppi_Temp";
            // The map gives the SqlDbType for each of the four filterable columns and is handed to
            // the inherited ColumnCollectionSqldbtype.
            EntityQuery_ColumnSqlDbType ecsDb = new EntityQuery_ColumnSqlDbType();
            ecsDb.Add("instid", System.Data.SqlDbType.Int);
            ecsDb.Add("CodGruppo", System.Data.SqlDbType.VarChar);
            ecsDb.Add("CodFascicolo", System.Data.SqlDbType.Int);
            ecsDb.Add("Scrittura", System.Data.SqlDbType.VarChar);
            ColumnCollectionSqldbtype = ecsDb;
        }
        public Fascicoli_DirittiGruppi_Temp_Collection GetCollection()
        {
            return Fascicoli_DirittiGruppi_Temp.GetByDataReader(GetSqlCommand());
        }
        public Fascicoli_DirittiGruppi_Temp_Collection GetCollectionPaged(Int32? numPagina, Int32 dimPagina, string ordineGriglia)
        {
            return Fascicoli_DirittiGruppi_Temp.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }

}
