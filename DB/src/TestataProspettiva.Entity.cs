/*
 * Maps rows of the TestataProspettiva table to objects and back. Reads go through GetByDataReader,
 * which opens its own connection, runs a command and turns each row into an instance via
 * GetByReaderRow, marking it as not new. GetByPk builds a filtered query whose results come back
 * as these instances too. Writes build parameterized SqlCommand objects from the private fields
 * through AddParameters, after Verifica has checked string lengths, and hand them to TnetSql.
 * IsNew drives Save and GetSaveCommand: a fresh instance inserts, while a loaded or already saved
 * one updates by Codice.
 */
using System; 
using System.Data.SqlClient;
using System.Data;

namespace DB
{
    public partial class TestataProspettiva : EntityGeneric
    { 
        #region  INIZIO colonne della tabella TestataProspettiva 
        /// <summary>
        /// Backing fields mirror the table columns one to one. A null string, or a Nullable without
        /// a value, is sent to the database as DBNull by AddParameters, and a DBNull column on read
        /// leaves the field at its constructor default.
        /// </summary>
        private System.Nullable<int> _Codice;
		private string _Descrizione;
		private System.Nullable<int> _CartellaCorrente;
		private System.Nullable<int> _ProgressivoFile;
		private string _Versioning;
		private string _TipoProtocollo;
		private string _SerieProtocollo;
		private string _AmmettiCambioProtocollo;
		private System.Nullable<int> _NumeroMesiValiditaDocumenti;
		private string _DocumentiCriptati;
        #endregion FINE colonne della tabella TestataProspettiva

        /// <summary>
        /// Column names as compile-time constants; the partial class uses Columns.Codice when
        /// building an IN filter.
        /// </summary>
        public struct Columns
        {
            public const string Codice  = "Codice";
			public const string Descrizione  = "Descrizione";
			public const string CartellaCorrente  = "CartellaCorrente";
			public const string ProgressivoFile  = "ProgressivoFile";
			public const string Versioning  = "Versioning";
			public const string TipoProtocollo  = "TipoProtocollo";
			public const string SerieProtocollo  = "SerieProtocollo";
			public const string AmmettiCambioProtocollo  = "AmmettiCambioProtocollo";
			public const string NumeroMesiValiditaDocumenti =
                          "NumeroMesiValiditaDocumenti";
			public const string DocumentiCriptati  = "DocumentiCriptati";
        }

        #region  INIZIO proprietà

        public System.Nullable<int> Codice { set { _Codice = value; } get { return _Codice; } }
        public string Descrizione { set { _Descrizione = value; } get { return _Descrizione; } }
        public System.Nullable<int> CartellaCorrente { set { _CartellaCorrente = value; } get { return _CartellaCorrente; } }
        public System.Nullable<int> ProgressivoFile { set { _ProgressivoFile = value; } get { return _ProgressivoFile; } }
        public string Versioning { set { _Versioning = value; } get { return _Versioning; } }
        public string TipoProtocollo { set { _TipoProtocollo = value; } get { return _TipoProtocollo; } }
        public string SerieProtocollo { set { _SerieProtocollo = value; } get { return _SerieProtocollo; } }
        public string AmmettiCambioProtocollo { set { _AmmettiCambioProtocollo = value; } get { return _AmmettiCambioProtocollo; } }
        public System.Nullable<int> NumeroMesiValiditaDocumenti { set { _NumeroMesiValiditaDocumenti = value; } get { return _NumeroMesiValiditaDocumenti; } }
        public string DocumentiCriptati { set { _DocumentiCriptati = value; } get { return _DocumentiCriptati; } }

        /// <summary>
        /// The NN_ getters give the nullable columns as plain int. Convert.ToInt32 receives the
        /// boxed value, so a null field yields 0, and the catch also turns any conversion failure
        /// into 0. A 0 here therefore can't be told apart from a missing value.
        /// </summary>
        public int NN_Codice{ get { try { return Convert.ToInt32(_Codice); } catch { return 0; } } }
        public int NN_CartellaCorrente{ get { try { return Convert.ToInt32(_CartellaCorrente); } catch { return 0; } } }
        public int NN_ProgressivoFile{ get { try { return Convert.ToInt32(_ProgressivoFile); } catch { return 0; } } }
        public int NN_NumeroMesiValiditaDocumenti{ get { try { return Convert.ToInt32(_NumeroMesiValiditaDocumenti); } catch { return 0; } } }
        #endregion FINE proprietà
        
