/*
 * Maps the tabcauc table to an object with one nullable field per column and carries its own read
 * and write SQL. Reads go through GetByDataReader, which runs a command on a new connection (the
 * default TnetSql connection, or one chosen by idDb) and builds each object with GetByReaderRow.
 * GetByReaderRow starts from constructor defaults and overwrites only non-NULL columns. Writes go
 * through AddParameters, which binds every field as a typed parameter; GetInsertCommand and
 * GetUpdateCommand first run Verifica for string length limits, and Save picks between them by
 * IsNew. Ordered reads accept a column list only after CheckOrderBy matches it against an
 * identifier pattern.
 */
namespace DB
{
    using System;
    using System.Data;
    using System.Data.SqlClient;
    using System.Globalization;
    using System.Text.RegularExpressions;

    public class tabcauc : EntityGeneric
    {

        #region Private Variables

        /// <summary>
        /// Key column. UPDATE and DELETE find the row by tb_codcauc, and GetByPk filters on it. It
        /// is bound as SmallInt, so it must fit a short.
        /// </summary>
        private short? _tb_codcauc;
        private string _tb_descauc;
        /// <summary>
        /// One-character code. The constructor sets it to a space and Verifica rejects anything
        /// longer than 1.
        /// </summary>
        private string _tb_tipreg;
        private string _tb_tipmov;
        /// <summary>
        /// Int column, bound as SqlDbType.Int. The constructor sets it to 0, so a new object never
        /// sends NULL for it unless a caller sets null.
        /// </summary>
        private int? _tb_contiva;
        /// <summary>
        /// The three tb_obb... fields start as "N" and are limited to one character.
        /// </summary>
        private string _tb_obbddoc;
        private string _tb_obbndoc;
        private string _tb_obbnpro;
        /// <summary>
        /// tb_tcd_1 to tb_tcd_5 are one-character strings starting as a space. Numbers 6 to 10 of
        /// these columns are declared further down after tb_caumovc.
        /// </summary>
        private string _tb_tcd_1;
        private string _tb_tcd_2;
        private string _tb_tcd_3;
        private string _tb_tcd_4;
        private string _tb_tcd_5;
        /// <summary>
        /// tb_cd_1 to tb_cd_5 are ints starting at 0 and bound as Int.
        /// </summary>
        private int? _tb_cd_1;
        private int? _tb_cd_2;
        private int? _tb_cd_3;
        private int? _tb_cd_4;
        private int? _tb_cd_5;
        /// <summary>
        /// tb_tca_1 to tb_tca_5 follow the tb_tcd_N rules: one character, a space by default.
        /// </summary>
        private string _tb_tca_1;
        private string _tb_tca_2;
        private string _tb_tca_3;
        private string _tb_tca_4;
        private string _tb_tca_5;
        /// <summary>
        /// tb_ca_1 to tb_ca_5 follow the tb_cd_N rules: int, 0 by default.
        /// </summary>
        private int? _tb_ca_1;
        private int? _tb_ca_2;
        private int? _tb_ca_3;
        private int? _tb_ca_4;
        private int? _tb_ca_5;
        /// <summary>
        /// SmallInt columns are held as short?, so a value read from the database must fit in a
        /// short or Convert.ToInt16 throws.
        /// </summary>
        private short? _tb_numregi;
        private short? _tb_totmacq;
        /// <summary>
        /// tb_segnoiva and tb_segnoiva2 start as a single space, which passes Verifica because its
        /// length is exactly 1.
        /// </summary>
        private string _tb_segnoiva;
        private int? _tb_contiva2;
        private string _tb_segnoiva2;
        private string _tb_tipreg2;
        private short? _tb_numregi2;
        /// <summary>
        /// The three tb_fl... fields start as "N" and are limited to one character.
        /// </summary>
        private string _tb_flcesp;
        private string _tb_flriten;
        private string _tb_flintra;
        private short? _tb_caumovc;
        /// <summary>
        /// Second block of the numbered columns, numbers 6 to 10, with the same types, defaults and
        /// limits as 1 to 5.
        /// </summary>
        private string _tb_tcd_6;
        private string _tb_tcd_7;
        private string _tb_tcd_8;
        private string _tb_tcd_9;
        private string _tb_tcd_10;
        private int? _tb_cd_6;
        private int? _tb_cd_7;
        private int? _tb_cd_8;
        private int? _tb_cd_9;
        private int? _tb_cd_10;
        private string _tb_tca_6;
        private string _tb_tca_7;
        private string _tb_tca_8;
        private string _tb_tca_9;
        private string _tb_tca_10;
        private int? _tb_ca_6;
        private int? _tb_ca_7;
        private int? _tb_ca_8;
        private int? _tb_ca_9;
        private int? _tb_ca_10;
        /// <summary>
        /// One-character code, a space by default.
        /// </summary>
        private string _tb_gestdtciva;
        private short? _tb_ccontriva;
        private short? _tb_ccontriva2;
        private short? _tb_caucsec;
        /// <summary>
        /// tb_tipcont, tb_pnint, tb_tipuso and tb_prisec start as "0", "E", "3" and "S". Each is
        /// checked for a length of at most 1.
        /// </summary>
        private string _tb_tipcont;
        private string _tb_pnint;
        private string _tb_tipuso;
        private string _tb_prisec;
        private short? _tb_codcause;
        private short? _tb_codcaupse;
        private short? _tb_codcaupor;
        private string _tb_tdociva;
        private string _tb_stlg;
        private string _tb_seqobb;
        /// <summary>
        /// tb_codcaucal has no constructor default, so it stays null until set or loaded, and
        /// AddParameters then sends DBNull. Verifica caps it at 4 characters.
        /// </summary>
        private string _tb_codcaucal;
        /// <summary>
        /// Starts as a single space and is capped at 12 characters.
        /// </summary>
        private string _tb_codpcon;
        /// <summary>
        /// Both dates get fixed defaults in the constructor, one far in the past and one far in the
        /// future, so a new object does not send NULL for them.
        /// </summary>
        private DateTime? _tb_cdatini;
        private DateTime? _tb_cdatfin;
        /// <summary>
        /// True for objects made with new, false after GetByReaderRow. Save and GetSaveCommand use
        /// it to choose between INSERT and UPDATE.
        /// </summary>
        private bool _IsNew;

        #endregion

        #region Public Properties

        /// <summary>
        /// Plain accessors follow. None of them validates, so a string that is too long is caught
        /// only when Verifica runs inside GetInsertCommand or GetUpdateCommand.
        /// </summary>
        public short? tb_codcauc
        {
            get { return _tb_codcauc; }
            set { _tb_codcauc = value; }
        }

        /// <summary>
        /// No default, so a new object holds null here until set. Verifica allows up to 30
        /// characters.
        /// </summary>
        public string tb_descauc
        {
            get { return _tb_descauc; }
            set { _tb_descauc = value; }
        }

        public string tb_tipreg
        {
            get { return _tb_tipreg; }
            set { _tb_tipreg = value; }
        }

        public string tb_tipmov
        {
            get { return _tb_tipmov; }
            set { _tb_tipmov = value; }
        }

        /// <summary>
        /// Accepts null; AddParameters turns a null into DBNull.Value.
        /// </summary>
        public int? tb_contiva
        {
            get { return _tb_contiva; }
            set { _tb_contiva = value; }
        }

        public string tb_obbddoc
        {
            get { return _tb_obbddoc; }
            set { _tb_obbddoc = value; }
        }

        public string tb_obbndoc
        {
            get { return _tb_obbndoc; }
            set { _tb_obbndoc = value; }
        }

        public string tb_obbnpro
        {
            get { return _tb_obbnpro; }
            set { _tb_obbnpro = value; }
        }

        /// <summary>
        /// Assigning a string longer than one character succeeds here and fails later in Verifica.
        /// </summary>
        public string tb_tcd_1
        {
            get { return _tb_tcd_1; }
            set { _tb_tcd_1 = value; }
        }

        public string tb_tcd_2
        {
            get { return _tb_tcd_2; }
            set { _tb_tcd_2 = value; }
        }

        public string tb_tcd_3
        {
            get { return _tb_tcd_3; }
            set { _tb_tcd_3 = value; }
        }

        public string tb_tcd_4
        {
            get { return _tb_tcd_4; }
            set { _tb_tcd_4 = value; }
        }

        public string tb_tcd_5
        {
            get { return _tb_tcd_5; }
            set { _tb_tcd_5 = value; }
        }

        /// <summary>
        /// NN_tb_cd_1 further down gives the same value with null read as 0.
        /// </summary>
        public int? tb_cd_1
        {
            get { return _tb_cd_1; }
            set { _tb_cd_1 = value; }
        }

        public int? tb_cd_2
        {
            get { return _tb_cd_2; }
            set { _tb_cd_2 = value; }
        }

        public int? tb_cd_3
        {
            get { return _tb_cd_3; }
            set { _tb_cd_3 = value; }
        }

        public int? tb_cd_4
        {
            get { return _tb_cd_4; }
            set { _tb_cd_4 = value; }
        }

        public int? tb_cd_5
        {
            get { return _tb_cd_5; }
            set { _tb_cd_5 = value; }
        }

        public string tb_tca_1
        {
            get { return _tb_tca_1; }
            set { _tb_tca_1 = value; }
        }

        public string tb_tca_2
        {
            get { return _tb_tca_2; }
            set { _tb_tca_2 = value; }
        }

        public string tb_tca_3
        {
            get { return _tb_tca_3; }
            set { _tb_tca_3 = value; }
        }

        public string tb_tca_4
        {
            get { return _tb_tca_4; }
            set { _tb_tca_4 = value; }
        }

        public string tb_tca_5
        {
            get { return _tb_tca_5; }
            set { _tb_tca_5 = value; }
        }

        public int? tb_ca_1
        {
            get { return _tb_ca_1; }
            set { _tb_ca_1 = value; }
        }

        public int? tb_ca_2
        {
            get { return _tb_ca_2; }
            set { _tb_ca_2 = value; }
        }

        public int? tb_ca_3
        {
            get { return _tb_ca_3; }
            set { _tb_ca_3 = value; }
        }

        public int? tb_ca_4
        {
            get { return _tb_ca_4; }
            set { _tb_ca_4 = value; }
        }

        public int? tb_ca_5
        {
            get { return _tb_ca_5; }
            set { _tb_ca_5 = value; }
        }

        /// <summary>
        /// Stored as short?; the NN_tb_numregi getter returns 0 in place of null.
        /// </summary>
        public short? tb_numregi
        {
            get { return _tb_numregi; }
            set { _tb_numregi = value; }
        }

        public short? tb_totmacq
        {
            get { return _tb_totmacq; }
            set { _tb_totmacq = value; }
        }

        public string tb_segnoiva
        {
            get { return _tb_segnoiva; }
            set { _tb_segnoiva = value; }
        }

        /// <summary>
        /// Int counterpart of tb_contiva; NN_tb_contiva2 reads a null as 0.
        /// </summary>
        public int? tb_contiva2
        {
            get { return _tb_contiva2; }
            set { _tb_contiva2 = value; }
        }

        public string tb_segnoiva2
        {
            get { return _tb_segnoiva2; }
            set { _tb_segnoiva2 = value; }
        }

        public string tb_tipreg2
        {
            get { return _tb_tipreg2; }
            set { _tb_tipreg2 = value; }
        }

        public short? tb_numregi2
        {
            get { return _tb_numregi2; }
            set { _tb_numregi2 = value; }
        }

        public string tb_flcesp
        {
            get { return _tb_flcesp; }
            set { _tb_flcesp = value; }
        }

        public string tb_flriten
        {
            get { return _tb_flriten; }
            set { _tb_flriten = value; }
        }

        public string tb_flintra
        {
            get { return _tb_flintra; }
            set { _tb_flintra = value; }
        }

        /// <summary>
        /// SmallInt column; NN_tb_caumovc reads a null as 0.
        /// </summary>
        public short? tb_caumovc
        {
            get { return _tb_caumovc; }
            set { _tb_caumovc = value; }
        }

        /// <summary>
        /// Start of the numbered columns 6 to 10; they behave like 1 to 5.
        /// </summary>
        public string tb_tcd_6
        {
            get { return _tb_tcd_6; }
            set { _tb_tcd_6 = value; }
        }

        public string tb_tcd_7
        {
            get { return _tb_tcd_7; }
            set { _tb_tcd_7 = value; }
        }

        public string tb_tcd_8
        {
            get { return _tb_tcd_8; }
            set { _tb_tcd_8 = value; }
        }

        public string tb_tcd_9
        {
            get { return _tb_tcd_9; }
            set { _tb_tcd_9 = value; }
        }

        public string tb_tcd_10
        {
            get { return _tb_tcd_10; }
            set { _tb_tcd_10 = value; }
        }

        public int? tb_cd_6
        {
            get { return _tb_cd_6; }
            set { _tb_cd_6 = value; }
        }

        public int? tb_cd_7
        {
            get { return _tb_cd_7; }
            set { _tb_cd_7 = value; }
        }

        public int? tb_cd_8
        {
            get { return _tb_cd_8; }
            set { _tb_cd_8 = value; }
        }

        public int? tb_cd_9
        {
            get { return _tb_cd_9; }
            set { _tb_cd_9 = value; }
        }

