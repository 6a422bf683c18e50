/*
 * Exposes an entity's stored values as properties over backing fields, in two layers. The first
 * layer gives read/write access with nullable types. Each nullable date is paired with a string
 * property that formats and parses through TnetConvert, and both members of a pair read and write
 * the same field. The second layer, the NN_ properties, is read-only and turns each stored value
 * into a non-nullable short, int, decimal or DateTime, catching any conversion exception and
 * returning zero or 1 January 1900 instead. Writes go through the first layer, while reads that
 * must not yield null can use the NN_ layer.
 */
using System;

namespace DB
{
    public partial class tabanaz : EntityGeneric
    {
        /// <summary>
        /// String properties like this one store the assigned value as given, with no trimming,
        /// length check or null replacement, so null stays null; none of the string properties in
        /// this block has an NN_ reader.
        /// </summary>
        public string tb_azcodcomn { get { return _tb_azcodcomn; } set { _tb_azcodcomn = value; } }
        public string tb_aznazion1 { get { return _tb_aznazion1; } set { _tb_aznazion1 = value; } }
        public string tb_aznazion2 { get { return _tb_aznazion2; } set { _tb_aznazion2 = value; } }
        public string tb_aztelef { get { return _tb_aztelef; } set { _tb_aztelef = value; } }
        public string tb_azfaxtlx { get { return _tb_azfaxtlx; } set { _tb_azfaxtlx = value; } }
        public string tb_azemail { get { return _tb_azemail; } set { _tb_azemail = value; } }
        public string tb_azwebsite { get { return _tb_azwebsite; } set { _tb_azwebsite = value; } }
        public string tb_azusaem { get { return _tb_azusaem; } set { _tb_azusaem = value; } }
        public string tb_azopnome { get { return _tb_azopnome; } set { _tb_azopnome = value; } }
        public string tb_azwebuid { get { return _tb_azwebuid; } set { _tb_azwebuid = value; } }
        public string tb_azwebpwd { get { return _tb_azwebpwd; } set { _tb_azwebpwd = value; } }
        public string tb_azestcodiso { get { return _tb_azestcodiso; } set { _tb_azestcodiso = value; } }
        public string tb_azestpariva { get { return _tb_azestpariva; } set { _tb_azestpariva = value; } }
        public string tb_azstanasc { get { return _tb_azstanasc; } set { _tb_azstanasc = value; } }
        public string tb_azcodfisest { get { return _tb_azcodfisest; } set { _tb_azcodfisest = value; } }
        /// <summary>
        /// A nullable short in which null marks an absent value; NN_tb_azcodrtac further down reads
        /// the same field and turns that null into 0.
        /// </summary>
        public short? tb_azcodrtac { get { return _tb_azcodrtac; } set { _tb_azcodrtac = value; } }
        public string tb_aznrtipo { get { return _tb_aznrtipo; } set { _tb_aznrtipo = value; } }
        /// <summary>
        /// tb_aznranid and tb_aznranrf are independent int? values that nothing here links or
        /// checks against each other; their NN_ readers return 0 when they are null.
        /// </summary>
        public int? tb_aznranid { get { return _tb_aznranid; } set { _tb_aznranid = value; } }
        public int? tb_aznranrf { get { return _tb_aznranrf; } set { _tb_aznranrf = value; } }
        public short? tb_codstatos { get { return _tb_codstatos; } set { _tb_codstatos = value; } }
        public string tb_azesconc { get { return _tb_azesconc; } set { _tb_azesconc = value; } }
        /// <summary>
        /// This DateTime? property and the _Str property on the next line share _tb_datascad, so a
        /// value set through either is seen by both, and NN_tb_datascad reads that field as a
        /// non-nullable DateTime.
        /// </summary>
        public DateTime? tb_datascad { get { return _tb_datascad; } set { _tb_datascad = value; } }
        /// <summary>
        /// Reading formats the field with TnetConvert.ToDataString and writing parses with
        /// TnetConvert.ToDatetimeOrNull, so text-based callers can round-trip the date without the
        /// DateTime? property; which text is produced or accepted is decided by TnetConvert, not
        /// here.
        /// </summary>
        public string tb_datascad_Str { get { return TnetConvert.ToDataString(_tb_datascad); } set { _tb_datascad = TnetConvert.ToDatetimeOrNull(value); } }
        public string tb_siglasoc { get { return _tb_siglasoc; } set { _tb_siglasoc = value; } }
        public int? tb_azcodabi { get { return _tb_azcodabi; } set { _tb_azcodabi = value; } }
        public int? tb_azcodcab { get { return _tb_azcodcab; } set { _tb_azcodcab = value; } }
        public string tb_azrifriba { get { return _tb_azrifriba; } set { _tb_azrifriba = value; } }
        public string tb_azcodcc { get { return _tb_azcodcc; } set { _tb_azcodcc = value; } }
        public short? tb_azcodcaf { get { return _tb_azcodcaf; } set { _tb_azcodcaf = value; } }
        public string tb_azdichuni { get { return _tb_azdichuni; } set { _tb_azdichuni = value; } }
        public string tb_flriccf { get { return _tb_flriccf; } set { _tb_flriccf = value; } }
        /// <summary>
        /// The five decimal? amounts from here to tb_capnumaz are stored without rounding or range
        /// checks; a null stays null here and becomes decimal.Zero only when read through the
        /// matching NN_ property.
        /// </summary>
        public decimal? tb_capdelco { get { return _tb_capdelco; } set { _tb_capdelco = value; } }
        public decimal? tb_capsotco { get { return _tb_capsotco; } set { _tb_capsotco = value; } }
        public decimal? tb_capverco { get { return _tb_capverco; } set { _tb_capverco = value; } }
        public decimal? tb_capvalaz { get { return _tb_capvalaz; } set { _tb_capvalaz = value; } }
        public decimal? tb_capnumaz { get { return _tb_capnumaz; } set { _tb_capnumaz = value; } }
        /// <summary>
        /// Each date from here through tb_dtulregce uses the same pair: a DateTime? property and a
        /// _Str twin over one backing field, so the string form cannot drift from the typed value.
        /// </summary>
        public DateTime? tb_dtulvcs { get { return _tb_dtulvcs; } set { _tb_dtulvcs = value; } }
        public string tb_dtulvcs_Str { get { return TnetConvert.ToDataString(_tb_dtulvcs); } set { _tb_dtulvcs = TnetConvert.ToDatetimeOrNull(value); } }
        public DateTime? tb_dtulvat { get { return _tb_dtulvat; } set { _tb_dtulvat = value; } }
        public string tb_dtulvat_Str { get { return TnetConvert.ToDataString(_tb_dtulvat); } set { _tb_dtulvat = TnetConvert.ToDatetimeOrNull(value); } }
        public DateTime? tb_dtulvng { get { return _tb_dtulvng; } set { _tb_dtulvng = value; } }
        public string tb_dtulvng_Str { get { return TnetConvert.ToDataString(_tb_dtulvng); } set { _tb_dtulvng = TnetConvert.ToDatetimeOrNull(value); } }
        public DateTime? tb_dtulliqtri { get { return _tb_dtulliqtri; } set { _tb_dtulliqtri = value; } }
        public string tb_dtulliqtri_Str { get { return TnetConvert.ToDataString(_tb_dtulliqtri); } set { _tb_dtulliqtri = TnetConvert.ToDatetimeOrNull(value); } }
        public DateTime? tb_dtulcalamm { get { return _tb_dtulcalamm; } set { _tb_dtulcalamm = value; } }
        public string tb_dtulcalamm_Str { get { return TnetConvert.ToDataString(_tb_dtulcalamm); } set { _tb_dtulcalamm = TnetConvert.ToDatetimeOrNull(value); } }
        public DateTime? tb_dtulcontce { get { return _tb_dtulcontce; } set { _tb_dtulcontce = value; } }
        public string tb_dtulcontce_Str { get { return TnetConvert.ToDataString(_tb_dtulcontce); } set { _tb_dtulcontce = TnetConvert.ToDatetimeOrNull(value); } }
        public DateTime? tb_dtulregce { get { return _tb_dtulregce; } set { _tb_dtulregce = value; } }
        public string tb_dtulregce_Str { get { return TnetConvert.ToDataString(_tb_dtulregce); } set { _tb_dtulregce = TnetConvert.ToDatetimeOrNull(value); } }
        /// <summary>
        /// tb_pgulregce is a plain int? with no NN_ reader here, so callers that need a non-null
        /// value must handle null themselves.
        /// </summary>
        public int? tb_pgulregce { get { return _tb_pgulregce; } set { _tb_pgulregce = value; } }
        public string tb_azcell { get { return _tb_azcell; } set { _tb_azcell = value; } }
        public string tb_aztitolo { get { return _tb_aztitolo; } set { _tb_aztitolo = value; } }
        /// <summary>
        /// tb_azultagg has all three forms: this DateTime? property, its _Str twin and
        /// NN_tb_azultagg further down, each reading the same _tb_azultagg field.
        /// </summary>
        public DateTime? tb_azultagg { get { return _tb_azultagg; } set { _tb_azultagg = value; } }
        public string tb_azultagg_Str { get { return TnetConvert.ToDataString(_tb_azultagg); } set { _tb_azultagg = TnetConvert.ToDatetimeOrNull(value); } }
        public string tb_azcoddpr { get { return _tb_azcoddpr; } set { _tb_azcoddpr = value; } }
        public string tb_azsolo740 { get { return _tb_azsolo740; } set { _tb_azsolo740 = value; } }
        public string tb_azstatofed { get { return _tb_azstatofed; } set { _tb_azstatofed = value; } }
        public string tb_azdoppes { get { return _tb_azdoppes; } set { _tb_azdoppes = value; } }
        /// <summary>
        /// tb_pgullg, tb_dtullgp, tb_rgullgp, tb_riullgp, tb_prdalgp, tb_pravlgp and tb_pgullgp
        /// each have an NN_ reader near the end of the class, from NN_tb_pgullg through
        /// NN_tb_pgullgp.
        /// </summary>
        public int? tb_pgullg { get { return _tb_pgullg; } set { _tb_pgullg = value; } }
        public DateTime? tb_dtullgp { get { return _tb_dtullgp; } set { _tb_dtullgp = value; } }
        public string tb_dtullgp_Str { get { return TnetConvert.ToDataString(_tb_dtullgp); } set { _tb_dtullgp = TnetConvert.ToDatetimeOrNull(value); } }
        public int? tb_rgullgp { get { return _tb_rgullgp; } set { _tb_rgullgp = value; } }
        public int? tb_riullgp { get { return _tb_riullgp; } set { _tb_riullgp = value; } }
        public decimal? tb_prdalgp { get { return _tb_prdalgp; } set { _tb_prdalgp = value; } }
        public decimal? tb_pravlgp { get { return _tb_pravlgp; } set { _tb_pravlgp = value; } }
        public int? tb_pgullgp { get { return _tb_pgullgp; } set { _tb_pgullgp = value; } }
        public string tb_azsoggresi { get { return _tb_azsoggresi; } set { _tb_azsoggresi = value; } }
        public string tb_azomocodice { get { return _tb_azomocodice; } set { _tb_azomocodice = value; } }
        /// <summary>
        /// tb_escompp is a short?, and because NN_tb_escompp reads a null as 0, a stored 0 and an
        /// absent value look the same through the NN_ layer.
        /// </summary>
        public short? tb_escompp { get { return _tb_escompp; } set { _tb_escompp = value; } }

