/*
 * Maps rows of the FE_Consolle table to FE_Consolle objects and writes them back with
 * parameterized INSERT, UPDATE and DELETE commands. Reads go through GetByDataReader, which opens
 * its own connection, turns each row into an object with GetByReaderRow and marks it as not new;
 * the query helpers built on FE_Consolle_Query add filters before calling it. Writes first run
 * Verifica's length checks, then AddParameters binds every column, and Save picks INSERT or UPDATE
 * from the IsNew flag. Sort strings are checked against the Columns constants before they reach
 * SQL, and several lookup helpers return null instead of an empty collection when nothing matches.
 */
namespace DB {
    using System;
    using System.Data;
    using System.Data.SqlClient;
    using System.Collections.Generic;
    using System.Linq;
    using Utility;
    
    
    /// <summary>
    /// Each instance holds one row, with nullable fields for nullable columns; a null field is sent
    /// to the database as DBNull. The static members do the reading and the instance members write
    /// this one row. IsNew links the two, because it decides whether Save inserts or updates.
    /// </summary>
    public class FE_Consolle : EntityGeneric {
        
        /// <summary>
        /// Primary key value. Update and Delete match on it and GetByPk looks it up. Insert writes
        /// it as given, so a new row takes whatever key the caller set, or DBNull if it is still
        /// null.
        /// </summary>
        private System.Nullable<int> _ID_Record;
        
        /// <summary>
        /// Together with _CodiceDitta and _ChiaveRecordCategoria this forms the three-part lookup
        /// used by GetByCodDoc.
        /// </summary>
        private System.Nullable<int> _CodiceCategoria;
        
        private System.Nullable<int> _ChiaveRecordCategoria;
        
        /// <summary>
        /// Company code, at most 15 characters per Verifica. Most lookup helpers below filter on
        /// it, and GetAllCollectionConsolle requires it.
        /// </summary>
        private string _CodiceDitta;
        
        private string _CodiceDittaImprontaInformatica;
        
        /// <summary>
        /// Status code, at most 5 characters. GetStatoNonFinale filters on it, and
        /// GetAllCollectionConsolle joins it to FE_Stati.codice to fetch a description.
        /// </summary>
        private string _StatoCodice;
        
        private string _StatoSDI;
        
        private string _StatoPA;
        
        /// <summary>
        /// At most 200 characters. GetByNomeFile matches it with a LIKE pattern rather than with
        /// equality.
        /// </summary>
        private string _NomeFileOriginale;
        
        private string _IdSdi;
        
        private System.Nullable<System.DateTime> _DataInvioSdi;
        
        private System.Nullable<System.DateTime> _DataPresaInCaricoPA;
        
        /// <summary>
        /// At most 100 characters. GetByU_MsgIdPec looks rows up by this value together with the
        /// company code.
        /// </summary>
        private string _U_MsgIdPec;
        
        private System.Nullable<System.DateTime> _DataGenerazioneXML;
        
        private string _Note;
        
        private System.Nullable<System.DateTime> _DocData;
        
        private string _DocNum;
        
        private string _DocTipo;
        
        private string _DocCliente;
        
        private string _DocClienteRagioneSociale;
        
        /// <summary>
        /// At most 3 characters, so Verifica rejects a fourth.
        /// </summary>
        private string _DocSerie;
        
        private string _LoginModStatoManuale;
        
        /// <summary>
        /// A single character at most. GetAllCollectionConsolle reports a null value as 'A' in its
        /// xx_tipo_arch column.
        /// </summary>
        private string _TipoArchiviazione;
        
        private string _StatoDocEasy;
        
        private System.Nullable<int> _IdProvider;
        
        private string _NomeFileInvioProvider;
        
        private System.Nullable<System.DateTime> _dataregistrazione;
        
        private System.Nullable<int> _numeroregistrazione;
        
        /// <summary>
        /// True until the object is known to exist in the table. Save and GetSaveCommand read it to
        /// choose between INSERT and UPDATE.
        /// </summary>
        private bool _IsNew;
        
        #region Properties
        public System.Nullable<int> ID_Record {
            get {
                return this._ID_Record;
            }
            set {
                this._ID_Record = value;
            }
        }
        
        public System.Nullable<int> CodiceCategoria {
            get {
                return this._CodiceCategoria;
            }
            set {
                this._CodiceCategoria = value;
            }
        }
        
        public System.Nullable<int> ChiaveRecordCategoria {
            get {
                return this._ChiaveRecordCategoria;
            }
            set {
                this._ChiaveRecordCategoria = value;
            }
        }
        
        public string CodiceDitta {
            get {
                return this._CodiceDitta;
            }
            set {
                this._CodiceDitta = value;
            }
        }
        
        public string CodiceDittaImprontaInformatica {
            get {
                return this._CodiceDittaImprontaInformatica;
            }
            set {
                this._CodiceDittaImprontaInformatica = value;
            }
        }
        
        public string StatoCodice {
            get {
                return this._StatoCodice;
            }
            set {
                this._StatoCodice = value;
            }
        }
        
        public string StatoSDI {
            get {
                return this._StatoSDI;
            }
            set {
                this._StatoSDI = value;
            }
        }
        
        public string StatoPA {
            get {
                return this._StatoPA;
            }
            set {
                this._StatoPA = value;
            }
        }
        
        public string NomeFileOriginale {
            get {
                return this._NomeFileOriginale;
            }
            set {
                this._NomeFileOriginale = value;
            }
        }
        
        public string IdSdi {
            get {
                return this._IdSdi;
            }
            set {
                this._IdSdi = value;
            }
        }
        
        public System.Nullable<System.DateTime> DataInvioSdi {
            get {
                return this._DataInvioSdi;
            }
            set {
                this._DataInvioSdi = value;
            }
        }
        
        /// <summary>
        /// String view of DataInvioSdi. The getter formats the stored value with
        /// TnetConvert.ToDataString, and the setter replaces it with the result of
        /// TnetConvert.ToDatetimeOrNull, so both properties read and write the same field.
        /// </summary>
        public string DataInvioSdi_Str {
            get {
                return TnetConvert.ToDataString(this._DataInvioSdi);
            }
            set {
                this._DataInvioSdi = TnetConvert.ToDatetimeOrNull(value);
            }
        }
        
        public System.Nullable<System.DateTime> DataPresaInCaricoPA {
            get {
                return this._DataPresaInCaricoPA;
            }
            set {
                this._DataPresaInCaricoPA = value;
            }
        }
        
        /// <summary>
        /// Same string pairing as DataInvioSdi_Str, applied to the _DataPresaInCaricoPA field.
        /// </summary>
        public string DataPresaInCaricoPA_Str {
            get {
                return TnetConvert.ToDataString(this._DataPresaInCaricoPA);
            }
            set {
                this._DataPresaInCaricoPA = TnetConvert.ToDatetimeOrNull(value);
            }
        }
        
        public string U_MsgIdPec {
            get {
                return this._U_MsgIdPec;
            }
            set {
                this._U_MsgIdPec = value;
            }
        }
        
        public System.Nullable<System.DateTime> DataGenerazioneXML {
            get {
                return this._DataGenerazioneXML;
            }
            set {
                this._DataGenerazioneXML = value;
            }
        }
        
        /// <summary>
        /// Same string pairing as DataInvioSdi_Str, applied to the _DataGenerazioneXML field.
        /// </summary>
        public string DataGenerazioneXML_Str {
            get {
                return TnetConvert.ToDataString(this._DataGenerazioneXML);
            }
            set {
                this._DataGenerazioneXML = TnetConvert.ToDatetimeOrNull(value);
            }
        }
        
        public string Note {
            get {
                return this._Note;
            }
            set {
                this._Note = value;
            }
        }
        
        public System.Nullable<System.DateTime> DocData {
            get {
                return this._DocData;
            }
            set {
                this._DocData = value;
            }
        }
        
