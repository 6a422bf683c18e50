/*
 * Maps rows of the StrutturaProspettive table to objects and back. Each instance holds one row,
 * keyed by the pair CodScheda and NumCampo. Static finders build a StrutturaProspettive_Query or
 * raw SQL and return typed collections, single rows or DataTables. Instance methods build
 * parameterized INSERT, UPDATE and DELETE commands and run them through TnetSql. Rows read through
 * GetByDataReader become instances via GetByReaderRow, which clears IsNew, while a freshly
 * constructed instance starts with IsNew true, so Save chooses INSERT or UPDATE from that flag.
 * Verifica checks string lengths before any INSERT or UPDATE command is built.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB {
    /// <summary>
    /// One instance per table row; the static members act as the finder and query layer for the
    /// same table.
    /// </summary>
    public class StrutturaProspettive : EntityGeneric {
        #region declaration private

        /// <summary>
        /// CodScheda and NumCampo together form the row key, used in the WHERE clauses of GetByPk,
        /// GetUpdateCommand and GetDeleteCommand. The constructor leaves both null, so callers must
        /// set them before saving.
        /// </summary>
        private Nullable<int> _CodScheda;
        private Nullable<int> _NumCampo;
        private Nullable<int> _Posizione;
        private Nullable<int> _CodTabella;
        private Nullable<int> _CodCampo;
        private Nullable<int> _CodGruppo;
        private String _Nome;
        private String _Tipo;
        private Nullable<Int16> _Lunghezza;
        private String _ChiavePrimaria;
        private String _ValDefault;
        private String _CampoAggiuntivo;
        private String _Descrizione;
        private String _Univoco;
        private String _Obbligatorio;
        private String _Visibile;
        private String _CampoDiSistema;
        private String _Metadato;
        private String _NascondiAdUtente;

        /// <summary>
        /// Decides whether Save and GetSaveCommand produce an INSERT (true) or an UPDATE (false).
        /// The constructor sets it to true and GetByReaderRow sets it to false.
        /// </summary>
        private Boolean _IsNew;
        #endregion

        // static methods

        public static StrutturaProspettive_Collection GetByCodiceMetadato(object par_CodScheda, object par_Metadato) {
            // Both filters are added whatever their values, unlike most finders below that skip
            // null or "0" arguments. No ORDER BY is added, so the row order is whatever the
            // database returns.
            StrutturaProspettive_Query qry = new StrutturaProspettive_Query();

            qry.AddWhereUguale("Metadato", par_Metadato);
            qry.AddWhereUguale("CodScheda", par_CodScheda);

            StrutturaProspettive_Collection coll = qry.GetCollection();

            // An empty result becomes null rather than an empty collection, so callers must test
            // for null; every collection finder in this class does the same.
            if (coll.Count > 0)
                return coll;
            
            return null;
        }

        public static StrutturaProspettive_Collection GetByCodice(object par_CodScheda) {
            StrutturaProspettive_Query qry = new StrutturaProspettive_Query();

            // An argument that is null, or whose ToString() is "0" (the int 0 or the string "0"),
            // means "no filter". GetByCodice(0) therefore returns every row of the table, ordered
            // by Posizione.
            if (!Object.ReferenceEquals(par_CodScheda, null) && !par_CodScheda.ToString().Equals("0"))
                qry.AddWhereUguale("CodScheda", par_CodScheda);
            // The ordering is added whether or not the filter was applied.
            qry.AddOrderBy("Posizione");

            StrutturaProspettive_Collection coll = qry.GetCollection();

            if (coll.Count > 0)
                return coll;
            
            return null;
        }

        public static StrutturaProspettive_Collection GetByCodice(object par_CodScheda, string colOrder) {
            StrutturaProspettive_Query qry = new StrutturaProspettive_Query();

            // Unlike the overload above, colOrder is applied only together with the CodScheda
            // filter. With a null or "0" scheda the rows come back unordered.
            if (!Object.ReferenceEquals(par_CodScheda, null) && !par_CodScheda.ToString().Equals("0")){
                qry.AddWhereUguale("CodScheda", par_CodScheda);
                qry.AddOrderBy(colOrder);
            }
            
            StrutturaProspettive_Collection coll = qry.GetCollection();

            if (coll.Count > 0)
                return coll;
            
            return null;
        }
        
        public static StrutturaProspettive GetByCodiceSchedaNumCampo(object par_CodScheda, object par_NumCampo) {
            StrutturaProspettive_Query qry = new StrutturaProspettive_Query();

            // NumCampo is filtered only inside this block. When CodScheda is null or "0", both
            // filters are skipped, and the result is the first row of the whole table by
            // Posizione.
            if (!Object.ReferenceEquals(par_CodScheda, null) && !par_CodScheda.ToString().Equals("0")){
                qry.AddWhereUguale("CodScheda", par_CodScheda);
                qry.AddWhereUguale("NumCampo", par_NumCampo);
            }

            qry.AddOrderBy("Posizione");

            StrutturaProspettive_Collection coll = qry.GetCollection();

            // Only the first match is returned; any further rows with the same filters are
            // discarded.
            if (coll.Count > 0)
                return coll[0];
            
            return null;
        }
        
        public static StrutturaProspettive_Collection GetByCodiceTabellaCodiceCampo(object par_CodTabella, object par_CodCampo) {
            StrutturaProspettive_Query qry = new StrutturaProspettive_Query();

            // Each filter is optional on its own: passing (5, 0) filters on CodTabella only, and
            // (0, 0) returns the whole table.
            if (!Object.ReferenceEquals(par_CodTabella, null) && !par_CodTabella.ToString().Equals("0"))
                qry.AddWhereUguale("CodTabella", par_CodTabella);
            if (!Object.ReferenceEquals(par_CodCampo, null) && !par_CodCampo.ToString().Equals("0"))
                qry.AddWhereUguale("CodCampo", par_CodCampo);

            StrutturaProspettive_Collection coll = qry.GetCollection();

            if (coll.Count > 0)
                return coll;
            
            return null;
        }

        public static StrutturaProspettive_Collection GetByCodiceTabella(object par_CodTabella) {
            StrutturaProspettive_Query qry = new StrutturaProspettive_Query();

            if (!Object.ReferenceEquals(par_CodTabella, null) && !par_CodTabella.ToString().Equals("0"))
                qry.AddWhereUguale("CodTabella", par_CodTabella);

            StrutturaProspettive_Collection coll = qry.GetCollection();

            if (coll.Count > 0)
                return coll;
            
            return null;
        }

        public static StrutturaProspettive GetByCodiceNomeCampo(object par_CodScheda, object par_NomeCampo) {
            StrutturaProspettive_Query qry = new StrutturaProspettive_Query();

            if (!Object.ReferenceEquals(par_CodScheda, null) && !par_CodScheda.ToString().Equals("0"))
                qry.AddWhereUguale("CodScheda", par_CodScheda);
            // The same "0" convention applies to the field name, so a field literally named "0"
            // cannot be searched for by name.
            if (!Object.ReferenceEquals(par_NomeCampo, null) && !par_NomeCampo.ToString().Equals("0")) 
                qry.AddWhereUguale("Nome", par_NomeCampo);

            StrutturaProspettive_Collection coll = qry.GetCollection();

            // When several rows match, which one comes first depends on the database, because no
            // ORDER BY is added.
            if (coll.Count > 0)
                return coll[0];
            
            return null;
        }

        public static StrutturaProspettive GetByCodiceNumCampo(object par_CodScheda, object par_NumCampo) {
            StrutturaProspettive_Query qry = new StrutturaProspettive_Query();
            // When NumCampo is null or "0", this returns the first row of the scheda in whatever
            // order the database gives, not a specific field.
            if (!Object.ReferenceEquals(par_CodScheda, null) && !par_CodScheda.ToString().Equals("0"))
                qry.AddWhereUguale("CodScheda", par_CodScheda);
            if (!Object.ReferenceEquals(par_NumCampo, null) && !par_NumCampo.ToString().Equals("0")) 
                qry.AddWhereUguale("NumCampo", par_NumCampo);

            StrutturaProspettive_Collection coll = qry.GetCollection();

            if (coll.Count > 0)
                return coll[0];
            
            return null;
        }

        public static int GetPosizioneMassima(object par_CodScheda) {
            // Convert.ToInt32 runs before the query, so a non-numeric argument throws before any
            // SQL is sent, and only an int is ever concatenated into the text. isnull(...,0) makes
            // a scheda with no rows give 0; for example, rows at positions 1, 2 and 5 give 5.
            return Convert.ToInt32(TnetSql.ExecuteReader("SELECT isnull(max(Posizione),0) AS massimo FROM  [StrutturaProspettive] where [CodScheda] = "+Convert.ToInt32(par_CodScheda)).Rows[0].Field<int>(0).ToString());
        }

        public static int GetMaxNumCampo(object codiceCategoria) {
            int res;
            try{
                // Without isnull, a scheda with no rows makes MAX return NULL. Field<int> then
                // throws on DBNull, and the catch below turns that into 0.
                res = TnetSql.ExecuteReader("SELECT max(NumCampo) AS massimo FROM  [StrutturaProspettive] where [CodScheda] = "+Convert.ToInt32(codiceCategoria)).Rows[0].Field<int>(0);
                res = Convert.ToInt32(res.ToString());
            } catch {
                res=0;
            }
            return res;
        }

        public Nullable<int> CodScheda {
            get { return _CodScheda; }
            set { _CodScheda = value; }
        }

        public Nullable<int> NumCampo {
            get { return _NumCampo; }
            set { _NumCampo = value; }
        }

        public Nullable<int> Posizione {
            get { return _Posizione; }
            set { _Posizione = value; }
        }

        public Nullable<int> CodTabella {
            get { return _CodTabella; }
            set { _CodTabella = value; }
        }

        public Nullable<int> CodCampo {
            get { return _CodCampo; }
            set { _CodCampo = value; }
        }

        public Nullable<int> CodGruppo {
            get { return _CodGruppo; }
            set { _CodGruppo = value; }
        }

        public String Nome {
            get { return _Nome; }
            set { _Nome = value; }
        }

        public String Tipo {
            get { return _Tipo; }
            set { _Tipo = value; }
        }

        public Nullable<Int16> Lunghezza {
            get { return _Lunghezza; }
            set { _Lunghezza = value; }
        }

        public String ChiavePrimaria {
            get { return _ChiavePrimaria; }
            set { _ChiavePrimaria = value; }
        }

        public String ValDefault {
            get { return _ValDefault; }
            set { _ValDefault = value; }
        }

        public String CampoAggiuntivo {
            get { return _CampoAggiuntivo; }
            set { _CampoAggiuntivo = value; }
        }

        public String Descrizione {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }

        public String Univoco {
            get { return _Univoco; }
            set { _Univoco = value; }
        }

        public String Obbligatorio {
            get { return _Obbligatorio; }
            set { _Obbligatorio = value; }
        }

        public String Visibile {
            get { return _Visibile; }
            set { _Visibile = value; }
        }

        public String CampoDiSistema {
            get { return _CampoDiSistema; }
            set { _CampoDiSistema = value; }
        }

        public String Metadato {
            get { return _Metadato; }
            set { _Metadato = value; }
        }

        public String NascondiAdUtente {
            get { return _NascondiAdUtente; }
            set { _NascondiAdUtente = value; }
        }

        /// <summary>
        /// Non-nullable view of CodScheda. A null value is boxed as null, and Convert.ToInt32(null)
        /// returns 0, so null reads as 0 without reaching the catch.
        /// </summary>
        public int NN_CodScheda {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodScheda); }
                catch 
                {
                    return 0;
                }
            }
        }

        public int NN_NumCampo {
            get
            {
                try
                {
                    return Convert.ToInt32(_NumCampo); }
                catch 
                {
                    return 0;
                }
            }
        }

        public int NN_Posizione {
            get
            {
                try
                {
                    return Convert.ToInt32(_Posizione); }
                catch 
                {
                    return 0;
                }
            }
        }

        public int NN_CodTabella {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodTabella); }
                catch 
                {
                    return 0;
                }
            }
        }

        public int NN_CodCampo {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodCampo); }
                catch 
                {
                    return 0;
                }
            }
        }

        public int NN_CodGruppo {
            get
            {
                try
                {
                    return Convert.ToInt32(_CodGruppo); }
                catch 
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same null-to-0 rule as the other NN_ properties, but the result is an Int16 to match
        /// Lunghezza's smallint column.
        /// </summary>
        public Int16 NN_Lunghezza {
            get
            {
                try
                {
                    return Convert.ToInt16(_Lunghezza); }
                catch 
                {
                    return 0;
                }
            }
        }

        // start IsNew
        public Boolean IsNew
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

        #region constructors
        /// <summary>
        /// Defaults for a new row: numeric codes at 0, Tipo "A", Visibile "S" and the other
        /// one-character flags "N". CodScheda, NumCampo and Metadato stay null.
        /// </summary>
        public StrutturaProspettive()
            : base() {
            _IsNew = true;

        
            // These defaults also matter when reading: GetByReaderRow only overwrites a column
            // that is not DBNull, so a row with a NULL Tipo is loaded as "A", not null.
            _Posizione = Convert.ToInt32(0);
            _CodTabella = Convert.ToInt32(0);
            _CodCampo = Convert.ToInt32(0);
            _CodGruppo = Convert.ToInt32(0);
            _Nome = "";
            _Tipo = Convert.ToString("A");
            _Lunghezza = Convert.ToInt16(0);
            _ChiavePrimaria = Convert.ToString("N");
            _ValDefault = "";
            _CampoAggiuntivo = Convert.ToString("N");
            _Descrizione = "";
            _Univoco = Convert.ToString("N");
            _Obbligatorio = Convert.ToString("N");
            _Visibile = Convert.ToString("S");
            _CampoDiSistema = Convert.ToString("N");
            _NascondiAdUtente = Convert.ToString("N");
        }
        #endregion
        #region getByDataReaderRow

        /// <summary>
        /// Builds a fully loaded instance from the reader's current row. The reader must already be
        /// positioned by Read(), and every listed column must be in the result set, or the indexer
        /// throws.
        /// </summary>
        private static StrutturaProspettive GetByReaderRow(SqlDataReader rd) {
            StrutturaProspettive rVal = new StrutturaProspettive();

            
            // A DBNull column is skipped, so the property keeps the constructor default shown
            // above (null for CodScheda, NumCampo and Metadato).
            if (rd["CodScheda"] != System.DBNull.Value)
                rVal.CodScheda = Convert.ToInt32(rd["CodScheda"]);
			
            if (rd["NumCampo"] != System.DBNull.Value)
                rVal.NumCampo = Convert.ToInt32(rd["NumCampo"]);
			
            if (rd["Posizione"] != System.DBNull.Value)
                rVal.Posizione = Convert.ToInt32(rd["Posizione"]);
			
            if (rd["CodTabella"] != System.DBNull.Value)
                rVal.CodTabella = Convert.ToInt32(rd["CodTabella"]);
			
            if (rd["CodCampo"] != System.DBNull.Value)
                rVal.CodCampo = Convert.ToInt32(rd["CodCampo"]);
			
            if (rd["CodGruppo"] != System.DBNull.Value)
                rVal.CodGruppo = Convert.ToInt32(rd["CodGruppo"]);
			
            if (rd["Nome"] != System.DBNull.Value)
                rVal.Nome = Convert.ToString(rd["Nome"]);
			
            if (rd["Tipo"] != System.DBNull.Value)
                rVal.Tipo = Convert.ToString(rd["Tipo"]);
			
            if (rd["Lunghezza"] != System.DBNull.Value)
                rVal.Lunghezza = Convert.ToInt16(rd["Lunghezza"]);
			
            if (rd["ChiavePrimaria"] != System.DBNull.Value)
                rVal.ChiavePrimaria = Convert.ToString(rd["ChiavePrimaria"]);
			
            if (rd["ValDefault"] != System.DBNull.Value)
                rVal.ValDefault = Convert.ToString(rd["ValDefault"]);
			
            if (rd["CampoAggiuntivo"] != System.DBNull.Value)
                rVal.CampoAggiuntivo = Convert.ToString(rd["CampoAggiuntivo"]);
			
            if (rd["Descrizione"] != System.DBNull.Value)
                rVal.Descrizione = Convert.ToString(rd["Descrizione"]);
			
            if (rd["Univoco"] != System.DBNull.Value)
                rVal.Univoco = Convert.ToString(rd["Univoco"]);
			
            if (rd["Obbligatorio"] != System.DBNull.Value)
                rVal.Obbligatorio = Convert.ToString(rd["Obbligatorio"]);
			
            if (rd["Visibile"] != System.DBNull.Value)
                rVal.Visibile = Convert.ToString(rd["Visibile"]);
			
            if (rd["CampoDiSistema"] != System.DBNull.Value)
                rVal.CampoDiSistema = Convert.ToString(rd["CampoDiSistema"]);
			
            if (rd["Metadato"] != System.DBNull.Value)
                rVal.Metadato = Convert.ToString(rd["Metadato"]);
			
            if (rd["NascondiAdUtente"] != System.DBNull.Value)
                rVal.NascondiAdUtente = Convert.ToString(rd["NascondiAdUtente"]);
			
            // Marks the object as already stored, so a later Save() issues an UPDATE keyed on the
            // loaded CodScheda and NumCampo.
            rVal.IsNew = false;
            return rVal;
        }
        #endregion
        #region GetAllCollection
        public static StrutturaProspettive_Collection GetAllCollection() {
            // No WHERE or ORDER BY clause; rows come back in whatever order the database returns.
            String select = "SELECT * FROM StrutturaProspettive ";

            return GetByDataReader(new SqlCommand(select));
        }

        public static StrutturaProspettive_Collection GetAllCollection_Ord(string ColsOrder) {
            // ColonneOrdinamento runs while the string is being built, so an invalid ColsOrder
            // throws ArgumentException before any query is sent.
            String select = "SELECT * FROM StrutturaProspettive ORDER BY " + ColonneOrdinamento(ColsOrder) + " ";

            return GetByDataReader(new SqlCommand(select));
        }

        public static DataTable GetAllDatatable() {
            String select = "SELECT * FROM StrutturaProspettive";

            // Returns the raw DataTable from TnetSql without mapping rows to objects, so
            // constructor defaults are not applied to NULL columns here.
            return TnetSql.ExecuteReader(select);
        }

        public static DataTable GetAllDatatable_Ord(string ColsOrder) {
            String select = "SELECT * FROM StrutturaProspettive ORDER BY " + ColonneOrdinamento(ColsOrder) + " ";

            return TnetSql.ExecuteReader(select);
        }

        /// <summary>
        /// Turns caller-supplied ordering text into an ORDER BY list made only of known column
        /// names, each bracketed, plus an optional direction. Any input it cannot match throws
        /// ArgumentException.
        /// </summary>
        private static String ColonneOrdinamento(string colsOrder) {
            // The allowed names are exactly the Columns constants. Adding a column to the table
            // requires adding it here too, or ordering by it is rejected.
            String[] colonne = {
                Columns.CodScheda, Columns.NumCampo, Columns.Posizione, Columns.CodTabella, Columns.CodCampo,
                Columns.CodGruppo, Columns.Nome, Columns.Tipo, Columns.Lunghezza, Columns.ChiavePrimaria,
                Columns.ValDefault, Columns.CampoAggiuntivo, Columns.Descrizione, Columns.Univoco,
                Columns.Obbligatorio, Columns.Visibile, Columns.CampoDiSistema, Columns.Metadato, Columns.NascondiAdUtente
            };
            if (String.IsNullOrEmpty(colsOrder))
                throw new ArgumentException("Ordinamento non valido", "colsOrder");
            // Each comma-separated part is handled on its own. An empty part, such as the one
            // after a trailing comma in "Nome,", splits into zero tokens and is rejected below.
            String[] parti = colsOrder.Split(',');
            for (int i = 0; i < parti.Length; i++) {
                // Splitting on any whitespace and dropping empty entries lets " Nome   desc " and
                // "Nome\tDESC" give the same two tokens.
                String[] token = parti[i].Split(new[] { ' ', '\t', '\r', '\n' }, StringSplitOptions.RemoveEmptyEntries);
                // Only "column" or "column direction" is accepted; "Nome DESC x" has three tokens
                // and throws.
                if (token.Length < 1 || token.Length > 2)
                    throw new ArgumentException("Ordinamento non valido", "colsOrder");
                String nome = token[0];
                // Strips one pair of surrounding brackets, so "[Nome]" matches Nome. A bare "[]"
                // has length 2, keeps its brackets and then fails to match.
                if (nome.Length > 2 && nome.StartsWith("[") && nome.EndsWith("]"))
                    nome = nome.Substring(1, nome.Length - 2);
                // The match ignores case, but the name written out is the one from the array.
                // "nome" therefore becomes "Nome".
                String colonna = Array.Find(colonne, c => String.Equals(c, nome, StringComparison.OrdinalIgnoreCase));
                if (colonna == null)
                    throw new ArgumentException("Ordinamento non valido", "colsOrder");
                String verso = "";
                if (token.Length == 2) {
                    // The direction keyword also ignores case and is written in upper case, so
                    // "desc" becomes " DESC".
                    if (token[1].Equals("ASC", StringComparison.OrdinalIgnoreCase) || token[1].Equals("DESC", StringComparison.OrdinalIgnoreCase))
                        verso = " " + token[1].ToUpperInvariant();
                    else
                        throw new ArgumentException("Ordinamento non valido", "colsOrder");
                }
                // Example: "posizione desc,[Nome]" turns into the parts "[Posizione] DESC" and
                // "[Nome]".
                parti[i] = "[" + colonna + "]" + verso;
            }
            // The parts are joined with ", ", so the example gives "[Posizione] DESC, [Nome]".
            return String.Join(", ", parti);
        }
        #endregion

        // start GetByDataReader
        public static StrutturaProspettive_Collection GetByDataReader(SqlCommand cmd) {
            // Runs the given command on its own new connection and maps every result row through
            // GetByReaderRow. Any Connection already set on cmd is replaced.
            StrutturaProspettive_Collection rVal = new StrutturaProspettive_Collection();

            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            cmd.Connection = conn;

            conn.Open();

            // Only the first row is checked for a paging total, since every row of a paged result
            // would carry the same value.
            bool TotRow = true;
            try {
                rd = cmd.ExecuteReader();

                while (rd.Read()) {
                    if (TotRow) {
                        TotRow = false;
                        // A result without a totaleRigheQuery column, or with a non-int value
                        // there, throws inside this try. The error is ignored, and
                        // TotaleRighePerPaginazione keeps its initial value.
                        try {
                            rVal.TotaleRighePerPaginazione = ((int)rd["totaleRigheQuery"]);
                        }
                        catch {
                        }
                    }
                    rVal.Add(StrutturaProspettive.GetByReaderRow(rd));
                }
            } catch (SqlException sqlEx) {
                // Both catch blocks rethrow as a plain Exception with the same message and the
                // original as InnerException. Callers that catch SqlException directly will not
                // see it here.
                throw new Exception(sqlEx.Message, sqlEx);
            } catch (Exception ex) {
                throw new Exception(ex.Message, ex);

            }
            finally {
                // The reader is closed before the connection, in finally, so this runs on success
                // and on error alike.
                if (rd != null && !rd.IsClosed)
                    rd.Close();
                conn.Close();
                conn.Dispose();
            }
            return rVal;
        }

        /// <summary>
        /// Unlike the other finders, both key parts are always filtered, even when null or 0, so a
        /// missing key only matches what the query layer makes of those values.
        /// </summary>
        public static StrutturaProspettive GetByPk(object par_CodScheda, object par_NumCampo) {
            StrutturaProspettive_Query qry = new StrutturaProspettive_Query();


            qry.AddWhereUguale("CodScheda", par_CodScheda);
            qry.AddWhereUguale("NumCampo", par_NumCampo);



            StrutturaProspettive_Collection coll = qry.GetCollection();

            if (coll.Count > 0)
                return coll[0];
            else
                return null;
        }
        // end GetByDataReader

        // start AddParameters
        private void AddParameters(SqlCommand cmd) {
            // Adds one typed parameter for each of the 19 columns. Nullable numbers without a
            // value and null strings become DBNull. INSERT and UPDATE share this list; parameters
            // are matched by name, so the order of adding does not matter.
            SqlParameter param;

            param = _CodScheda.HasValue ? new SqlParameter("@CodScheda", _CodScheda) : new SqlParameter("@CodScheda", DBNull.Value);
            param.SqlDbType = SqlDbType.Int;

            cmd.Parameters.Add(param);
            param = _NumCampo.HasValue ? new SqlParameter("@NumCampo", _NumCampo) : new SqlParameter("@NumCampo", DBNull.Value);
            param.SqlDbType = SqlDbType.Int;

            cmd.Parameters.Add(param);
            param = _Posizione.HasValue ? new SqlParameter("@Posizione", _Posizione) : new SqlParameter("@Posizione", DBNull.Value);
            param.SqlDbType = SqlDbType.Int;

            cmd.Parameters.Add(param);
            param = _CodTabella.HasValue ? new SqlParameter("@CodTabella", _CodTabella) : new SqlParameter("@CodTabella", DBNull.Value);
            param.SqlDbType = SqlDbType.Int;

            cmd.Parameters.Add(param);
            param = _CodCampo.HasValue ? new SqlParameter("@CodCampo", _CodCampo) : new SqlParameter("@CodCampo", DBNull.Value);
            param.SqlDbType = SqlDbType.Int;

            cmd.Parameters.Add(param);
            param = _CodGruppo.HasValue ? new SqlParameter("@CodGruppo", _CodGruppo) : new SqlParameter("@CodGruppo", DBNull.Value);
            param.SqlDbType = SqlDbType.Int;

            cmd.Parameters.Add(param);
            // An empty string is sent as an empty varchar, not as NULL; only a null reference
            // becomes DBNull.
            param = _Nome == null ? new SqlParameter("@Nome", DBNull.Value) : new SqlParameter("@Nome", _Nome);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _Tipo == null ? new SqlParameter("@Tipo", DBNull.Value) : new SqlParameter("@Tipo", _Tipo);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            // Typed as SmallInt to match the Int16 field.
            param = _Lunghezza.HasValue ? new SqlParameter("@Lunghezza", _Lunghezza) : new SqlParameter("@Lunghezza", DBNull.Value);
            param.SqlDbType = SqlDbType.SmallInt;

            cmd.Parameters.Add(param);
            param = _ChiavePrimaria == null ? new SqlParameter("@ChiavePrimaria", DBNull.Value) : new SqlParameter("@ChiavePrimaria", _ChiavePrimaria);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _ValDefault == null ? new SqlParameter("@ValDefault", DBNull.Value) : new SqlParameter("@ValDefault", _ValDefault);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _CampoAggiuntivo == null ? new SqlParameter("@CampoAggiuntivo", DBNull.Value) : new SqlParameter("@CampoAggiuntivo", _CampoAggiuntivo);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _Descrizione == null ? new SqlParameter("@Descrizione", DBNull.Value) : new SqlParameter("@Descrizione", _Descrizione);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _Univoco == null ? new SqlParameter("@Univoco", DBNull.Value) : new SqlParameter("@Univoco", _Univoco);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _Obbligatorio == null ? new SqlParameter("@Obbligatorio", DBNull.Value) : new SqlParameter("@Obbligatorio", _Obbligatorio);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _Visibile == null ? new SqlParameter("@Visibile", DBNull.Value) : new SqlParameter("@Visibile", _Visibile);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _CampoDiSistema == null ? new SqlParameter("@CampoDiSistema", DBNull.Value) : new SqlParameter("@CampoDiSistema", _CampoDiSistema);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _Metadato == null ? new SqlParameter("@Metadato", DBNull.Value) : new SqlParameter("@Metadato", _Metadato);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
            param = _NascondiAdUtente == null ? new SqlParameter("@NascondiAdUtente", DBNull.Value) : new SqlParameter("@NascondiAdUtente", _NascondiAdUtente);
            param.SqlDbType = SqlDbType.VarChar;

            cmd.Parameters.Add(param);
        }
        // end AddParameters

        // start GetInsertCommand
        public SqlCommand GetInsertCommand() {
            // The length checks run first, so an over-long value throws before any command or
            // parameter exists.
            Verifica();
            SqlCommand rVal = new SqlCommand();



            AddParameters(rVal);

            // The key columns are part of the inserted values, so CodScheda and NumCampo must be
            // set by the caller; the constructor leaves them null.
            rVal.CommandText = "INSERT INTO StrutturaProspettive(CodScheda, NumCampo, Posizione, CodTabella, CodCampo, CodGruppo, Nome, Tipo, Lunghezza, ChiavePrimaria, ValDefault, CampoAggiuntivo, Descrizione, Univoco, Obbligatorio, Visibile, CampoDiSistema, Metadato, NascondiAdUtente) VALUES (@CodScheda, @NumCampo, @Posizione, @CodTabella, @CodCampo, @CodGruppo, @Nome, @Tipo, @Lunghezza, @ChiavePrimaria, @ValDefault, @CampoAggiuntivo, @Descrizione, @Univoco, @Obbligatorio, @Visibile, @CampoDiSistema, @Metadato, @NascondiAdUtente)"; return rVal;
        }
        // end GetInsertCommand

        // start Insert
        public int Insert() {

            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }
        // end Insert

        // start GetUpdateCommand
        public SqlCommand GetUpdateCommand() {
            Verifica();
            SqlCommand rVal = new SqlCommand();



            AddParameters(rVal);

            // The key columns appear only in the WHERE clause, so an update cannot change a row's
            // key. An object whose key matches no row updates nothing, and ExecuteNonQuery's count
            // reports that.
            rVal.CommandText = "UPDATE StrutturaProspettive SET Posizione = @Posizione,CodTabella = @CodTabella,CodCampo = @CodCampo,CodGruppo = @CodGruppo,Nome = @Nome,Tipo = @Tipo,Lunghezza = @Lunghezza,ChiavePrimaria = @ChiavePrimaria,ValDefault = @ValDefault,CampoAggiuntivo = @CampoAggiuntivo,Descrizione = @Descrizione,Univoco = @Univoco,Obbligatorio = @Obbligatorio,Visibile = @Visibile,CampoDiSistema = @CampoDiSistema,Metadato = @Metadato,NascondiAdUtente = @NascondiAdUtente WHERE CodScheda = @CodScheda AND NumCampo = @NumCampo";
            return rVal;
        }
        // end GetUpdateCommand

        // start Update
        public int Update() {

            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }
        // end Update

        // start GetDeleteCommand
        public SqlCommand GetDeleteCommand() {
            // Sends only the two key parameters and calls no Verifica, since DELETE reads no other
            // field.
            SqlCommand rVal = new SqlCommand();
            SqlParameter param;

            param = _CodScheda.HasValue ? new SqlParameter("@CodScheda", _CodScheda) : new SqlParameter("@CodScheda", DBNull.Value);
            param.SqlDbType = SqlDbType.Int;

            rVal.Parameters.Add(param);

            param = _NumCampo.HasValue ? new SqlParameter("@NumCampo", _NumCampo) : new SqlParameter("@NumCampo", DBNull.Value);
            param.SqlDbType = SqlDbType.Int;

            rVal.Parameters.Add(param);


            rVal.CommandText = "DELETE StrutturaProspettive WHERE CodScheda = @CodScheda AND NumCampo = @NumCampo";
            return rVal;
        }
        // end GetDeleteCommand

        // start Delete
        public int Delete() {
            // Uses the current in-memory key values, whatever they are.
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }
        // end Delete

        // start Save
        public void Save() {
            // IsNew is cleared only after Insert returns, so if the insert throws, the object
            // stays new and a retry inserts again.
            if (IsNew) {
                // The affected-row count from Insert is discarded here; Save gives no sign of how
                // many rows changed.
                Insert();
                IsNew = false;
                return;
            }
            Update();
        }

        /// <summary>
        /// Returns a command without running it and without touching IsNew. A caller that runs an
        /// insert command from here has to set IsNew to false itself, or the next Save inserts
        /// again.
        /// </summary>
        public SqlCommand GetSaveCommand() {
            if (IsNew)
                return GetInsertCommand();
            return GetUpdateCommand();
        }
        // end Save

        private void Verifica() {
            // Null and empty strings skip every check, so only strings that are present are
            // limited. For example, a 401-character Nome throws, while 400 characters pass.
            if (!String.IsNullOrEmpty(_Nome) && _Nome.Length > 400)
                throw new Exception("Campo Nome: la lunghezza eccede i 400 caratteri consentiti");
            // The one-character fields hold single-letter codes such as the constructor's "S" and
            // "N"; "SI" would be rejected here.
            if (!String.IsNullOrEmpty(_Tipo) && _Tipo.Length > 1)
                throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_ChiavePrimaria) && _ChiavePrimaria.Length > 1)
                throw new Exception("Campo ChiavePrimaria: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_ValDefault) && _ValDefault.Length > 4000)
                throw new Exception("Campo ValDefault: la lunghezza eccede i 4000 caratteri consentiti");
            if (!String.IsNullOrEmpty(_CampoAggiuntivo) && _CampoAggiuntivo.Length > 1)
                throw new Exception("Campo CampoAggiuntivo: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_Descrizione) && _Descrizione.Length > 255)
                throw new Exception("Campo Descrizione: la lunghezza eccede i 255 caratteri consentiti");
            if (!String.IsNullOrEmpty(_Univoco) && _Univoco.Length > 1)
                throw new Exception("Campo Univoco: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_Obbligatorio) && _Obbligatorio.Length > 1)
                throw new Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_Visibile) && _Visibile.Length > 1)
                throw new Exception("Campo Visibile: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_CampoDiSistema) && _CampoDiSistema.Length > 1)
                throw new Exception("Campo CampoDiSistema: la lunghezza eccede i 1 caratteri consentiti");
            if (!String.IsNullOrEmpty(_Metadato) && _Metadato.Length > 100)
                throw new Exception("Campo Metadato: la lunghezza eccede i 100 caratteri consentiti");
            if (!String.IsNullOrEmpty(_NascondiAdUtente) && _NascondiAdUtente.Length > 1)
                throw new Exception("Campo NascondiAdUtente: la lunghezza eccede i 1 caratteri consentiti");
        }

        /// <summary>
        /// Returns the same limits that Verifica enforces, or -1 for numeric columns and unknown
        /// names. The comparison is exact and case-sensitive, so "nome" gives -1.
        /// </summary>
        public static int GetLength(string campo) {
            if (campo == "Nome")
                return 400;
            if (campo == "Tipo")
                return 1;
            if (campo == "ChiavePrimaria")
                return 1;
            if (campo == "ValDefault")
                return 4000;
            if (campo == "CampoAggiuntivo")
                return 1;
            if (campo == "Descrizione")
                return 255;
            if (campo == "Univoco")
                return 1;
            if (campo == "Obbligatorio")
                return 1;
            if (campo == "Visibile")
                return 1;
            if (campo == "CampoDiSistema")
                return 1;
            if (campo == "Metadato")
                return 100;
            if (campo == "NascondiAdUtente")
                return 1;
            return -1;
        }

        /// <summary>
        /// Column names as constants, used by ColonneOrdinamento as the whitelist of sortable
        /// columns.
        /// </summary>
        public struct Columns {

            public const String CodScheda = "CodScheda";

            public const String NumCampo = "NumCampo";

            public const String Posizione = "Posizione";

            public const String CodTabella = "CodTabella";

            public const String CodCampo = "CodCampo";

            public const String CodGruppo = "CodGruppo";

            public const String Nome = "Nome";

            public const String Tipo = "Tipo";

            public const String Lunghezza = "Lunghezza";

            public const String ChiavePrimaria = "ChiavePrimaria";

            public const String ValDefault = "ValDefault";

            public const String CampoAggiuntivo = "CampoAggiuntivo";

            public const String Descrizione = "Descrizione";

            public const String Univoco = "Univoco";

            public const String Obbligatorio = "Obbligatorio";

            public const String Visibile = "Visibile";

            public const String CampoDiSistema = "CampoDiSistema";

            public const String Metadato = "Metadato";

            public const String NascondiAdUtente = "NascondiAdUtente";
        }
    }
}
