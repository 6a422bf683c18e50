/*
 * Holds one record as a set of nullable values on the partial testmag class, which derives from
 * EntityGeneric. Each value is exposed through a property that reads or writes its
 * underscore-prefixed backing field with no checks, so null stays possible and any value is
 * accepted. Each DateTime? value that has a companion _Str property can also be read and written
 * as text: the getter passes the field to TnetConvert.ToDataString, and the setter stores what
 * TnetConvert.ToDatetimeOrNull returns, so both properties share one field. Read-only NN_
 * properties give non-nullable views of further fields, replacing null with 0 for numbers and
 * DateTime.MinValue for dates.
 */
using System;


namespace DB
{
    public partial class testmag : EntityGeneric
    {
        /// <summary>
        /// Pass-through property: the setter stores the value as given, null included, and the
        /// getter returns it unchanged. Every get/set property below without a _Str suffix follows
        /// this same pattern.
        /// </summary>
        public int? tm_abi
        { get => _tm_abi; set { _tm_abi = value; } }

        public int? tm_cab
        { get => _tm_cab; set { _tm_cab = value; } }

        /// <summary>
        /// Being decimal?, this keeps null distinct from zero. No NN_ view of _tm_pesonetto exists
        /// in this class, so callers that need a plain number must handle null themselves.
        /// </summary>
        public decimal? tm_pesonetto
        { get => _tm_pesonetto; set { _tm_pesonetto = value; } }

        public DateTime? tm_datpar
        { get => _tm_datpar; set { _tm_datpar = value;} }

        /// <summary>
        /// Text view of _tm_datpar. Reading formats the stored date through
        /// TnetConvert.ToDataString. Writing converts the text through TnetConvert.ToDatetimeOrNull
        /// and overwrites the same field that tm_datpar exposes, so setting either property changes
        /// what the other one returns.
        /// </summary>
        public String tm_datpar_Str
        {
          get => TnetConvert.ToDataString ( _tm_datpar );
          // The setter has no fallback of its own: whatever the conversion yields replaces the
          // previous date, so a failed conversion cannot leave the old value in place unless the
          // converter returns it.
          set => _tm_datpar = TnetConvert.ToDatetimeOrNull ( value );
        }

        /// <summary>
        /// A short? property only accepts values from -32768 to 32767; assigning an int here needs
        /// an explicit cast, which can silently wrap out-of-range numbers before they reach the
        /// field.
        /// </summary>
        public short? tm_annfat
        { get => _tm_annfat; set { _tm_annfat = value; } }

        public string tm_tiporkfat
        { get => _tm_tiporkfat; set { _tm_tiporkfat = value; } }

        public int? tm_commeca
        { get => _tm_commeca; set { _tm_commeca = value; } }

        public string tm_subcommeca
        { get => _tm_subcommeca; set { _tm_subcommeca = value; } }

        /// <summary>
        /// Starts the numbered tm_datsca series, _1 to _5 here and _6 to _8 further down. Each
        /// member has its own _Str twin that works like tm_datpar_Str on its own field.
        /// </summary>
        public DateTime? tm_datsca_1
        { get => _tm_datsca_1; set { _tm_datsca_1 = value;} }

        public String tm_datsca_1_Str
        {
          // Reads go through the converter on every call, so the text always reflects the current
          // _tm_datsca_1, including after tm_datsca_1 itself was set directly.
          get => TnetConvert.ToDataString ( _tm_datsca_1 );
          set => _tm_datsca_1 = TnetConvert.ToDatetimeOrNull ( value );
        }

        public DateTime? tm_datsca_2
        { get => _tm_datsca_2; set { _tm_datsca_2 = value;} }

        public String tm_datsca_2_Str
        {
          get => TnetConvert.ToDataString ( _tm_datsca_2 );
          set => _tm_datsca_2 = TnetConvert.ToDatetimeOrNull ( value );
        }

        public DateTime? tm_datsca_3
        { get => _tm_datsca_3; set { _tm_datsca_3 = value;} }

        public String tm_datsca_3_Str
        {
          get => TnetConvert.ToDataString ( _tm_datsca_3 );
          set => _tm_datsca_3 = TnetConvert.ToDatetimeOrNull ( value );
        }

        public DateTime? tm_datsca_4
        { get => _tm_datsca_4; set { _tm_datsca_4 = value;} }

