/*
 * Keeps one testmag record as a set of nullable private fields, gives part of them plain get/set
 * properties, and turns every field into a named SQL Server parameter. Values come in through the
 * properties, or through direct field writes from other members of the partial class.
 * AddParameters then reads each field and appends one SqlParameter to a command it is given. The
 * three lists share one naming scheme: the field carries a leading underscore, the property drops
 * it, and the parameter puts @ in front. A null field always travels as DBNull.Value, so the
 * database sees SQL NULL.
 */
using System;
using System.Data;
using System.Data.SqlClient;

namespace DB
{
    public partial class testmag : EntityGeneric
    {
        #region Campi
        /// <summary>
        /// Fields hold the row values and are the only state AddParameters reads. Reference-type
        /// fields start as null and nullable value types start with no value, so a freshly built
        /// testmag sends SQL NULL for every parameter until something is assigned.
        /// </summary>
        private string _codditt;
        /// <summary>
        /// An int? holds any value from int.MinValue to int.MaxValue, or no value. That range
        /// matches SqlDbType.Int exactly, which AddParameters uses for this field and every other
        /// int? field, so no value can overflow when it is bound.
        /// </summary>
        private int? _tm_conto;
        /// <summary>
        /// String fields keep null and the empty string apart. Only null turns into DBNull.Value
        /// later, while "" is sent as an empty VarChar value.
        /// </summary>
        private string _tm_tipork;
        /// <summary>
        /// short? fields map to SqlDbType.SmallInt in AddParameters. Both cover -32768 to 32767, so
        /// a stored short always fits the parameter type.
        /// </summary>
        private short? _tm_anno;
        private string _tm_serie;
        private int? _tm_numdoc;
        /// <summary>
        /// DateTime? fields are bound as SqlDbType.DateTime, which covers a narrower range and
        /// coarser precision than .NET DateTime. A value such as DateTime.MinValue is accepted here
        /// but rejected by SQL Server when the command runs, and sub-millisecond fractions are
        /// rounded.
        /// </summary>
        private DateTime? _tm_datdoc;
        private int? _tm_conto2;
        private string _tm_riferim;
        private short? _tm_tipobf;
        private string _tm_flfatt;
        private string _tm_alffat;
        private int? _tm_numfat;
        private short? _tm_codpaga;
        private DateTime? _tm_datapag;
        private short? _tm_codagen;
        private short? _tm_codrsta;
        private string _tm_codport;
        private short? _tm_codntra;
        private short? _tm_listino;
        private short? _tm_controp;
        /// <summary>
        /// decimal? fields go out as SqlDbType.Decimal without a set Precision or Scale. SqlClient
        /// therefore derives both from each value: 12.50m is sent with scale 2 and 12.5m with scale
        /// 1, and the column type decides the final rounding.
        /// </summary>
        private decimal? _tm_scont1;
        private decimal? _tm_scont2;
        private decimal? _tm_scopag;
        private short? _tm_magaz;
        private short? _tm_magaz2;
        private decimal? _tm_bolli;
        private decimal? _tm_speinc;
        private decimal? _tm_speacc;
        private decimal? _tm_speaccv;
        private short? _tm_valuta;
        private decimal? _tm_cambio;
        private string _tm_scorpo;
        private string _tm_acuradi;
        private short? _tm_vettor;
        private DateTime? _tm_dtiniz;
        private decimal? _tm_oriniz;
        private string _tm_aspetto;
        /// <summary>
        /// Although the name suggests a count, the type is just int?, and nothing here rejects
        /// negative or zero values.
        /// </summary>
        private int? _tm_totcoll;
        private short? _tm_caustra;
        private decimal? _tm_peso;
        private string _tm_flprov;
        private decimal? _tm_impprov;
        private decimal? _tm_totprov;
        private string _tm_flcont;
        private decimal? _tm_totdoc;
        private decimal? _tm_pagato;
        private decimal? _tm_abbuono;
        private decimal? _tm_totomag;
        private short? _tm_codiva_1;
        private short? _tm_codiva_2;
        private short? _tm_codiva_3;
        private short? _tm_codiva_4;
        private short? _tm_codiva_5;
        private short? _tm_codiva_6;
        private short? _tm_codiva_7;
        private short? _tm_codiva_8;
        /// <summary>
        /// The _tm_imponib_n slots use suffixes 1 to 8, like _tm_codiva_n. Nothing in this class
        /// ties slot n here to slot n of another group or checks that they are filled together.
        /// </summary>
        private decimal? _tm_imponib_1;
        private decimal? _tm_imponib_2;
        private decimal? _tm_imponib_3;
        private decimal? _tm_imponib_4;
        private decimal? _tm_imponib_5;
        private decimal? _tm_imponib_6;
        private decimal? _tm_imponib_7;
        private decimal? _tm_imponib_8;
        /// <summary>
        /// Slots _tm_imposta_1 to _8 are kept and sent one by one. Any totals over them are not
        /// computed in this class, so a value written here goes to the database exactly as set.
        /// </summary>
        private decimal? _tm_imposta_1;
        private decimal? _tm_imposta_2;
        private decimal? _tm_imposta_3;
        private decimal? _tm_imposta_4;
        private decimal? _tm_imposta_5;
        private decimal? _tm_imposta_6;
        private decimal? _tm_imposta_7;
        private decimal? _tm_imposta_8;
        /// <summary>
        /// The eight _tm_flagiva_n slots are strings sent as VarChar. Their length is not checked
        /// here, so an over-long value is only caught, or cut, by SQL Server according to the
        /// column definition.
        /// </summary>
        private string _tm_flagiva_1;
        private string _tm_flagiva_2;
        private string _tm_flagiva_3;
        private string _tm_flagiva_4;
        private string _tm_flagiva_5;
        private string _tm_flagiva_6;
        private string _tm_flagiva_7;
        private string _tm_flagiva_8;
        /// <summary>
        /// This is a separate nullable date from _tm_datdoc. The class never copies one into the
        /// other, so each must be set on its own or it is sent as NULL.
        /// </summary>
        private DateTime? _tm_datfat;
        private int? _tm_numprot;
        private short? _tm_nregiva;
        private short? _tm_annpar;
        private string _tm_alfpar;
        private int? _tm_numpar;
        private string _tm_porto;
        private short? _tm_codese;
        private int? _tm_coddest;
        private string _tm_flspinc;
        private string _tm_flbolli;
        private string _tm_proforma;
        private string _tm_flscdb;
        private int? _tm_coddest2;
        private short? _tm_codagen2;
        private decimal? _tm_impvuopr;
        private decimal? _tm_impvuore;
        private string _tm_fleleff;
        private string _tm_flelvuo;
        private decimal? _tm_totprov2;
        /// <summary>
        /// The _tm_imponibv_n slots mirror the numbering of _tm_imponib_n but are independent
        /// fields. Setting one group leaves the other untouched.
        /// </summary>
        private decimal? _tm_imponibv_1;
        private decimal? _tm_imponibv_2;
        private decimal? _tm_imponibv_3;
        private decimal? _tm_imponibv_4;
        private decimal? _tm_imponibv_5;
        private decimal? _tm_imponibv_6;
        private decimal? _tm_imponibv_7;
        private decimal? _tm_imponibv_8;
        private decimal? _tm_impostav_1;
        private decimal? _tm_impostav_2;
        private decimal? _tm_impostav_3;
        private decimal? _tm_impostav_4;
        private decimal? _tm_impostav_5;
        private decimal? _tm_impostav_6;
        private decimal? _tm_impostav_7;
        private decimal? _tm_impostav_8;
        private decimal? _tm_totdocv;
        private string _tm_note;
        private DateTime? _tm_datregef;
        private int? _tm_numregef;
        private DateTime? _tm_datregin;
        private int? _tm_numrgin;
        private short? _tm_causale;
        private decimal? _tm_totlordo;
        private decimal? _tm_totmerce;
        private decimal? _tm_totlordov;
        private decimal? _tm_totmercev;
        /// <summary>
        /// From _tm_codcena down to _tm_codaspe the fields still have properties in this file.
        /// Below that point the Accessors region stops.
        /// </summary>
        private int? _tm_codcena;
        private short? _tm_codaspe;
        /// <summary>
        /// From _tm_abi down, no property in this file wraps the fields. Their values are read and
        /// written directly by members of testmag, yet AddParameters still sends every one of them,
        /// as NULL when nothing has assigned them.
        /// </summary>
        private int? _tm_abi;
        private int? _tm_cab;
        private decimal? _tm_pesonetto;
        private DateTime? _tm_datpar;
        private short? _tm_annfat;
        private string _tm_tiporkfat;
        private int? _tm_commeca;
        private string _tm_subcommeca;
        /// <summary>
        /// Slots _tm_datsca_1 to _5 are declared here and slots 6 to 8 much further down.
        /// AddParameters keeps that same split order, which is harmless because SqlClient matches
        /// parameters by name, not by position.
        /// </summary>
        private DateTime? _tm_datsca_1;
        private DateTime? _tm_datsca_2;
        private DateTime? _tm_datsca_3;
        private DateTime? _tm_datsca_4;
        private DateTime? _tm_datsca_5;
        /// <summary>
        /// The _tm_impsca_1 to _5 slots are declared here and _tm_impsca_6 to _8 near the end. Each
        /// is sent as its own Decimal parameter.
        /// </summary>
        private decimal? _tm_impsca_1;
        private decimal? _tm_impsca_2;
        private decimal? _tm_impsca_3;
        private decimal? _tm_impsca_4;
        private decimal? _tm_impsca_5;
        private string _tm_vistato;
        private DateTime? _tm_datregom;
        private int? _tm_numregom;
        private short? _tm_magimp;
        /// <summary>
        /// _tm_banc1 and _tm_banc2 are plain strings with no link to the short _tm_codbanc declared
        /// further down. Each is written and sent on its own.
        /// </summary>
        private string _tm_banc1;
        private string _tm_banc2;
        private string _tm_flevas;
        private short? _tm_causcap;
        /// <summary>
        /// This is an ordinary nullable date. Nothing in this class sets it to the current time, so
        /// it holds whatever a member of testmag writes, or stays null.
        /// </summary>
        private DateTime? _tm_ultagg;
        private short? _tm_vettor2;
        private decimal? _tm_bolliv;
        private decimal? _tm_speincv;
        private decimal? _tm_pagatov;
        private decimal? _tm_abbuonov;
        private decimal? _tm_totomagv;
        /// <summary>
        /// The _tm_impscav_n slots run 1 to 5 here and 6 to 8 near the end, matching the split of
        /// _tm_impsca_n and _tm_datsca_n.
        /// </summary>
        private decimal? _tm_impscav_1;
        private decimal? _tm_impscav_2;
        private decimal? _tm_impscav_3;
        private decimal? _tm_impscav_4;
        private decimal? _tm_impscav_5;
        /// <summary>
        /// Seven string fields follow, from _tm_andescr1 to _tm_ancodfis. All are sent as VarChar,
        /// which is non-Unicode, so characters outside the column's code page may be changed when
        /// stored.
        /// </summary>
        private string _tm_andescr1;
        private string _tm_andescr2;
        private string _tm_anindir;
        private string _tm_ancap;
        private string _tm_ancitta;
        private string _tm_anprov;
        private string _tm_ancodfis;
        private string _tm_fattsep;
        /// <summary>
        /// _tm_totriemrf and _tm_totriemrfv are decimals, while _tm_salriemrf after them is a
        /// string. The same pattern repeats for the acceva trio, and each field is bound with its
        /// own type.
        /// </summary>
        private decimal? _tm_totriemrf;
        private decimal? _tm_totriemrfv;
        private string _tm_salriemrf;
        private decimal? _tm_totacceva;
        private decimal? _tm_totaccevav;
        private string _tm_salacceva;
        private DateTime? _tm_dtcomiva;
        private int? _tm_ccambiati;
        private decimal? _tm_speimb;
        private decimal? _tm_speimbv;
        private decimal? _tm_diffda;
        private decimal? _tm_diffiva;
        private decimal? _tm_cosdog;
        private decimal? _tm_costrasp;
        private decimal? _tm_cosvar1;
        private decimal? _tm_cosvar2;
        private decimal? _tm_cosvar3;
        /// <summary>
        /// Slots _tm_tippaga_1 to _5 are shorts declared here, and _tm_tippaga_6 to _8 come after
        /// _tm_opnome. All eight become SmallInt parameters.
        /// </summary>
        private short? _tm_tippaga_1;
        private short? _tm_tippaga_2;
        private short? _tm_tippaga_3;
        private short? _tm_tippaga_4;
        private short? _tm_tippaga_5;
        private short? _tm_codbanc;
        private string _tm_opnome;
        /// <summary>
        /// The second half of the tippaga, impscav, datsca and impsca groups is declared in this
        /// order, and AddParameters sends them in the same order.
        /// </summary>
        private short? _tm_tippaga_6;
        private short? _tm_tippaga_7;
        private short? _tm_tippaga_8;
        private decimal? _tm_impscav_6;
        private decimal? _tm_impscav_7;
        private decimal? _tm_impscav_8;
        private DateTime? _tm_datsca_6;
        private DateTime? _tm_datsca_7;
        private DateTime? _tm_datsca_8;
        private decimal? _tm_impsca_6;
        private decimal? _tm_impsca_7;
        private decimal? _tm_impsca_8;
        private string _tm_autpag;
        private short? _tm_annotco;
        private short? _tm_codstag;
        private string _tm_codcfam;
        /// <summary>
        /// _tm_idpick to _tm_contfatt are int? fields with no property here. Each becomes an Int
        /// parameter and is NULL unless a class member assigns it.
        /// </summary>
        private int? _tm_idpick;
        private int? _tm_codchia;
        private int? _tm_numcontr;
        private int? _tm_rinnid;
        private int? _tm_codattc;
        /// <summary>
        /// This is the last field declared and also the last parameter added, so a new field should
        /// be added both here and at the end of AddParameters to keep the two lists easy to
        /// compare.
        /// </summary>
        private int? _tm_contfatt;
        #endregion