        public int? tb_cd_10
        {
            get { return _tb_cd_10; }
            set { _tb_cd_10 = value; }
        }

        public string tb_tca_6
        {
            get { return _tb_tca_6; }
            set { _tb_tca_6 = value; }
        }

        public string tb_tca_7
        {
            get { return _tb_tca_7; }
            set { _tb_tca_7 = value; }
        }

        public string tb_tca_8
        {
            get { return _tb_tca_8; }
            set { _tb_tca_8 = value; }
        }

        public string tb_tca_9
        {
            get { return _tb_tca_9; }
            set { _tb_tca_9 = value; }
        }

        public string tb_tca_10
        {
            get { return _tb_tca_10; }
            set { _tb_tca_10 = value; }
        }

        public int? tb_ca_6
        {
            get { return _tb_ca_6; }
            set { _tb_ca_6 = value; }
        }

        public int? tb_ca_7
        {
            get { return _tb_ca_7; }
            set { _tb_ca_7 = value; }
        }

        public int? tb_ca_8
        {
            get { return _tb_ca_8; }
            set { _tb_ca_8 = value; }
        }

        public int? tb_ca_9
        {
            get { return _tb_ca_9; }
            set { _tb_ca_9 = value; }
        }

        public int? tb_ca_10
        {
            get { return _tb_ca_10; }
            set { _tb_ca_10 = value; }
        }

        public string tb_gestdtciva
        {
            get { return _tb_gestdtciva; }
            set { _tb_gestdtciva = value; }
        }

        /// <summary>
        /// tb_ccontriva and tb_ccontriva2 are SmallInt columns that start at 0.
        /// </summary>
        public short? tb_ccontriva
        {
            get { return _tb_ccontriva; }
            set { _tb_ccontriva = value; }
        }

        public short? tb_ccontriva2
        {
            get { return _tb_ccontriva2; }
            set { _tb_ccontriva2 = value; }
        }

        public short? tb_caucsec
        {
            get { return _tb_caucsec; }
            set { _tb_caucsec = value; }
        }

        public string tb_tipcont
        {
            get { return _tb_tipcont; }
            set { _tb_tipcont = value; }
        }

        public string tb_pnint
        {
            get { return _tb_pnint; }
            set { _tb_pnint = value; }
        }

        public string tb_tipuso
        {
            get { return _tb_tipuso; }
            set { _tb_tipuso = value; }
        }

        public string tb_prisec
        {
            get { return _tb_prisec; }
            set { _tb_prisec = value; }
        }

        /// <summary>
        /// tb_codcause, tb_codcaupse and tb_codcaupor are SmallInt columns that start at 0.
        /// </summary>
        public short? tb_codcause
        {
            get { return _tb_codcause; }
            set { _tb_codcause = value; }
        }

        public short? tb_codcaupse
        {
            get { return _tb_codcaupse; }
            set { _tb_codcaupse = value; }
        }

        public short? tb_codcaupor
        {
            get { return _tb_codcaupor; }
            set { _tb_codcaupor = value; }
        }

        public string tb_tdociva
        {
            get { return _tb_tdociva; }
            set { _tb_tdociva = value; }
        }

        /// <summary>
        /// One-character code starting as "S".
        /// </summary>
        public string tb_stlg
        {
            get { return _tb_stlg; }
            set { _tb_stlg = value; }
        }

        /// <summary>
        /// One-character code starting as "N".
        /// </summary>
        public string tb_seqobb
        {
            get { return _tb_seqobb; }
            set { _tb_seqobb = value; }
        }

        /// <summary>
        /// Stays null on new objects, since the constructor does not set it.
        /// </summary>
        public string tb_codcaucal
        {
            get { return _tb_codcaucal; }
            set { _tb_codcaucal = value; }
        }

        /// <summary>
        /// Up to 12 characters; the default single space counts as length 1.
        /// </summary>
        public string tb_codpcon
        {
            get { return _tb_codpcon; }
            set { _tb_codpcon = value; }
        }

        /// <summary>
        /// Nullable date; NN_tb_cdatini returns a non-null DateTime in its place.
        /// </summary>
        public DateTime? tb_cdatini
        {
            get { return _tb_cdatini; }
            set { _tb_cdatini = value; }
        }

        /// <summary>
        /// String view of _tb_cdatini. The getter uses TnetConvert.ToDataString, and the setter
        /// stores whatever TnetConvert.ToDatetimeOrNull returns in the same field. Assigning this
        /// property replaces tb_cdatini.
        /// </summary>
        public string tb_cdatini_Str
        {
            get { return TnetConvert.ToDataString(_tb_cdatini); }
            set { _tb_cdatini = TnetConvert.ToDatetimeOrNull(value); }

        }

        /// <summary>
        /// Nullable date; NN_tb_cdatfin gives a non-null view of it.
        /// </summary>
        public DateTime? tb_cdatfin
        {
            get { return _tb_cdatfin; }
            set { _tb_cdatfin = value; }
        }

        /// <summary>
        /// String view of _tb_cdatfin, with the same conversion pair as tb_cdatini_Str.
        /// </summary>
        public string tb_cdatfin_Str
        {
            get { return TnetConvert.ToDataString(_tb_cdatfin); }
            set { _tb_cdatfin = TnetConvert.ToDatetimeOrNull(value); }

        }