        public String tm_datsca_4_Str
        {
          get => TnetConvert.ToDataString ( _tm_datsca_4 );
          set => _tm_datsca_4 = TnetConvert.ToDatetimeOrNull ( value );
        }

        public DateTime? tm_datsca_5
        { get => _tm_datsca_5; set { _tm_datsca_5 = value;} }

        public String tm_datsca_5_Str
        {
          get => TnetConvert.ToDataString ( _tm_datsca_5 );
          set => _tm_datsca_5 = TnetConvert.ToDatetimeOrNull ( value );
        }

        /// <summary>
        /// tm_impsca_1 to _5, and later _6 to _8, share their numbering with the tm_datsca fields.
        /// Nothing in these properties links the two series, though: setting an amount never
        /// touches the matching date, and the reverse is also true.
        /// </summary>
        public decimal? tm_impsca_1
        { get => _tm_impsca_1; set { _tm_impsca_1 = value; } }

        public decimal? tm_impsca_2
        { get => _tm_impsca_2; set { _tm_impsca_2 = value; } }

        public decimal? tm_impsca_3
        { get => _tm_impsca_3; set { _tm_impsca_3 = value; } }

        public decimal? tm_impsca_4
        { get => _tm_impsca_4; set { _tm_impsca_4 = value; } }

        public decimal? tm_impsca_5
        { get => _tm_impsca_5; set { _tm_impsca_5 = value; } }

        public string tm_vistato
        { get => _tm_vistato; set { _tm_vistato = value; } }

        public DateTime? tm_datregom
        { get => _tm_datregom; set { _tm_datregom = value;} }

        public String tm_datregom_Str
        {
          get => TnetConvert.ToDataString ( _tm_datregom );
          set => _tm_datregom = TnetConvert.ToDatetimeOrNull ( value );
        }

        public int? tm_numregom
        { get => _tm_numregom; set { _tm_numregom = value; } }

        public short? tm_magimp
        { get => _tm_magimp; set { _tm_magimp = value; } }

        public string tm_banc1
        { get => _tm_banc1; set { _tm_banc1 = value; } }

        public string tm_banc2
        { get => _tm_banc2; set { _tm_banc2 = value; } }

        public string tm_flevas
        { get => _tm_flevas; set { _tm_flevas = value; } }

        public short? tm_causcap
        { get => _tm_causcap; set { _tm_causcap = value; } }

        /// <summary>
        /// Another date with a text twin below. Like the others, it is never filled in
        /// automatically by these properties; only callers set it.
        /// </summary>
        public DateTime? tm_ultagg
        { get => _tm_ultagg; set { _tm_ultagg = value;} }

        public String tm_ultagg_Str
        {
          get => TnetConvert.ToDataString ( _tm_ultagg );
          set => _tm_ultagg = TnetConvert.ToDatetimeOrNull ( value );
        }

        public short? tm_vettor2
        { get => _tm_vettor2; set { _tm_vettor2 = value; } }

        public decimal? tm_bolliv
        { get => _tm_bolliv; set { _tm_bolliv = value; } }

        public decimal? tm_speincv
        { get => _tm_speincv; set { _tm_speincv = value; } }

        public decimal? tm_pagatov
        { get => _tm_pagatov; set { _tm_pagatov = value; } }

        public decimal? tm_abbuonov
        { get => _tm_abbuonov; set { _tm_abbuonov = value; } }

        /// <summary>
        /// tm_totomagv uses its own field, _tm_totomagv, which is separate from the _tm_totomag
        /// read by NN_tm_totomag. Writing one leaves the other as it was.
        /// </summary>
        public decimal? tm_totomagv
        { get => _tm_totomagv; set { _tm_totomagv = value; } }

        /// <summary>
        /// Starts the tm_impscav series, _1 to _5 here and _6 to _8 later. Each member is a
        /// separate field from the tm_impsca member with the same number.
        /// </summary>
        public decimal? tm_impscav_1
        { get => _tm_impscav_1; set { _tm_impscav_1 = value; } }

        public decimal? tm_impscav_2
        { get => _tm_impscav_2; set { _tm_impscav_2 = value; } }

        public decimal? tm_impscav_3
        { get => _tm_impscav_3; set { _tm_impscav_3 = value; } }

        public decimal? tm_impscav_4
        { get => _tm_impscav_4; set { _tm_impscav_4 = value; } }

