/*
 * Maps rows of the DirittiDitta_Temp table to DirittiDitta_Temp objects and writes them back.
 * Every read, whether a raw SELECT or one built by DirittiDitta_Temp_Query, ends in
 * GetByDataReader. That method opens its own connection, turns each row into an entity through
 * GetByReaderRow and marks it as stored. Insert and Update build their commands from the entity's
 * fields through AddParameters, after Verifica's length checks. Delete binds only the four key
 * columns. Save and GetSaveCommand choose between insert and update from IsNew, which the
 * constructor sets and a database read clears.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{

    public class DirittiDitta_Temp_Validation
    {
        public DirittiDitta_Temp_Validation()
        {
        }
    }

    /// <summary>
    /// Entity keyed on four columns, instid, CodiceDitta, Tipo and Codice, which form the WHERE
    /// clauses of update and delete and the filter of GetByPk; the other four fields are the data
    /// columns that an update rewrites.
    /// </summary>
    public class DirittiDitta_Temp : EntityGeneric
    {
        #region attributi
        private int? _instid;

        private string _CodiceDitta;

        private string _Tipo;

        private int? _Codice;

        private string _DescrizioneDitta;

        private string _DescrizioneOggetto;

        private string _Lettura;

        private string _Scrittura;

        private bool _IsNew;

        /// <summary>
        /// Constant names for the table's eight columns, equal to the literals used in the SQL
        /// texts and reader lookups of this class.
        /// </summary>
        public struct Columns
        {
            public const string instid = "instid";
            public const string CodiceDitta = "CodiceDitta";
            public const string Tipo = "Tipo";
            public const string Codice = "Codice";
            public const string DescrizioneDitta = "DescrizioneDitta";
            public const string DescrizioneOggetto = "DescrizioneOggetto";
            public const string Lettura = "Lettura";
            public const string Scrittura = "Scrittura";
        }
        #endregion







        #region proprieta

        public int? instid
        {
            get { return _instid; }
            set { _instid = value; }
        }

        public string CodiceDitta
        {
            get { return _CodiceDitta; }
            set { _CodiceDitta = value; }
        }

        public string Tipo
        {
            get { return _Tipo; }
            set { _Tipo = value; }
        }

        public int? Codice
        {
            get { return _Codice; }
            set { _Codice = value; }
        }

        public string DescrizioneDitta
        {
            get { return _DescrizioneDitta; }
            set { _DescrizioneDitta = value; }
        }

        public string DescrizioneOggetto
        {
            get { return _DescrizioneOggetto; }
            set { _DescrizioneOggetto = value; }
        }

        public string Lettura
        {
            get { return _Lettura; }
            set { _Lettura = value; }
        }

        public string Scrittura
        {
            get { return _Scrittura; }
            set { _Scrittura = value; }
        }

        //----PROPRIETA' DI SOLA LETTURA------

        //se il campo accetta valori null e non in _instid c'è null
        //allora ritorna 0
        public int NN_instid
        {
            get
            {
                try
                {
                    // The nullable is boxed to object for Convert.ToInt32, so a null value arrives
                    // as null and converts to 0, while a stored 42 converts to 42.
                    return Convert.ToInt32(_instid);
                }
                catch
                {
                    return 0;
                }
            }
        }

        //se il campo accetta valori null e non in _Codice c'è null
        //allora ritorna 0
        public int NN_Codice
        {
            get
            {
                try
                {
                    // Same conversion as NN_instid: a null Codice yields 0.
                    return Convert.ToInt32(_Codice);
                }
                catch
                {
                    return 0;
                }
            }
        }

        //per sapere se l'oggetto corrente si riferisce ad
        //uno nuovo oppure ad uno già presente a db.
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        #endregion

        #region costruttori
        public DirittiDitta_Temp()
        {
            // A fresh object counts as not yet stored, so its first Save inserts. The descriptions
            // start as empty strings and both flags as "N". The key fields stay null until they
            // are set.
            _IsNew = true;
            _DescrizioneDitta = "";
            _DescrizioneOggetto = "";
            _Lettura = "N";
            _Scrittura = "N";

        }
        #endregion

        #region metodi

        /// <summary>
        /// Copies each non-NULL column into a new entity, and a NULL column keeps the constructor
        /// default. For example, a row with NULL Lettura comes back with Lettura "N", and a NULL
        /// DescrizioneDitta comes back as "" rather than null. All eight columns must be present in
        /// the reader, otherwise the name lookup throws.
        /// </summary>
        private static DirittiDitta_Temp GetByReaderRow(SqlDataReader rd)
        {

            DirittiDitta_Temp entity = new DirittiDitta_Temp();
            if (rd["instid"] != DBNull.Value)
            {
                entity.instid = Convert.ToInt32(rd["instid"]);
            }
            if (rd["CodiceDitta"] != DBNull.Value)
            {
                entity.CodiceDitta = Convert.ToString(rd["CodiceDitta"]);
            }
            if (rd["Tipo"] != DBNull.Value)
            {
                entity.Tipo = Convert.ToString(rd["Tipo"]);
            }
            if (rd["Codice"] != DBNull.Value)
            {
                entity.Codice = Convert.ToInt32(rd["Codice"]);
            }
            if (rd["DescrizioneDitta"] != DBNull.Value)
            {
                entity.DescrizioneDitta = Convert.ToString(rd["DescrizioneDitta"]);
            }
            if (rd["DescrizioneOggetto"] != DBNull.Value)
            {
                entity.DescrizioneOggetto = Convert.ToString(rd["DescrizioneOggetto"]);
            }
            if (rd["Lettura"] != DBNull.Value)
            {
                entity.Lettura = Convert.ToString(rd["Lettura"]);
            }
            if (rd["Scrittura"] != DBNull.Value)
            {
                entity.Scrittura = Convert.ToString(rd["Scrittura"]);
            }
            // Marking the row as already stored makes a later Save run Update instead of Insert.
            entity.IsNew = false;

            return entity;
        }

        /// <summary>
        /// Runs an unfiltered SELECT with no paging column, so the returned collection's
        /// TotaleRighePerPaginazione stays 0.
        /// </summary>
        public static DirittiDitta_Temp_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM DirittiDitta_Temp "));
        }

        /// <summary>
        /// The order text is spliced directly into the SQL, so it first passes through
        /// VerificaOrdinamento. A value such as "Tipo DESC, Codice" is appended after ORDER BY only
        /// if it matches TnetSql.ORDINAMENTO_COLONNE. Otherwise an exception is thrown before any
        /// command is run.
        /// </summary>
        public static DirittiDitta_Temp_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM DirittiDitta_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Returns the same rows as GetAllCollection, but as the DataTable built by
        /// TnetSql.ExecuteReader, with no entity mapping and no IsNew flags.
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM DirittiDitta_Temp");
        }

        /// <summary>
        /// Applies the same order check as GetAllCollection_Ord before the text reaches the SQL.
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM DirittiDitta_Temp ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// ammette nell'ordinamento solo nomi di colonna, virgole e ASC/DESC
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // Null or empty input is returned unchanged, without running the pattern check.
            if (string.IsNullOrEmpty(ColsOrder))
            {
                return ColsOrder;
            }
            // The match ignores letter case, so case never decides the outcome. Any text the
            // pattern rejects raises an Exception whose message repeats that text.
            if (!Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, RegexOptions.IgnoreCase))
            {
                throw (new Exception("Ordinamento non valido: " + ColsOrder));
            }
            return ColsOrder;
        }

        /// <summary>
        /// Owns the connection for the whole read. It attaches a new connection from
        /// TnetSql.ConnectionString to the caller's command, opens it and reads every row, then
        /// closes reader and connection in finally whether the read succeeds or throws. An empty
        /// result gives an empty collection with TotaleRighePerPaginazione 0.
        /// </summary>
        public static DirittiDitta_Temp_Collection GetByDataReader(SqlCommand cmd)
        {
            DirittiDitta_Temp_Collection collection = new DirittiDitta_Temp_Collection();
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader result = null;
            cmd.Connection = cn;
            cn.Open();
            // Ensures the paging-total lookup runs on the first row only.
            bool chiamataUnica = true;
            try
            {
                result = cmd.ExecuteReader();
                while (result.Read())
                {
                    // alla prima iterazione vado a prendere
                    // il valore della colonna totaleRigheQuery ma solo se esiste,
                    // questa colonna esiste quando sto usando la paginazione (che è
                    // trasparente all'utente e l'ho implementata io)
                    if (chiamataUnica)
                    {
                        chiamataUnica = false;
                        // Any failure here is swallowed, such as a missing totaleRigheQuery column
                        // or a value that is not an Int32, which leaves the total at 0 for unpaged
                        // queries.
                        try
                        {
                            collection.TotaleRighePerPaginazione = (Int32)result["totaleRigheQuery"];
                        }
                        catch { }
                    }

                    collection.Add(GetByReaderRow(result));
                }
                return collection;
            }
            catch (SqlException e)
            {
                throw (new Exception(e.Message, e));
            }
            catch (Exception e)
            {
                throw (new Exception(e.Message, e));
            }
            finally
            {
                // The reader is closed before the connection; the null check covers the case where
                // ExecuteReader threw before result was assigned.
                if (result != null && !(result.IsClosed))
                    result.Close();
                cn.Close();
                cn.Dispose();
            }
        }

        /// <summary>
        /// Filters on all four key columns through the query class and returns the first match, or
        /// null when no row matches; any rows after the first are ignored.
        /// </summary>
        public static DirittiDitta_Temp GetByPk(object par_instid, object par_CodiceDitta, object par_Tipo, object par_Codice)
        {
            DirittiDitta_Temp_Query qry = new DirittiDitta_Temp_Query();
            qry.AddWhereUguale("instid", par_instid);
            qry.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            qry.AddWhereUguale("Tipo", par_Tipo);
            qry.AddWhereUguale("Codice", par_Codice);

            DirittiDitta_Temp_Collection coll = qry.GetCollection();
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
        /// Adds one typed parameter per column, eight in all, and turns a null field into
        /// DBNull.Value so the column is written as SQL NULL. Insert uses all eight, and update
        /// uses the four key parameters in its WHERE clause and the other four in SET.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter ParameterA;
            if (!_instid.HasValue)
            {
                ParameterA = new SqlParameter("@instid", DBNull.Value);
            }
            else
            {
                ParameterA = new SqlParameter("@instid", _instid);
            }

            // Setting SqlDbType explicitly fixes the parameter type even when the value is DBNull,
            // which carries no type of its own.
            ParameterA.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParameterA);

            SqlParameter ParameterB;
            if (_CodiceDitta == null)
            {
                ParameterB = new SqlParameter("@CodiceDitta", DBNull.Value);
            }
            else
            {
                ParameterB = new SqlParameter("@CodiceDitta", _CodiceDitta);
            }

            ParameterB.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ParameterB);

            SqlParameter ParameterC;
            if (_Tipo == null)
            {
                ParameterC = new SqlParameter("@Tipo", DBNull.Value);
            }
            else
            {
                ParameterC = new SqlParameter("@Tipo", _Tipo);
            }

            ParameterC.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ParameterC);

            SqlParameter ParameterD;
            if (!_Codice.HasValue)
            {
                ParameterD = new SqlParameter("@Codice", DBNull.Value);
            }
            else
            {
                ParameterD = new SqlParameter("@Codice", _Codice);
            }

            ParameterD.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParameterD);

            SqlParameter ParameterE;
            if (_DescrizioneDitta == null)
            {
                ParameterE = new SqlParameter("@DescrizioneDitta", DBNull.Value);
            }
            else
            {
                ParameterE = new SqlParameter("@DescrizioneDitta", _DescrizioneDitta);
            }

            ParameterE.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ParameterE);

            SqlParameter ParameterF;
            if (_DescrizioneOggetto == null)
            {
                ParameterF = new SqlParameter("@DescrizioneOggetto", DBNull.Value);
            }
            else
            {
                ParameterF = new SqlParameter("@DescrizioneOggetto", _DescrizioneOggetto);
            }

            ParameterF.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ParameterF);

            SqlParameter ParameterG;
            if (_Lettura == null)
            {
                ParameterG = new SqlParameter("@Lettura", DBNull.Value);
            }
            else
            {
                ParameterG = new SqlParameter("@Lettura", _Lettura);
            }

            ParameterG.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ParameterG);

            SqlParameter ParameterH;
            if (_Scrittura == null)
            {
                ParameterH = new SqlParameter("@Scrittura", DBNull.Value);
            }
            else
            {
                ParameterH = new SqlParameter("@Scrittura", _Scrittura);
            }

            ParameterH.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ParameterH);

        }
        /// <summary>
        /// Validation runs before the command is built, so an over-long field throws and no command
        /// is returned. The command has no connection attached, so whoever executes it must supply
        /// one.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "INSERT INTO DirittiDitta_Temp(instid, CodiceDitta, Tipo, Codice, DescrizioneDitta, DescrizioneOggetto, Lettura, Scrittura) VALUES (@instid, @CodiceDitta, @Tipo, @Codice, @DescrizioneDitta, @DescrizioneOggetto, @Lettura, @Scrittura)";
            return cmd;

        }

        /// <summary>
        /// Returns whatever TnetSql.ExecuteNonQuery reports for the insert; IsNew is left unchanged
        /// here and is only cleared in Save.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// The key columns appear only in the WHERE clause, so Update never changes them. Altering
        /// CodiceDitta on a loaded object makes the statement target a different key rather than
        /// rename the row.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            cmd.CommandText = "UPDATE DirittiDitta_Temp SET DescrizioneDitta = @DescrizioneDitta,DescrizioneOggetto = @DescrizioneOggetto,Lettura = @Lettura,Scrittura = @Scrittura WHERE instid = @instid AND CodiceDitta = @CodiceDitta AND Tipo = @Tipo AND Codice = @Codice";
            return cmd;

        }

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Skips Verifica and binds only the key columns, with the same null-to-DBNull mapping as
        /// AddParameters. Under SQL Server's default ANSI_NULLS setting, a null key makes its =
        /// comparison match no row.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();

            SqlParameter ParameterA;
            if (!_instid.HasValue)
            {
                ParameterA = new SqlParameter("@instid", DBNull.Value);
            }
            else
            {
                ParameterA = new SqlParameter("@instid", _instid);
            }

            ParameterA.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParameterA);

            SqlParameter ParameterB;
            if (_CodiceDitta == null)
            {
                ParameterB = new SqlParameter("@CodiceDitta", DBNull.Value);
            }
            else
            {
                ParameterB = new SqlParameter("@CodiceDitta", _CodiceDitta);
            }

            ParameterB.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ParameterB);

            SqlParameter ParameterC;
            if (_Tipo == null)
            {
                ParameterC = new SqlParameter("@Tipo", DBNull.Value);
            }
            else
            {
                ParameterC = new SqlParameter("@Tipo", _Tipo);
            }

            ParameterC.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(ParameterC);

            SqlParameter ParameterD;
            if (!_Codice.HasValue)
            {
                ParameterD = new SqlParameter("@Codice", DBNull.Value);
            }
            else
            {
                ParameterD = new SqlParameter("@Codice", _Codice);
            }

            ParameterD.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(ParameterD);

            cmd.CommandText = "DELETE DirittiDitta_Temp WHERE instid = @instid AND CodiceDitta = @CodiceDitta AND Tipo = @Tipo AND Codice = @Codice";
            return cmd;

        }

        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Chooses insert or update from IsNew and clears IsNew after a successful insert, so a
        /// second Save updates. If Insert throws, IsNew stays true and the next Save tries the
        /// insert again.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
                IsNew = false;
            }
            else
            {
                Update();
            }
        }

        /// <summary>
        /// torna l'istruzione da eseguire 
        /// </summary>
        /// <returns></returns>
        public SqlCommand GetSaveCommand()
        {
            // Unlike Save, this leaves IsNew untouched, so after running a returned insert the
            // caller has to clear IsNew for a later save to update.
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
        /// controlla i dati di this e lancia un'eccezione personalizzata se i valori
        /// non vanno bene
        /// </summary>
        private void Verifica()
        {
            // Limits are CodiceDitta 15, Tipo 1, DescrizioneDitta 200, DescrizioneOggetto 255, and
            // Lettura and Scrittura 1 character each. Null or empty values skip their check, and
            // the first field that fails throws. For example, Tipo "AB" has length 2 and fails,
            // while Tipo "" passes. instid and Codice are not checked.
            if (!string.IsNullOrEmpty(_CodiceDitta))
            {
                if (_CodiceDitta.Length > 15)
                {
                    throw (new Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti"));
                }
            }
            if (!string.IsNullOrEmpty(_Tipo))
            {
                if (_Tipo.Length > 1)
                {
                    throw (new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti"));
                }
            }
            if (!string.IsNullOrEmpty(_DescrizioneDitta))
            {
                if (_DescrizioneDitta.Length > 200)
                {
                    throw (new Exception("Campo DescrizioneDitta: la lunghezza eccede i 200 caratteri consentiti"));
                }
            }
            if (!string.IsNullOrEmpty(_DescrizioneOggetto))
            {
                if (_DescrizioneOggetto.Length > 255)
                {
                    throw (new Exception("Campo DescrizioneOggetto: la lunghezza eccede i 255 caratteri consentiti"));
                }
            }
            if (!string.IsNullOrEmpty(_Lettura))
            {
                if (_Lettura.Length > 1)
                {
                    throw (new Exception("Campo Lettura: la lunghezza eccede i 1 caratteri consentiti"));
                }
            }
            if (!string.IsNullOrEmpty(_Scrittura))
            {
                if (_Scrittura.Length > 1)
                {
                    throw (new Exception("Campo Scrittura: la lunghezza eccede i 1 caratteri consentiti"));
                }
            }
        }
        #endregion
    }

    #region collection

    /// <summary>
    /// Holds the entities produced by GetByDataReader plus the total read from the totaleRigheQuery
    /// column of a paged result; without that column it stays 0.
    /// </summary>
    [Serializable]
    public class DirittiDitta_Temp_Collection : System.Collections.Generic.List<DirittiDitta_Temp>
    {
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }

    #endregion

    #region query

    /// <summary>
    /// Supplies EntityQuery with the base SELECT texts and a SqlDbType for each of the eight
    /// columns; its collection methods pass the command built by the base class to
    /// DirittiDitta_Temp.GetByDataReader.
    /// </summary>
    public class DirittiDitta_Temp_Query : EntityQuery
    {
        public DirittiDitta_Temp_Query()
        {
            // The derived table takes the table's own name as its alias, so columns can still be
            // qualified as DirittiDitta_Temp.x just as on the plain table.
            select = "SELECT * FROM (SELECT * FROM DirittiDitta_Temp) AS DirittiDitta_Temp";
            selectTop1 = "SELECT * FROM (SELECT Top 1 * FROM DirittiDitta_Temp) AS DirittiDitta_Temp";

            // aggiungo il tipo delle colonne per parametro
            EntityQuery_ColumnSqlDbType NuovoColumnSqldbtype = new EntityQuery_ColumnSqlDbType();

            NuovoColumnSqldbtype.Add("instid", SqlDbType.Int);
            NuovoColumnSqldbtype.Add("CodiceDitta", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Tipo", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Codice", SqlDbType.Int);
            NuovoColumnSqldbtype.Add("DescrizioneDitta", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("DescrizioneOggetto", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Lettura", SqlDbType.VarChar);
            NuovoColumnSqldbtype.Add("Scrittura", SqlDbType.VarChar);
            ColumnCollectionSqldbtype = NuovoColumnSqldbtype;
        }

        public DirittiDitta_Temp_Collection GetCollection()
        {
            return DirittiDitta_Temp.GetByDataReader(GetSqlCommand());
        }

        /// <summary>
        /// Passes page number, page size and grid order to the base class's paged command. When the
        /// result carries a totaleRigheQuery column, GetByDataReader stores it in
        /// TotaleRighePerPaginazione.
        /// </summary>
        public DirittiDitta_Temp_Collection GetCollectionPaged(int? numPagina, int dimPagina, string ordineGriglia)
        {
            return DirittiDitta_Temp.GetByDataReader(GetSqlCommandPaged(numPagina, dimPagina, ordineGriglia));
        }
    }
    #endregion
}