        /// <summary>
        /// NN_ getters return a field as a plain value. The short? field is boxed and passed to
        /// Convert.ToInt16(object), which returns 0 for null, so a null key gives 0 without
        /// reaching the catch. The catch returns 0 only if the conversion itself throws. Example: a
        /// field holding 12 returns 12, and a null field returns 0.
        /// </summary>
        public short NN_tb_codcauc
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_codcauc);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same pattern for an int column: null gives 0, and a stored 412 comes back as 412.
        /// </summary>
        public int NN_tb_contiva
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_contiva);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Null reads as 0. A real stored 0 and a NULL therefore look the same through this getter;
        /// use tb_cd_1 to tell them apart.
        /// </summary>
        public int NN_tb_cd_1
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_1);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same null-as-0 rule for tb_cd_2.
        /// </summary>
        public int NN_tb_cd_2
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_2);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same null-as-0 rule for tb_cd_3.
        /// </summary>
        public int NN_tb_cd_3
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_3);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same null-as-0 rule for tb_cd_4.
        /// </summary>
        public int NN_tb_cd_4
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_4);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Same null-as-0 rule for tb_cd_5.
        /// </summary>
        public int NN_tb_cd_5
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_5);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// tb_ca_1 to tb_ca_5 get the same int getter; each returns 0 for null.
        /// </summary>
        public int NN_tb_ca_1
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_1);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_ca_2
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_2);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_ca_3
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_3);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_ca_4
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_4);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_ca_5
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_5);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Short-typed getter: Convert.ToInt16 of the boxed field, 0 for null.
        /// </summary>
        public short NN_tb_numregi
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_numregi);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Short-typed getter for tb_totmacq, 0 for null.
        /// </summary>
        public short NN_tb_totmacq
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_totmacq);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Int getter for tb_contiva2, 0 for null.
        /// </summary>
        public int NN_tb_contiva2
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_contiva2);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Short getter for tb_numregi2, 0 for null.
        /// </summary>
        public short NN_tb_numregi2
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_numregi2);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Short getter for tb_caumovc, 0 for null.
        /// </summary>
        public short NN_tb_caumovc
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_caumovc);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Numbered getters 6 to 10 repeat the int pattern of 1 to 5.
        /// </summary>
        public int NN_tb_cd_6
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_6);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_cd_7
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_7);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_cd_8
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_8);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_cd_9
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_9);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_cd_10
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_cd_10);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// tb_ca_6 to tb_ca_10 follow the same pattern, returning 0 for null.
        /// </summary>
        public int NN_tb_ca_6
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_6);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_ca_7
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_7);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_ca_8
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_8);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_ca_9
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_9);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public int NN_tb_ca_10
        {
            get
            {
                try
                {
                    return Convert.ToInt32(this._tb_ca_10);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Short getter for tb_ccontriva, 0 for null.
        /// </summary>
        public short NN_tb_ccontriva
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_ccontriva);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Short getter for tb_ccontriva2, 0 for null.
        /// </summary>
        public short NN_tb_ccontriva2
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_ccontriva2);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// Short getter for tb_caucsec, 0 for null.
        /// </summary>
        public short NN_tb_caucsec
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_caucsec);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// The three tb_codcau... getters return 0 for null, like the others.
        /// </summary>
        public short NN_tb_codcause
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_codcause);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public short NN_tb_codcaupse
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_codcaupse);
                }
                catch
                {
                    return 0;
                }
            }
        }

        public short NN_tb_codcaupor
        {
            get
            {
                try
                {
                    return Convert.ToInt16(this._tb_codcaupor);
                }
                catch
                {
                    return 0;
                }
            }
        }

        /// <summary>
        /// For a null field, Convert.ToDateTime(object) returns DateTime.MinValue and does not
        /// throw, so the fixed date in the catch is returned only if the conversion fails. Callers
        /// testing for "no date" must therefore expect DateTime.MinValue here, not the catch value.
        /// </summary>
        public DateTime NN_tb_cdatini
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(this._tb_cdatini);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// Same rule as NN_tb_cdatini: a null gives DateTime.MinValue, and the catch value appears
        /// only when conversion throws.
        /// </summary>
        public DateTime NN_tb_cdatfin
        {
            get
            {
                try
                {
                    return Convert.ToDateTime(this._tb_cdatfin);
                }
                catch
                {
                    return new DateTime(1900, 1, 1);
                }
            }
        }

        /// <summary>
        /// The public setter lets callers force the choice made by Save; GetByReaderRow sets it to
        /// false after loading a row.
        /// </summary>
        public bool IsNew
        {
            get { return _IsNew; }
            set { _IsNew = value; }
        }

        #endregion

        /// <summary>
        /// Column names as constants. They match the names read in GetByReaderRow, the parameter
        /// names in AddParameters without the @, the SQL text, and the names tested by Verifica and
        /// GetLength. Renaming a column means changing all of these together.
        /// </summary>
        public struct Columns
        {
            /// <summary>
            /// Key column; it is the only column in the WHERE clauses of UPDATE and DELETE.
            /// </summary>
            public const string tb_codcauc = "tb_codcauc";
            public const string tb_descauc = "tb_descauc";
            public const string tb_tipreg = "tb_tipreg";
            public const string tb_tipmov = "tb_tipmov";
            public const string tb_contiva = "tb_contiva";
            public const string tb_obbddoc = "tb_obbddoc";
            public const string tb_obbndoc = "tb_obbndoc";
            public const string tb_obbnpro = "tb_obbnpro";
            public const string tb_tcd_1 = "tb_tcd_1";
            public const string tb_tcd_2 = "tb_tcd_2";
            public const string tb_tcd_3 = "tb_tcd_3";
            public const string tb_tcd_4 = "tb_tcd_4";
            public const string tb_tcd_5 = "tb_tcd_5";
            public const string tb_cd_1 = "tb_cd_1";
            public const string tb_cd_2 = "tb_cd_2";
            public const string tb_cd_3 = "tb_cd_3";
            public const string tb_cd_4 = "tb_cd_4";
            public const string tb_cd_5 = "tb_cd_5";
            public const string tb_tca_1 = "tb_tca_1";
            public const string tb_tca_2 = "tb_tca_2";
            public const string tb_tca_3 = "tb_tca_3";
            public const string tb_tca_4 = "tb_tca_4";
            public const string tb_tca_5 = "tb_tca_5";
            public const string tb_ca_1 = "tb_ca_1";
            public const string tb_ca_2 = "tb_ca_2";
            public const string tb_ca_3 = "tb_ca_3";
            public const string tb_ca_4 = "tb_ca_4";
            public const string tb_ca_5 = "tb_ca_5";
            public const string tb_numregi = "tb_numregi";
            public const string tb_totmacq = "tb_totmacq";
            public const string tb_segnoiva = "tb_segnoiva";
            public const string tb_contiva2 = "tb_contiva2";
            public const string tb_segnoiva2 = "tb_segnoiva2";
            public const string tb_tipreg2 = "tb_tipreg2";
            public const string tb_numregi2 = "tb_numregi2";
            public const string tb_flcesp = "tb_flcesp";
            public const string tb_flriten = "tb_flriten";
            public const string tb_flintra = "tb_flintra";
            public const string tb_caumovc = "tb_caumovc";
            public const string tb_tcd_6 = "tb_tcd_6";
            public const string tb_tcd_7 = "tb_tcd_7";
            public const string tb_tcd_8 = "tb_tcd_8";
            public const string tb_tcd_9 = "tb_tcd_9";
            public const string tb_tcd_10 = "tb_tcd_10";
            public const string tb_cd_6 = "tb_cd_6";
            public const string tb_cd_7 = "tb_cd_7";
            public const string tb_cd_8 = "tb_cd_8";
            public const string tb_cd_9 = "tb_cd_9";
            public const string tb_cd_10 = "tb_cd_10";
            public const string tb_tca_6 = "tb_tca_6";
            public const string tb_tca_7 = "tb_tca_7";
            public const string tb_tca_8 = "tb_tca_8";
            public const string tb_tca_9 = "tb_tca_9";
            public const string tb_tca_10 = "tb_tca_10";
            public const string tb_ca_6 = "tb_ca_6";
            public const string tb_ca_7 = "tb_ca_7";
            public const string tb_ca_8 = "tb_ca_8";
            public const string tb_ca_9 = "tb_ca_9";
            public const string tb_ca_10 = "tb_ca_10";
            public const string tb_gestdtciva = "tb_gestdtciva";
            public const string tb_ccontriva = "tb_ccontriva";
            public const string tb_ccontriva2 = "tb_ccontriva2";
            public const string tb_caucsec = "tb_caucsec";
            public const string tb_tipcont = "tb_tipcont";
            public const string tb_pnint = "tb_pnint";
            public const string tb_tipuso = "tb_tipuso";
            public const string tb_prisec = "tb_prisec";
            public const string tb_codcause = "tb_codcause";
            public const string tb_codcaupse = "tb_codcaupse";
            public const string tb_codcaupor = "tb_codcaupor";
            public const string tb_tdociva = "tb_tdociva";
            public const string tb_stlg = "tb_stlg";
            public const string tb_seqobb = "tb_seqobb";
            public const string tb_codcaucal = "tb_codcaucal";
            public const string tb_codpcon = "tb_codpcon";
            public const string tb_cdatini = "tb_cdatini";
            public const string tb_cdatfin = "tb_cdatfin";
        }

        /// <summary>
        /// Names of the two _Str properties, not table columns; none of the SQL text in this class
        /// refers to them.
        /// </summary>
        public struct ColumnsFix
        {
            public const string tb_cdatini_Str = "tb_cdatini_Str";
            public const string tb_cdatfin_Str = "tb_cdatfin_Str";
        }

        #region Constructors

        /// <summary>
        /// Sets defaults for new objects: IsNew is true, one-character codes get a space or a
        /// letter, and numeric columns get 0. tb_codcauc, tb_descauc and tb_codcaucal are left
        /// null. GetByReaderRow also starts from this constructor, so a NULL column loaded from the
        /// database keeps the default given here and does not become null.
        /// </summary>
        public tabcauc()
        {
            // Marks the object so that Save issues an INSERT.
            _IsNew = true;

            // A single space rather than null, so AddParameters sends " " and not DBNull for these
            // columns, and Verifica accepts it at length 1.
            _tb_tipreg = " ";
            _tb_tipmov = " ";
            // Numeric defaults of 0 are sent as real zeros, not NULL.
            _tb_contiva = 0;
            // "N" defaults for the yes/no style columns, one character each.
            _tb_obbddoc = "N";
            _tb_obbndoc = "N";
            _tb_obbnpro = "N";
            _tb_tcd_1 = " ";
            _tb_tcd_2 = " ";
            _tb_tcd_3 = " ";
            _tb_tcd_4 = " ";
            _tb_tcd_5 = " ";
            // The numbered int columns all start at 0.
            _tb_cd_1 = 0;
            _tb_cd_2 = 0;
            _tb_cd_3 = 0;
            _tb_cd_4 = 0;
            _tb_cd_5 = 0;
            _tb_tca_1 = " ";
            _tb_tca_2 = " ";
            _tb_tca_3 = " ";
            _tb_tca_4 = " ";
            _tb_tca_5 = " ";
            _tb_ca_1 = 0;
            _tb_ca_2 = 0;
            _tb_ca_3 = 0;
            _tb_ca_4 = 0;
            _tb_ca_5 = 0;
            // SmallInt columns start at 0 as well.
            _tb_numregi = 0;
            _tb_totmacq = 0;
            _tb_segnoiva = " ";
            _tb_contiva2 = 0;
            _tb_segnoiva2 = " ";
            _tb_tipreg2 = " ";
            _tb_numregi2 = 0;
            // The three tb_fl... columns start as "N".
            _tb_flcesp = "N";
            _tb_flriten = "N";
            _tb_flintra = "N";
            _tb_caumovc = 0;
            _tb_tcd_6 = " ";
            _tb_tcd_7 = " ";
            _tb_tcd_8 = " ";
            _tb_tcd_9 = " ";
            _tb_tcd_10 = " ";
            _tb_cd_6 = 0;
            _tb_cd_7 = 0;
            _tb_cd_8 = 0;
            _tb_cd_9 = 0;
            _tb_cd_10 = 0;
            _tb_tca_6 = " ";
            _tb_tca_7 = " ";
            _tb_tca_8 = " ";
            _tb_tca_9 = " ";
            _tb_tca_10 = " ";
            _tb_ca_6 = 0;
            _tb_ca_7 = 0;
            _tb_ca_8 = 0;
            _tb_ca_9 = 0;
            _tb_ca_10 = 0;
            // One-character default, same as the other codes.
            _tb_gestdtciva = " ";
            _tb_ccontriva = 0;
            _tb_ccontriva2 = 0;
            _tb_caucsec = 0;
            // Each of these defaults is one character long, so a new object passes Verifica
            // without changes.
            _tb_tipcont = "0";
            _tb_pnint = "E";
            _tb_tipuso = "3";
            _tb_prisec = "S";
            _tb_codcause = 0;
            _tb_codcaupse = 0;
            _tb_codcaupor = 0;
            _tb_tdociva = "0";
            _tb_stlg = "S";
            _tb_seqobb = "N";
            // A space rather than null for tb_codpcon.
            _tb_codpcon = " ";
            // Parsed with the it-IT culture, which reads the day first. The culture is fixed, so
            // the result does not depend on the machine's regional settings.
            _tb_cdatini = DateTime.Parse("01/01/1900", new CultureInfo("it-IT", false));
            // The first number in this literal is 31, which can only be a day. The fixed it-IT
            // culture is what lets it parse; under a month-first culture this line would throw.
            _tb_cdatfin = DateTime.Parse("31/12/2099", new CultureInfo("it-IT", false));
        }

        #endregion

        #region Generated Methods


        /// <summary>
        /// Builds one object from the reader's current row. Each column is read by name, so the
        /// query must return every column, or the indexer throws IndexOutOfRangeException; SELECT *
        /// meets this. A DBNull column is skipped and keeps the constructor default. For example, a
        /// NULL tb_obbddoc loads as "N", while a NULL tb_descauc stays null because it has no
        /// default.
        /// </summary>
        private static tabcauc GetByReaderRow(SqlDataReader rd)
        {
            // Starting from new tabcauc() is what gives the skipped NULL columns their default
            // values.
            tabcauc _tabcauc = new tabcauc();

            // Convert.ToInt16 throws OverflowException if the stored value does not fit a short; a
            // SmallInt value always fits.
            if (rd["tb_codcauc"] != DBNull.Value)
            {
                _tabcauc.tb_codcauc = Convert.ToInt16(rd["tb_codcauc"]);
            }
            // Strings are copied as stored. Nothing here checks them against the Verifica limits,
            // so a loaded row can hold a value that would fail on save.
            if (rd["tb_descauc"] != DBNull.Value)
            {
                _tabcauc.tb_descauc = Convert.ToString(rd["tb_descauc"]);
            }
            if (rd["tb_tipreg"] != DBNull.Value)
            {
                _tabcauc.tb_tipreg = Convert.ToString(rd["tb_tipreg"]);
            }
            if (rd["tb_tipmov"] != DBNull.Value)
            {
                _tabcauc.tb_tipmov = Convert.ToString(rd["tb_tipmov"]);
            }
            // Convert.ToInt32 accepts the int the reader returns for an Int column.
            if (rd["tb_contiva"] != DBNull.Value)
            {
                _tabcauc.tb_contiva = Convert.ToInt32(rd["tb_contiva"]);
            }
            if (rd["tb_obbddoc"] != DBNull.Value)
            {
                _tabcauc.tb_obbddoc = Convert.ToString(rd["tb_obbddoc"]);
            }
            if (rd["tb_obbndoc"] != DBNull.Value)
            {
                _tabcauc.tb_obbndoc = Convert.ToString(rd["tb_obbndoc"]);
            }
            if (rd["tb_obbnpro"] != DBNull.Value)
            {
                _tabcauc.tb_obbnpro = Convert.ToString(rd["tb_obbnpro"]);
            }
            if (rd["tb_tcd_1"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_1 = Convert.ToString(rd["tb_tcd_1"]);
            }
            if (rd["tb_tcd_2"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_2 = Convert.ToString(rd["tb_tcd_2"]);
            }
            if (rd["tb_tcd_3"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_3 = Convert.ToString(rd["tb_tcd_3"]);
            }
            if (rd["tb_tcd_4"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_4 = Convert.ToString(rd["tb_tcd_4"]);
            }
            if (rd["tb_tcd_5"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_5 = Convert.ToString(rd["tb_tcd_5"]);
            }
            if (rd["tb_cd_1"] != DBNull.Value)
            {
                _tabcauc.tb_cd_1 = Convert.ToInt32(rd["tb_cd_1"]);
            }
            if (rd["tb_cd_2"] != DBNull.Value)
            {
                _tabcauc.tb_cd_2 = Convert.ToInt32(rd["tb_cd_2"]);
            }
            if (rd["tb_cd_3"] != DBNull.Value)
            {
                _tabcauc.tb_cd_3 = Convert.ToInt32(rd["tb_cd_3"]);
            }
            if (rd["tb_cd_4"] != DBNull.Value)
            {
                _tabcauc.tb_cd_4 = Convert.ToInt32(rd["tb_cd_4"]);
            }
            if (rd["tb_cd_5"] != DBNull.Value)
            {
                _tabcauc.tb_cd_5 = Convert.ToInt32(rd["tb_cd_5"]);
            }
            if (rd["tb_tca_1"] != DBNull.Value)
            {
                _tabcauc.tb_tca_1 = Convert.ToString(rd["tb_tca_1"]);
            }
            if (rd["tb_tca_2"] != DBNull.Value)
            {
                _tabcauc.tb_tca_2 = Convert.ToString(rd["tb_tca_2"]);
            }
            if (rd["tb_tca_3"] != DBNull.Value)
            {
                _tabcauc.tb_tca_3 = Convert.ToString(rd["tb_tca_3"]);
            }
            if (rd["tb_tca_4"] != DBNull.Value)
            {
                _tabcauc.tb_tca_4 = Convert.ToString(rd["tb_tca_4"]);
            }
            if (rd["tb_tca_5"] != DBNull.Value)
            {
                _tabcauc.tb_tca_5 = Convert.ToString(rd["tb_tca_5"]);
            }
            if (rd["tb_ca_1"] != DBNull.Value)
            {
                _tabcauc.tb_ca_1 = Convert.ToInt32(rd["tb_ca_1"]);
            }
            if (rd["tb_ca_2"] != DBNull.Value)
            {
                _tabcauc.tb_ca_2 = Convert.ToInt32(rd["tb_ca_2"]);
            }
            if (rd["tb_ca_3"] != DBNull.Value)
            {
                _tabcauc.tb_ca_3 = Convert.ToInt32(rd["tb_ca_3"]);
            }
            if (rd["tb_ca_4"] != DBNull.Value)
            {
                _tabcauc.tb_ca_4 = Convert.ToInt32(rd["tb_ca_4"]);
            }
            if (rd["tb_ca_5"] != DBNull.Value)
            {
                _tabcauc.tb_ca_5 = Convert.ToInt32(rd["tb_ca_5"]);
            }
            // SmallInt columns go through Convert.ToInt16, like the key.
            if (rd["tb_numregi"] != DBNull.Value)
            {
                _tabcauc.tb_numregi = Convert.ToInt16(rd["tb_numregi"]);
            }
            if (rd["tb_totmacq"] != DBNull.Value)
            {
                _tabcauc.tb_totmacq = Convert.ToInt16(rd["tb_totmacq"]);
            }
            if (rd["tb_segnoiva"] != DBNull.Value)
            {
                _tabcauc.tb_segnoiva = Convert.ToString(rd["tb_segnoiva"]);
            }
            if (rd["tb_contiva2"] != DBNull.Value)
            {
                _tabcauc.tb_contiva2 = Convert.ToInt32(rd["tb_contiva2"]);
            }
            if (rd["tb_segnoiva2"] != DBNull.Value)
            {
                _tabcauc.tb_segnoiva2 = Convert.ToString(rd["tb_segnoiva2"]);
            }
            if (rd["tb_tipreg2"] != DBNull.Value)
            {
                _tabcauc.tb_tipreg2 = Convert.ToString(rd["tb_tipreg2"]);
            }
            if (rd["tb_numregi2"] != DBNull.Value)
            {
                _tabcauc.tb_numregi2 = Convert.ToInt16(rd["tb_numregi2"]);
            }
            if (rd["tb_flcesp"] != DBNull.Value)
            {
                _tabcauc.tb_flcesp = Convert.ToString(rd["tb_flcesp"]);
            }
            if (rd["tb_flriten"] != DBNull.Value)
            {
                _tabcauc.tb_flriten = Convert.ToString(rd["tb_flriten"]);
            }
            if (rd["tb_flintra"] != DBNull.Value)
            {
                _tabcauc.tb_flintra = Convert.ToString(rd["tb_flintra"]);
            }
            if (rd["tb_caumovc"] != DBNull.Value)
            {
                _tabcauc.tb_caumovc = Convert.ToInt16(rd["tb_caumovc"]);
            }
            if (rd["tb_tcd_6"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_6 = Convert.ToString(rd["tb_tcd_6"]);
            }
            if (rd["tb_tcd_7"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_7 = Convert.ToString(rd["tb_tcd_7"]);
            }
            if (rd["tb_tcd_8"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_8 = Convert.ToString(rd["tb_tcd_8"]);
            }
            if (rd["tb_tcd_9"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_9 = Convert.ToString(rd["tb_tcd_9"]);
            }
            if (rd["tb_tcd_10"] != DBNull.Value)
            {
                _tabcauc.tb_tcd_10 = Convert.ToString(rd["tb_tcd_10"]);
            }
            if (rd["tb_cd_6"] != DBNull.Value)
            {
                _tabcauc.tb_cd_6 = Convert.ToInt32(rd["tb_cd_6"]);
            }
            if (rd["tb_cd_7"] != DBNull.Value)
            {
                _tabcauc.tb_cd_7 = Convert.ToInt32(rd["tb_cd_7"]);
            }
            if (rd["tb_cd_8"] != DBNull.Value)
            {
                _tabcauc.tb_cd_8 = Convert.ToInt32(rd["tb_cd_8"]);
            }
            if (rd["tb_cd_9"] != DBNull.Value)
            {
                _tabcauc.tb_cd_9 = Convert.ToInt32(rd["tb_cd_9"]);
            }
            if (rd["tb_cd_10"] != DBNull.Value)
            {
                _tabcauc.tb_cd_10 = Convert.ToInt32(rd["tb_cd_10"]);
            }
            if (rd["tb_tca_6"] != DBNull.Value)
            {
                _tabcauc.tb_tca_6 = Convert.ToString(rd["tb_tca_6"]);
            }
            if (rd["tb_tca_7"] != DBNull.Value)
            {
                _tabcauc.tb_tca_7 = Convert.ToString(rd["tb_tca_7"]);
            }
            if (rd["tb_tca_8"] != DBNull.Value)
            {
                _tabcauc.tb_tca_8 = Convert.ToString(rd["tb_tca_8"]);
            }
            if (rd["tb_tca_9"] != DBNull.Value)
            {
                _tabcauc.tb_tca_9 = Convert.ToString(rd["tb_tca_9"]);
            }
            if (rd["tb_tca_10"] != DBNull.Value)
            {
                _tabcauc.tb_tca_10 = Convert.ToString(rd["tb_tca_10"]);
            }
            if (rd["tb_ca_6"] != DBNull.Value)
            {
                _tabcauc.tb_ca_6 = Convert.ToInt32(rd["tb_ca_6"]);
            }
            if (rd["tb_ca_7"] != DBNull.Value)
            {
                _tabcauc.tb_ca_7 = Convert.ToInt32(rd["tb_ca_7"]);
            }
            if (rd["tb_ca_8"] != DBNull.Value)
            {
                _tabcauc.tb_ca_8 = Convert.ToInt32(rd["tb_ca_8"]);
            }
            if (rd["tb_ca_9"] != DBNull.Value)
            {
                _tabcauc.tb_ca_9 = Convert.ToInt32(rd["tb_ca_9"]);
            }
            if (rd["tb_ca_10"] != DBNull.Value)
            {
                _tabcauc.tb_ca_10 = Convert.ToInt32(rd["tb_ca_10"]);
            }
            if (rd["tb_gestdtciva"] != DBNull.Value)
            {
                _tabcauc.tb_gestdtciva = Convert.ToString(rd["tb_gestdtciva"]);
            }
            if (rd["tb_ccontriva"] != DBNull.Value)
            {
                _tabcauc.tb_ccontriva = Convert.ToInt16(rd["tb_ccontriva"]);
            }
            if (rd["tb_ccontriva2"] != DBNull.Value)
            {
                _tabcauc.tb_ccontriva2 = Convert.ToInt16(rd["tb_ccontriva2"]);
            }
            if (rd["tb_caucsec"] != DBNull.Value)
            {
                _tabcauc.tb_caucsec = Convert.ToInt16(rd["tb_caucsec"]);
            }
            // NULL here leaves the default "0" in place.
            if (rd["tb_tipcont"] != DBNull.Value)
            {
                _tabcauc.tb_tipcont = Convert.ToString(rd["tb_tipcont"]);
            }
            if (rd["tb_pnint"] != DBNull.Value)
            {
                _tabcauc.tb_pnint = Convert.ToString(rd["tb_pnint"]);
            }
            if (rd["tb_tipuso"] != DBNull.Value)
            {
                _tabcauc.tb_tipuso = Convert.ToString(rd["tb_tipuso"]);
            }
            if (rd["tb_prisec"] != DBNull.Value)
            {
                _tabcauc.tb_prisec = Convert.ToString(rd["tb_prisec"]);
            }
            if (rd["tb_codcause"] != DBNull.Value)
            {
                _tabcauc.tb_codcause = Convert.ToInt16(rd["tb_codcause"]);
            }
            if (rd["tb_codcaupse"] != DBNull.Value)
            {
                _tabcauc.tb_codcaupse = Convert.ToInt16(rd["tb_codcaupse"]);
            }
            if (rd["tb_codcaupor"] != DBNull.Value)
            {
                _tabcauc.tb_codcaupor = Convert.ToInt16(rd["tb_codcaupor"]);
            }
            if (rd["tb_tdociva"] != DBNull.Value)
            {
                _tabcauc.tb_tdociva = Convert.ToString(rd["tb_tdociva"]);
            }
            if (rd["tb_stlg"] != DBNull.Value)
            {
                _tabcauc.tb_stlg = Convert.ToString(rd["tb_stlg"]);
            }
            if (rd["tb_seqobb"] != DBNull.Value)
            {
                _tabcauc.tb_seqobb = Convert.ToString(rd["tb_seqobb"]);
            }
            // The one string column with no default: NULL leaves it null.
            if (rd["tb_codcaucal"] != DBNull.Value)
            {
                _tabcauc.tb_codcaucal = Convert.ToString(rd["tb_codcaucal"]);
            }
            if (rd["tb_codpcon"] != DBNull.Value)
            {
                _tabcauc.tb_codpcon = Convert.ToString(rd["tb_codpcon"]);
            }
            // Convert.ToDateTime accepts the DateTime the reader returns for a datetime column.
            // NULL leaves the constructor's far-past default.
            if (rd["tb_cdatini"] != DBNull.Value)
            {
                _tabcauc.tb_cdatini = Convert.ToDateTime(rd["tb_cdatini"]);
            }
            // NULL leaves the constructor's far-future default.
            if (rd["tb_cdatfin"] != DBNull.Value)
            {
                _tabcauc.tb_cdatfin = Convert.ToDateTime(rd["tb_cdatfin"]);
            }

            // Cleared last, so that Save on a loaded object issues an UPDATE keyed on tb_codcauc.
            _tabcauc.IsNew = false;
            return _tabcauc;
        }

        /// <summary>
        /// Runs cmd on a new connection chosen by idDb and returns one object per row, in reader
        /// order. It replaces any connection already on cmd. An empty result gives an empty
        /// collection, not null. It differs from the single-argument overload only in where the
        /// connection string comes from.
        /// </summary>
        public static tabcauc_Collection GetByDataReader(SqlCommand cmd, string idDb)
        {

            tabcauc_Collection _tabcauc_coll = new tabcauc_Collection();
            // TnetSql.GetScringaconnessioneDbAlternativo(idDb) supplies the connection string, so
            // idDb selects the database.
            SqlConnection myConnection = new SqlConnection(TnetSql.GetScringaconnessioneDbAlternativo(idDb));

            SqlDataReader rd = null;
            cmd.Connection = myConnection;
            // Opened before the try, so a connection failure propagates unwrapped and skips the
            // finally block.
            myConnection.Open();

            // primoGiro is true only while the first row is handled, so the paging total is read
            // once.
            bool primoGiro = true;
            try
            {
            
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (primoGiro)
                    {
                        primoGiro = false;
                        try
                    {
                        // Paged queries can carry a totaleRigheQuery column. When it is missing,
                        // or is not an int, the lookup or cast throws and the empty catch leaves
                        // TotaleRighePerPaginazione as it was. For example, the SELECT * from
                        // GetAllCollection has no such column.
                        _tabcauc_coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                    }
                    catch
                    {
                    }
                }


                    // Each row, the first included, is turned into an object by GetByReaderRow and
                    // added in reader order.
                    _tabcauc_coll.Add(tabcauc.GetByReaderRow(rd));
                }
            }
            catch (SqlException errSql)
            {
                // Both catch blocks rethrow a plain Exception that keeps the message and holds the
                // original as InnerException. Code that needs SQL error numbers must read
                // InnerException.
                throw new Exception(errSql.Message, errSql);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                // rd stays null if ExecuteReader threw, so it is only closed when it exists and is
                // still open.
                if (rd != null)
                {
                    if (!rd.IsClosed) rd.Close();
                }
                // Runs on success and on failure, so the connection is closed and disposed before
                // the method leaves.
                myConnection.Close();
                myConnection.Dispose();
            }

            return _tabcauc_coll;
        }

        /// <summary>
        /// All rows from the database chosen by idDb, unordered.
        /// </summary>
        public static tabcauc_Collection GetAllCollection(string idDb)
        {
            // The command carries only the SQL; GetByDataReader supplies the connection.
            return GetByDataReader(new SqlCommand("SELECT * FROM tabcauc "), idDb);
        }

        /// <summary>
        /// Looks up the row whose tb_codcauc equals the given key in the database chosen by idDb.
        /// Returns the first match, or null when none exists.
        /// </summary>
        public static tabcauc GetByPk(object par_tb_codcauc, string idDb)
        {
            tabcauc_Query _ObjQuery = new tabcauc_Query();

            // A single equality condition on the key column.
            _ObjQuery.AddWhereUguale("tb_codcauc", par_tb_codcauc);

            // The collection holds all matches. Only element 0 is used, so for a unique key it is
            // the row itself.
            tabcauc_Collection _coll = _ObjQuery.GetCollection(idDb);
            if (_coll.Count > 0)
            {
                return _coll[0];
            }

            return null;
        }

        /// <summary>
        /// Same as GetAllCollection(idDb), but on the default TnetSql connection.
        /// </summary>
        public static tabcauc_Collection GetAllCollection()
        {

            return GetByDataReader(new SqlCommand("SELECT * FROM tabcauc "));

        }

        /// <summary>
        /// Checks the ORDER BY text that the _Ord methods join straight into their SQL. Null or
        /// empty input is returned as it is. Otherwise each comma-separated part must be one
        /// identifier or a dotted pair, each optionally in square brackets, optionally followed by
        /// ASC or DESC. Any other part throws ArgumentException naming it. Example: "tb_descauc
        /// DESC, tb_codcauc" passes, while "LEN(tb_descauc)" and "tb_descauc DESC NULLS" fail.
        /// </summary>
        private static string CheckOrderBy(string ColsOrder)
        {
            // Null and empty strings skip the pattern check and are returned unchanged.
            if (string.IsNullOrEmpty(ColsOrder))
            {
                return ColsOrder;
            }
            // Split on commas only, so each part keeps the spaces around it, which the pattern's
            // leading and trailing \s* allow, as in "a , b DESC".
            foreach (string parte in ColsOrder.Split(','))
            {
                // An identifier must start with a letter or underscore and continue with letters,
                // digits or underscores, so a column position like "1" is rejected. IgnoreCase
                // lets "asc" or "Desc" match.
                if (!Regex.IsMatch(parte, @"^\s*\[?[A-Za-z_][A-Za-z0-9_]*\]?(\.\[?[A-Za-z_][A-Za-z0-9_]*\]?)?(\s+(ASC|DESC))?\s*$", RegexOptions.IgnoreCase))
                {
                    // Throws on the first bad part and names it in the message; parts after it are
                    // not checked.
                    throw new ArgumentException("Campo di ordinamento non valido: " + parte);
                }
            }
            // Returns the input as given, not trimmed or rebuilt, so whatever passed the check is
            // what goes into the SQL.
            return ColsOrder;
        }

        /// <summary>
        /// All rows on the default connection, ordered by ColsOrder after CheckOrderBy has accepted
        /// it.
        /// </summary>
        public static tabcauc_Collection GetAllCollection_Ord(string ColsOrder)
        {

            // The ORDER BY text is joined into the SQL, not bound as a parameter, because column
            // names cannot be parameters.
            return GetByDataReader(new SqlCommand("SELECT * FROM tabcauc ORDER BY " + CheckOrderBy(ColsOrder) + " "));

        }

        /// <summary>
        /// Returns the whole table as a DataTable through TnetSql.ExecuteReader rather than as
        /// tabcauc objects, so no defaults or IsNew flags are applied.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable()
        {
            return TnetSql.ExecuteReader("SELECT * FROM tabcauc");
        }

        /// <summary>
        /// DataTable counterpart of GetAllCollection_Ord, with the same CheckOrderBy step.
        /// </summary>
        public static System.Data.DataTable GetAllDatatable_Ord(string ColsOrder)
        {
            return TnetSql.ExecuteReader("SELECT * FROM tabcauc ORDER BY " + CheckOrderBy(ColsOrder) + " ");
        }

        /// <summary>
        /// Default-connection version of GetByDataReader. Apart from using
        /// TnetSql.ConnectionString, the reading, paging and cleanup steps are the same as in the
        /// idDb overload.
        /// </summary>
        public static tabcauc_Collection GetByDataReader(SqlCommand cmd)
        {

            tabcauc_Collection _tabcauc_coll = new tabcauc_Collection();
            // The connection string is TnetSql.ConnectionString, not one chosen by idDb.
            SqlConnection myConnection = new SqlConnection(TnetSql.ConnectionString);

            SqlDataReader rd = null;
            cmd.Connection = myConnection;
            // Opened outside the try, as in the idDb overload.
            myConnection.Open();

            bool primoGiro = true;
            try
            {
            
                rd = cmd.ExecuteReader();
                while (rd.Read())
                {
                    if (primoGiro)
                    {
                        primoGiro = false;
                        try
                        {
                            // Read from the first row only; a missing or non-int column is
                            // ignored.
                            _tabcauc_coll.TotaleRighePerPaginazione = (int)rd["totaleRigheQuery"];
                        }
                        catch
                        {
                        }
                    }

                    // GetByReaderRow maps the current row before the next Read moves on.
                    _tabcauc_coll.Add(tabcauc.GetByReaderRow(rd));
                }
            }
            catch (SqlException errSql)
            {
                // Rewrapped with the original kept as InnerException.
                throw new Exception(errSql.Message, errSql);
            }
            catch (Exception err)
            {
                throw new Exception(err.Message, err);
            }
            finally
            {
                // Reader closed if it was created and is still open; the connection is then closed
                // and disposed.
                if (rd != null && !rd.IsClosed) rd.Close();
                myConnection.Close();
                myConnection.Dispose();
            }

            return _tabcauc_coll;
        }

        /// <summary>
        /// Key lookup on the default connection; returns null when no row has this tb_codcauc.
        /// </summary>
        public static tabcauc GetByPk(object par_tb_codcauc)
        {
            tabcauc_Query _ObjQuery = new tabcauc_Query();

            _ObjQuery.AddWhereUguale("tb_codcauc", par_tb_codcauc);

            // GetCollection without idDb, matching this overload's use of the default connection.
            tabcauc_Collection _coll = _ObjQuery.GetCollection();
            if (_coll.Count > 0)
            {
                return _coll[0];
            }

            return null;
        }

        private void AddParameters(SqlCommand cmd)
        {
            SqlParameter paramtb_codcauc;
            // A null key is still bound, as DBNull; INSERT then depends on the database to accept
            // or reject a NULL key.
            if (_tb_codcauc == null)
            {
                paramtb_codcauc = new SqlParameter("@tb_codcauc", DBNull.Value);
            }
            else
            {
                paramtb_codcauc = new SqlParameter("@tb_codcauc", _tb_codcauc);
            }
            // SqlDbType is set after construction, so even a DBNull parameter gets the SmallInt
            // type instead of one inferred from the value.
            paramtb_codcauc.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_codcauc);
            SqlParameter paramtb_descauc;
            if (_tb_descauc == null)
            {
                paramtb_descauc = new SqlParameter("@tb_descauc", DBNull.Value);
            }
            else
            {
                paramtb_descauc = new SqlParameter("@tb_descauc", _tb_descauc);
            }
            // Every string column is bound as VarChar, which sends the text as non-Unicode.
            paramtb_descauc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_descauc);
            SqlParameter paramtb_tipreg;
            if (_tb_tipreg == null)
            {
                paramtb_tipreg = new SqlParameter("@tb_tipreg", DBNull.Value);
            }
            else
            {
                paramtb_tipreg = new SqlParameter("@tb_tipreg", _tb_tipreg);
            }
            // Same null-to-DBNull rule and VarChar type for each one-character code.
            paramtb_tipreg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tipreg);
            SqlParameter paramtb_tipmov;
            if (_tb_tipmov == null)
            {
                paramtb_tipmov = new SqlParameter("@tb_tipmov", DBNull.Value);
            }
            else
            {
                paramtb_tipmov = new SqlParameter("@tb_tipmov", _tb_tipmov);
            }
            paramtb_tipmov.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tipmov);
            SqlParameter paramtb_contiva;
            if (_tb_contiva == null)
            {
                paramtb_contiva = new SqlParameter("@tb_contiva", DBNull.Value);
            }
            else
            {
                paramtb_contiva = new SqlParameter("@tb_contiva", _tb_contiva);
            }
            // int? fields are bound as SqlDbType.Int.
            paramtb_contiva.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_contiva);
            SqlParameter paramtb_obbddoc;
            if (_tb_obbddoc == null)
            {
                paramtb_obbddoc = new SqlParameter("@tb_obbddoc", DBNull.Value);
            }
            else
            {
                paramtb_obbddoc = new SqlParameter("@tb_obbddoc", _tb_obbddoc);
            }
            paramtb_obbddoc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_obbddoc);
            SqlParameter paramtb_obbndoc;
            if (_tb_obbndoc == null)
            {
                paramtb_obbndoc = new SqlParameter("@tb_obbndoc", DBNull.Value);
            }
            else
            {
                paramtb_obbndoc = new SqlParameter("@tb_obbndoc", _tb_obbndoc);
            }
            paramtb_obbndoc.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_obbndoc);
            SqlParameter paramtb_obbnpro;
            if (_tb_obbnpro == null)
            {
                paramtb_obbnpro = new SqlParameter("@tb_obbnpro", DBNull.Value);
            }
            else
            {
                paramtb_obbnpro = new SqlParameter("@tb_obbnpro", _tb_obbnpro);
            }
            paramtb_obbnpro.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_obbnpro);
            SqlParameter paramtb_tcd_1;
            if (_tb_tcd_1 == null)
            {
                paramtb_tcd_1 = new SqlParameter("@tb_tcd_1", DBNull.Value);
            }
            else
            {
                paramtb_tcd_1 = new SqlParameter("@tb_tcd_1", _tb_tcd_1);
            }
            // The numbered string columns each get their own parameter; their names must match the
            // @tb_tcd_N placeholders in the SQL text.
            paramtb_tcd_1.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_1);
            SqlParameter paramtb_tcd_2;
            if (_tb_tcd_2 == null)
            {
                paramtb_tcd_2 = new SqlParameter("@tb_tcd_2", DBNull.Value);
            }
            else
            {
                paramtb_tcd_2 = new SqlParameter("@tb_tcd_2", _tb_tcd_2);
            }
            paramtb_tcd_2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_2);
            SqlParameter paramtb_tcd_3;
            if (_tb_tcd_3 == null)
            {
                paramtb_tcd_3 = new SqlParameter("@tb_tcd_3", DBNull.Value);
            }
            else
            {
                paramtb_tcd_3 = new SqlParameter("@tb_tcd_3", _tb_tcd_3);
            }
            paramtb_tcd_3.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_3);
            SqlParameter paramtb_tcd_4;
            if (_tb_tcd_4 == null)
            {
                paramtb_tcd_4 = new SqlParameter("@tb_tcd_4", DBNull.Value);
            }
            else
            {
                paramtb_tcd_4 = new SqlParameter("@tb_tcd_4", _tb_tcd_4);
            }
            paramtb_tcd_4.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_4);
            SqlParameter paramtb_tcd_5;
            if (_tb_tcd_5 == null)
            {
                paramtb_tcd_5 = new SqlParameter("@tb_tcd_5", DBNull.Value);
            }
            else
            {
                paramtb_tcd_5 = new SqlParameter("@tb_tcd_5", _tb_tcd_5);
            }
            paramtb_tcd_5.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_5);
            SqlParameter paramtb_cd_1;
            if (_tb_cd_1 == null)
            {
                paramtb_cd_1 = new SqlParameter("@tb_cd_1", DBNull.Value);
            }
            else
            {
                paramtb_cd_1 = new SqlParameter("@tb_cd_1", _tb_cd_1);
            }
            // The numbered int columns are bound as Int in the same way.
            paramtb_cd_1.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_1);
            SqlParameter paramtb_cd_2;
            if (_tb_cd_2 == null)
            {
                paramtb_cd_2 = new SqlParameter("@tb_cd_2", DBNull.Value);
            }
            else
            {
                paramtb_cd_2 = new SqlParameter("@tb_cd_2", _tb_cd_2);
            }
            paramtb_cd_2.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_2);
            SqlParameter paramtb_cd_3;
            if (_tb_cd_3 == null)
            {
                paramtb_cd_3 = new SqlParameter("@tb_cd_3", DBNull.Value);
            }
            else
            {
                paramtb_cd_3 = new SqlParameter("@tb_cd_3", _tb_cd_3);
            }
            paramtb_cd_3.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_3);
            SqlParameter paramtb_cd_4;
            if (_tb_cd_4 == null)
            {
                paramtb_cd_4 = new SqlParameter("@tb_cd_4", DBNull.Value);
            }
            else
            {
                paramtb_cd_4 = new SqlParameter("@tb_cd_4", _tb_cd_4);
            }
            paramtb_cd_4.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_4);
            SqlParameter paramtb_cd_5;
            if (_tb_cd_5 == null)
            {
                paramtb_cd_5 = new SqlParameter("@tb_cd_5", DBNull.Value);
            }
            else
            {
                paramtb_cd_5 = new SqlParameter("@tb_cd_5", _tb_cd_5);
            }
            paramtb_cd_5.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_5);
            SqlParameter paramtb_tca_1;
            if (_tb_tca_1 == null)
            {
                paramtb_tca_1 = new SqlParameter("@tb_tca_1", DBNull.Value);
            }
            else
            {
                paramtb_tca_1 = new SqlParameter("@tb_tca_1", _tb_tca_1);
            }
            paramtb_tca_1.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_1);
            SqlParameter paramtb_tca_2;
            if (_tb_tca_2 == null)
            {
                paramtb_tca_2 = new SqlParameter("@tb_tca_2", DBNull.Value);
            }
            else
            {
                paramtb_tca_2 = new SqlParameter("@tb_tca_2", _tb_tca_2);
            }
            paramtb_tca_2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_2);
            SqlParameter paramtb_tca_3;
            if (_tb_tca_3 == null)
            {
                paramtb_tca_3 = new SqlParameter("@tb_tca_3", DBNull.Value);
            }
            else
            {
                paramtb_tca_3 = new SqlParameter("@tb_tca_3", _tb_tca_3);
            }
            paramtb_tca_3.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_3);
            SqlParameter paramtb_tca_4;
            if (_tb_tca_4 == null)
            {
                paramtb_tca_4 = new SqlParameter("@tb_tca_4", DBNull.Value);
            }
            else
            {
                paramtb_tca_4 = new SqlParameter("@tb_tca_4", _tb_tca_4);
            }
            paramtb_tca_4.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_4);
            SqlParameter paramtb_tca_5;
            if (_tb_tca_5 == null)
            {
                paramtb_tca_5 = new SqlParameter("@tb_tca_5", DBNull.Value);
            }
            else
            {
                paramtb_tca_5 = new SqlParameter("@tb_tca_5", _tb_tca_5);
            }
            paramtb_tca_5.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_5);
            SqlParameter paramtb_ca_1;
            if (_tb_ca_1 == null)
            {
                paramtb_ca_1 = new SqlParameter("@tb_ca_1", DBNull.Value);
            }
            else
            {
                paramtb_ca_1 = new SqlParameter("@tb_ca_1", _tb_ca_1);
            }
            paramtb_ca_1.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_1);
            SqlParameter paramtb_ca_2;
            if (_tb_ca_2 == null)
            {
                paramtb_ca_2 = new SqlParameter("@tb_ca_2", DBNull.Value);
            }
            else
            {
                paramtb_ca_2 = new SqlParameter("@tb_ca_2", _tb_ca_2);
            }
            paramtb_ca_2.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_2);
            SqlParameter paramtb_ca_3;
            if (_tb_ca_3 == null)
            {
                paramtb_ca_3 = new SqlParameter("@tb_ca_3", DBNull.Value);
            }
            else
            {
                paramtb_ca_3 = new SqlParameter("@tb_ca_3", _tb_ca_3);
            }
            paramtb_ca_3.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_3);
            SqlParameter paramtb_ca_4;
            if (_tb_ca_4 == null)
            {
                paramtb_ca_4 = new SqlParameter("@tb_ca_4", DBNull.Value);
            }
            else
            {
                paramtb_ca_4 = new SqlParameter("@tb_ca_4", _tb_ca_4);
            }
            paramtb_ca_4.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_4);
            SqlParameter paramtb_ca_5;
            if (_tb_ca_5 == null)
            {
                paramtb_ca_5 = new SqlParameter("@tb_ca_5", DBNull.Value);
            }
            else
            {
                paramtb_ca_5 = new SqlParameter("@tb_ca_5", _tb_ca_5);
            }
            paramtb_ca_5.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_5);
            SqlParameter paramtb_numregi;
            if (_tb_numregi == null)
            {
                paramtb_numregi = new SqlParameter("@tb_numregi", DBNull.Value);
            }
            else
            {
                paramtb_numregi = new SqlParameter("@tb_numregi", _tb_numregi);
            }
            // short? fields are bound as SmallInt.
            paramtb_numregi.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_numregi);
            SqlParameter paramtb_totmacq;
            if (_tb_totmacq == null)
            {
                paramtb_totmacq = new SqlParameter("@tb_totmacq", DBNull.Value);
            }
            else
            {
                paramtb_totmacq = new SqlParameter("@tb_totmacq", _tb_totmacq);
            }
            paramtb_totmacq.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_totmacq);
            SqlParameter paramtb_segnoiva;
            if (_tb_segnoiva == null)
            {
                paramtb_segnoiva = new SqlParameter("@tb_segnoiva", DBNull.Value);
            }
            else
            {
                paramtb_segnoiva = new SqlParameter("@tb_segnoiva", _tb_segnoiva);
            }
            paramtb_segnoiva.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_segnoiva);
            SqlParameter paramtb_contiva2;
            if (_tb_contiva2 == null)
            {
                paramtb_contiva2 = new SqlParameter("@tb_contiva2", DBNull.Value);
            }
            else
            {
                paramtb_contiva2 = new SqlParameter("@tb_contiva2", _tb_contiva2);
            }
            // Int parameter for the second tb_contiva column.
            paramtb_contiva2.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_contiva2);
            SqlParameter paramtb_segnoiva2;
            if (_tb_segnoiva2 == null)
            {
                paramtb_segnoiva2 = new SqlParameter("@tb_segnoiva2", DBNull.Value);
            }
            else
            {
                paramtb_segnoiva2 = new SqlParameter("@tb_segnoiva2", _tb_segnoiva2);
            }
            paramtb_segnoiva2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_segnoiva2);
            SqlParameter paramtb_tipreg2;
            if (_tb_tipreg2 == null)
            {
                paramtb_tipreg2 = new SqlParameter("@tb_tipreg2", DBNull.Value);
            }
            else
            {
                paramtb_tipreg2 = new SqlParameter("@tb_tipreg2", _tb_tipreg2);
            }
            paramtb_tipreg2.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tipreg2);
            SqlParameter paramtb_numregi2;
            if (_tb_numregi2 == null)
            {
                paramtb_numregi2 = new SqlParameter("@tb_numregi2", DBNull.Value);
            }
            else
            {
                paramtb_numregi2 = new SqlParameter("@tb_numregi2", _tb_numregi2);
            }
            paramtb_numregi2.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_numregi2);
            SqlParameter paramtb_flcesp;
            if (_tb_flcesp == null)
            {
                paramtb_flcesp = new SqlParameter("@tb_flcesp", DBNull.Value);
            }
            else
            {
                paramtb_flcesp = new SqlParameter("@tb_flcesp", _tb_flcesp);
            }
            paramtb_flcesp.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_flcesp);
            SqlParameter paramtb_flriten;
            if (_tb_flriten == null)
            {
                paramtb_flriten = new SqlParameter("@tb_flriten", DBNull.Value);
            }
            else
            {
                paramtb_flriten = new SqlParameter("@tb_flriten", _tb_flriten);
            }
            paramtb_flriten.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_flriten);
            SqlParameter paramtb_flintra;
            if (_tb_flintra == null)
            {
                paramtb_flintra = new SqlParameter("@tb_flintra", DBNull.Value);
            }
            else
            {
                paramtb_flintra = new SqlParameter("@tb_flintra", _tb_flintra);
            }
            paramtb_flintra.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_flintra);
            SqlParameter paramtb_caumovc;
            if (_tb_caumovc == null)
            {
                paramtb_caumovc = new SqlParameter("@tb_caumovc", DBNull.Value);
            }
            else
            {
                paramtb_caumovc = new SqlParameter("@tb_caumovc", _tb_caumovc);
            }
            // SmallInt parameter for tb_caumovc.
            paramtb_caumovc.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_caumovc);
            SqlParameter paramtb_tcd_6;
            if (_tb_tcd_6 == null)
            {
                paramtb_tcd_6 = new SqlParameter("@tb_tcd_6", DBNull.Value);
            }
            else
            {
                paramtb_tcd_6 = new SqlParameter("@tb_tcd_6", _tb_tcd_6);
            }
            // Start of the numbered parameters 6 to 10; they follow the same type rules as 1 to 5.
            paramtb_tcd_6.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_6);
            SqlParameter paramtb_tcd_7;
            if (_tb_tcd_7 == null)
            {
                paramtb_tcd_7 = new SqlParameter("@tb_tcd_7", DBNull.Value);
            }
            else
            {
                paramtb_tcd_7 = new SqlParameter("@tb_tcd_7", _tb_tcd_7);
            }
            paramtb_tcd_7.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_7);
            SqlParameter paramtb_tcd_8;
            if (_tb_tcd_8 == null)
            {
                paramtb_tcd_8 = new SqlParameter("@tb_tcd_8", DBNull.Value);
            }
            else
            {
                paramtb_tcd_8 = new SqlParameter("@tb_tcd_8", _tb_tcd_8);
            }
            paramtb_tcd_8.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_8);
            SqlParameter paramtb_tcd_9;
            if (_tb_tcd_9 == null)
            {
                paramtb_tcd_9 = new SqlParameter("@tb_tcd_9", DBNull.Value);
            }
            else
            {
                paramtb_tcd_9 = new SqlParameter("@tb_tcd_9", _tb_tcd_9);
            }
            paramtb_tcd_9.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_9);
            SqlParameter paramtb_tcd_10;
            if (_tb_tcd_10 == null)
            {
                paramtb_tcd_10 = new SqlParameter("@tb_tcd_10", DBNull.Value);
            }
            else
            {
                paramtb_tcd_10 = new SqlParameter("@tb_tcd_10", _tb_tcd_10);
            }
            paramtb_tcd_10.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tcd_10);
            SqlParameter paramtb_cd_6;
            if (_tb_cd_6 == null)
            {
                paramtb_cd_6 = new SqlParameter("@tb_cd_6", DBNull.Value);
            }
            else
            {
                paramtb_cd_6 = new SqlParameter("@tb_cd_6", _tb_cd_6);
            }
            paramtb_cd_6.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_6);
            SqlParameter paramtb_cd_7;
            if (_tb_cd_7 == null)
            {
                paramtb_cd_7 = new SqlParameter("@tb_cd_7", DBNull.Value);
            }
            else
            {
                paramtb_cd_7 = new SqlParameter("@tb_cd_7", _tb_cd_7);
            }
            paramtb_cd_7.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_7);
            SqlParameter paramtb_cd_8;
            if (_tb_cd_8 == null)
            {
                paramtb_cd_8 = new SqlParameter("@tb_cd_8", DBNull.Value);
            }
            else
            {
                paramtb_cd_8 = new SqlParameter("@tb_cd_8", _tb_cd_8);
            }
            paramtb_cd_8.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_8);
            SqlParameter paramtb_cd_9;
            if (_tb_cd_9 == null)
            {
                paramtb_cd_9 = new SqlParameter("@tb_cd_9", DBNull.Value);
            }
            else
            {
                paramtb_cd_9 = new SqlParameter("@tb_cd_9", _tb_cd_9);
            }
            paramtb_cd_9.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_9);
            SqlParameter paramtb_cd_10;
            if (_tb_cd_10 == null)
            {
                paramtb_cd_10 = new SqlParameter("@tb_cd_10", DBNull.Value);
            }
            else
            {
                paramtb_cd_10 = new SqlParameter("@tb_cd_10", _tb_cd_10);
            }
            paramtb_cd_10.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_cd_10);
            SqlParameter paramtb_tca_6;
            if (_tb_tca_6 == null)
            {
                paramtb_tca_6 = new SqlParameter("@tb_tca_6", DBNull.Value);
            }
            else
            {
                paramtb_tca_6 = new SqlParameter("@tb_tca_6", _tb_tca_6);
            }
            paramtb_tca_6.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_6);
            SqlParameter paramtb_tca_7;
            if (_tb_tca_7 == null)
            {
                paramtb_tca_7 = new SqlParameter("@tb_tca_7", DBNull.Value);
            }
            else
            {
                paramtb_tca_7 = new SqlParameter("@tb_tca_7", _tb_tca_7);
            }
            paramtb_tca_7.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_7);
            SqlParameter paramtb_tca_8;
            if (_tb_tca_8 == null)
            {
                paramtb_tca_8 = new SqlParameter("@tb_tca_8", DBNull.Value);
            }
            else
            {
                paramtb_tca_8 = new SqlParameter("@tb_tca_8", _tb_tca_8);
            }
            paramtb_tca_8.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_8);
            SqlParameter paramtb_tca_9;
            if (_tb_tca_9 == null)
            {
                paramtb_tca_9 = new SqlParameter("@tb_tca_9", DBNull.Value);
            }
            else
            {
                paramtb_tca_9 = new SqlParameter("@tb_tca_9", _tb_tca_9);
            }
            paramtb_tca_9.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_9);
            SqlParameter paramtb_tca_10;
            if (_tb_tca_10 == null)
            {
                paramtb_tca_10 = new SqlParameter("@tb_tca_10", DBNull.Value);
            }
            else
            {
                paramtb_tca_10 = new SqlParameter("@tb_tca_10", _tb_tca_10);
            }
            paramtb_tca_10.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tca_10);
            SqlParameter paramtb_ca_6;
            if (_tb_ca_6 == null)
            {
                paramtb_ca_6 = new SqlParameter("@tb_ca_6", DBNull.Value);
            }
            else
            {
                paramtb_ca_6 = new SqlParameter("@tb_ca_6", _tb_ca_6);
            }
            paramtb_ca_6.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_6);
            SqlParameter paramtb_ca_7;
            if (_tb_ca_7 == null)
            {
                paramtb_ca_7 = new SqlParameter("@tb_ca_7", DBNull.Value);
            }
            else
            {
                paramtb_ca_7 = new SqlParameter("@tb_ca_7", _tb_ca_7);
            }
            paramtb_ca_7.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_7);
            SqlParameter paramtb_ca_8;
            if (_tb_ca_8 == null)
            {
                paramtb_ca_8 = new SqlParameter("@tb_ca_8", DBNull.Value);
            }
            else
            {
                paramtb_ca_8 = new SqlParameter("@tb_ca_8", _tb_ca_8);
            }
            paramtb_ca_8.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_8);
            SqlParameter paramtb_ca_9;
            if (_tb_ca_9 == null)
            {
                paramtb_ca_9 = new SqlParameter("@tb_ca_9", DBNull.Value);
            }
            else
            {
                paramtb_ca_9 = new SqlParameter("@tb_ca_9", _tb_ca_9);
            }
            paramtb_ca_9.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_9);
            SqlParameter paramtb_ca_10;
            if (_tb_ca_10 == null)
            {
                paramtb_ca_10 = new SqlParameter("@tb_ca_10", DBNull.Value);
            }
            else
            {
                paramtb_ca_10 = new SqlParameter("@tb_ca_10", _tb_ca_10);
            }
            paramtb_ca_10.SqlDbType = SqlDbType.Int;
            cmd.Parameters.Add(paramtb_ca_10);
            SqlParameter paramtb_gestdtciva;
            if (_tb_gestdtciva == null)
            {
                paramtb_gestdtciva = new SqlParameter("@tb_gestdtciva", DBNull.Value);
            }
            else
            {
                paramtb_gestdtciva = new SqlParameter("@tb_gestdtciva", _tb_gestdtciva);
            }
            // VarChar parameter for a one-character code.
            paramtb_gestdtciva.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_gestdtciva);
            SqlParameter paramtb_ccontriva;
            if (_tb_ccontriva == null)
            {
                paramtb_ccontriva = new SqlParameter("@tb_ccontriva", DBNull.Value);
            }
            else
            {
                paramtb_ccontriva = new SqlParameter("@tb_ccontriva", _tb_ccontriva);
            }
            // The tb_ccontriva pair and tb_caucsec are SmallInt.
            paramtb_ccontriva.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_ccontriva);
            SqlParameter paramtb_ccontriva2;
            if (_tb_ccontriva2 == null)
            {
                paramtb_ccontriva2 = new SqlParameter("@tb_ccontriva2", DBNull.Value);
            }
            else
            {
                paramtb_ccontriva2 = new SqlParameter("@tb_ccontriva2", _tb_ccontriva2);
            }
            paramtb_ccontriva2.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_ccontriva2);
            SqlParameter paramtb_caucsec;
            if (_tb_caucsec == null)
            {
                paramtb_caucsec = new SqlParameter("@tb_caucsec", DBNull.Value);
            }
            else
            {
                paramtb_caucsec = new SqlParameter("@tb_caucsec", _tb_caucsec);
            }
            paramtb_caucsec.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_caucsec);
            SqlParameter paramtb_tipcont;
            if (_tb_tipcont == null)
            {
                paramtb_tipcont = new SqlParameter("@tb_tipcont", DBNull.Value);
            }
            else
            {
                paramtb_tipcont = new SqlParameter("@tb_tipcont", _tb_tipcont);
            }
            paramtb_tipcont.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tipcont);
            SqlParameter paramtb_pnint;
            if (_tb_pnint == null)
            {
                paramtb_pnint = new SqlParameter("@tb_pnint", DBNull.Value);
            }
            else
            {
                paramtb_pnint = new SqlParameter("@tb_pnint", _tb_pnint);
            }
            paramtb_pnint.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_pnint);
            SqlParameter paramtb_tipuso;
            if (_tb_tipuso == null)
            {
                paramtb_tipuso = new SqlParameter("@tb_tipuso", DBNull.Value);
            }
            else
            {
                paramtb_tipuso = new SqlParameter("@tb_tipuso", _tb_tipuso);
            }
            paramtb_tipuso.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tipuso);
            SqlParameter paramtb_prisec;
            if (_tb_prisec == null)
            {
                paramtb_prisec = new SqlParameter("@tb_prisec", DBNull.Value);
            }
            else
            {
                paramtb_prisec = new SqlParameter("@tb_prisec", _tb_prisec);
            }
            paramtb_prisec.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_prisec);
            SqlParameter paramtb_codcause;
            if (_tb_codcause == null)
            {
                paramtb_codcause = new SqlParameter("@tb_codcause", DBNull.Value);
            }
            else
            {
                paramtb_codcause = new SqlParameter("@tb_codcause", _tb_codcause);
            }
            // The three tb_codcau... parameters are SmallInt.
            paramtb_codcause.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_codcause);
            SqlParameter paramtb_codcaupse;
            if (_tb_codcaupse == null)
            {
                paramtb_codcaupse = new SqlParameter("@tb_codcaupse", DBNull.Value);
            }
            else
            {
                paramtb_codcaupse = new SqlParameter("@tb_codcaupse", _tb_codcaupse);
            }
            paramtb_codcaupse.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_codcaupse);
            SqlParameter paramtb_codcaupor;
            if (_tb_codcaupor == null)
            {
                paramtb_codcaupor = new SqlParameter("@tb_codcaupor", DBNull.Value);
            }
            else
            {
                paramtb_codcaupor = new SqlParameter("@tb_codcaupor", _tb_codcaupor);
            }
            paramtb_codcaupor.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_codcaupor);
            SqlParameter paramtb_tdociva;
            if (_tb_tdociva == null)
            {
                paramtb_tdociva = new SqlParameter("@tb_tdociva", DBNull.Value);
            }
            else
            {
                paramtb_tdociva = new SqlParameter("@tb_tdociva", _tb_tdociva);
            }
            paramtb_tdociva.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_tdociva);
            SqlParameter paramtb_stlg;
            if (_tb_stlg == null)
            {
                paramtb_stlg = new SqlParameter("@tb_stlg", DBNull.Value);
            }
            else
            {
                paramtb_stlg = new SqlParameter("@tb_stlg", _tb_stlg);
            }
            paramtb_stlg.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_stlg);
            SqlParameter paramtb_seqobb;
            if (_tb_seqobb == null)
            {
                paramtb_seqobb = new SqlParameter("@tb_seqobb", DBNull.Value);
            }
            else
            {
                paramtb_seqobb = new SqlParameter("@tb_seqobb", _tb_seqobb);
            }
            paramtb_seqobb.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_seqobb);
            SqlParameter paramtb_codcaucal;
            if (_tb_codcaucal == null)
            {
                paramtb_codcaucal = new SqlParameter("@tb_codcaucal", DBNull.Value);
            }
            else
            {
                paramtb_codcaucal = new SqlParameter("@tb_codcaucal", _tb_codcaucal);
            }
            paramtb_codcaucal.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_codcaucal);
            SqlParameter paramtb_codpcon;
            if (_tb_codpcon == null)
            {
                paramtb_codpcon = new SqlParameter("@tb_codpcon", DBNull.Value);
            }
            else
            {
                paramtb_codpcon = new SqlParameter("@tb_codpcon", _tb_codpcon);
            }
            // VarChar parameter for the code of up to 12 characters.
            paramtb_codpcon.SqlDbType = SqlDbType.VarChar;
            cmd.Parameters.Add(paramtb_codpcon);
            SqlParameter paramtb_cdatini;
            if (_tb_cdatini == null)
            {
                paramtb_cdatini = new SqlParameter("@tb_cdatini", DBNull.Value);
            }
            else
            {
                paramtb_cdatini = new SqlParameter("@tb_cdatini", _tb_cdatini);
            }
            // Dates are bound as SqlDbType.DateTime.
            paramtb_cdatini.SqlDbType = SqlDbType.DateTime;
            cmd.Parameters.Add(paramtb_cdatini);
            SqlParameter paramtb_cdatfin;
            if (_tb_cdatfin == null)
            {
                paramtb_cdatfin = new SqlParameter("@tb_cdatfin", DBNull.Value);
            }
            else
            {
                paramtb_cdatfin = new SqlParameter("@tb_cdatfin", _tb_cdatfin);
            }
            paramtb_cdatfin.SqlDbType = SqlDbType.DateTime;
            // Last parameter added. The command now holds one parameter per entry in Columns.
            cmd.Parameters.Add(paramtb_cdatfin);
        }

        /// <summary>
        /// Builds the INSERT for every column listed in Columns. Verifica runs first, so an
        /// over-long string throws before any command exists. The command has no connection: Insert
        /// passes it to TnetSql.ExecuteNonQuery, and GetSaveCommand hands it to callers that run it
        /// themselves.
        /// </summary>
        public SqlCommand GetInsertCommand()
        {
            
            // Validation comes before the parameters are built, so a failure leaves nothing
            // half-prepared.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            // The column and VALUES lists follow the order of AddParameters. Parameters are bound
            // by name, though, so the order is not what links values to columns.
            cmd.CommandText = "INSERT INTO tabcauc(tb_codcauc, tb_descauc, tb_tipreg, tb_tipmov, tb_contiva, tb_obbddoc, tb_obbndoc, tb_obbnpro, tb_tcd_1, tb_tcd_2, tb_tcd_3, tb_tcd_4, tb_tcd_5, tb_cd_1, tb_cd_2, tb_cd_3, tb_cd_4, tb_cd_5, tb_tca_1, tb_tca_2, tb_tca_3, tb_tca_4, tb_tca_5, tb_ca_1, tb_ca_2, tb_ca_3, tb_ca_4, tb_ca_5, tb_numregi, tb_totmacq, tb_segnoiva, tb_contiva2, tb_segnoiva2, tb_tipreg2, tb_numregi2, tb_flcesp, tb_flriten, tb_flintra, tb_caumovc, tb_tcd_6, tb_tcd_7, tb_tcd_8, tb_tcd_9, tb_tcd_10, tb_cd_6, tb_cd_7, tb_cd_8, tb_cd_9, tb_cd_10, tb_tca_6, tb_tca_7, tb_tca_8, tb_tca_9, tb_tca_10, tb_ca_6, tb_ca_7, tb_ca_8, tb_ca_9, tb_ca_10, tb_gestdtciva, tb_ccontriva, tb_ccontriva2, tb_caucsec, tb_tipcont, tb_pnint, tb_tipuso, tb_prisec, tb_codcause, tb_codcaupse, tb_codcaupor, tb_tdociva, tb_stlg, tb_seqobb, tb_codcaucal, tb_codpcon, tb_cdatini, tb_cdatfin) VALUES (@tb_codcauc, @tb_descauc, @tb_tipreg, @tb_tipmov, @tb_contiva, @tb_obbddoc, @tb_obbndoc, @tb_obbnpro, @tb_tcd_1, @tb_tcd_2, @tb_tcd_3, @tb_tcd_4, @tb_tcd_5, @tb_cd_1, @tb_cd_2, @tb_cd_3, @tb_cd_4, @tb_cd_5, @tb_tca_1, @tb_tca_2, @tb_tca_3, @tb_tca_4, @tb_tca_5, @tb_ca_1, @tb_ca_2, @tb_ca_3, @tb_ca_4, @tb_ca_5, @tb_numregi, @tb_totmacq, @tb_segnoiva, @tb_contiva2, @tb_segnoiva2, @tb_tipreg2, @tb_numregi2, @tb_flcesp, @tb_flriten, @tb_flintra, @tb_caumovc, @tb_tcd_6, @tb_tcd_7, @tb_tcd_8, @tb_tcd_9, @tb_tcd_10, @tb_cd_6, @tb_cd_7, @tb_cd_8, @tb_cd_9, @tb_cd_10, @tb_tca_6, @tb_tca_7, @tb_tca_8, @tb_tca_9, @tb_tca_10, @tb_ca_6, @tb_ca_7, @tb_ca_8, @tb_ca_9, @tb_ca_10, @tb_gestdtciva, @tb_ccontriva, @tb_ccontriva2, @tb_caucsec, @tb_tipcont, @tb_pnint, @tb_tipuso, @tb_prisec, @tb_codcause, @tb_codcaupse, @tb_codcaupor, @tb_tdociva, @tb_stlg, @tb_seqobb, @tb_codcaucal, @tb_codpcon, @tb_cdatini, @tb_cdatfin)";
            return cmd;

        }

        /// <summary>
        /// Returns whatever TnetSql.ExecuteNonQuery reports for the INSERT; IsNew is not changed
        /// here.
        /// </summary>
        public int Insert()
        {
     
            return TnetSql.ExecuteNonQuery(GetInsertCommand());

        }

        /// <summary>
        /// Builds an UPDATE that sets every column except tb_codcauc and finds the row by the
        /// current tb_codcauc. The key itself cannot be changed through this command. A key that
        /// matches no row makes the statement affect zero rows.
        /// </summary>
        public SqlCommand GetUpdateCommand()
        {
            
            // Same length checks as for an insert, run before the command is built.
            Verifica();
            SqlCommand cmd = new SqlCommand();
            this.AddParameters(cmd);

            // @tb_codcauc appears only in the WHERE clause; every other parameter feeds a SET.
            cmd.CommandText = "UPDATE tabcauc SET tb_descauc = @tb_descauc,tb_tipreg = @tb_tipreg,tb_tipmov = @tb_tipmov,tb_contiva = @tb_contiva,tb_obbddoc = @tb_obbddoc,tb_obbndoc = @tb_obbndoc,tb_obbnpro = @tb_obbnpro,tb_tcd_1 = @tb_tcd_1,tb_tcd_2 = @tb_tcd_2,tb_tcd_3 = @tb_tcd_3,tb_tcd_4 = @tb_tcd_4,tb_tcd_5 = @tb_tcd_5,tb_cd_1 = @tb_cd_1,tb_cd_2 = @tb_cd_2,tb_cd_3 = @tb_cd_3,tb_cd_4 = @tb_cd_4,tb_cd_5 = @tb_cd_5,tb_tca_1 = @tb_tca_1,tb_tca_2 = @tb_tca_2,tb_tca_3 = @tb_tca_3,tb_tca_4 = @tb_tca_4,tb_tca_5 = @tb_tca_5,tb_ca_1 = @tb_ca_1,tb_ca_2 = @tb_ca_2,tb_ca_3 = @tb_ca_3,tb_ca_4 = @tb_ca_4,tb_ca_5 = @tb_ca_5,tb_numregi = @tb_numregi,tb_totmacq = @tb_totmacq,tb_segnoiva = @tb_segnoiva,tb_contiva2 = @tb_contiva2,tb_segnoiva2 = @tb_segnoiva2,tb_tipreg2 = @tb_tipreg2,tb_numregi2 = @tb_numregi2,tb_flcesp = @tb_flcesp,tb_flriten = @tb_flriten,tb_flintra = @tb_flintra,tb_caumovc = @tb_caumovc,tb_tcd_6 = @tb_tcd_6,tb_tcd_7 = @tb_tcd_7,tb_tcd_8 = @tb_tcd_8,tb_tcd_9 = @tb_tcd_9,tb_tcd_10 = @tb_tcd_10,tb_cd_6 = @tb_cd_6,tb_cd_7 = @tb_cd_7,tb_cd_8 = @tb_cd_8,tb_cd_9 = @tb_cd_9,tb_cd_10 = @tb_cd_10,tb_tca_6 = @tb_tca_6,tb_tca_7 = @tb_tca_7,tb_tca_8 = @tb_tca_8,tb_tca_9 = @tb_tca_9,tb_tca_10 = @tb_tca_10,tb_ca_6 = @tb_ca_6,tb_ca_7 = @tb_ca_7,tb_ca_8 = @tb_ca_8,tb_ca_9 = @tb_ca_9,tb_ca_10 = @tb_ca_10,tb_gestdtciva = @tb_gestdtciva,tb_ccontriva = @tb_ccontriva,tb_ccontriva2 = @tb_ccontriva2,tb_caucsec = @tb_caucsec,tb_tipcont = @tb_tipcont,tb_pnint = @tb_pnint,tb_tipuso = @tb_tipuso,tb_prisec = @tb_prisec,tb_codcause = @tb_codcause,tb_codcaupse = @tb_codcaupse,tb_codcaupor = @tb_codcaupor,tb_tdociva = @tb_tdociva,tb_stlg = @tb_stlg,tb_seqobb = @tb_seqobb,tb_codcaucal = @tb_codcaucal,tb_codpcon = @tb_codpcon,tb_cdatini = @tb_cdatini,tb_cdatfin = @tb_cdatfin WHERE tb_codcauc = @tb_codcauc";
            return cmd;

        }

        /// <summary>
        /// Runs the UPDATE through TnetSql.ExecuteNonQuery and returns its result.
        /// </summary>
        public int Update()
        {
       
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());

        }

        /// <summary>
        /// Builds a DELETE that binds only the key. It does not call Verifica, since no column
        /// values are written. With a null key the WHERE compares with NULL and, under the default
        /// ANSI_NULLS setting, matches no row.
        /// </summary>
        public SqlCommand GetDeleteCommand()
        {

            SqlCommand cmd = new SqlCommand();
            SqlParameter paramtb_codcauc;
            if (_tb_codcauc == null)
            {
                paramtb_codcauc = new SqlParameter("@tb_codcauc", DBNull.Value);
            }
            else
            {
                paramtb_codcauc = new SqlParameter("@tb_codcauc", _tb_codcauc);
            }
            paramtb_codcauc.SqlDbType = SqlDbType.SmallInt;
            cmd.Parameters.Add(paramtb_codcauc);
            // Only the row with this tb_codcauc is targeted.
            cmd.CommandText = "DELETE tabcauc WHERE tb_codcauc = @tb_codcauc";

            return cmd;

        }

        /// <summary>
        /// Runs the DELETE through TnetSql.ExecuteNonQuery and returns its result; the object
        /// itself is left unchanged.
        /// </summary>
        public int Delete()
        {

            return TnetSql.ExecuteNonQuery(GetDeleteCommand());

        }

        /// <summary>
        /// Chooses Insert or Update by IsNew alone and discards the result. IsNew keeps its value
        /// after the call.
        /// </summary>
        public void Save()
        {
            if (this.IsNew)
            {
                this.Insert();
            }
            else
            {
                this.Update();
            }
        }

        /// <summary>
        /// Returns the command Save would run, without executing it, so callers can run it on their
        /// own connection or transaction.
        /// </summary>
        public SqlCommand GetSaveCommand()
        {
            if (this.IsNew)
            {
                return this.GetInsertCommand();
            }
            else
            {
                return this.GetUpdateCommand();
            }
        }

        /// <summary>
        /// Checks each string field against its column length and throws on the first one that is
        /// too long, in field order. Null and empty strings skip the check, and non-string fields
        /// are not checked at all. Limits: tb_descauc 30, tb_codcaucal 4, tb_codpcon 12, every
        /// other checked string 1. Example: tb_pnint = "EX" has length 2 &gt; 1 and throws, while
        /// the constructor's " " has length 1 and passes.
        /// </summary>
        private void Verifica()
        {

            // Exactly 30 characters pass and 31 throw.
            if (!string.IsNullOrEmpty(this._tb_descauc))
            {
                if (this._tb_descauc.Length > 30)
                {
                    throw new Exception("Campo tb_descauc: la lunghezza eccede i 30 caratteri consentiti");
                }
            }
            // One-character limit. Length is counted in .NET chars, so "AB" throws while " "
            // passes.
            if (!string.IsNullOrEmpty(this._tb_tipreg))
            {
                if (this._tb_tipreg.Length > 1)
                {
                    throw new Exception("Campo tb_tipreg: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tipmov))
            {
                if (this._tb_tipmov.Length > 1)
                {
                    throw new Exception("Campo tb_tipmov: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_obbddoc))
            {
                if (this._tb_obbddoc.Length > 1)
                {
                    throw new Exception("Campo tb_obbddoc: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_obbndoc))
            {
                if (this._tb_obbndoc.Length > 1)
                {
                    throw new Exception("Campo tb_obbndoc: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_obbnpro))
            {
                if (this._tb_obbnpro.Length > 1)
                {
                    throw new Exception("Campo tb_obbnpro: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            // The numbered string columns are checked one by one, each limited to one character.
            if (!string.IsNullOrEmpty(this._tb_tcd_1))
            {
                if (this._tb_tcd_1.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_1: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tcd_2))
            {
                if (this._tb_tcd_2.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_2: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tcd_3))
            {
                if (this._tb_tcd_3.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_3: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tcd_4))
            {
                if (this._tb_tcd_4.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_4: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tcd_5))
            {
                if (this._tb_tcd_5.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_5: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            // Same one-character limit for tb_tca_1 to tb_tca_5.
            if (!string.IsNullOrEmpty(this._tb_tca_1))
            {
                if (this._tb_tca_1.Length > 1)
                {
                    throw new Exception("Campo tb_tca_1: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tca_2))
            {
                if (this._tb_tca_2.Length > 1)
                {
                    throw new Exception("Campo tb_tca_2: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tca_3))
            {
                if (this._tb_tca_3.Length > 1)
                {
                    throw new Exception("Campo tb_tca_3: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tca_4))
            {
                if (this._tb_tca_4.Length > 1)
                {
                    throw new Exception("Campo tb_tca_4: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tca_5))
            {
                if (this._tb_tca_5.Length > 1)
                {
                    throw new Exception("Campo tb_tca_5: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            // tb_segnoiva, tb_segnoiva2 and tb_tipreg2 are each limited to one character.
            if (!string.IsNullOrEmpty(this._tb_segnoiva))
            {
                if (this._tb_segnoiva.Length > 1)
                {
                    throw new Exception("Campo tb_segnoiva: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_segnoiva2))
            {
                if (this._tb_segnoiva2.Length > 1)
                {
                    throw new Exception("Campo tb_segnoiva2: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tipreg2))
            {
                if (this._tb_tipreg2.Length > 1)
                {
                    throw new Exception("Campo tb_tipreg2: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            // The three tb_fl... flags are limited to one character; the default "N" passes.
            if (!string.IsNullOrEmpty(this._tb_flcesp))
            {
                if (this._tb_flcesp.Length > 1)
                {
                    throw new Exception("Campo tb_flcesp: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_flriten))
            {
                if (this._tb_flriten.Length > 1)
                {
                    throw new Exception("Campo tb_flriten: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_flintra))
            {
                if (this._tb_flintra.Length > 1)
                {
                    throw new Exception("Campo tb_flintra: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            // Numbered columns 6 to 10 are checked after the flags, so when several values are too
            // long, the earlier field in this order is the one reported.
            if (!string.IsNullOrEmpty(this._tb_tcd_6))
            {
                if (this._tb_tcd_6.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_6: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tcd_7))
            {
                if (this._tb_tcd_7.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_7: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tcd_8))
            {
                if (this._tb_tcd_8.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_8: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tcd_9))
            {
                if (this._tb_tcd_9.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_9: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tcd_10))
            {
                if (this._tb_tcd_10.Length > 1)
                {
                    throw new Exception("Campo tb_tcd_10: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tca_6))
            {
                if (this._tb_tca_6.Length > 1)
                {
                    throw new Exception("Campo tb_tca_6: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tca_7))
            {
                if (this._tb_tca_7.Length > 1)
                {
                    throw new Exception("Campo tb_tca_7: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tca_8))
            {
                if (this._tb_tca_8.Length > 1)
                {
                    throw new Exception("Campo tb_tca_8: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tca_9))
            {
                if (this._tb_tca_9.Length > 1)
                {
                    throw new Exception("Campo tb_tca_9: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tca_10))
            {
                if (this._tb_tca_10.Length > 1)
                {
                    throw new Exception("Campo tb_tca_10: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            // One-character limit for tb_gestdtciva.
            if (!string.IsNullOrEmpty(this._tb_gestdtciva))
            {
                if (this._tb_gestdtciva.Length > 1)
                {
                    throw new Exception("Campo tb_gestdtciva: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            // tb_tipcont, tb_pnint, tb_tipuso and tb_prisec are limited to one character; their
            // defaults "0", "E", "3" and "S" pass.
            if (!string.IsNullOrEmpty(this._tb_tipcont))
            {
                if (this._tb_tipcont.Length > 1)
                {
                    throw new Exception("Campo tb_tipcont: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_pnint))
            {
                if (this._tb_pnint.Length > 1)
                {
                    throw new Exception("Campo tb_pnint: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_tipuso))
            {
                if (this._tb_tipuso.Length > 1)
                {
                    throw new Exception("Campo tb_tipuso: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_prisec))
            {
                if (this._tb_prisec.Length > 1)
                {
                    throw new Exception("Campo tb_prisec: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            // One-character limit for tb_tdociva, tb_stlg and tb_seqobb.
            if (!string.IsNullOrEmpty(this._tb_tdociva))
            {
                if (this._tb_tdociva.Length > 1)
                {
                    throw new Exception("Campo tb_tdociva: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_stlg))
            {
                if (this._tb_stlg.Length > 1)
                {
                    throw new Exception("Campo tb_stlg: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            if (!string.IsNullOrEmpty(this._tb_seqobb))
            {
                if (this._tb_seqobb.Length > 1)
                {
                    throw new Exception("Campo tb_seqobb: la lunghezza eccede i 1 caratteri consentiti");
                }
            }
            // Four characters pass and five throw; a null, which is this field's starting value,
            // skips the check.
            if (!string.IsNullOrEmpty(this._tb_codcaucal))
            {
                if (this._tb_codcaucal.Length > 4)
                {
                    throw new Exception("Campo tb_codcaucal: la lunghezza eccede i 4 caratteri consentiti");
                }
            }
            // Twelve characters pass and thirteen throw. This is the last check, so an over-long
            // tb_codpcon is reported only when every earlier field is within its limit.
            if (!string.IsNullOrEmpty(this._tb_codpcon))
            {
                if (this._tb_codpcon.Length > 12)
                {
                    throw new Exception("Campo tb_codpcon: la lunghezza eccede i 12 caratteri consentiti");
                }
            }
        }

        /// <summary>
        /// Returns the limit Verifica enforces for a column name, for example 30 for "tb_descauc"
        /// and 12 for "tb_codpcon". The test is an exact, case-sensitive comparison, so
        /// "TB_DESCAUC" gives -1, as do numeric, date and unknown names such as "tb_codcauc". Any
        /// change to a limit must be made here and in Verifica alike.
        /// </summary>
        public static int GetLength(string campo)
        {

            // Names are tested one after another in the same order as in Verifica; the first match
            // returns.
            if ((campo == "tb_descauc"))
            {
                return 30;
            }
            if ((campo == "tb_tipreg"))
            {
                return 1;
            }
            if ((campo == "tb_tipmov"))
            {
                return 1;
            }
            if ((campo == "tb_obbddoc"))
            {
                return 1;
            }
            if ((campo == "tb_obbndoc"))
            {
                return 1;
            }
            if ((campo == "tb_obbnpro"))
            {
                return 1;
            }
            // Each numbered string column has its own test and returns 1.
            if ((campo == "tb_tcd_1"))
            {
                return 1;
            }
            if ((campo == "tb_tcd_2"))
            {
                return 1;
            }
            if ((campo == "tb_tcd_3"))
            {
                return 1;
            }
            if ((campo == "tb_tcd_4"))
            {
                return 1;
            }
            if ((campo == "tb_tcd_5"))
            {
                return 1;
            }
            if ((campo == "tb_tca_1"))
            {
                return 1;
            }
            if ((campo == "tb_tca_2"))
            {
                return 1;
            }
            if ((campo == "tb_tca_3"))
            {
                return 1;
            }
            if ((campo == "tb_tca_4"))
            {
                return 1;
            }
            if ((campo == "tb_tca_5"))
            {
                return 1;
            }
            if ((campo == "tb_segnoiva"))
            {
                return 1;
            }
            if ((campo == "tb_segnoiva2"))
            {
                return 1;
            }
            if ((campo == "tb_tipreg2"))
            {
                return 1;
            }
            if ((campo == "tb_flcesp"))
            {
                return 1;
            }
            if ((campo == "tb_flriten"))
            {
                return 1;
            }
            if ((campo == "tb_flintra"))
            {
                return 1;
            }
            if ((campo == "tb_tcd_6"))
            {
                return 1;
            }
            if ((campo == "tb_tcd_7"))
            {
                return 1;
            }
            if ((campo == "tb_tcd_8"))
            {
                return 1;
            }
            if ((campo == "tb_tcd_9"))
            {
                return 1;
            }
            if ((campo == "tb_tcd_10"))
            {
                return 1;
            }
            if ((campo == "tb_tca_6"))
            {
                return 1;
            }
            if ((campo == "tb_tca_7"))
            {
                return 1;
            }
            if ((campo == "tb_tca_8"))
            {
                return 1;
            }
            if ((campo == "tb_tca_9"))
            {
                return 1;
            }
            if ((campo == "tb_tca_10"))
            {
                return 1;
            }
            if ((campo == "tb_gestdtciva"))
            {
                return 1;
            }
            if ((campo == "tb_tipcont"))
            {
                return 1;
            }
            if ((campo == "tb_pnint"))
            {
                return 1;
            }
            if ((campo == "tb_tipuso"))
            {
                return 1;
            }
            if ((campo == "tb_prisec"))
            {
                return 1;
            }
            if ((campo == "tb_tdociva"))
            {
                return 1;
            }
            if ((campo == "tb_stlg"))
            {
                return 1;
            }
            if ((campo == "tb_seqobb"))
            {
                return 1;
            }
            // Returns 4, the same limit Verifica applies to tb_codcaucal.
            if ((campo == "tb_codcaucal"))
            {
                return 4;
            }
            // Returns 12, the same limit Verifica applies to tb_codpcon.
            if ((campo == "tb_codpcon"))
            {
                return 12;
            }

            // -1 means the name has no length limit here, either because the column is not a
            // string or because it is not a tabcauc column.
            return -1;
        }
        #endregion

    }
}
