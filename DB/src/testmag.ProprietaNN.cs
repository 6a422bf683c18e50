/*
 * Exposes typed, never-null read-only views of this entity's stored values, plus a settable IsNew
 * flag. Each NN_ property passes its backing field through a System.Convert call and returns that
 * result. If the conversion throws for any reason, the catch-all returns a fixed fallback: zero
 * for numbers, or midnight on 1 January 1900 for dates. The properties only read their fields, so
 * they have no call-order requirements and can be read any number of times.
 */
using System;
using System.Data.Common;
using System.Data.OleDb;
using System.Data.SqlClient;
using System.Data.SqlTypes;
using Utility;

namespace DB
{
    public partial class testmag : EntityGeneric
    {
        #region NN

        /// <summary>
        /// Pattern shared by every decimal property below: Convert.ToDecimal returns 0 for a null
        /// reference and throws for DBNull or unparsable text; the catch turns any such failure
        /// into Decimal.Zero. A result of 0 can therefore mean a stored zero or a value that could
        /// not be converted, and callers cannot tell the two apart from this property.
        /// </summary>
        public decimal NN_tm_imponibv_8 { get { try { return Convert.ToDecimal(_tm_imponibv_8); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impostav_1 { get { try { return Convert.ToDecimal(_tm_impostav_1); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impostav_2 { get { try { return Convert.ToDecimal(_tm_impostav_2); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impostav_3 { get { try { return Convert.ToDecimal(_tm_impostav_3); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impostav_4 { get { try { return Convert.ToDecimal(_tm_impostav_4); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impostav_5 { get { try { return Convert.ToDecimal(_tm_impostav_5); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impostav_6 { get { try { return Convert.ToDecimal(_tm_impostav_6); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impostav_7 { get { try { return Convert.ToDecimal(_tm_impostav_7); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impostav_8 { get { try { return Convert.ToDecimal(_tm_impostav_8); } catch { return Decimal.Zero; } } }
        /// <summary>
        /// If the backing value is a string, Convert.ToDecimal parses it with the current culture,
        /// so the same text can give a different number, or fall back to zero, depending on the
        /// thread's culture settings.
        /// </summary>
        public decimal NN_tm_totdocv { get { try { return Convert.ToDecimal(_tm_totdocv); } catch { return Decimal.Zero; } } }
        /// <summary>
        /// Pattern shared by every DateTime property below. The 1900-01-01 fallback is returned
        /// only when conversion throws, for example on DBNull or text that is not a date. A plain
        /// null reference does not throw: Convert.ToDateTime returns DateTime.MinValue for it, so
        /// callers checking for "no date" may need to test both values.
        /// </summary>
        public DateTime NN_tm_datregef { get { try { return Convert.ToDateTime(_tm_datregef); } catch { return new DateTime(1900, 1, 1); } } }
        /// <summary>
        /// Pattern shared by every int property below. Convert.ToInt32 rounds fractional inputs to
        /// the nearest even integer, so a backing value of 2.5 reads as 2 and 3.5 reads as 4. A
        /// value outside the int range throws OverflowException and reads as 0.
        /// </summary>
        public int NN_tm_numregef { get { try { return Convert.ToInt32(_tm_numregef); } catch { return 0; } } }
        public DateTime NN_tm_datregin { get { try { return Convert.ToDateTime(_tm_datregin); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_tm_numrgin { get { try { return Convert.ToInt32(_tm_numrgin); } catch { return 0; } } }
        /// <summary>
        /// Pattern shared by every short property below. Convert.ToInt16 accepts only -32768 to
        /// 32767. A backing value such as 40000 overflows, is caught, and reads as 0, not as a
        /// clamped or truncated number.
        /// </summary>
        public short NN_tm_causale { get { try { return Convert.ToInt16(_tm_causale); } catch { return 0; } } }
        public decimal NN_tm_totlordo { get { try { return Convert.ToDecimal(_tm_totlordo); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_totmerce { get { try { return Convert.ToDecimal(_tm_totmerce); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_totlordov { get { try { return Convert.ToDecimal(_tm_totlordov); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_totmercev { get { try { return Convert.ToDecimal(_tm_totmercev); } catch { return Decimal.Zero; } } }
        public int NN_tm_codcena { get { try { return Convert.ToInt32(_tm_codcena); } catch { return 0; } } }
        public short NN_tm_codaspe { get { try { return Convert.ToInt16(_tm_codaspe); } catch { return 0; } } }
        /// <summary>
        /// Like every int property here, this returns 0 both when the stored value is absent and
        /// when it does not fit an Int32.
        /// </summary>
        public int NN_tm_abi { get { try { return Convert.ToInt32(_tm_abi); } catch { return 0; } } }
        public int NN_tm_cab { get { try { return Convert.ToInt32(_tm_cab); } catch { return 0; } } }
        public decimal NN_tm_pesonetto { get { try { return Convert.ToDecimal(_tm_pesonetto); } catch { return Decimal.Zero; } } }
        public DateTime NN_tm_datpar { get { try { return Convert.ToDateTime(_tm_datpar); } catch { return new DateTime(1900, 1, 1); } } }
        public short NN_tm_annfat { get { try { return Convert.ToInt16(_tm_annfat); } catch { return 0; } } }
        public int NN_tm_commeca { get { try { return Convert.ToInt32(_tm_commeca); } catch { return 0; } } }
        /// <summary>
        /// Numbered date series from _1 to _5; it continues at _6 to _8 further down. Each entry
        /// converts independently, so an unset slot reads as 1900-01-01 while neighbouring slots
        /// keep their real dates.
        /// </summary>
        public DateTime NN_tm_datsca_1 { get { try { return Convert.ToDateTime(_tm_datsca_1); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tm_datsca_2 { get { try { return Convert.ToDateTime(_tm_datsca_2); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tm_datsca_3 { get { try { return Convert.ToDateTime(_tm_datsca_3); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tm_datsca_4 { get { try { return Convert.ToDateTime(_tm_datsca_4); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tm_datsca_5 { get { try { return Convert.ToDateTime(_tm_datsca_5); } catch { return new DateTime(1900, 1, 1); } } }
        /// <summary>
        /// Numbered decimal series from _1 to _5, continued at _6 to _8 below. A slot that cannot
        /// be converted reads as zero, so summing all slots adds nothing for it rather than
        /// failing.
        /// </summary>
        public decimal NN_tm_impsca_1 { get { try { return Convert.ToDecimal(_tm_impsca_1); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impsca_2 { get { try { return Convert.ToDecimal(_tm_impsca_2); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impsca_3 { get { try { return Convert.ToDecimal(_tm_impsca_3); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impsca_4 { get { try { return Convert.ToDecimal(_tm_impsca_4); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impsca_5 { get { try { return Convert.ToDecimal(_tm_impsca_5); } catch { return Decimal.Zero; } } }
        public DateTime NN_tm_datregom { get { try { return Convert.ToDateTime(_tm_datregom); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_tm_numregom { get { try { return Convert.ToInt32(_tm_numregom); } catch { return 0; } } }
        public short NN_tm_magimp { get { try { return Convert.ToInt16(_tm_magimp); } catch { return 0; } } }
        public short NN_tm_causcap { get { try { return Convert.ToInt16(_tm_causcap); } catch { return 0; } } }
        /// <summary>
        /// Uses the same DateTime fallback: a stored value that cannot be converted reads as
        /// 1900-01-01, which sorts before any real timestamp.
        /// </summary>
        public DateTime NN_tm_ultagg { get { try { return Convert.ToDateTime(_tm_ultagg); } catch { return new DateTime(1900, 1, 1); } } }
        public short NN_tm_vettor2 { get { try { return Convert.ToInt16(_tm_vettor2); } catch { return 0; } } }
        public decimal NN_tm_bolliv { get { try { return Convert.ToDecimal(_tm_bolliv); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_speincv { get { try { return Convert.ToDecimal(_tm_speincv); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_pagatov { get { try { return Convert.ToDecimal(_tm_pagatov); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_abbuonov { get { try { return Convert.ToDecimal(_tm_abbuonov); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_totomagv { get { try { return Convert.ToDecimal(_tm_totomagv); } catch { return Decimal.Zero; } } }
        /// <summary>
        /// The impscav series runs from _1 to _5 here and continues at _6 to _8 further down. The
        /// numbering follows the other slot series, but each property reads only its own field.
        /// </summary>
        public decimal NN_tm_impscav_1 { get { try { return Convert.ToDecimal(_tm_impscav_1); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impscav_2 { get { try { return Convert.ToDecimal(_tm_impscav_2); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impscav_3 { get { try { return Convert.ToDecimal(_tm_impscav_3); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impscav_4 { get { try { return Convert.ToDecimal(_tm_impscav_4); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impscav_5 { get { try { return Convert.ToDecimal(_tm_impscav_5); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_totriemrf { get { try { return Convert.ToDecimal(_tm_totriemrf); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_totriemrfv { get { try { return Convert.ToDecimal(_tm_totriemrfv); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_totacceva { get { try { return Convert.ToDecimal(_tm_totacceva); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_totaccevav { get { try { return Convert.ToDecimal(_tm_totaccevav); } catch { return Decimal.Zero; } } }
        public DateTime NN_tm_dtcomiva { get { try { return Convert.ToDateTime(_tm_dtcomiva); } catch { return new DateTime(1900, 1, 1); } } }
        public int NN_tm_ccambiati { get { try { return Convert.ToInt32(_tm_ccambiati); } catch { return 0; } } }
        public decimal NN_tm_speimb { get { try { return Convert.ToDecimal(_tm_speimb); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_speimbv { get { try { return Convert.ToDecimal(_tm_speimbv); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_diffda { get { try { return Convert.ToDecimal(_tm_diffda); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_diffiva { get { try { return Convert.ToDecimal(_tm_diffiva); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_cosdog { get { try { return Convert.ToDecimal(_tm_cosdog); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_costrasp { get { try { return Convert.ToDecimal(_tm_costrasp); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_cosvar1 { get { try { return Convert.ToDecimal(_tm_cosvar1); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_cosvar2 { get { try { return Convert.ToDecimal(_tm_cosvar2); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_cosvar3 { get { try { return Convert.ToDecimal(_tm_cosvar3); } catch { return Decimal.Zero; } } }
        /// <summary>
        /// The tippaga series runs from _1 to _5 here; NN_tm_codbanc sits between it and the
        /// continuation at _6 to _8. Short conversion applies, so out-of-range values read as 0.
        /// </summary>
        public short NN_tm_tippaga_1 { get { try { return Convert.ToInt16(_tm_tippaga_1); } catch { return 0; } } }
        public short NN_tm_tippaga_2 { get { try { return Convert.ToInt16(_tm_tippaga_2); } catch { return 0; } } }
        public short NN_tm_tippaga_3 { get { try { return Convert.ToInt16(_tm_tippaga_3); } catch { return 0; } } }
        public short NN_tm_tippaga_4 { get { try { return Convert.ToInt16(_tm_tippaga_4); } catch { return 0; } } }
        public short NN_tm_tippaga_5 { get { try { return Convert.ToInt16(_tm_tippaga_5); } catch { return 0; } } }
        public short NN_tm_codbanc { get { try { return Convert.ToInt16(_tm_codbanc); } catch { return 0; } } }
        /// <summary>
        /// Continuation of the tippaga series. It behaves exactly like entries _1 to _5, including
        /// the 0 fallback on overflow or DBNull.
        /// </summary>
        public short NN_tm_tippaga_6 { get { try { return Convert.ToInt16(_tm_tippaga_6); } catch { return 0; } } }
        public short NN_tm_tippaga_7 { get { try { return Convert.ToInt16(_tm_tippaga_7); } catch { return 0; } } }
        public short NN_tm_tippaga_8 { get { try { return Convert.ToInt16(_tm_tippaga_8); } catch { return 0; } } }
        /// <summary>
        /// Slots _6 to _8 of the impscav series, with the same decimal conversion and zero fallback
        /// as _1 to _5.
        /// </summary>
        public decimal NN_tm_impscav_6 { get { try { return Convert.ToDecimal(_tm_impscav_6); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impscav_7 { get { try { return Convert.ToDecimal(_tm_impscav_7); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impscav_8 { get { try { return Convert.ToDecimal(_tm_impscav_8); } catch { return Decimal.Zero; } } }
        /// <summary>
        /// Slots _6 to _8 of the datsca series. Unconvertible values read as 1900-01-01, while null
        /// references read as DateTime.MinValue.
        /// </summary>
        public DateTime NN_tm_datsca_6 { get { try { return Convert.ToDateTime(_tm_datsca_6); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tm_datsca_7 { get { try { return Convert.ToDateTime(_tm_datsca_7); } catch { return new DateTime(1900, 1, 1); } } }
        public DateTime NN_tm_datsca_8 { get { try { return Convert.ToDateTime(_tm_datsca_8); } catch { return new DateTime(1900, 1, 1); } } }
        /// <summary>
        /// Slots _6 to _8 of the impsca series, with the same decimal conversion and zero fallback
        /// as slots _1 to _5.
        /// </summary>
        public decimal NN_tm_impsca_6 { get { try { return Convert.ToDecimal(_tm_impsca_6); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impsca_7 { get { try { return Convert.ToDecimal(_tm_impsca_7); } catch { return Decimal.Zero; } } }
        public decimal NN_tm_impsca_8 { get { try { return Convert.ToDecimal(_tm_impsca_8); } catch { return Decimal.Zero; } } }
        public short NN_tm_annotco { get { try { return Convert.ToInt16(_tm_annotco); } catch { return 0; } } }
        public short NN_tm_codstag { get { try { return Convert.ToInt16(_tm_codstag); } catch { return 0; } } }
        /// <summary>
        /// Int32 conversion as above: fractional backing values are rounded to even, and
        /// out-of-range or DBNull values read as 0.
        /// </summary>
        public int NN_tm_idpick { get { try { return Convert.ToInt32(_tm_idpick); } catch { return 0; } } }
        public int NN_tm_codchia { get { try { return Convert.ToInt32(_tm_codchia); } catch { return 0; } } }
        public int NN_tm_numcontr { get { try { return Convert.ToInt32(_tm_numcontr); } catch { return 0; } } }
        public int NN_tm_rinnid { get { try { return Convert.ToInt32(_tm_rinnid); } catch { return 0; } } }
        public int NN_tm_codattc { get { try { return Convert.ToInt32(_tm_codattc); } catch { return 0; } } }
        /// <summary>
        /// Last NN_ property. Any new NN_ property should keep the same try/convert/catch shape so
        /// that callers can rely on reads never throwing.
        /// </summary>
        public int NN_tm_contfatt { get { try { return Convert.ToInt32(_tm_contfatt); } catch { return 0; } } }
        #endregion

        #region Public Properties
        
        /// <summary>
        /// Plain read/write wrapper around _IsNew with no validation or side effects. Whatever
        /// value is assigned is returned unchanged by the next read.
        /// </summary>
        public bool IsNew { get { return _IsNew; } set { _IsNew = value; } }
        #endregion
    }
}