        #region  INIZIO Informazioni
        /// <summary>
        /// Starts true so an instance made with new is inserted on its first Save; GetByReaderRow
        /// sets it to false for rows read from the database.
        /// </summary>
        private bool _IsNew = true;
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }

        /// <summary>
        /// Defaults for a new record: empty Descrizione, CartellaCorrente 1, ProgressivoFile 0, and
        /// "N" for Versioning and AmmettiCambioProtocollo. Codice stays null, so if it is not set
        /// the insert sends NULL for the key.
        /// </summary>
        public TestataProspettiva() { 
            _IsNew=true;
			_Descrizione="";
			_CartellaCorrente=System.Convert.ToInt32(1);
			_ProgressivoFile=System.Convert.ToInt32(0);
			_Versioning="N";
			_AmmettiCambioProtocollo="N";
        }
        #endregion FINE informazioni

        #region  INIZIO funzioni statiche e metodi

        #region INIZIO funzioni statiche

        #region  INIZIO GetByReaderRow
        /// <summary>
        /// Builds an instance from the reader's current row by column name, so the command's result
        /// must contain all ten columns or the indexer throws. A DBNull column is skipped and the
        /// constructor default stays; for example, a NULL Versioning reads back as "N", not null.
        /// </summary>
        private static TestataProspettiva GetByReaderRow(SqlDataReader rd)
        {
            TestataProspettiva r = new TestataProspettiva();
            if (rd["Codice"] != System.DBNull.Value) 
				r.Codice= new System.Nullable<int>(Convert.ToInt32(rd["Codice"]));
            if (rd["Descrizione"] != System.DBNull.Value) 
				r.Descrizione= Convert.ToString(rd["Descrizione"]);
            if (rd["CartellaCorrente"] != System.DBNull.Value) 
				r.CartellaCorrente= new System.Nullable<int>(Convert.ToInt32(rd["CartellaCorrente"]));
            if (rd["ProgressivoFile"] != System.DBNull.Value) 
				r.ProgressivoFile= new System.Nullable<int>(Convert.ToInt32(rd["ProgressivoFile"]));
            if (rd["Versioning"] != System.DBNull.Value) 
				r.Versioning= Convert.ToString(rd["Versioning"]);
            if (rd["TipoProtocollo"] != System.DBNull.Value) 
				r.TipoProtocollo= Convert.ToString(rd["TipoProtocollo"]);
            if (rd["SerieProtocollo"] != System.DBNull.Value) 
				r.SerieProtocollo= Convert.ToString(rd["SerieProtocollo"]);
            if (rd["AmmettiCambioProtocollo"] != System.DBNull.Value) 
				r.AmmettiCambioProtocollo= Convert.ToString(rd["AmmettiCambioProtocollo"]);
            if (rd["NumeroMesiValiditaDocumenti"] != System.DBNull.Value) 
				r.NumeroMesiValiditaDocumenti= new System.Nullable<int>(Convert.ToInt32(rd["NumeroMesiValiditaDocumenti"]));
            if (rd["DocumentiCriptati"] != System.DBNull.Value) 
				r.DocumentiCriptati= Convert.ToString(rd["DocumentiCriptati"]);
			// Marks the row as persisted so Save on a loaded instance runs UPDATE rather than
			// INSERT.
			r.IsNew=false;
            return r;
        }
        #endregion FINE GetByReaderRow

        #region  INIZIO query