        /// <summary>
        /// Every NN_ getter has this shape: a Convert.To* call on the backing field inside try,
        /// with a fixed default in catch. Convert returns 0 for a null argument without throwing,
        /// so null and a stored 0 read alike. The catch is reached only when conversion throws; for
        /// example, a stored 40000 overflows Int16, OverflowException is caught and this getter
        /// returns 0.
        /// </summary>
        public short NN_tb_codanaz { get { try { return Convert.ToInt16(_tb_codanaz); } catch { return 0; } } }
        /// <summary>
        /// Indices 1 to 10 are separate fields read by separate getters, not an array, so code that
        /// picks one by number must name the property. Each converts to int, so a stored value such
        /// as 3000000000, above Int32.MaxValue, throws inside the getter and reads as 0.
        /// </summary>
        public int NN_tb_mascli_1 { get { try { return Convert.ToInt32(_tb_mascli_1); } catch { return 0; } } }
        public int NN_tb_mascli_2 { get { try { return Convert.ToInt32(_tb_mascli_2); } catch { return 0; } } }
        public int NN_tb_mascli_3 { get { try { return Convert.ToInt32(_tb_mascli_3); } catch { return 0; } } }
        public int NN_tb_mascli_4 { get { try { return Convert.ToInt32(_tb_mascli_4); } catch { return 0; } } }
        public int NN_tb_mascli_5 { get { try { return Convert.ToInt32(_tb_mascli_5); } catch { return 0; } } }
        public int NN_tb_mascli_6 { get { try { return Convert.ToInt32(_tb_mascli_6); } catch { return 0; } } }
        public int NN_tb_mascli_7 { get { try { return Convert.ToInt32(_tb_mascli_7); } catch { return 0; } } }
        public int NN_tb_mascli_8 { get { try { return Convert.ToInt32(_tb_mascli_8); } catch { return 0; } } }
        public int NN_tb_mascli_9 { get { try { return Convert.ToInt32(_tb_mascli_9); } catch { return 0; } } }
        public int NN_tb_mascli_10 { get { try { return Convert.ToInt32(_tb_mascli_10); } catch { return 0; } } }
        public int NN_tb_masfor_1 { get { try { return Convert.ToInt32(_tb_masfor_1); } catch { return 0; } } }
        public int NN_tb_masfor_2 { get { try { return Convert.ToInt32(_tb_masfor_2); } catch { return 0; } } }
        public int NN_tb_masfor_3 { get { try { return Convert.ToInt32(_tb_masfor_3); } catch { return 0; } } }
        public int NN_tb_masfor_4 { get { try { return Convert.ToInt32(_tb_masfor_4); } catch { return 0; } } }
        public int NN_tb_masfor_5 { get { try { return Convert.ToInt32(_tb_masfor_5); } catch { return 0; } } }
        public int NN_tb_masfor_6 { get { try { return Convert.ToInt32(_tb_masfor_6); } catch { return 0; } } }
        public int NN_tb_masfor_7 { get { try { return Convert.ToInt32(_tb_masfor_7); } catch { return 0; } } }
        public int NN_tb_masfor_8 { get { try { return Convert.ToInt32(_tb_masfor_8); } catch { return 0; } } }
        public int NN_tb_masfor_9 { get { try { return Convert.ToInt32(_tb_masfor_9); } catch { return 0; } } }
        public int NN_tb_masfor_10 { get { try { return Convert.ToInt32(_tb_masfor_10); } catch { return 0; } } }
        public short NN_tb_mesech { get { try { return Convert.ToInt16(_tb_mesech); } catch { return 0; } } }
        /// <summary>
        /// Decimal getters fall back to decimal.Zero, and Convert.ToDecimal of null also yields 0,
        /// so a missing amount adds as zero in a sum instead of throwing.
        /// </summary>
        public decimal NN_tb_crediva { get { try { return Convert.ToDecimal(_tb_crediva); } catch { return decimal.Zero; } } }
        public short NN_tb_escomp { get { try { return Convert.ToInt16(_tb_escomp); } catch { return 0; } } }
        public short NN_tb_codatt { get { try { return Convert.ToInt16(_tb_codatt); } catch { return 0; } } }
        /// <summary>
        /// Date getters return 1 January 1900 only when conversion throws, for example on an
        /// unparsable string. A null field makes Convert.ToDateTime return DateTime.MinValue
        /// instead, so an absent date can come back as either DateTime.MinValue or 1900-01-01,
        /// depending on why no date was obtained.
        /// </summary>
        public DateTime NN_tb_dtulliq { get { try { return Convert.ToDateTime(_tb_dtulliq); } catch { return new DateTime(1900, 1, 1); } } }
        public decimal NN_tb_plafond { get { try { return Convert.ToDecimal(_tb_plafond); } catch { return decimal.Zero; } } }
        /// <summary>
        /// The nine NN_tb_aztmacq_ getters, indices 1 to 9, each convert to short on their own, so
        /// a value outside -32768 to 32767 throws and reads as 0.
        /// </summary>
        public short NN_tb_aztmacq_1 { get { try { return Convert.ToInt16(_tb_aztmacq_1); } catch { return 0; } } }
        public short NN_tb_aztmacq_2 { get { try { return Convert.ToInt16(_tb_aztmacq_2); } catch { return 0; } } }
        public short NN_tb_aztmacq_3 { get { try { return Convert.ToInt16(_tb_aztmacq_3); } catch { return 0; } } }
        public short NN_tb_aztmacq_4 { get { try { return Convert.ToInt16(_tb_aztmacq_4); } catch { return 0; } } }
        public short NN_tb_aztmacq_5 { get { try { return Convert.ToInt16(_tb_aztmacq_5); } catch { return 0; } } }
        public short NN_tb_aztmacq_6 { get { try { return Convert.ToInt16(_tb_aztmacq_6); } catch { return 0; } } }
        public short NN_tb_aztmacq_7 { get { try { return Convert.ToInt16(_tb_aztmacq_7); } catch { return 0; } } }
        public short NN_tb_aztmacq_8 { get { try { return Convert.ToInt16(_tb_aztmacq_8); } catch { return 0; } } }
        public short NN_tb_aztmacq_9 { get { try { return Convert.ToInt16(_tb_aztmacq_9); } catch { return 0; } } }
        /// <summary>
        /// NN_tb_dtullg, NN_tb_rgullg, NN_tb_riullg, NN_tb_prdalg and NN_tb_pravlg read fields
        /// distinct from the ...lgp ones further down, even though their names differ by one
        /// letter.
        /// </summary>
        public DateTime NN_tb_dtullg { get { try { return Convert.ToDateTime(_tb_dtullg); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_tb_rgullg { get { try { return Convert.ToInt32(_tb_rgullg); } catch { return 0; } } }
        public int NN_tb_riullg { get { try { return Convert.ToInt32(_tb_riullg); } catch { return 0; } } }
        public decimal NN_tb_prdalg { get { try { return Convert.ToDecimal(_tb_prdalg); } catch { return decimal.Zero; } } }
        public decimal NN_tb_pravlg { get { try { return Convert.ToDecimal(_tb_pravlg); } catch { return decimal.Zero; } } }
        /// <summary>
        /// NN_tb_dtulel and NN_tb_rgulel are converted independently; each getter has its own try,
        /// so a failure in one leaves the other's result untouched.
        /// </summary>
        public DateTime NN_tb_dtulel { get { try { return Convert.ToDateTime(_tb_dtulel); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_tb_rgulel { get { try { return Convert.ToInt32(_tb_rgulel); } catch { return 0; } } }
        public DateTime NN_tb_dtulgm { get { try { return Convert.ToDateTime(_tb_dtulgm); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_tb_riulgm { get { try { return Convert.ToInt32(_tb_riulgm); } catch { return 0; } } }
        public decimal NN_tb_prcagm { get { try { return Convert.ToDecimal(_tb_prcagm); } catch { return decimal.Zero; } } }
        public decimal NN_tb_prscgm { get { try { return Convert.ToDecimal(_tb_prscgm); } catch { return decimal.Zero; } } }
        public DateTime NN_tb_dtulap { get { try { return Convert.ToDateTime(_tb_dtulap); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tb_dtulst { get { try { return Convert.ToDateTime(_tb_dtulst); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tb_dtatsw { get { try { return Convert.ToDateTime(_tb_dtatsw); } catch { return new DateTime(1900, 1, 1); } } }
        /// <summary>
        /// NN_tb_oratsw and NN_tb_oravsw are converted to int apart from the NN_tb_dtatsw and
        /// NN_tb_dtavsw dates; nothing here combines a date and its int into one value.
        /// </summary>
        public int NN_tb_oratsw { get { try { return Convert.ToInt32(_tb_oratsw); } catch { return 0; } } }
        public DateTime NN_tb_dtavsw { get { try { return Convert.ToDateTime(_tb_dtavsw); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_tb_oravsw { get { try { return Convert.ToInt32(_tb_oravsw); } catch { return 0; } } }
        public DateTime NN_tb_dtulrv { get { try { return Convert.ToDateTime(_tb_dtulrv); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tb_dtulsv { get { try { return Convert.ToDateTime(_tb_dtulsv); } catch { return new DateTime(1900, 1, 1); } } }
        /// <summary>
        /// Convert.ToDecimal keeps the sign and scale of the stored value, so a negative amount
        /// reads as negative; only nulls and failed conversions become zero.
        /// </summary>
        public decimal NN_tb_recuiva { get { try { return Convert.ToDecimal(_tb_recuiva); } catch { return decimal.Zero; } } }
        public decimal NN_tb_ac12iva { get { try { return Convert.ToDecimal(_tb_ac12iva); } catch { return decimal.Zero; } } }
        public DateTime NN_tb_dtulrci { get { try { return Convert.ToDateTime(_tb_dtulrci); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tb_dtulrcv { get { try { return Convert.ToDateTime(_tb_dtulrcv); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_tb_rgulrci { get { try { return Convert.ToInt32(_tb_rgulrci); } catch { return 0; } } }
        public int NN_tb_rgulrcv { get { try { return Convert.ToInt32(_tb_rgulrcv); } catch { return 0; } } }
        public DateTime NN_tb_dtulaca { get { try { return Convert.ToDateTime(_tb_dtulaca); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tb_datnasc { get { try { return Convert.ToDateTime(_tb_datnasc); } catch { return new DateTime(1900, 1, 1); } } }
        public short NN_tb_natura { get { try { return Convert.ToInt16(_tb_natura); } catch { return 0; } } }
        public short NN_tb_subcdat { get { try { return Convert.ToInt16(_tb_subcdat); } catch { return 0; } } }
        public DateTime NN_tb_dtulppj { get { try { return Convert.ToDateTime(_tb_dtulppj); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tb_dtulmrp { get { try { return Convert.ToDateTime(_tb_dtulmrp); } catch { return new DateTime(1900, 1, 1); } } }
        /// <summary>
        /// NN_tb_plafond, NN_tb_plafond2 and NN_tb_plafond3 are separate readers, as are the dates
        /// NN_tb_dtulplaf, NN_tb_dtulplaf2 and NN_tb_dtulplaf3; nothing here keeps an amount in
        /// step with its date.
        /// </summary>
        public decimal NN_tb_plafond2 { get { try { return Convert.ToDecimal(_tb_plafond2); } catch { return decimal.Zero; } } }
        public decimal NN_tb_plafond3 { get { try { return Convert.ToDecimal(_tb_plafond3); } catch { return decimal.Zero; } } }
        public DateTime NN_tb_dtulplaf { get { try { return Convert.ToDateTime(_tb_dtulplaf); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tb_dtulplaf2 { get { try { return Convert.ToDateTime(_tb_dtulplaf2); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tb_dtulplaf3 { get { try { return Convert.ToDateTime(_tb_dtulplaf3); } catch { return new DateTime(1900, 1, 1); } } }
        public decimal NN_tb_crivacomp { get { try { return Convert.ToDecimal(_tb_crivacomp); } catch { return decimal.Zero; } } }
        public decimal NN_tb_crivacut { get { try { return Convert.ToDecimal(_tb_crivacut); } catch { return decimal.Zero; } } }
        public decimal NN_tb_crivacompa { get { try { return Convert.ToDecimal(_tb_crivacompa); } catch { return decimal.Zero; } } }
        public decimal NN_tb_crivacuta { get { try { return Convert.ToDecimal(_tb_crivacuta); } catch { return decimal.Zero; } } }
        /// <summary>
        /// NN_tb_azcodanag converts to int, while the neighbouring NN_tb_azcodstud and
        /// NN_tb_azcodgrua convert to short, so those two fall back to 0 for any value above 32767.
        /// </summary>
        public int NN_tb_azcodanag { get { try { return Convert.ToInt32(_tb_azcodanag); } catch { return 0; } } }
        public short NN_tb_azcodstud { get { try { return Convert.ToInt16(_tb_azcodstud); } catch { return 0; } } }
        public short NN_tb_azcodgrua { get { try { return Convert.ToInt16(_tb_azcodgrua); } catch { return 0; } } }
        /// <summary>
        /// The four NN_tb_uldest getters are independent int readers that check nothing beyond
        /// whether the value converts.
        /// </summary>
        public int NN_tb_uldestcorr { get { try { return Convert.ToInt32(_tb_uldestcorr); } catch { return 0; } } }
        public int NN_tb_uldestsedel { get { try { return Convert.ToInt32(_tb_uldestsedel); } catch { return 0; } } }
        public int NN_tb_uldestdomf { get { try { return Convert.ToInt32(_tb_uldestdomf); } catch { return 0; } } }
        public int NN_tb_uldestresan { get { try { return Convert.ToInt32(_tb_uldestresan); } catch { return 0; } } }
        /// <summary>
        /// This reads the same DateTime? field as tb_azultagg and tb_azultagg_Str; when it is null,
        /// Convert.ToDateTime returns DateTime.MinValue and nothing reaches the catch, so the
        /// result is MinValue, not 1900-01-01.
        /// </summary>
        public DateTime NN_tb_azultagg { get { try { return Convert.ToDateTime(_tb_azultagg); } catch { return new DateTime(1900, 1, 1); } } }
        /// <summary>
        /// The field behind tb_pgullg is an int?, so Convert.ToInt32 returns that value unchanged,
        /// or 0 when it is null, and cannot overflow here.
        /// </summary>
        public int NN_tb_pgullg { get { try { return Convert.ToInt32(_tb_pgullg); } catch { return 0; } } }
        /// <summary>
        /// NN_tb_escompp reads the field behind tb_escompp, which is not the field behind
        /// NN_tb_escomp further up, even though the names differ by one letter.
        /// </summary>
        public short NN_tb_escompp { get { try { return Convert.ToInt16(_tb_escompp); } catch { return 0; } } }
        public DateTime NN_tb_dtullgp { get { try { return Convert.ToDateTime(_tb_dtullgp); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_tb_rgullgp { get { try { return Convert.ToInt32(_tb_rgullgp); } catch { return 0; } } }
        public int NN_tb_riullgp { get { try { return Convert.ToInt32(_tb_riullgp); } catch { return 0; } } }
        public decimal NN_tb_prdalgp { get { try { return Convert.ToDecimal(_tb_prdalgp); } catch { return decimal.Zero; } } }
        public decimal NN_tb_pravlgp { get { try { return Convert.ToDecimal(_tb_pravlgp); } catch { return decimal.Zero; } } }
        public int NN_tb_pgullgp { get { try { return Convert.ToInt32(_tb_pgullgp); } catch { return 0; } } }
        /// <summary>
        /// From here each NN_ reader mirrors a typed property declared at the top; for example,
        /// tb_azcodrtac set to 12 reads 12 here, and null reads 0.
        /// </summary>
        public short NN_tb_azcodrtac { get { try { return Convert.ToInt16(_tb_azcodrtac); } catch { return 0; } } }
        public int NN_tb_aznranid { get { try { return Convert.ToInt32(_tb_aznranid); } catch { return 0; } } }
        public int NN_tb_aznranrf { get { try { return Convert.ToInt32(_tb_aznranrf); } catch { return 0; } } }
        public short NN_tb_codstatos { get { try { return Convert.ToInt16(_tb_codstatos); } catch { return 0; } } }
        /// <summary>
        /// With tb_datascad null this returns DateTime.MinValue; a date that has been set is
        /// returned unchanged, since a boxed DateTime converts without throwing.
        /// </summary>
        public DateTime NN_tb_datascad { get { try { return Convert.ToDateTime(_tb_datascad); } catch { return new DateTime(1900, 1, 1); } } }
        /// <summary>
        /// Both values go from int? to int, which cannot overflow, so a result of 0 means either
        /// null or a stored 0.
        /// </summary>
        public int NN_tb_azcodabi { get { try { return Convert.ToInt32(_tb_azcodabi); } catch { return 0; } } }
        public int NN_tb_azcodcab { get { try { return Convert.ToInt32(_tb_azcodcab); } catch { return 0; } } }
        public short NN_tb_azcodcaf { get { try { return Convert.ToInt16(_tb_azcodcaf); } catch { return 0; } } }
        /// <summary>
        /// The five decimal readers return the stored amounts unchanged; for example, tb_capdelco
        /// set to 1250.50m reads 1250.50m here, and null reads decimal.Zero.
        /// </summary>
        public decimal NN_tb_capdelco { get { try { return Convert.ToDecimal(_tb_capdelco); } catch { return decimal.Zero; } } }
        public decimal NN_tb_capsotco { get { try { return Convert.ToDecimal(_tb_capsotco); } catch { return decimal.Zero; } } }
        public decimal NN_tb_capverco { get { try { return Convert.ToDecimal(_tb_capverco); } catch { return decimal.Zero; } } }
        public decimal NN_tb_capvalaz { get { try { return Convert.ToDecimal(_tb_capvalaz); } catch { return decimal.Zero; } } }
        public decimal NN_tb_capnumaz { get { try { return Convert.ToDecimal(_tb_capnumaz); } catch { return decimal.Zero; } } }
        /// <summary>
        /// NN_tb_dtulvcs and NN_tb_dtulvat read the same fields as the tb_dtulvcs and tb_dtulvat
        /// pairs; the other dates in that group, tb_dtulvng through tb_dtulregce, have no NN_
        /// reader here.
        /// </summary>
        public DateTime NN_tb_dtulvcs { get { try { return Convert.ToDateTime(_tb_dtulvcs); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tb_dtulvat { get { try { return Convert.ToDateTime(_tb_dtulvat); } catch { return new DateTime(1900, 1, 1); } } }
    }
}
