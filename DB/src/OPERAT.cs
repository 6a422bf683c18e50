/*
 * Maps rows of the OPERAT table to OPERAT objects and writes them back, with one backing field per
 * column and nullable types where a column can be NULL. The static loaders run a SELECT, and
 * GetByDataReader turns each reader row into an object through GetByReaderRow. The constructor
 * sets IsNew to true, and rows loaded from a reader set it to false. Save and GetSaveCommand use
 * that flag to choose between INSERT and UPDATE. Insert and update commands first pass Verifica,
 * which enforces the string limits that GetLength also reports, and then get one typed parameter
 * per column from AddParameters. Ordering text for the _Ord loaders is concatenated into SQL only
 * after VerificaOrdinamento accepts it, and a second GetByDataReader overload loads the same way
 * through a connection string chosen by an id.
 */
namespace DB
{
    using System;
    using System.Data;
    using System.Data.SqlClient;
    using System.Text.RegularExpressions;
    
    /// <summary>
    /// Classe di accesso ai dati per la tabella/vista OPERAT
    /// </summary>
    public class OPERAT : EntityGeneric
    {
        /// <summary>
        /// Struttura dei nomi delle colonne della tabella/vista OPERAT
        /// </summary>
        public struct Columns
        {
            /// <summary>
            /// Each constant's value is its own name, which is also the property name and the
            /// column name used in the SQL text below, so renaming one means renaming all of them;
            /// GetByPk passes Columns.OpNome to the query builder.
            /// </summary>
            public const string OpNome = "OpNome";
            public const string OpPasswd = "OpPasswd";
            public const string OpGruppo = "OpGruppo";
            public const string OpStp1 = "OpStp1";
            public const string OpTermname = "OpTermname";
            public const string OpStatid2 = "OpStatid2";
            public const string OpInuso = "OpInuso";
            public const string OpAzienda = "OpAzienda";
            public const string OpStatid1 = "OpStatid1";
            public const string OpLoginaccess = "OpLoginaccess";
            public const string OpPassaccess = "OpPassaccess";
            public const string OpLoginsql = "OpLoginsql";
            public const string OpPasssql = "OpPasssql";
            public const string OpDefprinter = "OpDefprinter";
            public const string OpPin = "OpPin";
            public const string OpRuolo = "OpRuolo";
            public const string OpCodling = "OpCodling";
            public const string OpCodcaa = "OpCodcaa";
            public const string OpAbil = "OpAbil";
            public const string OpAbilcamb = "OpAbilcamb";
            public const string OpDatscad = "OpDatscad";
            public const string OpDatulac = "OpDatulac";
            public const string OpIscrmus = "OpIscrmus";
            public const string OpDescont = "OpDescont";
            public const string OpDescont2 = "OpDescont2";
            public const string OpNetOnly = "OpNetOnly";
        }
        
        /// <summary>
        /// Struttura delle "pseudo-colonne" non presenti sul database, ma implementate nella classe, della tabella/vista OPERAT.
        /// </summary>
        public struct ColumnsFix
        {
            /// <summary>
            /// These name the two string-typed properties OpDatscad_Str and OpDatulac_Str, which
            /// have no column of their own and read and write the OpDatscad and OpDatulac fields
            /// through TnetConvert.
            /// </summary>
            public const string OpDatscad_Str = "OpDatscad_Str";
            public const string OpDatulac_Str = "OpDatulac_Str";
        }
        
        #region A.d. Attributi di classe che mappano 1:1 le colonne della tabella/vista.
        /// <summary>
        /// Backing fields for the columns; a null here stands for a NULL column value, and
        /// AddParameters sends it as DBNull.
        /// </summary>
        private string _OpNome;
        private string _OpPasswd;
        /// <summary>
        /// Nullable short matches the SmallInt parameter type that AddParameters sets for this
        /// column; OpCodling is handled the same way.
        /// </summary>
        private System.Nullable<short> _OpGruppo;
        private string _OpStp1;
        private string _OpTermname;
        private string _OpStatid2;
        private string _OpInuso;
        private string _OpAzienda;
        private string _OpStatid1;
        private string _OpLoginaccess;
        private string _OpPassaccess;
        private string _OpLoginsql;
        private string _OpPasssql;
        private string _OpDefprinter;
        private string _OpPin;
        private string _OpRuolo;
        private System.Nullable<short> _OpCodling;
        private System.Nullable<int> _OpCodcaa;
        private string _OpAbil;
        private string _OpAbilcamb;
        /// <summary>
        /// Both dates are nullable so that a NULL column survives a load and save round trip, but
        /// the constructor presets them and GetByReaderRow leaves the preset in place when the
        /// column is NULL.
        /// </summary>
        private System.Nullable<System.DateTime> _OpDatscad;
        private System.Nullable<System.DateTime> _OpDatulac;
        private string _OpIscrmus;
        private string _OpDescont;
        private string _OpDescont2;
        private string _OpNetOnly;
        #endregion
        