        /// <summary>
        /// Same string pairing as DataInvioSdi_Str, applied to the _DocData field.
        /// </summary>
        public string DocData_Str {
            get {
                return TnetConvert.ToDataString(this._DocData);
            }
            set {
                this._DocData = TnetConvert.ToDatetimeOrNull(value);
            }
        }
        
        public string DocNum {
            get {
                return this._DocNum;
            }
            set {
                this._DocNum = value;
            }
        }
        
        public string DocTipo {
            get {
                return this._DocTipo;
            }
            set {
                this._DocTipo = value;
            }
        }
        
        public string DocCliente {
            get {
                return this._DocCliente;
            }
            set {
                this._DocCliente = value;
            }
        }
        
        public string DocClienteRagioneSociale {
            get {
                return this._DocClienteRagioneSociale;
            }
            set {
                this._DocClienteRagioneSociale = value;
            }
        }
        
        public string DocSerie {
            get {
                return this._DocSerie;
            }
            set {
                this._DocSerie = value;
            }
        }
        
        public string LoginModStatoManuale {
            get {
                return this._LoginModStatoManuale;
            }
            set {
                this._LoginModStatoManuale = value;
            }
        }
        
        public string TipoArchiviazione {
            get {
                return this._TipoArchiviazione;
            }
            set {
                this._TipoArchiviazione = value;
            }
        }
        
        public string StatoDocEasy {
            get {
                return this._StatoDocEasy;
            }
            set {
                this._StatoDocEasy = value;
            }
        }
        
        public System.Nullable<int> IdProvider {
            get {
                return this._IdProvider;
            }
            set {
                this._IdProvider = value;
            }
        }
        
        public string NomeFileInvioProvider {
            get {
                return this._NomeFileInvioProvider;
            }
            set {
                this._NomeFileInvioProvider = value;
            }
        }
        
        public System.Nullable<System.DateTime> dataregistrazione {
            get {
                return this._dataregistrazione;
            }
            set {
                this._dataregistrazione = value;
            }
        }
        
        /// <summary>
        /// Same string pairing as DataInvioSdi_Str, applied to the _dataregistrazione field.
        /// </summary>
        public string dataregistrazione_Str {
            get {
                return TnetConvert.ToDataString(this._dataregistrazione);
            }
            set {
                this._dataregistrazione = TnetConvert.ToDatetimeOrNull(value);
            }
        }
        
        public System.Nullable<int> numeroregistrazione {
            get {
                return this._numeroregistrazione;
            }
            set {
                this._numeroregistrazione = value;
            }
        }
        
        /// <summary>
        /// Non-nullable view of the key. System.Convert.ToInt32 turns a null value into 0, and any
        /// conversion failure is also mapped to 0, so callers cannot tell a missing key from a zero
        /// one.
        /// </summary>
        public int NN_ID_Record {
            get {
                try {
                    return System.Convert.ToInt32(this._ID_Record);
                }
                catch {
                    return 0;
                }
            }
        }
        
        /// <summary>
        /// Same 0 result for null or failure as NN_ID_Record, for CodiceCategoria.
        /// </summary>
        public int NN_CodiceCategoria {
            get {
                try {
                    return System.Convert.ToInt32(this._CodiceCategoria);
                }
                catch {
                    return 0;
                }
            }
        }
        
        /// <summary>
        /// Same 0 result for null or failure as NN_ID_Record, for ChiaveRecordCategoria.
        /// </summary>
        public int NN_ChiaveRecordCategoria {
            get {
                try {
                    return System.Convert.ToInt32(this._ChiaveRecordCategoria);
                }
                catch {
                    return 0;
                }
            }
        }
        
        /// <summary>
        /// Non-nullable view of the date for callers that cannot handle null. If System.Convert
        /// throws, 1 January 1900 is returned instead of the error.
        /// </summary>
        public System.DateTime NN_DataInvioSdi {
            get {
                try {
                    return System.Convert.ToDateTime(this._DataInvioSdi);
                }
                catch {
                    return new System.DateTime(1900, 1, 1);
                }
            }
        }
        
        /// <summary>
        /// Same conversion and 1900-01-01 fallback as NN_DataInvioSdi.
        /// </summary>
        public System.DateTime NN_DataPresaInCaricoPA {
            get {
                try {
                    return System.Convert.ToDateTime(this._DataPresaInCaricoPA);
                }
                catch {
                    return new System.DateTime(1900, 1, 1);
                }
            }
        }
        
        /// <summary>
        /// Same conversion and 1900-01-01 fallback as NN_DataInvioSdi.
        /// </summary>
        public System.DateTime NN_DataGenerazioneXML {
            get {
                try {
                    return System.Convert.ToDateTime(this._DataGenerazioneXML);
                }
                catch {
                    return new System.DateTime(1900, 1, 1);
                }
            }
        }
        
        /// <summary>
        /// Same conversion and 1900-01-01 fallback as NN_DataInvioSdi.
        /// </summary>
        public System.DateTime NN_DocData {
            get {
                try {
                    return System.Convert.ToDateTime(this._DocData);
                }
                catch {
                    return new System.DateTime(1900, 1, 1);
                }
            }
        }
        
        /// <summary>
        /// Same 0 result for null or failure as NN_ID_Record, for IdProvider.
        /// </summary>
        public int NN_IdProvider {
            get {
                try {
                    return System.Convert.ToInt32(this._IdProvider);
                }
                catch {
                    return 0;
                }
            }
        }
        
        /// <summary>
        /// Same conversion and 1900-01-01 fallback as NN_DataInvioSdi.
        /// </summary>
        public System.DateTime NN_dataregistrazione {
            get {
                try {
                    return System.Convert.ToDateTime(this._dataregistrazione);
                }
                catch {
                    return new System.DateTime(1900, 1, 1);
                }
            }
        }
        
        /// <summary>
        /// Same 0 result for null or failure as NN_ID_Record, for numeroregistrazione.
        /// </summary>
        public int NN_numeroregistrazione {
            get {
                try {
                    return System.Convert.ToInt32(this._numeroregistrazione);
                }
                catch {
                    return 0;
                }
            }
        }
        
        /// <summary>
        /// The public setter lets callers force an INSERT or an UPDATE whatever way the object was
        /// obtained. Within this class only the constructor and GetByReaderRow change the flag.
        /// </summary>
        public bool IsNew {
            get {
                return this._IsNew;
            }
            set {
                this._IsNew = value;
            }
        }
        #endregion
        
        /// <summary>
        /// A freshly built object counts as new, so Save on it issues an INSERT until IsNew is
        /// cleared.
        /// </summary>
        public FE_Consolle() {
			this._IsNew = true;
            
        }
        