        public decimal? tm_impscav_5
        { get => _tm_impscav_5; set { _tm_impscav_5 = value; } }

        public string tm_andescr1
        { get => _tm_andescr1; set { _tm_andescr1 = value; } }

        public string tm_andescr2
        { get => _tm_andescr2; set { _tm_andescr2 = value; } }

        public string tm_anindir
        { get => _tm_anindir; set { _tm_anindir = value; } }

        public string tm_ancap
        { get => _tm_ancap; set { _tm_ancap = value; } }

        public string tm_ancitta
        { get => _tm_ancitta; set { _tm_ancitta = value; } }

        public string tm_anprov
        { get => _tm_anprov; set { _tm_anprov = value; } }

        public string tm_ancodfis
        { get => _tm_ancodfis; set { _tm_ancodfis = value; } }

        public string tm_fattsep
        { get => _tm_fattsep; set { _tm_fattsep = value; } }

        /// <summary>
        /// tm_totriemrf and tm_totriemrfv are two independent fields, and the same goes for
        /// tm_totacceva and tm_totaccevav below. No property computes or checks one from the other.
        /// </summary>
        public decimal? tm_totriemrf
        { get => _tm_totriemrf; set { _tm_totriemrf = value; } }

        public decimal? tm_totriemrfv
        { get => _tm_totriemrfv; set { _tm_totriemrfv = value; } }

        public string tm_salriemrf
        { get => _tm_salriemrf; set { _tm_salriemrf = value; } }

        public decimal? tm_totacceva
        { get => _tm_totacceva; set { _tm_totacceva = value; } }

        public decimal? tm_totaccevav
        { get => _tm_totaccevav; set { _tm_totaccevav = value; } }

        public string tm_salacceva
        { get => _tm_salacceva; set { _tm_salacceva = value; } }

        /// <summary>
        /// tm_dtcomiva and tm_dtcomiva_Str read and write the same _tm_dtcomiva field, so they
        /// follow the shared-field rule of the other date pairs.
        /// </summary>
        public DateTime? tm_dtcomiva
        { get => _tm_dtcomiva; set { _tm_dtcomiva = value;} }

        public String tm_dtcomiva_Str
        {
          get => TnetConvert.ToDataString ( _tm_dtcomiva );
          set => _tm_dtcomiva = TnetConvert.ToDatetimeOrNull ( value );
        }

        public int? tm_ccambiati
        { get => _tm_ccambiati; set { _tm_ccambiati = value; } }

        public decimal? tm_speimb
        { get => _tm_speimb; set { _tm_speimb = value; } }

        public decimal? tm_speimbv
        { get => _tm_speimbv; set { _tm_speimbv = value; } }

        public decimal? tm_diffda
        { get => _tm_diffda; set { _tm_diffda = value; } }

        public decimal? tm_diffiva
        { get => _tm_diffiva; set { _tm_diffiva = value; } }

        public decimal? tm_cosdog
        { get => _tm_cosdog; set { _tm_cosdog = value; } }

        public decimal? tm_costrasp
        { get => _tm_costrasp; set { _tm_costrasp = value; } }

        public decimal? tm_cosvar1
        { get => _tm_cosvar1; set { _tm_cosvar1 = value; } }

        public decimal? tm_cosvar2
        { get => _tm_cosvar2; set { _tm_cosvar2 = value; } }

        public decimal? tm_cosvar3
        { get => _tm_cosvar3; set { _tm_cosvar3 = value; } }

        /// <summary>
        /// Starts the tm_tippaga series, _1 to _5 here and _6 to _8 after tm_codbanc and tm_opnome.
        /// Where these properties sit in the class has no effect, since each one acts only on its
        /// own field.
        /// </summary>
        public short? tm_tippaga_1
        { get => _tm_tippaga_1; set { _tm_tippaga_1 = value; } }

        public short? tm_tippaga_2
        { get => _tm_tippaga_2; set { _tm_tippaga_2 = value; } }

        public short? tm_tippaga_3
        { get => _tm_tippaga_3; set { _tm_tippaga_3 = value; } }

        public short? tm_tippaga_4
        { get => _tm_tippaga_4; set { _tm_tippaga_4 = value; } }

        public short? tm_tippaga_5
        { get => _tm_tippaga_5; set { _tm_tippaga_5 = value; } }