        #region A.d. Proprietà che mappano 1:1 le colonne della tabella/vista.
        /// <summary>
        /// These properties only read and write the backing fields without any check; string
        /// lengths are checked only in Verifica, when an insert or update command is built.
        /// </summary>
        public string OpNome
        {
            get {
                return _OpNome;
            }
            set {
                _OpNome = value;
            }
        }
        public string OpPasswd
        {
            get {
                return _OpPasswd;
            }
            set {
                _OpPasswd = value;
            }
        }
        public System.Nullable<short> OpGruppo
        {
            get {
                return _OpGruppo;
            }
            set {
                _OpGruppo = value;
            }
        }
        public string OpStp1
        {
            get {
                return _OpStp1;
            }
            set {
                _OpStp1 = value;
            }
        }
        public string OpTermname
        {
            get {
                return _OpTermname;
            }
            set {
                _OpTermname = value;
            }
        }
        public string OpStatid2
        {
            get {
                return _OpStatid2;
            }
            set {
                _OpStatid2 = value;
            }
        }
        public string OpInuso
        {
            get {
                return _OpInuso;
            }
            set {
                _OpInuso = value;
            }
        }
        public string OpAzienda
        {
            get {
                return _OpAzienda;
            }
            set {
                _OpAzienda = value;
            }
        }
        public string OpStatid1
        {
            get {
                return _OpStatid1;
            }
            set {
                _OpStatid1 = value;
            }
        }
        public string OpLoginaccess
        {
            get {
                return _OpLoginaccess;
            }
            set {
                _OpLoginaccess = value;
            }
        }
        public string OpPassaccess
        {
            get {
                return _OpPassaccess;
            }
            set {
                _OpPassaccess = value;
            }
        }
        public string OpLoginsql
        {
            get {
                return _OpLoginsql;
            }
            set {
                _OpLoginsql = value;
            }
        }
        public string OpPasssql
        {
            get {
                return _OpPasssql;
            }
            set {
                _OpPasssql = value;
            }
        }
        public string OpDefprinter
        {
            get {
                return _OpDefprinter;
            }
            set {
                _OpDefprinter = value;
            }
        }
        public string OpPin
        {
            get {
                return _OpPin;
            }
            set {
                _OpPin = value;
            }
        }
        public string OpRuolo
        {
            get {
                return _OpRuolo;
            }
            set {
                _OpRuolo = value;
            }
        }
        public System.Nullable<short> OpCodling
        {
            get {
                return _OpCodling;
            }
            set {
                _OpCodling = value;
            }
        }
        public System.Nullable<int> OpCodcaa
        {
            get {
                return _OpCodcaa;
            }
            set {
                _OpCodcaa = value;
            }
        }
        public string OpAbil
        {
            get {
                return _OpAbil;
            }
            set {
                _OpAbil = value;
            }
        }
        public string OpAbilcamb
        {
            get {
                return _OpAbilcamb;
            }
            set {
                _OpAbilcamb = value;
            }
        }
        public System.Nullable<System.DateTime> OpDatscad
        {
            get {
                return _OpDatscad;
            }
            set {
                _OpDatscad = value;
            }
        }
        /// <summary>
        /// Text view of OpDatscad, listed in ColumnsFix; it has no storage of its own, so reading
        /// and writing it goes straight to _OpDatscad.
        /// </summary>
        public string OpDatscad_Str
        {
            get {
                // The conversion to text is done by TnetConvert.ToDataString, and a null date is
                // passed to it unchanged.
                return TnetConvert.ToDataString(_OpDatscad);
            }
            set {
                // Whatever TnetConvert.ToDatetimeOrNull returns for the string replaces the stored
                // date, including null, which is then sent as DBNull on the next insert or update.
                this._OpDatscad = TnetConvert.ToDatetimeOrNull(value);
            }
        }
        public System.Nullable<System.DateTime> OpDatulac
        {
            get {
                return _OpDatulac;
            }
            set {
                _OpDatulac = value;
            }
        }
        /// <summary>
        /// Same pattern as OpDatscad_Str, bound to _OpDatulac.
        /// </summary>
        public string OpDatulac_Str
        {
            get {
                return TnetConvert.ToDataString(_OpDatulac);
            }
            set {
                this._OpDatulac = TnetConvert.ToDatetimeOrNull(value);
            }
        }
        public string OpIscrmus
        {
            get {
                return _OpIscrmus;
            }
            set {
                _OpIscrmus = value;
            }
        }
        public string OpDescont
        {
            get {
                return _OpDescont;
            }
            set {
                _OpDescont = value;
            }
        }
        public string OpDescont2
        {
            get {
                return _OpDescont2;
            }
            set {
                _OpDescont2 = value;
            }
        }
        public string OpNetOnly
        {
            get {
                return _OpNetOnly;
            }
            set {
                _OpNetOnly = value;
            }
        }
        #endregion
        
        #region A.d.b. Proprietà readonly che ritornano null value sostituiti con valori di default
        /// <summary>
        /// Restituisce il valore _OpGruppo (come valore valido da usare nelle query)
        /// </summary>
        public short NN_OpGruppo
        {
            get {
                try {
                // A null field boxes to a null object, and Convert.ToInt16 returns 0 for null
                // without throwing, so an unset group reads as 0; the catch is reached only if the
                // conversion itself throws.
                return Convert.ToInt16(_OpGruppo);
                } catch (Exception) {
                    return default(short);
                }
            }
        }
        /// <summary>
        /// Restituisce il valore _OpCodling (come valore valido da usare nelle query)
        /// </summary>
        public short NN_OpCodling
        {
            get {
                try {
                // Same as NN_OpGruppo: null gives 0 through Convert.ToInt16.
                return Convert.ToInt16(_OpCodling);
                } catch (Exception) {
                    return default(short);
                }
            }
        }
        /// <summary>
        /// Restituisce il valore _OpCodcaa (come valore valido da usare nelle query)
        /// </summary>
        public int NN_OpCodcaa
        {
            get {
                try {
                // Convert.ToInt32 on a null boxed value returns 0, so an unset value reads as 0.
                return Convert.ToInt32(_OpCodcaa);
                } catch (Exception) {
                    return default(int);
                }
            }
        }
        /// <summary>
        /// Restituisce il valore _OpDatscad (come valore valido da usare nelle query)
        /// </summary>
        public System.DateTime NN_OpDatscad
        {
            get {
                try {
                // For a null field, Convert.ToDateTime on a null object returns DateTime.MinValue
                // instead of throwing, so the 1900-01-01 value in the catch comes back only when
                // the conversion throws.
                return Convert.ToDateTime(_OpDatscad);
                } catch (Exception) {
                    return new DateTime(1900,1,1);}
            }
        }
        /// <summary>
        /// Restituisce il valore _OpDatulac (come valore valido da usare nelle query)
        /// </summary>
        public System.DateTime NN_OpDatulac
        {
            get {
                try {
                // Same behaviour as NN_OpDatscad: null gives DateTime.MinValue, and the catch
                // gives 1900-01-01.
                return Convert.ToDateTime(_OpDatulac);
                } catch (Exception) {
                    return new DateTime(1900,1,1);}
            }
        }
        #endregion
        
