/*
 * Reads and writes rows of BUS_LinkTabBaseTabGestionale, keyed by AziendaBusiness plus CodTabBase,
 * through ADO.NET SqlCommand objects. Reads go through GetByDataReader, either directly with fixed
 * SELECT text or through BUS_LinkTabBaseTabGestionale_Query for filtered lookups. GetByDataReader
 * maps each row with GetByReaderRow and marks it as not new. Writes build parameterised commands
 * from AddParameters; Verifica enforces column lengths before inserts and updates. Save then picks
 * INSERT or UPDATE from IsNew. Static helpers refresh descriptions from Tabelle and copy every
 * link of one company onto another in a single TnetSql transaction.
 */
using System;
using System.Text.RegularExpressions;

using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public class BUS_LinkTabBaseTabGestionale : EntityGeneric
    {
        /// <summary>
        /// The two key fields start as null, the other strings start as "", and _Attivo starts as
        /// "S". GetByReaderRow keeps these defaults when a column is NULL, so a NULL read from the
        /// table is written back as "" or "S" on the next Save.
        /// </summary>
        private string _AziendaBusiness;
        private int? _CodTabBase;
        private string _DescrTabBase = "";
        private string _TabellaGestionale = "";
        private string _FiltroWhere = "";
        private string _CampoCodiceDittaGestionale = "";
        private string _Attivo = "S";
        /// <summary>
        /// New instances insert on Save. Only GetByReaderRow sets this to false, which turns Save
        /// into an UPDATE.
        /// </summary>
        private bool _IsNew = true;

        public string AziendaBusiness
        {
            get { return _AziendaBusiness ; }
            set { _AziendaBusiness = value; }
        }
        public int? CodTabBase
        {
            get { return _CodTabBase ; }
            set { _CodTabBase = value; }
        }
        public string DescrTabBase
        {
            get { return _DescrTabBase ; }
            set { _DescrTabBase = value; }
        }
        public string TabellaGestionale
        {
            get { return _TabellaGestionale ; }
            set { _TabellaGestionale = value; }
        }
        public string FiltroWhere
        {
            get { return _FiltroWhere ; }
            set { _FiltroWhere = value; }
        }
        public string CampoCodiceDittaGestionale
        {
            get { return _CampoCodiceDittaGestionale ; }
            set { _CampoCodiceDittaGestionale = value; }
        }
        public string Attivo
        {
            get { return _Attivo ; }
            set { _Attivo = value; }
        }
        /// <summary>
        /// Non-nullable view of CodTabBase. A value of 7 returns 7; a null CodTabBase boxes to a
        /// null reference, which Convert.ToInt32 turns into 0.
        /// </summary>
        public int NN_CodTabBase
        {
			get
			{
				try
				{
					return Convert.ToInt32(_CodTabBase);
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
        public BUS_LinkTabBaseTabGestionale()
        { 
        }
        /// <summary>
        /// Builds one entity from the reader's current row. It reads each of the seven columns by
        /// name, so every one must be in the result set, and it assigns only the columns that are
        /// not DBNull.
        /// </summary>
        private static BUS_LinkTabBaseTabGestionale GetByReaderRow(SqlDataReader rd)
        {
            BUS_LinkTabBaseTabGestionale result = new BUS_LinkTabBaseTabGestionale();
            if (rd["AziendaBusiness"] != DBNull.Value)
            {
                result.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);
            }
            if (rd["CodTabBase"] != DBNull.Value)
            {
                result.CodTabBase = Convert.ToInt32(rd["CodTabBase"]);
            }
            if (rd["DescrTabBase"] != DBNull.Value)
            {
                result.DescrTabBase = Convert.ToString(rd["DescrTabBase"]);
            }
            if (rd["TabellaGestionale"] != DBNull.Value)
            {
                result.TabellaGestionale = Convert.ToString(rd["TabellaGestionale"]);
            }
            if (rd["FiltroWhere"] != DBNull.Value)
            {
                result.FiltroWhere = Convert.ToString(rd["FiltroWhere"]);
            }
            if (rd["CampoCodiceDittaGestionale"] != DBNull.Value)
            {
                result.CampoCodiceDittaGestionale = Convert.ToString(rd["CampoCodiceDittaGestionale"]);
            }
            if (rd["Attivo"] != DBNull.Value)
            {
                result.Attivo = Convert.ToString(rd["Attivo"]);
            }

            // A row that came from the database is an existing record, so a later Save issues
            // UPDATE instead of INSERT.
            result.IsNew = false;
            return result;
        }
        /// <summary>
        /// Checks the ORDER BY text against the TnetSql.ORDINAMENTO_COLONNE pattern, ignoring case,
        /// and throws ArgumentException when it does not match. A null or empty string is returned
        /// unchanged without being checked.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            if (!string.IsNullOrEmpty(ColsOrder) && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            return ColsOrder;
        }
        public static BUS_LinkTabBaseTabGestionale_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM BUS_LinkTabBaseTabGestionale "));
        }
       /// <summary>
       /// The ordering text is put into the SQL by string concatenation, not as a parameter, so it
       /// passes through VerificaOrdinamento first.
       /// </summary>
       public static BUS_LinkTabBaseTabGestionale_Collection GetAllCollection_Ord(string ColsOrder)
        {
         return GetByDataReader(new SqlCommand("SELECT * FROM BUS_LinkTabBaseTabGestionale ORDER BY "  + VerificaOrdinamento(ColsOrder) + " "));
        }
        /// <summary>
        /// Same rows as GetAllCollection, but returned as a DataTable from TnetSql instead of as
        /// mapped entities.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM BUS_LinkTabBaseTabGestionale");
        }
       public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
         return TnetSql.ExecuteReader("SELECT * FROM BUS_LinkTabBaseTabGestionale ORDER BY "  + VerificaOrdinamento(ColsOrder) + " ");
        }
        /// <summary>
        /// Runs any SELECT command on a new connection opened from TnetSql.ConnectionString and
        /// maps every returned row in order. The caller's command is attached to this connection
        /// and left attached after it closes.
        /// </summary>
        public static BUS_LinkTabBaseTabGestionale_Collection GetByDataReader(SqlCommand cmd)
        {
            BUS_LinkTabBaseTabGestionale_Collection result = new BUS_LinkTabBaseTabGestionale_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            cmd.Connection = cn;
            cn.Open();
            SqlDataReader myDataReader = null;

            bool firstRow = true;
            try
            {
                myDataReader = cmd.ExecuteReader();
                while (myDataReader.Read())
                {
                    // Only the first row is checked for the totaleRigheQuery column. If that
                    // column is absent or not an int, the error is swallowed and
                    // TotaleRighePerPaginazione stays 0.
                    if (firstRow)
                    {
                        firstRow = false;
                        try { result.TotaleRighePerPaginazione = (int)myDataReader["totaleRigheQuery"]; }
                        catch { }
                    }
                    result.Add(GetByReaderRow(myDataReader));
                }
            }
            catch (SqlException ex1)
            {
                // Both catch blocks rethrow as a plain Exception with the same message and keep
                // the original as InnerException.
                throw new Exception(ex1.Message, ex1);

            }
            catch (Exception ex2)
            {
                throw new Exception(ex2.Message, ex2);

            }
            finally
            {
                // The reader and connection are closed whether the read succeeds or throws, so
                // each call leaves no open connection behind.
                if (myDataReader != null && !myDataReader.IsClosed)
                {
                    myDataReader.Close();
                }
                cn.Close();
                cn.Dispose();
            }
            return result;
        }
        /// <summary>
        /// Filters the query on both key columns and returns the first match, or null when no row
        /// matches.
        /// </summary>
        public static BUS_LinkTabBaseTabGestionale GetByPk(object par_AziendaBusiness, object par_CodTabBase)
        {
            BUS_LinkTabBaseTabGestionale_Query myQuery = new BUS_LinkTabBaseTabGestionale_Query();
            myQuery.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
            myQuery.AddWhereUguale("CodTabBase", par_CodTabBase);
            BUS_LinkTabBaseTabGestionale_Collection result = myQuery.GetCollection();
            if (result.Count > 0)
            {
                return result[0];
            }
            return null;
        }


        /// <summary>
        /// Adds all seven columns as typed parameters. A null field is sent as DBNull.Value, so the
        /// column is written as NULL. The INSERT and UPDATE texts below depend on these parameter
        /// names.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter p;
            if (_AziendaBusiness == null) { p = new SqlParameter("@AziendaBusiness", DBNull.Value); }
            else { p = new SqlParameter("@AziendaBusiness", _AziendaBusiness); }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_CodTabBase == null) { p = new SqlParameter("@CodTabBase", DBNull.Value); }
            else { p = new SqlParameter("@CodTabBase", _CodTabBase); }
            p.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(p);
            if (_DescrTabBase == null) { p = new SqlParameter("@DescrTabBase", DBNull.Value); }
            else { p = new SqlParameter("@DescrTabBase", _DescrTabBase); }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_TabellaGestionale == null) { p = new SqlParameter("@TabellaGestionale", DBNull.Value); }
            else { p = new SqlParameter("@TabellaGestionale", _TabellaGestionale); }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_FiltroWhere == null) { p = new SqlParameter("@FiltroWhere", DBNull.Value); }
            else { p = new SqlParameter("@FiltroWhere", _FiltroWhere); }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_CampoCodiceDittaGestionale == null) { p = new SqlParameter("@CampoCodiceDittaGestionale", DBNull.Value); }
            else { p = new SqlParameter("@CampoCodiceDittaGestionale", _CampoCodiceDittaGestionale); }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            if (_Attivo == null) { p = new SqlParameter("@Attivo", DBNull.Value); }
            else { p = new SqlParameter("@Attivo", _Attivo); }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
        }
        /// <summary>
        /// Verifica runs before the command is built, so an over-long value throws before any SQL
        /// is sent.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO BUS_LinkTabBaseTabGestionale(AziendaBusiness, CodTabBase, DescrTabBase, TabellaGestionale, FiltroWhere, CampoCodiceDittaGestionale, Attivo) VALUES (@AziendaBusiness, @CodTabBase, @DescrTabBase, @TabellaGestionale, @FiltroWhere, @CampoCodiceDittaGestionale, @Attivo)";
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
            AddParameters(cmd);
            // The two key columns appear only in the WHERE clause. Changing AziendaBusiness or
            // CodTabBase on a loaded object therefore targets a different row instead of renaming
            // this one.
            cmd.CommandText = "UPDATE BUS_LinkTabBaseTabGestionale " + "SET DescrTabBase = @DescrTabBase," + "TabellaGestionale = @TabellaGestionale," + "FiltroWhere = @FiltroWhere," + "CampoCodiceDittaGestionale = @CampoCodiceDittaGestionale," + "Attivo = @Attivo WHERE " + "AziendaBusiness = @AziendaBusiness AND " + "CodTabBase = @CodTabBase";
            return cmd;
        }
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }
        /// <summary>
        /// Binds only the two key fields. Verifica is not called, since nothing is written.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter par;
            if (_AziendaBusiness == null) { par = new SqlParameter("@AziendaBusiness", DBNull.Value); }
            else { par = new SqlParameter("@AziendaBusiness", _AziendaBusiness); }
            par.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par);
            if (_CodTabBase == null) { par = new SqlParameter("@CodTabBase", DBNull.Value); }
            else { par = new SqlParameter("@CodTabBase", _CodTabBase); }
            par.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par);
            cmd.CommandText = "DELETE BUS_LinkTabBaseTabGestionale " + "WHERE " + "AziendaBusiness = @AziendaBusiness AND " + "CodTabBase = @CodTabBase";
            return cmd;
        }
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }
        /// <summary>
        /// The affected-row count returned by Insert or Update is discarded here.
        /// </summary>
        public void Save()
        {
            if (IsNew) { Insert(); }
            else { Update(); }
        }
        /// <summary>
        /// Returns the same command Save would run, without executing it, so a caller can queue it,
        /// for example in a TnetSqlCommandCollection.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew) { return GetInsertCommand(); }
            else { return GetUpdateCommand(); }
        }
        /// <summary>
        /// Checks the fields one at a time and throws on the first that is too long. The limits are
        /// 100 characters for most text fields, 4000 for FiltroWhere and 1 for Attivo, so Attivo =
        /// "SI" (length 2) fails. CodTabBase is not checked.
        /// </summary>
        private void Verifica()
        {
            if (_AziendaBusiness != null && _AziendaBusiness.Length > 100)
            {
                throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (_DescrTabBase != null && _DescrTabBase.Length > 100)
            {
                throw new Exception("Campo DescrTabBase: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (_TabellaGestionale != null && _TabellaGestionale.Length > 100)
            {
                throw new Exception("Campo TabellaGestionale: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (_FiltroWhere != null && _FiltroWhere.Length > 4000)
            {
                throw new Exception("Campo FiltroWhere: la lunghezza eccede i 4000 caratteri consentiti");
            }
            if (_CampoCodiceDittaGestionale != null && _CampoCodiceDittaGestionale.Length > 100)
            {
                throw new Exception("Campo CampoCodiceDittaGestionale: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (_Attivo != null && _Attivo.Length > 1)
            {
                throw new Exception("Campo Attivo: la lunghezza eccede i 1 caratteri consentiti");
            }
        }
        /// <summary>
        /// Column names as constants, matching the names the reader and the query's type map use.
        /// </summary>
        public struct Columns
        {
            public const string AziendaBusiness = "AziendaBusiness";
            public const string CodTabBase = "CodTabBase";
            public const string DescrTabBase = "DescrTabBase";
            public const string TabellaGestionale = "TabellaGestionale";
            public const string FiltroWhere = "FiltroWhere";
            public const string CampoCodiceDittaGestionale = "CampoCodiceDittaGestionale";
            public const string Attivo = "Attivo";
        } 
		/// <summary>
		/// Unlike the instance delete, this filters only on CodTabBase, so it removes that code's
		/// rows for every AziendaBusiness.
		/// </summary>
		public static SqlCommand GetDeleteCommand(int? CodTab)
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter par;
            if (CodTab == null) { par = new SqlParameter("@CodTabBase", DBNull.Value); }
            else { par = new SqlParameter("@CodTabBase", CodTab); }
            par.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par);
            
            cmd.CommandText = "DELETE BUS_LinkTabBaseTabGestionale " +  "WHERE " + "  CodTabBase = @CodTabBase";
            return cmd;
        }
		public static SqlCommand GetUpdateDescrizioneCommand(string AziendaBusiness)
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter p;
            if (AziendaBusiness == null) { p = new SqlParameter("@AziendaBusiness", DBNull.Value); }
            else { p = new SqlParameter("@AziendaBusiness", AziendaBusiness); }
            p.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(p);
            // The inner join updates only rows whose CodTabBase has a matching Tabelle.Codice, and
            // only for the given company. Rows without a match keep their current DescrTabBase.
            string query = "UPDATE L SET L.DescrTabBase=T.Descrizione FROM BUS_LinkTabBaseTabGestionale L JOIN Tabelle T ON L.CodTabBase=T.Codice WHERE L.AziendaBusiness = @AziendaBusiness";
            cmd.CommandText = query;
            return cmd;
        }

        /// <summary>
        /// Any failure is reported as false and the exception itself is dropped.
        /// </summary>
        public static bool UpdateDescrizione(string AziendaBusiness)
        {
            try
            {
                TnetSql.ExecuteNonQuery(GetUpdateDescrizioneCommand(AziendaBusiness));
                return true;
            }
            catch (Exception)
            {

                return false;
            }
        }

        /// <summary>
        /// Overload of the unfiltered GetAllCollection that returns only one company's rows, built
        /// through the query class.
        /// </summary>
        public static BUS_LinkTabBaseTabGestionale_Collection GetAllCollection(string AziendaBusiness)
        {
            BUS_LinkTabBaseTabGestionale_Query myQ = new BUS_LinkTabBaseTabGestionale_Query();
            myQ.AddWhereUguale("AziendaBusiness", AziendaBusiness);
            return myQ.GetCollection();
        }

        /// <summary>
        /// Queues the deletions for the destination company, then the two copy commands from
        /// QueryCustom, and runs them in one ExecuteTransaction call. It returns false on any
        /// exception. The current destination rows are read before the transaction starts, and only
        /// the commands built from them run inside it.
        /// </summary>
        public static bool DuplicaAssociazioni(string AziendaBusinessOrigine, string AziendaBusinessDestinazione)
        {
            TnetSqlCommandCollection transactionCol = new TnetSqlCommandCollection();
            //prima devo rimuovere le associazioni so la tabella di destinazione altrimenti potrebbero rimanere dei collegamenti a tabelle che non verrebbero duplicate
            BUS_LinkCampiTabBaseCampiGestionale_Collection linkCampoCol = BUS_LinkCampiTabBaseCampiGestionale.GetAllCollection(AziendaBusinessDestinazione);
            // Field-level links of the destination are queued for deletion ahead of its
            // table-level links.
            foreach (var item in linkCampoCol)
            {
                transactionCol.AddCommand(item.GetDeleteCommand());
            }
            BUS_LinkTabBaseTabGestionale_Collection linkTabCol = GetAllCollection(AziendaBusinessDestinazione);
            foreach (var item in linkTabCol)
            {
                item.AziendaBusiness = AziendaBusinessDestinazione;
                item.GetDeleteCommand();
                transactionCol.AddCommand(item.GetDeleteCommand());
            }
            // The copy commands come after every deletion in the queue, so the destination is
            // cleared before the origin's links are inserted.
            transactionCol.AddCommand(QueryCustom.GetCommandLinkTabBaseTabGestionaleDuplica(AziendaBusinessOrigine, AziendaBusinessDestinazione));
            transactionCol.AddCommand(QueryCustom.GetCommandCampiTabBaseCampiGestionaleDuplica(AziendaBusinessOrigine, AziendaBusinessDestinazione));
            try
            {
                TnetSql.ExecuteTransaction(transactionCol);
                return true;
            }
            catch (Exception)
            {

                return false;
            }

        }
	}
}