        public short? tm_codbanc
        { get => _tm_codbanc; set { _tm_codbanc = value; } }

        public string tm_opnome
        { get => _tm_opnome; set { _tm_opnome = value; } }

        /// <summary>
        /// Continues the tm_tippaga numbering. Any code that loops over the series must include
        /// these three as well as the first five.
        /// </summary>
        public short? tm_tippaga_6
        { get => _tm_tippaga_6; set { _tm_tippaga_6 = value; } }

        public short? tm_tippaga_7
        { get => _tm_tippaga_7; set { _tm_tippaga_7 = value; } }

        public short? tm_tippaga_8
        { get => _tm_tippaga_8; set { _tm_tippaga_8 = value; } }

        /// <summary>
        /// Continues the tm_impscav series from _5; these three are again plain nullable
        /// pass-throughs.
        /// </summary>
        public decimal? tm_impscav_6
        { get => _tm_impscav_6; set { _tm_impscav_6 = value; } }

        public decimal? tm_impscav_7
        { get => _tm_impscav_7; set { _tm_impscav_7 = value; } }

        public decimal? tm_impscav_8
        { get => _tm_impscav_8; set { _tm_impscav_8 = value; } }

        /// <summary>
        /// Continues the tm_datsca series from _5, with a _Str twin just like the first five.
        /// </summary>
        public DateTime? tm_datsca_6
        { get => _tm_datsca_6; set { _tm_datsca_6 = value;} }

        public String tm_datsca_6_Str
        {
          get => TnetConvert.ToDataString ( _tm_datsca_6 );
          set => _tm_datsca_6 = TnetConvert.ToDatetimeOrNull ( value );
        }

        public DateTime? tm_datsca_7
        { get => _tm_datsca_7; set { _tm_datsca_7 = value;} }

        public String tm_datsca_7_Str
        {
          get => TnetConvert.ToDataString ( _tm_datsca_7 );
          set => _tm_datsca_7 = TnetConvert.ToDatetimeOrNull ( value );
        }

        public DateTime? tm_datsca_8
        { get => _tm_datsca_8; set { _tm_datsca_8 = value;} }

        public String tm_datsca_8_Str
        {
          get => TnetConvert.ToDataString ( _tm_datsca_8 );
          set => _tm_datsca_8 = TnetConvert.ToDatetimeOrNull ( value );
        }

        /// <summary>
        /// Continues the tm_impsca series from _5, sharing its numbering with tm_datsca_6 to _8
        /// above.
        /// </summary>
        public decimal? tm_impsca_6
        { get => _tm_impsca_6; set { _tm_impsca_6 = value; } }

        public decimal? tm_impsca_7
        { get => _tm_impsca_7; set { _tm_impsca_7 = value; } }

        public decimal? tm_impsca_8
        { get => _tm_impsca_8; set { _tm_impsca_8 = value; } }

        public string tm_autpag
        { get => _tm_autpag; set { _tm_autpag = value; } }

        public short? tm_annotco
        { get => _tm_annotco; set { _tm_annotco = value; } }

        public short? tm_codstag
        { get => _tm_codstag; set { _tm_codstag = value; } }

        public string tm_codcfam
        { get => _tm_codcfam; set { _tm_codcfam = value; } }

        /// <summary>
        /// The int? identifiers that close the get/set block have no NN_ counterparts here, so null
        /// must be handled at each place they are read.
        /// </summary>
        public int? tm_idpick
        { get => _tm_idpick; set { _tm_idpick = value; } }

        public int? tm_codchia
        { get => _tm_codchia; set { _tm_codchia = value; } }

        public int? tm_numcontr
        { get => _tm_numcontr; set { _tm_numcontr = value; } }

        public int? tm_rinnid
        { get => _tm_rinnid; set { _tm_rinnid = value; } }

        public int? tm_codattc
        { get => _tm_codattc; set { _tm_codattc = value; } }

        public int? tm_contfatt
        { get => _tm_contfatt; set { _tm_contfatt = value; } }

        /// <summary>
        /// NN_ properties have only a getter and are computed again on every read. A null field
        /// yields 0, so through this view a stored 0 cannot be told apart from a missing value. For
        /// example, with _tm_conto null, NN_tm_conto returns 0; with 42 stored, it returns 42.
        /// There is no setter, so values must be written through the matching nullable field.
        /// </summary>
        public int NN_tm_conto => ( _tm_conto ?? 0 );

