/*
 * Moves rows of the Barcode_MappaturaCorpo table between SQL Server and objects. The key has four
 * int columns, and Progressivo is generated by the database: INSERT leaves it out and reads it
 * back with SELECT @@IDENTITY, and Save stores it. Reading follows one path: a query or SELECT
 * text becomes a command, GetByDataReader opens a connection and GetByReaderRow builds each
 * object. The NN_ properties expose the nullable ints as plain ints, Verifica and GetLength share
 * the string length limits, and the category lookups return null rather than an empty collection
 * when nothing matches.
 */
using System;
using System.Data;
using System.Data.SqlClient;
using System.Text.RegularExpressions;

namespace DB
{
    /// <summary>
    /// Summary description for Barcode_MappaturaCorpo.
    /// </summary>
    public partial class Barcode_MappaturaCorpo : EntityGeneric
    {
        #region Campi Database

        /// <summary>
        /// Database-generated key part: it is absent from the INSERT column list and is set by Save
        /// from the value Insert returns.
        /// </summary>
        int? _Progressivo;
        /// <summary>
        /// Key part, also a filter in GetByCategoriaTestata and GetByCategoriaCodCampo.
        /// </summary>
        int? _CodiceTestaMappatura;
        /// <summary>
        /// Key part and the filter common to all three category lookups.
        /// </summary>
        int? _CodCategoria;
        /// <summary>
        /// Key part, also a filter in GetByCategoriaCodCampo.
        /// </summary>
        int? _CodCampo;
        /// <summary>
        /// Not part of the key, so UPDATE can change it.
        /// </summary>
        int? _Inizio;
        /// <summary>
        /// Not part of the key, so UPDATE can change it.
        /// </summary>
        int? _Lunghezza;
        /// <summary>
        /// Verifica and GetLength limit this to 50 characters.
        /// </summary>
        string _Valore;
        /// <summary>
        /// Verifica and GetLength limit this to 500 characters.
        /// </summary>
        string _Note;
        /// <summary>
        /// Limited to 1 character and set to "C" by the constructor.
        /// </summary>
        string _TipoDato;
        #endregion Campi Database

        #region Altre Proprietà
        bool _IsNew;
        #endregion Altre Proprietà

        #region Proprietà
        public int? Progressivo
        {
            get
            {
                return _Progressivo;
            }
            set
            {
                _Progressivo =  value;
            }
        }

        public int? CodiceTestaMappatura
        {
            get
            {
                return _CodiceTestaMappatura;
            }
            set
            {
                _CodiceTestaMappatura =  value;
            }
        }

        public int? CodCategoria
        {
            get
            {
                return _CodCategoria;
            }
            set
            {
                _CodCategoria =  value;
            }
        }

        public int? CodCampo
        {
            get
            {
                return _CodCampo;
            }
            set
            {
                _CodCampo =  value;
            }
        }

        public int? Inizio
        {
            get
            {
                return _Inizio;
            }
            set
            {
                _Inizio =  value;
            }
        }

        public int? Lunghezza
        {
            get
            {
                return _Lunghezza;
            }
            set
            {
                _Lunghezza =  value;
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
                _Valore =  value;
            }
        }

        public string Note
        {
            get
            {
                return _Note;
            }
            set
            {
                _Note =  value;
            }
        }

        public string TipoDato
        {
            get
            {
                return _TipoDato;
            }
            set
            {
                _TipoDato =  value;
            }
        }


        /// <summary>
        /// This and the following NN_ properties box the nullable field and pass it to
        /// Convert.ToInt32, which turns a null into 0; for example Progressivo null reads 0 and
        /// Progressivo 7 reads 7.
        /// </summary>
        public int NN_Progressivo
        {
            get { 
                try {
                    return Convert.ToInt32(_Progressivo) ;
                    }
                catch { return 0 ; }
                    ; }
        }

        public int NN_CodiceTestaMappatura
        {
            get { 
                try {
                    return Convert.ToInt32(_CodiceTestaMappatura) ;
                    }
                catch { return 0 ; }
                    ; }
        }

        public int NN_CodCategoria
        {
            get { 
                try {
                    return Convert.ToInt32(_CodCategoria) ;
                    }
                catch { return 0 ; }
                    ; }
        }

        public int NN_CodCampo
        {
            get { 
                try {
                    return Convert.ToInt32(_CodCampo) ;
                    }
                catch { return 0 ; }
                    ; }
        }