        #region A.d. Proprietà/e di comodo.
        /// <summary>
        /// True until the object matches a stored row. GetByReaderRow clears it, and Save clears it
        /// after a successful Insert; Insert, Update and Delete called directly leave it unchanged.
        /// </summary>
        private bool _IsNew;
        /// <summary>
        /// Indica se il record si riferisce ad un nuovo inserimento non ancora presente nel database.
        /// </summary>
        public bool IsNew
        {
            get {
                return _IsNew;
            }
            set {
                _IsNew = value;
            }
        }
        #endregion
        
        #region A.c. Costruttore, presente anche nei casi in cui non è stato creato esplicitamente in quanto utile alle classi derivate.
        public OPERAT() {
            // A new object defaults to insert mode, so calling Save on it runs an INSERT.
            _IsNew = true;
            //valorizzazione dei soli campi non nulli con valori di default
            _OpLoginaccess = "Admin";
            // Preset string values are kept when a loaded row has NULL in these columns, because
            // GetByReaderRow starts from a new object and skips NULLs.
            _OpLoginsql = "sa";
            _OpRuolo = " ";
            // Codling and Codcaa start at 0, so a new object sends 0 for them rather than NULL.
            _OpCodling = 0;
            _OpCodcaa = 0;
            // One-character flags start as S or N, which fits the one-character limit Verifica
            // enforces on OpAbil, OpAbilcamb, OpIscrmus and OpNetOnly.
            _OpAbil = "S";
            _OpAbilcamb = "S";
            // The it-IT culture reads the string day-first, giving 31 December 2099; under a
            // month-first culture 31 would be read as the month and the parse would throw.
            _OpDatscad = DateTime.Parse("31/12/2099", new System.Globalization.CultureInfo("it-IT", false));
            _OpDatulac = DateTime.Parse("31/12/2099", new System.Globalization.CultureInfo("it-IT", false));
            _OpIscrmus = "N";
            _OpNetOnly = "N";
        }
        #endregion
        
        #region A.e. Metodi Statici per la generalizzazione dell’oggetto.
        /// <summary>
        /// Ritorna il datarow convertito in oggetto.
        /// </summary>
        /// <param name="rd">Reader relativo alla tabella/vista, o alla query che ritorna i dati.</param>
        /// <returns>Oggetto OPERAT.</returns>
        private static OPERAT GetByReaderRow(SqlDataReader rd) {
            // The row is copied onto a freshly constructed object, so every column that is NULL in
            // the row keeps the constructor default. For example, a NULL OpAbil comes back as S
            // and a NULL OpDatscad comes back as 31 December 2099, not null.
            OPERAT c = new OPERAT();
            // The reader's name indexer throws when a column is missing, so any query passed to
            // GetByDataReader must return every OPERAT column by these exact names; the error is
            // then re-wrapped by GetByDataReader.
            if ((rd["OpNome"] != System.DBNull.Value)) {
                c.OpNome = Convert.ToString(rd["OpNome"]);
            }
            if ((rd["OpPasswd"] != System.DBNull.Value)) {
                c.OpPasswd = Convert.ToString(rd["OpPasswd"]);
            }
            if ((rd["OpGruppo"] != System.DBNull.Value)) {
                // Convert.ToInt16 accepts the SmallInt value and also other numeric types that fit
                // in a short; an out-of-range value throws OverflowException.
                c.OpGruppo = Convert.ToInt16(rd["OpGruppo"]);
            }
            if ((rd["OpStp1"] != System.DBNull.Value)) {
                c.OpStp1 = Convert.ToString(rd["OpStp1"]);
            }
            if ((rd["OpTermname"] != System.DBNull.Value)) {
                c.OpTermname = Convert.ToString(rd["OpTermname"]);
            }
            if ((rd["OpStatid2"] != System.DBNull.Value)) {
                c.OpStatid2 = Convert.ToString(rd["OpStatid2"]);
            }
            if ((rd["OpInuso"] != System.DBNull.Value)) {
                c.OpInuso = Convert.ToString(rd["OpInuso"]);
            }
            if ((rd["OpAzienda"] != System.DBNull.Value)) {
                c.OpAzienda = Convert.ToString(rd["OpAzienda"]);
            }
            if ((rd["OpStatid1"] != System.DBNull.Value)) {
                c.OpStatid1 = Convert.ToString(rd["OpStatid1"]);
            }
            if ((rd["OpLoginaccess"] != System.DBNull.Value)) {
                c.OpLoginaccess = Convert.ToString(rd["OpLoginaccess"]);
            }
            if ((rd["OpPassaccess"] != System.DBNull.Value)) {
                c.OpPassaccess = Convert.ToString(rd["OpPassaccess"]);
            }
            if ((rd["OpLoginsql"] != System.DBNull.Value)) {
                c.OpLoginsql = Convert.ToString(rd["OpLoginsql"]);
            }
            if ((rd["OpPasssql"] != System.DBNull.Value)) {
                c.OpPasssql = Convert.ToString(rd["OpPasssql"]);
            }
            if ((rd["OpDefprinter"] != System.DBNull.Value)) {
                c.OpDefprinter = Convert.ToString(rd["OpDefprinter"]);
            }
            if ((rd["OpPin"] != System.DBNull.Value)) {
                c.OpPin = Convert.ToString(rd["OpPin"]);
            }
            if ((rd["OpRuolo"] != System.DBNull.Value)) {
                c.OpRuolo = Convert.ToString(rd["OpRuolo"]);
            }
            if ((rd["OpCodling"] != System.DBNull.Value)) {
                c.OpCodling = Convert.ToInt16(rd["OpCodling"]);
            }
            if ((rd["OpCodcaa"] != System.DBNull.Value)) {
                c.OpCodcaa = Convert.ToInt32(rd["OpCodcaa"]);
            }
            if ((rd["OpAbil"] != System.DBNull.Value)) {
                c.OpAbil = Convert.ToString(rd["OpAbil"]);
            }
            if ((rd["OpAbilcamb"] != System.DBNull.Value)) {
                c.OpAbilcamb = Convert.ToString(rd["OpAbilcamb"]);
            }
            if ((rd["OpDatscad"] != System.DBNull.Value)) {
                // Convert.ToDateTime takes the DateTime that the reader returns for a date column;
                // a column returned as text would be parsed with the current culture.
                c.OpDatscad = Convert.ToDateTime(rd["OpDatscad"]);
            }
            if ((rd["OpDatulac"] != System.DBNull.Value)) {
                c.OpDatulac = Convert.ToDateTime(rd["OpDatulac"]);
            }
            if ((rd["OpIscrmus"] != System.DBNull.Value)) {
                c.OpIscrmus = Convert.ToString(rd["OpIscrmus"]);
            }
            if ((rd["OpDescont"] != System.DBNull.Value)) {
                c.OpDescont = Convert.ToString(rd["OpDescont"]);
            }
            if ((rd["OpDescont2"] != System.DBNull.Value)) {
                c.OpDescont2 = Convert.ToString(rd["OpDescont2"]);
            }
            if ((rd["OpNetOnly"] != System.DBNull.Value)) {
                c.OpNetOnly = Convert.ToString(rd["OpNetOnly"]);
            }
            // Marks the object as existing, so a later Save runs an UPDATE keyed on OpNome.
            c.IsNew = false;
            return c;
        }
        