        /// <summary>
        /// Builds one object from the reader's current row, so the caller must already have
        /// advanced the reader with Read. Every column named here must be in the result set,
        /// because indexing a missing name throws. Queries feeding it must therefore return whole
        /// rows, as SELECT * does.
        /// </summary>
        private static FE_Consolle GetByReaderRow(SqlDataReader rd) {
            FE_Consolle retItem = new FE_Consolle();
            // A column holding DBNull is skipped and its field stays null; the same pattern
            // repeats for every column below. System.Convert then maps a non-null value to the
            // field's type, so a stored value that does not convert throws here.
            if ((rd["ID_Record"] != System.DBNull.Value)) {
                retItem.ID_Record = System.Convert.ToInt32(rd["ID_Record"]);
            }
            if ((rd["CodiceCategoria"] != System.DBNull.Value)) {
                retItem.CodiceCategoria = System.Convert.ToInt32(rd["CodiceCategoria"]);
            }
            if ((rd["ChiaveRecordCategoria"] != System.DBNull.Value)) {
                retItem.ChiaveRecordCategoria = System.Convert.ToInt32(rd["ChiaveRecordCategoria"]);
            }
            if ((rd["CodiceDitta"] != System.DBNull.Value)) {
                retItem.CodiceDitta = System.Convert.ToString(rd["CodiceDitta"]);
            }
            if ((rd["CodiceDittaImprontaInformatica"] != System.DBNull.Value)) {
                retItem.CodiceDittaImprontaInformatica = System.Convert.ToString(rd["CodiceDittaImprontaInformatica"]);
            }
            if ((rd["StatoCodice"] != System.DBNull.Value)) {
                retItem.StatoCodice = System.Convert.ToString(rd["StatoCodice"]);
            }
            if ((rd["StatoSDI"] != System.DBNull.Value)) {
                retItem.StatoSDI = System.Convert.ToString(rd["StatoSDI"]);
            }
            if ((rd["StatoPA"] != System.DBNull.Value)) {
                retItem.StatoPA = System.Convert.ToString(rd["StatoPA"]);
            }
            if ((rd["NomeFileOriginale"] != System.DBNull.Value)) {
                retItem.NomeFileOriginale = System.Convert.ToString(rd["NomeFileOriginale"]);
            }
            if ((rd["IdSdi"] != System.DBNull.Value)) {
                retItem.IdSdi = System.Convert.ToString(rd["IdSdi"]);
            }
            if ((rd["DataInvioSdi"] != System.DBNull.Value)) {
                retItem.DataInvioSdi = System.Convert.ToDateTime(rd["DataInvioSdi"]);
            }
            if ((rd["DataPresaInCaricoPA"] != System.DBNull.Value)) {
                retItem.DataPresaInCaricoPA = System.Convert.ToDateTime(rd["DataPresaInCaricoPA"]);
            }
            if ((rd["U_MsgIdPec"] != System.DBNull.Value)) {
                retItem.U_MsgIdPec = System.Convert.ToString(rd["U_MsgIdPec"]);
            }
            if ((rd["DataGenerazioneXML"] != System.DBNull.Value)) {
                retItem.DataGenerazioneXML = System.Convert.ToDateTime(rd["DataGenerazioneXML"]);
            }
            if ((rd["Note"] != System.DBNull.Value)) {
                retItem.Note = System.Convert.ToString(rd["Note"]);
            }
            if ((rd["DocData"] != System.DBNull.Value)) {
                retItem.DocData = System.Convert.ToDateTime(rd["DocData"]);
            }
            if ((rd["DocNum"] != System.DBNull.Value)) {
                retItem.DocNum = System.Convert.ToString(rd["DocNum"]);
            }
            if ((rd["DocTipo"] != System.DBNull.Value)) {
                retItem.DocTipo = System.Convert.ToString(rd["DocTipo"]);
            }
            if ((rd["DocCliente"] != System.DBNull.Value)) {
                retItem.DocCliente = System.Convert.ToString(rd["DocCliente"]);
            }
            if ((rd["DocClienteRagioneSociale"] != System.DBNull.Value)) {
                retItem.DocClienteRagioneSociale = System.Convert.ToString(rd["DocClienteRagioneSociale"]);
            }
            if ((rd["DocSerie"] != System.DBNull.Value)) {
                retItem.DocSerie = System.Convert.ToString(rd["DocSerie"]);
            }
            if ((rd["LoginModStatoManuale"] != System.DBNull.Value)) {
                retItem.LoginModStatoManuale = System.Convert.ToString(rd["LoginModStatoManuale"]);
            }
            if ((rd["TipoArchiviazione"] != System.DBNull.Value)) {
                retItem.TipoArchiviazione = System.Convert.ToString(rd["TipoArchiviazione"]);
            }
            if ((rd["StatoDocEasy"] != System.DBNull.Value)) {
                retItem.StatoDocEasy = System.Convert.ToString(rd["StatoDocEasy"]);
            }
            if ((rd["IdProvider"] != System.DBNull.Value)) {
                retItem.IdProvider = System.Convert.ToInt32(rd["IdProvider"]);
            }
            if ((rd["NomeFileInvioProvider"] != System.DBNull.Value)) {
                retItem.NomeFileInvioProvider = System.Convert.ToString(rd["NomeFileInvioProvider"]);
            }
            if ((rd["dataregistrazione"] != System.DBNull.Value)) {
                retItem.dataregistrazione = System.Convert.ToDateTime(rd["dataregistrazione"]);
            }
            if ((rd["numeroregistrazione"] != System.DBNull.Value)) {
                retItem.numeroregistrazione = System.Convert.ToInt32(rd["numeroregistrazione"]);
            }
            // Marks the object as loaded from the table, so a later Save updates the row by
            // ID_Record instead of inserting it again.
            retItem.IsNew = false;
            return retItem;
        }
        
        /// <summary>
        /// Returns every row, unfiltered and in no set order. This query has no totaleRigheQuery
        /// column, so TotaleRighePerPaginazione keeps whatever value the collection starts with.
        /// </summary>
        public static FE_Consolle_Collection GetAllCollection() {
            SqlCommand cmd = new SqlCommand("SELECT * FROM FE_Consolle ");
            return GetByDataReader(cmd);
        }
        
        /// <summary>
        /// ColsOrder is never pasted in as typed. GetOrderByClause rebuilds it from known column
        /// names and throws ArgumentException before any command runs if it is not valid.
        /// </summary>
        public static FE_Consolle_Collection GetAllCollection_Ord(string ColsOrder) {
            SqlCommand cmd = new SqlCommand("SELECT * FROM FE_Consolle ORDER BY " + GetOrderByClause(ColsOrder) + " ");
            return GetByDataReader(cmd);
        }
        
        /// <summary>
        /// Turns a comma-separated sort spec into a bracketed ORDER BY list. Each part is a column
        /// name, optionally in brackets, followed by nothing, ASC or DESC in any case. The name
        /// must match a Columns constant ignoring case and is replaced by that constant's spelling.
        /// Example: " docdata desc ,[id_record]" gives "[DocData] DESC, [ID_Record]". Any failing
        /// part throws ArgumentException, so no partial clause is ever returned.
        /// </summary>
        private static string GetOrderByClause(string ColsOrder) {
            // Null, empty or blank input throws here rather than producing an empty ORDER BY.
            if (string.IsNullOrWhiteSpace(ColsOrder)) {
                throw new System.ArgumentException("Ordinamento non valido", "ColsOrder");
            }
            List<string> parti = new List<string>();
            foreach (string parte in ColsOrder.Split(',')) {
                // Splits on spaces and tabs and drops empty entries, so repeated whitespace
                // between name and direction is allowed. An empty part, as from the trailing comma
                // in "DocNum,", yields zero tokens and is rejected below.
                string[] token = parte.Trim().Split(new char[] { ' ', '\t' }, StringSplitOptions.RemoveEmptyEntries);
                // More than two tokens, such as "DocNum DESC X", is rejected as well.
                if (token.Length < 1 || token.Length > 2) {
                    throw new System.ArgumentException("Ordinamento non valido: " + parte, "ColsOrder");
                }
                // Leading and trailing brackets are stripped, so "[DocNum]" becomes "DocNum".
                string nome = token[0].Trim('[', ']');
                // Reads the value of every public field of Columns, all of them string constants,
                // and keeps the first one equal to the name ignoring case. Names from ColumnsFix,
                // or any other text, give null.
                string colonna = typeof(Columns).GetFields()
                    .Select(f => f.GetValue(null) as string)
                    .FirstOrDefault(c => string.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
                if (colonna == null) {
                    throw new System.ArgumentException("Colonna di ordinamento non valida: " + nome, "ColsOrder");
                }
                // The direction is upper-cased, so "desc" and "Desc" both become DESC. A missing
                // direction stays empty, and SQL Server's default ascending order applies.
                string direzione = token.Length == 2 ? token[1].ToUpperInvariant() : "";
                if (direzione != "" && direzione != "ASC" && direzione != "DESC") {
                    throw new System.ArgumentException("Direzione di ordinamento non valida: " + token[1], "ColsOrder");
                }
                // Brackets are added back around the canonical name, and the direction follows
                // after one space only when it was given.
                parti.Add("[" + colonna + "]" + (direzione == "" ? "" : " " + direzione));
            }
            // Parts keep the order they were given in, joined with a comma and a space.
            return string.Join(", ", parti.ToArray());
        }
        
        /// <summary>
        /// DataTable variant of GetAllCollection, read through TnetSql.ExecuteReader instead of
        /// GetByDataReader, so no FE_Consolle objects are built.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable() {
            return TnetSql.ExecuteReader("SELECT * FROM FE_Consolle");
        }
        
