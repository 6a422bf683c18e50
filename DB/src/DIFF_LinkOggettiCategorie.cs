/*
 * Maps rows of the DIFF_LinkOggettiCategorie table to objects and back, where each row is
 * identified by six columns: AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie
 * and Registro. The static readers take one of two routes. Some build a
 * DIFF_LinkOggettiCategorie_Query with column conditions. Others pass a SqlCommand to
 * GetByDataReader, which opens its own connection from TnetSql.ConnectionString and turns each row
 * into an instance through GetByReaderRow. Instances read from the table have IsNew false and new
 * ones start true, and Save uses that flag to choose between Insert and Update. Insert and Update
 * run Verifica to check string lengths and then bind all six fields through AddParameters, while
 * Delete removes dependent link rows and the row itself in one TnetSql transaction.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Data.SqlClient;


namespace DB
{
    /// <summary>
    /// Classe che rappresenta un oggetto nella tabella DIFF_LinkOggettiCategorie
    /// </summary>
    public class DIFF_LinkOggettiCategorie : EntityGeneric
    {
        #region Membri
        /// <summary>
        /// Backing fields for the six table columns; each string stays null until set, and
        /// AddParameters and GetDeleteCommand send a null field as DBNull.
        /// </summary>
        private string _AziendaBusiness;
        private string _CodOggetto;
        private string _TipologiaOggetto;
        /// <summary>
        /// Nullable so that a row whose CodCategoria is NULL can be represented; NN_CodCategoria
        /// reads an empty value as 0.
        /// </summary>
        private Nullable<int> _CodCategoria;
        private string _Serie;
        private string _Registro;

        /// <summary>
        /// Chooses the path in Save and GetSaveCommand: the constructor sets it to true and
        /// GetByReaderRow sets it to false for rows read from the table.
        /// </summary>
        private bool _IsNew;
        #endregion

        #region ColumnsStruct
        /// <summary>
        /// Struttura delle colonne della tabella DIFF_LinkOggettiCategorie
        /// </summary>
        public struct Columns
        {
            /// <summary>
            /// Column names as they appear in the table; NormalizzaOrdinamento accepts only these
            /// names when it rebuilds an ORDER BY.
            /// </summary>
            public const string AziendaBusiness = "AziendaBusiness";
            public const string CodOggetto = "CodOggetto";
            public const string TipologiaOggetto = "TipologiaOggetto";
            public const string CodCategoria = "CodCategoria";
            public const string Serie = "Serie";
            public const string Registro = "Registro";
        }
        #endregion

        #region INFO statiche

        /// <summary>
        /// Filters on two columns only and binds its parameters directly instead of using the query
        /// object. Convert.ToString turns a null argument into an empty string, so a null never
        /// matches NULL cells. Unlike the GetBy methods, it returns an empty collection rather than
        /// null when nothing matches.
        /// </summary>
        public static DIFF_LinkOggettiCategorie_Collection GetByAziendaBusCodOggetto(object AziendaBus, object CodOggettoBus)
        {
            var cmd = new SqlCommand("SELECT * FROM DIFF_LinkOggettiCategorie WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto");
            cmd.Parameters.AddWithValue("@AziendaBusiness", Convert.ToString(AziendaBus));
            cmd.Parameters.AddWithValue("@CodOggetto", Convert.ToString(CodOggettoBus));
            return GetByDataReader(cmd);
        }

        /// <summary>
        /// Restituisce la raccolta di oggetti (DIFF_LinkOggettiCategorie) richiesti (se esistono)
        /// </summary>
        public static DIFF_LinkOggettiCategorie_Collection GetBy(object par_AziendaBusiness, object par_CodOggetto, object par_Serie, object par_Registro)
        {
            // Adds one condition per argument through AddWhereUguale, then collects the matching
            // rows through GetCollection.
            var ogg = new DIFF_LinkOggettiCategorie_Query();
            ogg.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
            ogg.AddWhereUguale("CodOggetto", par_CodOggetto);
            ogg.AddWhereUguale("Serie", par_Serie);
            ogg.AddWhereUguale("Registro", par_Registro);
            var cc = ogg.GetCollection();
            // An empty result gives null rather than an empty collection, so callers must check
            // for null before iterating; the other GetBy methods follow the same rule.
            if (cc.Count > 0)
            {
                return cc;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Works like the four-argument overload but also filters on TipologiaOggetto and
        /// CodCategoria, covering all six columns. Unlike GetByPk it returns the whole collection,
        /// or null when it is empty.
        /// </summary>
        public static DIFF_LinkOggettiCategorie_Collection GetBy(object par_azienda, object par_oggetto ,object par_tipologiaOggetto, object par_codCategoria, object par_serie,object par_registro)
        {
            var ogg = new DIFF_LinkOggettiCategorie_Query();
            ogg.AddWhereUguale("AziendaBusiness", par_azienda);
            ogg.AddWhereUguale("CodOggetto", par_oggetto);
            ogg.AddWhereUguale("TipologiaOggetto", par_tipologiaOggetto);
            ogg.AddWhereUguale("CodCategoria", par_codCategoria);
            ogg.AddWhereUguale("Serie", par_serie);
            ogg.AddWhereUguale("Registro", par_registro);
            var cc = ogg.GetCollection();
            if (cc.Count > 0)
            {
                return cc;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Uses the same five equality conditions as the six-argument GetBy, but CodCategoria is
        /// tested with AddWhereDiverso instead of AddWhereUguale; null when no row qualifies.
        /// </summary>
        public static DIFF_LinkOggettiCategorie_Collection GetByDiversoDaCategoria(object par_azienda, object par_oggetto, object par_tipologiaOggetto, object par_codCategoria, object par_serie, object par_registro)
        {
            var ogg = new DIFF_LinkOggettiCategorie_Query();
            ogg.AddWhereUguale("AziendaBusiness", par_azienda);
            ogg.AddWhereUguale("CodOggetto", par_oggetto);
            ogg.AddWhereUguale("TipologiaOggetto", par_tipologiaOggetto);
            ogg.AddWhereDiverso("CodCategoria", par_codCategoria);
            ogg.AddWhereUguale("Serie", par_serie);
            ogg.AddWhereUguale("Registro", par_registro);
            var cc = ogg.GetCollection();
            if (cc.Count > 0)
            {
                return cc;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Filters on AziendaBusiness, TipologiaOggetto and CodOggetto, and leaves CodCategoria,
        /// Serie and Registro unconstrained; null when nothing matches.
        /// </summary>
        public static DIFF_LinkOggettiCategorie_Collection GetByAzCodOggTipOgg(object par_azienda,object par_codOggetto, object par_tipologiaOggetto )
        {
            var ogg = new DIFF_LinkOggettiCategorie_Query();
            ogg.AddWhereUguale("AziendaBusiness", par_azienda);
            ogg.AddWhereUguale("TipologiaOggetto", par_tipologiaOggetto);
            ogg.AddWhereUguale("CodOggetto", par_codOggetto);
            var cc = ogg.GetCollection();
            if (cc.Count > 0)
            {
                return cc;
            }
            else
            {
                return null;
            }
        }




        #endregion

        #region Costruttori

        /// <summary>
        /// Costruttore
        /// </summary>
        public DIFF_LinkOggettiCategorie()
        {

            // Marks the instance as not yet stored, so the first Save on it calls Insert.
            this._IsNew = true;
        }
        #endregion

        #region Proprietà
        /// <summary>
        /// (Getter/Setter)
        /// </summary>
        public string AziendaBusiness
        {
            get { return this._AziendaBusiness; }
            set { this._AziendaBusiness = value; }
        }
        /// <summary>
        /// (Getter/Setter)
        /// </summary>
        public string CodOggetto
        {
            get { return this._CodOggetto; }
            set { this._CodOggetto = value; }
        }

        public string TipologiaOggetto
        {
            get { return this._TipologiaOggetto; }
            set { this._TipologiaOggetto = value; }
        }

        public Nullable<int> CodCategoria
        {
            get { return this._CodCategoria; }
            set { this._CodCategoria = value; }
        }
        /// <summary>
        /// (Getter/Setter)
        /// </summary>
        public string Serie
        {
            get { return this._Serie; }
            set { this._Serie = value; }
        }
        /// <summary>
        /// (Getter/Setter)
        /// </summary>
        public string Registro
        {
            get { return this._Registro; }
            set { this._Registro = value; }
        }

        /// <summary>
        /// Ritorna numero 0 quando non ho la categoria
        /// </summary>
        public int NN_CodCategoria
        {
            // Convert.ToInt32 receives the nullable as a boxed object, and a null object converts
            // to 0. An empty CodCategoria therefore yields 0 without reaching the catch, while a
            // value such as 7 returns 7.
            get
            {
                try { return Convert.ToInt32(_CodCategoria); }
                catch { return 0; }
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
        #endregion

        #region Metodi

        #region Metodi Statici

        /// <summary>
        /// Restituisce un'istanza della classe corrente, costruita in base ai valori delle colonne della tabella DIFF_LinkOggettiCategorie
        /// </summary>
        private static DIFF_LinkOggettiCategorie GetByReaderRow(SqlDataReader rd)
        {
            // Each column is copied only when it is not DBNull, so a NULL string column leaves its
            // property null and a NULL CodCategoria leaves it without a value. The reader must
            // expose all six column names, because the name indexer throws for a missing one.
            DIFF_LinkOggettiCategorie obj = new DIFF_LinkOggettiCategorie();
            if (rd["AziendaBusiness"] != DBNull.Value)
                obj.AziendaBusiness = Convert.ToString(rd["AziendaBusiness"]);
            if (rd["CodOggetto"] != DBNull.Value)
                obj.CodOggetto = Convert.ToString(rd["CodOggetto"]);
            if (rd["TipologiaOggetto"] != DBNull.Value)
                obj.TipologiaOggetto = Convert.ToString(rd["TipologiaOggetto"]);
            if (rd["CodCategoria"] != DBNull.Value)
                obj.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            if (rd["Serie"] != DBNull.Value)
                obj.Serie = Convert.ToString(rd["Serie"]);
            if (rd["Registro"] != DBNull.Value)
                obj.Registro = Convert.ToString(rd["Registro"]);

            // Rows read from the table are existing records, so a Save on them takes the Update
            // path.
            obj.IsNew = false;
            return obj;
        }

        /// <summary>
        /// Restituisce una raccolta di oggetti (DIFF_LinkOggettiCategorie)
        /// </summary>
        public static DIFF_LinkOggettiCategorie_Collection GetAllCollection()
        {
            // Reads every row with no filter or ordering; an empty table gives an empty
            // collection, not null.
            return GetByDataReader(new SqlCommand("SELECT * FROM DIFF_LinkOggettiCategorie "));
        }

        /// <summary>
        /// Restituisce una raccolta di oggetti (DIFF_LinkOggettiCategorie)
        /// </summary>
        /// <param name="ColsOrder">Stringa con le colonne utilizzate 
        /// per l'ordinamento dei dati ordinate come da sintassi ORDER BY</param>
        public static DIFF_LinkOggettiCategorie_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // The ordering text is never concatenated as given. NormalizzaOrdinamento rebuilds it
            // from the known column names and throws ArgumentException for anything else.
            return GetByDataReader(new SqlCommand("SELECT * FROM DIFF_LinkOggettiCategorie ORDER BY " + NormalizzaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Ricostruisce la clausola ORDER BY ammettendo solo le colonne della tabella seguite facoltativamente da ASC/DESC
        /// </summary>
        private static string NormalizzaOrdinamento(string ColsOrder)
        {
            // A null or blank input throws before any parsing. Example: "codoggetto desc, [Serie]"
            // is split at the comma. The first piece gives the tokens codoggetto and desc, matches
            // CodOggetto ignoring case, and becomes "[CodOggetto] DESC". The second piece is
            // trimmed to "[Serie]", loses its brackets and becomes "[Serie]". The result is
            // "[CodOggetto] DESC, [Serie]".
            if (String.IsNullOrWhiteSpace(ColsOrder))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            string[] colonne = { Columns.AziendaBusiness, Columns.CodOggetto, Columns.TipologiaOggetto, Columns.CodCategoria, Columns.Serie, Columns.Registro };
            var risultato = new List<string>();
            // Each comma-separated piece must hold one or two whitespace-separated tokens. An
            // empty piece, such as the tail of "Serie,", has zero tokens and throws.
            foreach (var parte in ColsOrder.Split(','))
            {
                var token = parte.Trim().Split(new[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                if (token.Length < 1 || token.Length > 2)
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                string nome = token[0];
                // Brackets are stripped only when something lies between them, so "[]" is kept as
                // it is, matches no column and throws.
                if (nome.Length > 2 && nome.StartsWith("[") && nome.EndsWith("]"))
                    nome = nome.Substring(1, nome.Length - 2);
                // Matching ignores case, but the name emitted is the one from the column list, so
                // "serie" becomes "[Serie]".
                string col = Array.Find(colonne, c => String.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
                if (col == null)
                    throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                string dir = "";
                // An optional second token must be ASC or DESC in any letter case and is emitted
                // in upper case; any other word throws.
                if (token.Length == 2)
                {
                    if (String.Equals(token[1], "ASC", StringComparison.OrdinalIgnoreCase) || String.Equals(token[1], "DESC", StringComparison.OrdinalIgnoreCase))
                        dir = " " + token[1].ToUpperInvariant();
                    else
                        throw new ArgumentException("Ordinamento non valido", "ColsOrder");
                }
                risultato.Add("[" + col + "]" + dir);
            }
            // The pieces are rejoined with a comma and a space, each column in brackets and in the
            // order given.
            return String.Join(", ", risultato);
        }

        /// <summary>
        /// Restituisce una tabella (DataTable) di oggetti (DIFF_LinkOggettiCategorie)
        /// </summary>
        public static System.Data.DataTable GetAllDatatable()
        {
            // Performs the same unfiltered read as GetAllCollection but returns a DataTable, so no
            // instances or IsNew flags are produced.
            return TnetSql.ExecuteReader("SELECT * FROM DIFF_LinkOggettiCategorie");
        }

        /// <summary>
        /// Restituisce una tabella (DataTable) di oggetti (DIFF_LinkOggettiCategorie)
        /// </summary>
        /// <param name="ColsOrder">Stringa con le colonne utilizzate 
        /// per l'ordinamento dei dati ordinate come da sintassi ORDER BY</param>
        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            // Applies the same ORDER BY checks as GetAllCollection_Ord before the text reaches
            // TnetSql.
            return TnetSql.ExecuteReader("SELECT * FROM DIFF_LinkOggettiCategorie ORDER BY " + NormalizzaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Restituisce una raccolta di oggetti (DIFF_LinkOggettiCategorie) in base ai parametri del comando passato
        /// </summary>
        public static DIFF_LinkOggettiCategorie_Collection GetByDataReader(SqlCommand cmd)
        {
            // Opens a fresh connection from TnetSql.ConnectionString on every call and assigns it
            // to the caller's command, replacing any connection already set on it.
            DIFF_LinkOggettiCategorie_Collection ret = new DIFF_LinkOggettiCategorie_Collection();
            using (var conn = new SqlConnection(TnetSql.ConnectionString))
            {
                SqlDataReader rd = null;
                cmd.Connection = conn;
                conn.Open();
                bool first = true;

                try
                {
                    rd = cmd.ExecuteReader();
                    // On the first row only, a totaleRigheQuery column, if the query supplies one
                    // holding an int, is copied to TotaleRighePerPaginazione. A missing column or
                    // a different type is silently ignored. Every row, the first included, is then
                    // added through GetByReaderRow.
                    while (rd.Read())
                    {
                        //mi prendo il totale righe
                        if (first) { first = false; try { ret.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; } catch { } }
                        ret.Add(GetByReaderRow(rd));
                    }
                }
                catch (SqlException e)
                {
                    // Both handlers rewrap the error in a plain Exception that keeps the original
                    // message and inner exception, so a SqlException reaches callers only as the
                    // inner exception.
                    throw new Exception(e.Message, e);
                }
                catch (Exception ex)
                {
                    throw new Exception(ex.Message, ex);
                }
                finally
                {
                    // The reader is closed before the connection, whether the read succeeded or
                    // threw.
                    if (rd != null && !rd.IsClosed) rd.Close();
                    conn.Close();
                    conn.Dispose();
                }
            }

            // An empty result yields an empty collection, never null.
            return ret;
        }

        /// <summary>
        /// Restituisce l'oggetto(DIFF_LinkOggettiCategorie) richiesto (se esiste) basandosi sulla chiave primaria
        /// </summary>
        public static DIFF_LinkOggettiCategorie GetByPk(object par_AziendaBusiness, object par_CodOggetto, object par_TipologiaOggetto,object par_CodCategoria, object par_Serie, object par_Registro)
        {
            // Uses the same six-column filter as the six-argument GetBy but returns only the first
            // match, or null when none is found.
            var ogg = new DIFF_LinkOggettiCategorie_Query();
            ogg.AddWhereUguale("AziendaBusiness", par_AziendaBusiness);
            ogg.AddWhereUguale("CodOggetto", par_CodOggetto);
            ogg.AddWhereUguale("TipologiaOggetto", par_TipologiaOggetto);
            ogg.AddWhereUguale("CodCategoria", par_CodCategoria);
            ogg.AddWhereUguale("Serie", par_Serie);
            ogg.AddWhereUguale("Registro", par_Registro);
            var cc = ogg.GetCollection();
            if (cc.Count > 0)
            {
                return cc[0];
            }
            else
            {
                return null;
            }
        }

        #endregion

        #region AddParameters
        /// <summary>
        /// Binds all six fields as typed parameters whose names match the placeholders in the
        /// insert and update text. A null string, or a CodCategoria without a value, is sent as
        /// DBNull. Strings are typed VarChar and CodCategoria Int.
        /// </summary>
        private void AddParameters(System.Data.SqlClient.SqlCommand cmd)
        {
            SqlParameter param_AziendaBusiness;
            if (this._AziendaBusiness == null)
            {
                param_AziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            }
            else
            {
                param_AziendaBusiness = new SqlParameter("@AziendaBusiness", this._AziendaBusiness);
            }
            param_AziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_AziendaBusiness);

            SqlParameter param_CodOggetto;
            if (this._CodOggetto == null)
            {
                param_CodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
            }
            else
            {
                param_CodOggetto = new SqlParameter("@CodOggetto", this._CodOggetto);
            }
            param_CodOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_CodOggetto);

            SqlParameter param_TipologiaOggetto;
            if (this._TipologiaOggetto == null)
            {
                param_TipologiaOggetto = new SqlParameter("@TipologiaOggetto", DBNull.Value);
            }
            else
            {
                param_TipologiaOggetto = new SqlParameter("@TipologiaOggetto", this._TipologiaOggetto);
            }
            param_TipologiaOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_TipologiaOggetto);

            SqlParameter param_CodCategoria;
            if (!this._CodCategoria.HasValue)
            {
                param_CodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            else
            {
                param_CodCategoria = new SqlParameter("@CodCategoria", this._CodCategoria);
            }
            param_CodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param_CodCategoria);

            SqlParameter param_Serie;
            if (this._Serie == null)
            {
                param_Serie = new SqlParameter("@Serie", DBNull.Value);
            }
            else
            {
                param_Serie = new SqlParameter("@Serie", this._Serie);
            }
            param_Serie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_Serie);

            SqlParameter param_Registro;
            if (this._Registro == null)
            {
                param_Registro = new SqlParameter("@Registro", DBNull.Value);
            }
            else
            {
                param_Registro = new SqlParameter("@Registro", this._Registro);
            }
            param_Registro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_Registro);

        }
        #endregion

        #region Insert
        /// <summary>
        /// Restituisce il comando (SqlCommand) da lanciare per fare un inserimento
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            //Verifica validità input
            Verifica();

            // Verifica runs first, so an over-long field throws before any command is built. The
            // command carries no connection; Insert passes it to TnetSql.ExecuteNonQuery, while
            // GetSaveCommand can return it unexecuted.
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            AddParameters(cmd);

            cmd.CommandText = "INSERT INTO DIFF_LinkOggettiCategorie(AziendaBusiness, CodOggetto, TipologiaOggetto, CodCategoria, Serie,Registro) VALUES (@AziendaBusiness, @CodOggetto, @TipologiaOggetto, @CodCategoria, @Serie,@Registro)";

            return cmd;
        }

        /// <summary>
        /// Inserisce l'oggetto corrente nella tabella DIFF_LinkOggettiCategorie
        /// </summary>
        public int Insert()
        {
            // Returns whatever TnetSql.ExecuteNonQuery returns for the insert. IsNew is not
            // cleared afterwards, so a later Save on the same instance takes the insert path
            // again.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        #endregion

        #region Update
        /// <summary>
        /// Restituisce il comando (SqlCommand) da lanciare per fare un aggiornamento
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            //Verifica validità input
            Verifica();
            
            // Uses the same parameter set as the insert, and both the SET list and the WHERE
            // clause read the same six parameters.
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);

            cmd.CommandText = "UPDATE DIFF_LinkOggettiCategorie SET " +
            "AziendaBusiness = @AziendaBusiness " +
            ", CodOggetto = @CodOggetto " +
            ", TipologiaOggetto = @TipologiaOggetto " +
            ", CodCategoria = @CodCategoria " +
            ", Serie = @Serie " +
            ", Registro = @Registro " +
            "WHERE " +
            "AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto   AND TipologiaOggetto = @TipologiaOggetto and CodCategoria = @CodCategoria and Serie = @Serie and Registro = @Registro ";
            return cmd;
        }

        /// <summary>
        /// Aggiorna l'oggetto (corrente) nella tabella DIFF_LinkOggettiCategorie
        /// </summary>
        public int Update()
        {
            // Verifica runs inside GetUpdateCommand, so length errors surface before anything is
            // executed.
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        #endregion

        #region Delete
        /// <summary>
        /// Elimina l'oggetto (corrente) dalla tabella DIFF_LinkOggettiCategorie
        /// </summary>
        public bool Delete()
        {
            try
            {
                //eliminazione collegamenti campi oggetto - campi categoria
                TnetSqlCommandCollection coll_1 = new TnetSqlCommandCollection();

                // Rows in DIFF_Link_CampiOggetto_CampiCategoria that share the same six values are
                // deleted first and the row itself second, both within one TnetSql transaction in
                // that order.
                var DeleteDiff = new SqlCommand(
                     @" DELETE FROM DIFF_Link_CampiOggetto_CampiCategoria "
                      + " WHERE AziendaBusiness = @AziendaBusiness"
                            + " AND CodOggetto = @CodOggetto"
                             + " AND CodCategoria = @CodCategoria"
                              + " AND TipologiaOggetto = @TipologiaOggetto"
                               + " AND Serie = @Serie"
                                + " AND Registro = @Registro"
                        );
                // Here a null string is sent as an empty string and a CodCategoria without a value
                // as DBNull, whereas GetDeleteCommand sends null strings as DBNull.
                DeleteDiff.Parameters.AddWithValue("@AziendaBusiness", this.AziendaBusiness ?? "");
                DeleteDiff.Parameters.AddWithValue("@CodOggetto", this.CodOggetto ?? "");
                DeleteDiff.Parameters.AddWithValue("@CodCategoria", (object)this.CodCategoria ?? DBNull.Value);
                DeleteDiff.Parameters.AddWithValue("@TipologiaOggetto", this.TipologiaOggetto ?? "");
                DeleteDiff.Parameters.AddWithValue("@Serie", this.Serie ?? "");
                DeleteDiff.Parameters.AddWithValue("@Registro", this.Registro ?? "");

                coll_1.AddCommand(DeleteDiff);

                coll_1.AddCommand(GetDeleteCommand());

                // Returns true once the transaction call returns. A SqlException is rethrown
                // wrapped in a plain Exception, and any other exception passes through unchanged.
                TnetSql.ExecuteTransaction(coll_1);

                return true;
            }
            catch (SqlException e)
            {
                throw new Exception(e.Message, e);
            }
        }

        /// <summary>
        /// Restituisce il comando (SqlCommand) da lanciare per fare un'eliminazione
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Builds its own six parameters with the same null handling and types as AddParameters
            // but does not call Verifica, so field lengths are not checked before a delete.
            System.Data.SqlClient.SqlCommand cmd = new System.Data.SqlClient.SqlCommand();
            SqlParameter param_AziendaBusiness;
            if (this._AziendaBusiness == null)
            {
                param_AziendaBusiness = new SqlParameter("@AziendaBusiness", DBNull.Value);
            }
            else
            {
                param_AziendaBusiness = new SqlParameter("@AziendaBusiness", this._AziendaBusiness);
            }
            param_AziendaBusiness.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_AziendaBusiness);

            SqlParameter param_CodOggetto;
            if (this._CodOggetto == null)
            {
                param_CodOggetto = new SqlParameter("@CodOggetto", DBNull.Value);
            }
            else
            {
                param_CodOggetto = new SqlParameter("@CodOggetto", this._CodOggetto);
            }
            param_CodOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_CodOggetto);

            SqlParameter param_TipologiaOggetto;
            if (this._TipologiaOggetto == null)
            {
                param_TipologiaOggetto = new SqlParameter("@TipologiaOggetto", DBNull.Value);
            }
            else
            {
                param_TipologiaOggetto = new SqlParameter("@TipologiaOggetto", this._TipologiaOggetto);
            }
            param_TipologiaOggetto.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_TipologiaOggetto);

            SqlParameter param_CodCategoria;
            if (!this._CodCategoria.HasValue)
            {
                param_CodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            else
            {
                param_CodCategoria = new SqlParameter("@CodCategoria", this._CodCategoria);
            }
            param_CodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(param_CodCategoria);

            SqlParameter param_Serie;
            if (this._Serie == null)
            {
                param_Serie = new SqlParameter("@Serie", DBNull.Value);
            }
            else
            {
                param_Serie = new SqlParameter("@Serie", this._Serie);
            }
            param_Serie.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_Serie);

            SqlParameter param_Registro;
            if (this._Registro == null)
            {
                param_Registro = new SqlParameter("@Registro", DBNull.Value);
            }
            else
            {
                param_Registro = new SqlParameter("@Registro", this._Registro);
            }
            param_Registro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(param_Registro);

            cmd.CommandText = "DELETE DIFF_LinkOggettiCategorie WHERE AziendaBusiness = @AziendaBusiness AND CodOggetto = @CodOggetto AND TipologiaOggetto = @TipologiaOggetto AND CodCategoria = @CodCategoria AND Serie = @Serie AND Registro = @Registro";

            return cmd;
        }
        #endregion

        #region Save
        /// <summary>
        /// Salva l'oggetto corrente a seconda se esso è nuovo o già presente nella tabella DIFF_LinkOggettiCategorie
        /// </summary>
        public void Save()
        {
            // IsNew decides the path: true from the constructor leads to Insert, false from
            // GetByReaderRow leads to Update, and callers can also set the flag directly.
            if (this.IsNew)
                Insert();
            else
                Update();
        }
        /// <summary>
        /// Restituisce il comando (SqlCommand) da lanciare per il salvataggio
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Makes the same choice as Save but returns the command unexecuted; Verifica has
            // already checked it while it was built.
            if (this.IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }
        #endregion

        #region Verifica
        /// <summary>
        /// Metodo per la validazione dei dati prima dell'inserimento o dell'aggiornamento
        /// </summary>
        private void Verifica()
        {
            // Each limit applies only to a non-empty value, so null or empty always passes.
            // Example: Serie "AB" (2 characters) passes, "ABCD" (4) exceeds 3 and throws, and
            // Registro allows a single character.
            if (!String.IsNullOrEmpty(this._AziendaBusiness) && this._AziendaBusiness.Length > 100)
                throw new Exception("Campo AziendaBusiness: la lunghezza eccede i 100 caratteri consentiti");
            if (!String.IsNullOrEmpty(this._CodOggetto) && this._CodOggetto.Length > 16)
                throw new Exception("Campo CodOggetto: la lunghezza eccede i 16 caratteri consentiti");
            if (!String.IsNullOrEmpty(this._TipologiaOggetto) && this._TipologiaOggetto.Length > 10)
                throw new Exception("Campo TipologiaOggetto: la lunghezza eccede i 10 caratteri consentiti");
            if (!String.IsNullOrEmpty(this._Serie) && this._Serie.Length > 3)
                throw new Exception("Campo Serie: la lunghezza eccede i 3 caratteri consentiti");
            if (!String.IsNullOrEmpty(this._Registro) && this._Registro.Length > 1)
                throw new Exception("Campo Registro: la lunghezza eccede i 1 caratteri consentiti");
        }
        #endregion

        #endregion
    }
}