        #region Accessors
        /// <summary>
        /// Each property is a bare pass-through to its field, with no validation, trimming or
        /// change tracking. Whatever is assigned, including null or "", is exactly what
        /// AddParameters later sends.
        /// </summary>
        public string codditt { get => _codditt; set { _codditt = value; } }
        /// <summary>
        /// Assigning null clears the value. AddParameters then sends DBNull.Value instead of 0, so
        /// the database stores NULL rather than zero.
        /// </summary>
        public int? tm_conto { get => _tm_conto; set { _tm_conto = value; } }
        public string tm_tipork { get => _tm_tipork; set { _tm_tipork = value; } }
        /// <summary>
        /// Any short is accepted, including negative values or zero. Range rules, if any, come from
        /// the database side when the command runs.
        /// </summary>
        public short? tm_anno { get => _tm_anno; set { _tm_anno = value; } }
        public string tm_serie { get => _tm_serie; set { _tm_serie = value; } }
        public int? tm_numdoc { get => _tm_numdoc; set { _tm_numdoc = value; } }
        /// <summary>
        /// Any DateTime is stored unchanged, including one outside the range of SQL datetime. Such
        /// a value only fails when the command built by AddParameters is executed.
        /// </summary>
        public DateTime? tm_datdoc { get => _tm_datdoc; set { _tm_datdoc = value; } }
        public int? tm_conto2 { get => _tm_conto2; set { _tm_conto2 = value; } }
        /// <summary>
        /// The setter keeps the exact string given, so leading or trailing spaces reach the
        /// database as written.
        /// </summary>
        public string tm_riferim { get => _tm_riferim; set { _tm_riferim = value; } }
        public short? tm_tipobf { get => _tm_tipobf; set { _tm_tipobf = value; } }
        public string tm_flfatt { get => _tm_flfatt; set { _tm_flfatt = value; } }
        public string tm_alffat { get => _tm_alffat; set { _tm_alffat = value; } }
        public int? tm_numfat { get => _tm_numfat; set { _tm_numfat = value; } }
        public short? tm_codpaga { get => _tm_codpaga; set { _tm_codpaga = value; } }
        public DateTime? tm_datapag { get => _tm_datapag; set { _tm_datapag = value; } }
        public short? tm_codagen { get => _tm_codagen; set { _tm_codagen = value; } }
        public short? tm_codrsta { get => _tm_codrsta; set { _tm_codrsta = value; } }
        public string tm_codport { get => _tm_codport; set { _tm_codport = value; } }
        public short? tm_codntra { get => _tm_codntra; set { _tm_codntra = value; } }
        public short? tm_listino { get => _tm_listino; set { _tm_listino = value; } }
        public short? tm_controp { get => _tm_controp; set { _tm_controp = value; } }
        /// <summary>
        /// Decimals are stored with their own scale. Assigning 10m or 10.00m keeps that difference
        /// until SqlClient infers the parameter scale.
        /// </summary>
        public decimal? tm_scont1 { get => _tm_scont1; set { _tm_scont1 = value; } }
        public decimal? tm_scont2 { get => _tm_scont2; set { _tm_scont2 = value; } }
        public decimal? tm_scopag { get => _tm_scopag; set { _tm_scopag = value; } }
        public short? tm_magaz { get => _tm_magaz; set { _tm_magaz = value; } }
        public short? tm_magaz2 { get => _tm_magaz2; set { _tm_magaz2 = value; } }
        public decimal? tm_bolli { get => _tm_bolli; set { _tm_bolli = value; } }
        public decimal? tm_speinc { get => _tm_speinc; set { _tm_speinc = value; } }
        public decimal? tm_speacc { get => _tm_speacc; set { _tm_speacc = value; } }
        public decimal? tm_speaccv { get => _tm_speaccv; set { _tm_speaccv = value; } }
        /// <summary>
        /// _tm_valuta and _tm_cambio are set independently. Changing one never adjusts the other or
        /// any of the fields whose names end in v.
        /// </summary>
        public short? tm_valuta { get => _tm_valuta; set { _tm_valuta = value; } }
        public decimal? tm_cambio { get => _tm_cambio; set { _tm_cambio = value; } }
        public string tm_scorpo { get => _tm_scorpo; set { _tm_scorpo = value; } }
        public string tm_acuradi { get => _tm_acuradi; set { _tm_acuradi = value; } }
        public short? tm_vettor { get => _tm_vettor; set { _tm_vettor = value; } }
        public DateTime? tm_dtiniz { get => _tm_dtiniz; set { _tm_dtiniz = value; } }
        public decimal? tm_oriniz { get => _tm_oriniz; set { _tm_oriniz = value; } }
        public string tm_aspetto { get => _tm_aspetto; set { _tm_aspetto = value; } }
        public int? tm_totcoll { get => _tm_totcoll; set { _tm_totcoll = value; } }
        public short? tm_caustra { get => _tm_caustra; set { _tm_caustra = value; } }
        /// <summary>
        /// tm_peso has a property, but _tm_pesonetto, declared further down, has none in this file.
        /// Only members of the class can set the latter.
        /// </summary>
        public decimal? tm_peso { get => _tm_peso; set { _tm_peso = value; } }
        public string tm_flprov { get => _tm_flprov; set { _tm_flprov = value; } }
        public decimal? tm_impprov { get => _tm_impprov; set { _tm_impprov = value; } }
        public decimal? tm_totprov { get => _tm_totprov; set { _tm_totprov = value; } }
        public string tm_flcont { get => _tm_flcont; set { _tm_flcont = value; } }
        /// <summary>
        /// tm_totdoc is stored as given and never computed from the line or slot fields in this
        /// class. A caller must keep any totals consistent itself.
        /// </summary>
        public decimal? tm_totdoc { get => _tm_totdoc; set { _tm_totdoc = value; } }
        public decimal? tm_pagato { get => _tm_pagato; set { _tm_pagato = value; } }
        public decimal? tm_abbuono { get => _tm_abbuono; set { _tm_abbuono = value; } }
        public decimal? tm_totomag { get => _tm_totomag; set { _tm_totomag = value; } }
        /// <summary>
        /// Each numbered slot property, from tm_codiva_1 to tm_codiva_8, reads and writes only its
        /// own field. There is no indexer over the slots, so code looping over them has to name
        /// each property.
        /// </summary>
        public short? tm_codiva_1 { get => _tm_codiva_1; set { _tm_codiva_1 = value; } }
        public short? tm_codiva_2 { get => _tm_codiva_2; set { _tm_codiva_2 = value; } }
        public short? tm_codiva_3 { get => _tm_codiva_3; set { _tm_codiva_3 = value; } }
        public short? tm_codiva_4 { get => _tm_codiva_4; set { _tm_codiva_4 = value; } }
        public short? tm_codiva_5 { get => _tm_codiva_5; set { _tm_codiva_5 = value; } }
        public short? tm_codiva_6 { get => _tm_codiva_6; set { _tm_codiva_6 = value; } }
        public short? tm_codiva_7 { get => _tm_codiva_7; set { _tm_codiva_7 = value; } }
        public short? tm_codiva_8 { get => _tm_codiva_8; set { _tm_codiva_8 = value; } }
        /// <summary>
        /// The tm_imponib_n properties follow the same one-field-per-property rule. Clearing one
        /// slot leaves the others and any tm_imposta_n value unchanged.
        /// </summary>
        public decimal? tm_imponib_1 { get => _tm_imponib_1; set { _tm_imponib_1 = value; } }
        public decimal? tm_imponib_2 { get => _tm_imponib_2; set { _tm_imponib_2 = value; } }
        public decimal? tm_imponib_3 { get => _tm_imponib_3; set { _tm_imponib_3 = value; } }
        public decimal? tm_imponib_4 { get => _tm_imponib_4; set { _tm_imponib_4 = value; } }
        public decimal? tm_imponib_5 { get => _tm_imponib_5; set { _tm_imponib_5 = value; } }
        public decimal? tm_imponib_6 { get => _tm_imponib_6; set { _tm_imponib_6 = value; } }
        public decimal? tm_imponib_7 { get => _tm_imponib_7; set { _tm_imponib_7 = value; } }
        public decimal? tm_imponib_8 { get => _tm_imponib_8; set { _tm_imponib_8 = value; } }
        public decimal? tm_imposta_1 { get => _tm_imposta_1; set { _tm_imposta_1 = value; } }
        public decimal? tm_imposta_2 { get => _tm_imposta_2; set { _tm_imposta_2 = value; } }
        public decimal? tm_imposta_3 { get => _tm_imposta_3; set { _tm_imposta_3 = value; } }
        public decimal? tm_imposta_4 { get => _tm_imposta_4; set { _tm_imposta_4 = value; } }
        public decimal? tm_imposta_5 { get => _tm_imposta_5; set { _tm_imposta_5 = value; } }
        public decimal? tm_imposta_6 { get => _tm_imposta_6; set { _tm_imposta_6 = value; } }
        public decimal? tm_imposta_7 { get => _tm_imposta_7; set { _tm_imposta_7 = value; } }
        public decimal? tm_imposta_8 { get => _tm_imposta_8; set { _tm_imposta_8 = value; } }
        /// <summary>
        /// The tm_flagiva_n properties accept any string. Their length only matters when SQL Server
        /// stores the VarChar value into the column.
        /// </summary>
        public string tm_flagiva_1 { get => _tm_flagiva_1; set { _tm_flagiva_1 = value; } }
        public string tm_flagiva_2 { get => _tm_flagiva_2; set { _tm_flagiva_2 = value; } }
        public string tm_flagiva_3 { get => _tm_flagiva_3; set { _tm_flagiva_3 = value; } }
        public string tm_flagiva_4 { get => _tm_flagiva_4; set { _tm_flagiva_4 = value; } }
        public string tm_flagiva_5 { get => _tm_flagiva_5; set { _tm_flagiva_5 = value; } }
        public string tm_flagiva_6 { get => _tm_flagiva_6; set { _tm_flagiva_6 = value; } }
        public string tm_flagiva_7 { get => _tm_flagiva_7; set { _tm_flagiva_7 = value; } }
        public string tm_flagiva_8 { get => _tm_flagiva_8; set { _tm_flagiva_8 = value; } }
        /// <summary>
        /// tm_datfat is independent of tm_datdoc and tm_datapag. None of the three is filled from
        /// another here.
        /// </summary>
        public DateTime? tm_datfat { get => _tm_datfat; set { _tm_datfat = value; } }
        public int? tm_numprot { get => _tm_numprot; set { _tm_numprot = value; } }
        public short? tm_nregiva { get => _tm_nregiva; set { _tm_nregiva = value; } }
        public short? tm_annpar { get => _tm_annpar; set { _tm_annpar = value; } }
        public string tm_alfpar { get => _tm_alfpar; set { _tm_alfpar = value; } }
        public int? tm_numpar { get => _tm_numpar; set { _tm_numpar = value; } }
        public string tm_porto { get => _tm_porto; set { _tm_porto = value; } }
        public short? tm_codese { get => _tm_codese; set { _tm_codese = value; } }
        public int? tm_coddest { get => _tm_coddest; set { _tm_coddest = value; } }
        public string tm_flspinc { get => _tm_flspinc; set { _tm_flspinc = value; } }
        public string tm_flbolli { get => _tm_flbolli; set { _tm_flbolli = value; } }
        public string tm_proforma { get => _tm_proforma; set { _tm_proforma = value; } }
        public string tm_flscdb { get => _tm_flscdb; set { _tm_flscdb = value; } }
        public int? tm_coddest2 { get => _tm_coddest2; set { _tm_coddest2 = value; } }
        public short? tm_codagen2 { get => _tm_codagen2; set { _tm_codagen2 = value; } }
        public decimal? tm_impvuopr { get => _tm_impvuopr; set { _tm_impvuopr = value; } }
        public decimal? tm_impvuore { get => _tm_impvuore; set { _tm_impvuore = value; } }
        public string tm_fleleff { get => _tm_fleleff; set { _tm_fleleff = value; } }
        public string tm_flelvuo { get => _tm_flelvuo; set { _tm_flelvuo = value; } }
        public decimal? tm_totprov2 { get => _tm_totprov2; set { _tm_totprov2 = value; } }
        /// <summary>
        /// The tm_imponibv_n properties map one to one onto _tm_imponibv_1 to _8 and are bound as
        /// Decimal.
        /// </summary>
        public decimal? tm_imponibv_1 { get => _tm_imponibv_1; set { _tm_imponibv_1 = value; } }
        public decimal? tm_imponibv_2 { get => _tm_imponibv_2; set { _tm_imponibv_2 = value; } }
        public decimal? tm_imponibv_3 { get => _tm_imponibv_3; set { _tm_imponibv_3 = value; } }
        public decimal? tm_imponibv_4 { get => _tm_imponibv_4; set { _tm_imponibv_4 = value; } }
        public decimal? tm_imponibv_5 { get => _tm_imponibv_5; set { _tm_imponibv_5 = value; } }
        public decimal? tm_imponibv_6 { get => _tm_imponibv_6; set { _tm_imponibv_6 = value; } }
        public decimal? tm_imponibv_7 { get => _tm_imponibv_7; set { _tm_imponibv_7 = value; } }
        public decimal? tm_imponibv_8 { get => _tm_imponibv_8; set { _tm_imponibv_8 = value; } }
        /// <summary>
        /// The tm_impostav_n properties are plain accessors over their fields. There is no rounding
        /// or scale enforcement before binding.
        /// </summary>
        public decimal? tm_impostav_1 { get => _tm_impostav_1; set { _tm_impostav_1 = value; } }
        public decimal? tm_impostav_2 { get => _tm_impostav_2; set { _tm_impostav_2 = value; } }
        public decimal? tm_impostav_3 { get => _tm_impostav_3; set { _tm_impostav_3 = value; } }
        public decimal? tm_impostav_4 { get => _tm_impostav_4; set { _tm_impostav_4 = value; } }
        public decimal? tm_impostav_5 { get => _tm_impostav_5; set { _tm_impostav_5 = value; } }
        public decimal? tm_impostav_6 { get => _tm_impostav_6; set { _tm_impostav_6 = value; } }
        public decimal? tm_impostav_7 { get => _tm_impostav_7; set { _tm_impostav_7 = value; } }
        public decimal? tm_impostav_8 { get => _tm_impostav_8; set { _tm_impostav_8 = value; } }
        /// <summary>
        /// tm_totdocv is stored separately from tm_totdoc. The class does not convert between them
        /// using tm_cambio.
        /// </summary>
        public decimal? tm_totdocv { get => _tm_totdocv; set { _tm_totdocv = value; } }
        /// <summary>
        /// The tm_note string is sent as VarChar. A long text is passed in full and may be
        /// truncated or rejected by SQL Server depending on the column size.
        /// </summary>
        public string tm_note { get => _tm_note; set { _tm_note = value; } }
        public DateTime? tm_datregef { get => _tm_datregef; set { _tm_datregef = value; } }
        public int? tm_numregef { get => _tm_numregef; set { _tm_numregef = value; } }
        public DateTime? tm_datregin { get => _tm_datregin; set { _tm_datregin = value; } }
        public int? tm_numrgin { get => _tm_numrgin; set { _tm_numrgin = value; } }
        public short? tm_causale { get => _tm_causale; set { _tm_causale = value; } }
        /// <summary>
        /// These four totals are plain decimals with no relation enforced between them or with
        /// tm_totdoc.
        /// </summary>
        public decimal? tm_totlordo { get => _tm_totlordo; set { _tm_totlordo = value; } }
        public decimal? tm_totmerce { get => _tm_totmerce; set { _tm_totmerce = value; } }
        public decimal? tm_totlordov { get => _tm_totlordov; set { _tm_totlordov = value; } }
        public decimal? tm_totmercev { get => _tm_totmercev; set { _tm_totmercev = value; } }
        public int? tm_codcena { get => _tm_codcena; set { _tm_codcena = value; } }
        /// <summary>
        /// This is the last property in the Accessors region. Fields declared after _tm_codaspe are
        /// reached only directly inside testmag.
        /// </summary>
        public short? tm_codaspe { get => _tm_codaspe; set { _tm_codaspe = value; } }
        /// <summary>
        /// The bool field starts as false for every new instance and belongs to the state shared by
        /// all parts of the partial class. Nothing in this file reads or sets it.
        /// </summary>
        private bool _IsNew;
        #endregion