        public int NN_Inizio
        {
            get { 
                try {
                    return Convert.ToInt32(_Inizio) ;
                    }
                catch { return 0 ; }
                    ; }
        }

        public int NN_Lunghezza
        {
            get { 
                try {
                    return Convert.ToInt32(_Lunghezza) ;
                    }
                catch { return 0 ; }
                    ; }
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
        #endregion Proprietà

        /// <summary>
        /// Constructors
        /// </summary>
        public Barcode_MappaturaCorpo()
        {
            // A new object starts with TipoDato "C" and every int field null, so Progressivo stays
            // null until Save stores the generated value.
            _IsNew = true;
            _TipoDato = "C";
        }

        /// <summary>
        /// Return row from Barcode_MappaturaCorpo_Get
        /// </summary>
        private static Barcode_MappaturaCorpo GetByReaderRow( SqlDataReader rd)
        {
            // Columns holding DBNull are skipped and keep the constructor's values: a null
            // TipoDato in the database reads back as "C", while null ints stay null.
            Barcode_MappaturaCorpo par_Barcode_MappaturaCorpo = new Barcode_MappaturaCorpo();
            if (rd["Progressivo"] != DBNull.Value)
                par_Barcode_MappaturaCorpo.Progressivo = Convert.ToInt32(rd["Progressivo"]);
            if (rd["CodiceTestaMappatura"] != DBNull.Value)
                par_Barcode_MappaturaCorpo.CodiceTestaMappatura = Convert.ToInt32(rd["CodiceTestaMappatura"]);
            if (rd["CodCategoria"] != DBNull.Value)
                par_Barcode_MappaturaCorpo.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            if (rd["CodCampo"] != DBNull.Value)
                par_Barcode_MappaturaCorpo.CodCampo = Convert.ToInt32(rd["CodCampo"]);
            if (rd["Inizio"] != DBNull.Value)
                par_Barcode_MappaturaCorpo.Inizio = Convert.ToInt32(rd["Inizio"]);
            if (rd["Lunghezza"] != DBNull.Value)
                par_Barcode_MappaturaCorpo.Lunghezza = Convert.ToInt32(rd["Lunghezza"]);
            if (rd["Valore"] != DBNull.Value)
                par_Barcode_MappaturaCorpo.Valore = Convert.ToString(rd["Valore"]);
            if (rd["Note"] != DBNull.Value)
                par_Barcode_MappaturaCorpo.Note = Convert.ToString(rd["Note"]);
            if (rd["TipoDato"] != DBNull.Value)
                par_Barcode_MappaturaCorpo.TipoDato = Convert.ToString(rd["TipoDato"]);

            par_Barcode_MappaturaCorpo.IsNew = false;
            return par_Barcode_MappaturaCorpo;
        }

        /// <summary>
        /// Same rule as in Barcode_CodificaOggetti: null passes, other text must match
        /// TnetSql.ORDINAMENTO_COLONNE_O_VUOTO ignoring case, or ArgumentException.
        /// </summary>
        private static string ControllaOrdinamento(string ColsOrder)
        {
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
            return ColsOrder;
        }

        /// <summary>
        /// Get All Rows from Barcode_MappaturaCorpo
        /// </summary>
        public static Barcode_MappaturaCorpo_Collection GetAllCollection()
        {
            // No ORDER BY, so the row order is not guaranteed.
            return GetByDataReader(new SqlCommand( "SELECT * FROM Barcode_MappaturaCorpo " ));
        }

        /// <summary>
        /// Get All Rows from Barcode_MappaturaCorpo
        /// </summary>
        public static Barcode_MappaturaCorpo_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand( "SELECT * FROM Barcode_MappaturaCorpo ORDER BY " + ControllaOrdinamento(ColsOrder) + " " ));
        }