        /// <summary>
        /// Same validated ordering as GetAllCollection_Ord, returned as a DataTable.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder) {
            return TnetSql.ExecuteReader("SELECT * FROM FE_Consolle ORDER BY " + GetOrderByClause(ColsOrder) + " ");
        }
        
        /// <summary>
        /// Runs any SELECT against the table on its own connection, built from
        /// TnetSql.ConnectionString; any connection already set on cmd is replaced. Every row must
        /// carry all FE_Consolle columns for GetByReaderRow. A query with no rows gives an empty
        /// collection, not null. The reader is closed and the connection closed and disposed in
        /// finally, whether reading succeeds or fails.
        /// </summary>
        public static FE_Consolle_Collection GetByDataReader(SqlCommand cmd) {
            FE_Consolle_Collection retItem = new FE_Consolle_Collection();
            SqlConnection cnn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            cmd.Connection = cnn;
            cnn.Open();
            // Only the first row's totaleRigheQuery value is read; the values on later rows are
            // ignored.
            bool primaRiga = true;
            try {
                rd = cmd.ExecuteReader();
                for (
                ; rd.Read(); 
                ) {
                    // Valorizzo il TotaleRighePerPaginazione per sapere relativo a questa query quante sarebbero le righe totali
                    if (primaRiga) {
                        primaRiga = false;
                        // Queries without a totaleRigheQuery column, or with a value that is not a
                        // boxed int, throw inside this try. The empty catch swallows that and
                        // leaves TotaleRighePerPaginazione untouched.
                        try {
                            retItem.TotaleRighePerPaginazione = ((int)(rd["totaleRigheQuery"]));
                        }
                        catch {
                        }
                    }
                    // Rows are added in reader order, so any ORDER BY in cmd carries over to the
                    // collection.
                    retItem.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlEx) {
                // SQL errors are rethrown as a plain System.Exception with the same message and
                // the SqlException as InnerException, so callers that need error numbers must look
                // there.
                System.Exception err = new System.Exception(sqlEx.Message, sqlEx);
                throw err;
            }
            catch (System.Exception ex) {
                // Every other failure, including a mapping error from GetByReaderRow, is wrapped
                // the same way.
                throw new System.Exception(ex.Message, ex);
            }
            finally {
                // rd stays null when ExecuteReader itself failed, so it is checked before closing.
                if (rd != null && !rd.IsClosed) {
                    rd.Close();
                }
                // Closing and disposing here releases the connection on every path, including the
                // rethrown errors.
                cnn.Close();
                cnn.Dispose();
            }
            return retItem;
        }
        
        /// <summary>
        /// Fetches one row by key through FE_Consolle_Query. It returns the first row of the
        /// result, or null when none matches.
        /// </summary>
        public static FE_Consolle GetByPk(object par_ID_Record) {
            FE_Consolle_Query q = new FE_Consolle_Query();
            q.AddWhereUguale("ID_Record", par_ID_Record);
            FE_Consolle_Collection coll = q.GetCollection();
            if ((coll.Count > 0)) {
                return coll[0];
            }
            return null;
        }
        
        private void AddParameters(SqlCommand cmd) {
            SqlParameter par_ID_Record;
            // The same null-to-DBNull step repeats for every field. A string field is null only
            // when it was never set or was read as DBNull.
            if ((this._ID_Record == null)) {
                par_ID_Record = new SqlParameter("@ID_Record", System.DBNull.Value);
            }
            else {
                par_ID_Record = new SqlParameter("@ID_Record", this._ID_Record);
            }
            // Setting the type after construction fixes it to Int even when the value is DBNull,
            // which gives SQL Server no type to infer from.
            par_ID_Record.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_ID_Record);
            SqlParameter par_CodiceCategoria;
            if ((this._CodiceCategoria == null)) {
                par_CodiceCategoria = new SqlParameter("@CodiceCategoria", System.DBNull.Value);
            }
            else {
                par_CodiceCategoria = new SqlParameter("@CodiceCategoria", this._CodiceCategoria);
            }
            par_CodiceCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_CodiceCategoria);
            SqlParameter par_ChiaveRecordCategoria;
            if ((this._ChiaveRecordCategoria == null)) {
                par_ChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", System.DBNull.Value);
            }
            else {
                par_ChiaveRecordCategoria = new SqlParameter("@ChiaveRecordCategoria", this._ChiaveRecordCategoria);
            }
            par_ChiaveRecordCategoria.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_ChiaveRecordCategoria);
            SqlParameter par_CodiceDitta;
            if ((this._CodiceDitta == null)) {
                par_CodiceDitta = new SqlParameter("@CodiceDitta", System.DBNull.Value);
            }
            else {
                par_CodiceDitta = new SqlParameter("@CodiceDitta", this._CodiceDitta);
            }
            // String columns are bound as NVarChar without an explicit size. Verifica runs before
            // the command is built, so overlong values are rejected in .NET first.
            par_CodiceDitta.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_CodiceDitta);
            SqlParameter par_CodiceDittaImprontaInformatica;
            if ((this._CodiceDittaImprontaInformatica == null)) {
                par_CodiceDittaImprontaInformatica = new SqlParameter("@CodiceDittaImprontaInformatica", System.DBNull.Value);
            }
            else {
                par_CodiceDittaImprontaInformatica = new SqlParameter("@CodiceDittaImprontaInformatica", this._CodiceDittaImprontaInformatica);
            }
            par_CodiceDittaImprontaInformatica.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_CodiceDittaImprontaInformatica);
            SqlParameter par_StatoCodice;
            if ((this._StatoCodice == null)) {
                par_StatoCodice = new SqlParameter("@StatoCodice", System.DBNull.Value);
            }
            else {
                par_StatoCodice = new SqlParameter("@StatoCodice", this._StatoCodice);
            }
            par_StatoCodice.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_StatoCodice);
            SqlParameter par_StatoSDI;
            if ((this._StatoSDI == null)) {
                par_StatoSDI = new SqlParameter("@StatoSDI", System.DBNull.Value);
            }
            else {
                par_StatoSDI = new SqlParameter("@StatoSDI", this._StatoSDI);
            }
            par_StatoSDI.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_StatoSDI);
            SqlParameter par_StatoPA;
            if ((this._StatoPA == null)) {
                par_StatoPA = new SqlParameter("@StatoPA", System.DBNull.Value);
            }
            else {
                par_StatoPA = new SqlParameter("@StatoPA", this._StatoPA);
            }
            par_StatoPA.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_StatoPA);
            SqlParameter par_NomeFileOriginale;
            if ((this._NomeFileOriginale == null)) {
                par_NomeFileOriginale = new SqlParameter("@NomeFileOriginale", System.DBNull.Value);
            }
            else {
                par_NomeFileOriginale = new SqlParameter("@NomeFileOriginale", this._NomeFileOriginale);
            }
            par_NomeFileOriginale.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_NomeFileOriginale);
            SqlParameter par_IdSdi;
            if ((this._IdSdi == null)) {
                par_IdSdi = new SqlParameter("@IdSdi", System.DBNull.Value);
            }
            else {
                par_IdSdi = new SqlParameter("@IdSdi", this._IdSdi);
            }
            par_IdSdi.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_IdSdi);
            SqlParameter par_DataInvioSdi;
            if ((this._DataInvioSdi == null)) {
                par_DataInvioSdi = new SqlParameter("@DataInvioSdi", System.DBNull.Value);
            }
            else {
                par_DataInvioSdi = new SqlParameter("@DataInvioSdi", this._DataInvioSdi);
            }
            // Dates are bound as SqlDbType.DateTime, whose range starts in the year 1753, so SQL
            // Server rejects earlier dates in any date field.
            par_DataInvioSdi.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(par_DataInvioSdi);
            SqlParameter par_DataPresaInCaricoPA;
            if ((this._DataPresaInCaricoPA == null)) {
                par_DataPresaInCaricoPA = new SqlParameter("@DataPresaInCaricoPA", System.DBNull.Value);
            }
            else {
                par_DataPresaInCaricoPA = new SqlParameter("@DataPresaInCaricoPA", this._DataPresaInCaricoPA);
            }
            par_DataPresaInCaricoPA.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(par_DataPresaInCaricoPA);
            SqlParameter par_U_MsgIdPec;
            if ((this._U_MsgIdPec == null)) {
                par_U_MsgIdPec = new SqlParameter("@U_MsgIdPec", System.DBNull.Value);
            }
            else {
                par_U_MsgIdPec = new SqlParameter("@U_MsgIdPec", this._U_MsgIdPec);
            }
            par_U_MsgIdPec.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_U_MsgIdPec);
            SqlParameter par_DataGenerazioneXML;
            if ((this._DataGenerazioneXML == null)) {
                par_DataGenerazioneXML = new SqlParameter("@DataGenerazioneXML", System.DBNull.Value);
            }
            else {
                par_DataGenerazioneXML = new SqlParameter("@DataGenerazioneXML", this._DataGenerazioneXML);
            }
            par_DataGenerazioneXML.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(par_DataGenerazioneXML);
            SqlParameter par_Note;
            if ((this._Note == null)) {
                par_Note = new SqlParameter("@Note", System.DBNull.Value);
            }
            else {
                par_Note = new SqlParameter("@Note", this._Note);
            }
            par_Note.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_Note);
            SqlParameter par_DocData;
            if ((this._DocData == null)) {
                par_DocData = new SqlParameter("@DocData", System.DBNull.Value);
            }
            else {
                par_DocData = new SqlParameter("@DocData", this._DocData);
            }
            par_DocData.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(par_DocData);
            SqlParameter par_DocNum;
            if ((this._DocNum == null)) {
                par_DocNum = new SqlParameter("@DocNum", System.DBNull.Value);
            }
            else {
                par_DocNum = new SqlParameter("@DocNum", this._DocNum);
            }
            par_DocNum.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_DocNum);
            SqlParameter par_DocTipo;
            if ((this._DocTipo == null)) {
                par_DocTipo = new SqlParameter("@DocTipo", System.DBNull.Value);
            }
            else {
                par_DocTipo = new SqlParameter("@DocTipo", this._DocTipo);
            }
            par_DocTipo.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_DocTipo);
            SqlParameter par_DocCliente;
            if ((this._DocCliente == null)) {
                par_DocCliente = new SqlParameter("@DocCliente", System.DBNull.Value);
            }
            else {
                par_DocCliente = new SqlParameter("@DocCliente", this._DocCliente);
            }
            par_DocCliente.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_DocCliente);
            SqlParameter par_DocClienteRagioneSociale;
            if ((this._DocClienteRagioneSociale == null)) {
                par_DocClienteRagioneSociale = new SqlParameter("@DocClienteRagioneSociale", System.DBNull.Value);
            }
            else {
                par_DocClienteRagioneSociale = new SqlParameter("@DocClienteRagioneSociale", this._DocClienteRagioneSociale);
            }
            par_DocClienteRagioneSociale.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_DocClienteRagioneSociale);
            SqlParameter par_DocSerie;
            if ((this._DocSerie == null)) {
                par_DocSerie = new SqlParameter("@DocSerie", System.DBNull.Value);
            }
            else {
                par_DocSerie = new SqlParameter("@DocSerie", this._DocSerie);
            }
            par_DocSerie.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_DocSerie);
            SqlParameter par_LoginModStatoManuale;
            if ((this._LoginModStatoManuale == null)) {
                par_LoginModStatoManuale = new SqlParameter("@LoginModStatoManuale", System.DBNull.Value);
            }
            else {
                par_LoginModStatoManuale = new SqlParameter("@LoginModStatoManuale", this._LoginModStatoManuale);
            }
            par_LoginModStatoManuale.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_LoginModStatoManuale);
            SqlParameter par_TipoArchiviazione;
            if ((this._TipoArchiviazione == null)) {
                par_TipoArchiviazione = new SqlParameter("@TipoArchiviazione", System.DBNull.Value);
            }
            else {
                par_TipoArchiviazione = new SqlParameter("@TipoArchiviazione", this._TipoArchiviazione);
            }
            par_TipoArchiviazione.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_TipoArchiviazione);
            SqlParameter par_StatoDocEasy;
            if ((this._StatoDocEasy == null)) {
                par_StatoDocEasy = new SqlParameter("@StatoDocEasy", System.DBNull.Value);
            }
            else {
                par_StatoDocEasy = new SqlParameter("@StatoDocEasy", this._StatoDocEasy);
            }
            par_StatoDocEasy.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_StatoDocEasy);
            SqlParameter par_IdProvider;
            if ((this._IdProvider == null)) {
                par_IdProvider = new SqlParameter("@IdProvider", System.DBNull.Value);
            }
            else {
                par_IdProvider = new SqlParameter("@IdProvider", this._IdProvider);
            }
            par_IdProvider.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_IdProvider);
            SqlParameter par_NomeFileInvioProvider;
            if ((this._NomeFileInvioProvider == null)) {
                par_NomeFileInvioProvider = new SqlParameter("@NomeFileInvioProvider", System.DBNull.Value);
            }
            else {
                par_NomeFileInvioProvider = new SqlParameter("@NomeFileInvioProvider", this._NomeFileInvioProvider);
            }
            par_NomeFileInvioProvider.SqlDbType = SqlDbType.NVarChar;
            cmd.Parameters.Add(par_NomeFileInvioProvider);
            SqlParameter par_dataregistrazione;
            if ((this._dataregistrazione == null)) {
                par_dataregistrazione = new SqlParameter("@dataregistrazione", System.DBNull.Value);
            }
            else {
                par_dataregistrazione = new SqlParameter("@dataregistrazione", this._dataregistrazione);
            }
            par_dataregistrazione.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(par_dataregistrazione);
            SqlParameter par_numeroregistrazione;
            if ((this._numeroregistrazione == null)) {
                par_numeroregistrazione = new SqlParameter("@numeroregistrazione", System.DBNull.Value);
            }
            else {
                par_numeroregistrazione = new SqlParameter("@numeroregistrazione", this._numeroregistrazione);
            }
            par_numeroregistrazione.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_numeroregistrazione);
        }
        
        /// <summary>
        /// Builds the INSERT for this object without running it, so a caller can execute it by
        /// other means. Verifica runs first and throws on overlong strings before any parameter is
        /// created.
        /// </summary>
        public SqlCommand GetInsertCommand() {
			this.Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            // Columns and parameters are listed in the same order, and ID_Record is among them, so
            // the row key comes from the object and not from the database.
            cmd.CommandText = "INSERT INTO FE_Consolle(ID_Record, CodiceCategoria, ChiaveRecordCategoria, CodiceDitt" +
                "a, CodiceDittaImprontaInformatica, StatoCodice, StatoSDI, StatoPA, NomeFileOrigi" +
                "nale, IdSdi, DataInvioSdi, DataPresaInCaricoPA, U_MsgIdPec, DataGenerazioneXML, N" +
                "ote, DocData, DocNum, DocTipo, DocCliente, DocClienteRagioneSociale, DocSerie, Lo" +
                "ginModStatoManuale, TipoArchiviazione, StatoDocEasy, IdProvider, NomeFileInvioPro" +
                "vider, dataregistrazione, numeroregistrazione) VALUES (@ID_Record, @CodiceCategor" +
                "ia, @ChiaveRecordCategoria, @CodiceDitta, @CodiceDittaImprontaInformatica, @Stato" +
                "Codice, @StatoSDI, @StatoPA, @NomeFileOriginale, @IdSdi, @DataInvioSdi, @DataPres" +
                "aInCaricoPA, @U_MsgIdPec, @DataGenerazioneXML, @Note, @DocData, @DocNum, @DocTipo" +
                ", @DocCliente, @DocClienteRagioneSociale, @DocSerie, @LoginModStatoManuale, @Tipo" +
                "Archiviazione, @StatoDocEasy, @IdProvider, @NomeFileInvioProvider, @dataregistraz" +
                "ione, @numeroregistrazione)";
            return cmd;
        }
        
        /// <summary>
        /// Runs the INSERT through TnetSql.ExecuteNonQuery and returns its result; IsNew is left
        /// unchanged.
        /// </summary>
        public int Insert() {
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }
        
        public SqlCommand GetUpdateCommand() {
			this.Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);
            // ID_Record appears only in the WHERE clause. Changing ID_Record on a loaded object
            // therefore points the update at another row instead of renaming this one.
            cmd.CommandText = "UPDATE FE_Consolle SET CodiceCategoria = @CodiceCategoria,ChiaveRecordCategoria = @" +
                "ChiaveRecordCategoria,CodiceDitta = @CodiceDitta,CodiceDittaImprontaInformatica" +
                " = @CodiceDittaImprontaInformatica,StatoCodice = @StatoCodice,StatoSDI = @StatoSD" +
                "I,StatoPA = @StatoPA,NomeFileOriginale = @NomeFileOriginale,IdSdi = @IdSdi,DataIn" +
                "vioSdi = @DataInvioSdi,DataPresaInCaricoPA = @DataPresaInCaricoPA,U_MsgIdPec = @U" +
                "_MsgIdPec,DataGenerazioneXML = @DataGenerazioneXML,Note = @Note,DocData = @DocDat" +
                "a,DocNum = @DocNum,DocTipo = @DocTipo,DocCliente = @DocCliente,DocClienteRagioneS" +
                "ociale = @DocClienteRagioneSociale,DocSerie = @DocSerie,LoginModStatoManuale = @L" +
                "oginModStatoManuale,TipoArchiviazione = @TipoArchiviazione,StatoDocEasy = @StatoD" +
                "ocEasy,IdProvider = @IdProvider,NomeFileInvioProvider = @NomeFileInvioProvider,dat" +
                "aregistrazione = @dataregistrazione,numeroregistrazione = @numeroregistrazione WH" +
                "ERE ID_Record = @ID_Record";
            return cmd;
        }
        
        /// <summary>
        /// Returns the result of ExecuteNonQuery. When no row matches ID_Record, the UPDATE changes
        /// nothing and raises no SQL error.
        /// </summary>
        public int Update() {
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }
        
        /// <summary>
        /// Needs only the key, so Verifica is not run. A null ID_Record is sent as DBNull.
        /// </summary>
        public SqlCommand GetDeleteCommand() {
            SqlCommand cmd = new SqlCommand();
            SqlParameter par_ID_Record;
            if ((this._ID_Record == null)) {
                par_ID_Record = new SqlParameter("@ID_Record", System.DBNull.Value);
            }
            else {
                par_ID_Record = new SqlParameter("@ID_Record", this._ID_Record);
            }
            par_ID_Record.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(par_ID_Record);
            // DELETE without FROM is valid T-SQL; the target is the row matching @ID_Record.
            cmd.CommandText = "DELETE FE_Consolle WHERE ID_Record = @ID_Record";
            return cmd;
        }
        
        /// <summary>
        /// The object keeps its field values and its IsNew flag after the delete.
        /// </summary>
        public int Delete() {
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }
        
        /// <summary>
        /// Insert when IsNew is true, Update otherwise. The result of either call is not passed
        /// back to the caller, and IsNew is not changed here.
        /// </summary>
        public void Save() {
            if (this.IsNew) {
                this.Insert();
            }
            else {
                this.Update();
            }
        }
        
        /// <summary>
        /// Makes the same choice as Save but returns the command without running it. Verifica still
        /// runs while the command is built.
        /// </summary>
        public SqlCommand GetSaveCommand() {
            if ((this.IsNew == true)) {
                return this.GetInsertCommand();
            }
            else {
                return this.GetUpdateCommand();
            }
        }
        
        /// <summary>
        /// Checks each string field against its column length and throws a plain System.Exception
        /// naming the first field that is too long. Null fields always pass, and once one field
        /// fails the later ones are not checked. Example: DocSerie "ABCD" has length 4, over the
        /// limit of 3, so the message names DocSerie. The limits must agree with GetLength, which
        /// repeats them.
        /// </summary>
        private void Verifica() {
			// Controlla lunghezza campi con valori di tipo Stringa
            if (((this._CodiceDitta != null) 
                        && (this._CodiceDitta.Length > 15))) {
                throw new System.Exception("Campo CodiceDitta: la lunghezza eccede i 15 caratteri consentiti");
            }
            if (((this._CodiceDittaImprontaInformatica != null) 
                        && (this._CodiceDittaImprontaInformatica.Length > 20))) {
                throw new System.Exception("Campo CodiceDittaImprontaInformatica: la lunghezza eccede i 20 caratteri" +
                        " consentiti");
            }
            if (((this._StatoCodice != null) 
                        && (this._StatoCodice.Length > 5))) {
                throw new System.Exception("Campo StatoCodice: la lunghezza eccede i 5 caratteri consentiti");
            }
            if (((this._StatoSDI != null) 
                        && (this._StatoSDI.Length > 5))) {
                throw new System.Exception("Campo StatoSDI: la lunghezza eccede i 5 caratteri consentiti");
            }
            if (((this._StatoPA != null) 
                        && (this._StatoPA.Length > 5))) {
                throw new System.Exception("Campo StatoPA: la lunghezza eccede i 5 caratteri consentiti");
            }
            if (((this._NomeFileOriginale != null) 
                        && (this._NomeFileOriginale.Length > 200))) {
                throw new System.Exception("Campo NomeFileOriginale: la lunghezza eccede i 200 caratteri consentiti");
            }
            if (((this._IdSdi != null) 
                        && (this._IdSdi.Length > 12))) {
                throw new System.Exception("Campo IdSdi: la lunghezza eccede i 12 caratteri consentiti");
            }
            if (((this._U_MsgIdPec != null) 
                        && (this._U_MsgIdPec.Length > 100))) {
                throw new System.Exception("Campo U_MsgIdPec: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (((this._Note != null) 
                        && (this._Note.Length > 1000))) {
                throw new System.Exception("Campo Note: la lunghezza eccede i 1000 caratteri consentiti");
            }
            if (((this._DocNum != null) 
                        && (this._DocNum.Length > 100))) {
                throw new System.Exception("Campo DocNum: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (((this._DocTipo != null) 
                        && (this._DocTipo.Length > 100))) {
                throw new System.Exception("Campo DocTipo: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (((this._DocCliente != null) 
                        && (this._DocCliente.Length > 100))) {
                throw new System.Exception("Campo DocCliente: la lunghezza eccede i 100 caratteri consentiti");
            }
            if (((this._DocClienteRagioneSociale != null) 
                        && (this._DocClienteRagioneSociale.Length > 1000))) {
                throw new System.Exception("Campo DocClienteRagioneSociale: la lunghezza eccede i 1000 caratteri co" +
                        "nsentiti");
            }
            if (((this._DocSerie != null) 
                        && (this._DocSerie.Length > 3))) {
                throw new System.Exception("Campo DocSerie: la lunghezza eccede i 3 caratteri consentiti");
            }
            if (((this._LoginModStatoManuale != null) 
                        && (this._LoginModStatoManuale.Length > 50))) {
                throw new System.Exception("Campo LoginModStatoManuale: la lunghezza eccede i 50 caratteri consenti" +
                        "ti");
            }
            // TipoArchiviazione allows a single character, so any two-character value fails.
            if (((this._TipoArchiviazione != null) 
                        && (this._TipoArchiviazione.Length > 1))) {
                throw new System.Exception("Campo TipoArchiviazione: la lunghezza eccede i 1 caratteri consentiti");
            }
            if (((this._StatoDocEasy != null) 
                        && (this._StatoDocEasy.Length > 256))) {
                throw new System.Exception("Campo StatoDocEasy: la lunghezza eccede i 256 caratteri consentiti");
            }
            if (((this._NomeFileInvioProvider != null) 
                        && (this._NomeFileInvioProvider.Length > 500))) {
                throw new System.Exception("Campo NomeFileInvioProvider: la lunghezza eccede i 500 caratteri consent" +
                        "iti");
            }
        }
        
        /// <summary>
        /// Returns the maximum length of a string column by its exact, case-sensitive name, with
        /// the same limits Verifica enforces. For example, "DocSerie" gives 3, while "docserie"
        /// does not match.
        /// </summary>
        public static int GetLength(string campo) {
			if (campo == "CodiceDitta") {
				return 15;
			}
            if (campo == "CodiceDittaImprontaInformatica") {
                return 20;
            }
            if (campo == "StatoCodice") {
                return 5;
            }
            if (campo == "StatoSDI") {
                return 5;
            }
            if (campo == "StatoPA") {
                return 5;
            }
            if (campo == "NomeFileOriginale") {
                return 200;
            }
            if (campo == "IdSdi") {
                return 12;
            }
            if (campo == "U_MsgIdPec") {
                return 100;
            }
            if (campo == "Note") {
                return 1000;
            }
            if (campo == "DocNum") {
                return 100;
            }
            if (campo == "DocTipo") {
                return 100;
            }
            if (campo == "DocCliente") {
                return 100;
            }
            if (campo == "DocClienteRagioneSociale") {
                return 1000;
            }
            if (campo == "DocSerie") {
                return 3;
            }
            if (campo == "LoginModStatoManuale") {
                return 50;
            }
            if (campo == "TipoArchiviazione") {
                return 1;
            }
            if (campo == "StatoDocEasy") {
                return 256;
            }
            if (campo == "NomeFileInvioProvider") {
                return 500;
            }
            // Numeric and date columns, and names that match no column, fall through to -1.
            return -1;
        }
        
        /// <summary>
        /// Query subclass that can cap the number of rows with SELECT TOP. The inherited
        /// GetSqlCommand builds the final command, here either from the TOP text or from its own
        /// default.
        /// </summary>
        public class FE_Consolle_QueryTop : FE_Consolle_Query  {
            
            public FE_Consolle_Collection GetCollection(int? top)
            {
				// Only a positive top adds TOP. Null, 0 or a negative number fall back to an
				// uncapped query.
				if ((top != null) && (top.Value > 0))
				{
				    // top is an int that the check above keeps positive, so the concatenation
				    // inserts only digits. A top of 50 yields "SELECT TOP 50 * FROM FE_Consolle".
				    string strComando = "SELECT TOP " + top.Value + " * FROM FE_Consolle";
                    return FE_Consolle.GetByDataReader(GetSqlCommand(strComando));
				}
			    else
			    {
    			    // Without a cap, the parameterless GetSqlCommand of the base query is used.
    			    return FE_Consolle.GetByDataReader(GetSqlCommand());			        
			    }
            }
        }
        #region Metodi Aggiunti
        /// <summary>
        /// Metodo per ricavare la collection delle fatture in base a dei filtri 
        /// </summary>
        public static FE_Consolle_Collection GetAllCollection(int? top, object par_CodiceDitta, List<ClsFiltroFatturaElettronica> lFiltriFe)
        {
            // The TOP-capable query lets the caller limit the list, and the same capping rules as
            // FE_Consolle_QueryTop.GetCollection apply to top.
            FE_Consolle.FE_Consolle_QueryTop q = new FE_Consolle.FE_Consolle_QueryTop();

            // The company filter is always applied, before any of the caller's filters.
            q.AddWhereUguale(Columns.CodiceDitta, par_CodiceDitta);
            // Highest ID_Record first, so a TOP cap keeps the rows with the largest keys.
            q.AddOrderByDesc(Columns.ID_Record);

            //ciclo sull'oggetto di filtri per la query 
            if (lFiltriFe != null)
            {
                // Each filter becomes a call to a public method of the query, chosen by name, with
                // the field name and the value as arguments.
                for (int i = 0; i < lFiltriFe.Count; i++)
                {
                    List<object> par = new List<object>();

                    // Campo is passed in its string form, followed by Value.
                    par.Add(lFiltriFe[i].Campo.ToString());
                    par.Add(lFiltriFe[i].Value);
                    //se è between
                    if (lFiltriFe[i].TipoFiltro.ToString().Trim().ToUpper() == Utility.TipoFiltro.AddWhereBetween.ToString().Trim().ToUpper())
                    {
                        // A between filter takes Value1 as a third argument.
                        par.Add(lFiltriFe[i].Value1);
                    }

                    // The method name is the filter type's name, plus "Data" when the field is a
                    // date and the filter is not a between one. Example: AddWhereUguale on a date
                    // field calls AddWhereUgualeData(campo, value), while AddWhereBetween on a
                    // date field calls AddWhereBetween(campo, value, value1). If no public method
                    // has the built name, GetMethod returns null and the Invoke call throws
                    // NullReferenceException.
                    q.GetType()
                        .GetMethod(lFiltriFe[i].TipoFiltro.ToString() + (lFiltriFe[i].TipoFiltro.ToString().Trim().ToUpper() != Utility.TipoFiltro.AddWhereBetween.ToString().Trim().ToUpper() && lFiltriFe[i].TipoCampoData ? "Data" : ""))
                        .Invoke(q, par.ToArray());
                }
            }

           

            // Runs the query with the optional TOP cap.
            FE_Consolle_Collection r = q.GetCollection(top);

            // An empty result comes back as null, so callers must check for null and not only
            // Count.
            if (r.Count > 0)
            {
                return r;
            }

            return null;
        }
        /// <summary>
        /// Metodo per reperire FE_Consolle tramite CodiceDittaImprontaInformatica
        /// </summary>
        public static FE_Consolle_Collection GetByCodiceDittaImprontaInformatica(object par_CodiceDittaImprontaInformatica)
        {
            FE_Consolle_Query q = new FE_Consolle_Query();
            // Exact match on CodiceDittaImprontaInformatica, with no company filter and no
            // ordering; no rows gives null.
            q.AddWhereUguale("CodiceDittaImprontaInformatica", par_CodiceDittaImprontaInformatica);

            FE_Consolle_Collection r = q.GetCollection();

            if (r.Count > 0)
            {
                return r;
            }

            return null;
        }

        /// <summary>
        /// Metodo per reperire FE_Consolle tramite CodiceDitta
        /// </summary>
        public static FE_Consolle_Collection GetByCodiceDitta(object par_CodiceDitta, int? top)
        {
            // Like GetAllCollection but with only the company filter. Rows come highest key first,
            // and top caps them as in FE_Consolle_QueryTop; no rows gives null.
            FE_Consolle.FE_Consolle_QueryTop q = new FE_Consolle.FE_Consolle_QueryTop();
            q.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            q.AddOrderByDesc(Columns.ID_Record);

            FE_Consolle_Collection r = q.GetCollection(top);

            if (r.Count > 0)
            {
                return r;
            }

            return null;
        }

        /// <summary>
        /// Metodo per reperire FE_Consolle tramite NomeFileOriginale e CodiceDitta
        /// </summary>
        public static FE_Consolle_Collection GetByNomeFile(object par_NomeFileOriginale, string par_codiceDitta)
        {
            FE_Consolle_Query q = new FE_Consolle_Query();
            // Wraps the value in %, so any file name containing it matches. A % or _ inside the
            // value acts as a LIKE wildcard, and a null value becomes "%%", which matches every
            // non-null name.
            q.AddWhereLike("NomeFileOriginale", ("%" + par_NomeFileOriginale + "%"));
            // The company filter narrows the LIKE matches; no rows gives null.
            q.AddWhereUguale("CodiceDitta", par_codiceDitta);



            FE_Consolle_Collection r = q.GetCollection();

            if (r.Count > 0)
            {
                return r;
            }

            return null;
        }

        /// <summary>
        /// Metodo per reperire FE_Consolle tramite U_MsgIdPec e CodiceDitta
        /// </summary>
        public static FE_Consolle_Collection GetByU_MsgIdPec(object par_U_MsgIdPe, string par_codiceDitta)
        {
            FE_Consolle_Query q = new FE_Consolle_Query();
            // Exact match on both values; an empty result is returned as null.
            q.AddWhereUguale("U_MsgIdPec", par_U_MsgIdPe);
            q.AddWhereUguale("CodiceDitta", par_codiceDitta);



            FE_Consolle_Collection r = q.GetCollection();

            if (r.Count > 0)
            {
                return r;
            }

            return null;
        }

        /// <summary>
        /// Metodo per reperire FE_Consolle con stato non finale
        /// </summary>
        public static FE_Consolle_Collection GetStatoNonFinale()
        {
            FE_Consolle_Query q = new FE_Consolle_Query();

            // Rows whose StatoCodice is one of these three codes are returned. Any other code, or
            // a null StatoCodice, is left out.
            string[] stciclo = new string[] { "MAN", "INV", "CON" };

            // No company filter is added, so rows of every company are returned.
            q.AddWhereIn("StatoCodice", stciclo);

            FE_Consolle_Collection r = q.GetCollection();

            if (r.Count > 0)
            {
                return r;
            }

            return null;
        }

        /// <summary>
        /// Metodo per reperire FE_Consolle tramite CodiceDitta, CodiceCategoria e ChiaveRecordCategoria
        /// </summary>
        public static FE_Consolle GetByCodDoc(object par_CodiceDitta, object par_CodiceCategoria, object par_ChiaveRecordCategoria)
        {
            // Equality on all three values. If several rows match, only the first one returned by
            // the query is kept, and null means no row matched.
            FE_Consolle_Query q = new FE_Consolle_Query();

            q.AddWhereUguale("CodiceDitta", par_CodiceDitta);
            q.AddWhereUguale("CodiceCategoria", par_CodiceCategoria);
            q.AddWhereUguale("ChiaveRecordCategoria", par_ChiaveRecordCategoria);

            FE_Consolle_Collection coll = q.GetCollection();

            if (coll.Count > 0)
            {
                return coll[0];
            }

            return null;
        }

        /// <summary>
        /// Metodo per ricavarsi il massimo Codice di FE_Consolle
        /// </summary>
        public static int GetMaxCodice()
        {
            // Reads the largest key with an aggregate, which returns one row even for an empty
            // table; the value is then NULL.
            DataTable dts = TnetSql.ExecuteReader("SELECT max(ID_Record) AS massimo FROM  [FE_Consolle] ");

            int retItem = 0;
            if (dts != null && dts.Rows.Count > 0)
            {
                // A NULL maximum turns into an empty string, TryParse fails and retItem becomes 0,
                // while a maximum of 42 yields 42. The return value of TryParse is not needed,
                // because a failure already leaves 0.
                int.TryParse(dts.Rows[0]["massimo"].ToString(),out retItem);
            }
           
            return retItem;
        }
        /// <summary>
        /// Metodo per ricavarsi le righe della consolle con il tipo archiviazione e la descrizione dello stato
        /// </summary>
        public static DataTable GetAllCollectionConsolle(List<int> ListIdConsolle, object par_CodiceDitta)
        {
            // Builds the SQL as text, with the company code embedded as a quoted literal and each
            // single quote doubled, so AB'C becomes 'AB''C'. xx_tipo_arch shows a null
            // TipoArchiviazione as 'A', and the LEFT JOIN makes xx_descr_stato '' when StatoCodice
            // has no FE_Stati row. par_CodiceDitta must not be null, because ToString is called on
            // it.
            string strquery = @"
SELECT C.*, IsNull(C.TipoArchiviazione,'A') AS xx_tipo_arch, IsNull(S.descr,'') AS xx_descr_stato  
FROM FE_Consolle C LEFT JOIN FE_Stati S
        ON C.StatoCodice=S.codice
WHERE C.CodiceDitta='" + par_CodiceDitta.ToString().Replace("'", "''") + "'";
            // A null or empty ID list adds no ID filter, so every row of the company is returned.
            // IDs [3, 7] append " and C.ID_Record in(3, 7)". The IDs are ints, so only digits and
            // signs enter the text.
            if (ListIdConsolle != null && ListIdConsolle.Count > 0)
            {
                strquery += " and C.ID_Record in(" + String.Join(", ", ListIdConsolle.Select(i => i.ToString()).ToArray()) + ")";
            }


            // The extra xx_ columns are not read by GetByReaderRow, so the result stays a
            // DataTable.
            DataTable retItem = TnetSql.ExecuteReader(strquery);

            return retItem;
        }
