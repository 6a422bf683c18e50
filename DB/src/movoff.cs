/*
 * Maps rows of the movoff table to movoff objects and back through SqlClient. Reads go through
 * GetByDataReader, which opens its own connection, runs a command and turns every row into an
 * object with GetByReaderRow; those objects start with IsNew false. Writes go through the insert
 * and update builders, which run Verifica and then AddParameters to bind every column field, and
 * through the delete builder, which binds only the key; Save picks insert or update from IsNew.
 * Seven fields, codditt through mo_riga, form the key used by GetByPk, Update and Delete. Static
 * helpers at the end query testoff and movoff by document header values and return DataTables.
 */
using System;
using System.Text.RegularExpressions;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    /// <summary>
    /// One instance holds one movoff row: a nullable backing field per column, a plain property per
    /// field, NN_ accessors that give non-null substitutes, and _Str accessors for the three date
    /// columns. The fields are the only state; every static method builds fresh objects or
    /// commands, and the instance methods read the fields when they build parameters. No property
    /// setter checks its value: length limits are enforced only later, by Verifica, when an insert
    /// or update command is built.
    /// </summary>
    public class movoff : EntityGeneric
    {
		#region Fields
		
		/// <summary>
		/// First of the seven key fields (_codditt, _mo_tipork, _mo_anno, _mo_serie, _mo_numord,
		/// _mo_vers, _mo_riga). None of them gets a value from the constructor, so a new object
		/// must have all seven set before Insert, Update or Delete. Update and Delete compare each
		/// key column with "=", and under the default ANSI null handling a comparison with NULL is
		/// never true, so a null key field makes those statements match no row.
		/// </summary>
		private string _codditt;

		private string _mo_tipork;

		private Nullable<Int16> _mo_anno;

		private string _mo_serie;

		private Nullable<int> _mo_numord;

		private Nullable<int> _mo_vers;

		private Nullable<int> _mo_riga;

		private string _mo_codart;

		/// <summary>
		/// Left null by the constructor, unlike most fields, so a new object sends SQL NULL for
		/// this column unless it is set; mo_datcons and mo_datcons_Str both read and write this
		/// same field.
		/// </summary>
		private Nullable<DateTime> _mo_datcons;

		private Nullable<Int16> _mo_consggconf;

		private string _mo_unmis;

		private string _mo_descr;

		private Nullable<decimal> _mo_colli;

		private Nullable<decimal> _mo_quant;

		private string _mo_flevas;

		private Nullable<decimal> _mo_prezzo;

		private Nullable<decimal> _mo_scont1;

		private Nullable<decimal> _mo_scont2;

		private Nullable<decimal> _mo_scont3;

		private Nullable<Int16> _mo_codiva;

		private Nullable<decimal> _mo_preziva;

		private Nullable<decimal> _mo_prezvalc;

		private string _mo_note;

		private string _mo_stasino;

		private Nullable<decimal> _mo_prelist;

		private string _mo_codcfam;

		private Nullable<decimal> _mo_valore;

		private string _mo_desint;

		private string _mo_ump;

		private string _mo_confermato;

		private string _mo_rilasciato;

		private Nullable<decimal> _mo_misura1;

		private Nullable<decimal> _mo_misura2;

		private Nullable<decimal> _mo_misura3;

		/// <summary>
		/// Set to 1 January 1900 by the constructor rather than left null, so inserts send that
		/// date when nothing else is assigned; GetByReaderRow keeps that date when the column is
		/// DBNull.
		/// </summary>
		private Nullable<DateTime> _mo_ultagg;

		/// <summary>
		/// The only numeric field whose constructor default is not zero: it starts at 1 (the int
		/// _default converted to decimal).
		/// </summary>
		private Nullable<decimal> _mo_perqta;

		private string _mo_flkit;

		private Nullable<int> _mo_ktriga;

		private Nullable<decimal> _mo_prezivav;

		private Nullable<decimal> _mo_valorev;

		private Nullable<decimal> _mo_scont4;

		private Nullable<decimal> _mo_scont5;

		private Nullable<decimal> _mo_scont6;

		private string _mo_flprznet;

		private string _mo_flforf;

		private string _mo_umprz;

		private Nullable<Int16> _mo_fase;

		private Nullable<int> _mo_codforn;

		private Nullable<decimal> _mo_costo;

		private Nullable<decimal> _mo_perrica;

		/// <summary>
		/// Verifica allows at most 255 characters here, the longest limit in the class; the
		/// constructor leaves it null.
		/// </summary>
		private string _mo_pathfile;

		private Nullable<Int16> _mo_codtpro;

		private string _mo_abband;

		private Nullable<DateTime> _mo_datconf;

		private Nullable<Int16> _mo_codmsos;

		private Nullable<int> _mo_codattp;

		private Nullable<int> _mo_codrica;

		private Nullable<Int16> _mo_apriga;

		/// <summary>
		/// Drives Save and GetSaveCommand: true selects INSERT, false selects UPDATE. The
		/// constructor sets it true and GetByReaderRow sets it false; nothing else in the class
		/// changes it.
		/// </summary>
		private bool _IsNew;
        #endregion
				
        #region Properties
        /// <summary>
        /// Key column, up to 12 characters at save time; the setter accepts any string, and a
        /// longer value only fails when GetInsertCommand or GetUpdateCommand calls Verifica.
        /// </summary>
        public string codditt
        {
            get { return this._codditt; }
            set { this._codditt = value; }
        }
		
        /// <summary>
        /// Key column of at most one character, checked by Verifica when an insert or update
        /// command is built.
        /// </summary>
        public string mo_tipork
        {
            get { return this._mo_tipork; }
            set { this._mo_tipork = value; }
        }
		
        /// <summary>
        /// Key column sent as SmallInt by AddParameters; NN_mo_anno gives 0 in place of null.
        /// </summary>
        public Nullable<Int16> mo_anno
        {
            get { return this._mo_anno; }
            set { this._mo_anno = value; }
        }
		
        public string mo_serie
        {
            get { return this._mo_serie; }
            set { this._mo_serie = value; }
        }
		
        public Nullable<int> mo_numord
        {
            get { return this._mo_numord; }
            set { this._mo_numord = value; }
        }
		
        public Nullable<int> mo_vers
        {
            get { return this._mo_vers; }
            set { this._mo_vers = value; }
        }
		
        public Nullable<int> mo_riga
        {
            get { return this._mo_riga; }
            set { this._mo_riga = value; }
        }
		
        /// <summary>
        /// Defaults to a single space in the constructor, so an unset article code is inserted as "
        /// " and not as NULL; Verifica caps it at 18 characters.
        /// </summary>
        public string mo_codart
        {
            get { return this._mo_codart; }
            set { this._mo_codart = value; }
        }
		
        /// <summary>
        /// Holds null by default; assigning through this property or through mo_datcons_Str changes
        /// the same backing field.
        /// </summary>
        public Nullable<DateTime> mo_datcons
        {
            get { return this._mo_datcons; }
            set { this._mo_datcons = value; }
        }

        /// <summary>
        /// String view of mo_datcons: the getter formats through TnetConvert.ToDataString and the
        /// setter parses through TnetConvert.ToDatetimeOrNull, writing back into _mo_datcons.
        /// ColumnsFix lists this name so callers can refer to it.
        /// </summary>
        public string mo_datcons_Str
        {
            get { return TnetConvert.ToDataString(this._mo_datcons); }
            set { this._mo_datcons = TnetConvert.ToDatetimeOrNull(value); }
        }

        public Nullable<Int16> mo_consggconf
        {
            get { return this._mo_consggconf; }
            set { this._mo_consggconf = value; }
        }
		
        public string mo_unmis
        {
            get { return this._mo_unmis; }
            set { this._mo_unmis = value; }
        }
		
        /// <summary>
        /// Not set by the constructor, so it stays null until assigned; Verifica limits it to 40
        /// characters.
        /// </summary>
        public string mo_descr
        {
            get { return this._mo_descr; }
            set { this._mo_descr = value; }
        }
		
        public Nullable<decimal> mo_colli
        {
            get { return this._mo_colli; }
            set { this._mo_colli = value; }
        }
		
        public Nullable<decimal> mo_quant
        {
            get { return this._mo_quant; }
            set { this._mo_quant = value; }
        }
		
        /// <summary>
        /// The constructor starts this flag at "C"; Verifica allows one character.
        /// </summary>
        public string mo_flevas
        {
            get { return this._mo_flevas; }
            set { this._mo_flevas = value; }
        }
		
        public Nullable<decimal> mo_prezzo
        {
            get { return this._mo_prezzo; }
            set { this._mo_prezzo = value; }
        }
		
        public Nullable<decimal> mo_scont1
        {
            get { return this._mo_scont1; }
            set { this._mo_scont1 = value; }
        }
		
        public Nullable<decimal> mo_scont2
        {
            get { return this._mo_scont2; }
            set { this._mo_scont2 = value; }
        }
		
        public Nullable<decimal> mo_scont3
        {
            get { return this._mo_scont3; }
            set { this._mo_scont3 = value; }
        }
		
        public Nullable<Int16> mo_codiva
        {
            get { return this._mo_codiva; }
            set { this._mo_codiva = value; }
        }
		
        public Nullable<decimal> mo_preziva
        {
            get { return this._mo_preziva; }
            set { this._mo_preziva = value; }
        }
		
        public Nullable<decimal> mo_prezvalc
        {
            get { return this._mo_prezvalc; }
            set { this._mo_prezvalc = value; }
        }
		
        /// <summary>
        /// Bound as SqlDbType.Text by AddParameters, the only field with that type, and exempt from
        /// Verifica's length checks.
        /// </summary>
        public string mo_note
        {
            get { return this._mo_note; }
            set { this._mo_note = value; }
        }
		
        public string mo_stasino
        {
            get { return this._mo_stasino; }
            set { this._mo_stasino = value; }
        }
		
        public Nullable<decimal> mo_prelist
        {
            get { return this._mo_prelist; }
            set { this._mo_prelist = value; }
        }
		
        public string mo_codcfam
        {
            get { return this._mo_codcfam; }
            set { this._mo_codcfam = value; }
        }
		
        public Nullable<decimal> mo_valore
        {
            get { return this._mo_valore; }
            set { this._mo_valore = value; }
        }
		
        public string mo_desint
        {
            get { return this._mo_desint; }
            set { this._mo_desint = value; }
        }
		
        public string mo_ump
        {
            get { return this._mo_ump; }
            set { this._mo_ump = value; }
        }
		
        public string mo_confermato
        {
            get { return this._mo_confermato; }
            set { this._mo_confermato = value; }
        }
		
        public string mo_rilasciato
        {
            get { return this._mo_rilasciato; }
            set { this._mo_rilasciato = value; }
        }
		
        public Nullable<decimal> mo_misura1
        {
            get { return this._mo_misura1; }
            set { this._mo_misura1 = value; }
        }
		
        public Nullable<decimal> mo_misura2
        {
            get { return this._mo_misura2; }
            set { this._mo_misura2 = value; }
        }
		
        public Nullable<decimal> mo_misura3
        {
            get { return this._mo_misura3; }
            set { this._mo_misura3 = value; }
        }
		
        /// <summary>
        /// Starts at 1 January 1900 from the constructor; read and written through mo_ultagg_Str as
        /// text.
        /// </summary>
        public Nullable<DateTime> mo_ultagg
        {
            get { return this._mo_ultagg; }
            set { this._mo_ultagg = value; }
        }

        /// <summary>
        /// Text view of mo_ultagg built on the same TnetConvert pair as mo_datcons_Str; both
        /// accessors write the one backing field.
        /// </summary>
        public string mo_ultagg_Str
        {
            get { return TnetConvert.ToDataString(this._mo_ultagg); }
            set { this._mo_ultagg = TnetConvert.ToDatetimeOrNull(value); }
        }

        /// <summary>
        /// Starts at 1, not 0, so a new row inserts 1 here unless changed; AddParameters binds it
        /// as Float.
        /// </summary>
        public Nullable<decimal> mo_perqta
        {
            get { return this._mo_perqta; }
            set { this._mo_perqta = value; }
        }
		
        public string mo_flkit
        {
            get { return this._mo_flkit; }
            set { this._mo_flkit = value; }
        }
		
        public Nullable<int> mo_ktriga
        {
            get { return this._mo_ktriga; }
            set { this._mo_ktriga = value; }
        }
		
        public Nullable<decimal> mo_prezivav
        {
            get { return this._mo_prezivav; }
            set { this._mo_prezivav = value; }
        }
		
        public Nullable<decimal> mo_valorev
        {
            get { return this._mo_valorev; }
            set { this._mo_valorev = value; }
        }
		
        public Nullable<decimal> mo_scont4
        {
            get { return this._mo_scont4; }
            set { this._mo_scont4 = value; }
        }
		
        public Nullable<decimal> mo_scont5
        {
            get { return this._mo_scont5; }
            set { this._mo_scont5 = value; }
        }
		
        public Nullable<decimal> mo_scont6
        {
            get { return this._mo_scont6; }
            set { this._mo_scont6 = value; }
        }
		
        public string mo_flprznet
        {
            get { return this._mo_flprznet; }
            set { this._mo_flprznet = value; }
        }
		
        public string mo_flforf
        {
            get { return this._mo_flforf; }
            set { this._mo_flforf = value; }
        }
		
        public string mo_umprz
        {
            get { return this._mo_umprz; }
            set { this._mo_umprz = value; }
        }
		
        public Nullable<Int16> mo_fase
        {
            get { return this._mo_fase; }
            set { this._mo_fase = value; }
        }
		
        public Nullable<int> mo_codforn
        {
            get { return this._mo_codforn; }
            set { this._mo_codforn = value; }
        }
		
        public Nullable<decimal> mo_costo
        {
            get { return this._mo_costo; }
            set { this._mo_costo = value; }
        }
		
        public Nullable<decimal> mo_perrica
        {
            get { return this._mo_perrica; }
            set { this._mo_perrica = value; }
        }
		
        /// <summary>
        /// Limited to 255 characters by Verifica and left null by the constructor.
        /// </summary>
        public string mo_pathfile
        {
            get { return this._mo_pathfile; }
            set { this._mo_pathfile = value; }
        }
		
        public Nullable<Int16> mo_codtpro
        {
            get { return this._mo_codtpro; }
            set { this._mo_codtpro = value; }
        }
		
        public string mo_abband
        {
            get { return this._mo_abband; }
            set { this._mo_abband = value; }
        }
		
        /// <summary>
        /// Like mo_datcons, left null by the constructor and shared with mo_datconf_Str.
        /// </summary>
        public Nullable<DateTime> mo_datconf
        {
            get { return this._mo_datconf; }
            set { this._mo_datconf = value; }
        }

        /// <summary>
        /// Text view of mo_datconf using the same TnetConvert conversions as the other _Str
        /// properties.
        /// </summary>
        public string mo_datconf_Str
        {
            get { return TnetConvert.ToDataString(this._mo_datconf); }
            set { this._mo_datconf = TnetConvert.ToDatetimeOrNull(value); }
        }

        public Nullable<Int16> mo_codmsos
        {
            get { return this._mo_codmsos; }
            set { this._mo_codmsos = value; }
        }
		
        public Nullable<int> mo_codattp
        {
            get { return this._mo_codattp; }
            set { this._mo_codattp = value; }
        }
		
        public Nullable<int> mo_codrica
        {
            get { return this._mo_codrica; }
            set { this._mo_codrica = value; }
        }
		
        public Nullable<Int16> mo_apriga
        {
            get { return this._mo_apriga; }
            set { this._mo_apriga = value; }
        }
		
        /// <summary>
        /// First of the read-only NN_ accessors: each passes the nullable field to a Convert method
        /// and returns a plain value. The nullable boxes to a null reference when empty, and
        /// Convert.ToInt16(object) returns 0 for null, so callers get 0 for a missing value and 0
        /// again if conversion throws; a stored 0 looks the same. Example: mo_anno null gives 0,
        /// mo_anno 7 gives 7.
        /// </summary>
        public Int16 NN_mo_anno
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt16(this._mo_anno); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        /// <summary>
        /// Same pattern as NN_mo_anno with Convert.ToInt32: null maps to 0, so 0 cannot be told
        /// apart from an unset key value.
        /// </summary>
        public int NN_mo_numord
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt32(this._mo_numord); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public int NN_mo_vers
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt32(this._mo_vers); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public int NN_mo_riga
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt32(this._mo_riga); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        /// <summary>
        /// The DateTime accessors follow the pattern but fall back to 1 January 1900 when
        /// Convert.ToDateTime throws, the same date the constructor puts in _mo_ultagg.
        /// </summary>
        public DateTime NN_mo_datcons
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDateTime(this._mo_datcons); 
                } 
                catch 
                { 
                    return new DateTime(1900, 1, 1); 
                } 
            }
        }
		
        public Int16 NN_mo_consggconf
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt16(this._mo_consggconf); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        /// <summary>
        /// Decimal accessors use Convert.ToDecimal; a null field gives 0 and the catch also returns
        /// 0.
        /// </summary>
        public decimal NN_mo_colli
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_colli); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        /// <summary>
        /// Quantity with 0 in place of null, so arithmetic on it never has to handle a missing
        /// value.
        /// </summary>
        public decimal NN_mo_quant
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_quant); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        /// <summary>
        /// Zero substitute for a null price, following the decimal accessor pattern.
        /// </summary>
        public decimal NN_mo_prezzo
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_prezzo); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_scont1
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_scont1); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_scont2
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_scont2); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_scont3
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_scont3); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public Int16 NN_mo_codiva
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt16(this._mo_codiva); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_preziva
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_preziva); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_prezvalc
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_prezvalc); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_prelist
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_prelist); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_valore
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_valore); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_misura1
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_misura1); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_misura2
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_misura2); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_misura3
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_misura3); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public DateTime NN_mo_ultagg
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDateTime(this._mo_ultagg); 
                } 
                catch 
                { 
                    return new DateTime(1900, 1, 1); 
                } 
            }
        }
		
        /// <summary>
        /// Unlike the constructor default of 1, this accessor returns 0 when the field has been set
        /// to null.
        /// </summary>
        public decimal NN_mo_perqta
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_perqta); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        /// <summary>
        /// Int32 accessor with 0 for null; the constructor already starts the field at 0.
        /// </summary>
        public int NN_mo_ktriga
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt32(this._mo_ktriga); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_prezivav
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_prezivav); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_valorev
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_valorev); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_scont4
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_scont4); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_scont5
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_scont5); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_scont6
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_scont6); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public Int16 NN_mo_fase
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt16(this._mo_fase); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public int NN_mo_codforn
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt32(this._mo_codforn); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_costo
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_costo); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public decimal NN_mo_perrica
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDecimal(this._mo_perrica); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public Int16 NN_mo_codtpro
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt16(this._mo_codtpro); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        /// <summary>
        /// A null or unconvertible date gives 1 January 1900 only if Convert.ToDateTime throws;
        /// otherwise the converted value is returned.
        /// </summary>
        public DateTime NN_mo_datconf
        {
            get 
            { 
                try 
                { 
                    return Convert.ToDateTime(this._mo_datconf); 
                } 
                catch 
                { 
                    return new DateTime(1900, 1, 1); 
                } 
            }
        }
		
        public Int16 NN_mo_codmsos
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt16(this._mo_codmsos); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public int NN_mo_codattp
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt32(this._mo_codattp); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        public int NN_mo_codrica
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt32(this._mo_codrica); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        /// <summary>
        /// Last NN_ accessor, Int16 with 0 as the substitute.
        /// </summary>
        public Int16 NN_mo_apriga
        {
            get 
            { 
                try 
                { 
                    return Convert.ToInt16(this._mo_apriga); 
                } 
                catch 
                { 
                    return 0; 
                } 
            }
        }
		
        /// <summary>
        /// Public so callers can force Save into UPDATE for an object they built by hand, or into
        /// INSERT for one that came from a reader.
        /// </summary>
        public bool IsNew
        {
            get { return this._IsNew; }
            set { this._IsNew = value; }
        }
        #endregion

        #region Costruttore
        /// <summary>
        /// Sets defaults so that a new object can be inserted without filling every column: zero
        /// for most numbers, single spaces or one-letter flags for several strings, 1900-01-01 for
        /// mo_ultagg and 1 for mo_perqta. The key fields, the two other dates, mo_unmis, mo_descr,
        /// mo_note, mo_desint and mo_pathfile stay null. GetByReaderRow also starts from these
        /// defaults, so they survive for any column the database returns as DBNull.
        /// </summary>
        public movoff()
        {
			// Only used for _mo_perqta; the int converts implicitly to the nullable decimal.
			int _default = 1;
			
			// A fresh object has no row yet, so Save must insert it.
			this._IsNew = true;

			// A single space, not an empty string, which Verifica accepts because its length 1 is
			// within 18.
			this._mo_codart = " ";

			this._mo_consggconf = (short)0;

			this._mo_colli = (decimal)0;

			this._mo_quant = (decimal)0;

			// The flag defaults differ from field to field ("C" here, "S" for mo_stasino, "N" for
			// several others); changing one changes what new rows store when the caller does not
			// set it.
			this._mo_flevas = "C";

			this._mo_prezzo = (decimal)0;

			this._mo_scont1 = (decimal)0;

			this._mo_scont2 = (decimal)0;

			this._mo_scont3 = (decimal)0;

			this._mo_codiva = (short)0;

			this._mo_preziva = (decimal)0;

			this._mo_prezvalc = (decimal)0;

			this._mo_stasino = "S";

			this._mo_prelist = (decimal)0;

			this._mo_codcfam = " ";

			this._mo_valore = (decimal)0;

			this._mo_ump = " ";

			// "N" is also the default for mo_rilasciato, mo_flprznet, mo_flforf and mo_abband.
			this._mo_confermato = "N";

			this._mo_rilasciato = "N";

			this._mo_misura1 = (decimal)0;

			this._mo_misura2 = (decimal)0;

			this._mo_misura3 = (decimal)0;

			// Parsed with the it-IT culture so the day and month order is fixed; for "01/01/1900"
			// both orders give the same date, 1 January 1900.
			this._mo_ultagg = System.DateTime.Parse("01/01/1900", new System.Globalization.CultureInfo("it-IT", false));

			// 1 becomes 1m in the nullable decimal; every other numeric default is 0.
			this._mo_perqta = _default;

			this._mo_flkit = " ";

			this._mo_ktriga = 0;

			this._mo_prezivav = (decimal)0;

			this._mo_valorev = (decimal)0;

			this._mo_scont4 = (decimal)0;

			this._mo_scont5 = (decimal)0;

			this._mo_scont6 = (decimal)0;

			this._mo_flprznet = "N";

			this._mo_flforf = "N";

			this._mo_umprz = " ";

			this._mo_fase = (short)0;

			this._mo_codforn = 0;

			this._mo_costo = (decimal)0;

			this._mo_perrica = (decimal)0;

			this._mo_codtpro = (short)0;

			this._mo_abband = "N";

			this._mo_codmsos = (short)0;

			this._mo_codattp = 0;

			this._mo_codrica = 0;

			this._mo_apriga = (short)0;

        }
        #endregion

        #region Public Static Methods
        /// <summary>
        /// Builds one object from the reader's current row. It starts from new movoff(), so a
        /// DBNull column keeps the constructor default instead of becoming null: DBNull mo_perqta
        /// stays 1, DBNull mo_flevas stays "C". Each column is looked up by name, so the query must
        /// return every column listed here, or the indexer throws and GetByDataReader rewraps the
        /// error. Values outside a target type's range make Convert throw OverflowException in the
        /// same way.
        /// </summary>
        private static movoff GetByReaderRow(SqlDataReader rd)
        {
            movoff account = new movoff();
            // Key columns are read first but order does not matter; each assignment is independent
            // and goes through the public setter.
            if (rd["codditt"] != System.DBNull.Value) { account.codditt = Convert.ToString(rd["codditt"]); }
            if (rd["mo_tipork"] != System.DBNull.Value) { account.mo_tipork = Convert.ToString(rd["mo_tipork"]); }
            if (rd["mo_anno"] != System.DBNull.Value) { account.mo_anno = Convert.ToInt16(rd["mo_anno"]); }
            if (rd["mo_serie"] != System.DBNull.Value) { account.mo_serie = Convert.ToString(rd["mo_serie"]); }
            if (rd["mo_numord"] != System.DBNull.Value) { account.mo_numord = Convert.ToInt32(rd["mo_numord"]); }
            if (rd["mo_vers"] != System.DBNull.Value) { account.mo_vers = Convert.ToInt32(rd["mo_vers"]); }
            if (rd["mo_riga"] != System.DBNull.Value) { account.mo_riga = Convert.ToInt32(rd["mo_riga"]); }
            if (rd["mo_codart"] != System.DBNull.Value) { account.mo_codart = Convert.ToString(rd["mo_codart"]); }
            // Dates that the constructor leaves null (mo_datcons, mo_datconf) remain null for
            // DBNull, whereas mo_ultagg would keep 1900-01-01.
            if (rd["mo_datcons"] != System.DBNull.Value) { account.mo_datcons = Convert.ToDateTime(rd["mo_datcons"]); }
            if (rd["mo_consggconf"] != System.DBNull.Value) { account.mo_consggconf = Convert.ToInt16(rd["mo_consggconf"]); }
            if (rd["mo_unmis"] != System.DBNull.Value) { account.mo_unmis = Convert.ToString(rd["mo_unmis"]); }
            if (rd["mo_descr"] != System.DBNull.Value) { account.mo_descr = Convert.ToString(rd["mo_descr"]); }
            if (rd["mo_colli"] != System.DBNull.Value) { account.mo_colli = Convert.ToDecimal(rd["mo_colli"]); }
            if (rd["mo_quant"] != System.DBNull.Value) { account.mo_quant = Convert.ToDecimal(rd["mo_quant"]); }
            if (rd["mo_flevas"] != System.DBNull.Value) { account.mo_flevas = Convert.ToString(rd["mo_flevas"]); }
            if (rd["mo_prezzo"] != System.DBNull.Value) { account.mo_prezzo = Convert.ToDecimal(rd["mo_prezzo"]); }
            if (rd["mo_scont1"] != System.DBNull.Value) { account.mo_scont1 = Convert.ToDecimal(rd["mo_scont1"]); }
            if (rd["mo_scont2"] != System.DBNull.Value) { account.mo_scont2 = Convert.ToDecimal(rd["mo_scont2"]); }
            if (rd["mo_scont3"] != System.DBNull.Value) { account.mo_scont3 = Convert.ToDecimal(rd["mo_scont3"]); }
            if (rd["mo_codiva"] != System.DBNull.Value) { account.mo_codiva = Convert.ToInt16(rd["mo_codiva"]); }
            if (rd["mo_preziva"] != System.DBNull.Value) { account.mo_preziva = Convert.ToDecimal(rd["mo_preziva"]); }
            if (rd["mo_prezvalc"] != System.DBNull.Value) { account.mo_prezvalc = Convert.ToDecimal(rd["mo_prezvalc"]); }
            if (rd["mo_note"] != System.DBNull.Value) { account.mo_note = Convert.ToString(rd["mo_note"]); }
            if (rd["mo_stasino"] != System.DBNull.Value) { account.mo_stasino = Convert.ToString(rd["mo_stasino"]); }
            if (rd["mo_prelist"] != System.DBNull.Value) { account.mo_prelist = Convert.ToDecimal(rd["mo_prelist"]); }
            if (rd["mo_codcfam"] != System.DBNull.Value) { account.mo_codcfam = Convert.ToString(rd["mo_codcfam"]); }
            if (rd["mo_valore"] != System.DBNull.Value) { account.mo_valore = Convert.ToDecimal(rd["mo_valore"]); }
            if (rd["mo_desint"] != System.DBNull.Value) { account.mo_desint = Convert.ToString(rd["mo_desint"]); }
            if (rd["mo_ump"] != System.DBNull.Value) { account.mo_ump = Convert.ToString(rd["mo_ump"]); }
            if (rd["mo_confermato"] != System.DBNull.Value) { account.mo_confermato = Convert.ToString(rd["mo_confermato"]); }
            if (rd["mo_rilasciato"] != System.DBNull.Value) { account.mo_rilasciato = Convert.ToString(rd["mo_rilasciato"]); }
            if (rd["mo_misura1"] != System.DBNull.Value) { account.mo_misura1 = Convert.ToDecimal(rd["mo_misura1"]); }
            if (rd["mo_misura2"] != System.DBNull.Value) { account.mo_misura2 = Convert.ToDecimal(rd["mo_misura2"]); }
            if (rd["mo_misura3"] != System.DBNull.Value) { account.mo_misura3 = Convert.ToDecimal(rd["mo_misura3"]); }
            if (rd["mo_ultagg"] != System.DBNull.Value) { account.mo_ultagg = Convert.ToDateTime(rd["mo_ultagg"]); }
            // For DBNull this leaves the constructor value 1 in place, not null.
            if (rd["mo_perqta"] != System.DBNull.Value) { account.mo_perqta = Convert.ToDecimal(rd["mo_perqta"]); }
            if (rd["mo_flkit"] != System.DBNull.Value) { account.mo_flkit = Convert.ToString(rd["mo_flkit"]); }
            if (rd["mo_ktriga"] != System.DBNull.Value) { account.mo_ktriga = Convert.ToInt32(rd["mo_ktriga"]); }
            if (rd["mo_prezivav"] != System.DBNull.Value) { account.mo_prezivav = Convert.ToDecimal(rd["mo_prezivav"]); }
            if (rd["mo_valorev"] != System.DBNull.Value) { account.mo_valorev = Convert.ToDecimal(rd["mo_valorev"]); }
            if (rd["mo_scont4"] != System.DBNull.Value) { account.mo_scont4 = Convert.ToDecimal(rd["mo_scont4"]); }
            if (rd["mo_scont5"] != System.DBNull.Value) { account.mo_scont5 = Convert.ToDecimal(rd["mo_scont5"]); }
            if (rd["mo_scont6"] != System.DBNull.Value) { account.mo_scont6 = Convert.ToDecimal(rd["mo_scont6"]); }
            if (rd["mo_flprznet"] != System.DBNull.Value) { account.mo_flprznet = Convert.ToString(rd["mo_flprznet"]); }
            if (rd["mo_flforf"] != System.DBNull.Value) { account.mo_flforf = Convert.ToString(rd["mo_flforf"]); }
            if (rd["mo_umprz"] != System.DBNull.Value) { account.mo_umprz = Convert.ToString(rd["mo_umprz"]); }
            if (rd["mo_fase"] != System.DBNull.Value) { account.mo_fase = Convert.ToInt16(rd["mo_fase"]); }
            if (rd["mo_codforn"] != System.DBNull.Value) { account.mo_codforn = Convert.ToInt32(rd["mo_codforn"]); }
            if (rd["mo_costo"] != System.DBNull.Value) { account.mo_costo = Convert.ToDecimal(rd["mo_costo"]); }
            if (rd["mo_perrica"] != System.DBNull.Value) { account.mo_perrica = Convert.ToDecimal(rd["mo_perrica"]); }
            if (rd["mo_pathfile"] != System.DBNull.Value) { account.mo_pathfile = Convert.ToString(rd["mo_pathfile"]); }
            if (rd["mo_codtpro"] != System.DBNull.Value) { account.mo_codtpro = Convert.ToInt16(rd["mo_codtpro"]); }
            if (rd["mo_abband"] != System.DBNull.Value) { account.mo_abband = Convert.ToString(rd["mo_abband"]); }
            if (rd["mo_datconf"] != System.DBNull.Value) { account.mo_datconf = Convert.ToDateTime(rd["mo_datconf"]); }
            if (rd["mo_codmsos"] != System.DBNull.Value) { account.mo_codmsos = Convert.ToInt16(rd["mo_codmsos"]); }
            if (rd["mo_codattp"] != System.DBNull.Value) { account.mo_codattp = Convert.ToInt32(rd["mo_codattp"]); }
            if (rd["mo_codrica"] != System.DBNull.Value) { account.mo_codrica = Convert.ToInt32(rd["mo_codrica"]); }
            if (rd["mo_apriga"] != System.DBNull.Value) { account.mo_apriga = Convert.ToInt16(rd["mo_apriga"]); }
            // Marks the object as existing so a later Save issues UPDATE against the key just
            // read.
            account.IsNew = false;
            return account;
        }

        /// <summary>
        /// Loads the whole table into a movoff_Collection through GetByDataReader; with no rows the
        /// collection is empty.
        /// </summary>
        public static movoff_Collection GetAllCollection()
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM movoff "));
        }

        /// <summary>
        /// ColsOrder is pasted into the SQL text after CheckColsOrder, since column names cannot be
        /// sent as parameters; whatever the regex in TnetSql.ORDINAMENTO_COLONNE_O_VUOTO accepts
        /// reaches the database as written.
        /// </summary>
        public static movoff_Collection GetAllCollection_Ord(string ColsOrder)
        {
            return GetByDataReader(new SqlCommand("SELECT * FROM movoff ORDER BY " + CheckColsOrder(ColsOrder) + " "));
        }

        /// <summary>
        /// Same query as GetAllCollection but returns TnetSql.ExecuteReader's DataTable, so no
        /// movoff objects or defaults are involved and DBNull values stay DBNull.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM movoff");
        }

        /// <summary>
        /// DataTable form of GetAllCollection_Ord with the same ORDER BY check.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM movoff ORDER BY " + CheckColsOrder(ColsOrder) + " ");
        }

        /// <summary>
        /// Gatekeeper for text that is concatenated into ORDER BY clauses: a non-null value that
        /// fails the pattern (matched ignoring case) throws before any SQL runs. A null value skips
        /// the check and is returned unchanged.
        /// </summary>
        private static string CheckColsOrder(string ColsOrder)
        {
            // Regex.IsMatch would throw on null input, so the null test comes first.
            if (ColsOrder != null && !Regex.IsMatch(ColsOrder, TnetSql.ORDINAMENTO_COLONNE_O_VUOTO, RegexOptions.IgnoreCase))
            {
                throw new System.Exception("Ordinamento non valido");
            }
            return ColsOrder;
        }

        /// <summary>
        /// Runs any SELECT on movoff and converts every row with GetByReaderRow. The connection is
        /// created here from TnetSql.ConnectionString and closed and disposed in the finally block,
        /// so callers only supply the command text and parameters. Errors reach the caller as a
        /// plain Exception that carries the original message and keeps the original as
        /// InnerException.
        /// </summary>
        public static movoff_Collection GetByDataReader(SqlCommand cmd)
        {
            movoff_Collection account = new movoff_Collection();

            SqlConnection conn = new SqlConnection(TnetSql.ConnectionString);
            SqlDataReader rd = null;
            // Replaces whatever connection the caller put on the command.
            cmd.Connection = conn;
            conn.Open();
			// Makes the paging count read happen once, on the first row only.
			bool first=true;
            try
            {
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
					// The row total is taken from the first row because a paged query repeats the
					// same total on every row; later rows are not checked.
					if (first)
					{
						first=false;
						try
						{
							// The unboxing cast needs the column to hold exactly an Int32; a
							// missing column, a DBNull or a bigint value throws, the empty catch
							// ignores it and TotaleRighePerPaginazione keeps its previous value.
							account.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
						}
						catch {}
					}
                    // Each object is built from the current row before Read moves on, as the
                    // reader exposes only one row at a time.
                    account.Add(GetByReaderRow(rd));
                }
            }
            catch (SqlException ex) { throw new Exception(ex.Message, ex); }
            catch (Exception ex) { throw new Exception(ex.Message, ex); }
            finally
            {
                // The reader is closed before the connection; rd is null if ExecuteReader itself
                // failed.
                if (rd != null && !rd.IsClosed)
                {
                    rd.Close();
                }
                conn.Close();
                conn.Dispose();
            }
            return account;
        }

        /// <summary>
        /// Looks up one row by its full seven-part key through movoff_Query, with one
        /// AddWhereUguale per key column named from the Columns struct. Arguments are objects, so
        /// any value the query class accepts can be passed. Returns the first match or null when
        /// nothing matches; the key should make more than one match impossible.
        /// </summary>
        public static movoff GetByPk(object par_codditt, object par_mo_tipork, object par_mo_anno, object par_mo_serie, object par_mo_numord, object par_mo_vers, object par_mo_riga)
        {
            movoff_Query q = new movoff_Query();
            q.AddWhereUguale(Columns.codditt, par_codditt);
            q.AddWhereUguale(Columns.mo_tipork, par_mo_tipork);
            q.AddWhereUguale(Columns.mo_anno, par_mo_anno);
            q.AddWhereUguale(Columns.mo_serie, par_mo_serie);
            q.AddWhereUguale(Columns.mo_numord, par_mo_numord);
            q.AddWhereUguale(Columns.mo_vers, par_mo_vers);
            q.AddWhereUguale(Columns.mo_riga, par_mo_riga);
            // The query runs here; everything before only adds conditions.
            movoff_Collection rq = q.GetCollection();
            if (rq.Count > 0) 
            { 
                return rq[0]; 
            } 
            else 
            { 
                return null; 
            }
        }

        /// <summary>
        /// Binds one parameter per column field, named "@" plus the column name, for the insert and
        /// update texts. Null strings and empty nullables become DBNull.Value so the database
        /// stores NULL. Each parameter's SqlDbType is set after construction, which replaces the
        /// type that would be inferred from the .NET value; the INSERT and UPDATE texts rely on
        /// every name being present.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
			SqlParameter paramcodditt;
            if (this._codditt == null) 
            { 
                paramcodditt = new SqlParameter("@codditt", System.DBNull.Value); 
            } 
            else 
            { 
                paramcodditt = new SqlParameter("@codditt", this._codditt); 
            }
			// VarChar is forced for the key string, whether the value is a string or DBNull.
			paramcodditt.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(paramcodditt);
			SqlParameter parammo_tipork;
            if (this._mo_tipork == null) 
            { 
                parammo_tipork = new SqlParameter("@mo_tipork", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_tipork = new SqlParameter("@mo_tipork", this._mo_tipork); 
            }
			parammo_tipork.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_tipork);
			SqlParameter parammo_anno;
            if (!this._mo_anno.HasValue) 
            { 
                parammo_anno = new SqlParameter("@mo_anno", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_anno = new SqlParameter("@mo_anno", this._mo_anno); 
            }
			// The Int16 value is sent as SmallInt, matching NN_mo_anno's Int16.
			parammo_anno.SqlDbType=SqlDbType.SmallInt;
            cmd.Parameters.Add(parammo_anno);
			SqlParameter parammo_serie;
            if (this._mo_serie == null) 
            { 
                parammo_serie = new SqlParameter("@mo_serie", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_serie = new SqlParameter("@mo_serie", this._mo_serie); 
            }
			parammo_serie.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_serie);
			SqlParameter parammo_numord;
            if (!this._mo_numord.HasValue) 
            { 
                parammo_numord = new SqlParameter("@mo_numord", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_numord = new SqlParameter("@mo_numord", this._mo_numord); 
            }
			parammo_numord.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_numord);
			SqlParameter parammo_vers;
            if (!this._mo_vers.HasValue) 
            { 
                parammo_vers = new SqlParameter("@mo_vers", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_vers = new SqlParameter("@mo_vers", this._mo_vers); 
            }
			parammo_vers.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_vers);
			SqlParameter parammo_riga;
            if (!this._mo_riga.HasValue) 
            { 
                parammo_riga = new SqlParameter("@mo_riga", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_riga = new SqlParameter("@mo_riga", this._mo_riga); 
            }
			parammo_riga.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_riga);
			SqlParameter parammo_codart;
            if (this._mo_codart == null) 
            { 
                parammo_codart = new SqlParameter("@mo_codart", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_codart = new SqlParameter("@mo_codart", this._mo_codart); 
            }
			parammo_codart.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_codart);
			SqlParameter parammo_datcons;
            if (!this._mo_datcons.HasValue) 
            { 
                parammo_datcons = new SqlParameter("@mo_datcons", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_datcons = new SqlParameter("@mo_datcons", this._mo_datcons); 
            }
			parammo_datcons.SqlDbType=SqlDbType.DateTime;
            cmd.Parameters.Add(parammo_datcons);
			SqlParameter parammo_consggconf;
            if (!this._mo_consggconf.HasValue) 
            { 
                parammo_consggconf = new SqlParameter("@mo_consggconf", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_consggconf = new SqlParameter("@mo_consggconf", this._mo_consggconf); 
            }
			parammo_consggconf.SqlDbType=SqlDbType.SmallInt;
            cmd.Parameters.Add(parammo_consggconf);
			SqlParameter parammo_unmis;
            if (this._mo_unmis == null) 
            { 
                parammo_unmis = new SqlParameter("@mo_unmis", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_unmis = new SqlParameter("@mo_unmis", this._mo_unmis); 
            }
			parammo_unmis.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_unmis);
			SqlParameter parammo_descr;
            if (this._mo_descr == null) 
            { 
                parammo_descr = new SqlParameter("@mo_descr", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_descr = new SqlParameter("@mo_descr", this._mo_descr); 
            }
			parammo_descr.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_descr);
			SqlParameter parammo_colli;
            if (!this._mo_colli.HasValue) 
            { 
                parammo_colli = new SqlParameter("@mo_colli", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_colli = new SqlParameter("@mo_colli", this._mo_colli); 
            }
			// Although the field is decimal, the parameter type is Float; the same holds for
			// mo_quant, the six discount fields, the three mo_misura fields, mo_perqta and
			// mo_perrica, while price and value fields use Decimal.
			parammo_colli.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_colli);
			SqlParameter parammo_quant;
            if (!this._mo_quant.HasValue) 
            { 
                parammo_quant = new SqlParameter("@mo_quant", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_quant = new SqlParameter("@mo_quant", this._mo_quant); 
            }
			parammo_quant.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_quant);
			SqlParameter parammo_flevas;
            if (this._mo_flevas == null) 
            { 
                parammo_flevas = new SqlParameter("@mo_flevas", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_flevas = new SqlParameter("@mo_flevas", this._mo_flevas); 
            }
			parammo_flevas.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_flevas);
			SqlParameter parammo_prezzo;
            if (!this._mo_prezzo.HasValue) 
            { 
                parammo_prezzo = new SqlParameter("@mo_prezzo", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_prezzo = new SqlParameter("@mo_prezzo", this._mo_prezzo); 
            }
			// Prices are sent as SqlDbType.Decimal with no Precision or Scale set here.
			parammo_prezzo.SqlDbType=SqlDbType.Decimal;
            cmd.Parameters.Add(parammo_prezzo);
			SqlParameter parammo_scont1;
            if (!this._mo_scont1.HasValue) 
            { 
                parammo_scont1 = new SqlParameter("@mo_scont1", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_scont1 = new SqlParameter("@mo_scont1", this._mo_scont1); 
            }
			parammo_scont1.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_scont1);
			SqlParameter parammo_scont2;
            if (!this._mo_scont2.HasValue) 
            { 
                parammo_scont2 = new SqlParameter("@mo_scont2", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_scont2 = new SqlParameter("@mo_scont2", this._mo_scont2); 
            }
			parammo_scont2.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_scont2);
			SqlParameter parammo_scont3;
            if (!this._mo_scont3.HasValue) 
            { 
                parammo_scont3 = new SqlParameter("@mo_scont3", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_scont3 = new SqlParameter("@mo_scont3", this._mo_scont3); 
            }
			parammo_scont3.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_scont3);
			SqlParameter parammo_codiva;
            if (!this._mo_codiva.HasValue) 
            { 
                parammo_codiva = new SqlParameter("@mo_codiva", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_codiva = new SqlParameter("@mo_codiva", this._mo_codiva); 
            }
			parammo_codiva.SqlDbType=SqlDbType.SmallInt;
            cmd.Parameters.Add(parammo_codiva);
			SqlParameter parammo_preziva;
            if (!this._mo_preziva.HasValue) 
            { 
                parammo_preziva = new SqlParameter("@mo_preziva", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_preziva = new SqlParameter("@mo_preziva", this._mo_preziva); 
            }
			parammo_preziva.SqlDbType=SqlDbType.Decimal;
            cmd.Parameters.Add(parammo_preziva);
			SqlParameter parammo_prezvalc;
            if (!this._mo_prezvalc.HasValue) 
            { 
                parammo_prezvalc = new SqlParameter("@mo_prezvalc", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_prezvalc = new SqlParameter("@mo_prezvalc", this._mo_prezvalc); 
            }
			parammo_prezvalc.SqlDbType=SqlDbType.Decimal;
            cmd.Parameters.Add(parammo_prezvalc);
			SqlParameter parammo_note;
            if (this._mo_note == null) 
            { 
                parammo_note = new SqlParameter("@mo_note", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_note = new SqlParameter("@mo_note", this._mo_note); 
            }
			// Text is used for the note; every other string parameter is VarChar.
			parammo_note.SqlDbType=SqlDbType.Text;
            cmd.Parameters.Add(parammo_note);
			SqlParameter parammo_stasino;
            if (this._mo_stasino == null) 
            { 
                parammo_stasino = new SqlParameter("@mo_stasino", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_stasino = new SqlParameter("@mo_stasino", this._mo_stasino); 
            }
			parammo_stasino.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_stasino);
			SqlParameter parammo_prelist;
            if (!this._mo_prelist.HasValue) 
            { 
                parammo_prelist = new SqlParameter("@mo_prelist", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_prelist = new SqlParameter("@mo_prelist", this._mo_prelist); 
            }
			parammo_prelist.SqlDbType=SqlDbType.Decimal;
            cmd.Parameters.Add(parammo_prelist);
			SqlParameter parammo_codcfam;
            if (this._mo_codcfam == null) 
            { 
                parammo_codcfam = new SqlParameter("@mo_codcfam", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_codcfam = new SqlParameter("@mo_codcfam", this._mo_codcfam); 
            }
			parammo_codcfam.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_codcfam);
			SqlParameter parammo_valore;
            if (!this._mo_valore.HasValue) 
            { 
                parammo_valore = new SqlParameter("@mo_valore", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_valore = new SqlParameter("@mo_valore", this._mo_valore); 
            }
			parammo_valore.SqlDbType=SqlDbType.Decimal;
            cmd.Parameters.Add(parammo_valore);
			SqlParameter parammo_desint;
            if (this._mo_desint == null) 
            { 
                parammo_desint = new SqlParameter("@mo_desint", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_desint = new SqlParameter("@mo_desint", this._mo_desint); 
            }
			parammo_desint.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_desint);
			SqlParameter parammo_ump;
            if (this._mo_ump == null) 
            { 
                parammo_ump = new SqlParameter("@mo_ump", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_ump = new SqlParameter("@mo_ump", this._mo_ump); 
            }
			parammo_ump.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_ump);
			SqlParameter parammo_confermato;
            if (this._mo_confermato == null) 
            { 
                parammo_confermato = new SqlParameter("@mo_confermato", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_confermato = new SqlParameter("@mo_confermato", this._mo_confermato); 
            }
			parammo_confermato.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_confermato);
			SqlParameter parammo_rilasciato;
            if (this._mo_rilasciato == null) 
            { 
                parammo_rilasciato = new SqlParameter("@mo_rilasciato", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_rilasciato = new SqlParameter("@mo_rilasciato", this._mo_rilasciato); 
            }
			parammo_rilasciato.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_rilasciato);
			SqlParameter parammo_misura1;
            if (!this._mo_misura1.HasValue) 
            { 
                parammo_misura1 = new SqlParameter("@mo_misura1", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_misura1 = new SqlParameter("@mo_misura1", this._mo_misura1); 
            }
			parammo_misura1.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_misura1);
			SqlParameter parammo_misura2;
            if (!this._mo_misura2.HasValue) 
            { 
                parammo_misura2 = new SqlParameter("@mo_misura2", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_misura2 = new SqlParameter("@mo_misura2", this._mo_misura2); 
            }
			parammo_misura2.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_misura2);
			SqlParameter parammo_misura3;
            if (!this._mo_misura3.HasValue) 
            { 
                parammo_misura3 = new SqlParameter("@mo_misura3", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_misura3 = new SqlParameter("@mo_misura3", this._mo_misura3); 
            }
			parammo_misura3.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_misura3);
			SqlParameter parammo_ultagg;
            if (!this._mo_ultagg.HasValue) 
            { 
                parammo_ultagg = new SqlParameter("@mo_ultagg", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_ultagg = new SqlParameter("@mo_ultagg", this._mo_ultagg); 
            }
			// Sends 1900-01-01 when the constructor default was never replaced.
			parammo_ultagg.SqlDbType=SqlDbType.DateTime;
            cmd.Parameters.Add(parammo_ultagg);
			SqlParameter parammo_perqta;
            if (!this._mo_perqta.HasValue) 
            { 
                parammo_perqta = new SqlParameter("@mo_perqta", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_perqta = new SqlParameter("@mo_perqta", this._mo_perqta); 
            }
			// Float parameter carrying the default 1 for a new object.
			parammo_perqta.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_perqta);
			SqlParameter parammo_flkit;
            if (this._mo_flkit == null) 
            { 
                parammo_flkit = new SqlParameter("@mo_flkit", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_flkit = new SqlParameter("@mo_flkit", this._mo_flkit); 
            }
			parammo_flkit.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_flkit);
			SqlParameter parammo_ktriga;
            if (!this._mo_ktriga.HasValue) 
            { 
                parammo_ktriga = new SqlParameter("@mo_ktriga", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_ktriga = new SqlParameter("@mo_ktriga", this._mo_ktriga); 
            }
			parammo_ktriga.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_ktriga);
			SqlParameter parammo_prezivav;
            if (!this._mo_prezivav.HasValue) 
            { 
                parammo_prezivav = new SqlParameter("@mo_prezivav", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_prezivav = new SqlParameter("@mo_prezivav", this._mo_prezivav); 
            }
			parammo_prezivav.SqlDbType=SqlDbType.Decimal;
            cmd.Parameters.Add(parammo_prezivav);
			SqlParameter parammo_valorev;
            if (!this._mo_valorev.HasValue) 
            { 
                parammo_valorev = new SqlParameter("@mo_valorev", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_valorev = new SqlParameter("@mo_valorev", this._mo_valorev); 
            }
			parammo_valorev.SqlDbType=SqlDbType.Decimal;
            cmd.Parameters.Add(parammo_valorev);
			SqlParameter parammo_scont4;
            if (!this._mo_scont4.HasValue) 
            { 
                parammo_scont4 = new SqlParameter("@mo_scont4", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_scont4 = new SqlParameter("@mo_scont4", this._mo_scont4); 
            }
			parammo_scont4.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_scont4);
			SqlParameter parammo_scont5;
            if (!this._mo_scont5.HasValue) 
            { 
                parammo_scont5 = new SqlParameter("@mo_scont5", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_scont5 = new SqlParameter("@mo_scont5", this._mo_scont5); 
            }
			parammo_scont5.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_scont5);
			SqlParameter parammo_scont6;
            if (!this._mo_scont6.HasValue) 
            { 
                parammo_scont6 = new SqlParameter("@mo_scont6", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_scont6 = new SqlParameter("@mo_scont6", this._mo_scont6); 
            }
			parammo_scont6.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_scont6);
			SqlParameter parammo_flprznet;
            if (this._mo_flprznet == null) 
            { 
                parammo_flprznet = new SqlParameter("@mo_flprznet", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_flprznet = new SqlParameter("@mo_flprznet", this._mo_flprznet); 
            }
			parammo_flprznet.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_flprznet);
			SqlParameter parammo_flforf;
            if (this._mo_flforf == null) 
            { 
                parammo_flforf = new SqlParameter("@mo_flforf", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_flforf = new SqlParameter("@mo_flforf", this._mo_flforf); 
            }
			parammo_flforf.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_flforf);
			SqlParameter parammo_umprz;
            if (this._mo_umprz == null) 
            { 
                parammo_umprz = new SqlParameter("@mo_umprz", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_umprz = new SqlParameter("@mo_umprz", this._mo_umprz); 
            }
			parammo_umprz.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_umprz);
			SqlParameter parammo_fase;
            if (!this._mo_fase.HasValue) 
            { 
                parammo_fase = new SqlParameter("@mo_fase", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_fase = new SqlParameter("@mo_fase", this._mo_fase); 
            }
			parammo_fase.SqlDbType=SqlDbType.SmallInt;
            cmd.Parameters.Add(parammo_fase);
			SqlParameter parammo_codforn;
            if (!this._mo_codforn.HasValue) 
            { 
                parammo_codforn = new SqlParameter("@mo_codforn", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_codforn = new SqlParameter("@mo_codforn", this._mo_codforn); 
            }
			parammo_codforn.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_codforn);
			SqlParameter parammo_costo;
            if (!this._mo_costo.HasValue) 
            { 
                parammo_costo = new SqlParameter("@mo_costo", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_costo = new SqlParameter("@mo_costo", this._mo_costo); 
            }
			parammo_costo.SqlDbType=SqlDbType.Decimal;
            cmd.Parameters.Add(parammo_costo);
			SqlParameter parammo_perrica;
            if (!this._mo_perrica.HasValue) 
            { 
                parammo_perrica = new SqlParameter("@mo_perrica", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_perrica = new SqlParameter("@mo_perrica", this._mo_perrica); 
            }
			parammo_perrica.SqlDbType=SqlDbType.Float;
            cmd.Parameters.Add(parammo_perrica);
			SqlParameter parammo_pathfile;
            if (this._mo_pathfile == null) 
            { 
                parammo_pathfile = new SqlParameter("@mo_pathfile", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_pathfile = new SqlParameter("@mo_pathfile", this._mo_pathfile); 
            }
			parammo_pathfile.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_pathfile);
			SqlParameter parammo_codtpro;
            if (!this._mo_codtpro.HasValue) 
            { 
                parammo_codtpro = new SqlParameter("@mo_codtpro", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_codtpro = new SqlParameter("@mo_codtpro", this._mo_codtpro); 
            }
			parammo_codtpro.SqlDbType=SqlDbType.SmallInt;
            cmd.Parameters.Add(parammo_codtpro);
			SqlParameter parammo_abband;
            if (this._mo_abband == null) 
            { 
                parammo_abband = new SqlParameter("@mo_abband", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_abband = new SqlParameter("@mo_abband", this._mo_abband); 
            }
			parammo_abband.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_abband);
			SqlParameter parammo_datconf;
            if (!this._mo_datconf.HasValue) 
            { 
                parammo_datconf = new SqlParameter("@mo_datconf", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_datconf = new SqlParameter("@mo_datconf", this._mo_datconf); 
            }
			parammo_datconf.SqlDbType=SqlDbType.DateTime;
            cmd.Parameters.Add(parammo_datconf);
			SqlParameter parammo_codmsos;
            if (!this._mo_codmsos.HasValue) 
            { 
                parammo_codmsos = new SqlParameter("@mo_codmsos", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_codmsos = new SqlParameter("@mo_codmsos", this._mo_codmsos); 
            }
			parammo_codmsos.SqlDbType=SqlDbType.SmallInt;
            cmd.Parameters.Add(parammo_codmsos);
			SqlParameter parammo_codattp;
            if (!this._mo_codattp.HasValue) 
            { 
                parammo_codattp = new SqlParameter("@mo_codattp", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_codattp = new SqlParameter("@mo_codattp", this._mo_codattp); 
            }
			parammo_codattp.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_codattp);
			SqlParameter parammo_codrica;
            if (!this._mo_codrica.HasValue) 
            { 
                parammo_codrica = new SqlParameter("@mo_codrica", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_codrica = new SqlParameter("@mo_codrica", this._mo_codrica); 
            }
			parammo_codrica.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_codrica);
			SqlParameter parammo_apriga;
            if (!this._mo_apriga.HasValue) 
            { 
                parammo_apriga = new SqlParameter("@mo_apriga", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_apriga = new SqlParameter("@mo_apriga", this._mo_apriga); 
            }
			parammo_apriga.SqlDbType=SqlDbType.SmallInt;
            cmd.Parameters.Add(parammo_apriga);
        }

        /// <summary>
        /// Builds, but does not run, the INSERT for all column fields. Verifica runs first, so an
        /// over-long string throws before any parameter is created. The command has no connection;
        /// Insert hands it to TnetSql.ExecuteNonQuery, and a caller using the command directly must
        /// attach one.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Column list and VALUES list are in the same order; each @name must match a parameter
            // added by AddParameters.
            cmd.CommandText = "INSERT INTO movoff(codditt, mo_tipork, mo_anno, mo_serie, mo_numord, mo_vers, mo_riga, mo_codart, mo_datcons, mo_consggconf, mo_unmis, mo_descr, mo_colli, mo_quant, mo_flevas, mo_prezzo, mo_scont1, mo_scont2, mo_scont3, mo_codiva, mo_preziva, mo_prezvalc, mo_note, mo_stasino, mo_prelist, mo_codcfam, mo_valore, mo_desint, mo_ump, mo_confermato, mo_rilasciato, mo_misura1, mo_misura2, mo_misura3, mo_ultagg, mo_perqta, mo_flkit, mo_ktriga, mo_prezivav, mo_valorev, mo_scont4, mo_scont5, mo_scont6, mo_flprznet, mo_flforf, mo_umprz, mo_fase, mo_codforn, mo_costo, mo_perrica, mo_pathfile, mo_codtpro, mo_abband, mo_datconf, mo_codmsos, mo_codattp, mo_codrica, mo_apriga) VALUES (@codditt, @mo_tipork, @mo_anno, @mo_serie, @mo_numord, @mo_vers, @mo_riga, @mo_codart, @mo_datcons, @mo_consggconf, @mo_unmis, @mo_descr, @mo_colli, @mo_quant, @mo_flevas, @mo_prezzo, @mo_scont1, @mo_scont2, @mo_scont3, @mo_codiva, @mo_preziva, @mo_prezvalc, @mo_note, @mo_stasino, @mo_prelist, @mo_codcfam, @mo_valore, @mo_desint, @mo_ump, @mo_confermato, @mo_rilasciato, @mo_misura1, @mo_misura2, @mo_misura3, @mo_ultagg, @mo_perqta, @mo_flkit, @mo_ktriga, @mo_prezivav, @mo_valorev, @mo_scont4, @mo_scont5, @mo_scont6, @mo_flprznet, @mo_flforf, @mo_umprz, @mo_fase, @mo_codforn, @mo_costo, @mo_perrica, @mo_pathfile, @mo_codtpro, @mo_abband, @mo_datconf, @mo_codmsos, @mo_codattp, @mo_codrica, @mo_apriga)";
            return cmd;
        }

        /// <summary>
        /// Returns TnetSql.ExecuteNonQuery's result unchanged and leaves IsNew as it was.
        /// </summary>
        public int Insert()
        {
			return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        /// <summary>
        /// Builds the UPDATE that writes every non-key column and selects the row by the seven key
        /// columns. Verifica runs first as for insert. AddParameters also binds the key parameters,
        /// which the WHERE clause uses.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
			this.Verifica();
			SqlCommand cmd = new SqlCommand();
            AddParameters(cmd);
            // Key columns appear only in the WHERE clause, so changing a key property and saving
            // changes no key; it updates whichever row has the new key values, or none.
            cmd.CommandText = "UPDATE movoff SET mo_codart = @mo_codart,mo_datcons = @mo_datcons,mo_consggconf = @mo_consggconf,mo_unmis = @mo_unmis,mo_descr = @mo_descr,mo_colli = @mo_colli,mo_quant = @mo_quant,mo_flevas = @mo_flevas,mo_prezzo = @mo_prezzo,mo_scont1 = @mo_scont1,mo_scont2 = @mo_scont2,mo_scont3 = @mo_scont3,mo_codiva = @mo_codiva,mo_preziva = @mo_preziva,mo_prezvalc = @mo_prezvalc,mo_note = @mo_note,mo_stasino = @mo_stasino,mo_prelist = @mo_prelist,mo_codcfam = @mo_codcfam,mo_valore = @mo_valore,mo_desint = @mo_desint,mo_ump = @mo_ump,mo_confermato = @mo_confermato,mo_rilasciato = @mo_rilasciato,mo_misura1 = @mo_misura1,mo_misura2 = @mo_misura2,mo_misura3 = @mo_misura3,mo_ultagg = @mo_ultagg,mo_perqta = @mo_perqta,mo_flkit = @mo_flkit,mo_ktriga = @mo_ktriga,mo_prezivav = @mo_prezivav,mo_valorev = @mo_valorev,mo_scont4 = @mo_scont4,mo_scont5 = @mo_scont5,mo_scont6 = @mo_scont6,mo_flprznet = @mo_flprznet,mo_flforf = @mo_flforf,mo_umprz = @mo_umprz,mo_fase = @mo_fase,mo_codforn = @mo_codforn,mo_costo = @mo_costo,mo_perrica = @mo_perrica,mo_pathfile = @mo_pathfile,mo_codtpro = @mo_codtpro,mo_abband = @mo_abband,mo_datconf = @mo_datconf,mo_codmsos = @mo_codmsos,mo_codattp = @mo_codattp,mo_codrica = @mo_codrica,mo_apriga = @mo_apriga WHERE codditt = @codditt AND mo_tipork = @mo_tipork AND mo_anno = @mo_anno AND mo_serie = @mo_serie AND mo_numord = @mo_numord AND mo_vers = @mo_vers AND mo_riga = @mo_riga";
            return cmd;
        }

        /// <summary>
        /// A result of 0 rows would come back, with no exception here, when no row has this key.
        /// </summary>
        public int Update()
        {
			return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        /// Builds a DELETE that uses only the seven key parameters, bound with the same
        /// null-to-DBNull rule as AddParameters. Verifica is not called, since no string is
        /// written. A null key field matches no row for the same reason as in Update.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {
            SqlCommand cmd = new SqlCommand();
			SqlParameter paramcodditt;
            if (this._codditt == null) 
            { 
                paramcodditt = new SqlParameter("@codditt", System.DBNull.Value); 
            } 
            else 
            { 
                paramcodditt = new SqlParameter("@codditt", this._codditt); 
            }
			paramcodditt.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(paramcodditt);
			SqlParameter parammo_tipork;
            if (this._mo_tipork == null) 
            { 
                parammo_tipork = new SqlParameter("@mo_tipork", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_tipork = new SqlParameter("@mo_tipork", this._mo_tipork); 
            }
			parammo_tipork.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_tipork);
			SqlParameter parammo_anno;
            if (!this._mo_anno.HasValue) 
            { 
                parammo_anno = new SqlParameter("@mo_anno", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_anno = new SqlParameter("@mo_anno", this._mo_anno); 
            }
			parammo_anno.SqlDbType=SqlDbType.SmallInt;
            cmd.Parameters.Add(parammo_anno);
			SqlParameter parammo_serie;
            if (this._mo_serie == null) 
            { 
                parammo_serie = new SqlParameter("@mo_serie", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_serie = new SqlParameter("@mo_serie", this._mo_serie); 
            }
			parammo_serie.SqlDbType=SqlDbType.VarChar;
            cmd.Parameters.Add(parammo_serie);
			SqlParameter parammo_numord;
            if (!this._mo_numord.HasValue) 
            { 
                parammo_numord = new SqlParameter("@mo_numord", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_numord = new SqlParameter("@mo_numord", this._mo_numord); 
            }
			parammo_numord.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_numord);
			SqlParameter parammo_vers;
            if (!this._mo_vers.HasValue) 
            { 
                parammo_vers = new SqlParameter("@mo_vers", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_vers = new SqlParameter("@mo_vers", this._mo_vers); 
            }
			parammo_vers.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_vers);
			SqlParameter parammo_riga;
            if (!this._mo_riga.HasValue) 
            { 
                parammo_riga = new SqlParameter("@mo_riga", System.DBNull.Value); 
            } 
            else 
            { 
                parammo_riga = new SqlParameter("@mo_riga", this._mo_riga); 
            }
			parammo_riga.SqlDbType=SqlDbType.Int;
            cmd.Parameters.Add(parammo_riga);
            // T-SQL allows DELETE without FROM, so this names the table directly.
            cmd.CommandText = "DELETE movoff WHERE codditt = @codditt AND mo_tipork = @mo_tipork AND mo_anno = @mo_anno AND mo_serie = @mo_serie AND mo_numord = @mo_numord AND mo_vers = @mo_vers AND mo_riga = @mo_riga";
            return cmd;
        }

        /// <summary>
        /// Passes the command to TnetSql.ExecuteNonQuery; the object's fields and IsNew are not
        /// changed afterwards.
        /// </summary>
        public int Delete()
        {
			return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        /// Chooses INSERT or UPDATE from IsNew. IsNew stays true after an insert, so calling Save
        /// twice on a new object runs Insert twice with the same key; set IsNew to false after the
        /// first save to update later.
        /// </summary>
        public void Save()
        {
            if (this.IsNew) { this.Insert(); } else { this.Update(); }
        }

        /// <summary>
        /// Same choice as Save but returns the command unrun, so several commands can be executed
        /// together by the caller.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (this.IsNew) { return this.GetInsertCommand(); } else { return this.GetUpdateCommand(); }
        }
        #endregion

        #region Others Methods
        
        /// <summary>
        /// Enforces the maximum string lengths before insert or update; the same numbers are
        /// returned by GetLength. Null and empty strings pass every check, and length counts .NET
        /// characters. The first field that is too long throws an Exception whose message names
        /// that field and its limit, and later fields are not checked.
        /// </summary>
        private void Verifica()
        {
            // Example: a 13-character codditt throws; 12 characters passes.
            if (!string.IsNullOrEmpty(this._codditt) && this._codditt.Length > 12) { throw new System.Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_tipork) && this._mo_tipork.Length > 1) { throw new System.Exception("Campo mo_tipork: la lunghezza eccede i 1 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_serie) && this._mo_serie.Length > 1) { throw new System.Exception("Campo mo_serie: la lunghezza eccede i 1 caratteri consentiti"); }
            // The constructor default " " is one character and passes the 18-character limit.
            if (!string.IsNullOrEmpty(this._mo_codart) && this._mo_codart.Length > 18) { throw new System.Exception("Campo mo_codart: la lunghezza eccede i 18 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_unmis) && this._mo_unmis.Length > 3) { throw new System.Exception("Campo mo_unmis: la lunghezza eccede i 3 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_descr) && this._mo_descr.Length > 40) { throw new System.Exception("Campo mo_descr: la lunghezza eccede i 40 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_flevas) && this._mo_flevas.Length > 1) { throw new System.Exception("Campo mo_flevas: la lunghezza eccede i 1 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_stasino) && this._mo_stasino.Length > 1) { throw new System.Exception("Campo mo_stasino: la lunghezza eccede i 1 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_codcfam) && this._mo_codcfam.Length > 4) { throw new System.Exception("Campo mo_codcfam: la lunghezza eccede i 4 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_desint) && this._mo_desint.Length > 40) { throw new System.Exception("Campo mo_desint: la lunghezza eccede i 40 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_ump) && this._mo_ump.Length > 3) { throw new System.Exception("Campo mo_ump: la lunghezza eccede i 3 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_confermato) && this._mo_confermato.Length > 1) { throw new System.Exception("Campo mo_confermato: la lunghezza eccede i 1 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_rilasciato) && this._mo_rilasciato.Length > 1) { throw new System.Exception("Campo mo_rilasciato: la lunghezza eccede i 1 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_flkit) && this._mo_flkit.Length > 1) { throw new System.Exception("Campo mo_flkit: la lunghezza eccede i 1 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_flprznet) && this._mo_flprznet.Length > 1) { throw new System.Exception("Campo mo_flprznet: la lunghezza eccede i 1 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_flforf) && this._mo_flforf.Length > 1) { throw new System.Exception("Campo mo_flforf: la lunghezza eccede i 1 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_umprz) && this._mo_umprz.Length > 3) { throw new System.Exception("Campo mo_umprz: la lunghezza eccede i 3 caratteri consentiti"); }
            // A 256-character path throws here, before GetInsertCommand or GetUpdateCommand binds
            // anything.
            if (!string.IsNullOrEmpty(this._mo_pathfile) && this._mo_pathfile.Length > 255) { throw new System.Exception("Campo mo_pathfile: la lunghezza eccede i 255 caratteri consentiti"); }
            if (!string.IsNullOrEmpty(this._mo_abband) && this._mo_abband.Length > 1) { throw new System.Exception("Campo mo_abband: la lunghezza eccede i 1 caratteri consentiti"); }
        }
        
        /// <summary>
        /// Returns the maximum length of a string column by exact, case-sensitive name, using the
        /// same limits as Verifica. Example: "mo_descr" gives 40, "MO_DESCR" gives -1. Numeric,
        /// date and unknown column names, and mo_note, which Verifica does not limit, give -1.
        /// </summary>
        public static int GetLength(string campo)
        {
            if (campo == "codditt") { return 12; }
            if (campo == "mo_tipork") { return 1; }
            if (campo == "mo_serie") { return 1; }
            if (campo == "mo_codart") { return 18; }
            if (campo == "mo_unmis") { return 3; }
            if (campo == "mo_descr") { return 40; }
            if (campo == "mo_flevas") { return 1; }
            if (campo == "mo_stasino") { return 1; }
            if (campo == "mo_codcfam") { return 4; }
            if (campo == "mo_desint") { return 40; }
            if (campo == "mo_ump") { return 3; }
            if (campo == "mo_confermato") { return 1; }
            if (campo == "mo_rilasciato") { return 1; }
            if (campo == "mo_flkit") { return 1; }
            if (campo == "mo_flprznet") { return 1; }
            if (campo == "mo_flforf") { return 1; }
            if (campo == "mo_umprz") { return 3; }
            if (campo == "mo_pathfile") { return 255; }
            if (campo == "mo_abband") { return 1; }
            // -1 means no limit is known for the name given.
            return -1;
        }
        #endregion

        #region Public Static Functions
        
        /// <summary>
        /// Returns the testoff rows whose header key matches the given values, as a DataTable from
        /// TnetSql.ExecuteReaderBus, which receives idDb with the command. The par_tm_* arguments
        /// map onto the td_* columns, and par_tm_numdoc is compared with td_numord. The query text
        /// is fixed and every value goes in as a parameter.
        /// </summary>
        public static System.Data.DataTable GetOfferta(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, object par_tm_vers, string idDb)
        {
            string _sql = @"SELECT *
                    FROM testoff
                    WHERE codditt=@codditt
                        AND td_tipork=@td_tipork
                        AND td_anno=@td_anno
                        AND td_serie=@td_serie
                        AND td_numord=@td_numord
                        AND td_vers=@td_vers";
            System.Data.SqlClient.SqlCommand _cmd = new System.Data.SqlClient.SqlCommand() { CommandText = _sql };
            // Each argument goes into Value as given; ADO.NET treats a parameter whose Value is a
            // null reference as not supplied, so callers pass DBNull.Value when they mean SQL
            // NULL.
            _cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
            _cmd.Parameters.Add("@td_tipork", System.Data.SqlDbType.VarChar).Value = par_tm_tipork;
            // The year is bound as Int here, while the entity binds mo_anno as SmallInt.
            _cmd.Parameters.Add("@td_anno", System.Data.SqlDbType.Int).Value = par_tm_anno;
            _cmd.Parameters.Add("@td_serie", System.Data.SqlDbType.VarChar).Value = par_tm_serie;
            _cmd.Parameters.Add("@td_numord", System.Data.SqlDbType.Int).Value = par_tm_numdoc;
            _cmd.Parameters.Add("@td_vers", System.Data.SqlDbType.Int).Value = par_tm_vers;

            // The result comes straight from ExecuteReaderBus with no further checks.
            return TnetSql.ExecuteReaderBus(_cmd, idDb);
        }

        /// <summary>
        /// Returns td_codlead for one document header as a string. Only the first row's first
        /// column is read; with no row or a null table it returns an empty string.
        /// </summary>
        public static string GetLeadByOfferta(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, object par_tm_vers, string idDb)
        {
            string _sql = @"SELECT td_codlead
                    FROM testoff
                    WHERE codditt=@codditt
                        AND td_tipork=@td_tipork
                        AND td_anno=@td_anno
                        AND td_serie=@td_serie
                        AND td_numord=@td_numord
                        AND td_vers=@td_vers";
            System.Data.SqlClient.SqlCommand _cmd = new System.Data.SqlClient.SqlCommand() { CommandText = _sql };
            _cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
            _cmd.Parameters.Add("@td_tipork", System.Data.SqlDbType.VarChar).Value = par_tm_tipork;
            _cmd.Parameters.Add("@td_anno", System.Data.SqlDbType.Int).Value = par_tm_anno;
            _cmd.Parameters.Add("@td_serie", System.Data.SqlDbType.VarChar).Value = par_tm_serie;
            _cmd.Parameters.Add("@td_numord", System.Data.SqlDbType.Int).Value = par_tm_numdoc;
            _cmd.Parameters.Add("@td_vers", System.Data.SqlDbType.Int).Value = par_tm_vers;

            System.Data.DataTable tbl = TnetSql.ExecuteReaderBus(_cmd, idDb);
            // Guards against both a null table and an empty result before indexing row 0.
            if (tbl != null && tbl.Rows.Count > 0)
            {
                // A NULL td_codlead comes back as DBNull, whose ToString is the empty string, so
                // it looks the same as "no row".
                return tbl.Rows[0][0].ToString();
            }

            return "";
        }

        /// <summary>
        /// Returns the an_conto linked to a document header through its lead, as a string. The
        /// INNER JOIN drops the header when no lead matches td_codlead, giving an empty string; the
        /// LEFT JOIN keeps the row when the lead has no anagra match, and the NULL an_conto also
        /// turns into an empty string.
        /// </summary>
        public static string GetClienteByOfferta(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, object par_tm_vers, string idDb)
        {
            // testoff.codditt is qualified because leads and anagra also have codditt; the other
            // WHERE columns exist only in testoff.
            string _sql = @"SELECT anagra.an_conto
                    FROM testoff INNER JOIN
                         leads ON testoff.codditt = leads.codditt AND testoff.td_codlead = leads.le_codlead LEFT OUTER JOIN
                         anagra ON leads.codditt = anagra.codditt AND leads.le_conto = anagra.an_conto
                    WHERE testoff.codditt=@codditt
                        AND td_tipork=@td_tipork
                        AND td_anno=@td_anno
                        AND td_serie=@td_serie
                        AND td_numord=@td_numord
                        AND td_vers=@td_vers";
            System.Data.SqlClient.SqlCommand _cmd = new System.Data.SqlClient.SqlCommand() { CommandText = _sql };
            _cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
            _cmd.Parameters.Add("@td_tipork", System.Data.SqlDbType.VarChar).Value = par_tm_tipork;
            _cmd.Parameters.Add("@td_anno", System.Data.SqlDbType.Int).Value = par_tm_anno;
            _cmd.Parameters.Add("@td_serie", System.Data.SqlDbType.VarChar).Value = par_tm_serie;
            _cmd.Parameters.Add("@td_numord", System.Data.SqlDbType.Int).Value = par_tm_numdoc;
            _cmd.Parameters.Add("@td_vers", System.Data.SqlDbType.Int).Value = par_tm_vers;

            System.Data.DataTable tbl = TnetSql.ExecuteReaderBus(_cmd, idDb);
            if (tbl != null && tbl.Rows.Count > 0)
            {
                // Only the first row is used; with no ORDER BY, which row comes first is not fixed
                // if the joins produce several.
                return tbl.Rows[0][0].ToString();
            }

            return "";
        }

        /// <summary>
        /// Lists each distinct article code used in one document version, as rows of codditt and
        /// ec_codart. mo_riga is not filtered, so all rows of the version are merged: rows with
        /// articles A, A and B give two rows, A and B.
        /// </summary>
        public static System.Data.DataTable GetDistinctArticoli(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, object par_tm_vers, string idDb)
        {
            // The alias ec_codart is the name callers must read from the returned table, not
            // mo_codart.
            string _sql = @"SELECT DISTINCT codditt, mo_codart AS ec_codart 
                    FROM movoff
                    WHERE codditt=@codditt
                        AND mo_tipork=@mo_tipork
                        AND mo_anno=@mo_anno
                        AND mo_serie=@mo_serie
                        AND mo_numord=@mo_numord
                        AND mo_vers=@mo_vers";
            System.Data.SqlClient.SqlCommand _cmd = new System.Data.SqlClient.SqlCommand() { CommandText = _sql };
            _cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
            _cmd.Parameters.Add("@mo_tipork", System.Data.SqlDbType.VarChar).Value = par_tm_tipork;
            _cmd.Parameters.Add("@mo_anno", System.Data.SqlDbType.Int).Value = par_tm_anno;
            _cmd.Parameters.Add("@mo_serie", System.Data.SqlDbType.VarChar).Value = par_tm_serie;
            _cmd.Parameters.Add("@mo_numord", System.Data.SqlDbType.Int).Value = par_tm_numdoc;
            _cmd.Parameters.Add("@mo_vers", System.Data.SqlDbType.Int).Value = par_tm_vers;

            return TnetSql.ExecuteReaderBus(_cmd, idDb);
        }

        /// <summary>
        /// Returns every column of all movoff rows for one document version as a DataTable, without
        /// building movoff objects, so DBNull values stay DBNull instead of taking constructor
        /// defaults.
        /// </summary>
        public static System.Data.DataTable GetRighe(object par_codditt, object par_tm_tipork, object par_tm_anno, object par_tm_serie, object par_tm_numdoc, object par_tm_vers, string idDb)
        {
            // DISTINCT over all columns removes only rows that are equal in every column; rows
            // that differ in mo_riga all stay.
            string _sql = @"SELECT DISTINCT * 
                    FROM movoff
                    WHERE codditt=@codditt
                        AND mo_tipork=@mo_tipork
                        AND mo_anno=@mo_anno
                        AND mo_serie=@mo_serie
                        AND mo_numord=@mo_numord
                        AND mo_vers=@mo_vers";
            System.Data.SqlClient.SqlCommand _cmd = new System.Data.SqlClient.SqlCommand() { CommandText = _sql };
            _cmd.Parameters.Add("@codditt", System.Data.SqlDbType.VarChar).Value = par_codditt;
            _cmd.Parameters.Add("@mo_tipork", System.Data.SqlDbType.VarChar).Value = par_tm_tipork;
            _cmd.Parameters.Add("@mo_anno", System.Data.SqlDbType.Int).Value = par_tm_anno;
            _cmd.Parameters.Add("@mo_serie", System.Data.SqlDbType.VarChar).Value = par_tm_serie;
            _cmd.Parameters.Add("@mo_numord", System.Data.SqlDbType.Int).Value = par_tm_numdoc;
            _cmd.Parameters.Add("@mo_vers", System.Data.SqlDbType.Int).Value = par_tm_vers;

            return TnetSql.ExecuteReaderBus(_cmd, idDb);
        }
        #endregion
		
		#region Public Columns Struct
		/// <summary>
		/// Constant column names for building queries without string literals, as GetByPk does with
		/// AddWhereUguale. Each value equals its member name and the database column name, so
		/// renaming a column means changing the constant, the SQL texts, the parameter names and
		/// the reader lookups together.
		/// </summary>
		public struct Columns
		{
			public const string codditt = "codditt";
			public const string mo_tipork = "mo_tipork";
			public const string mo_anno = "mo_anno";
			public const string mo_serie = "mo_serie";
			public const string mo_numord = "mo_numord";
			public const string mo_vers = "mo_vers";
			public const string mo_riga = "mo_riga";
			public const string mo_codart = "mo_codart";
			public const string mo_datcons = "mo_datcons";
			public const string mo_consggconf = "mo_consggconf";
			public const string mo_unmis = "mo_unmis";
			public const string mo_descr = "mo_descr";
			public const string mo_colli = "mo_colli";
			public const string mo_quant = "mo_quant";
			public const string mo_flevas = "mo_flevas";
			public const string mo_prezzo = "mo_prezzo";
			public const string mo_scont1 = "mo_scont1";
			public const string mo_scont2 = "mo_scont2";
			public const string mo_scont3 = "mo_scont3";
			public const string mo_codiva = "mo_codiva";
			public const string mo_preziva = "mo_preziva";
			public const string mo_prezvalc = "mo_prezvalc";
			public const string mo_note = "mo_note";
			public const string mo_stasino = "mo_stasino";
			public const string mo_prelist = "mo_prelist";
			public const string mo_codcfam = "mo_codcfam";
			public const string mo_valore = "mo_valore";
			public const string mo_desint = "mo_desint";
			public const string mo_ump = "mo_ump";
			public const string mo_confermato = "mo_confermato";
			public const string mo_rilasciato = "mo_rilasciato";
			public const string mo_misura1 = "mo_misura1";
			public const string mo_misura2 = "mo_misura2";
			public const string mo_misura3 = "mo_misura3";
			public const string mo_ultagg = "mo_ultagg";
			public const string mo_perqta = "mo_perqta";
			public const string mo_flkit = "mo_flkit";
			public const string mo_ktriga = "mo_ktriga";
			public const string mo_prezivav = "mo_prezivav";
			public const string mo_valorev = "mo_valorev";
			public const string mo_scont4 = "mo_scont4";
			public const string mo_scont5 = "mo_scont5";
			public const string mo_scont6 = "mo_scont6";
			public const string mo_flprznet = "mo_flprznet";
			public const string mo_flforf = "mo_flforf";
			public const string mo_umprz = "mo_umprz";
			public const string mo_fase = "mo_fase";
			public const string mo_codforn = "mo_codforn";
			public const string mo_costo = "mo_costo";
			public const string mo_perrica = "mo_perrica";
			public const string mo_pathfile = "mo_pathfile";
			public const string mo_codtpro = "mo_codtpro";
			public const string mo_abband = "mo_abband";
			public const string mo_datconf = "mo_datconf";
			public const string mo_codmsos = "mo_codmsos";
			public const string mo_codattp = "mo_codattp";
			public const string mo_codrica = "mo_codrica";
			public const string mo_apriga = "mo_apriga";
		}
        #endregion

        #region Public Columns Fix Struct
        /// <summary>
        /// Names of the three string date properties (mo_datcons_Str, mo_ultagg_Str,
        /// mo_datconf_Str). These are property names, not table columns, so they do not belong in
        /// SQL text.
        /// </summary>
        public struct ColumnsFix
        {
            public const string mo_datcons_Str = "mo_datcons_Str";
            public const string mo_ultagg_Str = "mo_ultagg_Str";
            public const string mo_datconf_Str = "mo_datconf_Str";
        }
        #endregion
    }
}