        /// <summary>
        /// Carica tutti i record convertendoli in una collection di tipo DB.OPERAT_Collection.
        /// </summary>
        /// <returns>Collection di DB.OPERAT_Collection.</returns>
        public static OPERAT_Collection GetAllCollection()
        {			
            // Loads every row with no WHERE or ORDER BY, using the default connection string, so
            // the row order is whatever the server returns.
            return GetByDataReader(new SqlCommand("SELECT * FROM OPERAT "));
        }
        
        /// <summary>
        /// Carica tutti i record nell'ordinamento passato come parametro convertendoli in una collection di tipo DB.OPERAT_Collection.
        /// </summary>
        /// <param name="ColsOrder">Lista delle colonne di ordinamento (comprensiva di ordinamento ASC/DESC).</param>
        /// <returns>Collection di DB.OPERAT_Collection.</returns>
        public static OPERAT_Collection GetAllCollection_Ord(string ColsOrder)
        {			
            // ColsOrder is concatenated into the SQL text, which is why it goes through
            // VerificaOrdinamento first; an invalid value throws ArgumentException before any
            // connection is opened.
            return GetByDataReader(new SqlCommand("SELECT * FROM OPERAT ORDER BY " + VerificaOrdinamento(ColsOrder) + " "));
        }
        
        /// <summary>
        /// Carica tutti i record ritornando un datatable.
        /// </summary>
        /// <returns>DataTable con i record di OPERAT.</returns>
        public static DataTable GetAllDatatable()
        {			
            // Same query as GetAllCollection, but the rows are returned as a DataTable from
            // TnetSql rather than as OPERAT objects, so no constructor defaults are applied.
            return TnetSql.ExecuteReader("SELECT * FROM OPERAT");
        }
        
        /// <summary>
        /// Carica tutti i record nell'ordinamento passato come parametro ritornando un datatable.
        /// </summary>
        /// <param name="ColsOrder">Lista delle colonne di ordinamento (comprensiva di ordinamento ASC/DESC).</param>
        /// <returns>DataTable con i record di OPERAT.</returns>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {			
            // Same ordering check as GetAllCollection_Ord, with the rows returned as a DataTable.
            return TnetSql.ExecuteReader("SELECT * FROM OPERAT ORDER BY " + VerificaOrdinamento(ColsOrder) + " ");
        }
        
        /// <summary>
        /// Accepts one or more comma-separated column names, each made of word characters and
        /// optionally in square brackets, each optionally followed by ASC or DESC in any letter
        /// case. For example, "OpNome desc, [OpGruppo]" matches, while "OpNome DESC1" or anything
        /// containing a semicolon or a quote does not. It checks only the shape and not that the
        /// column exists.
        /// </summary>
        private static readonly Regex OrdinamentoValido = new Regex(@"^\s*\[?\w+\]?(\s+(ASC|DESC))?(\s*,\s*\[?\w+\]?(\s+(ASC|DESC))?)*\s*$", RegexOptions.IgnoreCase);
        
        /// <summary>
        /// Accetta solo liste di nomi di colonna con eventuale ASC/DESC.
        /// </summary>
        private static string VerificaOrdinamento(string ColsOrder)
        {
            // Null, empty or whitespace-only input skips the pattern check and is returned
            // unchanged.
            if (!String.IsNullOrWhiteSpace(ColsOrder) && !OrdinamentoValido.IsMatch(ColsOrder)) {
                throw new ArgumentException("Ordinamento non valido");
            }
            // The same string is returned, not a normalised form, so the caller concatenates
            // exactly what it passed in.
            return ColsOrder;
        }
        
