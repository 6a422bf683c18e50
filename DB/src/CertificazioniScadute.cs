/*
 * Maps the AS_CheckScadenzaCertificato table, which keeps one earliest certificate expiry date per
 * firm code and category code, to objects, and rebuilds those dates from other tables. Reads go
 * through GetByDataReader, which turns each row into an object marked as not new; the query class
 * and GetByPk filter through the same path. Writes build parameterised commands from the object's
 * fields, and Save chooses insert or update from IsNew. The AggiornaScadenzaCertificato methods
 * recompute the minimum date per firm and category, then insert, update or delete the stored row
 * so it matches. They report failures through a ref error string and a false return rather than by
 * throwing.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    #region class AS_CheckScadenzaCertificato
    public class AS_CheckScadenzaCertificato : EntityGeneric
    {
        /// <summary>
        /// Column names as used in SQL and in query filters; OrdineColonne only accepts sort
        /// columns from this list.
        /// </summary>
        public struct Columns
        {
            public const string CodiceDitta = "CodiceDitta";
            public const string CodiceCategoria = "CodiceCategoria";
            public const string DataMinimaScadenzaCertificato = "DataMinimaScadenzaCertificato";
        }
        /// <summary>
        /// Names of extra members that exist only as properties, with no matching database column.
        /// </summary>
        public struct ColumnsFix
        {
            public const string DataMinimaScadenzaCertificato_Str = "DataMinimaScadenzaCertificato_Str";
        }

        #region Private Members
        private string _CodiceDitta;
        /// <summary>
        /// Nullable so a database NULL is kept as null instead of being turned into a default
        /// value.
        /// </summary>
        private Nullable<int> _CodiceCategoria;
        private Nullable<DateTime> _DataMinimaScadenzaCertificato;
        private bool _IsNew;
        #endregion

        #region Public Properties
        public string CodiceDitta
        {
          get 
          {
              return this._CodiceDitta;
          }
          set 
          {
              this._CodiceDitta = value;
          }
        }
        public Nullable<int> CodiceCategoria
        {
          get 
          {
              return this._CodiceCategoria;
          }
          set 
          {
              this._CodiceCategoria = value;
          }
        }
        public Nullable<DateTime> DataMinimaScadenzaCertificato
        {
          get 
          {
              return this._DataMinimaScadenzaCertificato;
          }
          set 
          {
              this._DataMinimaScadenzaCertificato = value;
          }
        }
        /// <summary>
        /// Exposes the expiry date as text through TnetConvert; the setter writes the same backing
        /// field as DataMinimaScadenzaCertificato.
        /// </summary>
        public string DataMinimaScadenzaCertificato_Str
        {
            get
            {
                return TnetConvert.ToDataString(DataMinimaScadenzaCertificato);
            }
            set 
            {
                this._DataMinimaScadenzaCertificato = TnetConvert.ToDatetimeOrNull(value);
            }
        }
        #endregion

        #region Non-Nullable Public Properties
        /// <summary>
        /// A null CodiceCategoria is boxed to null, and Convert.ToInt32 turns null into 0, so
        /// callers get 0 when no category is set.
        /// </summary>
        public int NN_CodiceCategoria
        {
          get
          {
            try { return Convert.ToInt32(this.CodiceCategoria); }
            catch { return 0; }
          }
        }

        /// <summary>
        /// Convert.ToDateTime on a null object returns DateTime.MinValue, so a missing date yields
        /// that value; the 1900-01-01 value is returned only if the conversion throws.
        /// </summary>
        public DateTime NN_DataMinimaScadenzaCertificato
        {
          get
          {
            try { return Convert.ToDateTime(this.DataMinimaScadenzaCertificato); }
            catch { return new DateTime(1900, 1, 1); }
          }
        }
        #endregion

        #region Other Public Properties
        /// <summary>
        /// True for objects built with the constructor and false for those read from the database;
        /// Save and GetSaveCommand use it to pick insert or update.
        /// </summary>
        public bool IsNew
        {
          get { return this._IsNew; }
          set { this._IsNew = value; }
        }
        #endregion

        #region Constructors
        public AS_CheckScadenzaCertificato()
        {
          _IsNew = true;
        }
        #endregion

        #region Public Methods - Static


        /// <summary>
        /// Builds one object from the reader's current row, so the caller must already have called
        /// Read; a DBNull column leaves its property null.
        /// </summary>
        private static AS_CheckScadenzaCertificato GetByReaderRow(SqlDataReader rd)
        {
            AS_CheckScadenzaCertificato _out = new AS_CheckScadenzaCertificato();
            if (rd["CodiceDitta"] != DBNull.Value)
            {
                _out.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
            }
            if (rd["CodiceCategoria"] != DBNull.Value)
            {
                _out.CodiceCategoria = Convert.ToInt32(rd["CodiceCategoria"]);
            }
            if (rd["DataMinimaScadenzaCertificato"] != DBNull.Value)
            {
                _out.DataMinimaScadenzaCertificato = Convert.ToDateTime(rd["DataMinimaScadenzaCertificato"]);
            }
            _out.IsNew = false;
            return _out;
        }

        public static AS_CheckScadenzaCertificato_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_CheckScadenzaCertificato "));
        }

        /// <summary>
        /// The ORDER BY text comes from OrdineColonne, so only known column names and ASC or DESC
        /// end up in the SQL; anything else throws ArgumentException.
        /// </summary>
        public static AS_CheckScadenzaCertificato_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM AS_CheckScadenzaCertificato " + "ORDER BY " + OrdineColonne(ColsOrder) + " "));
        }

        /// <summary>
        /// Rebuilds an ORDER BY list from known parts. Example: "codiceditta desc,
        /// [CodiceCategoria]" becomes "CodiceDitta DESC, CodiceCategoria".
        /// </summary>
        private static string OrdineColonne(string ColsOrder)
        {
            string[] colonne = { Columns.CodiceDitta, Columns.CodiceCategoria, Columns.DataMinimaScadenzaCertificato };
            string _out = "";
            // A null or empty ColsOrder gives one empty item, which has no tokens and so throws
            // below; a trailing comma throws in the same way.
            foreach (string voce in (ColsOrder ?? "").Split(','))
            {
                string[] t = voce.Trim().Split(new char[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                // Each item must be a column name, optionally followed by a single direction word.
                if (t.Length < 1 || t.Length > 2)
                    throw new ArgumentException("Ordinamento non valido: " + ColsOrder);
                string nome = t[0];
                // Square brackets around a name are removed so "[CodiceDitta]" matches as well;
                // the length check keeps "[]" from being reduced to an empty name.
                if (nome.Length > 2 && nome.StartsWith("[") && nome.EndsWith("]"))
                    nome = nome.Substring(1, nome.Length - 2);
                // Matching ignores case, but the output uses the spelling from Columns, so no text
                // from the caller reaches the SQL.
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
                // Joins items with ", ". A column named twice is still emitted twice.
                _out += (_out.Length > 0 ? ", " : "") + col + dir;
            }
            return _out;
        }

        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_CheckScadenzaCertificato");
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM AS_CheckScadenzaCertificato " + "ORDER BY " + OrdineColonne(ColsOrder) + " ");
        }


        /// <summary>
        /// Runs the given command on a new connection and collects every row. Any CommandText set
        /// on cmd is kept, but its Connection is replaced.
        /// </summary>
        public static AS_CheckScadenzaCertificato_Collection GetByDataReader(SqlCommand cmd)
        {
            AS_CheckScadenzaCertificato_Collection _out = new AS_CheckScadenzaCertificato_Collection();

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
                    // Only the first row is checked for a totaleRigheQuery column. Commands
                    // without that column throw here, the empty catch swallows it, and the total
                    // stays 0.
                    if (FirstRow)
                    {
                        FirstRow = false;
                        try { _out.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }
                    _out.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex)
            {
                // Both handlers wrap the error in a plain Exception with the same message and keep
                // the original as InnerException.
                throw new Exception(ex.Message, ex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // Runs on success and on failure, so the reader and the connection are closed
                // either way.
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                cn.Close();
                cn.Dispose();
            }

            return _out;
        }

        /// <summary>
        /// Looks the row up by its two-part key through the query class. It returns the first
        /// match, or null when there is none.
        /// </summary>
        public static AS_CheckScadenzaCertificato GetByPk(object par_CodiceDitta, object par_CodiceCategoria)
        {
            AS_CheckScadenzaCertificato_Query Filter = new AS_CheckScadenzaCertificato_Query();
            Filter.AddWhereUguale(AS_CheckScadenzaCertificato.Columns.CodiceDitta, par_CodiceDitta);
            Filter.AddWhereUguale(AS_CheckScadenzaCertificato.Columns.CodiceCategoria, par_CodiceCategoria);
            AS_CheckScadenzaCertificato_Collection c = Filter.GetCollection();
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
        /// Adds all three column parameters with explicit SQL types, sending DBNull for null
        /// values. Insert and update share it, so their SQL has to use exactly these parameter
        /// names.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter prm_CodiceDitta = null;
            if (this.CodiceDitta == null)
            {
                prm_CodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
            }
            else
            {
                prm_CodiceDitta = new SqlParameter("@CodiceDitta", this.CodiceDitta);
            }
            prm_CodiceDitta.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_CodiceDitta);
            SqlParameter prm_CodiceCategoria = null;
            if (!this.CodiceCategoria.HasValue)
            {
                prm_CodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
            }
            else
            {
                prm_CodiceCategoria = new SqlParameter("@CodiceCategoria", this.CodiceCategoria);
            }
            prm_CodiceCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_CodiceCategoria);
            SqlParameter prm_DataMinimaScadenzaCertificato = null;
            if (!this.DataMinimaScadenzaCertificato.HasValue)
            {
                prm_DataMinimaScadenzaCertificato = new SqlParameter("@DataMinimaScadenzaCertificato", DBNull.Value);
            }
            else
            {
                prm_DataMinimaScadenzaCertificato = new SqlParameter("@DataMinimaScadenzaCertificato", this.DataMinimaScadenzaCertificato);
            }
            prm_DataMinimaScadenzaCertificato.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(prm_DataMinimaScadenzaCertificato);
        }

        /// <summary>
        /// Verifica runs first, so an over-long CodiceDitta throws before any command is built.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO AS_CheckScadenzaCertificato(CodiceDitta, CodiceCategoria, DataMinimaScadenzaCertificato) VALUES (@CodiceDitta, @CodiceCategoria, @DataMinimaScadenzaCertificato)";
            return cmd;
        }

        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        /// <summary>
        /// Only the date changes; the firm and category parameters pick out the row, so an update
        /// cannot change the key.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "UPDATE AS_CheckScadenzaCertificato SET DataMinimaScadenzaCertificato = @DataMinimaScadenzaCertificato WHERE CodiceDitta = @CodiceDitta AND CodiceCategoria = @CodiceCategoria";
            return cmd;
        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        /// Needs only the two key parameters, so it skips AddParameters and Verifica.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter prm_CodiceDitta = null;
            if (this.CodiceDitta == null)
            {
                prm_CodiceDitta = new SqlParameter("@CodiceDitta", DBNull.Value);
            }
            else
            {
                prm_CodiceDitta = new SqlParameter("@CodiceDitta", this.CodiceDitta);
            }
            prm_CodiceDitta.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(prm_CodiceDitta);
            SqlParameter prm_CodiceCategoria = null;
            if (!this.CodiceCategoria.HasValue)
            {
                prm_CodiceCategoria = new SqlParameter("@CodiceCategoria", DBNull.Value);
            }
            else
            {
                prm_CodiceCategoria = new SqlParameter("@CodiceCategoria", this.CodiceCategoria);
            }
            prm_CodiceCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(prm_CodiceCategoria);
            cmd.CommandText = "DELETE AS_CheckScadenzaCertificato WHERE CodiceDitta = @CodiceDitta AND CodiceCategoria = @CodiceCategoria";
            return cmd;
        }

        /// <summary>
        /// Returns the affected row count from ExecuteNonQuery; 0 means no row had that key.
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Uses IsNew to choose Insert or Update. Objects read from the database have IsNew false,
        /// so Save updates them.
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
        /// Only CodiceDitta is checked, against a limit of 15 characters; a null code passes.
        /// </summary>
        private void Verifica()
        {
            if (!(this._CodiceDitta == null))
            {
                if (_CodiceDitta.Length > 15)
                {
                    throw new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
                }
            }
        }

        /// <summary>
        /// The switch is case-sensitive: "CodiceDitta" gives 15, and any other name, including a
        /// differently cased one, gives -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            switch (campo)
            {
                case "CodiceDitta":
                    return 15;
                default:
                    return -1;
            }
        }

        /// <summary>
        /// Recomputes the category's date for every firm returned by Ditte.GetAllCollection. A
        /// failing firm does not stop the loop: its message is appended to Error without a
        /// separator, and the method returns false if any firm failed.
        /// </summary>
        public static bool AggiornaScadenzaCertificatoByCategoria(object par_CodCategoria, object DEscrizioneCategoria, ref string Error)
        {
            Ditte_Collection l = DB.Ditte.GetAllCollection();
            bool ritorno = true;
            string erroreDitta = "";
            foreach (Ditte d in l)
            {
                // Cleared for each firm so one firm's message is not appended again for the next
                // firm.
                erroreDitta = "";
                if (!AggiornaScadenzaCertificatoByCategoria(d.Codice, par_CodCategoria, DEscrizioneCategoria,ref erroreDitta))
                {
                    ritorno = false;
                    Error = Error + erroreDitta;
                }
            }
            return ritorno;
        }

        /// <summary>
        /// Recomputes the stored date for one firm and category: the earliest expiry date in the
        /// category's P_ table, or removal of the stored row when no date is found. Any exception
        /// is caught, Error is overwritten with a message holding the firm, the category
        /// description and the full exception text, and the method returns false.
        /// </summary>
        public static bool AggiornaScadenzaCertificatoByCategoria(object par_CodDitta, object par_CodCategoria, object DEscrizioneCategoria, ref string Error)
        {
            try
            {

                // The table name is built from the category description. Doubling "]" keeps the
                // whole name inside the bracketed identifier. The query counts only rows with
                // FirmaDigitale 'S' for the firm, and skips fields already used by lots of this
                // category whose state is 'F' or whose PDA_Stato is set.
                string sql = " select min([Data scadenza certificato]) as dataMin from [P_" + Convert.ToString(DEscrizioneCategoria).Replace("]", "]]") + @"]     where FirmaDigitale='S'   and CodiceDitta=@CodiceDitta   and IdCampo not in (             SELECT DISTINCT  AS_Lotti_Corpo.CodCampo             FROM            AS_Lotti_Corpo INNER JOIN                                      AS_Lotti_Testata ON AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice             WHERE        (AS_Lotti_Corpo.CodCategoria = @CodCategoria) and (Stato='F' or  PDA_Stato is not null)    ) ";

                SqlCommand cmdC = new SqlCommand();
                cmdC.CommandText = sql;

                SqlParameter prmCodCat = new SqlParameter("@CodCategoria", par_CodCategoria);
                prmCodCat.SqlDbType = System.Data.SqlDbType.Int;
                cmdC.Parameters.Add(prmCodCat);

                SqlParameter prmd = new SqlParameter("@CodiceDitta", par_CodDitta);
                prmd.SqlDbType = System.Data.SqlDbType.NVarChar;
                cmdC.Parameters.Add(prmd);

                // MIN over no matching rows still returns one row, holding NULL.
                DataTable dstDati = TnetSql.ExecuteReader(cmdC);
                bool NonPresenti = false;
                if (dstDati != null)
                {
                    if (dstDati.Rows.Count > 0)
                    {
                        // A DBNull result turns into an empty string through ToString, so a NULL
                        // minimum counts as no date found and leads to the delete branch.
                        NonPresenti = string.IsNullOrEmpty(dstDati.Rows[0][0].ToString());
                        if (!string.IsNullOrEmpty(dstDati.Rows[0][0].ToString()))
                        {
                            DateTime dt;
                            dt = DateTime.MinValue;
                            // The value goes through text and is parsed with the current culture.
                            // If parsing fails, dt is left as DateTime.MinValue and that value is
                            // stored.
                            DateTime.TryParse(dstDati.Rows[0][0].ToString(), out dt);
                            // Writes to the existing row when there is one, or inserts a new row
                            // for this firm and category.
                            AS_CheckScadenzaCertificato ef = AS_CheckScadenzaCertificato.GetByPk(par_CodDitta, par_CodCategoria);
                            if (ef != null)
                            {
                                ef.DataMinimaScadenzaCertificato = dt;
                                ef.Update();
                            }
                            else
                            {
                                ef = new AS_CheckScadenzaCertificato();
                                // Convert.ToInt32 throws if the category code cannot be converted;
                                // the outer catch then reports it as a failure.
                                ef.CodiceCategoria = Convert.ToInt32( par_CodCategoria);
                                ef.CodiceDitta = par_CodDitta.ToString();
                                ef.DataMinimaScadenzaCertificato = dt;
                                ef.Insert();
                            }
                        }
                    }
                    else
                    {
                        NonPresenti = true;
                    }
                }
                else
                {
                    NonPresenti = true;
                }


                // With no qualifying date, any stored row for this firm and category is deleted; a
                // missing row needs no action.
                if (NonPresenti)
                {
                    AS_CheckScadenzaCertificato ef = AS_CheckScadenzaCertificato.GetByPk(par_CodDitta, par_CodCategoria);
                    if (ef != null)
                    {
                        ef.Delete();
                    }


                }
                return true;
            }
            catch (Exception ex)
            {
                Error = "Impossibile Aggiornare la datatscadenza certificato. Ditta: '" + par_CodDitta + "' Categoria: '" + DEscrizioneCategoria + "' Err:" + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Finds every distinct firm and category pair linked to one lot and recomputes the date
        /// for each. Errors from the pairs are each followed by a newline; a lot with no rows
        /// returns true with nothing changed.
        /// </summary>
        public static bool AggiornaScadenzaCertificatoByLotto(object  parCodLotto,ref string Error)
        {
            try
            {
                bool ritorno = true;
                // The category description comes from TestataProspettiva, and the per-category
                // method uses it to build the P_ table name.
                string sql = @" SELECT    distinct    TestataProspettiva.Codice as CodiceCateg, TestataProspettiva.Descrizione as DescrizioneCateg,AS_Lotti_Testata.CodiceDitta as CodiceDitta  FROM            AS_Lotti_Corpo INNER JOIN                            AS_Lotti_Testata ON AS_Lotti_Corpo.CodLotto = AS_Lotti_Testata.Codice INNER JOIN                            TestataProspettiva ON AS_Lotti_Corpo.CodCategoria = TestataProspettiva.Codice   WHERE        (AS_Lotti_Testata.Codice = @codiceLotto)";
                SqlCommand cmdC = new SqlCommand();
                cmdC.CommandText = sql;
                SqlParameter prmL = new SqlParameter("@codiceLotto", parCodLotto);
                prmL.SqlDbType = System.Data.SqlDbType.Int;
                cmdC.Parameters.Add(prmL);
                DataTable dstCategorie = TnetSql.ExecuteReader(cmdC);
                if (dstCategorie != null)
                {
                    if (dstCategorie.Rows.Count > 0)
                    {
                        foreach (DataRow riga in dstCategorie.Rows)
                        {
                            string Err = "";
                            // Err is a new string for each row, so every row's message is added on
                            // its own.
                            if (!AggiornaScadenzaCertificatoByCategoria(riga["CodiceDitta"], riga["CodiceCateg"], riga["DescrizioneCateg"],ref Err))
                            {
                                Error = Error +  Err + Environment.NewLine;
                                ritorno = false;
                            }
                        }
                    }
                }
                return ritorno;
            }
            catch (Exception ex)
            {
                // A failure of the lot query itself replaces Error instead of appending to it.
                Error = "Impossibile Aggiornare la datatscadenza certificato. " + ex.ToString();
                return false;
            }
        }
        #endregion
    }
    #endregion



    #region Collection
    /// <summary>
    /// Holds a query's rows plus the total row count read from the first row by GetByDataReader.
    /// </summary>
    [Serializable()]
    public class AS_CheckScadenzaCertificato_Collection : List<AS_CheckScadenzaCertificato>
    {
        int _totaleRighePerPaginazione;
        /// <summary>
        /// Stays 0 unless the result set has an integer totaleRigheQuery column.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
    #endregion

    #region Query class
    /// <summary>
    /// Sets the SQL and column types used by the EntityQuery base class to build filtered and paged
    /// commands for this table.
    /// </summary>
    public class AS_CheckScadenzaCertificato_Query : EntityQuery
    {
        public AS_CheckScadenzaCertificato_Query()
        {
            // The table is wrapped in a subquery with the same alias, so conditions added later
            // can name its columns directly.
            this.select = "SELECT * FROM (SELECT * FROM AS_CheckScadenzaCertificato) AS AS_CheckScadenzaCertificato";
            this.selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM AS_CheckScadenzaCertificato) AS AS_CheckScadenzaCertificato";
            // Gives the base class the SQL type of each column, matching the types that
            // AddParameters uses.
            EntityQuery_ColumnSqlDbType tipColonne = new EntityQuery_ColumnSqlDbType();
            tipColonne.Add(AS_CheckScadenzaCertificato.Columns.CodiceDitta, SqlDbType.NVarChar);
            tipColonne.Add(AS_CheckScadenzaCertificato.Columns.CodiceCategoria, SqlDbType.Int);
            tipColonne.Add(AS_CheckScadenzaCertificato.Columns.DataMinimaScadenzaCertificato, SqlDbType.DateTime);
            this.ColumnCollectionSqldbtype = tipColonne;
        }
        public AS_CheckScadenzaCertificato_Collection GetCollection()
        {
            return AS_CheckScadenzaCertificato.GetByDataReader(this.GetSqlCommand());
        }
        /// <summary>
        /// The paged command comes from the base class; GetByDataReader then fills
        /// TotaleRighePerPaginazione if that command returns a totaleRigheQuery column.
        /// </summary>
        public AS_CheckScadenzaCertificato_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return AS_CheckScadenzaCertificato.GetByDataReader(this.GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
    #endregion
}