        public static TestataProspettiva_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM TestataProspettiva "));
        }
        /// <summary>
        /// ColsOrder is concatenated straight into the SQL text, so it is first checked against
        /// TnetSql.ORDINAMENTO_COLONNE; a null or empty value returns from the check without error.
        /// </summary>
        public static TestataProspettiva_Collection GetAllCollection_Ord(string ColsOrder)
        {
            VerificaOrdinamento(ColsOrder);
            return GetByDataReader(new SqlCommand("SELECT * FROM TestataProspettiva ORDER BY " + ColsOrder + " "));
        }
        /// <summary>
        /// Returns the table as a DataTable through TnetSql.ExecuteReader rather than as typed
        /// objects, so no IsNew flags or constructor defaults are applied.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM TestataProspettiva");
        }
        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            VerificaOrdinamento(ColsOrder);
            return TnetSql.ExecuteReader("SELECT * FROM TestataProspettiva ORDER BY " + ColsOrder + " ");
        }

        /// <summary>
        /// Throws ArgumentException when a non-empty ordering string does not match the
        /// TnetSql.ORDINAMENTO_COLONNE pattern, compared case-insensitively.
        /// </summary>
        private static void VerificaOrdinamento(string ColsOrder)
        {
            if (string.IsNullOrEmpty(ColsOrder))
                return;
            if (!System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                throw new ArgumentException("Ordinamento non valido", "ColsOrder");
        }

        /// <summary>
        /// Runs a caller-built command on a new connection from TnetSql.ConnectionString,
        /// overwriting the command's own Connection, and collects one instance per row. The
        /// connection is opened before the try block, so a failure in Open surfaces unwrapped.
        /// Failures while reading are rethrown as a plain Exception with the same message and the
        /// original as InnerException. The finally block closes the reader and the connection on
        /// every path through the try.
        /// </summary>
        public static TestataProspettiva_Collection GetByDataReader(SqlCommand cmd)
        {
            TestataProspettiva_Collection coll = new TestataProspettiva_Collection() ;
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader myReader = null;
            cmd.Connection = conn;
            conn.Open();
            bool PrimaRiga=true;
            try
            {
                myReader = cmd.ExecuteReader();
                while (myReader.Read())
                {
                    // Only the first row is probed for a totaleRigheQuery column, which a paging
                    // query can return alongside the data. When that column is missing or not an
                    // int, the exception is swallowed and TotaleRighePerPaginazione keeps its
                    // default.
                    if (PrimaRiga)
                    {
                        PrimaRiga = false;
                        try
                        {
                            coll.TotaleRighePerPaginazione = (int)myReader["totaleRigheQuery"];
                        }
                        catch { }
                    }
                    
                    coll.Add(GetByReaderRow(myReader));
                }
            }
            catch (SqlException odbce)
            {

                throw new Exception(odbce.Message, odbce);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                if(myReader != null && !myReader.IsClosed)
                    myReader.Close();
                conn.Close();
                conn.Dispose();
            } 
            return coll;
        }
        /// <summary>
        /// Looks a record up by Codice through TestataProspettiva_Query; returns the first row of
        /// the result, or null when none matches.
        /// </summary>
        public static TestataProspettiva GetByPk(object par_Codice)
        {
            TestataProspettiva_Query query = new TestataProspettiva_Query();

            query.AddWhereUguale("Codice", par_Codice);

            TestataProspettiva_Collection coll = query.GetCollection();
            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
        #endregion FINE query
        #endregion FINE funzioni statiche

        #region INIZIO metodi

        #region INIZIO-AddParameters
        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter parCodice;
			if(!_Codice.HasValue) {
				parCodice = new SqlParameter("@Codice", DBNull.Value);
			} else {
				parCodice = new SqlParameter("@Codice", _Codice );
            }
            parCodice.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parCodice);
			SqlParameter parDescrizione;
			if(_Descrizione == null) {
				parDescrizione = new SqlParameter("@Descrizione", DBNull.Value);
			} else {
				parDescrizione = new SqlParameter("@Descrizione", _Descrizione );
            }
            parDescrizione.SqlDbType=SqlDbType.NVarChar;
            cmd.Parameters.Add(parDescrizione);
			SqlParameter parCartellaCorrente;
			if(!_CartellaCorrente.HasValue) {
				parCartellaCorrente = new SqlParameter("@CartellaCorrente", DBNull.Value);
			} else {
				parCartellaCorrente = new SqlParameter("@CartellaCorrente", _CartellaCorrente );
            }
            parCartellaCorrente.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parCartellaCorrente);
			SqlParameter parProgressivoFile;
			if(!_ProgressivoFile.HasValue) {
				parProgressivoFile = new SqlParameter("@ProgressivoFile", DBNull.Value);
			} else {
				parProgressivoFile = new SqlParameter("@ProgressivoFile", _ProgressivoFile );
            }
            parProgressivoFile.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parProgressivoFile);
			SqlParameter parVersioning;
			if(_Versioning == null) {
				parVersioning = new SqlParameter("@Versioning", DBNull.Value);
			} else {
				parVersioning = new SqlParameter("@Versioning", _Versioning );
            }
            parVersioning.SqlDbType=SqlDbType.NVarChar;
            cmd.Parameters.Add(parVersioning);
			SqlParameter parTipoProtocollo;
			if(_TipoProtocollo == null) {
				parTipoProtocollo = new SqlParameter("@TipoProtocollo", DBNull.Value);
			} else {
				parTipoProtocollo = new SqlParameter("@TipoProtocollo", _TipoProtocollo );
            }
            parTipoProtocollo.SqlDbType=SqlDbType.NVarChar;
            cmd.Parameters.Add(parTipoProtocollo);
			SqlParameter parSerieProtocollo;
			if(_SerieProtocollo == null) {
				parSerieProtocollo = new SqlParameter("@SerieProtocollo", DBNull.Value);
			} else {
				parSerieProtocollo = new SqlParameter("@SerieProtocollo", _SerieProtocollo );
            }
            parSerieProtocollo.SqlDbType=SqlDbType.NVarChar;
            cmd.Parameters.Add(parSerieProtocollo);
			SqlParameter parAmmettiCambioProtocollo;
			if(_AmmettiCambioProtocollo == null) {
				parAmmettiCambioProtocollo = new SqlParameter("@AmmettiCambioProtocollo", DBNull.Value);
			} else {
				parAmmettiCambioProtocollo = new SqlParameter("@AmmettiCambioProtocollo", _AmmettiCambioProtocollo );
            }
            parAmmettiCambioProtocollo.SqlDbType=SqlDbType.NVarChar;
            cmd.Parameters.Add(parAmmettiCambioProtocollo);
			SqlParameter parNumeroMesiValiditaDocumenti;
			if(!_NumeroMesiValiditaDocumenti.HasValue) {
				parNumeroMesiValiditaDocumenti = new SqlParameter("@NumeroMesiValiditaDocumenti", DBNull.Value);
			} else {
				parNumeroMesiValiditaDocumenti = new SqlParameter("@NumeroMesiValiditaDocumenti", _NumeroMesiValiditaDocumenti );
            }
            parNumeroMesiValiditaDocumenti.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parNumeroMesiValiditaDocumenti);
			SqlParameter parDocumentiCriptati;
			if(_DocumentiCriptati == null) {
				parDocumentiCriptati = new SqlParameter("@DocumentiCriptati", DBNull.Value);
			} else {
				parDocumentiCriptati = new SqlParameter("@DocumentiCriptati", _DocumentiCriptati );
            }
            parDocumentiCriptati.SqlDbType=SqlDbType.NVarChar;
            cmd.Parameters.Add(parDocumentiCriptati);
        }
        #endregion

        #region INIZIO-GetInsertCommand
        /// <summary>
        /// Verifica runs first, so an over-long string field throws before any command is built or
        /// sent.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            cmd.CommandText = "INSERT INTO TestataProspettiva(Codice, Descrizione, CartellaCorrente, ProgressivoFile, Versioning, TipoProtocollo, SerieProtocollo, AmmettiCambioProtocollo, NumeroMesiValiditaDocumenti, DocumentiCriptati) VALUES (@Codice, @Descrizione, @CartellaCorrente, @ProgressivoFile, @Versioning, @TipoProtocollo, @SerieProtocollo, @AmmettiCambioProtocollo, @NumeroMesiValiditaDocumenti, @DocumentiCriptati)";
            return cmd;
        }
        #endregion

        #region INIZIO-INSERT
        /// <summary>
        /// Returns whatever TnetSql.ExecuteNonQuery returns for the INSERT.
        /// </summary>
        public int Insert()
        {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        #endregion

        #region INIZIO-GetUPDATECommand
        /// <summary>
        /// Rewrites every non-key column of the row whose Codice equals the field. If Codice is
        /// null, WHERE Codice = NULL matches nothing under SQL Server's default ANSI_NULLS setting,
        /// so no row changes.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();

            AddParameters(cmd);

            cmd.CommandText = "UPDATE TestataProspettiva SET " +
				"Descrizione = @Descrizione," +
				"CartellaCorrente = @CartellaCorrente," +
				"ProgressivoFile = @ProgressivoFile," +
				"Versioning = @Versioning," +
				"TipoProtocollo = @TipoProtocollo," +
				"SerieProtocollo = @SerieProtocollo," +
				"AmmettiCambioProtocollo = @AmmettiCambioProtocollo," +
				"NumeroMesiValiditaDocumenti = @NumeroMesiValiditaDocumenti," +
				"DocumentiCriptati = @DocumentiCriptati " +
				"WHERE Codice = @Codice";
            return cmd;
        }
        #endregion
        #region INIZIO-UPDATE
        public int Update()
        {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        #endregion

        #region INIZIO-GetDELETECommand
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
            SqlParameter parCodice;
			if(!_Codice.HasValue) {
				parCodice = new SqlParameter("@Codice", DBNull.Value);
			} else {
				parCodice = new SqlParameter("@Codice", _Codice);
            }
            parCodice.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parCodice);

            cmd.CommandText = "DELETE TestataProspettiva WHERE Codice = @Codice";
            return cmd;
        }
        #endregion

        #region INIZIO-DELETE
        public int Delete()
        {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        #endregion

        #region INIZIO-SAVE
        /// <summary>
        /// After a successful Insert the flag flips to false, so a second Save on the same instance
        /// runs Update. If Insert throws, IsNew stays true. The row counts returned by Insert and
        /// Update are discarded.
        /// </summary>
        public void Save()
        {
            if (IsNew)
            {
                Insert();
                IsNew = false;
            }
            else
                Update();
        }
        #endregion

        #region INIZIO-GetSaveCommand
        /// <summary>
        /// Builds a command without running it, for example so it can go into a batch. Unlike Save
        /// it does not change IsNew, so after running an insert command the caller has to clear
        /// IsNew before the next GetSaveCommand, or another INSERT is produced.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }
        #endregion

        #region INIZIO-Verifica
        /// <summary>
        /// Enforces these length limits: Descrizione 255, TipoProtocollo and SerieProtocollo 50,
        /// and Versioning, AmmettiCambioProtocollo and DocumentiCriptati 1. Null or empty values
        /// skip the check. The first field over its limit throws, so a 300-character Descrizione
        /// fails with the Descrizione message even if a later field is also too long.
        /// </summary>
        private void Verifica()
        {
            if (!string.IsNullOrEmpty(_Descrizione))
                if (_Descrizione.Length > 255)
                    throw new Exception("Campo Descrizione: la lunghezza eccede i 255 caratteri consentiti");
			if (!string.IsNullOrEmpty(_Versioning))
                if (_Versioning.Length > 1)
                    throw new Exception("Campo Versioning: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_TipoProtocollo))
                if (_TipoProtocollo.Length > 50)
                    throw new Exception("Campo TipoProtocollo: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_SerieProtocollo))
                if (_SerieProtocollo.Length > 50)
                    throw new Exception("Campo SerieProtocollo: la lunghezza eccede i 50 caratteri consentiti");
			if (!string.IsNullOrEmpty(_AmmettiCambioProtocollo))
                if (_AmmettiCambioProtocollo.Length > 1)
                    throw new Exception("Campo AmmettiCambioProtocollo: la lunghezza eccede i 1 caratteri consentiti");
			if (!string.IsNullOrEmpty(_DocumentiCriptati))
                if (_DocumentiCriptati.Length > 1)
                    throw new Exception("Campo DocumentiCriptati: la lunghezza eccede i 1 caratteri consentiti");
        }
        #endregion

        #region INIZIO-GetLength
        /// <summary>
        /// Returns the same limits Verifica enforces, matching the column name case-sensitively.
        /// Any other name returns -1, including the integer columns and a known name in different
        /// casing.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "Descrizione")
                return 255;
			if (campo == "Versioning")
                return 1;
			if (campo == "TipoProtocollo")
                return 50;
			if (campo == "SerieProtocollo")
                return 50;
			if (campo == "AmmettiCambioProtocollo")
                return 1;
			if (campo == "DocumentiCriptati")
                return 1;
            return -1;
        }
        #endregion

        #endregion FINE metodi

        #endregion FINE funzioni statiche e metodi
    }
}
