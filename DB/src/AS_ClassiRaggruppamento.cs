/*
 * Maps the AS_ClassiRaggruppamento table, a Codice key and a Descrizione, to objects and back.
 * Static finders either go through an AS_ClassiRaggruppamento_Query filter or send SQL to
 * GetByDataReader, which turns each row into an object through GetByReaderRow and marks it not
 * new. Sorted reads pass a caller's string through OrdineColonne, which rebuilds the ORDER BY
 * clause from the two known column names. Instance methods check lengths with Verifica, bind
 * fields with AddParameters and build INSERT, UPDATE or DELETE commands keyed on Codice; Save
 * chooses insert or update from IsNew.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    #region class AS_ClassiRaggruppamento
    public class AS_ClassiRaggruppamento : EntityGeneric
    {
        /// <summary>
        /// These names also form the list of columns that OrdineColonne accepts.
        /// </summary>
        public struct Columns
        {
            public const string Codice = "Codice";
            public const string Descrizione = "Descrizione";
        }

        #region Static Methods
        /// <summary>
        /// Returns the rows whose Descrizione equals the argument, or null when none match, never
        /// an empty collection.
        /// </summary>
        public static AS_ClassiRaggruppamento_Collection GetByDescrizione(object par_Descrizione)
        {
            AS_ClassiRaggruppamento_Query Filter = new AS_ClassiRaggruppamento_Query();
            Filter.AddWhereUguale(AS_ClassiRaggruppamento.Columns.Descrizione, par_Descrizione);
            AS_ClassiRaggruppamento_Collection c = Filter.GetCollection();
            if (c.Count > 0)
            {
                return c;
            }
            else
            {
                return null;
            }
        }
        #endregion

        #region Private Members
        private string _Codice;
        private string _Descrizione;
        /// <summary>
        /// True after the constructor and false after GetByReaderRow; Save and GetSaveCommand
        /// branch on it.
        /// </summary>
        private bool _IsNew;
        #endregion

        #region Public Properties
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
        #endregion

        #region Other Public Properties
        public bool IsNew
        {
          get { return this._IsNew; }
          set { this._IsNew = value; }
        }
        #endregion

        #region Constructors
        public AS_ClassiRaggruppamento()
        {
          // Descrizione starts as "" while Codice starts as null, so an unset Codice is bound as
          // DBNull.
          _IsNew = true;
          _Descrizione = "";
        }
        #endregion

        #region Public Methods - Static


        /// <summary>
        /// A DBNull column leaves the constructor default in place: Codice stays null and
        /// Descrizione stays "".
        /// </summary>
        private static AS_ClassiRaggruppamento GetByReaderRow(SqlDataReader rd)
        {
            AS_ClassiRaggruppamento _out = new AS_ClassiRaggruppamento();
            if (rd["Codice"] != DBNull.Value)
            {
                _out.Codice = Convert.ToString(rd["Codice"]);
            }
            if (rd["Descrizione"] != DBNull.Value)
            {
                _out.Descrizione = Convert.ToString(rd["Descrizione"]);
            }
            _out.IsNew = false;
            return _out;
        }

        public static AS_ClassiRaggruppamento_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_ClassiRaggruppamento "));
        }

        public static AS_ClassiRaggruppamento_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The sort clause comes only from OrdineColonne, which throws on anything it cannot
            // map, so no query runs for an invalid order.
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_ClassiRaggruppamento " + "ORDER BY " + OrdineColonne(ColsOrder) + " "));
        }

        /// <summary>
        /// Rebuilds a sort clause from comma-separated entries. Each entry is a column name,
        /// optionally in brackets, optionally followed by ASC or DESC; both parts match ignoring
        /// case and come out in canonical form. For example " descrizione desc ,[CODICE]" becomes
        /// "Descrizione DESC, Codice". Null or empty input yields one empty entry and throws, as do
        /// a trailing comma, an unknown column or a third word.
        /// </summary>
        private static string OrdineColonne(string ColsOrder)
        {
            string[] colonne = { Columns.Codice, Columns.Descrizione };
            string _out = "";
            foreach (string voce in (ColsOrder ?? "").Split(','))
            {
                string[] t = voce.Trim().Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (t.Length < 1 || t.Length > 2)
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                string nome = t[0];
                // Brackets are stripped only around a name of at least one character; "[]" stays
                // as it is and then fails the lookup.
                if (nome.Length > 2 && nome.StartsWith("[") && nome.EndsWith("]"))
                    nome = nome.Substring(1, nome.Length - 2);
                // The output uses the name from the list, not the caller's text, so only these two
                // column names reach the SQL.
                string col = Array.Find(colonne, c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
                if (col == null)
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                string dir = "";
                if (t.Length == 2)
                {
                    if (string.Equals(t[1], "ASC", StringComparison.OrdinalIgnoreCase) || string.Equals(t[1], "DESC", StringComparison.OrdinalIgnoreCase))
                        dir = " " + t[1].ToUpperInvariant();
                    else
                        throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                }
                // Entries are joined with ", " in input order.
                _out += (_out.Length > 0 ? ", " : "") + col + dir;
            }
            return _out;
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_ClassiRaggruppamento");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_ClassiRaggruppamento " + "ORDER BY " + OrdineColonne(ColsOrder) + " ");
        }


        /// <summary>
        /// Sets the caller's command Connection to a new connection built from
        /// TnetSql.ConnectionString, opens it and builds one object per row. The reader and
        /// connection are closed in finally, whether reading succeeds or throws.
        /// </summary>
        public static AS_ClassiRaggruppamento_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_ClassiRaggruppamento_Collection _out = new AS_ClassiRaggruppamento_Collection();

            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            cmd.Connection = cn;
            cn.Open();
            SqlDataReader rd = null;

            bool FirstRow = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (FirstRow)
                    {
                        FirstRow = false;
                        // Only the first row is checked for a totaleRigheQuery column; if it is
                        // absent or not an int, the empty catch leaves TotaleRighePerPaginazione
                        // untouched.
                        try { _out.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }
                    _out.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex)
            {
                // Both catch blocks rethrow as a plain Exception that keeps the message and the
                // original as InnerException.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                cn.Close();
                cn.Dispose();
            }

            return _out;
        }

        /// <summary>
        /// Returns the first row with this Codice, or null.
        /// </summary>
        public static AS_ClassiRaggruppamento GetByPk(object par_Codice)
        {
            AS_ClassiRaggruppamento_Query Filter = new AS_ClassiRaggruppamento_Query();
            Filter.AddWhereUguale(AS_ClassiRaggruppamento.Columns.Codice, par_Codice);
            AS_ClassiRaggruppamento_Collection c = Filter.GetCollection();
            if (c.Count > 0)
            {
                return c[0];
            }
            else
            {
                return null;
            }
        }
        #endregion

        #region Public Methods

        /// <summary>
        /// Binds both fields as VarChar, with null sent as DBNull; the names match the placeholders
        /// in the INSERT and UPDATE text, so one helper serves both.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter prm_Codice = null;
            if (this.Codice == null)
            {
                prm_Codice = new SqlParameter("@Codice", DBNull.Value);
            }
            else
            {
                prm_Codice = new SqlParameter("@Codice", this.Codice);
            }
            prm_Codice.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prm_Codice);
            SqlParameter prm_Descrizione = null;
            if (this.Descrizione == null)
            {
                prm_Descrizione = new SqlParameter("@Descrizione", DBNull.Value);
            }
            else
            {
                prm_Descrizione = new SqlParameter("@Descrizione", this.Descrizione);
            }
            prm_Descrizione.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prm_Descrizione);
        }

        /// <summary>
        /// Verifica runs before the command is built, so an over-long field throws and nothing is
        /// returned; the command carries no connection.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO AS_ClassiRaggruppamento(Codice, Descrizione) VALUES (@Codice, @Descrizione)";
            return cmd;
        }

        public int Insert()
        {
            // Returns whatever TnetSql.ExecuteNonQuery gives back for the command.
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Codice identifies the row and only Descrizione changes, so changing Codice on a
            // loaded object updates a different row or none.
            cmd.CommandText = "UPDATE AS_ClassiRaggruppamento SET Descrizione = @Descrizione WHERE Codice = @Codice";
            return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        /// Binds only Codice and does not call Verifica.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter prm_Codice = null;
            if (this.Codice == null)
            {
                prm_Codice = new SqlParameter("@Codice", DBNull.Value);
            }
            else
            {
                prm_Codice = new SqlParameter("@Codice", this.Codice);
            }
            prm_Codice.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(prm_Codice);
            cmd.CommandText = "DELETE AS_ClassiRaggruppamento WHERE Codice = @Codice";
            return cmd;
        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// IsNew is not changed afterwards, so an object inserted through Save still takes the
        /// INSERT branch on the next call.
        /// </summary>
        public void Save()
        {
            if (IsNew)
                Insert();
            else
                Update();
        }

        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        /// <summary>
        /// Null fields are skipped. Codice may have up to 15 characters and Descrizione up to 100,
        /// so a 16-character Codice throws.
        /// </summary>
        private void Verifica()
        {
            if (!(this._Codice == null))
            {
                if (_Codice.Length > 15)
                {
                    throw new Exception("Campo Codice: la lunghezza eccede i 15 caratteri consentiti");
                }
            }
            if (!(this._Descrizione == null))
            {
                if (_Descrizione.Length > 100)
                {
                    throw new Exception("Campo Descrizione: la lunghezza eccede i 100 caratteri consentiti");
                }
            }
        }
        #endregion
    }
    #endregion
}