#endregion
        /// <summary>
        /// Column name constants. GetOrderByClause reads every public field of this struct by
        /// reflection as its list of allowed names, so adding a constant here makes that column
        /// sortable. The lookup helpers also pass several of these names to the query filters.
        /// </summary>
        public struct Columns {
            
            public const string ID_Record = "ID_Record";
            
            public const string CodiceCategoria = "CodiceCategoria";
            
            public const string ChiaveRecordCategoria = "ChiaveRecordCategoria";
            
            public const string CodiceDitta = "CodiceDitta";
            
            public const string CodiceDittaImprontaInformatica = "CodiceDittaImprontaInformatica";
            
            public const string StatoCodice = "StatoCodice";
            
            public const string StatoSDI = "StatoSDI";
            
            public const string StatoPA = "StatoPA";
            
            public const string NomeFileOriginale = "NomeFileOriginale";
            
            public const string IdSdi = "IdSdi";
            
            public const string DataInvioSdi = "DataInvioSdi";
            
            public const string DataPresaInCaricoPA = "DataPresaInCaricoPA";
            
            public const string U_MsgIdPec = "U_MsgIdPec";
            
            public const string DataGenerazioneXML = "DataGenerazioneXML";
            
            public const string Note = "Note";
            
            public const string DocData = "DocData";
            
            public const string DocNum = "DocNum";
            
            public const string DocTipo = "DocTipo";
            
            public const string DocCliente = "DocCliente";
            
            public const string DocClienteRagioneSociale = "DocClienteRagioneSociale";
            
            public const string DocSerie = "DocSerie";
            
            public const string LoginModStatoManuale = "LoginModStatoManuale";
            
            public const string TipoArchiviazione = "TipoArchiviazione";
            
            public const string StatoDocEasy = "StatoDocEasy";
            
            public const string IdProvider = "IdProvider";
            
            public const string NomeFileInvioProvider = "NomeFileInvioProvider";
            
            public const string dataregistrazione = "dataregistrazione";
            
            public const string numeroregistrazione = "numeroregistrazione";
        }
        
        /// <summary>
        /// Names of the string date properties. They are not table columns and sit outside Columns,
        /// so GetOrderByClause rejects them as sort keys.
        /// </summary>
        public struct ColumnsFix {
            
            public const string DataInvioSdi_Str = "DataInvioSdi_Str";
            
            public const string DataPresaInCaricoPA_Str = "DataPresaInCaricoPA_Str";
            
            public const string DataGenerazioneXML_Str = "DataGenerazioneXML_Str";
            
            public const string DocData_Str = "DocData_Str";
            
            public const string dataregistrazione_Str = "dataregistrazione_Str";
        }
    }
}