        /// <summary>
        /// The literal 0 converts implicitly to short in the ?? expression, so the result stays
        /// short with no cast.
        /// </summary>
        public short NN_tm_anno => ( _tm_anno ?? 0 );

        public int NN_tm_numdoc => ( _tm_numdoc ?? 0 );

        /// <summary>
        /// Dates fall back to DateTime.MinValue instead of 0. Comparing the result with
        /// DateTime.MinValue is the only way to spot an unset _tm_datdoc through this property.
        /// </summary>
        public DateTime NN_tm_datdoc => ( _tm_datdoc ?? DateTime.MinValue );

        public int NN_tm_conto2 => ( _tm_conto2 ?? 0 );

        public short NN_tm_tipobf => ( _tm_tipobf ?? 0 );

        public int NN_tm_numfat => ( _tm_numfat ?? 0 );

        public short NN_tm_codpaga => ( _tm_codpaga ?? 0 );

        public DateTime NN_tm_datapag => ( _tm_datapag ?? DateTime.MinValue );

        public short NN_tm_codagen => ( _tm_codagen ?? 0 );

        public short NN_tm_codrsta => ( _tm_codrsta ?? 0 );

        public short NN_tm_codntra => ( _tm_codntra ?? 0 );

        public short NN_tm_listino => ( _tm_listino ?? 0 );

        public short NN_tm_controp => ( _tm_controp ?? 0 );

        /// <summary>
        /// For decimal fields, the int literal 0 becomes 0m, so a null _tm_scont1 reads as 0m.
        /// </summary>
        public decimal NN_tm_scont1 => ( _tm_scont1 ?? 0 );

        public decimal NN_tm_scont2 => ( _tm_scont2 ?? 0 );

        public decimal NN_tm_scopag => ( _tm_scopag ?? 0 );

        public short NN_tm_magaz => ( _tm_magaz ?? 0 );

        public short NN_tm_magaz2 => ( _tm_magaz2 ?? 0 );

        public decimal NN_tm_bolli => ( _tm_bolli ?? 0 );

        public decimal NN_tm_speinc => ( _tm_speinc ?? 0 );

        public decimal NN_tm_speacc => ( _tm_speacc ?? 0 );

        public decimal NN_tm_speaccv => ( _tm_speaccv ?? 0 );

        public short NN_tm_valuta => ( _tm_valuta ?? 0 );

        /// <summary>
        /// A null _tm_cambio reads as 0, so dividing a decimal by NN_tm_cambio throws
        /// DivideByZeroException when the field is unset.
        /// </summary>
        public decimal NN_tm_cambio => ( _tm_cambio ?? 0 );

        public short NN_tm_vettor => ( _tm_vettor ?? 0 );

        /// <summary>
        /// Same MinValue fallback as NN_tm_datdoc, applied to _tm_dtiniz.
        /// </summary>
        public DateTime NN_tm_dtiniz => ( _tm_dtiniz ?? DateTime.MinValue );

        public decimal NN_tm_oriniz => ( _tm_oriniz ?? 0 );

        public int NN_tm_totcoll => ( _tm_totcoll ?? 0 );

        public short NN_tm_caustra => ( _tm_caustra ?? 0 );

        public decimal NN_tm_peso => ( _tm_peso ?? 0 );

        public decimal NN_tm_impprov => ( _tm_impprov ?? 0 );

        public decimal NN_tm_totprov => ( _tm_totprov ?? 0 );

        public decimal NN_tm_totdoc => ( _tm_totdoc ?? 0 );

        public decimal NN_tm_pagato => ( _tm_pagato ?? 0 );

        public decimal NN_tm_abbuono => ( _tm_abbuono ?? 0 );

        public decimal NN_tm_totomag => ( _tm_totomag ?? 0 );

        /// <summary>
        /// NN_tm_codiva_1 to _8 form a numbered series, and each one falls back to 0 on its own. A
        /// null code in one slot has no effect on the others.
        /// </summary>
        public short NN_tm_codiva_1 => ( _tm_codiva_1 ?? 0 );

        public short NN_tm_codiva_2 => ( _tm_codiva_2 ?? 0 );

        public short NN_tm_codiva_3 => ( _tm_codiva_3 ?? 0 );

        public short NN_tm_codiva_4 => ( _tm_codiva_4 ?? 0 );

