/*
 * Maps rows that link a CodiceDittaBF to a CodiceAnagrafeDittaImprInf, with a one-character
 * Predefinito flag, to objects and back. Static finders either build a _Query filter or a
 * SqlCommand. GetByDataReader and GetByDataReader_Descr open their own connection, turn each row
 * into an object with IsNew false, then close everything. The join variant also fills
 * DescrDittaImpronta from the anagrafi table's Descrizione. Instance methods validate with
 * Verifica, bind the three fields with AddParameters and build INSERT, UPDATE or DELETE commands
 * keyed on the pair of codes; Save chooses insert or update from IsNew.
 */
using DB;
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB {
    /// <summary>
    /// Each table column maps to one private field; DescrDittaImpronta is filled only by the join
    /// query and is never bound by AddParameters, so it is not persisted.
    /// </summary>
    public class AS_ImprontaInf_DitteBFDitteImpronta : EntityGeneric {
        // Attributi
        private string _CodiceDittaBF;
        private string _CodiceAnagrafeDittaImprInf;
        /// <summary>
        /// Stored as a string: the constructor defaults it to "N", GetPredefinitoByCodiceDittaBF
        /// looks for 'S', and Verifica limits it to one character.
        /// </summary>
        private string _Predefinito;
        /// <summary>
        /// True for objects built by the constructor and false for those read by GetByReaderRow;
        /// Save and GetSaveCommand branch on it, and nothing here resets it after an insert.
        /// </summary>
        private bool _IsNew;

        //Parametri di Join
        public string DescrDittaImpronta { get; set; }

        /// <summary>
        /// Returns the first row whose CodiceDittaBF matches and whose Predefinito equals 'S', or
        /// null when there is none; if several rows are flagged, the one returned depends on the
        /// order the query yields.
        /// </summary>
        public static AS_ImprontaInf_DitteBFDitteImpronta GetPredefinitoByCodiceDittaBF(object par_CodiceDittaBF)
        {
            AS_ImprontaInf_DitteBFDitteImpronta_Query Query = new AS_ImprontaInf_DitteBFDitteImpronta_Query();

            Query.AddWhereUguale("CodiceDittaBF", par_CodiceDittaBF);
            // Passes the char 'S', not a string; how it is bound is up to AddWhereUguale.
            Query.AddWhereUguale("Predefinito", 'S');

            AS_ImprontaInf_DitteBFDitteImpronta_Collection list = Query.GetCollection();

            if (list != null && list.Count > 0)
            {
                return list[0];
            }

            return null;
        }


        /// <summary>
        /// Unlike the other finders, returns whatever Query.GetCollection yields, without turning
        /// an empty result into null.
        /// </summary>
        public static AS_ImprontaInf_DitteBFDitteImpronta_Collection GetBypar_CodiceAnagrafeDittaImprInf(object par_CodiceAnagrafeDittaImprInf)
        {
            AS_ImprontaInf_DitteBFDitteImpronta_Query Query = new AS_ImprontaInf_DitteBFDitteImpronta_Query();

            Query.AddWhereUguale("CodiceAnagrafeDittaImprInf", par_CodiceAnagrafeDittaImprInf);

            return Query.GetCollection();
        }

        /// <summary>
        /// Removes every link row for one CodiceDittaBF at once, whatever its
        /// CodiceAnagrafeDittaImprInf. Only the command is built: the caller supplies the
        /// connection and runs it. A null name is bound as DBNull.
        /// </summary>
        public static SqlCommand GetDeleteCommand(string nomeDitta)
        {
            SqlCommand command = new SqlCommand();

            SqlParameter par_Ditta;

            if (nomeDitta == null)
            {
                par_Ditta = new SqlParameter("@Ditta", DBNull.Value);
            }
            else
            {
                par_Ditta = new SqlParameter("@Ditta", nomeDitta);
            }

            par_Ditta.SqlDbType = SqlDbType.VarChar;
            command.Parameters.Add(par_Ditta);

            command.CommandText = "DELETE FROM AS_ImprontaInf_DitteBFDitteImpronta "
                + " WHERE CodiceDittaBF = @Ditta";

            return command;
        }

        // Factory
        public static AS_ImprontaInf_DitteBFDitteImpronta_Collection GetDitteImprontaConDescrizione(string codiceDitta)
        {
            // Aliases I.Descrizione as DescrDittaImpronta so that GetByReaderRow_Descr finds it by
            // that name; the inner join drops link rows that have no matching anagrafi record.
            string cmdText = "SELECT D.CodiceDittaBF, I.Descrizione DescrDittaImpronta, D.Predefinito, D.CodiceAnagrafeDittaImprInf\r\n"
                + "FROM AS_ImprontaInf_AnagrafiDitte AS I INNER JOIN AS_ImprontaInf_DitteBFDitteImpronta AS D \r\n"
                + "    ON I.Codice = D.CodiceAnagrafeDittaImprInf\r\n"
                + "WHERE D.CodiceDittaBF = @codiceDitta";

            SqlCommand testComm = new SqlCommand(cmdText);

            // The company code reaches the query only through this VarChar parameter.
            SqlParameter codDitta = new SqlParameter("@codiceDitta", codiceDitta);
            codDitta.SqlDbType = SqlDbType.VarChar;

            testComm.Parameters.Add(codDitta);

            AS_ImprontaInf_DitteBFDitteImpronta_Collection coll = GetByDataReader_Descr(testComm);

            // An empty result becomes null, so callers must test for null rather than Count.
            if (coll.Count > 0)
                return coll;
            else
                return null;
        }

        /// <summary>
        /// Same read loop as GetByDataReader, but rows are built with GetByReaderRow_Descr. The
        /// command must therefore select DescrDittaImpronta as well as the three table columns; a
        /// missing column makes the reader indexer throw inside the loop, and the error surfaces
        /// wrapped in an Exception.
        /// </summary>
        public static AS_ImprontaInf_DitteBFDitteImpronta_Collection GetByDataReader_Descr(SqlCommand cmd)
        {
            AS_ImprontaInf_DitteBFDitteImpronta_Collection collPrincipale = new AS_ImprontaInf_DitteBFDitteImpronta_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;

            cn.Open();
            bool firstRow = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (firstRow)
                    {
                        firstRow = false;
                        try
                        {
                            // The pagination total is read from a totaleRigheQuery column on the
                            // first row only; when that column is absent or not an int, the empty
                            // catch leaves the property at its default.
                            collPrincipale.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    collPrincipale.Add(GetByReaderRow_Descr(rd));
                }
            }
            catch (SqlException sqlex)
            {
                // Both branches rethrow as a plain Exception with the same message and the
                // original as InnerException, so callers see Exception, not SqlException.
                throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is closed before the connection; this runs on success and on failure.
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                cn.Close();
                cn.Dispose();
            }

            return collPrincipale;
        }

        private static AS_ImprontaInf_DitteBFDitteImpronta GetByReaderRow_Descr(SqlDataReader rd)
        {
            // Reuses the plain row mapper for the three table columns, including setting IsNew to
            // false, then adds the joined description.
            AS_ImprontaInf_DitteBFDitteImpronta Obj = GetByReaderRow(rd);

            // DescrDittaImpronta
            if (rd["DescrDittaImpronta"] != System.DBNull.Value)
            {
                Obj.DescrDittaImpronta = Convert.ToString(rd["DescrDittaImpronta"]);
            }

            return Obj;
        }

        // Properties
        public string CodiceDittaBF
        {
            get { return _CodiceDittaBF; }
            set
            {
                _CodiceDittaBF = value;
            }
        }

        public string CodiceAnagrafeDittaImprInf
        {
            get { return _CodiceAnagrafeDittaImprInf; }
            set
            {
                _CodiceAnagrafeDittaImprInf = value;
            }
        }

        public string Predefinito
        {
            get { return _Predefinito; }
            set
            {
                _Predefinito = value;
            }
        }

        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        // Contructors
        public AS_ImprontaInf_DitteBFDitteImpronta()
        {
            // New objects start unsaved with Predefinito "N"; the two codes start null and would
            // be bound as DBNull.
            _IsNew = true;
            _Predefinito = "N";
        }

        // Metodi Statici
        private static AS_ImprontaInf_DitteBFDitteImpronta GetByReaderRow(SqlDataReader rd)
        {
            // A column read as DBNull leaves its field at the constructor default: null for the
            // codes, "N" for Predefinito. Setting IsNew to false makes a later Save run an UPDATE.
            AS_ImprontaInf_DitteBFDitteImpronta Obj = new AS_ImprontaInf_DitteBFDitteImpronta();

            // CodiceDittaBF
            if (rd["CodiceDittaBF"] != System.DBNull.Value)
            {
                Obj.CodiceDittaBF = Convert.ToString(rd["CodiceDittaBF"]);
            }

            // CodiceAnagrafeDittaImprInf
            if (rd["CodiceAnagrafeDittaImprInf"] != System.DBNull.Value)
            {
                Obj.CodiceAnagrafeDittaImprInf = Convert.ToString(rd["CodiceAnagrafeDittaImprInf"]);
            }

            // Predefinito
            if (rd["Predefinito"] != System.DBNull.Value)
            {
                Obj.Predefinito = Convert.ToString(rd["Predefinito"]);
            }

            Obj.IsNew = false;

            return Obj;
        }

        /// <summary>
        /// A null ColsOrder passes; any other value must match TnetSql.ORDINAMENTO_COLONNE_O_VUOTO,
        /// ignoring case, or an ArgumentException naming ColsOrder is thrown.
        /// </summary>
        private static void ControllaOrdinamento(string ColsOrder)
        {
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
        }

        public static AS_ImprontaInf_DitteBFDitteImpronta_Collection GetAllCollection()
        {
            SqlCommand cm = new SqlCommand("SELECT * FROM AS_ImprontaInf_DitteBFDitteImpronta ");

            return GetByDataReader(cm);
        }
        public static AS_ImprontaInf_DitteBFDitteImpronta_Collection GetAllCollection_Ord(string ColsOrder)
        {
            ControllaOrdinamento(ColsOrder);
            // ColsOrder is appended exactly as given once the pattern check has passed.
            SqlCommand cm = new SqlCommand("SELECT * FROM AS_ImprontaInf_DitteBFDitteImpronta ORDER BY " + ColsOrder + " ");

            return GetByDataReader(cm);
        }
        public static System.Data.DataTable GetAllDatatable()
        {
            string cmdText = @"SELECT * FROM AS_ImprontaInf_DitteBFDitteImpronta";

            return TnetSql.ExecuteReader(cmdText);

        }
        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            ControllaOrdinamento(ColsOrder);
            string cmdText = "SELECT * FROM AS_ImprontaInf_DitteBFDitteImpronta ORDER BY " + ColsOrder + " ";

            return TnetSql.ExecuteReader(cmdText);
        }
        /// <summary>
        /// Assigns a new connection to the caller's command, opens it, maps each row with
        /// GetByReaderRow, and closes the reader and connection in finally. GetAllCollection and
        /// GetAllCollection_Ord go through this method.
        /// </summary>
        public static AS_ImprontaInf_DitteBFDitteImpronta_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_ImprontaInf_DitteBFDitteImpronta_Collection collPrincipale = new AS_ImprontaInf_DitteBFDitteImpronta_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;

            cn.Open();
            bool firstRow = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (firstRow)
                    {
                        firstRow = false;
                        try
                        {
                            collPrincipale.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    collPrincipale.Add(GetByReaderRow(rd));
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
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                cn.Close();
                cn.Dispose();
            }

            return collPrincipale;
        }

        // Factory
        public static AS_ImprontaInf_DitteBFDitteImpronta GetByPk(object par_CodiceDittaBF, object par_CodiceAnagrafeDittaImprInf)
        {
            // The key is the pair of codes, so both are filtered; returns the first match or null.
            AS_ImprontaInf_DitteBFDitteImpronta_Query Query = new AS_ImprontaInf_DitteBFDitteImpronta_Query();

            Query.AddWhereUguale("CodiceDittaBF", par_CodiceDittaBF);
            Query.AddWhereUguale("CodiceAnagrafeDittaImprInf", par_CodiceAnagrafeDittaImprInf);

            AS_ImprontaInf_DitteBFDitteImpronta_Collection coll = Query.GetCollection();

            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }


        // Metodi di Istanza
        private void AddParameters(SqlCommand cmd)
        {
            // Binds all three fields as VarChar, with null sent as DBNull; the names match the
            // placeholders in both the INSERT and the UPDATE text.
            SqlParameter par_CodiceDittaBF;
            if (_CodiceDittaBF == null)
            {
                par_CodiceDittaBF = new SqlParameter("@CodiceDittaBF", System.DBNull.Value);
            }
            else
            {
                par_CodiceDittaBF = new SqlParameter("@CodiceDittaBF", _CodiceDittaBF);
            }

            par_CodiceDittaBF.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_CodiceDittaBF);

            SqlParameter par_CodiceAnagrafeDittaImprInf;
            if (_CodiceAnagrafeDittaImprInf == null)
            {
                par_CodiceAnagrafeDittaImprInf = new SqlParameter("@CodiceAnagrafeDittaImprInf", System.DBNull.Value);
            }
            else
            {
                par_CodiceAnagrafeDittaImprInf = new SqlParameter("@CodiceAnagrafeDittaImprInf", _CodiceAnagrafeDittaImprInf);
            }

            par_CodiceAnagrafeDittaImprInf.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_CodiceAnagrafeDittaImprInf);

            SqlParameter par_Predefinito;
            if (_Predefinito == null)
            {
                par_Predefinito = new SqlParameter("@Predefinito", System.DBNull.Value);
            }
            else
            {
                par_Predefinito = new SqlParameter("@Predefinito", _Predefinito);
            }

            par_Predefinito.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_Predefinito);
        }

        /// <summary>
        /// Verifica runs first, so an over-long value throws before any command exists; the command
        /// has no connection and is run by Insert or by the caller.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            cmd.CommandText = "INSERT INTO AS_ImprontaInf_DitteBFDitteImpronta"
                    + "(CodiceDittaBF, CodiceAnagrafeDittaImprInf, Predefinito)"
                    + " VALUES "
                    + "(@CodiceDittaBF, @CodiceAnagrafeDittaImprInf, @Predefinito)";

            return cmd;
        }

        public int Insert()
        {
            SqlCommand cmd = GetInsertCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        public SqlCommand GetUpdateCommand()
        {
            Verifica();

            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            // Only Predefinito changes; the two codes form the WHERE clause, so changing a code on
            // a loaded object makes the update hit a different row or none.
            cmd.CommandText = @"UPDATE AS_ImprontaInf_DitteBFDitteImpronta SET Predefinito = @Predefinito WHERE CodiceDittaBF = @CodiceDittaBF AND CodiceAnagrafeDittaImprInf = @CodiceAnagrafeDittaImprInf";

            return cmd;
        }

        public int Update()
        {
            SqlCommand cmd = GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Builds its own two parameters instead of calling AddParameters, and skips Verifica, so
        /// lengths are not checked before a delete.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand command = new SqlCommand();

            SqlParameter par_CodiceDittaBF;
            if (_CodiceDittaBF == null)
            {
                par_CodiceDittaBF = new SqlParameter("@CodiceDittaBF", System.DBNull.Value);
            }
            else
            {
                par_CodiceDittaBF = new SqlParameter("@CodiceDittaBF", _CodiceDittaBF);
            }

            par_CodiceDittaBF.SqlDbType = SqlDbType.VarChar;
            command.Parameters.Add(par_CodiceDittaBF);
            SqlParameter par_CodiceAnagrafeDittaImprInf;
            if (_CodiceAnagrafeDittaImprInf == null)
            {
                par_CodiceAnagrafeDittaImprInf = new SqlParameter("@CodiceAnagrafeDittaImprInf", System.DBNull.Value);
            }
            else
            {
                par_CodiceAnagrafeDittaImprInf = new SqlParameter("@CodiceAnagrafeDittaImprInf", _CodiceAnagrafeDittaImprInf);
            }

            par_CodiceAnagrafeDittaImprInf.SqlDbType = SqlDbType.VarChar;
            command.Parameters.Add(par_CodiceAnagrafeDittaImprInf);

            command.CommandText = "DELETE AS_ImprontaInf_DitteBFDitteImpronta"
                + " WHERE CodiceDittaBF = @CodiceDittaBF AND CodiceAnagrafeDittaImprInf = @CodiceAnagrafeDittaImprInf";

            return command;
        }

        public int Delete()
        {
            SqlCommand cmd = GetDeleteCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }

        /// <summary>
        /// Runs INSERT when IsNew is true and UPDATE otherwise; the returned count is discarded and
        /// IsNew is left as it was.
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
        /// Makes the same choice as Save but returns the command for the caller to execute.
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
        /// Null and empty values pass. The limits are 15, 20 and 1 characters, the same numbers
        /// GetLength reports; for example a Predefinito of "SI", two characters, throws.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_CodiceDittaBF) && _CodiceDittaBF.Length > 15)
            {
                throw new Exception("Campo CodiceDittaBF: la lunghezza eccede i 15 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_CodiceAnagrafeDittaImprInf) && _CodiceAnagrafeDittaImprInf.Length > 20)
            {
                throw new Exception("Campo CodiceAnagrafeDittaImprInf: la lunghezza eccede i 20 caratteri consentiti");
            }
            if (!string.IsNullOrEmpty(_Predefinito) && _Predefinito.Length > 1)
            {
                throw new Exception("Campo Predefinito: la lunghezza eccede i 1 caratteri consentiti");
            }
        }

        /// <summary>
        /// The comparison is exact and case-sensitive; any other name, such as "codicedittabf",
        /// returns -1.
        /// </summary>
        public static int GetLength(string campo) {
            if(campo == "CodiceDittaBF") { return 15; }
            if(campo == "CodiceAnagrafeDittaImprInf") { return 20; }
            if(campo == "Predefinito") { return 1; }
            return -1;
        }

        /// <summary>
        /// Constants for the three table columns; the finders above spell the same names as literal
        /// strings.
        /// </summary>
        public struct Columns {
            public const string CodiceDittaBF = "CodiceDittaBF";
            public const string CodiceAnagrafeDittaImprInf = "CodiceAnagrafeDittaImprInf";
            public const string Predefinito = "Predefinito";
        }
    }
}