        /// <summary>
        /// Esegue la query fornita in input convertendo il risultato in una collection
        /// </summary>
        /// <param name="cmd">Comando dal quale prelevare la query.</param>
        /// <returns>Collection risultato della query.</returns>
        public static OPERAT_Collection GetByDataReader(SqlCommand cmd)
        {
            // Shared loader: runs the given command on a new connection and collects one OPERAT
            // per row. An empty result gives an empty collection whose TotaleRighePerPaginazione
            // is not set here.
            OPERAT_Collection res = new OPERAT_Collection();
            // Each call opens and closes its own connection, built from TnetSql.ConnectionString.
            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            // The caller's command is changed in place: its Connection is replaced, and after the
            // finally block it points at a disposed connection.
            cmd.Connection = conn;
            // Open is called before the try block, so a failure to open reaches the caller as the
            // original exception rather than a wrapped one.
            conn.Open();
            bool PrimaRiga = true;
            // SqlException and every other exception are rethrown as a plain Exception with the
            // same message and the original as InnerException, so callers that catch SqlException
            // will not see it here.
            try {
                rd = cmd.ExecuteReader();
                // Rows are read forward only, and each row is converted immediately by
                // GetByReaderRow.
                while (rd.Read()) {
                    // A paging query may add a totaleRigheQuery column. Its value is read only
                    // from the first row, and the (int) cast needs a boxed int exactly. A missing
                    // column, DBNull or another numeric type throws inside the inner try and is
                    // silently ignored, leaving the collection's default.
                    if (PrimaRiga) {
                        PrimaRiga = false;
                        // Valorizzazione del total rows per paginazione
                        try {res.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch {}
                    }
                    // Objects come from GetByReaderRow, so each one has IsNew false and carries
                    // constructor defaults for NULL columns.
                    res.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException SQLexc) {throw new Exception(SQLexc.Message, SQLexc);}
            catch (Exception exc) {throw new Exception(exc.Message, exc);}
            finally {
                // The reader is closed only if it was created and is still open, which covers a
                // failure in ExecuteReader itself.
                if (rd != null && !rd.IsClosed) {rd.Close();}
                conn.Close();
                conn.Dispose();
            }
            // Returned only after the finally block has released the connection, so the collection
            // holds plain objects and keeps no link to the database.
            return res ;
        }
        
        
        /// <summary>
        /// Ritorna un oggetto su PK.
        /// </summary>
        public static OPERAT GetByPk(object par_OpNome) {
            // Goes through the OPERAT_Query builder rather than GetByDataReader directly. The key
            // is passed as object, so its type is whatever the caller supplies.
            OPERAT_Query q = new OPERAT_Query();
            q.AddWhereUguale(Columns.OpNome, par_OpNome);
            OPERAT_Collection tmpColl = q.GetCollection();
            // Returns the first match, or null when no row has this OpNome; if several rows
            // matched, the rest would be ignored.
            if (tmpColl.Count > 0){return tmpColl[0];}else{return null;}
            }
        #endregion
        
        #region A.a. [INSERT], [UPDATE], [DELETE], [SELECT one]
        
        /// <summary>
        /// Metodo privato di servizio.
        /// </summary>
        /// <param name="cmd">Riferimento a SqlCommand.</param>
        private void AddParameters(SqlCommand cmd) {
            // Adds one parameter per column, 26 in all, named as in the INSERT and UPDATE text.
            // Both commands use the whole set, including @OpNome, which UPDATE needs for its WHERE
            // clause.
            SqlParameter par_OpNome;
            // A null field must become DBNull, because a SqlParameter whose Value is null is not
            // sent as SQL NULL.
            if (_OpNome == null) { par_OpNome = new SqlParameter("@OpNome", System.DBNull.Value); }
            else            { par_OpNome = new SqlParameter("@OpNome", _OpNome); }
            // The type is set explicitly after construction so that it does not depend on
            // inference from the value, which would not work for DBNull.
            par_OpNome.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpNome);
            SqlParameter par_OpPasswd;
            if (_OpPasswd == null) { par_OpPasswd = new SqlParameter("@OpPasswd", System.DBNull.Value); }
            else            { par_OpPasswd = new SqlParameter("@OpPasswd", _OpPasswd); }
            par_OpPasswd.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpPasswd);
            SqlParameter par_OpGruppo;
            if (_OpGruppo == null) { par_OpGruppo = new SqlParameter("@OpGruppo", System.DBNull.Value); }
            else            { par_OpGruppo = new SqlParameter("@OpGruppo", _OpGruppo); }
            // SmallInt for the Nullable short fields; a boxed short passed to the constructor
            // carries over unchanged.
            par_OpGruppo.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(par_OpGruppo);
            SqlParameter par_OpStp1;
            if (_OpStp1 == null) { par_OpStp1 = new SqlParameter("@OpStp1", System.DBNull.Value); }
            else            { par_OpStp1 = new SqlParameter("@OpStp1", _OpStp1); }
            par_OpStp1.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpStp1);
            SqlParameter par_OpTermname;
            if (_OpTermname == null) { par_OpTermname = new SqlParameter("@OpTermname", System.DBNull.Value); }
            else            { par_OpTermname = new SqlParameter("@OpTermname", _OpTermname); }
            par_OpTermname.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpTermname);
            SqlParameter par_OpStatid2;
            if (_OpStatid2 == null) { par_OpStatid2 = new SqlParameter("@OpStatid2", System.DBNull.Value); }
            else            { par_OpStatid2 = new SqlParameter("@OpStatid2", _OpStatid2); }
            par_OpStatid2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpStatid2);
            SqlParameter par_OpInuso;
            if (_OpInuso == null) { par_OpInuso = new SqlParameter("@OpInuso", System.DBNull.Value); }
            else            { par_OpInuso = new SqlParameter("@OpInuso", _OpInuso); }
            par_OpInuso.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpInuso);
            SqlParameter par_OpAzienda;
            if (_OpAzienda == null) { par_OpAzienda = new SqlParameter("@OpAzienda", System.DBNull.Value); }
            else            { par_OpAzienda = new SqlParameter("@OpAzienda", _OpAzienda); }
            par_OpAzienda.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpAzienda);
            SqlParameter par_OpStatid1;
            if (_OpStatid1 == null) { par_OpStatid1 = new SqlParameter("@OpStatid1", System.DBNull.Value); }
            else            { par_OpStatid1 = new SqlParameter("@OpStatid1", _OpStatid1); }
            par_OpStatid1.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpStatid1);
            SqlParameter par_OpLoginaccess;
            if (_OpLoginaccess == null) { par_OpLoginaccess = new SqlParameter("@OpLoginaccess", System.DBNull.Value); }
            else            { par_OpLoginaccess = new SqlParameter("@OpLoginaccess", _OpLoginaccess); }
            par_OpLoginaccess.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpLoginaccess);
            SqlParameter par_OpPassaccess;
            if (_OpPassaccess == null) { par_OpPassaccess = new SqlParameter("@OpPassaccess", System.DBNull.Value); }
            else            { par_OpPassaccess = new SqlParameter("@OpPassaccess", _OpPassaccess); }
            par_OpPassaccess.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpPassaccess);
            SqlParameter par_OpLoginsql;
            if (_OpLoginsql == null) { par_OpLoginsql = new SqlParameter("@OpLoginsql", System.DBNull.Value); }
            else            { par_OpLoginsql = new SqlParameter("@OpLoginsql", _OpLoginsql); }
            par_OpLoginsql.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpLoginsql);
            SqlParameter par_OpPasssql;
            if (_OpPasssql == null) { par_OpPasssql = new SqlParameter("@OpPasssql", System.DBNull.Value); }
            else            { par_OpPasssql = new SqlParameter("@OpPasssql", _OpPasssql); }
            par_OpPasssql.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpPasssql);
            SqlParameter par_OpDefprinter;
            if (_OpDefprinter == null) { par_OpDefprinter = new SqlParameter("@OpDefprinter", System.DBNull.Value); }
            else            { par_OpDefprinter = new SqlParameter("@OpDefprinter", _OpDefprinter); }
            par_OpDefprinter.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpDefprinter);
            SqlParameter par_OpPin;
            if (_OpPin == null) { par_OpPin = new SqlParameter("@OpPin", System.DBNull.Value); }
            else            { par_OpPin = new SqlParameter("@OpPin", _OpPin); }
            par_OpPin.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpPin);
            SqlParameter par_OpRuolo;
            if (_OpRuolo == null) { par_OpRuolo = new SqlParameter("@OpRuolo", System.DBNull.Value); }
            else            { par_OpRuolo = new SqlParameter("@OpRuolo", _OpRuolo); }
            par_OpRuolo.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpRuolo);
            SqlParameter par_OpCodling;
            if (_OpCodling == null) { par_OpCodling = new SqlParameter("@OpCodling", System.DBNull.Value); }
            else            { par_OpCodling = new SqlParameter("@OpCodling", _OpCodling); }
            par_OpCodling.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(par_OpCodling);
            SqlParameter par_OpCodcaa;
            if (_OpCodcaa == null) { par_OpCodcaa = new SqlParameter("@OpCodcaa", System.DBNull.Value); }
            else            { par_OpCodcaa = new SqlParameter("@OpCodcaa", _OpCodcaa); }
            // Int for the Nullable int field OpCodcaa.
            par_OpCodcaa.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_OpCodcaa);
            SqlParameter par_OpAbil;
            if (_OpAbil == null) { par_OpAbil = new SqlParameter("@OpAbil", System.DBNull.Value); }
            else            { par_OpAbil = new SqlParameter("@OpAbil", _OpAbil); }
            par_OpAbil.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpAbil);
            SqlParameter par_OpAbilcamb;
            if (_OpAbilcamb == null) { par_OpAbilcamb = new SqlParameter("@OpAbilcamb", System.DBNull.Value); }
            else            { par_OpAbilcamb = new SqlParameter("@OpAbilcamb", _OpAbilcamb); }
            par_OpAbilcamb.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpAbilcamb);
            SqlParameter par_OpDatscad;
            if (_OpDatscad == null) { par_OpDatscad = new SqlParameter("@OpDatscad", System.DBNull.Value); }
            else            { par_OpDatscad = new SqlParameter("@OpDatscad", _OpDatscad); }
            // DateTime type for both dates; the 31 December 2099 default lies within SQL Server's
            // datetime range.
            par_OpDatscad.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(par_OpDatscad);
            SqlParameter par_OpDatulac;
            if (_OpDatulac == null) { par_OpDatulac = new SqlParameter("@OpDatulac", System.DBNull.Value); }
            else            { par_OpDatulac = new SqlParameter("@OpDatulac", _OpDatulac); }
            par_OpDatulac.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(par_OpDatulac);
            SqlParameter par_OpIscrmus;
            if (_OpIscrmus == null) { par_OpIscrmus = new SqlParameter("@OpIscrmus", System.DBNull.Value); }
            else            { par_OpIscrmus = new SqlParameter("@OpIscrmus", _OpIscrmus); }
            par_OpIscrmus.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpIscrmus);
            SqlParameter par_OpDescont;
            if (_OpDescont == null) { par_OpDescont = new SqlParameter("@OpDescont", System.DBNull.Value); }
            else            { par_OpDescont = new SqlParameter("@OpDescont", _OpDescont); }
            par_OpDescont.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpDescont);
            SqlParameter par_OpDescont2;
            if (_OpDescont2 == null) { par_OpDescont2 = new SqlParameter("@OpDescont2", System.DBNull.Value); }
            else            { par_OpDescont2 = new SqlParameter("@OpDescont2", _OpDescont2); }
            par_OpDescont2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpDescont2);
            SqlParameter par_OpNetOnly;
            if (_OpNetOnly == null) { par_OpNetOnly = new SqlParameter("@OpNetOnly", System.DBNull.Value); }
            else            { par_OpNetOnly = new SqlParameter("@OpNetOnly", _OpNetOnly); }
            par_OpNetOnly.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpNetOnly);
        }
        
        
        
        /// <summary>
        /// Ritorna SqlCommand per l'inserimento di un record con le chiavi popolate.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            // The length check runs before any parameter is built, so a string that is too long
            // throws here and no command is returned.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // The column order here has to match the parameter names added by AddParameters; the
            // matching is by name, so the order of cmd.Parameters does not matter.
            cmd.CommandText = @"INSERT INTO OPERAT(OpNome, OpPasswd, OpGruppo, OpStp1, OpTermname, OpStatid2, OpInuso, OpAzienda, OpStatid1, OpLoginaccess, OpPassaccess, OpLoginsql, OpPasssql, OpDefprinter, OpPin, OpRuolo, OpCodling, OpCodcaa, OpAbil, OpAbilcamb, OpDatscad, OpDatulac, OpIscrmus, OpDescont, OpDescont2, OpNetOnly) VALUES (@OpNome, @OpPasswd, @OpGruppo, @OpStp1, @OpTermname, @OpStatid2, @OpInuso, @OpAzienda, @OpStatid1, @OpLoginaccess, @OpPassaccess, @OpLoginsql, @OpPasssql, @OpDefprinter, @OpPin, @OpRuolo, @OpCodling, @OpCodcaa, @OpAbil, @OpAbilcamb, @OpDatscad, @OpDatulac, @OpIscrmus, @OpDescont, @OpDescont2, @OpNetOnly)";
            return cmd;}

        /// <summary>
        /// Inserisce un record con le chiavi popolate.
        /// </summary>
        public int Insert()
        {
            // Returns whatever TnetSql.ExecuteNonQuery returns. IsNew is not cleared here, so a
            // later Save on the same object would insert again unless IsNew is reset.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        
        /// <summary>
        /// Ritorna SqlCommand per l'update di un record per chiave primaria.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            Verifica();
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Every column except OpNome is overwritten. The row is found by the current OpNome,
            // so changing OpNome on a loaded object makes Update target a different row, or none.
            cmd.CommandText = @"UPDATE OPERAT SET OpPasswd = @OpPasswd,OpGruppo = @OpGruppo,OpStp1 = @OpStp1,OpTermname = @OpTermname,OpStatid2 = @OpStatid2,OpInuso = @OpInuso,OpAzienda = @OpAzienda,OpStatid1 = @OpStatid1,OpLoginaccess = @OpLoginaccess,OpPassaccess = @OpPassaccess,OpLoginsql = @OpLoginsql,OpPasssql = @OpPasssql,OpDefprinter = @OpDefprinter,OpPin = @OpPin,OpRuolo = @OpRuolo,OpCodling = @OpCodling,OpCodcaa = @OpCodcaa,OpAbil = @OpAbil,OpAbilcamb = @OpAbilcamb,OpDatscad = @OpDatscad,OpDatulac = @OpDatulac,OpIscrmus = @OpIscrmus,OpDescont = @OpDescont,OpDescont2 = @OpDescont2,OpNetOnly = @OpNetOnly WHERE OpNome = @OpNome";
            return cmd;
        }

        /// <summary>
        /// Aggiorna il record usando come chiave OpNome.
        /// </summary>
        public int Update()
        {
            // Runs Verifica through GetUpdateCommand, and IsNew is not read or changed.
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Ritorna SqlCommand per la cancellazione di un record sempre e solo per chiave primaria.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Delete does not call Verifica and uses only OpNome. A null OpNome is sent as NULL,
            // and with SQL Server's default ANSI_NULLS setting "= NULL" matches no row.
            SqlCommand cmd = new SqlCommand();
            SqlParameter par_OpNome;
            if (_OpNome == null) { par_OpNome = new SqlParameter("@OpNome", System.DBNull.Value); }
            else            { par_OpNome = new SqlParameter("@OpNome", _OpNome); }
            par_OpNome.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(par_OpNome);
            // This is the short form of DELETE without FROM, which SQL Server accepts.
            cmd.CommandText = "DELETE OPERAT WHERE OpNome = @OpNome";
            return cmd;}

        /// <summary>
        /// Cancella un record sempre e solo per chiave primaria.
        /// </summary>
        public int Delete()
        {
            // IsNew is left as it is, so after a delete the object still reports that it exists,
            // and a Save would try an UPDATE.
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        
        #endregion
        
        
        /// <summary>
        /// Salva il record corrente scegliendo tra insert o update in base a IsNew.
        /// </summary>
        public void Save()
        {
            // The choice depends only on the flag, without checking the database. For example, an
            // object built with new OPERAT() whose OpNome already exists would cause a failed
            // INSERT.
            if (IsNew)
            {
                Insert();
                // The flag is cleared only after Insert returns, so if Insert throws the object
                // stays new and a retry inserts again.
                IsNew = false;
            }
            else
            {
                // The update is keyed on OpNome, so the object must still hold the key it was
                // loaded with.
                Update();
            }
        }
        
        /// <summary>
        /// Ritorna SqlCommand per Insert Or Update.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Only builds the command. IsNew is not changed, so a caller that runs an insert
            // command this way has to clear IsNew itself before saving again.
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
        /// Throws a plain Exception that names the first string field over its limit; the checks
        /// run in column order and stop at the first failure. Numeric and date fields are not
        /// checked.
        /// </summary>
        private void Verifica()
        {
            // Null and empty strings are skipped; a non-empty string fails only if it is strictly
            // longer than the limit. For example, a 20-character OpNome passes and a 21-character
            // one throws.
            if (!String.IsNullOrEmpty(_OpNome) && _OpNome.Length > 20) {
                throw new Exception("Campo OpNome: la lunghezza eccede i 20 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpPasswd) && _OpPasswd.Length > 14) {
                throw new Exception("Campo OpPasswd: la lunghezza eccede i 14 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpStp1) && _OpStp1.Length > 6) {
                throw new Exception("Campo OpStp1: la lunghezza eccede i 6 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpTermname) && _OpTermname.Length > 10) {
                throw new Exception("Campo OpTermname: la lunghezza eccede i 10 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpStatid2) && _OpStatid2.Length > 2) {
                throw new Exception("Campo OpStatid2: la lunghezza eccede i 2 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpInuso) && _OpInuso.Length > 1) {
                throw new Exception("Campo OpInuso: la lunghezza eccede i 1 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpAzienda) && _OpAzienda.Length > 12) {
                throw new Exception("Campo OpAzienda: la lunghezza eccede i 12 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpStatid1) && _OpStatid1.Length > 5) {
                throw new Exception("Campo OpStatid1: la lunghezza eccede i 5 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpLoginaccess) && _OpLoginaccess.Length > 20) {
                throw new Exception("Campo OpLoginaccess: la lunghezza eccede i 20 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpPassaccess) && _OpPassaccess.Length > 20) {
                throw new Exception("Campo OpPassaccess: la lunghezza eccede i 20 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpLoginsql) && _OpLoginsql.Length > 20) {
                throw new Exception("Campo OpLoginsql: la lunghezza eccede i 20 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpPasssql) && _OpPasssql.Length > 20) {
                throw new Exception("Campo OpPasssql: la lunghezza eccede i 20 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpDefprinter) && _OpDefprinter.Length > 50) {
                throw new Exception("Campo OpDefprinter: la lunghezza eccede i 50 caratteri consentiti");}
            // The limits used in these checks are the same values GetLength returns; changing a
            // column size means updating both places.
            if (!String.IsNullOrEmpty(_OpPin) && _OpPin.Length > 255) {
                throw new Exception("Campo OpPin: la lunghezza eccede i 255 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpRuolo) && _OpRuolo.Length > 20) {
                throw new Exception("Campo OpRuolo: la lunghezza eccede i 20 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpAbil) && _OpAbil.Length > 1) {
                throw new Exception("Campo OpAbil: la lunghezza eccede i 1 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpAbilcamb) && _OpAbilcamb.Length > 1) {
                throw new Exception("Campo OpAbilcamb: la lunghezza eccede i 1 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpIscrmus) && _OpIscrmus.Length > 1) {
                throw new Exception("Campo OpIscrmus: la lunghezza eccede i 1 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpDescont) && _OpDescont.Length > 30) {
                throw new Exception("Campo OpDescont: la lunghezza eccede i 30 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpDescont2) && _OpDescont2.Length > 20) {
                throw new Exception("Campo OpDescont2: la lunghezza eccede i 20 caratteri consentiti");}
            if (!String.IsNullOrEmpty(_OpNetOnly) && _OpNetOnly.Length > 1) {
                throw new Exception("Campo OpNetOnly: la lunghezza eccede i 1 caratteri consentiti");}
        }
        
        /// <summary>
        /// Torna la max length del campo della tabella/vista. [-1] altrimenti.
        /// </summary>
        public static int GetLength(string campo) { 
            // The comparisons are exact and case-sensitive, so "opnome" returns -1. Numeric and
            // date columns, the _Str pseudo-columns and unknown names also return -1.
            if (campo == "OpNome") { return 20; }
            if (campo == "OpPasswd") { return 14; }
            if (campo == "OpStp1") { return 6; }
            if (campo == "OpTermname") { return 10; }
            if (campo == "OpStatid2") { return 2; }
            if (campo == "OpInuso") { return 1; }
            if (campo == "OpAzienda") { return 12; }
            if (campo == "OpStatid1") { return 5; }
            if (campo == "OpLoginaccess") { return 20; }
            if (campo == "OpPassaccess") { return 20; }
            if (campo == "OpLoginsql") { return 20; }
            if (campo == "OpPasssql") { return 20; }
            if (campo == "OpDefprinter") { return 50; }
            if (campo == "OpPin") { return 255; }
            if (campo == "OpRuolo") { return 20; }
            if (campo == "OpAbil") { return 1; }
            if (campo == "OpAbilcamb") { return 1; }
            if (campo == "OpIscrmus") { return 1; }
            if (campo == "OpDescont") { return 30; }
            if (campo == "OpDescont2") { return 20; }
            if (campo == "OpNetOnly") { return 1; }
            // -1 means no string length limit is known for this name.
            return -1;
        }
        
        #region ALTERNATIVO 

        /// <summary>
        /// Carica tutti i record convertendoli in una collection di tipo DB.OPERAT_Collection.
        /// </summary>
        /// <returns>Collection di DB.OPERAT_Collection.</returns>
        public static OPERAT_Collection GetAllCollection(string idDb)
        {
            // Same query as GetAllCollection(), sent through the overload that picks the
            // connection string by idDb.
            return GetByDataReader(new SqlCommand("SELECT * FROM OPERAT "), idDb);
        }

        /// <summary>
        /// Esegue la query fornita in input convertendo il risultato in una collection
        /// </summary>
        /// <param name="cmd">Comando dal quale prelevare la query.</param>
        /// <returns>Collection risultato della query.</returns>
        public static OPERAT_Collection GetByDataReader(SqlCommand cmd, string idDb)
        {
            OPERAT_Collection res = new OPERAT_Collection();
            // The only difference from the other GetByDataReader overload is this connection
            // string, obtained from TnetSql for idDb; reading, paging total, error wrapping and
            // cleanup are the same.
            SqlConnection conn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
            SqlDataReader rd = null;
            // As in the other overload, the caller's command keeps a reference to this connection,
            // which is disposed once the method ends.
            cmd.Connection = conn;
            conn.Open();
            bool PrimaRiga = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (PrimaRiga)
                    {
                        PrimaRiga = false;
                        // Valorizzazione del total rows per paginazione
                        try { res.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"]; }
                        catch { }
                    }
                    // Rows are mapped by the same GetByReaderRow, so the query against the other
                    // database must also return every OPERAT column by name.
                    res.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException SQLexc) { throw new Exception(SQLexc.Message, SQLexc); }
            catch (Exception exc) { throw new Exception(exc.Message, exc); }
            finally
            {
                if (rd != null && !rd.IsClosed) { rd.Close(); }
                conn.Close();
                conn.Dispose();
            }
            return res;
        }

        #endregion

        
    }
}