        public short NN_tm_codiva_5 => ( _tm_codiva_5 ?? 0 );

        public short NN_tm_codiva_6 => ( _tm_codiva_6 ?? 0 );

        public short NN_tm_codiva_7 => ( _tm_codiva_7 ?? 0 );

        public short NN_tm_codiva_8 => ( _tm_codiva_8 ?? 0 );

        /// <summary>
        /// NN_tm_imponib_1 to _8 and NN_tm_imposta_1 to _8 are read separately; neither series is
        /// derived from the other in this class.
        /// </summary>
        public decimal NN_tm_imponib_1 => ( _tm_imponib_1 ?? 0 );

        public decimal NN_tm_imponib_2 => ( _tm_imponib_2 ?? 0 );

        public decimal NN_tm_imponib_3 => ( _tm_imponib_3 ?? 0 );

        public decimal NN_tm_imponib_4 => ( _tm_imponib_4 ?? 0 );

        public decimal NN_tm_imponib_5 => ( _tm_imponib_5 ?? 0 );

        public decimal NN_tm_imponib_6 => ( _tm_imponib_6 ?? 0 );

        public decimal NN_tm_imponib_7 => ( _tm_imponib_7 ?? 0 );

        public decimal NN_tm_imponib_8 => ( _tm_imponib_8 ?? 0 );

        public decimal NN_tm_imposta_1 => ( _tm_imposta_1 ?? 0 );

        public decimal NN_tm_imposta_2 => ( _tm_imposta_2 ?? 0 );

        public decimal NN_tm_imposta_3 => ( _tm_imposta_3 ?? 0 );

        public decimal NN_tm_imposta_4 => ( _tm_imposta_4 ?? 0 );

        public decimal NN_tm_imposta_5 => ( _tm_imposta_5 ?? 0 );

        public decimal NN_tm_imposta_6 => ( _tm_imposta_6 ?? 0 );

        public decimal NN_tm_imposta_7 => ( _tm_imposta_7 ?? 0 );

        public decimal NN_tm_imposta_8 => ( _tm_imposta_8 ?? 0 );

        /// <summary>
        /// Same MinValue fallback, applied to _tm_datfat.
        /// </summary>
        public DateTime NN_tm_datfat => ( _tm_datfat ?? DateTime.MinValue );

        public int NN_tm_numprot => ( _tm_numprot ?? 0 );

        public short NN_tm_nregiva => ( _tm_nregiva ?? 0 );

        public short NN_tm_annpar => ( _tm_annpar ?? 0 );

        public int NN_tm_numpar => ( _tm_numpar ?? 0 );

        /// <summary>
        /// Like the other short views, this returns 0 for null, which matches a stored 0.
        /// </summary>
        public short NN_tm_codese => ( _tm_codese ?? 0 );

        public int NN_tm_coddest => ( _tm_coddest ?? 0 );

        public int NN_tm_coddest2 => ( _tm_coddest2 ?? 0 );

        public short NN_tm_codagen2 => ( _tm_codagen2 ?? 0 );

        public decimal NN_tm_impvuopr => ( _tm_impvuopr ?? 0 );

        public decimal NN_tm_impvuore => ( _tm_impvuore ?? 0 );

        public decimal NN_tm_totprov2 => ( _tm_totprov2 ?? 0 );

        /// <summary>
        /// NN_tm_imponibv_1 and the following members each read their own _tm_imponibv field, with
        /// null becoming 0m. They are separate from the NN_tm_imponib values with the same numbers.
        /// </summary>
        public decimal NN_tm_imponibv_1 => ( _tm_imponibv_1 ?? 0 );

        public decimal NN_tm_imponibv_2 => ( _tm_imponibv_2 ?? 0 );

        public decimal NN_tm_imponibv_3 => ( _tm_imponibv_3 ?? 0 );

        public decimal NN_tm_imponibv_4 => ( _tm_imponibv_4 ?? 0 );

        public decimal NN_tm_imponibv_5 => ( _tm_imponibv_5 ?? 0 );

        public decimal NN_tm_imponibv_6 => ( _tm_imponibv_6 ?? 0 );

        /// <summary>
        /// Last member of the NN_tm_imponibv series; it follows the same null-to-zero rule as the
        /// rest.
        /// </summary>
        public decimal NN_tm_imponibv_7 => ( _tm_imponibv_7 ?? 0 );
    }
}