        /// <summary>
        /// Appends one SqlParameter to cmd for each of the fields above, named with @ plus the
        /// field name without its underscore, so the command text must use those names. It is
        /// private, so only members of testmag can call it. It never clears cmd.Parameters first,
        /// so calling it twice on the same command leaves two full sets of identically named
        /// parameters.
        /// </summary>
        private void AddParameters(SqlCommand cmd)
        {
            // Casting to object before ?? lets one expression handle both cases: a null string
            // gives a null object and ?? swaps in DBNull.Value, while "ABC" is passed as is.
            // Without DBNull, a null parameter value is treated by SqlClient as not supplied
            // rather than as SQL NULL.
            cmd.Parameters.Add(new SqlParameter("@codditt", SqlDbType.VarChar) { Value = (object)_codditt ?? DBNull.Value });
            // Boxing an int? with no value yields a null object, so ?? picks DBNull.Value. With
            // _tm_conto = 42 the boxed value is the int 42, and the parameter is an Int carrying
            // 42.
            cmd.Parameters.Add(new SqlParameter("@tm_conto", SqlDbType.Int) { Value = (object)_tm_conto ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_tipork", SqlDbType.VarChar) { Value = (object)_tm_tipork ?? DBNull.Value });
            // The short? is boxed to a short or to null, so a value of 5 becomes a SmallInt
            // parameter holding 5. An unset field becomes DBNull.Value.
            cmd.Parameters.Add(new SqlParameter("@tm_anno", SqlDbType.SmallInt) { Value = (object)_tm_anno ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_serie", SqlDbType.VarChar) { Value = (object)_tm_serie ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_numdoc", SqlDbType.Int) { Value = (object)_tm_numdoc ?? DBNull.Value });
            // The DateTime? is boxed and bound as SqlDbType.DateTime. An unset field gives
            // DBNull.Value, while a set value outside the SQL datetime range throws only when the
            // command executes, not here.
            cmd.Parameters.Add(new SqlParameter("@tm_datdoc", SqlDbType.DateTime) { Value = (object)_tm_datdoc ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_conto2", SqlDbType.Int) { Value = (object)_tm_conto2 ?? DBNull.Value });
            // No Size is given for VarChar parameters, so SqlClient takes it from the value's
            // length. An empty string becomes an empty VarChar value, not NULL.
            cmd.Parameters.Add(new SqlParameter("@tm_riferim", SqlDbType.VarChar) { Value = (object)_tm_riferim ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_tipobf", SqlDbType.SmallInt) { Value = (object)_tm_tipobf ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flfatt", SqlDbType.VarChar) { Value = (object)_tm_flfatt ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_alffat", SqlDbType.VarChar) { Value = (object)_tm_alffat ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_numfat", SqlDbType.Int) { Value = (object)_tm_numfat ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codpaga", SqlDbType.SmallInt) { Value = (object)_tm_codpaga ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datapag", SqlDbType.DateTime) { Value = (object)_tm_datapag ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codagen", SqlDbType.SmallInt) { Value = (object)_tm_codagen ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codrsta", SqlDbType.SmallInt) { Value = (object)_tm_codrsta ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codport", SqlDbType.VarChar) { Value = (object)_tm_codport ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codntra", SqlDbType.SmallInt) { Value = (object)_tm_codntra ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_listino", SqlDbType.SmallInt) { Value = (object)_tm_listino ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_controp", SqlDbType.SmallInt) { Value = (object)_tm_controp ?? DBNull.Value });
            // Decimal parameters carry no explicit Precision or Scale. For _tm_scont1 = 3.25m the
            // parameter is sent with scale 2, and the target column's own type then decides how it
            // is stored.
            cmd.Parameters.Add(new SqlParameter("@tm_scont1", SqlDbType.Decimal) { Value = (object)_tm_scont1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_scont2", SqlDbType.Decimal) { Value = (object)_tm_scont2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_scopag", SqlDbType.Decimal) { Value = (object)_tm_scopag ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_magaz", SqlDbType.SmallInt) { Value = (object)_tm_magaz ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_magaz2", SqlDbType.SmallInt) { Value = (object)_tm_magaz2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_bolli", SqlDbType.Decimal) { Value = (object)_tm_bolli ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_speinc", SqlDbType.Decimal) { Value = (object)_tm_speinc ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_speacc", SqlDbType.Decimal) { Value = (object)_tm_speacc ?? DBNull.Value });
            // Parameters are added in the same order as the fields are declared, so reading this
            // list next to the fields is the simplest way to see that none has been skipped.
            cmd.Parameters.Add(new SqlParameter("@tm_speaccv", SqlDbType.Decimal) { Value = (object)_tm_speaccv ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_valuta", SqlDbType.SmallInt) { Value = (object)_tm_valuta ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_cambio", SqlDbType.Decimal) { Value = (object)_tm_cambio ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_scorpo", SqlDbType.VarChar) { Value = (object)_tm_scorpo ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_acuradi", SqlDbType.VarChar) { Value = (object)_tm_acuradi ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_vettor", SqlDbType.SmallInt) { Value = (object)_tm_vettor ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_dtiniz", SqlDbType.DateTime) { Value = (object)_tm_dtiniz ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_oriniz", SqlDbType.Decimal) { Value = (object)_tm_oriniz ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_aspetto", SqlDbType.VarChar) { Value = (object)_tm_aspetto ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totcoll", SqlDbType.Int) { Value = (object)_tm_totcoll ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_caustra", SqlDbType.SmallInt) { Value = (object)_tm_caustra ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_peso", SqlDbType.Decimal) { Value = (object)_tm_peso ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flprov", SqlDbType.VarChar) { Value = (object)_tm_flprov ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impprov", SqlDbType.Decimal) { Value = (object)_tm_impprov ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totprov", SqlDbType.Decimal) { Value = (object)_tm_totprov ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flcont", SqlDbType.VarChar) { Value = (object)_tm_flcont ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totdoc", SqlDbType.Decimal) { Value = (object)_tm_totdoc ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_pagato", SqlDbType.Decimal) { Value = (object)_tm_pagato ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_abbuono", SqlDbType.Decimal) { Value = (object)_tm_abbuono ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totomag", SqlDbType.Decimal) { Value = (object)_tm_totomag ?? DBNull.Value });
            // The eight @tm_codiva_n parameters are written out one per line rather than in a
            // loop, because each reads a different private field.
            cmd.Parameters.Add(new SqlParameter("@tm_codiva_1", SqlDbType.SmallInt) { Value = (object)_tm_codiva_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codiva_2", SqlDbType.SmallInt) { Value = (object)_tm_codiva_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codiva_3", SqlDbType.SmallInt) { Value = (object)_tm_codiva_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codiva_4", SqlDbType.SmallInt) { Value = (object)_tm_codiva_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codiva_5", SqlDbType.SmallInt) { Value = (object)_tm_codiva_5 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codiva_6", SqlDbType.SmallInt) { Value = (object)_tm_codiva_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codiva_7", SqlDbType.SmallInt) { Value = (object)_tm_codiva_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codiva_8", SqlDbType.SmallInt) { Value = (object)_tm_codiva_8 ?? DBNull.Value });
            // The @tm_imponib_n and @tm_imposta_n blocks are each sent whether or not their slot
            // is used. An unused slot simply goes as NULL.
            cmd.Parameters.Add(new SqlParameter("@tm_imponib_1", SqlDbType.Decimal) { Value = (object)_tm_imponib_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponib_2", SqlDbType.Decimal) { Value = (object)_tm_imponib_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponib_3", SqlDbType.Decimal) { Value = (object)_tm_imponib_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponib_4", SqlDbType.Decimal) { Value = (object)_tm_imponib_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponib_5", SqlDbType.Decimal) { Value = (object)_tm_imponib_5 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponib_6", SqlDbType.Decimal) { Value = (object)_tm_imponib_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponib_7", SqlDbType.Decimal) { Value = (object)_tm_imponib_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponib_8", SqlDbType.Decimal) { Value = (object)_tm_imponib_8 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imposta_1", SqlDbType.Decimal) { Value = (object)_tm_imposta_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imposta_2", SqlDbType.Decimal) { Value = (object)_tm_imposta_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imposta_3", SqlDbType.Decimal) { Value = (object)_tm_imposta_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imposta_4", SqlDbType.Decimal) { Value = (object)_tm_imposta_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imposta_5", SqlDbType.Decimal) { Value = (object)_tm_imposta_5 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imposta_6", SqlDbType.Decimal) { Value = (object)_tm_imposta_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imposta_7", SqlDbType.Decimal) { Value = (object)_tm_imposta_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imposta_8", SqlDbType.Decimal) { Value = (object)_tm_imposta_8 ?? DBNull.Value });
            // The @tm_flagiva_n strings follow the same VarChar rules as the other strings: null
            // gives NULL and "" stays an empty string.
            cmd.Parameters.Add(new SqlParameter("@tm_flagiva_1", SqlDbType.VarChar) { Value = (object)_tm_flagiva_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flagiva_2", SqlDbType.VarChar) { Value = (object)_tm_flagiva_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flagiva_3", SqlDbType.VarChar) { Value = (object)_tm_flagiva_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flagiva_4", SqlDbType.VarChar) { Value = (object)_tm_flagiva_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flagiva_5", SqlDbType.VarChar) { Value = (object)_tm_flagiva_5 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flagiva_6", SqlDbType.VarChar) { Value = (object)_tm_flagiva_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flagiva_7", SqlDbType.VarChar) { Value = (object)_tm_flagiva_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flagiva_8", SqlDbType.VarChar) { Value = (object)_tm_flagiva_8 ?? DBNull.Value });
            // From here the parameters cover fields that have properties down to @tm_codaspe.
            // After that they read fields with no property in this file.
            cmd.Parameters.Add(new SqlParameter("@tm_datfat", SqlDbType.DateTime) { Value = (object)_tm_datfat ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_numprot", SqlDbType.Int) { Value = (object)_tm_numprot ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_nregiva", SqlDbType.SmallInt) { Value = (object)_tm_nregiva ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_annpar", SqlDbType.SmallInt) { Value = (object)_tm_annpar ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_alfpar", SqlDbType.VarChar) { Value = (object)_tm_alfpar ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_numpar", SqlDbType.Int) { Value = (object)_tm_numpar ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_porto", SqlDbType.VarChar) { Value = (object)_tm_porto ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codese", SqlDbType.SmallInt) { Value = (object)_tm_codese ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_coddest", SqlDbType.Int) { Value = (object)_tm_coddest ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flspinc", SqlDbType.VarChar) { Value = (object)_tm_flspinc ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flbolli", SqlDbType.VarChar) { Value = (object)_tm_flbolli ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_proforma", SqlDbType.VarChar) { Value = (object)_tm_proforma ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flscdb", SqlDbType.VarChar) { Value = (object)_tm_flscdb ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_coddest2", SqlDbType.Int) { Value = (object)_tm_coddest2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codagen2", SqlDbType.SmallInt) { Value = (object)_tm_codagen2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impvuopr", SqlDbType.Decimal) { Value = (object)_tm_impvuopr ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impvuore", SqlDbType.Decimal) { Value = (object)_tm_impvuore ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_fleleff", SqlDbType.VarChar) { Value = (object)_tm_fleleff ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flelvuo", SqlDbType.VarChar) { Value = (object)_tm_flelvuo ?? DBNull.Value });
            // @tm_totprov2 sits between the flag strings and the numbered imponibv slots, in the
            // same position as its field declaration.
            cmd.Parameters.Add(new SqlParameter("@tm_totprov2", SqlDbType.Decimal) { Value = (object)_tm_totprov2 ?? DBNull.Value });
            // The @tm_imponibv_n and @tm_impostav_n blocks repeat the decimal pattern eight times
            // each, suffixes 1 to 8.
            cmd.Parameters.Add(new SqlParameter("@tm_imponibv_1", SqlDbType.Decimal) { Value = (object)_tm_imponibv_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponibv_2", SqlDbType.Decimal) { Value = (object)_tm_imponibv_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponibv_3", SqlDbType.Decimal) { Value = (object)_tm_imponibv_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponibv_4", SqlDbType.Decimal) { Value = (object)_tm_imponibv_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponibv_5", SqlDbType.Decimal) { Value = (object)_tm_imponibv_5 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponibv_6", SqlDbType.Decimal) { Value = (object)_tm_imponibv_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponibv_7", SqlDbType.Decimal) { Value = (object)_tm_imponibv_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_imponibv_8", SqlDbType.Decimal) { Value = (object)_tm_imponibv_8 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impostav_1", SqlDbType.Decimal) { Value = (object)_tm_impostav_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impostav_2", SqlDbType.Decimal) { Value = (object)_tm_impostav_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impostav_3", SqlDbType.Decimal) { Value = (object)_tm_impostav_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impostav_4", SqlDbType.Decimal) { Value = (object)_tm_impostav_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impostav_5", SqlDbType.Decimal) { Value = (object)_tm_impostav_5 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impostav_6", SqlDbType.Decimal) { Value = (object)_tm_impostav_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impostav_7", SqlDbType.Decimal) { Value = (object)_tm_impostav_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impostav_8", SqlDbType.Decimal) { Value = (object)_tm_impostav_8 ?? DBNull.Value });
            // @tm_totdocv is bound as Decimal straight from its field. No value is derived from
            // other fields at binding time.
            cmd.Parameters.Add(new SqlParameter("@tm_totdocv", SqlDbType.Decimal) { Value = (object)_tm_totdocv ?? DBNull.Value });
            // @tm_note is sent as VarChar. A value holding characters the column's code page
            // cannot represent may be stored differently from what was set.
            cmd.Parameters.Add(new SqlParameter("@tm_note", SqlDbType.VarChar) { Value = (object)_tm_note ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datregef", SqlDbType.DateTime) { Value = (object)_tm_datregef ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_numregef", SqlDbType.Int) { Value = (object)_tm_numregef ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datregin", SqlDbType.DateTime) { Value = (object)_tm_datregin ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_numrgin", SqlDbType.Int) { Value = (object)_tm_numrgin ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_causale", SqlDbType.SmallInt) { Value = (object)_tm_causale ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totlordo", SqlDbType.Decimal) { Value = (object)_tm_totlordo ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totmerce", SqlDbType.Decimal) { Value = (object)_tm_totmerce ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totlordov", SqlDbType.Decimal) { Value = (object)_tm_totlordov ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totmercev", SqlDbType.Decimal) { Value = (object)_tm_totmercev ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codcena", SqlDbType.Int) { Value = (object)_tm_codcena ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codaspe", SqlDbType.SmallInt) { Value = (object)_tm_codaspe ?? DBNull.Value });
            // @tm_abi and every parameter below it read fields that have no property in this file.
            // They are still always added, so the command text may reference them and receives
            // NULL when they are unset.
            cmd.Parameters.Add(new SqlParameter("@tm_abi", SqlDbType.Int) { Value = (object)_tm_abi ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_cab", SqlDbType.Int) { Value = (object)_tm_cab ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_pesonetto", SqlDbType.Decimal) { Value = (object)_tm_pesonetto ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datpar", SqlDbType.DateTime) { Value = (object)_tm_datpar ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_annfat", SqlDbType.SmallInt) { Value = (object)_tm_annfat ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_tiporkfat", SqlDbType.VarChar) { Value = (object)_tm_tiporkfat ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_commeca", SqlDbType.Int) { Value = (object)_tm_commeca ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_subcommeca", SqlDbType.VarChar) { Value = (object)_tm_subcommeca ?? DBNull.Value });
            // @tm_datsca_1 to @tm_datsca_5 come here, while @tm_datsca_6 to 8 follow much later.
            // Binding is by name, so the split does not affect which value reaches which
            // placeholder.
            cmd.Parameters.Add(new SqlParameter("@tm_datsca_1", SqlDbType.DateTime) { Value = (object)_tm_datsca_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datsca_2", SqlDbType.DateTime) { Value = (object)_tm_datsca_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datsca_3", SqlDbType.DateTime) { Value = (object)_tm_datsca_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datsca_4", SqlDbType.DateTime) { Value = (object)_tm_datsca_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datsca_5", SqlDbType.DateTime) { Value = (object)_tm_datsca_5 ?? DBNull.Value });
            // @tm_impsca_1 to @tm_impsca_5 are bound as Decimal, and the remaining three are added
            // near the end of the method.
            cmd.Parameters.Add(new SqlParameter("@tm_impsca_1", SqlDbType.Decimal) { Value = (object)_tm_impsca_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impsca_2", SqlDbType.Decimal) { Value = (object)_tm_impsca_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impsca_3", SqlDbType.Decimal) { Value = (object)_tm_impsca_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impsca_4", SqlDbType.Decimal) { Value = (object)_tm_impsca_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impsca_5", SqlDbType.Decimal) { Value = (object)_tm_impsca_5 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_vistato", SqlDbType.VarChar) { Value = (object)_tm_vistato ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datregom", SqlDbType.DateTime) { Value = (object)_tm_datregom ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_numregom", SqlDbType.Int) { Value = (object)_tm_numregom ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_magimp", SqlDbType.SmallInt) { Value = (object)_tm_magimp ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_banc1", SqlDbType.VarChar) { Value = (object)_tm_banc1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_banc2", SqlDbType.VarChar) { Value = (object)_tm_banc2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_flevas", SqlDbType.VarChar) { Value = (object)_tm_flevas ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_causcap", SqlDbType.SmallInt) { Value = (object)_tm_causcap ?? DBNull.Value });
            // @tm_ultagg sends whatever the field holds. This method never fills it with the
            // current time, so an unset field goes to the database as NULL.
            cmd.Parameters.Add(new SqlParameter("@tm_ultagg", SqlDbType.DateTime) { Value = (object)_tm_ultagg ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_vettor2", SqlDbType.SmallInt) { Value = (object)_tm_vettor2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_bolliv", SqlDbType.Decimal) { Value = (object)_tm_bolliv ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_speincv", SqlDbType.Decimal) { Value = (object)_tm_speincv ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_pagatov", SqlDbType.Decimal) { Value = (object)_tm_pagatov ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_abbuonov", SqlDbType.Decimal) { Value = (object)_tm_abbuonov ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totomagv", SqlDbType.Decimal) { Value = (object)_tm_totomagv ?? DBNull.Value });
            // @tm_impscav_1 to @tm_impscav_5 are added here, and @tm_impscav_6 to 8 follow after
            // the tippaga parameters.
            cmd.Parameters.Add(new SqlParameter("@tm_impscav_1", SqlDbType.Decimal) { Value = (object)_tm_impscav_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impscav_2", SqlDbType.Decimal) { Value = (object)_tm_impscav_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impscav_3", SqlDbType.Decimal) { Value = (object)_tm_impscav_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impscav_4", SqlDbType.Decimal) { Value = (object)_tm_impscav_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impscav_5", SqlDbType.Decimal) { Value = (object)_tm_impscav_5 ?? DBNull.Value });
            // Seven string parameters, from @tm_andescr1 to @tm_ancodfis, are sent as VarChar with
            // their length inferred from the value, so the column size is enforced only by SQL
            // Server.
            cmd.Parameters.Add(new SqlParameter("@tm_andescr1", SqlDbType.VarChar) { Value = (object)_tm_andescr1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_andescr2", SqlDbType.VarChar) { Value = (object)_tm_andescr2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_anindir", SqlDbType.VarChar) { Value = (object)_tm_anindir ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_ancap", SqlDbType.VarChar) { Value = (object)_tm_ancap ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_ancitta", SqlDbType.VarChar) { Value = (object)_tm_ancitta ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_anprov", SqlDbType.VarChar) { Value = (object)_tm_anprov ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_ancodfis", SqlDbType.VarChar) { Value = (object)_tm_ancodfis ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_fattsep", SqlDbType.VarChar) { Value = (object)_tm_fattsep ?? DBNull.Value });
            // Each decimal and string pair below keeps its own SqlDbType: @tm_totriemrf is Decimal
            // and @tm_salriemrf is VarChar, matching their field types.
            cmd.Parameters.Add(new SqlParameter("@tm_totriemrf", SqlDbType.Decimal) { Value = (object)_tm_totriemrf ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totriemrfv", SqlDbType.Decimal) { Value = (object)_tm_totriemrfv ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_salriemrf", SqlDbType.VarChar) { Value = (object)_tm_salriemrf ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totacceva", SqlDbType.Decimal) { Value = (object)_tm_totacceva ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_totaccevav", SqlDbType.Decimal) { Value = (object)_tm_totaccevav ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_salacceva", SqlDbType.VarChar) { Value = (object)_tm_salacceva ?? DBNull.Value });
            // @tm_dtcomiva is a DateTime parameter and @tm_ccambiati an Int parameter. Both follow
            // the unset-to-DBNull rule.
            cmd.Parameters.Add(new SqlParameter("@tm_dtcomiva", SqlDbType.DateTime) { Value = (object)_tm_dtcomiva ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_ccambiati", SqlDbType.Int) { Value = (object)_tm_ccambiati ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_speimb", SqlDbType.Decimal) { Value = (object)_tm_speimb ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_speimbv", SqlDbType.Decimal) { Value = (object)_tm_speimbv ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_diffda", SqlDbType.Decimal) { Value = (object)_tm_diffda ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_diffiva", SqlDbType.Decimal) { Value = (object)_tm_diffiva ?? DBNull.Value });
            // The five cost parameters, from @tm_cosdog to @tm_cosvar3, are independent decimals.
            // Nothing here sums or checks them.
            cmd.Parameters.Add(new SqlParameter("@tm_cosdog", SqlDbType.Decimal) { Value = (object)_tm_cosdog ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_costrasp", SqlDbType.Decimal) { Value = (object)_tm_costrasp ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_cosvar1", SqlDbType.Decimal) { Value = (object)_tm_cosvar1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_cosvar2", SqlDbType.Decimal) { Value = (object)_tm_cosvar2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_cosvar3", SqlDbType.Decimal) { Value = (object)_tm_cosvar3 ?? DBNull.Value });
            // @tm_tippaga_1 to @tm_tippaga_5 are SmallInt parameters. Slots 6 to 8 are added after
            // @tm_codbanc and @tm_opnome, following the field order.
            cmd.Parameters.Add(new SqlParameter("@tm_tippaga_1", SqlDbType.SmallInt) { Value = (object)_tm_tippaga_1 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_tippaga_2", SqlDbType.SmallInt) { Value = (object)_tm_tippaga_2 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_tippaga_3", SqlDbType.SmallInt) { Value = (object)_tm_tippaga_3 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_tippaga_4", SqlDbType.SmallInt) { Value = (object)_tm_tippaga_4 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_tippaga_5", SqlDbType.SmallInt) { Value = (object)_tm_tippaga_5 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codbanc", SqlDbType.SmallInt) { Value = (object)_tm_codbanc ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_opnome", SqlDbType.VarChar) { Value = (object)_tm_opnome ?? DBNull.Value });
            // The second halves of the numbered groups start here, in the same order as their
            // fields. Because SqlClient matches on the @ name, moving these lines would change
            // nothing in what is sent.
            cmd.Parameters.Add(new SqlParameter("@tm_tippaga_6", SqlDbType.SmallInt) { Value = (object)_tm_tippaga_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_tippaga_7", SqlDbType.SmallInt) { Value = (object)_tm_tippaga_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_tippaga_8", SqlDbType.SmallInt) { Value = (object)_tm_tippaga_8 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impscav_6", SqlDbType.Decimal) { Value = (object)_tm_impscav_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impscav_7", SqlDbType.Decimal) { Value = (object)_tm_impscav_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impscav_8", SqlDbType.Decimal) { Value = (object)_tm_impscav_8 ?? DBNull.Value });
            // @tm_datsca_6 to @tm_datsca_8 are DateTime parameters with the same range limits as
            // the first five.
            cmd.Parameters.Add(new SqlParameter("@tm_datsca_6", SqlDbType.DateTime) { Value = (object)_tm_datsca_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datsca_7", SqlDbType.DateTime) { Value = (object)_tm_datsca_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_datsca_8", SqlDbType.DateTime) { Value = (object)_tm_datsca_8 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impsca_6", SqlDbType.Decimal) { Value = (object)_tm_impsca_6 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impsca_7", SqlDbType.Decimal) { Value = (object)_tm_impsca_7 ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_impsca_8", SqlDbType.Decimal) { Value = (object)_tm_impsca_8 ?? DBNull.Value });
            // @tm_autpag is a VarChar, while @tm_annotco and @tm_codstag are SmallInt. Each type
            // follows its field's C# type.
            cmd.Parameters.Add(new SqlParameter("@tm_autpag", SqlDbType.VarChar) { Value = (object)_tm_autpag ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_annotco", SqlDbType.SmallInt) { Value = (object)_tm_annotco ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codstag", SqlDbType.SmallInt) { Value = (object)_tm_codstag ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codcfam", SqlDbType.VarChar) { Value = (object)_tm_codcfam ?? DBNull.Value });
            // The closing run of Int parameters, from @tm_idpick to @tm_contfatt, reads fields
            // that only members of testmag can set. A command built on a fresh instance therefore
            // sends NULL for all of them.
            cmd.Parameters.Add(new SqlParameter("@tm_idpick", SqlDbType.Int) { Value = (object)_tm_idpick ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codchia", SqlDbType.Int) { Value = (object)_tm_codchia ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_numcontr", SqlDbType.Int) { Value = (object)_tm_numcontr ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_rinnid", SqlDbType.Int) { Value = (object)_tm_rinnid ?? DBNull.Value });
            cmd.Parameters.Add(new SqlParameter("@tm_codattc", SqlDbType.Int) { Value = (object)_tm_codattc ?? DBNull.Value });
            // This is the last parameter added. Once the method returns, cmd holds one parameter
            // for each field declared above, ready for a command text that refers to them by these
            // @ names.
            cmd.Parameters.Add(new SqlParameter("@tm_contfatt", SqlDbType.Int) { Value = (object)_tm_contfatt ?? DBNull.Value });
        }
    }
}
