/*
 * Maps rows of the testoff table to mutable objects and back, using SqlClient with connection
 * strings supplied by TnetSql. Reads go through GetByDataReader, which runs any SqlCommand and
 * turns each row into an instance via GetByReaderRow; the GetAll and GetByPk helpers are thin
 * wrappers over it, over testoff_Query or over TnetSql.ExecuteReader. Writes go the other way:
 * AddParameters copies every field into a named parameter, the insert and update builders first
 * run Verifica for string lengths, and Save picks INSERT or UPDATE from the in-memory IsNew flag.
 * The six columns codditt, td_tipork, td_anno, td_serie, td_numord and td_vers together identify a
 * row for lookup, update and delete.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    /// <summary>
    /// Classe DataObject mappata dalla tabella testoff
    /// </summary>
    public class testoff : EntityGeneric
    {
        #region Private members

        /// <summary>
        /// First of the six key columns; with _td_tipork, _td_anno, _td_serie, _td_numord and
        /// _td_vers it forms the WHERE clause of GetUpdateCommand and GetDeleteCommand and the
        /// filter in both GetByPk overloads. The constructor gives none of the six a value, so they
        /// stay null and go to SQL Server as DBNull until the caller assigns them. Verifica limits
        /// this one to 12 characters.
        /// </summary>
        private string _codditt;
        /// <summary>
        /// Value columns are nullable so AddParameters can send DBNull when HasValue is false.
        /// Objects built by GetByReaderRow, however, start from the constructor defaults and only
        /// overwrite columns that are not NULL, so a NULL td_codlead in the table comes back as 0,
        /// not null, and a later Update writes 0 back.
        /// </summary>
        private int? _td_codlead;
        /// <summary>
        /// Key part sent as VarChar; Verifica rejects anything longer than one character, so a
        /// value such as "AB" is accepted by the setter and only fails when GetInsertCommand or
        /// GetUpdateCommand runs.
        /// </summary>
        private string _td_tipork;
        /// <summary>
        /// Key part held as short? to match the SmallInt parameters built in AddParameters and
        /// GetDeleteCommand; GetByReaderRow converts the column with Convert.ToInt16, which throws
        /// OverflowException for any number outside -32768 to 32767.
        /// </summary>
        private short? _td_anno;
        private string _td_serie;
        private int? _td_numord;
        /// <summary>
        /// Last key part; two rows that agree on the other five key columns and differ only here
        /// are distinct records for GetByPk, Update and Delete.
        /// </summary>
        private int? _td_vers;
        /// <summary>
        /// Starts at 0 in the constructor; like every numeric field in this class it gets no range
        /// check before being sent.
        /// </summary>
        private int? _td_codoppo;
        /// <summary>
        /// Backed both by td_datord and by the string property td_datord_Str; both write this same
        /// field, so whichever is assigned last wins. The constructor starts it at 1 January 1900
        /// rather than null.
        /// </summary>
        private DateTime? _td_datord;
        private string _td_riferim;
        /// <summary>
        /// Sent as a Text parameter and not length-checked by Verifica, and GetLength returns -1
        /// for it. The same holds for td_oggetto, td_desconsx, td_despagax, td_modfatt, td_modinst,
        /// td_modalt1, td_modalt2 and td_note.
        /// </summary>
        private string _td_ca;
        private string _td_oggetto;
        private int? _td_opinc;
        private short? _td_tipobf;
        /// <summary>
        /// Has a string twin like _td_datord but no constructor default, so on a new object it
        /// stays null and is inserted as DBNull.
        /// </summary>
        private DateTime? _td_datcons;
        /// <summary>
        /// The short? fields map to SmallInt parameters and are read back through Convert.ToInt16;
        /// their NN_ accessors return Int16.
        /// </summary>
        private short? _td_consggconf;
        private string _td_desconsx;
        private short? _td_codpaga;
        private string _td_despagax;
        private short? _td_validgg;
        private string _td_modfatt;
        private string _td_modresa;
        private string _td_modsped;
        private string _td_modinst;
        private string _td_modalt1;
        private string _td_modalt2;
        private short? _td_codagen;
        private short? _td_listino;
        /// <summary>
        /// Held as decimal? but passed by AddParameters as SqlDbType.Float, as are _td_scont2,
        /// _td_scopag and _td_cambio; the remaining decimal fields go out as SqlDbType.Decimal.
        /// </summary>
        private decimal? _td_scont1;
        private decimal? _td_scont2;
        private decimal? _td_scopag;
        private decimal? _td_bolli;
        private decimal? _td_speinc;
        private decimal? _td_speacc;
        private decimal? _td_speaccv;
        /// <summary>
        /// _td_valuta and _td_cambio both start at 0 and are stored independently; nothing in this
        /// class derives one from the other.
        /// </summary>
        private short? _td_valuta;
        private decimal? _td_cambio;
        /// <summary>
        /// One-character flag column: the constructor sets "N", Verifica rejects longer strings and
        /// GetLength reports 1. The same holds for _td_flevas, _td_flstam, _td_confermato,
        /// _td_rilasciato, _td_flspinc, _td_flboll, _td_abband, _td_annull, _td_chiuso and
        /// _td_clidatrasf.
        /// </summary>
        private string _td_scorpo;
        private string _td_note;
        private string _td_flevas;
        private string _td_flstam;
        private string _td_confermato;
        private string _td_rilasciato;
        private string _td_opevas;
        private DateTime? _td_datevas;
        private DateTime? _td_datconf;
        private string _td_oprila;
        private DateTime? _td_datrila;
        /// <summary>
        /// Limited to one character by Verifica but, unlike the flag fields, given no constructor
        /// default, so it stays null on a new object.
        /// </summary>
        private string _td_porto;
        private int? _td_conto;
        private int? _td_coddest;
        private int? _td_coddest2;
        private short? _td_codese;
        private short? _td_codagen2;
        private string _td_flspinc;
        private string _td_flboll;
        private decimal? _td_abbuono;
        private decimal? _td_totomag;
        /// <summary>
        /// Totals are stored exactly as assigned; nothing in this class sums or recomputes
        /// td_totdoc, td_totmerce, td_totlordo or their v-suffixed counterparts before saving.
        /// </summary>
        private decimal? _td_totdoc;
        private decimal? _td_totdocv;
        private decimal? _td_totmerce;
        private decimal? _td_totmercev;
        private decimal? _td_totlordo;
        private decimal? _td_totlordov;
        /// <summary>
        /// _td_abi and _td_cab are int? with 0 defaults; being integers, they cannot keep leading
        /// zeros of a textual code.
        /// </summary>
        private int? _td_abi;
        private int? _td_cab;
        /// <summary>
        /// _td_banc1 and _td_banc2 are capped at 35 characters each by Verifica, and GetLength
        /// returns 35 for both names.
        /// </summary>
        private string _td_banc1;
        private string _td_banc2;
        /// <summary>
        /// Has a string twin td_ultagg_Str and a 1 January 1900 default; no code in this class sets
        /// it during Save, Insert or Update.
        /// </summary>
        private DateTime? _td_ultagg;
        private decimal? _td_bolliv;
        private decimal? _td_speincv;
        private decimal? _td_abbuonov;
        private decimal? _td_totomagv;
        private int? _td_ccambiati;
        private decimal? _td_speimb;
        private decimal? _td_speimbv;
        /// <summary>
        /// Capped at 20 characters; the constructor seeds it with a single space rather than null,
        /// as it does _td_codcfam and _td_opnomeinc, so a new row stores " " unless the caller
        /// assigns another value.
        /// </summary>
        private string _td_opnome;
        private string _td_codcfam;
        /// <summary>
        /// The three path columns share a 255-character limit in Verifica and have no constructor
        /// default, so they are inserted as DBNull when unset.
        /// </summary>
        private string _td_pathfile1;
        private string _td_pathfile2;
        private string _td_pathfilefin;
        /// <summary>
        /// _td_codcrac, _td_codchia, _td_codattp and _td_contfatt are int? fields defaulting to 0,
        /// each with an NN_ accessor that yields 0 for null.
        /// </summary>
        private int? _td_codcrac;
        private string _td_abband;
        private string _td_annull;
        private string _td_chiuso;
        private int? _td_codchia;
        private string _td_clidatrasf;
        private int? _td_codattp;
        private int? _td_contfatt;
        private string _td_opnomeinc;
        /// <summary>
        /// In-memory flag only, never read from or written to the table. The constructor sets it
        /// true and GetByReaderRow sets it false; Save and GetSaveCommand branch on it to choose
        /// INSERT or UPDATE.
        /// </summary>
        private bool _IsNew; 
        #endregion

        #region Public Properties

        /// <summary>
        /// Plain pass-through; no setter in this class validates anything, so a string that is too
        /// long is only caught when Verifica runs inside GetInsertCommand or GetUpdateCommand.
        /// </summary>
        public string codditt
        {
            get { return _codditt; }
            set { _codditt = value; }
        }

        public int? td_codlead
        {
            get { return _td_codlead; }
            set { _td_codlead = value; }
        }

        /// <summary>
        /// Key property; GetByPk matches on it, and on a loaded object changing it redirects Update
        /// and Delete to whatever row carries the new value.
        /// </summary>
        public string td_tipork
        {
            get { return _td_tipork; }
            set { _td_tipork = value; }
        }

        public short? td_anno
        {
            get { return _td_anno; }
            set { _td_anno = value; }
        }

        public string td_serie
        {
            get { return _td_serie; }
            set { _td_serie = value; }
        }

        public int? td_numord
        {
            get { return _td_numord; }
            set { _td_numord = value; }
        }

        public int? td_vers
        {
            get { return _td_vers; }
            set { _td_vers = value; }
        }

        public int? td_codoppo
        {
            get { return _td_codoppo; }
            set { _td_codoppo = value; }
        }

        public DateTime? td_datord
        {
            get { return _td_datord; }
            set { _td_datord = value; }
        }

        /// <summary>
        /// Proprietà di appoggio per passare manualmente date nel formato iso 
        /// </summary>
        public string td_datord_Str
        {
            // Reads the same field as td_datord, turned into text by TnetConvert.ToDataString;
            // ColumnsFix lists this name among the string twins.
            get { return TnetConvert.ToDataString(_td_datord); }
            // Replaces td_datord with whatever TnetConvert.ToDatetimeOrNull returns for the text,
            // so an assignment here overwrites an earlier assignment to td_datord, and the
            // reverse.
            set { _td_datord = TnetConvert.ToDatetimeOrNull(value); }
        }

        public string td_riferim
        {
            get { return _td_riferim; }
            set { _td_riferim = value; }
        }

        public string td_ca
        {
            get { return _td_ca; }
            set { _td_ca = value; }
        }

        public string td_oggetto
        {
            get { return _td_oggetto; }
            set { _td_oggetto = value; }
        }

        public int? td_opinc
        {
            get { return _td_opinc; }
            set { _td_opinc = value; }
        }

        public short? td_tipobf
        {
            get { return _td_tipobf; }
            set { _td_tipobf = value; }
        }

        public DateTime? td_datcons
        {
            get { return _td_datcons; }
            set { _td_datcons = value; }
        }

        /// <summary>
        /// Proprietà di appoggio per passare manualmente date nel formato iso 
        /// </summary>
        public string td_datcons_Str
        {
            get { return TnetConvert.ToDataString(_td_datcons); }
            // Same pattern as td_datord_Str: the text is converted once on assignment and only the
            // DateTime? is kept, so the original string is not stored anywhere.
            set { _td_datcons = TnetConvert.ToDatetimeOrNull(value); }
        }

        public short? td_consggconf
        {
            get { return _td_consggconf; }
            set { _td_consggconf = value; }
        }

        public string td_desconsx
        {
            get { return _td_desconsx; }
            set { _td_desconsx = value; }
        }

        public short? td_codpaga
        {
            get { return _td_codpaga; }
            set { _td_codpaga = value; }
        }

        public string td_despagax
        {
            get { return _td_despagax; }
            set { _td_despagax = value; }
        }

        public short? td_validgg
        {
            get { return _td_validgg; }
            set { _td_validgg = value; }
        }

        public string td_modfatt
        {
            get { return _td_modfatt; }
            set { _td_modfatt = value; }
        }

        public string td_modresa
        {
            get { return _td_modresa; }
            set { _td_modresa = value; }
        }

        public string td_modsped
        {
            get { return _td_modsped; }
            set { _td_modsped = value; }
        }

        public string td_modinst
        {
            get { return _td_modinst; }
            set { _td_modinst = value; }
        }

        public string td_modalt1
        {
            get { return _td_modalt1; }
            set { _td_modalt1 = value; }
        }

        public string td_modalt2
        {
            get { return _td_modalt2; }
            set { _td_modalt2 = value; }
        }

        public short? td_codagen
        {
            get { return _td_codagen; }
            set { _td_codagen = value; }
        }

        public short? td_listino
        {
            get { return _td_listino; }
            set { _td_listino = value; }
        }

        public decimal? td_scont1
        {
            get { return _td_scont1; }
            set { _td_scont1 = value; }
        }

        public decimal? td_scont2
        {
            get { return _td_scont2; }
            set { _td_scont2 = value; }
        }

        public decimal? td_scopag
        {
            get { return _td_scopag; }
            set { _td_scopag = value; }
        }

        public decimal? td_bolli
        {
            get { return _td_bolli; }
            set { _td_bolli = value; }
        }

        public decimal? td_speinc
        {
            get { return _td_speinc; }
            set { _td_speinc = value; }
        }

        public decimal? td_speacc
        {
            get { return _td_speacc; }
            set { _td_speacc = value; }
        }

        public decimal? td_speaccv
        {
            get { return _td_speaccv; }
            set { _td_speaccv = value; }
        }

        public short? td_valuta
        {
            get { return _td_valuta; }
            set { _td_valuta = value; }
        }

        public decimal? td_cambio
        {
            get { return _td_cambio; }
            set { _td_cambio = value; }
        }

        public string td_scorpo
        {
            get { return _td_scorpo; }
            set { _td_scorpo = value; }
        }

        public string td_note
        {
            get { return _td_note; }
            set { _td_note = value; }
        }

        public string td_flevas
        {
            get { return _td_flevas; }
            set { _td_flevas = value; }
        }

        public string td_flstam
        {
            get { return _td_flstam; }
            set { _td_flstam = value; }
        }

        public string td_confermato
        {
            get { return _td_confermato; }
            set { _td_confermato = value; }
        }

        public string td_rilasciato
        {
            get { return _td_rilasciato; }
            set { _td_rilasciato = value; }
        }

        public string td_opevas
        {
            get { return _td_opevas; }
            set { _td_opevas = value; }
        }

        public DateTime? td_datevas
        {
            get { return _td_datevas; }
            set { _td_datevas = value; }
        }

        /// <summary>
        /// Proprietà di appoggio per passare manualmente date nel formato iso 
        /// </summary>
        public string td_datevas_Str
        {
            get { return TnetConvert.ToDataString(_td_datevas); }
            set { _td_datevas = TnetConvert.ToDatetimeOrNull(value); }
        }

        public DateTime? td_datconf
        {
            get { return _td_datconf; }
            set { _td_datconf = value; }
        }

        /// <summary>
        /// Proprietà di appoggio per passare manualmente date nel formato iso 
        /// </summary>
        public string td_datconf_Str
        {
            get { return TnetConvert.ToDataString(_td_datconf); }
            set { _td_datconf = TnetConvert.ToDatetimeOrNull(value); }
        }

        public string td_oprila
        {
            get { return _td_oprila; }
            set { _td_oprila = value; }
        }

        public DateTime? td_datrila
        {
            get { return _td_datrila; }
            set { _td_datrila = value; }
        }

        /// <summary>
        /// Proprietà di appoggio per passare manualmente date nel formato iso 
        /// </summary>
        public string td_datrila_Str
        {
            get { return TnetConvert.ToDataString(_td_datrila); }
            set { _td_datrila = TnetConvert.ToDatetimeOrNull(value); }
        }

        public string td_porto
        {
            get { return _td_porto; }
            set { _td_porto = value; }
        }

        public int? td_conto
        {
            get { return _td_conto; }
            set { _td_conto = value; }
        }

        public int? td_coddest
        {
            get { return _td_coddest; }
            set { _td_coddest = value; }
        }

        public int? td_coddest2
        {
            get { return _td_coddest2; }
            set { _td_coddest2 = value; }
        }

        public short? td_codese
        {
            get { return _td_codese; }
            set { _td_codese = value; }
        }

        public short? td_codagen2
        {
            get { return _td_codagen2; }
            set { _td_codagen2 = value; }
        }

        public string td_flspinc
        {
            get { return _td_flspinc; }
            set { _td_flspinc = value; }
        }

        public string td_flboll
        {
            get { return _td_flboll; }
            set { _td_flboll = value; }
        }

        public decimal? td_abbuono
        {
            get { return _td_abbuono; }
            set { _td_abbuono = value; }
        }

        public decimal? td_totomag
        {
            get { return _td_totomag; }
            set { _td_totomag = value; }
        }

        public decimal? td_totdoc
        {
            get { return _td_totdoc; }
            set { _td_totdoc = value; }
        }

        public decimal? td_totdocv
        {
            get { return _td_totdocv; }
            set { _td_totdocv = value; }
        }

        public decimal? td_totmerce
        {
            get { return _td_totmerce; }
            set { _td_totmerce = value; }
        }

        public decimal? td_totmercev
        {
            get { return _td_totmercev; }
            set { _td_totmercev = value; }
        }

        public decimal? td_totlordo
        {
            get { return _td_totlordo; }
            set { _td_totlordo = value; }
        }

        public decimal? td_totlordov
        {
            get { return _td_totlordov; }
            set { _td_totlordov = value; }
        }

        public int? td_abi
        {
            get { return _td_abi; }
            set { _td_abi = value; }
        }

        public int? td_cab
        {
            get { return _td_cab; }
            set { _td_cab = value; }
        }

        public string td_banc1
        {
            get { return _td_banc1; }
            set { _td_banc1 = value; }
        }

        public string td_banc2
        {
            get { return _td_banc2; }
            set { _td_banc2 = value; }
        }

        public DateTime? td_ultagg
        {
            get { return _td_ultagg; }
            set { _td_ultagg = value; }
        }

        /// <summary>
        /// Proprietà di appoggio per passare manualmente date nel formato iso 
        /// </summary>
        public string td_ultagg_Str
        {
            get { return TnetConvert.ToDataString(_td_ultagg); }
            // td_ultagg_Str is the last of the six string twins named in ColumnsFix; all six share
            // this read and write path through TnetConvert.
            set { _td_ultagg = TnetConvert.ToDatetimeOrNull(value); }
        }

        public decimal? td_bolliv
        {
            get { return _td_bolliv; }
            set { _td_bolliv = value; }
        }

        public decimal? td_speincv
        {
            get { return _td_speincv; }
            set { _td_speincv = value; }
        }

        public decimal? td_abbuonov
        {
            get { return _td_abbuonov; }
            set { _td_abbuonov = value; }
        }

        public decimal? td_totomagv
        {
            get { return _td_totomagv; }
            set { _td_totomagv = value; }
        }

        public int? td_ccambiati
        {
            get { return _td_ccambiati; }
            set { _td_ccambiati = value; }
        }

        public decimal? td_speimb
        {
            get { return _td_speimb; }
            set { _td_speimb = value; }
        }

        public decimal? td_speimbv
        {
            get { return _td_speimbv; }
            set { _td_speimbv = value; }
        }

        public string td_opnome
        {
            get { return _td_opnome; }
            set { _td_opnome = value; }
        }

        public string td_codcfam
        {
            get { return _td_codcfam; }
            set { _td_codcfam = value; }
        }

        public string td_pathfile1
        {
            get { return _td_pathfile1; }
            set { _td_pathfile1 = value; }
        }

        public string td_pathfile2
        {
            get { return _td_pathfile2; }
            set { _td_pathfile2 = value; }
        }

        public string td_pathfilefin
        {
            get { return _td_pathfilefin; }
            set { _td_pathfilefin = value; }
        }

        public int? td_codcrac
        {
            get { return _td_codcrac; }
            set { _td_codcrac = value; }
        }

        public string td_abband
        {
            get { return _td_abband; }
            set { _td_abband = value; }
        }

        public string td_annull
        {
            get { return _td_annull; }
            set { _td_annull = value; }
        }

        public string td_chiuso
        {
            get { return _td_chiuso; }
            set { _td_chiuso = value; }
        }

        public int? td_codchia
        {
            get { return _td_codchia; }
            set { _td_codchia = value; }
        }

        public string td_clidatrasf
        {
            get { return _td_clidatrasf; }
            set { _td_clidatrasf = value; }
        }

        public int? td_codattp
        {
            get { return _td_codattp; }
            set { _td_codattp = value; }
        }

        public int? td_contfatt
        {
            get { return _td_contfatt; }
            set { _td_contfatt = value; }
        }

        public string td_opnomeinc
        {
            get { return _td_opnomeinc; }
            set { _td_opnomeinc = value; }
        }

        /// <summary>
        /// Ritorna 'td_codlead' oppure zero in caso di errore
        /// </summary>
        public int NN_td_codlead
        {
            get
            {
                try
                {
                    // Convert.ToInt32 receives the int? boxed as object: a value unboxes to its
                    // int, and null boxes to a null reference, which Convert.ToInt32 maps to 0. So
                    // td_codlead = 57 yields 57 and null yields 0 without entering the catch.
                    return Convert.ToInt32(_td_codlead);
                }
                catch
                {
                    // Fallback when the conversion throws; for an int? source the normal path
                    // above already returns 0 for null.
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_anno' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_anno
        {
            get
            {
                try
                {
                    // Same scheme for a short?: Convert.ToInt16 returns the stored value, or 0
                    // when td_anno is null; a stored 2024 comes back as 2024.
                    return Convert.ToInt16(_td_anno);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_numord' oppure zero in caso di errore
        /// </summary>
        public int NN_td_numord
        {
            get
            {
                try
                {
                    // td_numord is a key field with no constructor default, so on a new object
                    // this returns 0 while td_numord itself is still null; NN_td_vers behaves the
                    // same way.
                    return Convert.ToInt32(_td_numord);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_vers' oppure zero in caso di errore
        /// </summary>
        public int NN_td_vers
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_vers);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_codoppo' oppure zero in caso di errore
        /// </summary>
        public int NN_td_codoppo
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_codoppo);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_datord' oppure 1900-01-01 in caso di errore
        /// </summary>
        public DateTime NN_td_datord
        {
            get
            {
                try
                {
                    // Convert.ToDateTime on a null object returns DateTime.MinValue, 1 January
                    // 0001, rather than the 1900 date in the catch, so a null td_datord yields
                    // MinValue here; a stored date is returned unchanged.
                    return Convert.ToDateTime(_td_datord);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_opinc' oppure zero in caso di errore
        /// </summary>
        public int NN_td_opinc
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_opinc);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_tipobf' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_tipobf
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_td_tipobf);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_datcons' oppure 1900-01-01 in caso di errore
        /// </summary>
        public DateTime NN_td_datcons
        {
            get
            {
                try
                {
                    // For td_datcons the result is the stored date, or DateTime.MinValue when the
                    // field is null; a fresh object has td_datcons null because the constructor
                    // seeds only td_datord and td_ultagg with dates.
                    return Convert.ToDateTime(_td_datcons);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_consggconf' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_consggconf
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_td_consggconf);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_codpaga' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_codpaga
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_td_codpaga);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_validgg' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_validgg
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_td_validgg);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_codagen' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_codagen
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_td_codagen);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_listino' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_listino
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_td_listino);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_scont1' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_scont1
        {
            get
            {
                try
                {
                    // Convert.ToDecimal returns the stored decimal, or 0 for null; with td_scont1
                    // = 12.5 this gives 12.5, and on a new object it gives the constructor's 0.
                    return Convert.ToDecimal(_td_scont1);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_scont2' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_scont2
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_scont2);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_scopag' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_scopag
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_scopag);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_bolli' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_bolli
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_bolli);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_speinc' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_speinc
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_speinc);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_speacc' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_speacc
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_speacc);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_speaccv' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_speaccv
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_speaccv);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_valuta' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_valuta
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_td_valuta);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_cambio' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_cambio
        {
            get
            {
                try
                {
                    // The constructor already stores 0 in td_cambio, so this property differs from
                    // td_cambio only after a caller assigns null, when td_cambio is null and this
                    // returns 0.
                    return Convert.ToDecimal(_td_cambio);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_datevas' oppure 1900-01-01 in caso di errore
        /// </summary>
        public DateTime NN_td_datevas
        {
            get
            {
                try
                {
                    // td_datevas has no constructor default, so on a new object this returns
                    // DateTime.MinValue until a date is assigned or read from the table.
                    return Convert.ToDateTime(_td_datevas);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_datconf' oppure 1900-01-01 in caso di errore
        /// </summary>
        public DateTime NN_td_datconf
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_td_datconf);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_datrila' oppure 1900-01-01 in caso di errore
        /// </summary>
        public DateTime NN_td_datrila
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(_td_datrila);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_conto' oppure zero in caso di errore
        /// </summary>
        public int NN_td_conto
        {
            get
            {
                try
                {
                    // Since td_conto starts at 0, a 0 here cannot distinguish a stored zero from a
                    // null the caller assigned.
                    return Convert.ToInt32(_td_conto);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_coddest' oppure zero in caso di errore
        /// </summary>
        public int NN_td_coddest
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_coddest);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_coddest2' oppure zero in caso di errore
        /// </summary>
        public int NN_td_coddest2
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_coddest2);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_codese' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_codese
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_td_codese);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_codagen2' oppure zero in caso di errore
        /// </summary>
        public Int16 NN_td_codagen2
        {
            get
            {
                try
                {
                    return Convert.ToInt16(_td_codagen2);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_abbuono' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_abbuono
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_abbuono);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_totomag' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_totomag
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_totomag);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_totdoc' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_totdoc
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_totdoc);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_totdocv' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_totdocv
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_totdocv);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_totmerce' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_totmerce
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_totmerce);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_totmercev' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_totmercev
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_totmercev);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_totlordo' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_totlordo
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_totlordo);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_totlordov' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_totlordov
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_totlordov);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_abi' oppure zero in caso di errore
        /// </summary>
        public int NN_td_abi
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_abi);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_cab' oppure zero in caso di errore
        /// </summary>
        public int NN_td_cab
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_cab);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_ultagg' oppure 1900-01-01 in caso di errore
        /// </summary>
        public DateTime NN_td_ultagg
        {
            get
            {
                try
                {
                    // td_ultagg starts at 1 January 1900, so a new object reports that date here,
                    // whereas a null assigned later reports DateTime.MinValue.
                    return Convert.ToDateTime(_td_ultagg);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_bolliv' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_bolliv
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_bolliv);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_speincv' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_speincv
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_speincv);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_abbuonov' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_abbuonov
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_abbuonov);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_totomagv' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_totomagv
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_totomagv);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_ccambiati' oppure zero in caso di errore
        /// </summary>
        public int NN_td_ccambiati
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_ccambiati);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_speimb' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_speimb
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_speimb);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_speimbv' oppure zero in caso di errore
        /// </summary>
        public decimal NN_td_speimbv
        {
            get
            {
                try
                {
                    return Convert.ToDecimal(_td_speimbv);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_codcrac' oppure zero in caso di errore
        /// </summary>
        public int NN_td_codcrac
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_codcrac);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_codchia' oppure zero in caso di errore
        /// </summary>
        public int NN_td_codchia
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_codchia);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_codattp' oppure zero in caso di errore
        /// </summary>
        public int NN_td_codattp
        {
            get
            {
                try
                {
                    return Convert.ToInt32(_td_codattp);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Ritorna 'td_contfatt' oppure zero in caso di errore
        /// </summary>
        public int NN_td_contfatt
        {
            get
            {
                try
                {
                    // Last of the NN_ accessors; string fields have none, so callers reading text
                    // columns must handle null themselves.
                    return Convert.ToInt32(_td_contfatt);
                }
                catch
                {
                    return 0;
                }
            }
        }


        /// <summary>
        /// Property di ritorno se il record è un nuovo record.
        /// (Attributo solo in memoria di lavoro)
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            // Setting this false on a hand-built object makes Save issue an UPDATE keyed on the
            // six key fields instead of an INSERT; setting it true on a loaded object makes Save
            // issue an INSERT with the same key values.
            set { _IsNew = value; }
        }

        #endregion

        #region Constructors

        /// <summary>
        /// Costruttore base
        /// </summary>
        public testoff ()
        {
            // Marks a hand-built object as not yet in the table; GetByReaderRow reuses this
            // constructor and then sets the flag to false.
            _IsNew = true;

            // Inizializzazione delle property
            this._td_codlead = 0;
            // Numeric columns start at 0 instead of null, so AddParameters sends 0 for them on
            // insert unless the caller clears them; the six key fields and the strings not listed
            // below remain null.
            this._td_codoppo = 0;
            // "01/01/1900" is parsed with the it-IT culture and useUserOverride false, so local
            // user settings cannot change the day-month-year reading; the result is 1 January 1900
            // at midnight.
            this._td_datord = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT", false));
            this._td_opinc = 0;
            this._td_tipobf = 0;
            this._td_consggconf = 0;
            this._td_codpaga = 0;
            this._td_validgg = 0;
            this._td_codagen = 0;
            this._td_listino = 0;
            this._td_scont1 = 0;
            this._td_scont2 = 0;
            this._td_scopag = 0;
            this._td_bolli = 0;
            this._td_speinc = 0;
            this._td_speacc = 0;
            this._td_speaccv = 0;
            this._td_valuta = 0;
            this._td_cambio = 0;
            // Flag columns default to "N", so a new row stores an explicit value for each instead
            // of NULL.
            this._td_scorpo = "N";
            this._td_flevas = "N";
            this._td_flstam = "N";
            this._td_confermato = "N";
            this._td_rilasciato = "N";
            this._td_conto = 0;
            this._td_coddest = 0;
            this._td_coddest2 = 0;
            this._td_codese = 0;
            this._td_codagen2 = 0;
            this._td_flspinc = "N";
            this._td_flboll = "N";
            this._td_abbuono = 0;
            this._td_totomag = 0;
            this._td_totdoc = 0;
            this._td_totdocv = 0;
            this._td_totmerce = 0;
            this._td_totmercev = 0;
            this._td_totlordo = 0;
            this._td_totlordov = 0;
            this._td_abi = 0;
            this._td_cab = 0;
            // td_ultagg receives the same 1900 date as td_datord; td_datcons, td_datevas,
            // td_datconf and td_datrila are left null.
            this._td_ultagg = DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT", false));
            this._td_bolliv = 0;
            this._td_speincv = 0;
            this._td_abbuonov = 0;
            this._td_totomagv = 0;
            this._td_ccambiati = 0;
            this._td_speimb = 0;
            this._td_speimbv = 0;
            // A single space, not an empty string, so String.IsNullOrEmpty in Verifica treats it
            // as present; one character is well within the 20-character limit.
            this._td_opnome = " ";
            this._td_codcfam = " ";
            this._td_codcrac = 0;
            this._td_abband = "N";
            this._td_annull = "N";
            this._td_chiuso = "N";
            this._td_codchia = 0;
            this._td_clidatrasf = "N";
            this._td_codattp = 0;
            this._td_contfatt = 0;
            this._td_opnomeinc = " ";
        }

        #endregion

        #region Metodi di istanza

        #endregion

        #region Metodi statici

        #region Metodi di estrazione di una collection di oggetti

        /// <summary>
        /// Costruisce l'oggetto a partire dalla riga corrente del reader
        /// </summary>
        private static testoff GetByReaderRow(SqlDataReader rd)
        {
            // Starting from the constructor means any column that comes back NULL keeps its
            // constructor default: a NULL td_flevas reads as "N" and a NULL td_totdoc as 0, while
            // a NULL text column without a default stays null.
            testoff obj = new testoff();
            // Each column is looked up by name through Columns; if the result set lacks any of
            // these names, the SqlDataReader indexer throws IndexOutOfRangeException, which
            // GetByDataReader rewraps, so every query fed to it must return every testoff column.
            if (rd[testoff.Columns.codditt] != DBNull.Value) obj.codditt = Convert.ToString(rd[testoff.Columns.codditt]);
            // Assignments go through the public setters, which only store the value;
            // Convert.ToInt32 accepts any numeric type the provider returns and throws
            // OverflowException for values outside the Int32 range.
            if (rd[testoff.Columns.td_codlead] != DBNull.Value) obj.td_codlead = Convert.ToInt32(rd[testoff.Columns.td_codlead]);
            if (rd[testoff.Columns.td_tipork] != DBNull.Value) obj.td_tipork = Convert.ToString(rd[testoff.Columns.td_tipork]);
            if (rd[testoff.Columns.td_anno] != DBNull.Value) obj.td_anno = Convert.ToInt16(rd[testoff.Columns.td_anno]);
            if (rd[testoff.Columns.td_serie] != DBNull.Value) obj.td_serie = Convert.ToString(rd[testoff.Columns.td_serie]);
            if (rd[testoff.Columns.td_numord] != DBNull.Value) obj.td_numord = Convert.ToInt32(rd[testoff.Columns.td_numord]);
            if (rd[testoff.Columns.td_vers] != DBNull.Value) obj.td_vers = Convert.ToInt32(rd[testoff.Columns.td_vers]);
            if (rd[testoff.Columns.td_codoppo] != DBNull.Value) obj.td_codoppo = Convert.ToInt32(rd[testoff.Columns.td_codoppo]);
            // Date columns are taken directly as DateTime values; the _Str twins need no
            // assignment because they read these same fields.
            if (rd[testoff.Columns.td_datord] != DBNull.Value) obj.td_datord = Convert.ToDateTime(rd[testoff.Columns.td_datord]);
            if (rd[testoff.Columns.td_riferim] != DBNull.Value) obj.td_riferim = Convert.ToString(rd[testoff.Columns.td_riferim]);
            if (rd[testoff.Columns.td_ca] != DBNull.Value) obj.td_ca = Convert.ToString(rd[testoff.Columns.td_ca]);
            if (rd[testoff.Columns.td_oggetto] != DBNull.Value) obj.td_oggetto = Convert.ToString(rd[testoff.Columns.td_oggetto]);
            if (rd[testoff.Columns.td_opinc] != DBNull.Value) obj.td_opinc = Convert.ToInt32(rd[testoff.Columns.td_opinc]);
            if (rd[testoff.Columns.td_tipobf] != DBNull.Value) obj.td_tipobf = Convert.ToInt16(rd[testoff.Columns.td_tipobf]);
            if (rd[testoff.Columns.td_datcons] != DBNull.Value) obj.td_datcons = Convert.ToDateTime(rd[testoff.Columns.td_datcons]);
            if (rd[testoff.Columns.td_consggconf] != DBNull.Value) obj.td_consggconf = Convert.ToInt16(rd[testoff.Columns.td_consggconf]);
            if (rd[testoff.Columns.td_desconsx] != DBNull.Value) obj.td_desconsx = Convert.ToString(rd[testoff.Columns.td_desconsx]);
            if (rd[testoff.Columns.td_codpaga] != DBNull.Value) obj.td_codpaga = Convert.ToInt16(rd[testoff.Columns.td_codpaga]);
            if (rd[testoff.Columns.td_despagax] != DBNull.Value) obj.td_despagax = Convert.ToString(rd[testoff.Columns.td_despagax]);
            if (rd[testoff.Columns.td_validgg] != DBNull.Value) obj.td_validgg = Convert.ToInt16(rd[testoff.Columns.td_validgg]);
            if (rd[testoff.Columns.td_modfatt] != DBNull.Value) obj.td_modfatt = Convert.ToString(rd[testoff.Columns.td_modfatt]);
            if (rd[testoff.Columns.td_modresa] != DBNull.Value) obj.td_modresa = Convert.ToString(rd[testoff.Columns.td_modresa]);
            if (rd[testoff.Columns.td_modsped] != DBNull.Value) obj.td_modsped = Convert.ToString(rd[testoff.Columns.td_modsped]);
            if (rd[testoff.Columns.td_modinst] != DBNull.Value) obj.td_modinst = Convert.ToString(rd[testoff.Columns.td_modinst]);
            if (rd[testoff.Columns.td_modalt1] != DBNull.Value) obj.td_modalt1 = Convert.ToString(rd[testoff.Columns.td_modalt1]);
            if (rd[testoff.Columns.td_modalt2] != DBNull.Value) obj.td_modalt2 = Convert.ToString(rd[testoff.Columns.td_modalt2]);
            if (rd[testoff.Columns.td_codagen] != DBNull.Value) obj.td_codagen = Convert.ToInt16(rd[testoff.Columns.td_codagen]);
            if (rd[testoff.Columns.td_listino] != DBNull.Value) obj.td_listino = Convert.ToInt16(rd[testoff.Columns.td_listino]);
            // Every decimal? field is filled through Convert.ToDecimal, whatever numeric type the
            // reader returns for the column.
            if (rd[testoff.Columns.td_scont1] != DBNull.Value) obj.td_scont1 = Convert.ToDecimal(rd[testoff.Columns.td_scont1]);
            if (rd[testoff.Columns.td_scont2] != DBNull.Value) obj.td_scont2 = Convert.ToDecimal(rd[testoff.Columns.td_scont2]);
            if (rd[testoff.Columns.td_scopag] != DBNull.Value) obj.td_scopag = Convert.ToDecimal(rd[testoff.Columns.td_scopag]);
            if (rd[testoff.Columns.td_bolli] != DBNull.Value) obj.td_bolli = Convert.ToDecimal(rd[testoff.Columns.td_bolli]);
            if (rd[testoff.Columns.td_speinc] != DBNull.Value) obj.td_speinc = Convert.ToDecimal(rd[testoff.Columns.td_speinc]);
            if (rd[testoff.Columns.td_speacc] != DBNull.Value) obj.td_speacc = Convert.ToDecimal(rd[testoff.Columns.td_speacc]);
            if (rd[testoff.Columns.td_speaccv] != DBNull.Value) obj.td_speaccv = Convert.ToDecimal(rd[testoff.Columns.td_speaccv]);
            if (rd[testoff.Columns.td_valuta] != DBNull.Value) obj.td_valuta = Convert.ToInt16(rd[testoff.Columns.td_valuta]);
            if (rd[testoff.Columns.td_cambio] != DBNull.Value) obj.td_cambio = Convert.ToDecimal(rd[testoff.Columns.td_cambio]);
            if (rd[testoff.Columns.td_scorpo] != DBNull.Value) obj.td_scorpo = Convert.ToString(rd[testoff.Columns.td_scorpo]);
            // Text columns arrive through Convert.ToString with no trimming, so padded values keep
            // their spaces.
            if (rd[testoff.Columns.td_note] != DBNull.Value) obj.td_note = Convert.ToString(rd[testoff.Columns.td_note]);
            if (rd[testoff.Columns.td_flevas] != DBNull.Value) obj.td_flevas = Convert.ToString(rd[testoff.Columns.td_flevas]);
            if (rd[testoff.Columns.td_flstam] != DBNull.Value) obj.td_flstam = Convert.ToString(rd[testoff.Columns.td_flstam]);
            if (rd[testoff.Columns.td_confermato] != DBNull.Value) obj.td_confermato = Convert.ToString(rd[testoff.Columns.td_confermato]);
            if (rd[testoff.Columns.td_rilasciato] != DBNull.Value) obj.td_rilasciato = Convert.ToString(rd[testoff.Columns.td_rilasciato]);
            if (rd[testoff.Columns.td_opevas] != DBNull.Value) obj.td_opevas = Convert.ToString(rd[testoff.Columns.td_opevas]);
            if (rd[testoff.Columns.td_datevas] != DBNull.Value) obj.td_datevas = Convert.ToDateTime(rd[testoff.Columns.td_datevas]);
            if (rd[testoff.Columns.td_datconf] != DBNull.Value) obj.td_datconf = Convert.ToDateTime(rd[testoff.Columns.td_datconf]);
            if (rd[testoff.Columns.td_oprila] != DBNull.Value) obj.td_oprila = Convert.ToString(rd[testoff.Columns.td_oprila]);
            if (rd[testoff.Columns.td_datrila] != DBNull.Value) obj.td_datrila = Convert.ToDateTime(rd[testoff.Columns.td_datrila]);
            if (rd[testoff.Columns.td_porto] != DBNull.Value) obj.td_porto = Convert.ToString(rd[testoff.Columns.td_porto]);
            if (rd[testoff.Columns.td_conto] != DBNull.Value) obj.td_conto = Convert.ToInt32(rd[testoff.Columns.td_conto]);
            if (rd[testoff.Columns.td_coddest] != DBNull.Value) obj.td_coddest = Convert.ToInt32(rd[testoff.Columns.td_coddest]);
            if (rd[testoff.Columns.td_coddest2] != DBNull.Value) obj.td_coddest2 = Convert.ToInt32(rd[testoff.Columns.td_coddest2]);
            if (rd[testoff.Columns.td_codese] != DBNull.Value) obj.td_codese = Convert.ToInt16(rd[testoff.Columns.td_codese]);
            if (rd[testoff.Columns.td_codagen2] != DBNull.Value) obj.td_codagen2 = Convert.ToInt16(rd[testoff.Columns.td_codagen2]);
            if (rd[testoff.Columns.td_flspinc] != DBNull.Value) obj.td_flspinc = Convert.ToString(rd[testoff.Columns.td_flspinc]);
            if (rd[testoff.Columns.td_flboll] != DBNull.Value) obj.td_flboll = Convert.ToString(rd[testoff.Columns.td_flboll]);
            if (rd[testoff.Columns.td_abbuono] != DBNull.Value) obj.td_abbuono = Convert.ToDecimal(rd[testoff.Columns.td_abbuono]);
            if (rd[testoff.Columns.td_totomag] != DBNull.Value) obj.td_totomag = Convert.ToDecimal(rd[testoff.Columns.td_totomag]);
            if (rd[testoff.Columns.td_totdoc] != DBNull.Value) obj.td_totdoc = Convert.ToDecimal(rd[testoff.Columns.td_totdoc]);
            if (rd[testoff.Columns.td_totdocv] != DBNull.Value) obj.td_totdocv = Convert.ToDecimal(rd[testoff.Columns.td_totdocv]);
            if (rd[testoff.Columns.td_totmerce] != DBNull.Value) obj.td_totmerce = Convert.ToDecimal(rd[testoff.Columns.td_totmerce]);
            if (rd[testoff.Columns.td_totmercev] != DBNull.Value) obj.td_totmercev = Convert.ToDecimal(rd[testoff.Columns.td_totmercev]);
            if (rd[testoff.Columns.td_totlordo] != DBNull.Value) obj.td_totlordo = Convert.ToDecimal(rd[testoff.Columns.td_totlordo]);
            if (rd[testoff.Columns.td_totlordov] != DBNull.Value) obj.td_totlordov = Convert.ToDecimal(rd[testoff.Columns.td_totlordov]);
            if (rd[testoff.Columns.td_abi] != DBNull.Value) obj.td_abi = Convert.ToInt32(rd[testoff.Columns.td_abi]);
            if (rd[testoff.Columns.td_cab] != DBNull.Value) obj.td_cab = Convert.ToInt32(rd[testoff.Columns.td_cab]);
            if (rd[testoff.Columns.td_banc1] != DBNull.Value) obj.td_banc1 = Convert.ToString(rd[testoff.Columns.td_banc1]);
            if (rd[testoff.Columns.td_banc2] != DBNull.Value) obj.td_banc2 = Convert.ToString(rd[testoff.Columns.td_banc2]);
            if (rd[testoff.Columns.td_ultagg] != DBNull.Value) obj.td_ultagg = Convert.ToDateTime(rd[testoff.Columns.td_ultagg]);
            if (rd[testoff.Columns.td_bolliv] != DBNull.Value) obj.td_bolliv = Convert.ToDecimal(rd[testoff.Columns.td_bolliv]);
            if (rd[testoff.Columns.td_speincv] != DBNull.Value) obj.td_speincv = Convert.ToDecimal(rd[testoff.Columns.td_speincv]);
            if (rd[testoff.Columns.td_abbuonov] != DBNull.Value) obj.td_abbuonov = Convert.ToDecimal(rd[testoff.Columns.td_abbuonov]);
            if (rd[testoff.Columns.td_totomagv] != DBNull.Value) obj.td_totomagv = Convert.ToDecimal(rd[testoff.Columns.td_totomagv]);
            if (rd[testoff.Columns.td_ccambiati] != DBNull.Value) obj.td_ccambiati = Convert.ToInt32(rd[testoff.Columns.td_ccambiati]);
            if (rd[testoff.Columns.td_speimb] != DBNull.Value) obj.td_speimb = Convert.ToDecimal(rd[testoff.Columns.td_speimb]);
            if (rd[testoff.Columns.td_speimbv] != DBNull.Value) obj.td_speimbv = Convert.ToDecimal(rd[testoff.Columns.td_speimbv]);
            // td_opnome replaces the constructor's single space only when the column is not NULL.
            if (rd[testoff.Columns.td_opnome] != DBNull.Value) obj.td_opnome = Convert.ToString(rd[testoff.Columns.td_opnome]);
            if (rd[testoff.Columns.td_codcfam] != DBNull.Value) obj.td_codcfam = Convert.ToString(rd[testoff.Columns.td_codcfam]);
            if (rd[testoff.Columns.td_pathfile1] != DBNull.Value) obj.td_pathfile1 = Convert.ToString(rd[testoff.Columns.td_pathfile1]);
            if (rd[testoff.Columns.td_pathfile2] != DBNull.Value) obj.td_pathfile2 = Convert.ToString(rd[testoff.Columns.td_pathfile2]);
            if (rd[testoff.Columns.td_pathfilefin] != DBNull.Value) obj.td_pathfilefin = Convert.ToString(rd[testoff.Columns.td_pathfilefin]);
            if (rd[testoff.Columns.td_codcrac] != DBNull.Value) obj.td_codcrac = Convert.ToInt32(rd[testoff.Columns.td_codcrac]);
            if (rd[testoff.Columns.td_abband] != DBNull.Value) obj.td_abband = Convert.ToString(rd[testoff.Columns.td_abband]);
            if (rd[testoff.Columns.td_annull] != DBNull.Value) obj.td_annull = Convert.ToString(rd[testoff.Columns.td_annull]);
            if (rd[testoff.Columns.td_chiuso] != DBNull.Value) obj.td_chiuso = Convert.ToString(rd[testoff.Columns.td_chiuso]);
            if (rd[testoff.Columns.td_codchia] != DBNull.Value) obj.td_codchia = Convert.ToInt32(rd[testoff.Columns.td_codchia]);
            if (rd[testoff.Columns.td_clidatrasf] != DBNull.Value) obj.td_clidatrasf = Convert.ToString(rd[testoff.Columns.td_clidatrasf]);
            if (rd[testoff.Columns.td_codattp] != DBNull.Value) obj.td_codattp = Convert.ToInt32(rd[testoff.Columns.td_codattp]);
            if (rd[testoff.Columns.td_contfatt] != DBNull.Value) obj.td_contfatt = Convert.ToInt32(rd[testoff.Columns.td_contfatt]);
            if (rd[testoff.Columns.td_opnomeinc] != DBNull.Value) obj.td_opnomeinc = Convert.ToString(rd[testoff.Columns.td_opnomeinc]);
            // Set after all fields are filled, so Save on a loaded object issues an UPDATE keyed
            // on the values just read.
            obj.IsNew = false;
            return obj;
        }

        /// <summary>
        /// Verifica che la clausola order by contenga solo nomi di campo e direzioni di ordinamento
        /// </summary>
        private static string ValidaOrdinamento(string ColsOrder)
        {
            // Null or empty input skips the regex and is returned as it is; any other text must
            // match TnetSql.ORDINAMENTO_COLONNE, compared case-insensitively, or an
            // ArgumentException for ColsOrder is thrown before any SQL is built.
            if (!String.IsNullOrEmpty(ColsOrder) && !System.Text.RegularExpressions.Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE, System.Text.RegularExpressions.RegexOptions.IgnoreCase))
                throw new ArgumentException("Clausola order by non valida", "ColsOrder");
            // The text is returned unchanged, and the _Ord methods concatenate it straight into
            // the ORDER BY clause, so this check is the only filter between the caller's string
            // and the SQL text.
            return ColsOrder;
        }

        /// <summary>
        /// Metodo che esegue un GetByDataReader e ritorna una collection dell object
        /// </summary>
        public static testoff_Collection GetAllCollection()
        {
            // Fetches every row through GetByDataReader; with no WHERE or ORDER BY, the row order
            // is whatever SQL Server returns.
            return GetByDataReader(new SqlCommand("SELECT * FROM testoff "));
        }

        /// <summary>
        /// Metodo che esegue un GetByDataReader e ritorna una collection dell object
        /// </summary>
        /// <param name="ColsOrder">Campi per la clausola order by (ad es. campo [ASC | DESC])</param>
        public static testoff_Collection GetAllCollection_Ord(string ColsOrder)
        {
            // Example: ColsOrder "td_anno DESC, td_numord" produces SELECT * FROM testoff ORDER BY
            // td_anno DESC, td_numord, provided the pattern accepts that text.
            return GetByDataReader(new SqlCommand("SELECT * FROM testoff ORDER BY " + ValidaOrdinamento(ColsOrder) + " "));
        }

        /// <summary>
        /// Metodo che esegue la query e ritorna un DataTable
        /// </summary>
        public static DataTable GetAllDatatable()
        {
            // Returns a DataTable from TnetSql.ExecuteReader instead of objects; rows do not pass
            // through GetByReaderRow, so constructor defaults, IsNew and the NN_ accessors do not
            // apply to them.
            return TnetSql.ExecuteReader("SELECT * FROM testoff");
        }

        /// <summary>
        /// Metodo che esegue la query e ritorna un DataTable
        /// </summary>
        /// <param name="ColsOrder">Campi per la clausola order by (ad es. campo [ASC | DESC])</param>
        public static DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            // Same ordering check as GetAllCollection_Ord, but the result is the DataTable rather
            // than a collection.
            return TnetSql.ExecuteReader("SELECT * FROM testoff ORDER BY " + ValidaOrdinamento(ColsOrder) + " ");
        }

        /// <summary>
        /// Metodo estremamente plastico che consente di recuperare una lista di oggetti attraverso un sqlDataReader.
        /// E' il metodo principe per l'estrazione di oggetti.
        /// </summary>
        public static testoff_Collection GetByDataReader(SqlCommand cmd)
        {
            // On any error this collection is dropped, because the exception propagates instead of
            // returning partial results.
            testoff_Collection table = new testoff_Collection();
            // Each call opens its own connection from TnetSql.ConnectionString; nothing is shared
            // between calls.
            SqlConnection cn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;

            // Overwrites any connection already on cmd, so after return the caller's command
            // points at a connection that has been closed and disposed.
            cmd.Connection = cn;
            // Opened before the try block, so a failure to open surfaces as the original exception
            // rather than the rewrapped form built below.
            cn.Open();
            // Tracks whether the paging total has been looked for; only the first row is
            // inspected.
            bool primaRiga = true;
            try
            {
                rd = cmd.ExecuteReader();
                // Read advances row by row through the first result set only; NextResult is never
                // called, so any further result sets are ignored.
                while (rd.Read())
                {
                    if(primaRiga == true)
                    {
                        primaRiga = false;
                        // Reads an optional totaleRigheQuery column that a query may include; the
                        // cast needs the boxed value to be exactly int. A missing column, a DBNull
                        // or a bigint value all throw and are swallowed, leaving
                        // TotaleRighePerPaginazione at its initial value. Example: a first row
                        // carrying 250 sets it to 250.
                        try{table.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];}
                        catch {}
                    }
                    // Every row, the first included, becomes an object; GetByReaderRow never reads
                    // the paging column.
                    table.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlex)
            {
                // A SqlException is rewrapped in a plain Exception with the same message and the
                // original as InnerException, so callers catching SqlException directly will not
                // see it from here.
                throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
                // Any other failure, such as a missing column in GetByReaderRow or a conversion
                // overflow, is rewrapped the same way.
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // The reader is closed before the connection; the null check covers ExecuteReader
                // throwing before rd is assigned.
                if(rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();						
            }
            // An empty result yields an empty collection, never null.
            return table;
        }

        /// <summary>
        /// Estrazione record in base alla chiave primaria
        /// </summary>
        public static testoff GetByPk(object par_codditt, object par_td_tipork, object par_td_anno, object par_td_serie, object par_td_numord, object par_td_vers)
        {
            // Builds the key filter through testoff_Query, registering one condition per key
            // column with AddWhereUguale; the arguments are objects, so the caller supplies values
            // of the right type for each column.
            testoff_Query qry = new testoff_Query();
            qry.AddWhereUguale(testoff.Columns.codditt, par_codditt);
            qry.AddWhereUguale(testoff.Columns.td_tipork, par_td_tipork);
            qry.AddWhereUguale(testoff.Columns.td_anno, par_td_anno);
            qry.AddWhereUguale(testoff.Columns.td_serie, par_td_serie);
            qry.AddWhereUguale(testoff.Columns.td_numord, par_td_numord);
            qry.AddWhereUguale(testoff.Columns.td_vers, par_td_vers);
            // Runs on the default database; the overload taking idDb differs only in this call.
            testoff_Collection coll = qry.GetCollection();
            // Returns the first row found, or null when none match; any further matches are
            // ignored.
            if(coll.Count > 0)
                return coll[0];
            else
                return null;
        }

        #endregion

        #region Metodi di compilazione parametri sql

        /// <summary>
        /// Metodo per la valorizzazione dei parametri del command per l'aggiornamento dei dati
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            // Adds one parameter per mapped column, named @ plus the column name and given an
            // explicit SqlDbType; GetInsertCommand and GetUpdateCommand both reference these
            // names, while GetDeleteCommand builds its own six.
            SqlParameter par;
			
			// Strings are tested for null and value types for HasValue, and either way a missing
			// value becomes DBNull.Value; the cast to object gives both branches of the
			// conditional one type.
			par		= new SqlParameter("@codditt", _codditt == null ? DBNull.Value : (object)_codditt);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codlead", !_td_codlead.HasValue ? DBNull.Value : (object)_td_codlead);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_tipork", _td_tipork == null ? DBNull.Value : (object)_td_tipork);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_anno", !_td_anno.HasValue ? DBNull.Value : (object)_td_anno);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_serie", _td_serie == null ? DBNull.Value : (object)_td_serie);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_numord", !_td_numord.HasValue ? DBNull.Value : (object)_td_numord);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_vers", !_td_vers.HasValue ? DBNull.Value : (object)_td_vers);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codoppo", !_td_codoppo.HasValue ? DBNull.Value : (object)_td_codoppo);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_datord", !_td_datord.HasValue ? DBNull.Value : (object)_td_datord);
			par.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_riferim", _td_riferim == null ? DBNull.Value : (object)_td_riferim);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_ca", _td_ca == null ? DBNull.Value : (object)_td_ca);
			// Long text columns such as td_ca go out as SqlDbType.Text, short strings as VarChar;
			// the Text ones are exactly the strings Verifica does not length-check.
			par.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_oggetto", _td_oggetto == null ? DBNull.Value : (object)_td_oggetto);
			par.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_opinc", !_td_opinc.HasValue ? DBNull.Value : (object)_td_opinc);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_tipobf", !_td_tipobf.HasValue ? DBNull.Value : (object)_td_tipobf);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_datcons", !_td_datcons.HasValue ? DBNull.Value : (object)_td_datcons);
			par.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_consggconf", !_td_consggconf.HasValue ? DBNull.Value : (object)_td_consggconf);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_desconsx", _td_desconsx == null ? DBNull.Value : (object)_td_desconsx);
			par.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codpaga", !_td_codpaga.HasValue ? DBNull.Value : (object)_td_codpaga);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_despagax", _td_despagax == null ? DBNull.Value : (object)_td_despagax);
			par.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_validgg", !_td_validgg.HasValue ? DBNull.Value : (object)_td_validgg);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_modfatt", _td_modfatt == null ? DBNull.Value : (object)_td_modfatt);
			par.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_modresa", _td_modresa == null ? DBNull.Value : (object)_td_modresa);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_modsped", _td_modsped == null ? DBNull.Value : (object)_td_modsped);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_modinst", _td_modinst == null ? DBNull.Value : (object)_td_modinst);
			par.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_modalt1", _td_modalt1 == null ? DBNull.Value : (object)_td_modalt1);
			par.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_modalt2", _td_modalt2 == null ? DBNull.Value : (object)_td_modalt2);
			par.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codagen", !_td_codagen.HasValue ? DBNull.Value : (object)_td_codagen);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_listino", !_td_listino.HasValue ? DBNull.Value : (object)_td_listino);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_scont1", !_td_scont1.HasValue ? DBNull.Value : (object)_td_scont1);
			// SqlDbType.Float is a double on the server side, so the decimal value is converted to
			// double by the provider when sent.
			par.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_scont2", !_td_scont2.HasValue ? DBNull.Value : (object)_td_scont2);
			par.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_scopag", !_td_scopag.HasValue ? DBNull.Value : (object)_td_scopag);
			par.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_bolli", !_td_bolli.HasValue ? DBNull.Value : (object)_td_bolli);
			// The remaining decimal fields from td_bolli onward use SqlDbType.Decimal; no
			// Precision or Scale is set on these parameters.
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_speinc", !_td_speinc.HasValue ? DBNull.Value : (object)_td_speinc);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_speacc", !_td_speacc.HasValue ? DBNull.Value : (object)_td_speacc);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_speaccv", !_td_speaccv.HasValue ? DBNull.Value : (object)_td_speaccv);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_valuta", !_td_valuta.HasValue ? DBNull.Value : (object)_td_valuta);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_cambio", !_td_cambio.HasValue ? DBNull.Value : (object)_td_cambio);
			par.SqlDbType = SqlDbType.Float;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_scorpo", _td_scorpo == null ? DBNull.Value : (object)_td_scorpo);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_note", _td_note == null ? DBNull.Value : (object)_td_note);
			par.SqlDbType = SqlDbType.Text;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_flevas", _td_flevas == null ? DBNull.Value : (object)_td_flevas);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_flstam", _td_flstam == null ? DBNull.Value : (object)_td_flstam);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_confermato", _td_confermato == null ? DBNull.Value : (object)_td_confermato);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_rilasciato", _td_rilasciato == null ? DBNull.Value : (object)_td_rilasciato);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_opevas", _td_opevas == null ? DBNull.Value : (object)_td_opevas);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_datevas", !_td_datevas.HasValue ? DBNull.Value : (object)_td_datevas);
			par.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_datconf", !_td_datconf.HasValue ? DBNull.Value : (object)_td_datconf);
			par.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_oprila", _td_oprila == null ? DBNull.Value : (object)_td_oprila);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_datrila", !_td_datrila.HasValue ? DBNull.Value : (object)_td_datrila);
			par.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_porto", _td_porto == null ? DBNull.Value : (object)_td_porto);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_conto", !_td_conto.HasValue ? DBNull.Value : (object)_td_conto);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_coddest", !_td_coddest.HasValue ? DBNull.Value : (object)_td_coddest);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_coddest2", !_td_coddest2.HasValue ? DBNull.Value : (object)_td_coddest2);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codese", !_td_codese.HasValue ? DBNull.Value : (object)_td_codese);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codagen2", !_td_codagen2.HasValue ? DBNull.Value : (object)_td_codagen2);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_flspinc", _td_flspinc == null ? DBNull.Value : (object)_td_flspinc);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_flboll", _td_flboll == null ? DBNull.Value : (object)_td_flboll);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_abbuono", !_td_abbuono.HasValue ? DBNull.Value : (object)_td_abbuono);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_totomag", !_td_totomag.HasValue ? DBNull.Value : (object)_td_totomag);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_totdoc", !_td_totdoc.HasValue ? DBNull.Value : (object)_td_totdoc);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_totdocv", !_td_totdocv.HasValue ? DBNull.Value : (object)_td_totdocv);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_totmerce", !_td_totmerce.HasValue ? DBNull.Value : (object)_td_totmerce);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_totmercev", !_td_totmercev.HasValue ? DBNull.Value : (object)_td_totmercev);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_totlordo", !_td_totlordo.HasValue ? DBNull.Value : (object)_td_totlordo);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_totlordov", !_td_totlordov.HasValue ? DBNull.Value : (object)_td_totlordov);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_abi", !_td_abi.HasValue ? DBNull.Value : (object)_td_abi);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_cab", !_td_cab.HasValue ? DBNull.Value : (object)_td_cab);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_banc1", _td_banc1 == null ? DBNull.Value : (object)_td_banc1);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_banc2", _td_banc2 == null ? DBNull.Value : (object)_td_banc2);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_ultagg", !_td_ultagg.HasValue ? DBNull.Value : (object)_td_ultagg);
			par.SqlDbType = SqlDbType.DateTime;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_bolliv", !_td_bolliv.HasValue ? DBNull.Value : (object)_td_bolliv);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_speincv", !_td_speincv.HasValue ? DBNull.Value : (object)_td_speincv);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_abbuonov", !_td_abbuonov.HasValue ? DBNull.Value : (object)_td_abbuonov);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_totomagv", !_td_totomagv.HasValue ? DBNull.Value : (object)_td_totomagv);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_ccambiati", !_td_ccambiati.HasValue ? DBNull.Value : (object)_td_ccambiati);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_speimb", !_td_speimb.HasValue ? DBNull.Value : (object)_td_speimb);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_speimbv", !_td_speimbv.HasValue ? DBNull.Value : (object)_td_speimbv);
			par.SqlDbType = SqlDbType.Decimal;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_opnome", _td_opnome == null ? DBNull.Value : (object)_td_opnome);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codcfam", _td_codcfam == null ? DBNull.Value : (object)_td_codcfam);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_pathfile1", _td_pathfile1 == null ? DBNull.Value : (object)_td_pathfile1);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_pathfile2", _td_pathfile2 == null ? DBNull.Value : (object)_td_pathfile2);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_pathfilefin", _td_pathfilefin == null ? DBNull.Value : (object)_td_pathfilefin);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codcrac", !_td_codcrac.HasValue ? DBNull.Value : (object)_td_codcrac);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_abband", _td_abband == null ? DBNull.Value : (object)_td_abband);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_annull", _td_annull == null ? DBNull.Value : (object)_td_annull);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_chiuso", _td_chiuso == null ? DBNull.Value : (object)_td_chiuso);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codchia", !_td_codchia.HasValue ? DBNull.Value : (object)_td_codchia);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_clidatrasf", _td_clidatrasf == null ? DBNull.Value : (object)_td_clidatrasf);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_codattp", !_td_codattp.HasValue ? DBNull.Value : (object)_td_codattp);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_contfatt", !_td_contfatt.HasValue ? DBNull.Value : (object)_td_contfatt);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			// Last parameter; the names here must stay in step with the column list in
			// GetInsertCommand and the SET list in GetUpdateCommand, which refer to them by name.
			par		= new SqlParameter("@td_opnomeinc", _td_opnomeinc == null ? DBNull.Value : (object)_td_opnomeinc);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
        }

        #endregion

        #region Metodi di manipolazione dati (insert, update, delete, ...)

        /// <summary>
        /// Preparazione del command per l'inserimento dati
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            // Verifica l'integrita' dei valori prima dell'esecuzione del comando
            Verifica();

            // Verifica has already run at this point, so a string that is too long throws before
            // any command exists.
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);

			// The column list and the VALUES list follow the same order and use each parameter
			// from AddParameters once. The command carries no Connection, so it runs through
			// TnetSql.ExecuteNonQuery or through a caller that attaches one.
			cmd.CommandText = "INSERT INTO testoff(codditt, td_codlead, td_tipork, td_anno, td_serie, td_numord, td_vers, td_codoppo, td_datord, td_riferim, td_ca, td_oggetto, td_opinc, td_tipobf, td_datcons, td_consggconf, td_desconsx, td_codpaga, td_despagax, td_validgg, td_modfatt, td_modresa, td_modsped, td_modinst, td_modalt1, td_modalt2, td_codagen, td_listino, td_scont1, td_scont2, td_scopag, td_bolli, td_speinc, td_speacc, td_speaccv, td_valuta, td_cambio, td_scorpo, td_note, td_flevas, td_flstam, td_confermato, td_rilasciato, td_opevas, td_datevas, td_datconf, td_oprila, td_datrila, td_porto, td_conto, td_coddest, td_coddest2, td_codese, td_codagen2, td_flspinc, td_flboll, td_abbuono, td_totomag, td_totdoc, td_totdocv, td_totmerce, td_totmercev, td_totlordo, td_totlordov, td_abi, td_cab, td_banc1, td_banc2, td_ultagg, td_bolliv, td_speincv, td_abbuonov, td_totomagv, td_ccambiati, td_speimb, td_speimbv, td_opnome, td_codcfam, td_pathfile1, td_pathfile2, td_pathfilefin, td_codcrac, td_abband, td_annull, td_chiuso, td_codchia, td_clidatrasf, td_codattp, td_contfatt, td_opnomeinc) VALUES (@codditt, @td_codlead, @td_tipork, @td_anno, @td_serie, @td_numord, @td_vers, @td_codoppo, @td_datord, @td_riferim, @td_ca, @td_oggetto, @td_opinc, @td_tipobf, @td_datcons, @td_consggconf, @td_desconsx, @td_codpaga, @td_despagax, @td_validgg, @td_modfatt, @td_modresa, @td_modsped, @td_modinst, @td_modalt1, @td_modalt2, @td_codagen, @td_listino, @td_scont1, @td_scont2, @td_scopag, @td_bolli, @td_speinc, @td_speacc, @td_speaccv, @td_valuta, @td_cambio, @td_scorpo, @td_note, @td_flevas, @td_flstam, @td_confermato, @td_rilasciato, @td_opevas, @td_datevas, @td_datconf, @td_oprila, @td_datrila, @td_porto, @td_conto, @td_coddest, @td_coddest2, @td_codese, @td_codagen2, @td_flspinc, @td_flboll, @td_abbuono, @td_totomag, @td_totdoc, @td_totdocv, @td_totmerce, @td_totmercev, @td_totlordo, @td_totlordov, @td_abi, @td_cab, @td_banc1, @td_banc2, @td_ultagg, @td_bolliv, @td_speincv, @td_abbuonov, @td_totomagv, @td_ccambiati, @td_speimb, @td_speimbv, @td_opnome, @td_codcfam, @td_pathfile1, @td_pathfile2, @td_pathfilefin, @td_codcrac, @td_abband, @td_annull, @td_chiuso, @td_codchia, @td_clidatrasf, @td_codattp, @td_contfatt, @td_opnomeinc)";
            return cmd;
        }


        /// <summary>
        /// Inserimento dati
        /// </summary>
        public int Insert()
        {
            // Returns whatever TnetSql.ExecuteNonQuery reports; IsNew is left unchanged, so the
            // object still reports itself as new afterwards.
            return TnetSql.ExecuteNonQuery(GetInsertCommand());            
        }

        /// <summary>
        /// Preparazione del command per l'aggiornamento dati
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            // Verifica l'integrita' dei valori prima dell'esecuzione del comando
            Verifica();

            // AddParameters supplies every parameter, including the six key values that only the
            // WHERE clause uses.
            SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);

			// The key columns appear only in WHERE, never in SET. Changing a key property before
			// Update makes the WHERE clause match the new key and leaves the row originally read
			// untouched; a key that matches nothing changes no row.
			cmd.CommandText = "UPDATE testoff SET td_codlead = @td_codlead,td_codoppo = @td_codoppo,td_datord = @td_datord,td_riferim = @td_riferim,td_ca = @td_ca,td_oggetto = @td_oggetto,td_opinc = @td_opinc,td_tipobf = @td_tipobf,td_datcons = @td_datcons,td_consggconf = @td_consggconf,td_desconsx = @td_desconsx,td_codpaga = @td_codpaga,td_despagax = @td_despagax,td_validgg = @td_validgg,td_modfatt = @td_modfatt,td_modresa = @td_modresa,td_modsped = @td_modsped,td_modinst = @td_modinst,td_modalt1 = @td_modalt1,td_modalt2 = @td_modalt2,td_codagen = @td_codagen,td_listino = @td_listino,td_scont1 = @td_scont1,td_scont2 = @td_scont2,td_scopag = @td_scopag,td_bolli = @td_bolli,td_speinc = @td_speinc,td_speacc = @td_speacc,td_speaccv = @td_speaccv,td_valuta = @td_valuta,td_cambio = @td_cambio,td_scorpo = @td_scorpo,td_note = @td_note,td_flevas = @td_flevas,td_flstam = @td_flstam,td_confermato = @td_confermato,td_rilasciato = @td_rilasciato,td_opevas = @td_opevas,td_datevas = @td_datevas,td_datconf = @td_datconf,td_oprila = @td_oprila,td_datrila = @td_datrila,td_porto = @td_porto,td_conto = @td_conto,td_coddest = @td_coddest,td_coddest2 = @td_coddest2,td_codese = @td_codese,td_codagen2 = @td_codagen2,td_flspinc = @td_flspinc,td_flboll = @td_flboll,td_abbuono = @td_abbuono,td_totomag = @td_totomag,td_totdoc = @td_totdoc,td_totdocv = @td_totdocv,td_totmerce = @td_totmerce,td_totmercev = @td_totmercev,td_totlordo = @td_totlordo,td_totlordov = @td_totlordov,td_abi = @td_abi,td_cab = @td_cab,td_banc1 = @td_banc1,td_banc2 = @td_banc2,td_ultagg = @td_ultagg,td_bolliv = @td_bolliv,td_speincv = @td_speincv,td_abbuonov = @td_abbuonov,td_totomagv = @td_totomagv,td_ccambiati = @td_ccambiati,td_speimb = @td_speimb,td_speimbv = @td_speimbv,td_opnome = @td_opnome,td_codcfam = @td_codcfam,td_pathfile1 = @td_pathfile1,td_pathfile2 = @td_pathfile2,td_pathfilefin = @td_pathfilefin,td_codcrac = @td_codcrac,td_abband = @td_abband,td_annull = @td_annull,td_chiuso = @td_chiuso,td_codchia = @td_codchia,td_clidatrasf = @td_clidatrasf,td_codattp = @td_codattp,td_contfatt = @td_contfatt,td_opnomeinc = @td_opnomeinc WHERE codditt = @codditt AND td_tipork = @td_tipork AND td_anno = @td_anno AND td_serie = @td_serie AND td_numord = @td_numord AND td_vers = @td_vers";
            return cmd;
        }

        /// <summary>
        /// Aggiornamento dati
        /// </summary>
        public int Update()
        {
            // Verifica runs inside GetUpdateCommand before anything is executed.
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Preparazione del command per la rimozione dati
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            // Builds only the six key parameters and does not call Verifica, so key strings are
            // sent exactly as held, whatever their length.
            SqlCommand cmd = new SqlCommand();
			
			SqlParameter par;
			// Same null-to-DBNull rule as AddParameters; with SQL Server's default ANSI_NULLS
			// behaviour, a NULL compared with = is never true, so a null key part matches no row.
			par		= new SqlParameter("@codditt", _codditt == null ? DBNull.Value : (object)_codditt);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_tipork", _td_tipork == null ? DBNull.Value : (object)_td_tipork);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_anno", !_td_anno.HasValue ? DBNull.Value : (object)_td_anno);
			par.SqlDbType = SqlDbType.SmallInt;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_serie", _td_serie == null ? DBNull.Value : (object)_td_serie);
			par.SqlDbType = SqlDbType.VarChar;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_numord", !_td_numord.HasValue ? DBNull.Value : (object)_td_numord);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);
			par		= new SqlParameter("@td_vers", !_td_vers.HasValue ? DBNull.Value : (object)_td_vers);
			par.SqlDbType = SqlDbType.Int;
			cmd.Parameters.Add(par);

            // T-SQL accepts DELETE without FROM; the WHERE clause covers the full six-column key,
            // so only rows carrying that exact key are removed.
            cmd.CommandText = "DELETE testoff WHERE codditt = @codditt AND td_tipork = @td_tipork AND td_anno = @td_anno AND td_serie = @td_serie AND td_numord = @td_numord AND td_vers = @td_vers";
            return cmd;
        }

        /// <summary>
        /// Rimozione dati
        /// </summary>
        public int Delete()
        {
            // Returns TnetSql.ExecuteNonQuery's result; the object keeps its field values and its
            // IsNew state after the delete.
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
            
        }
        /// <summary>
        /// Salva l'oggetto
        /// </summary>
        public void Save()
        {
            // The command is chosen from IsNew alone, and the returned count is discarded. Save
            // does not clear IsNew after an insert, so calling it twice on a new object issues two
            // INSERTs unless IsNew is set to false in between.
            if (IsNew)
                Insert();
            else
                Update();
        }
        /// <summary>
        /// Preparazione del command per il salvataggio dei dati (insert/update)
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            // Builds the command Save would run without executing it, leaving the connection and
            // execution to the caller; Verifica still runs while it is built.
            if (IsNew)
                return GetInsertCommand();
            else
                return GetUpdateCommand();
        }

        /// <summary>
        /// Metodo di verifica della validita' dei valori
        /// </summary>
        private void Verifica()
        {
			// Each check skips null and empty strings, so only text longer than the limit fails; a
			// 13-character codditt, for example, throws a plain Exception naming the field. The
			// checks run in declaration order and stop at the first failure.
			if (!String.IsNullOrEmpty(this._codditt) && this._codditt.Length > 12) throw new Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_tipork) && this._td_tipork.Length > 1) throw new Exception("Campo td_tipork: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_serie) && this._td_serie.Length > 1) throw new Exception("Campo td_serie: la lunghezza eccede i 1 caratteri consentiti");
			// The 255 limit applies to td_riferim, td_modresa, td_modsped and the three path
			// fields; every limit here matches GetLength, and both must change together if a
			// column size changes.
			if (!String.IsNullOrEmpty(this._td_riferim) && this._td_riferim.Length > 255) throw new Exception("Campo td_riferim: la lunghezza eccede i 255 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_modresa) && this._td_modresa.Length > 255) throw new Exception("Campo td_modresa: la lunghezza eccede i 255 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_modsped) && this._td_modsped.Length > 255) throw new Exception("Campo td_modsped: la lunghezza eccede i 255 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_scorpo) && this._td_scorpo.Length > 1) throw new Exception("Campo td_scorpo: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_flevas) && this._td_flevas.Length > 1) throw new Exception("Campo td_flevas: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_flstam) && this._td_flstam.Length > 1) throw new Exception("Campo td_flstam: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_confermato) && this._td_confermato.Length > 1) throw new Exception("Campo td_confermato: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_rilasciato) && this._td_rilasciato.Length > 1) throw new Exception("Campo td_rilasciato: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_opevas) && this._td_opevas.Length > 20) throw new Exception("Campo td_opevas: la lunghezza eccede i 20 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_oprila) && this._td_oprila.Length > 20) throw new Exception("Campo td_oprila: la lunghezza eccede i 20 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_porto) && this._td_porto.Length > 1) throw new Exception("Campo td_porto: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_flspinc) && this._td_flspinc.Length > 1) throw new Exception("Campo td_flspinc: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_flboll) && this._td_flboll.Length > 1) throw new Exception("Campo td_flboll: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_banc1) && this._td_banc1.Length > 35) throw new Exception("Campo td_banc1: la lunghezza eccede i 35 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_banc2) && this._td_banc2.Length > 35) throw new Exception("Campo td_banc2: la lunghezza eccede i 35 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_opnome) && this._td_opnome.Length > 20) throw new Exception("Campo td_opnome: la lunghezza eccede i 20 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_codcfam) && this._td_codcfam.Length > 4) throw new Exception("Campo td_codcfam: la lunghezza eccede i 4 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_pathfile1) && this._td_pathfile1.Length > 255) throw new Exception("Campo td_pathfile1: la lunghezza eccede i 255 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_pathfile2) && this._td_pathfile2.Length > 255) throw new Exception("Campo td_pathfile2: la lunghezza eccede i 255 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_pathfilefin) && this._td_pathfilefin.Length > 255) throw new Exception("Campo td_pathfilefin: la lunghezza eccede i 255 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_abband) && this._td_abband.Length > 1) throw new Exception("Campo td_abband: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_annull) && this._td_annull.Length > 1) throw new Exception("Campo td_annull: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_chiuso) && this._td_chiuso.Length > 1) throw new Exception("Campo td_chiuso: la lunghezza eccede i 1 caratteri consentiti");
			if (!String.IsNullOrEmpty(this._td_clidatrasf) && this._td_clidatrasf.Length > 1) throw new Exception("Campo td_clidatrasf: la lunghezza eccede i 1 caratteri consentiti");
			// Columns sent as Text, such as td_ca and td_note, have no check here, and neither do
			// numeric or date fields.
			if (!String.IsNullOrEmpty(this._td_opnomeinc) && this._td_opnomeinc.Length > 20) throw new Exception("Campo td_opnomeinc: la lunghezza eccede i 20 caratteri consentiti");
        }
	
		/// <summary>
        /// Ritorna la lunghezza prevista per ogni campo
		/// </summary>
        public static int GetLength(string campo)
		{
			// Plain, case-sensitive string comparison: GetLength("codditt") returns 12, but
			// GetLength("CODDITT") falls through to -1.
			if(campo == "codditt") return 12;
			if(campo == "td_tipork") return 1;
			if(campo == "td_serie") return 1;
			if(campo == "td_riferim") return 255;
			if(campo == "td_modresa") return 255;
			if(campo == "td_modsped") return 255;
			if(campo == "td_scorpo") return 1;
			if(campo == "td_flevas") return 1;
			if(campo == "td_flstam") return 1;
			if(campo == "td_confermato") return 1;
			if(campo == "td_rilasciato") return 1;
			if(campo == "td_opevas") return 20;
			if(campo == "td_oprila") return 20;
			if(campo == "td_porto") return 1;
			if(campo == "td_flspinc") return 1;
			if(campo == "td_flboll") return 1;
			if(campo == "td_banc1") return 35;
			if(campo == "td_banc2") return 35;
			if(campo == "td_opnome") return 20;
			if(campo == "td_codcfam") return 4;
			if(campo == "td_pathfile1") return 255;
			if(campo == "td_pathfile2") return 255;
			if(campo == "td_pathfilefin") return 255;
			if(campo == "td_abband") return 1;
			if(campo == "td_annull") return 1;
			if(campo == "td_chiuso") return 1;
			if(campo == "td_clidatrasf") return 1;
			if(campo == "td_opnomeinc") return 20;
			// -1 for any name not listed, which covers numeric, date and Text columns such as
			// td_note as well as unknown names.
			return -1;
		}

        #region Database alternativo

        /// <summary>
        /// Estrazione record in base alla chiave primaria
        /// </summary>
        public static testoff GetByPk(object par_codditt, object par_td_tipork, object par_td_anno, object par_td_serie, object par_td_numord, object par_td_vers, string idDb)
        {
            // Same six-column key filter as the GetByPk overload without idDb.
            testoff_Query qry = new testoff_Query();
            qry.AddWhereUguale(testoff.Columns.codditt, par_codditt);
            qry.AddWhereUguale(testoff.Columns.td_tipork, par_td_tipork);
            qry.AddWhereUguale(testoff.Columns.td_anno, par_td_anno);
            qry.AddWhereUguale(testoff.Columns.td_serie, par_td_serie);
            qry.AddWhereUguale(testoff.Columns.td_numord, par_td_numord);
            qry.AddWhereUguale(testoff.Columns.td_vers, par_td_vers);
            // Passes idDb to GetCollection instead of using the default connection; the first
            // match or null is returned exactly as in the other overload.
            testoff_Collection coll = qry.GetCollection(idDb);
            if(coll.Count > 0)
                return coll[0];
            else
                return null;
        }

        /// <summary>
        /// Metodo estremamente plastico che consente di recuperare una lista di oggetti attraverso un sqlDataReader.
        /// Prende il db da utilizzare come secondo parametro.
        /// E' il metodo principe per l'estrazione di oggetti.
        /// </summary>
        public static testoff_Collection GetByDataReader(SqlCommand cmd, string idDb)
        {
            testoff_Collection table = new testoff_Collection();
            // Identical to the default GetByDataReader except that the connection string comes
            // from TnetSql.GetScringaconnessioneDbAlternativo for the given idDb; what an unknown
            // idDb produces is decided there.
            SqlConnection cn = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));
            SqlDataReader rd = null;

            cmd.Connection = cn;
            cn.Open();
            bool primaRiga = true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if(primaRiga == true)
                    {
                        primaRiga = false;
                        // Same optional totaleRigheQuery handling: read once from the first row,
                        // with any failure swallowed.
                        try{table.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];}
                        catch {}
                    }
                    table.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException sqlex)
            {
                // Errors are rewrapped as in the default overload, keeping the original as
                // InnerException.
                throw new Exception(sqlex.Message, sqlex);
            }
            catch (Exception ex)
            {
                throw new Exception(ex.Message, ex);
            }
            finally
            {
                // Cleanup matches the default overload; afterwards the caller's cmd references
                // this disposed connection.
                if(rd != null && !rd.IsClosed) rd.Close();
                cn.Close();
                cn.Dispose();						
            }
            return table;
        }

        #endregion

        #endregion

        #endregion

        #region Classi innestate        

        /// <summary>
        /// Column-name constants used verbatim as reader keys in GetByReaderRow and as filter
        /// columns in GetByPk, so each value must match the table's column name exactly.
        /// </summary>
        public struct Columns
        {
            public const string codditt = "codditt";
            public const string td_codlead = "td_codlead";
            public const string td_tipork = "td_tipork";
            public const string td_anno = "td_anno";
            public const string td_serie = "td_serie";
            public const string td_numord = "td_numord";
            public const string td_vers = "td_vers";
            public const string td_codoppo = "td_codoppo";
            public const string td_datord = "td_datord";
            public const string td_riferim = "td_riferim";
            public const string td_ca = "td_ca";
            public const string td_oggetto = "td_oggetto";
            public const string td_opinc = "td_opinc";
            public const string td_tipobf = "td_tipobf";
            public const string td_datcons = "td_datcons";
            public const string td_consggconf = "td_consggconf";
            public const string td_desconsx = "td_desconsx";
            public const string td_codpaga = "td_codpaga";
            public const string td_despagax = "td_despagax";
            public const string td_validgg = "td_validgg";
            public const string td_modfatt = "td_modfatt";
            public const string td_modresa = "td_modresa";
            public const string td_modsped = "td_modsped";
            public const string td_modinst = "td_modinst";
            public const string td_modalt1 = "td_modalt1";
            public const string td_modalt2 = "td_modalt2";
            public const string td_codagen = "td_codagen";
            public const string td_listino = "td_listino";
            public const string td_scont1 = "td_scont1";
            public const string td_scont2 = "td_scont2";
            public const string td_scopag = "td_scopag";
            public const string td_bolli = "td_bolli";
            public const string td_speinc = "td_speinc";
            public const string td_speacc = "td_speacc";
            public const string td_speaccv = "td_speaccv";
            public const string td_valuta = "td_valuta";
            public const string td_cambio = "td_cambio";
            public const string td_scorpo = "td_scorpo";
            public const string td_note = "td_note";
            public const string td_flevas = "td_flevas";
            public const string td_flstam = "td_flstam";
            public const string td_confermato = "td_confermato";
            public const string td_rilasciato = "td_rilasciato";
            public const string td_opevas = "td_opevas";
            public const string td_datevas = "td_datevas";
            public const string td_datconf = "td_datconf";
            public const string td_oprila = "td_oprila";
            public const string td_datrila = "td_datrila";
            public const string td_porto = "td_porto";
            public const string td_conto = "td_conto";
            public const string td_coddest = "td_coddest";
            public const string td_coddest2 = "td_coddest2";
            public const string td_codese = "td_codese";
            public const string td_codagen2 = "td_codagen2";
            public const string td_flspinc = "td_flspinc";
            public const string td_flboll = "td_flboll";
            public const string td_abbuono = "td_abbuono";
            public const string td_totomag = "td_totomag";
            public const string td_totdoc = "td_totdoc";
            public const string td_totdocv = "td_totdocv";
            public const string td_totmerce = "td_totmerce";
            public const string td_totmercev = "td_totmercev";
            public const string td_totlordo = "td_totlordo";
            public const string td_totlordov = "td_totlordov";
            public const string td_abi = "td_abi";
            public const string td_cab = "td_cab";
            public const string td_banc1 = "td_banc1";
            public const string td_banc2 = "td_banc2";
            public const string td_ultagg = "td_ultagg";
            public const string td_bolliv = "td_bolliv";
            public const string td_speincv = "td_speincv";
            public const string td_abbuonov = "td_abbuonov";
            public const string td_totomagv = "td_totomagv";
            public const string td_ccambiati = "td_ccambiati";
            public const string td_speimb = "td_speimb";
            public const string td_speimbv = "td_speimbv";
            public const string td_opnome = "td_opnome";
            public const string td_codcfam = "td_codcfam";
            public const string td_pathfile1 = "td_pathfile1";
            public const string td_pathfile2 = "td_pathfile2";
            public const string td_pathfilefin = "td_pathfilefin";
            public const string td_codcrac = "td_codcrac";
            public const string td_abband = "td_abband";
            public const string td_annull = "td_annull";
            public const string td_chiuso = "td_chiuso";
            public const string td_codchia = "td_codchia";
            public const string td_clidatrasf = "td_clidatrasf";
            public const string td_codattp = "td_codattp";
            public const string td_contfatt = "td_contfatt";
            public const string td_opnomeinc = "td_opnomeinc";
        }

        /// <summary>
        /// Contiene il nome delle proprietà *_Str
        /// </summary>
        public struct ColumnsFix
        {
            /// <summary>
            /// Names of the six string date properties; these are property names, not table
            /// columns, and neither GetByReaderRow nor AddParameters uses them.
            /// </summary>
            public const string td_datord_Str = "td_datord_Str";
            public const string td_datcons_Str = "td_datcons_Str";
            public const string td_datevas_Str = "td_datevas_Str";
            public const string td_datconf_Str = "td_datconf_Str";
            public const string td_datrila_Str = "td_datrila_Str";
            public const string td_ultagg_Str = "td_ultagg_Str";
        }
        #endregion
    }

}
