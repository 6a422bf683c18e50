/*
 * Maps rows of the WF_Email table, keyed by the text wfe_CodiceEmail and holding Testo and Corpo,
 * to objects and back. GetByDataReader runs a command on its own connection and builds one object
 * per row with GetByReaderRow, taking a paging total from the first row when one is present;
 * GetByPk goes through WF_Email_Query. Writes build parameterized INSERT, UPDATE or DELETE
 * commands, with Verifica checking lengths before insert and update. Save and GetSaveCommand
 * choose insert or update from IsNew.
 */
using System;
using System.Data.SqlClient;
using Microsoft.VisualBasic;
using System.Data.Sql;
using System.Data;
using System.Collections.Generic;

namespace DB
{
    //Entity
    public class WF_Email_Validation
    {//Presente per evitare problemi in VS2008 con CreateTypedFilesForDataNemespace
    }
    public class WF_Email : EntityGeneric
    {

        #region  Fields
        private String _wfe_CodiceEmail;
        private String _Testo;
        private String _Corpo;
        private Boolean _IsNew;
        #endregion


        #region Properties
        public String wfe_CodiceEmail
        {
            get { return _wfe_CodiceEmail; }
            set { _wfe_CodiceEmail = value; }
        }
        public String Testo
        {
            get { return _Testo; }
            set { _Testo = value; }
        }
        public String Corpo
        {
            get { return _Corpo; }
            set { _Corpo = value; }
        }
        public Boolean IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region Costruttori
        /// <summary>
        /// New objects start with IsNew true and all fields null, so a first Save inserts them and
        /// every unset field is sent as DBNull.
        /// </summary>
        public WF_Email()
        {
            _IsNew = true;
        }
        /// <summary>
        /// Copies the three columns of the current row, leaving a DBNull column as a null field,
        /// and clears IsNew so that Save will update.
        /// </summary>
        private static WF_Email GetByReaderRow(SqlDataReader rd)
        {
            WF_Email ClsRecord = new WF_Email();
            if (rd["wfe_CodiceEmail"] != DBNull.Value)
            {
                ClsRecord.wfe_CodiceEmail = Convert.ToString(rd["wfe_CodiceEmail"]);
            }
            if (rd["Testo"] != DBNull.Value)
            {
                ClsRecord.Testo = Convert.ToString(rd["Testo"]);
            }
            if (rd["Corpo"] != DBNull.Value)
            {
                ClsRecord.Corpo = Convert.ToString(rd["Corpo"]);
            }
            ClsRecord._IsNew = false;
            return ClsRecord;
        }
        /// <summary>
        /// The ORDER BY text is pasted into the SQL, so it must match TnetSql.ORDINAMENTO_COLONNE,
        /// ignoring case, or an ArgumentException is thrown. Null or empty text is returned
        /// unchecked.
        /// </summary>
        private static String VerificaOrdinamento(String ColsOrder)
        {
            if (!String.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
            {
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            return ColsOrder;
        }
        public static WF_Email_Collection GetAllCollection()
        {
            SqlCommand cmd = new SqlCommand("SELECT * FROM WF_Email ");
            return GetByDataReader(cmd);
        }
        public static WF_Email_Collection GetAllCollection_Ord(String ColsOrder)
        {
            SqlCommand cmd = new SqlCommand("SELECT * FROM WF_Email ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
            return GetByDataReader(cmd);
        }
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM WF_Email");
        }
        public static DataTable GetAllDatatable_Ord(String ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM WF_Email ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
        /// <summary>
        /// Replaces the command's Connection with a new one from TnetSql.ConnectionString, and
        /// closes it in finally along with the reader. An error from Open escapes unwrapped. Errors
        /// raised while reading are rethrown as a plain Exception, with the original as
        /// InnerException.
        /// </summary>
        public static WF_Email_Collection GetByDataReader(SqlCommand cmd)
        {
            WF_Email_Collection ClsRecordCollection = new WF_Email_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cn;
            cn.Open();
            bool Primariga = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    // Only the first row is probed for totaleRigheQuery; a missing or non-int
                    // column is ignored, and the total stays 0.
                    if (Primariga)
                    {
                        Primariga = false;
                        try
                        {
                            // provo a verificare se la stored prevede la paginazione

                            ClsRecordCollection.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }
                    ClsRecordCollection.Add(GetByReaderRow(rd));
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
                if (rd != null && !rd.IsClosed) { rd.Close(); }
                cn.Close();
                cn.Dispose();
            }

            return ClsRecordCollection;
        }


        /// <summary>
        /// Returns the first row whose code equals the argument, or null when none matches.
        /// </summary>
        public static WF_Email GetByPk(
					Object par_wfe_CodiceEmail
)
        {
            WF_Email_Query q = new WF_Email_Query();
            q.AddWhereUguale("wfe_CodiceEmail", par_wfe_CodiceEmail);
            WF_Email_Collection ClsRecordCollection = q.GetCollection();
            if (ClsRecordCollection.Count > 0)
            {
                return ClsRecordCollection[0];
            }
            else
            {
                return null;
            }
        }
        #endregion

        #region De(Serializzazione)
        /// <summary>
        /// Adds all three parameters as NVarChar, turning null fields into DBNull.Value; the insert
        /// and update statements both use every one of them.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter par_wfe_CodiceEmail;
            if (_wfe_CodiceEmail == null)
            {
                par_wfe_CodiceEmail = new SqlParameter("@wfe_CodiceEmail", DBNull.Value);
            }
            else
            {
                par_wfe_CodiceEmail = new SqlParameter("@wfe_CodiceEmail", _wfe_CodiceEmail);
            }
            par_wfe_CodiceEmail.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_wfe_CodiceEmail);
            SqlParameter par_Testo;
            if (_Testo == null)
            {
                par_Testo = new SqlParameter("@Testo", DBNull.Value);
            }
            else
            {
                par_Testo = new SqlParameter("@Testo", _Testo);
            }
            par_Testo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Testo);
            SqlParameter par_Corpo;
            if (_Corpo == null)
            {
                par_Corpo = new SqlParameter("@Corpo", DBNull.Value);
            }
            else
            {
                par_Corpo = new SqlParameter("@Corpo", _Corpo);
            }
            par_Corpo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Corpo);
        }
        /// <summary>
        /// Verifica throws for an over-long code or Testo before the command exists.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO WF_Email(wfe_CodiceEmail, Testo, Corpo) VALUES (@wfe_CodiceEmail, @Testo, @Corpo)";
            return cmd;
        }
        public int Insert()
        {
            SqlCommand cmd = GetInsertCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// Changes Testo and Corpo only. The row is found by the object's current wfe_CodiceEmail,
        /// so the code itself cannot be changed through Update.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "UPDATE WF_Email SET Testo = @Testo,Corpo = @Corpo WHERE wfe_CodiceEmail = @wfe_CodiceEmail";
            return cmd;
        }
        public int Update()
        {
            SqlCommand cmd = GetUpdateCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// Sends only the key and skips Verifica.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter par_wfe_CodiceEmail;
            if (_wfe_CodiceEmail == null)
            {
                par_wfe_CodiceEmail = new SqlParameter("@wfe_CodiceEmail", DBNull.Value);
            }
            else
            {
                par_wfe_CodiceEmail = new SqlParameter("@wfe_CodiceEmail", _wfe_CodiceEmail);
            }
            par_wfe_CodiceEmail.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_wfe_CodiceEmail);
            cmd.CommandText = "DELETE WF_Email WHERE wfe_CodiceEmail = @wfe_CodiceEmail";
            return cmd;
        }
        public int Delete()
        {
            SqlCommand cmd = GetDeleteCommand();
            return TnetSql.ExecuteNonQuery(cmd);
        }
        /// <summary>
        /// IsNew picks Insert or Update, and the int they return is discarded.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
            {
                Insert();
            }
            else
            {
                Update();
            }
        }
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
        #endregion
        #region Validazione
        /// <summary>
        /// Checks non-empty values only: a code of 11 characters or a Testo of 256 characters
        /// throws. Corpo has no limit here.
        /// </summary>
        private void Verifica()
        {
            if (!String.IsNullOrEmpty(_wfe_CodiceEmail) && _wfe_CodiceEmail.Length > 10)
            {
                throw new Exception("Campo wfe_CodiceEmail: la lunghezza eccede i 10 caratteri consentiti");
            }
            if (!String.IsNullOrEmpty(_Testo) && _Testo.Length > 255)
            {
                throw new Exception("Campo Testo: la lunghezza eccede i 255 caratteri consentiti");
            }
        }
        /// <summary>
        /// Gives the limit for a column name, matched case-sensitively: 10 and 255 as in Verifica,
        /// 0 for Corpo (which Verifica does not check), and -1 for unknown names.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "wfe_CodiceEmail") { return 10; }
            if (campo == "Testo") { return 255; }
            if (campo == "Corpo") { return 0; }
            return -1;
        }
        #endregion

        public struct Columns
        {
            public const string wfe_CodiceEmail = "wfe_CodiceEmail";
            public const string Testo = "Testo";
            public const string Corpo = "Corpo";
        }
    }
    /// <summary>
    /// A list of entities plus the paging total that GetByDataReader sets from totaleRigheQuery,
    /// which stays 0 otherwise.
    /// </summary>
    [Serializable()]
    public class WF_Email_Collection : List<WF_Email>
    {
        /// <summary>
        /// In caso di utilizzo di stored che prevedono la paginazione 
        /// memorizza il numero totale di righe che rispondrebbero senza paginazione
        /// </summary>
        private int _totaleRighePerPaginazione;
        public WF_Email_Collection()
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
}
