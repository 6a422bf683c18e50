/*
 * Maps each row of a fixed SELECT over StrutturaProspettive, its base table, the table's fields
 * and the document-type fields linked to a category into one object, and builds typed collections
 * or raw DataTables from those rows. Every query is assembled from the static sqlSelect column
 * list and the sqlSelectJoin FROM clause. GetByDataReader runs a command and turns each reader
 * record into an instance through GetByReaderRow, while GetByDataTable does the same for an
 * already filled table through GetByDataRow. Both mappers leave a property null when its column is
 * DBNull. The NN_ getters expose the nullable numbers with 0 for null, and Verifica and GetLength
 * hold the per-column maximum string lengths.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB {
    /// <summary>
    /// Class mapping the rows of the join between StrutturaProspettive, Tabelle, CampiTabella
    /// and the document-type fields associated with each category: descriptions, types, lengths,
    /// section and sub-section identifiers, document-type fields, and associated-document field attributes.
    /// </summary>
    [Serializable]
    public class As_CategorieDocumentiCorpo {
        #region Campi interni dal DB
        /// <summary>
        /// Every backing field starts null (false for _IsNew) and is filled only by the row mappers
        /// or the setters; a DBNull column leaves the field null rather than turning it into an
        /// empty string or zero.
        /// </summary>
        private string _CategoriaDescrizione;
        private string _CategoriaTipo;
        /// <summary>
        /// Short-typed lengths: the mappers convert with Convert.ToInt16, so a database value
        /// outside -32768..32767 makes the whole row mapping throw OverflowException.
        /// </summary>
        private short? _CategoriaLunghezza;
        private string _Descrizione;
        private string _Tipo;
        private short? _Lunghezza;
        private string _ProgressivoNumerico;
        private string _ProgressivoDataDa;
        private string _ProgressivoDataA;
        private string _DescrizioneTabellaBase;
        private int? _CodScheda;
        private int? _NumCampo;
        private int? _CodGruppo;
        private int? _CodCategoria;
        private int? _CodCampoCategoria;
        private int? _CodCampoTipoDocumento;
        /// <summary>
        /// Holds CampiAssociati.CodCampo, which sqlSelect aliases as Expr10 so it does not collide
        /// with StrutturaProspettive.CodCampo, the value that lands in _CodCampo.
        /// </summary>
        private int? _Expr10;
        private int? _CodTipoDocumento;
        /// <summary>
        /// _CampoDiSistema and _Visibile hold one-character flags; GetByCodiceCategoria keeps rows
        /// whose Visibile is "S" and, when system fields are hidden, whose CampoDiSistema is "N".
        /// </summary>
        private string _CampoDiSistema;
        private string _Visibile;
        private string _CampoRottura;
        private string _Obbligatorio;
        private string _CampoControlloProgrLottoPrecedenti;
        private string _CodiceMetadatoSolrilin;
        private string _DataInizioValiditaDocumenti;
        private string _DataFineValiditaDocumenti;
        /// <summary>
        /// StrutturaProspettive.CodCampo, the catalogue field id used together with CodTabella to
        /// join CampiTabella.
        /// </summary>
        private int? _CodCampo;
        private string _Nome;
        private string _ValDefault;
        private string _CampoAggiuntivo;
        private string _Univoco;
        /// <summary>
        /// Holds StrutturaProspettive.Obbligatorio, read under the alias
        /// campoCategoriaObbligatorio; _Obbligatorio above holds the CampiAssociati column of the
        /// same name, so the two mandatory flags come from different tables.
        /// </summary>
        private string _CampoCategoriaObbligatorio;
        private string _Metadato;
        private string _NascondiAdUtente;
        private int? _CodTabella;
        private int? _Posizione;
        private string _ChiavePrimaria;
        private string _ammettiSpazio;
        /// <summary>
        /// Set to false by both row mappers; this class never sets it to true.
        /// </summary>
        private bool _IsNew;
        #endregion
        #region Public Properties
        /// <summary>Description of the section/category (StrutturaProspettive.Descrizione).</summary>
        public string CategoriaDescrizione {
            get { return _CategoriaDescrizione; }
            set { _CategoriaDescrizione = value; }
        }
        /// <summary>Data type of the section (StrutturaProspettive.Tipo).</summary>
        public string CategoriaTipo {
            get { return _CategoriaTipo; }
            set { _CategoriaTipo = value; }
        }
        /// <summary>Length of the section (StrutturaProspettive.Lunghezza).</summary>
        public short? CategoriaLunghezza {
            get { return _CategoriaLunghezza; }
            set { _CategoriaLunghezza = value; }
        }
        /// <summary>Description of the sub-section (CampiAssociati.Descrizione).</summary>
        public string Descrizione {
            get { return _Descrizione; }
            set { _Descrizione = value; }
        }
        /// <summary>Data type of the sub-section (CampiAssociati.Tipo).</summary>
        public string Tipo {
            get { return _Tipo; }
            set { _Tipo = value; }
        }
        /// <summary>Length of the sub-section (CampiAssociati.Lunghezza).</summary>
        public short? Lunghezza {
            get { return _Lunghezza; }
            set { _Lunghezza = value; }
        }
        /// <summary>Numeric progressive flag (CampiAssociati.ProgressivoNumerico).</summary>
        public string ProgressivoNumerico {
            get { return _ProgressivoNumerico; }
            set { _ProgressivoNumerico = value; }
        }
        /// <summary>Date-from progressive flag (CampiAssociati.ProgressivoDataDa).</summary>
        public string ProgressivoDataDa {
            get { return _ProgressivoDataDa; }
            set { _ProgressivoDataDa = value; }
        }
        /// <summary>Date-to progressive flag (CampiAssociati.ProgressivoDataA).</summary>
        public string ProgressivoDataA {
            get { return _ProgressivoDataA; }
            set { _ProgressivoDataA = value; }
        }
        /// <summary>Description of the base table (Tabelle.Descrizione).</summary>
        public string DescrizioneTabellaBase {
            get { return _DescrizioneTabellaBase; }
            set { _DescrizioneTabellaBase = value; }
        }
        /// <summary>Section code (StrutturaProspettive.CodScheda).</summary>
        public int? CodScheda {
            get { return _CodScheda; }
            set { _CodScheda = value; }
        }
        /// <summary>Field number within the section (StrutturaProspettive.NumCampo).</summary>
        public int? NumCampo {
            get { return _NumCampo; }
            set { _NumCampo = value; }
        }
        /// <summary>Group code (StrutturaProspettive.CodGruppo).</summary>
        public int? CodGruppo {
            get { return _CodGruppo; }
            set { _CodGruppo = value; }
        }
        /// <summary>Category code (CampiAssociati.CodCategoria).</summary>
        public int? CodCategoria {
            get { return _CodCategoria; }
            set { _CodCategoria = value; }
        }
        /// <summary>Category field code (CampiAssociati.CodCampoCategoria).</summary>
        public int? CodCampoCategoria {
            get { return _CodCampoCategoria; }
            set { _CodCampoCategoria = value; }
        }
        /// <summary>Document-type field code (CampiAssociati.CodCampoTipoDocumento).</summary>
        public int? CodCampoTipoDocumento {
            get { return _CodCampoTipoDocumento; }
            set { _CodCampoTipoDocumento = value; }
        }
        /// <summary>Catalogue field code (CampiAssociati.CodCampo).</summary>
        public int? Expr10 {
            get { return _Expr10; }
            set { _Expr10 = value; }
        }
        /// <summary>Document-type code (CampiAssociati.CodTipoDocumento).</summary>
        public int? CodTipoDocumento {
            get { return _CodTipoDocumento; }
            set { _CodTipoDocumento = value; }
        }
        /// <summary>Whether the field is a system field (StrutturaProspettive.CampoDiSistema).</summary>
        public string CampoDiSistema {
            get { return _CampoDiSistema; }
            set { _CampoDiSistema = value; }
        }
        /// <summary>Visibility flag (StrutturaProspettive.Visibile).</summary>
        public string Visibile {
            get { return _Visibile; }
            set { _Visibile = value; }
        }
        /// <summary>Break-field flag (CampiAssociati.CampoRottura).</summary>
        public string CampoRottura {
            get { return _CampoRottura; }
            set { _CampoRottura = value; }
        }
        /// <summary>Mandatory flag (CampiAssociati.Obbligatorio).</summary>
        public string Obbligatorio {
            get { return _Obbligatorio; }
            set { _Obbligatorio = value; }
        }
        /// <summary>Whether the field enters the previous-lot progressive check (CampiAssociati.CampoControlloProgrLottoPrecedenti).</summary>
        public string CampoControlloProgrLottoPrecedenti {
            get { return _CampoControlloProgrLottoPrecedenti; }
            set { _CampoControlloProgrLottoPrecedenti = value; }
        }
        /// <summary>Solrilin metadata code (CampiAssociati.CodiceMetadatoSolrilin).</summary>
        public string CodiceMetadatoSolrilin {
            get { return _CodiceMetadatoSolrilin; }
            set { _CodiceMetadatoSolrilin = value; }
        }
        /// <summary>Whether the validity-from date applies to documents (CampiAssociati.DataInizioValiditaDocumenti).</summary>
        public string DataInizioValiditaDocumenti {
            get { return _DataInizioValiditaDocumenti; }
            set { _DataInizioValiditaDocumenti = value; }
        }
        /// <summary>Whether the validity-to date applies to documents (CampiAssociati.DataFineValiditaDocumenti).</summary>
        public string DataFineValiditaDocumenti {
            get { return _DataFineValiditaDocumenti; }
            set { _DataFineValiditaDocumenti = value; }
        }
        /// <summary>Catalogue field id (StrutturaProspettive.CodCampo).</summary>
        public int? CodCampo {
            get { return _CodCampo; }
            set { _CodCampo = value; }
        }
        /// <summary>Field name (StrutturaProspettive.Nome).</summary>
        public string Nome {
            get { return _Nome; }
            set { _Nome = value; }
        }
        /// <summary>Default value (StrutturaProspettive.ValDefault).</summary>
        public string ValDefault {
            get { return _ValDefault; }
            set { _ValDefault = value; }
        }
        /// <summary>Whether the field is an extra field (StrutturaProspettive.CampoAggiuntivo).</summary>
        public string CampoAggiuntivo {
            get { return _CampoAggiuntivo; }
            set { _CampoAggiuntivo = value; }
        }
        /// <summary>Uniqueness flag (StrutturaProspettive.Univoco).</summary>
        public string Univoco {
            get { return _Univoco; }
            set { _Univoco = value; }
        }
        /// <summary>Category mandatory flag (StrutturaProspettive.Obbligatorio).</summary>
        public string CampoCategoriaObbligatorio {
            get { return _CampoCategoriaObbligatorio; }
            set { _CampoCategoriaObbligatorio = value; }
        }
        /// <summary>Metadata (StrutturaProspettive.Metadato).</summary>
        public string Metadato {
            get { return _Metadato; }
            set { _Metadato = value; }
        }
        /// <summary>Hide-from-user flag (StrutturaProspettive.NascondiAdUtente).</summary>
        public string NascondiAdUtente {
            get { return _NascondiAdUtente; }
            set { _NascondiAdUtente = value; }
        }
        /// <summary>Table code (StrutturaProspettive.CodTabella).</summary>
        public int? CodTabella {
            get { return _CodTabella; }
            set { _CodTabella = value; }
        }
        /// <summary>Display position (StrutturaProspettive.Posizione).</summary>
        public int? Posizione {
            get { return _Posizione; }
            set { _Posizione = value; }
        }
        /// <summary>Primary-key flag (CampiTabella.ChiavePrimaria).</summary>
        public string ChiavePrimaria {
            get { return _ChiavePrimaria; }
            set { _ChiavePrimaria = value; }
        }
        /// <summary>Whether spaces are allowed (ammettiSpazio).</summary>
        public string ammettiSpazio {
            get { return _ammettiSpazio; }
            set { _ammettiSpazio = value; }
        }
        /// <summary>Null-safe Int16 getter for CategoriaLunghezza.</summary>
        public Int16 NN_CategoriaLunghezza {
            get {
                try {
                    // The nullable is boxed before conversion: a null field boxes to a null
                    // reference, which Convert.ToInt16 turns into 0, so null gives 0 and 12 gives
                    // 12; any exception is also mapped to 0.
                    return Convert.ToInt16(this._CategoriaLunghezza);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int16 getter for Lunghezza.</summary>
        public Int16 NN_Lunghezza {
            get {
                try {
                    // Same null-to-0 rule as NN_CategoriaLunghezza, applied to the CampiAssociati
                    // length.
                    return Convert.ToInt16(this._Lunghezza);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for CodScheda.</summary>
        public Int32 NN_CodScheda {
            get {
                try {
                    // Same null-to-0 rule widened to Int32: CodScheda null gives 0 and 57 gives
                    // 57, so a returned 0 cannot be told apart from a stored zero.
                    return Convert.ToInt32(this._CodScheda);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for NumCampo.</summary>
        public Int32 NN_NumCampo {
            get {
                try {
                    return Convert.ToInt32(this._NumCampo);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for CodGruppo.</summary>
        public Int32 NN_CodGruppo {
            get {
                try {
                    return Convert.ToInt32(this._CodGruppo);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for CodCategoria.</summary>
        public Int32 NN_CodCategoria {
            get {
                try {
                    // CodCategoria comes from the CampiAssociati side of the join; when a
                    // StrutturaProspettive row has no matching category field it is null and this
                    // getter returns 0.
                    return Convert.ToInt32(this._CodCategoria);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for CodCampoCategoria.</summary>
        public Int32 NN_CodCampoCategoria {
            get {
                try {
                    return Convert.ToInt32(this._CodCampoCategoria);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for CodCampoTipoDocumento.</summary>
        public Int32 NN_CodCampoTipoDocumento {
            get {
                try {
                    return Convert.ToInt32(this._CodCampoTipoDocumento);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for Expr10.</summary>
        public Int32 NN_Expr10 {
            get {
                try {
                    // Reads the CampiAssociati field code; like the other CampiAssociati values it
                    // is null, and so 0 here, for rows without an associated document-type field.
                    return Convert.ToInt32(this._Expr10);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for CodTipoDocumento.</summary>
        public Int32 NN_CodTipoDocumento {
            get {
                try {
                    return Convert.ToInt32(this._CodTipoDocumento);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for CodCampo.</summary>
        public Int32 NN_CodCampo {
            get {
                try {
                    return Convert.ToInt32(this._CodCampo);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for CodTabella.</summary>
        public Int32 NN_CodTabella {
            get {
                try {
                    return Convert.ToInt32(this._CodTabella);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>Null-safe Int32 getter for Posizione.</summary>
        public Int32 NN_Posizione {
            get {
                try {
                    return Convert.ToInt32(this._Posizione);
                } catch {
                    return 0;
                }
            }
        }
        /// <summary>
        /// False for every instance built by GetByDataRow or GetByReaderRow; an instance created
        /// with the constructor is also false unless a caller sets it.
        /// </summary>
        public bool IsNew {
            get { return _IsNew; }
            set { _IsNew = value; }
        }
        /// <summary>
        /// Method that returns a collection with the visible document catalogue fields of the
        /// passed section (optionally hiding system fields), or null if there are none.
        /// </summary>
        /// <param name="par_CodScheda">Section code used to filter the rows</param>
        /// <param name="bVisualizzaCampoSistema">If false, system fields are excluded</param>
        public static As_CategorieDocumentiCorpo_Collection GetByCodiceCategoria(object par_CodScheda, Boolean bVisualizzaCampoSistema) {
            // The query gets the section code, visible fields only, and optionally non-system
            // fields; par_CodScheda is passed on as an object without any conversion.
            As_CategorieDocumentiCorpo_Query myQuery = new As_CategorieDocumentiCorpo_Query();
            myQuery.AddWhereUguale("CodScheda", par_CodScheda);
            myQuery.AddWhereUguale("Visibile", "S");
            
            // With bVisualizzaCampoSistema true no CampoDiSistema condition is added, so system
            // and non-system fields both come back.
            if (bVisualizzaCampoSistema==false){
                myQuery.AddWhereUguale("CampoDiSistema", "N");
            }
            As_CategorieDocumentiCorpo_Collection Col = myQuery.GetCollection();
            // An empty result is turned into null, unlike GetByDataTable and GetByDataReader,
            // which return an empty collection; callers must test for null before iterating.
            if (Col.Count > 0) {
                return Col;
            } else {
                return null;
            }
        }
		#endregion
        #region Metodi Statici
        
        /// <summary>
        /// Copies one DataTable row into a new instance column by column; every name read must
        /// exist in the row's table, since the DataRow indexer throws ArgumentException for an
        /// unknown column, while a DBNull value simply leaves its property null.
        /// </summary>
        private static As_CategorieDocumentiCorpo GetByDataRow(DataRow dr) {
            As_CategorieDocumentiCorpo InfoClass = new As_CategorieDocumentiCorpo();
            if (dr["CategoriaDescrizione"] != DBNull.Value) InfoClass.CategoriaDescrizione = Convert.ToString(dr["CategoriaDescrizione"]);
            if (dr["CategoriaTipo"] != DBNull.Value) InfoClass.CategoriaTipo = Convert.ToString(dr["CategoriaTipo"]);
            // Numeric columns go through Convert.ToInt16 or Convert.ToInt32, so a non-numeric or
            // out-of-range value makes the whole mapping throw instead of skipping that field.
            if (dr["CategoriaLunghezza"] != DBNull.Value) InfoClass.CategoriaLunghezza = Convert.ToInt16(dr["CategoriaLunghezza"]);
            if (dr["Descrizione"] != DBNull.Value) InfoClass.Descrizione = Convert.ToString(dr["Descrizione"]);
            if (dr["Tipo"] != DBNull.Value) InfoClass.Tipo = Convert.ToString(dr["Tipo"]);
            if (dr["Lunghezza"] != DBNull.Value) InfoClass.Lunghezza = Convert.ToInt16(dr["Lunghezza"]);
            if (dr["ProgressivoNumerico"] != DBNull.Value) InfoClass.ProgressivoNumerico = Convert.ToString(dr["ProgressivoNumerico"]);
            if (dr["ProgressivoDataDa"] != DBNull.Value) InfoClass.ProgressivoDataDa = Convert.ToString(dr["ProgressivoDataDa"]);
            if (dr["ProgressivoDataA"] != DBNull.Value) InfoClass.ProgressivoDataA = Convert.ToString(dr["ProgressivoDataA"]);
            if (dr["DescrizioneTabellaBase"] != DBNull.Value) InfoClass.DescrizioneTabellaBase = Convert.ToString(dr["DescrizioneTabellaBase"]);
            // CodScheda and NumCampo are the StrutturaProspettive keys that sqlSelectJoin matches
            // against CodCategoria and CodCampoCategoria of CampiAssociati.
            if (dr["CodScheda"] != DBNull.Value) InfoClass.CodScheda = Convert.ToInt32(dr["CodScheda"]);
            if (dr["NumCampo"] != DBNull.Value) InfoClass.NumCampo = Convert.ToInt32(dr["NumCampo"]);
            if (dr["CodGruppo"] != DBNull.Value) InfoClass.CodGruppo = Convert.ToInt32(dr["CodGruppo"]);
            if (dr["CodCategoria"] != DBNull.Value) InfoClass.CodCategoria = Convert.ToInt32(dr["CodCategoria"]);
            if (dr["CodCampoCategoria"] != DBNull.Value) InfoClass.CodCampoCategoria = Convert.ToInt32(dr["CodCampoCategoria"]);
            if (dr["CodCampoTipoDocumento"] != DBNull.Value) InfoClass.CodCampoTipoDocumento = Convert.ToInt32(dr["CodCampoTipoDocumento"]);
            // Expr10 is the alias of CampiAssociati.CodCampo; CodCampo, read further down, is the
            // StrutturaProspettive column.
            if (dr["Expr10"] != DBNull.Value) InfoClass.Expr10 = Convert.ToInt32(dr["Expr10"]);
            if (dr["CodTipoDocumento"] != DBNull.Value) InfoClass.CodTipoDocumento = Convert.ToInt32(dr["CodTipoDocumento"]);
            if (dr["CampoDiSistema"] != DBNull.Value) InfoClass.CampoDiSistema = Convert.ToString(dr["CampoDiSistema"]);
            if (dr["Visibile"] != DBNull.Value) InfoClass.Visibile = Convert.ToString(dr["Visibile"]);
            if (dr["CampoRottura"] != DBNull.Value) InfoClass.CampoRottura = Convert.ToString(dr["CampoRottura"]);
            if (dr["Obbligatorio"] != DBNull.Value) InfoClass.Obbligatorio = Convert.ToString(dr["Obbligatorio"]);
            if (dr["CampoControlloProgrLottoPrecedenti"] != DBNull.Value) InfoClass.CampoControlloProgrLottoPrecedenti = Convert.ToString(dr["CampoControlloProgrLottoPrecedenti"]);
            if (dr["CodiceMetadatoSolrilin"] != DBNull.Value) InfoClass.CodiceMetadatoSolrilin = Convert.ToString(dr["CodiceMetadatoSolrilin"]);
            if (dr["DataInizioValiditaDocumenti"] != DBNull.Value) InfoClass.DataInizioValiditaDocumenti = Convert.ToString(dr["DataInizioValiditaDocumenti"]);
            if (dr["DataFineValiditaDocumenti"] != DBNull.Value) InfoClass.DataFineValiditaDocumenti = Convert.ToString(dr["DataFineValiditaDocumenti"]);
            if (dr["CodCampo"] != DBNull.Value) InfoClass.CodCampo = Convert.ToInt32(dr["CodCampo"]);
            if (dr["Nome"] != DBNull.Value) InfoClass.Nome = Convert.ToString(dr["Nome"]);
            if (dr["ValDefault"] != DBNull.Value) InfoClass.ValDefault = Convert.ToString(dr["ValDefault"]);
            if (dr["CampoAggiuntivo"] != DBNull.Value) InfoClass.CampoAggiuntivo = Convert.ToString(dr["CampoAggiuntivo"]);
            if (dr["Univoco"] != DBNull.Value) InfoClass.Univoco = Convert.ToString(dr["Univoco"]);
            // sqlSelect aliases this column as campoCategoriaObbligatorio; the DataRow lookup
            // falls back to a case-insensitive match when no exact one exists, so the name
            // CampoCategoriaObbligatorio still finds it.
            if (dr["CampoCategoriaObbligatorio"] != DBNull.Value) InfoClass.CampoCategoriaObbligatorio = Convert.ToString(dr["CampoCategoriaObbligatorio"]);
            if (dr["Metadato"] != DBNull.Value) InfoClass.Metadato = Convert.ToString(dr["Metadato"]);
            if (dr["NascondiAdUtente"] != DBNull.Value) InfoClass.NascondiAdUtente = Convert.ToString(dr["NascondiAdUtente"]);
            if (dr["CodTabella"] != DBNull.Value) InfoClass.CodTabella = Convert.ToInt32(dr["CodTabella"]);
            if (dr["Posizione"] != DBNull.Value) InfoClass.Posizione = Convert.ToInt32(dr["Posizione"]);
            if (dr["ChiavePrimaria"] != DBNull.Value) InfoClass.ChiavePrimaria = Convert.ToString(dr["ChiavePrimaria"]);
            if (dr["ammettiSpazio"] != DBNull.Value) InfoClass.ammettiSpazio = Convert.ToString(dr["ammettiSpazio"]);
            // Marks the object as loaded from the database rather than created in memory.
            InfoClass.IsNew = false;
            return InfoClass;
        }
        /// <summary>
        /// Same column-by-column mapping as GetByDataRow but on the current record of an open
        /// SqlDataReader, so it must be called only after Read returned true; the two mappers read
        /// the same names and have to stay in step when a column is added.
        /// </summary>
        private static As_CategorieDocumentiCorpo GetByReaderRow(SqlDataReader rd) {
            As_CategorieDocumentiCorpo InfoClass = new As_CategorieDocumentiCorpo();
            // Columns are read by name, so their order inside sqlSelect does not matter here.
            if (rd["CategoriaDescrizione"] != DBNull.Value) InfoClass.CategoriaDescrizione = Convert.ToString(rd["CategoriaDescrizione"]);
            if (rd["CategoriaTipo"] != DBNull.Value) InfoClass.CategoriaTipo = Convert.ToString(rd["CategoriaTipo"]);
            if (rd["CategoriaLunghezza"] != DBNull.Value) InfoClass.CategoriaLunghezza = Convert.ToInt16(rd["CategoriaLunghezza"]);
            if (rd["Descrizione"] != DBNull.Value) InfoClass.Descrizione = Convert.ToString(rd["Descrizione"]);
            if (rd["Tipo"] != DBNull.Value) InfoClass.Tipo = Convert.ToString(rd["Tipo"]);
            if (rd["Lunghezza"] != DBNull.Value) InfoClass.Lunghezza = Convert.ToInt16(rd["Lunghezza"]);
            if (rd["ProgressivoNumerico"] != DBNull.Value) InfoClass.ProgressivoNumerico = Convert.ToString(rd["ProgressivoNumerico"]);
            if (rd["ProgressivoDataDa"] != DBNull.Value) InfoClass.ProgressivoDataDa = Convert.ToString(rd["ProgressivoDataDa"]);
            if (rd["ProgressivoDataA"] != DBNull.Value) InfoClass.ProgressivoDataA = Convert.ToString(rd["ProgressivoDataA"]);
            if (rd["DescrizioneTabellaBase"] != DBNull.Value) InfoClass.DescrizioneTabellaBase = Convert.ToString(rd["DescrizioneTabellaBase"]);
            if (rd["CodScheda"] != DBNull.Value) InfoClass.CodScheda = Convert.ToInt32(rd["CodScheda"]);
            if (rd["NumCampo"] != DBNull.Value) InfoClass.NumCampo = Convert.ToInt32(rd["NumCampo"]);
            if (rd["CodGruppo"] != DBNull.Value) InfoClass.CodGruppo = Convert.ToInt32(rd["CodGruppo"]);
            if (rd["CodCategoria"] != DBNull.Value) InfoClass.CodCategoria = Convert.ToInt32(rd["CodCategoria"]);
            if (rd["CodCampoCategoria"] != DBNull.Value) InfoClass.CodCampoCategoria = Convert.ToInt32(rd["CodCampoCategoria"]);
            if (rd["CodCampoTipoDocumento"] != DBNull.Value) InfoClass.CodCampoTipoDocumento = Convert.ToInt32(rd["CodCampoTipoDocumento"]);
            if (rd["Expr10"] != DBNull.Value) InfoClass.Expr10 = Convert.ToInt32(rd["Expr10"]);
            if (rd["CodTipoDocumento"] != DBNull.Value) InfoClass.CodTipoDocumento = Convert.ToInt32(rd["CodTipoDocumento"]);
            if (rd["CampoDiSistema"] != DBNull.Value) InfoClass.CampoDiSistema = Convert.ToString(rd["CampoDiSistema"]);
            if (rd["Visibile"] != DBNull.Value) InfoClass.Visibile = Convert.ToString(rd["Visibile"]);
            if (rd["CampoRottura"] != DBNull.Value) InfoClass.CampoRottura = Convert.ToString(rd["CampoRottura"]);
            if (rd["Obbligatorio"] != DBNull.Value) InfoClass.Obbligatorio = Convert.ToString(rd["Obbligatorio"]);
            if (rd["CampoControlloProgrLottoPrecedenti"] != DBNull.Value) InfoClass.CampoControlloProgrLottoPrecedenti = Convert.ToString(rd["CampoControlloProgrLottoPrecedenti"]);
            if (rd["CodiceMetadatoSolrilin"] != DBNull.Value) InfoClass.CodiceMetadatoSolrilin = Convert.ToString(rd["CodiceMetadatoSolrilin"]);
            if (rd["DataInizioValiditaDocumenti"] != DBNull.Value) InfoClass.DataInizioValiditaDocumenti = Convert.ToString(rd["DataInizioValiditaDocumenti"]);
            if (rd["DataFineValiditaDocumenti"] != DBNull.Value) InfoClass.DataFineValiditaDocumenti = Convert.ToString(rd["DataFineValiditaDocumenti"]);
            if (rd["CodCampo"] != DBNull.Value) InfoClass.CodCampo = Convert.ToInt32(rd["CodCampo"]);
            if (rd["Nome"] != DBNull.Value) InfoClass.Nome = Convert.ToString(rd["Nome"]);
            if (rd["ValDefault"] != DBNull.Value) InfoClass.ValDefault = Convert.ToString(rd["ValDefault"]);
            if (rd["CampoAggiuntivo"] != DBNull.Value) InfoClass.CampoAggiuntivo = Convert.ToString(rd["CampoAggiuntivo"]);
            if (rd["Univoco"] != DBNull.Value) InfoClass.Univoco = Convert.ToString(rd["Univoco"]);
            // SqlDataReader's name lookup also tries a case-insensitive match after the exact one
            // fails, which is how the lower-case alias campoCategoriaObbligatorio is found.
            if (rd["CampoCategoriaObbligatorio"] != DBNull.Value) InfoClass.CampoCategoriaObbligatorio = Convert.ToString(rd["CampoCategoriaObbligatorio"]);
            if (rd["Metadato"] != DBNull.Value) InfoClass.Metadato = Convert.ToString(rd["Metadato"]);
            if (rd["NascondiAdUtente"] != DBNull.Value) InfoClass.NascondiAdUtente = Convert.ToString(rd["NascondiAdUtente"]);
            if (rd["CodTabella"] != DBNull.Value) InfoClass.CodTabella = Convert.ToInt32(rd["CodTabella"]);
            if (rd["Posizione"] != DBNull.Value) InfoClass.Posizione = Convert.ToInt32(rd["Posizione"]);
            if (rd["ChiavePrimaria"] != DBNull.Value) InfoClass.ChiavePrimaria = Convert.ToString(rd["ChiavePrimaria"]);
            if (rd["ammettiSpazio"] != DBNull.Value) InfoClass.ammettiSpazio = Convert.ToString(rd["ammettiSpazio"]);
            // The reader is left positioned on the same record; GetByDataReader's loop moves it
            // forward.
            InfoClass.IsNew = false;
            return InfoClass;
        }
        /// <summary>
        /// Keeps only the characters allowed in an ORDER BY column list.
        /// </summary>
        private static string PulisciOrdinamento(string ColsOrder) {
            // A null order list becomes an empty string rather than throwing.
            if (ColsOrder == null) return "";
            // Removes every character outside ASCII letters, digits, underscore, dot, comma,
            // square brackets and whitespace: "Nome DESC, [Posizione]" passes unchanged, "Nome;--"
            // becomes "Nome", and an accented name such as "Qualità" becomes "Qualit".
            return System.Text.RegularExpressions.Regex.Replace(ColsOrder, @"[^A-Za-z0-9_\.,\[\]\s]", "");
        }
        #endregion

        #region "Metodi per ottenere una collection di questa classe con differenti criteri"

        #region Semplici
        public static As_CategorieDocumentiCorpo_Collection GetAllCollection() {
            // Selects every row of the join with no filter or ordering and maps it through
            // GetByDataReader, which opens and closes its own connection.
            SqlCommand cmd = new SqlCommand("SELECT " + sqlSelect + " FROM " + sqlSelectJoin );
            return As_CategorieDocumentiCorpo.GetByDataReader(cmd);
        }
        public static As_CategorieDocumentiCorpo_Collection GetAllCollection_Ord(string ColsOrder) {
            // ColsOrder is stripped by PulisciOrdinamento before it is appended after ORDER BY;
            // the blanks around FROM come from the trailing space of sqlSelect and the leading
            // space of sqlSelectJoin.
            SqlCommand cmd = new SqlCommand("SELECT " + sqlSelect + "FROM" + sqlSelectJoin + " ORDER BY " + PulisciOrdinamento(ColsOrder) + " ");
            return As_CategorieDocumentiCorpo.GetByDataReader(cmd);
        }
        #endregion
        #region Direct Table
        public static DataTable GetAllDatatable() {
            // Returns the DataTable produced by TnetSql.ExecuteReader for the same unfiltered
            // SELECT, without turning the rows into objects.
            return TnetSql.ExecuteReader("SELECT " + sqlSelect + "  FROM " + sqlSelectJoin);
        }
        public static DataTable GetAllDatatable_Ord(string ColsOrder) {
            // Ordered variant of GetAllDatatable with the same sanitizing of ColsOrder; to get
            // objects, the table can be handed to GetByDataTable, which reads columns by the
            // aliases in sqlSelect.
            return TnetSql.ExecuteReader("SELECT " + sqlSelect + "  FROM " + sqlSelectJoin + " ORDER BY " + PulisciOrdinamento(ColsOrder) + " ");
        }
        #endregion
        #region DataTable based
        public static As_CategorieDocumentiCorpo_Collection GetByDataTable(DataTable dt) {
            As_CategorieDocumentiCorpo_Collection Col = new As_CategorieDocumentiCorpo_Collection();
            // Rows are mapped in table order; an empty table gives an empty collection, not null,
            // and a null dt throws NullReferenceException at dt.Rows.
            for (int i = 0; i < dt.Rows.Count; i++) {
                Col.Add(As_CategorieDocumentiCorpo.GetByDataRow(dt.Rows[i]));
            }
            return Col;
        }
        #endregion
        #region DataReader e Query compatibili
        /// <summary>
        /// Executes the command and reads the returned records; the reader and
        /// the connection are always closed.
        /// </summary>
        /// <param name="cmd">Command to execute</param>
        public static As_CategorieDocumentiCorpo_Collection GetByDataReader(SqlCommand cmd) {
            // A new connection is created on each call from TnetSql.ConnectionString and assigned
            // to cmd, replacing any connection the command already carried.
            SqlConnection myConn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            As_CategorieDocumentiCorpo_Collection array = new As_CategorieDocumentiCorpo_Collection();
            cmd.Connection = myConn;
            // The connection is opened before the try block, so an error while opening propagates
            // unchanged instead of going through the catch clauses below.
            myConn.Open();
            // Only the first record is checked for a totaleRigheQuery column, the value that fills
            // the collection's TotaleRighePerPaginazione.
            bool FirstCycle = true;
            try {
                rd = cmd.ExecuteReader();
                while (rd.Read()) {
                    if (FirstCycle) {
                        // The flag is cleared before the lookup, so a failed lookup is not retried
                        // on later records.
                        FirstCycle = false;
                        try {
                            // The direct (int) cast needs an Int32 value; a missing column
                            // (IndexOutOfRangeException), a DBNull or another type
                            // (InvalidCastException) is swallowed by the empty catch and the total
                            // keeps the value the collection set itself.
                            array.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch {
                        }
                        
                    }
                    // Every record, the first included, is mapped and added, so the collection
                    // holds one object per returned row.
                    array.Add(As_CategorieDocumentiCorpo.GetByReaderRow(rd));
                }
            } catch (System.Data.SqlClient.SqlException err) {
                // Both catch clauses rethrow a plain Exception with the same message and the
                // original as InnerException, so callers see System.Exception and must look at
                // InnerException for the SqlException details.
                throw new Exception(err.Message, err);
            } catch (System.Exception err) {
                throw new Exception(err.Message, err);
            } finally {
                // The reader is closed only if ExecuteReader got that far and it is still open;
                // then the connection is closed and disposed, both on success and after any
                // exception raised inside the try.
                if (rd != null && !rd.IsClosed) rd.Close();
                myConn.Close(); // close the connection
                myConn.Dispose();
            }
            // An empty result set gives an empty collection, never null.
            return array;
        }

        #endregion
        #endregion
        #region Code Generation
        /// <summary>
        /// Checks each string field against its column's maximum length and throws on the first one
        /// that is too long, in declaration order; null and empty strings are skipped. A Tipo of
        /// "SN" (2 characters, limit 1) throws, and a Nome of exactly 400 characters passes. The
        /// limits are the same as in GetLength, and numeric fields are not checked.
        /// </summary>
        private void Verifica() {
            if (!string.IsNullOrEmpty(_CategoriaDescrizione)) {
                if (_CategoriaDescrizione.Length > 255) {
                    throw new Exception("Campo CategoriaDescrizione: la lunghezza eccede i 255 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CategoriaTipo)) {
                // The one-character limit applies to every flag column checked below as well.
                if (_CategoriaTipo.Length > 1) {
                    throw new Exception("Campo CategoriaTipo: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_Descrizione)) {
                if (_Descrizione.Length > 50) {
                    throw new Exception("Campo Descrizione: la lunghezza eccede i 50 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_Tipo)) {
                if (_Tipo.Length > 1) {
                    throw new Exception("Campo Tipo: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_ProgressivoNumerico)) {
                if (_ProgressivoNumerico.Length > 1) {
                    throw new Exception("Campo ProgressivoNumerico: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_ProgressivoDataDa)) {
                if (_ProgressivoDataDa.Length > 1) {
                    throw new Exception("Campo ProgressivoDataDa: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_ProgressivoDataA)) {
                if (_ProgressivoDataA.Length > 1) {
                    throw new Exception("Campo ProgressivoDataA: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_DescrizioneTabellaBase)) {
                if (_DescrizioneTabellaBase.Length > 100) {
                    throw new Exception("Campo DescrizioneTabellaBase: la lunghezza eccede i 100 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoDiSistema)) {
                if (_CampoDiSistema.Length > 1) {
                    throw new Exception("Campo CampoDiSistema: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_Visibile)) {
                if (_Visibile.Length > 1) {
                    throw new Exception("Campo Visibile: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoRottura)) {
                if (_CampoRottura.Length > 1) {
                    throw new Exception("Campo CampoRottura: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_Obbligatorio)) {
                if (_Obbligatorio.Length > 1) {
                    throw new Exception("Campo Obbligatorio: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoControlloProgrLottoPrecedenti)) {
                if (_CampoControlloProgrLottoPrecedenti.Length > 1) {
                    throw new Exception("Campo CampoControlloProgrLottoPrecedenti: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CodiceMetadatoSolrilin)) {
                if (_CodiceMetadatoSolrilin.Length > 10) {
                    throw new Exception("Campo CodiceMetadatoSolrilin: la lunghezza eccede i 10 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_DataInizioValiditaDocumenti)) {
                if (_DataInizioValiditaDocumenti.Length > 1) {
                    throw new Exception("Campo DataInizioValiditaDocumenti: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_DataFineValiditaDocumenti)) {
                if (_DataFineValiditaDocumenti.Length > 1) {
                    throw new Exception("Campo DataFineValiditaDocumenti: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_Nome)) {
                // Nome at 400 and ValDefault at 4000 characters are the widest limits; a string of
                // limit + 1 characters is the first that throws.
                if (_Nome.Length > 400) {
                    throw new Exception("Campo Nome: la lunghezza eccede i 400 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_ValDefault)) {
                if (_ValDefault.Length > 4000) {
                    throw new Exception("Campo ValDefault: la lunghezza eccede i 4000 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoAggiuntivo)) {
                if (_CampoAggiuntivo.Length > 1) {
                    throw new Exception("Campo CampoAggiuntivo: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_Univoco)) {
                if (_Univoco.Length > 1) {
                    throw new Exception("Campo Univoco: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_CampoCategoriaObbligatorio)) {
                if (_CampoCategoriaObbligatorio.Length > 1) {
                    throw new Exception("Campo CampoCategoriaObbligatorio: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_Metadato)) {
                if (_Metadato.Length > 100) {
                    throw new Exception("Campo Metadato: la lunghezza eccede i 100 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_NascondiAdUtente)) {
                if (_NascondiAdUtente.Length > 1) {
                    throw new Exception("Campo NascondiAdUtente: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(_ammettiSpazio)) {
                if (_ammettiSpazio.Length > 1) {
                    throw new Exception("Campo ammettiSpazio: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
        }
        /// <summary>
        /// Mappatura fra il nome del campo sul database e la sua lunghezza
        /// </summary>
        /// <param name="campo">Il nome del campo</param>
        public static int GetLength(string campo) {
            // The switch compares the exact, case-sensitive name: GetLength("Nome") gives 400,
            // while GetLength("nome") or a numeric column such as "CodScheda" gives -1.
            switch (campo) {
                case "CategoriaDescrizione":
                    return 255;
                case "CategoriaTipo":
                    return 1;
                case "Descrizione":
                    return 50;
                case "Tipo":
                    return 1;
                case "ProgressivoNumerico":
                    return 1;
                case "ProgressivoDataDa":
                    return 1;
                case "ProgressivoDataA":
                    return 1;
                case "Categoria":
                    return 1;
                case "DescrizioneTabellaBase":
                    return 100;
                case "CampoDiSistema":
                    return 1;
                case "Visibile":
                    return 1;
                case "CampoRottura":
                    return 1;
                case "Obbligatorio":
                    return 1;
                case "CampoControlloProgrLottoPrecedenti":
                    return 1;
                case "CodiceMetadatoSolrilin":
                    return 10;
                case "DataInizioValiditaDocumenti":
                    return 1;
                case "DataFineValiditaDocumenti":
                    return 1;
                case "Nome":
                    return 400;
                case "ValDefault":
                    return 4000;
                case "CampoAggiuntivo":
                    return 1;
                case "Univoco":
                    return 1;
                case "CampoCategoriaObbligatorio":
                    return 1;
                case "Metadato":
                    return 100;
                case "NascondiAdUtente":
                    return 1;
                case "ammettiSpazio":
                    return 1;
                // -1 marks a name with no string length known here, so callers must treat a
                // negative result as unknown rather than as a size.
                default:
                    return -1;
            }//fine switch
        }
        #endregion
        /// <summary>
        /// Leaves every field at its default (null, and IsNew false); the row mappers fill the
        /// instance afterwards through the setters.
        /// </summary>
        public As_CategorieDocumentiCorpo() { }
        /// <summary>
        /// Constants holding the result column names as they appear in sqlSelect, so callers can
        /// refer to columns without string literals; CampoCategoriaObbligatorio differs only in
        /// letter case from its alias.
        /// </summary>
        public struct Columns {
            public const string CategoriaDescrizione = "CategoriaDescrizione";
            public const string CategoriaTipo = "CategoriaTipo";
            public const string CategoriaLunghezza = "CategoriaLunghezza";
            public const string Descrizione = "Descrizione";
            public const string Tipo = "Tipo";
            public const string Lunghezza = "Lunghezza";
            public const string ProgressivoNumerico = "ProgressivoNumerico";
            public const string ProgressivoDataDa = "ProgressivoDataDa";
            public const string ProgressivoDataA = "ProgressivoDataA";
            public const string DescrizioneTabellaBase = "DescrizioneTabellaBase";
            public const string CodScheda = "CodScheda";
            public const string NumCampo = "NumCampo";
            public const string CodGruppo = "CodGruppo";
            public const string CodCategoria = "CodCategoria";
            public const string CodCampoCategoria = "CodCampoCategoria";
            public const string CodCampoTipoDocumento = "CodCampoTipoDocumento";
            public const string Expr10 = "Expr10";
            public const string CodTipoDocumento = "CodTipoDocumento";
            public const string CampoDiSistema = "CampoDiSistema";
            public const string Visibile = "Visibile";
            public const string CampoRottura = "CampoRottura";
            public const string Obbligatorio = "Obbligatorio";
            public const string CampoControlloProgrLottoPrecedenti = "CampoControlloProgrLottoPrecedenti";
            public const string CodiceMetadatoSolrilin = "CodiceMetadatoSolrilin";
            public const string DataInizioValiditaDocumenti = "DataInizioValiditaDocumenti";
            public const string DataFineValiditaDocumenti = "DataFineValiditaDocumenti";
            public const string CodCampo = "CodCampo";
            public const string Nome = "Nome";
            public const string ValDefault = "ValDefault";
            public const string CampoAggiuntivo = "CampoAggiuntivo";
            public const string Univoco = "Univoco";
            public const string CampoCategoriaObbligatorio = "CampoCategoriaObbligatorio";
            public const string Metadato = "Metadato";
            public const string NascondiAdUtente = "NascondiAdUtente";
            public const string CodTabella = "CodTabella";
            public const string Posizione = "Posizione";
            public const string ChiavePrimaria = "ChiavePrimaria";
            public const string ammettiSpazio = "ammettiSpazio";
        }
        /// <summary>
        /// Column list shared by every query in the class; each alias must match a name read by
        /// GetByDataRow and GetByReaderRow. Descrizione, Tipo and Lunghezza come from
        /// CampiAssociati, while the Categoria aliases and campoCategoriaObbligatorio come from
        /// StrutturaProspettive, and ammettiSpazio is left unqualified.
        /// </summary>
        private static string sqlSelect = " StrutturaProspettive.Descrizione AS CategoriaDescrizione,  StrutturaProspettive.Tipo AS CategoriaTipo, StrutturaProspettive.Lunghezza AS CategoriaLunghezza,  CampiAssociati.Descrizione,CampiAssociati.Tipo,  CampiAssociati.Lunghezza, CampiAssociati.ProgressivoNumerico,  CampiAssociati.ProgressivoDataDa,   CampiAssociati.ProgressivoDataA,   Tabelle.Descrizione AS DescrizioneTabellaBase, StrutturaProspettive.CodScheda,  StrutturaProspettive.NumCampo,  StrutturaProspettive.CodGruppo,   CampiAssociati.CodCategoria,  CampiAssociati.CodCampoCategoria,   CampiAssociati.CodCampoTipoDocumento, CampiAssociati.CodCampo AS Expr10,  CampiAssociati.CodTipoDocumento, StrutturaProspettive.CampoDiSistema,     StrutturaProspettive.Visibile, CampiAssociati.CampoRottura,  CampiAssociati.Obbligatorio,   CampiAssociati.CampoControlloProgrLottoPrecedenti, CampiAssociati.CodiceMetadatoSolrilin, CampiAssociati.DataInizioValiditaDocumenti, CampiAssociati.DataFineValiditaDocumenti, StrutturaProspettive.CodCampo, StrutturaProspettive.Nome,   StrutturaProspettive.ValDefault, StrutturaProspettive.CampoAggiuntivo,   StrutturaProspettive.Univoco, StrutturaProspettive.Obbligatorio AS campoCategoriaObbligatorio,  StrutturaProspettive.Metadato, StrutturaProspettive.NascondiAdUtente, CampiTabella.ChiavePrimaria , StrutturaProspettive.CodTabella, StrutturaProspettive.Posizione,ammettiSpazio ";
        /// <summary>
        /// StrutturaProspettive drives the query and every outer join is LEFT OUTER, so each of its
        /// rows is returned even without a base table, a table field or an associated category
        /// field; those columns then come back NULL and the properties stay null. CampiAssociati is
        /// a derived table that inner-joins document-type header, body, categories and category
        /// fields, matched on CodScheda = CodCategoria and NumCampo = CodCampoCategoria. Each \t is
        /// a tab character inside the SQL text.
        /// </summary>
        private static string sqlSelectJoin = " StrutturaProspettive LEFT OUTER JOIN Tabelle  ON StrutturaProspettive.CodTabella = Tabelle.Codice  LEFT OUTER JOIN CampiTabella  ON CampiTabella.CodTabella = Tabelle.Codice  and CampiTabella.CodCampo=StrutturaProspettive.CodCampo Left outer join( \tselect AS_Categorie.CodCategoria, CodCampoCategoria, CodCampoTipoDocumento, CodClasseRaggruppamento, AS_TipiDocumento_Corpo.* \tfrom  \tAS_TipiDocumento_Testata inner join  \tAS_TipiDocumento_Corpo on AS_TipiDocumento_Corpo.CodTipoDocumento  =AS_TipiDocumento_Testata.codice \tinner join AS_Categorie on   AS_Categorie.CodTipoDocumento=AS_TipiDocumento_Testata.codice \tinner join AS_CampiCategorie on  AS_Categorie.CodCategoria=AS_CampiCategorie.CodCategoria \tand AS_CampiCategorie.CodCampoTipoDocumento=AS_TipiDocumento_Corpo.CodCampo \t)          as CampiAssociati on CampiAssociati.CodCategoria=StrutturaProspettive.CodScheda and CampiAssociati.CodCampoCategoria=StrutturaProspettive.NumCampo ";
    }
}