        /// <summary>
        /// Get All Rows from Barcode_MappaturaCorpo
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            // Returns raw rows as a DataTable, without building Barcode_MappaturaCorpo objects.
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_MappaturaCorpo") ;
        }

        /// <summary>
        /// Get All Rows from Barcode_MappaturaCorpo
        /// </summary>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM Barcode_MappaturaCorpo ORDER BY " + ControllaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Get Rows from Barcode_MappaturaCorpo_GetByDataReader
        /// </summary>
        public static Barcode_MappaturaCorpo_Collection GetByDataReader( SqlCommand cmd)
        {
            // Same reading pattern as Barcode_CodificaOggetti.GetByDataReader: its own connection
            // per call, opened before the try, with reader and connection closed in finally.
            Barcode_MappaturaCorpo_Collection classColl = new Barcode_MappaturaCorpo_Collection();
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = conn;
            conn.Open();
            bool first = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (first)
                    {
                        first = false;
                        try
                        {
                            // Read only on the first row; when the column is missing the empty
                            // catch leaves the total at 0.
                            classColl.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch { }
                    }

                    classColl.Add(GetByReaderRow(rd));
                }
            }
            catch(SqlException sqlEx) { throw new Exception(sqlEx.Message, sqlEx) ; }
            catch(Exception ex) { throw new Exception(ex.Message, ex) ; }
            finally
            {
                // Closes the reader before the connection whether reading succeeded or failed.
                if (rd != null && !rd.IsClosed) rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return classColl;
        }

        /// <summary>
        /// Adds one equality condition for each of the four key columns and returns the first
        /// match, or null when none matches.
        /// </summary>
        public static Barcode_MappaturaCorpo GetByPk( object par_Progressivo,  object par_CodiceTestaMappatura,  object par_CodCategoria,  object par_CodCampo)
        {
            Barcode_MappaturaCorpo_Query query = new Barcode_MappaturaCorpo_Query();
            query.AddWhereUguale("Progressivo", par_Progressivo);
            query.AddWhereUguale("CodiceTestaMappatura", par_CodiceTestaMappatura);
            query.AddWhereUguale("CodCategoria", par_CodCategoria);
            query.AddWhereUguale("CodCampo", par_CodCampo);
            Barcode_MappaturaCorpo_Collection classColl = query.GetCollection();
            if (classColl.Count > 0)
            {
                return classColl[0];
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Adding parameters of Barcode_MappaturaCorpo
        /// </summary>

        private void AddParameters(SqlCommand cmd)
        {
            // Adds all nine parameters, with DBNull for null fields; the insert text uses eight of
            // them, leaving out @Progressivo, and the update text uses all nine.
            SqlParameter parProgressivo;
            if (_Progressivo == null)
            {
                parProgressivo = new SqlParameter("@Progressivo", DBNull.Value);
            }
            else
            {
                parProgressivo = new SqlParameter("@Progressivo", _Progressivo);
            }
            parProgressivo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parProgressivo);

            SqlParameter parCodiceTestaMappatura;
            if (_CodiceTestaMappatura == null)
            {
                parCodiceTestaMappatura = new SqlParameter("@CodiceTestaMappatura", DBNull.Value);
            }
            else
            {
                parCodiceTestaMappatura = new SqlParameter("@CodiceTestaMappatura", _CodiceTestaMappatura);
            }
            parCodiceTestaMappatura.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodiceTestaMappatura);

            SqlParameter parCodCategoria;
            if (_CodCategoria == null)
            {
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            else
            {
                parCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            }
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);

            SqlParameter parCodCampo;
            if (_CodCampo == null)
            {
                parCodCampo = new SqlParameter("@CodCampo", DBNull.Value);
            }
            else
            {
                parCodCampo = new SqlParameter("@CodCampo", _CodCampo);
            }
            parCodCampo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCampo);

            SqlParameter parInizio;
            if (_Inizio == null)
            {
                parInizio = new SqlParameter("@Inizio", DBNull.Value);
            }
            else
            {
                parInizio = new SqlParameter("@Inizio", _Inizio);
            }
            parInizio.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parInizio);

            SqlParameter parLunghezza;
            if (_Lunghezza == null)
            {
                parLunghezza = new SqlParameter("@Lunghezza", DBNull.Value);
            }
            else
            {
                parLunghezza = new SqlParameter("@Lunghezza", _Lunghezza);
            }
            parLunghezza.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parLunghezza);

            SqlParameter parValore;
            if (_Valore == null)
            {
                parValore = new SqlParameter("@Valore", DBNull.Value);
            }
            else
            {
                parValore = new SqlParameter("@Valore", _Valore);
            }
            // The three string parameters are typed VarChar, matching the lengths Verifica checks.
            parValore.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parValore);

            SqlParameter parNote;
            if (_Note == null)
            {
                parNote = new SqlParameter("@Note", DBNull.Value);
            }
            else
            {
                parNote = new SqlParameter("@Note", _Note);
            }
            parNote.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parNote);

            SqlParameter parTipoDato;
            if (_TipoDato == null)
            {
                parTipoDato = new SqlParameter("@TipoDato", DBNull.Value);
            }
            else
            {
                parTipoDato = new SqlParameter("@TipoDato", _TipoDato);
            }
            parTipoDato.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(parTipoDato);
        }

        /// <summary>
        /// Get InsertCommand for Barcode_MappaturaCorpo
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            // Length checks run first, so an overlong Valore, Note or TipoDato throws before any
            // command exists.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);

            // Progressivo is omitted so the database generates it, and the trailing SELECT
            // @@IDENTITY makes that value the batch's scalar result.
            cmd.CommandText = "INSERT INTO Barcode_MappaturaCorpo(CodiceTestaMappatura, CodCategoria, CodCampo, Inizio, Lunghezza, Valore, Note, TipoDato) " +
		"VALUES (@CodiceTestaMappatura, @CodCategoria, @CodCampo, @Inizio, @Lunghezza, @Valore, @Note, @TipoDato) SELECT @@IDENTITY " ;

            return cmd;
        }

        /// <summary>
        /// Insert One Instance of Barcode_MappaturaCorpo
        /// </summary>
        public int Insert()
        {
            // The scalar comes back as a numeric value, so it goes through ToString and then
            // Convert.ToInt32; for example an identity of 42 becomes "42" and then 42.
            return Convert.ToInt32(TnetSql.ExecuteScalar(GetInsertCommand()).ToString());
        }

        /// <summary>
        /// Get UpdateCommand for Barcode_MappaturaCorpo
        /// </summary>

        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Only Inizio, Lunghezza, Valore, Note and TipoDato change; all four key parts sit in
            // the WHERE clause, so a null key part becomes DBNull and, under default ANSI_NULLS,
            // matches no row.
            cmd.CommandText = "UPDATE Barcode_MappaturaCorpo " +
                         "SET Inizio = @Inizio," +
                         "Lunghezza = @Lunghezza," +
                         "Valore = @Valore," +
                         "Note = @Note," +
                         "TipoDato = @TipoDato " +
                      "WHERE Progressivo = @Progressivo AND CodiceTestaMappatura = @CodiceTestaMappatura AND CodCategoria = @CodCategoria AND CodCampo = @CodCampo";
            return cmd;
        }

        /// <summary>
        /// Update One Instance of Barcode_MappaturaCorpo
        /// </summary>

        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Get DeleteCommand for Barcode_MappaturaCorpo
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Builds only the four key parameters and skips Verifica, since no other column is
            // written.
            SqlCommand cmd = new SqlCommand();

            SqlParameter parProgressivo;
            if (_Progressivo == null)
            {
                parProgressivo = new SqlParameter("@Progressivo", DBNull.Value);
            }
            else
            {
                parProgressivo = new SqlParameter("@Progressivo", _Progressivo);
            }
            parProgressivo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parProgressivo);

            SqlParameter parCodiceTestaMappatura;
            if (_CodiceTestaMappatura == null)
            {
                parCodiceTestaMappatura = new SqlParameter("@CodiceTestaMappatura", DBNull.Value);
            }
            else
            {
                parCodiceTestaMappatura = new SqlParameter("@CodiceTestaMappatura", _CodiceTestaMappatura);
            }
            parCodiceTestaMappatura.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodiceTestaMappatura);

            SqlParameter parCodCategoria;
            if (_CodCategoria == null)
            {
                parCodCategoria = new SqlParameter("@CodCategoria", DBNull.Value);
            }
            else
            {
                parCodCategoria = new SqlParameter("@CodCategoria", _CodCategoria);
            }
            parCodCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCategoria);

            SqlParameter parCodCampo;
            if (_CodCampo == null)
            {
                parCodCampo = new SqlParameter("@CodCampo", DBNull.Value);
            }
            else
            {
                parCodCampo = new SqlParameter("@CodCampo", _CodCampo);
            }
            parCodCampo.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(parCodCampo);

            cmd.CommandText = "DELETE Barcode_MappaturaCorpo " +
                      "WHERE Progressivo = @Progressivo AND CodiceTestaMappatura = @CodiceTestaMappatura AND CodCategoria = @CodCategoria AND CodCampo = @CodCampo";
            return cmd;
        }

        /// <summary>
        /// Delete One Instance of Barcode_MappaturaCorpo
        /// </summary>
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }



        public void Save()
        {
            if(IsNew)
            {
             
                // Storing the generated identity before clearing IsNew lets the next Save update
                // exactly the row just inserted; if Insert throws, both stay unchanged.
                _Progressivo = Insert();
                _IsNew = false;
              
            }
            else
            {
                Update();
            }
        }


        /// <summary>
        /// Only picks the command; running it elsewhere neither stores the new Progressivo nor
        /// clears IsNew.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if(IsNew)
            {
                return GetInsertCommand();
            }
            else
            {
                return GetUpdateCommand();
            }
        }

   

        private void Verifica()
        {
            // Null strings pass; for example a 51-character Valore, a 501-character Note or
            // TipoDato "CC" throws.
            if ( _Valore != null )
            {
                if ( _Valore.Length > 50)  throw new Exception("Campo Valore: la lunghezza eccede i 50 caratteri consentiti") ;
            }
            if ( _Note != null )
            {
                if ( _Note.Length > 500)  throw new Exception("Campo Note: la lunghezza eccede i 500 caratteri consentiti") ;
            }
            if ( _TipoDato != null )
            {
                if ( _TipoDato.Length > 1)  throw new Exception("Campo TipoDato: la lunghezza eccede i 1 caratteri consentiti") ;
            }
        }


        /// <summary>
        /// Returns the same limits Verifica enforces; the comparison is exact and case-sensitive,
        /// so "valore" or any int column name gives -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Valore") return 50;
            if (campo == "Note") return 500;
            if (campo == "TipoDato") return 1;

            return -1;
        }
        /// <summary>
        /// Filters on header and category and returns every match; with no match it returns null,
        /// not an empty collection, so callers must check for null.
        /// </summary>
        public static Barcode_MappaturaCorpo_Collection GetByCategoriaTestata(object par_CodiceTestaMappatura,  object par_CodCategoria)
        {
            Barcode_MappaturaCorpo_Query query = new Barcode_MappaturaCorpo_Query();
            query.AddWhereUguale("CodiceTestaMappatura", par_CodiceTestaMappatura);
            query.AddWhereUguale("CodCategoria", par_CodCategoria);
            Barcode_MappaturaCorpo_Collection classColl = query.GetCollection();
            if (classColl.Count > 0)
            {
                return  classColl;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Returns every row of one category, or null when there are none.
        /// </summary>
        public static Barcode_MappaturaCorpo_Collection GetByCategoria( object par_CodCategoria)
        {
            Barcode_MappaturaCorpo_Query query = new Barcode_MappaturaCorpo_Query();
            query.AddWhereUguale("CodCategoria", par_CodCategoria);
            Barcode_MappaturaCorpo_Collection classColl = query.GetCollection();
            if (classColl.Count > 0)
            {
                return  classColl;
            }
            else
            {
                return null;
            }
        }

        /// <summary>
        /// Filters on three of the four key parts, so several rows that differ only in Progressivo
        /// can come back; with no match it returns null.
        /// </summary>
        public static Barcode_MappaturaCorpo_Collection GetByCategoriaCodCampo(object par_CodCategoria,  object par_CodCampo,  object par_CodiceTestaMappatura)
        {
            Barcode_MappaturaCorpo_Query query = new Barcode_MappaturaCorpo_Query();
            query.AddWhereUguale("CodCategoria", par_CodCategoria);
            query.AddWhereUguale("CodCampo", par_CodCampo);
            query.AddWhereUguale("CodiceTestaMappatura", par_CodiceTestaMappatura);
            Barcode_MappaturaCorpo_Collection classColl = query.GetCollection();
            if (classColl.Count > 0)
            {
                return  classColl;
            }
            else
            {
                return null;
            }
        }


    /// <summary>
    /// String constants equal to the column names, for building queries without typing the names by
    /// hand.
    /// </summary>
    public struct Columns
    {
      public const string Progressivo = "Progressivo" ;
      public const string CodiceTestaMappatura = "CodiceTestaMappatura" ;
      public const string CodCategoria = "CodCategoria" ;
      public const string CodCampo = "CodCampo" ;
      public const string Inizio = "Inizio" ;
      public const string Lunghezza = "Lunghezza" ;
      public const string Valore = "Valore" ;
      public const string Note = "Note" ;
      public const string TipoDato = "TipoDato" ;
    }

    
    }
}
