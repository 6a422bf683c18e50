/*
 * Turns the row that a SqlDataReader is currently positioned on into one new tabanaz object. Each
 * column is looked up by name and compared with DBNull.Value. Only a non-null value is converted
 * with the matching System.Convert method and stored in the member of the same name, so a NULL
 * column leaves that member as the new instance had it. After every column has been handled, the
 * object gets IsNew = false and is returned. The caller owns the reader: it must already have
 * called Read() and remains responsible for advancing and closing it.
 */
using System;

namespace DB {
    public partial class tabanaz : EntityGeneric {

        /// <summary>
        /// Precondition: rd is open and positioned on a row; reading a column before Read() or
        /// after the last row makes the reader throw InvalidOperationException. Every column named
        /// below must exist in the result set, otherwise the indexer throws
        /// IndexOutOfRangeException at that column and the method ends without returning an object.
        /// Columns are fetched by name, so their order in the query does not matter, but a query
        /// that omits any one of them cannot be used with this method.
        /// </summary>
        private static tabanaz GetByReaderRow(System.Data.SqlClient.SqlDataReader rd) {
            // Starting from a fresh instance means any member whose column is NULL keeps exactly
            // the value it has right after construction; nothing here resets or clears it. Two
            // calls for two rows never share state.
            tabanaz c = new tabanaz();
            // SqlDataReader reports SQL NULL as DBNull.Value rather than as a C# null, which is
            // why each test compares against DBNull.Value. Each column is read twice through the
            // indexer, once for the test and once for the conversion; both reads return the
            // current row's value for that column.
            if (rd["codditt"] != DBNull.Value) {
                // Convert.ToString hands back text values unchanged. Nothing trims them, so if the
                // column is fixed-width, any padding the server returns stays in the member.
                c.codditt = Convert.ToString(rd["codditt"]);
            }
                
            if (rd["tb_codanaz"] != DBNull.Value) {
                // Convert.ToInt16 narrows to short, which holds -32768 to 32767. For example, a
                // stored 120 becomes 120, while 40000 throws OverflowException and aborts the
                // whole row. A text value would be parsed instead, and non-numeric text throws
                // FormatException.
                c.tb_codanaz = Convert.ToInt16(rd["tb_codanaz"]);
            }
                
            if (rd["tb_azrags1"] != DBNull.Value) {
                // tb_azrags1 and tb_azrags2 are tested separately, so either one may be set while
                // the other keeps its constructed value.
                c.tb_azrags1 = Convert.ToString(rd["tb_azrags1"]);
            }
                
            if (rd["tb_azrags2"] != DBNull.Value) {
                c.tb_azrags2 = Convert.ToString(rd["tb_azrags2"]);
            }
                
            if (rd["tb_azindir"] != DBNull.Value) {
                // The string columns from tb_azindir through tb_azpiva all follow one rule: NULL
                // leaves the member untouched, and any other value is stored as text with no
                // length check or reformatting.
                c.tb_azindir = Convert.ToString(rd["tb_azindir"]);
            }
                
            if (rd["tb_azcap"] != DBNull.Value) {
                c.tb_azcap = Convert.ToString(rd["tb_azcap"]);
            }
                
            if (rd["tb_azcitta"] != DBNull.Value) {
                c.tb_azcitta = Convert.ToString(rd["tb_azcitta"]);
            }
                
            if (rd["tb_azprov"] != DBNull.Value) {
                c.tb_azprov = Convert.ToString(rd["tb_azprov"]);
            }
                
            if (rd["tb_azcodf"] != DBNull.Value) {
                c.tb_azcodf = Convert.ToString(rd["tb_azcodf"]);
            }
                
            if (rd["tb_azpiva"] != DBNull.Value) {
                c.tb_azpiva = Convert.ToString(rd["tb_azpiva"]);
            }
                
            if (rd["tb_mascli_1"] != DBNull.Value) {
                // tb_mascli_1 to tb_mascli_10 are ten separate Int32 members, each with its own
                // NULL test, so a NULL in one slot does not affect the others. Adding an eleventh
                // slot would need a new member and a new block here.
                c.tb_mascli_1 = Convert.ToInt32(rd["tb_mascli_1"]);
            }
                
            if (rd["tb_mascli_2"] != DBNull.Value) {
                // If this column arrives as a decimal, Convert.ToInt32 rounds to the nearest
                // integer with ties going to the even number. For example, 2.5 becomes 2 and 3.5
                // becomes 4. A value beyond the Int32 range throws OverflowException.
                c.tb_mascli_2 = Convert.ToInt32(rd["tb_mascli_2"]);
            }
                
            if (rd["tb_mascli_3"] != DBNull.Value) {
                c.tb_mascli_3 = Convert.ToInt32(rd["tb_mascli_3"]);
            }
                
            if (rd["tb_mascli_4"] != DBNull.Value) {
                c.tb_mascli_4 = Convert.ToInt32(rd["tb_mascli_4"]);
            }
                
            if (rd["tb_mascli_5"] != DBNull.Value) {
                c.tb_mascli_5 = Convert.ToInt32(rd["tb_mascli_5"]);
            }
                
            if (rd["tb_mascli_6"] != DBNull.Value) {
                c.tb_mascli_6 = Convert.ToInt32(rd["tb_mascli_6"]);
            }
                
            if (rd["tb_mascli_7"] != DBNull.Value) {
                c.tb_mascli_7 = Convert.ToInt32(rd["tb_mascli_7"]);
            }
                
            if (rd["tb_mascli_8"] != DBNull.Value) {
                c.tb_mascli_8 = Convert.ToInt32(rd["tb_mascli_8"]);
            }
                
            if (rd["tb_mascli_9"] != DBNull.Value) {
                c.tb_mascli_9 = Convert.ToInt32(rd["tb_mascli_9"]);
            }
                
            if (rd["tb_mascli_10"] != DBNull.Value) {
                c.tb_mascli_10 = Convert.ToInt32(rd["tb_mascli_10"]);
            }
                
            if (rd["tb_masfor_1"] != DBNull.Value) {
                // tb_masfor_1 to tb_masfor_10 repeat the same ten-slot Int32 pattern as the
                // tb_mascli group. When one group's type changes, check whether the other should
                // change with it.
                c.tb_masfor_1 = Convert.ToInt32(rd["tb_masfor_1"]);
            }
                
            if (rd["tb_masfor_2"] != DBNull.Value) {
                c.tb_masfor_2 = Convert.ToInt32(rd["tb_masfor_2"]);
            }
                
            if (rd["tb_masfor_3"] != DBNull.Value) {
                c.tb_masfor_3 = Convert.ToInt32(rd["tb_masfor_3"]);
            }
                
            if (rd["tb_masfor_4"] != DBNull.Value) {
                c.tb_masfor_4 = Convert.ToInt32(rd["tb_masfor_4"]);
            }
                
            if (rd["tb_masfor_5"] != DBNull.Value) {
                c.tb_masfor_5 = Convert.ToInt32(rd["tb_masfor_5"]);
            }
                
            if (rd["tb_masfor_6"] != DBNull.Value) {
                c.tb_masfor_6 = Convert.ToInt32(rd["tb_masfor_6"]);
            }
                
            if (rd["tb_masfor_7"] != DBNull.Value) {
                c.tb_masfor_7 = Convert.ToInt32(rd["tb_masfor_7"]);
            }
                
            if (rd["tb_masfor_8"] != DBNull.Value) {
                c.tb_masfor_8 = Convert.ToInt32(rd["tb_masfor_8"]);
            }
                
            if (rd["tb_masfor_9"] != DBNull.Value) {
                c.tb_masfor_9 = Convert.ToInt32(rd["tb_masfor_9"]);
            }
                
            if (rd["tb_masfor_10"] != DBNull.Value) {
                c.tb_masfor_10 = Convert.ToInt32(rd["tb_masfor_10"]);
            }
                
            if (rd["tb_mesech"] != DBNull.Value) {
                // tb_mesech is narrowed to Int16 under the same range rule as tb_codanaz: only
                // -32768 to 32767 convert without an exception.
                c.tb_mesech = Convert.ToInt16(rd["tb_mesech"]);
            }
                
            if (rd["tb_crediva"] != DBNull.Value) {
                // Convert.ToDecimal keeps a decimal column's full precision. If the value instead
                // arrives as a double, the conversion keeps at most 15 significant digits, so
                // 0.1234567890123456789 would be shortened.
                c.tb_crediva = Convert.ToDecimal(rd["tb_crediva"]);
            }
                
            if (rd["tb_uffiva"] != DBNull.Value) {
                c.tb_uffiva = Convert.ToString(rd["tb_uffiva"]);
            }
                
            if (rd["tb_escomp"] != DBNull.Value) {
                c.tb_escomp = Convert.ToInt16(rd["tb_escomp"]);
            }
                
            if (rd["tb_codatt"] != DBNull.Value) {
                // tb_codatt is read as Int16, while tb_codattx further down is read as a string.
                // They are separate members, and this method makes no link between them.
                c.tb_codatt = Convert.ToInt16(rd["tb_codatt"]);
            }
                
            if (rd["tb_mentri"] != DBNull.Value) {
                c.tb_mentri = Convert.ToString(rd["tb_mentri"]);
            }
                
            if (rd["tb_dtulliq"] != DBNull.Value) {
                // Convert.ToDateTime returns a DateTime value unchanged. If the column ever
                // delivered text, it would be parsed with the current thread's culture, so the
                // same text could give different dates, or a FormatException, on machines with
                // different settings.
                c.tb_dtulliq = Convert.ToDateTime(rd["tb_dtulliq"]);
            }
                
            if (rd["tb_plafond"] != DBNull.Value) {
                c.tb_plafond = Convert.ToDecimal(rd["tb_plafond"]);
            }
                
            if (rd["tb_ventil"] != DBNull.Value) {
                c.tb_ventil = Convert.ToString(rd["tb_ventil"]);
            }
                
            if (rd["tb_aztmacq_1"] != DBNull.Value) {
                // tb_aztmacq_1 to tb_aztmacq_9 are nine Int16 slots, one fewer than the tb_mascli
                // and tb_masfor groups. Each is filled only when its own column is non-null.
                c.tb_aztmacq_1 = Convert.ToInt16(rd["tb_aztmacq_1"]);
            }
                
            if (rd["tb_aztmacq_2"] != DBNull.Value) {
                c.tb_aztmacq_2 = Convert.ToInt16(rd["tb_aztmacq_2"]);
            }
                
            if (rd["tb_aztmacq_3"] != DBNull.Value) {
                c.tb_aztmacq_3 = Convert.ToInt16(rd["tb_aztmacq_3"]);
            }
                
            if (rd["tb_aztmacq_4"] != DBNull.Value) {
                c.tb_aztmacq_4 = Convert.ToInt16(rd["tb_aztmacq_4"]);
            }
                
            if (rd["tb_aztmacq_5"] != DBNull.Value) {
                c.tb_aztmacq_5 = Convert.ToInt16(rd["tb_aztmacq_5"]);
            }
                
            if (rd["tb_aztmacq_6"] != DBNull.Value) {
                c.tb_aztmacq_6 = Convert.ToInt16(rd["tb_aztmacq_6"]);
            }
                
            if (rd["tb_aztmacq_7"] != DBNull.Value) {
                c.tb_aztmacq_7 = Convert.ToInt16(rd["tb_aztmacq_7"]);
            }
                
            if (rd["tb_aztmacq_8"] != DBNull.Value) {
                c.tb_aztmacq_8 = Convert.ToInt16(rd["tb_aztmacq_8"]);
            }
                
            if (rd["tb_aztmacq_9"] != DBNull.Value) {
                c.tb_aztmacq_9 = Convert.ToInt16(rd["tb_aztmacq_9"]);
            }
                
            if (rd["tb_dtullg"] != DBNull.Value) {
                // tb_dtullg, tb_rgullg and tb_riullg are tested one by one, so a NULL date does
                // not stop the integer members beside it from being filled. Consumers cannot
                // assume these members are set together.
                c.tb_dtullg = Convert.ToDateTime(rd["tb_dtullg"]);
            }
                
            if (rd["tb_rgullg"] != DBNull.Value) {
                c.tb_rgullg = Convert.ToInt32(rd["tb_rgullg"]);
            }
                
            if (rd["tb_riullg"] != DBNull.Value) {
                c.tb_riullg = Convert.ToInt32(rd["tb_riullg"]);
            }
                
            if (rd["tb_prdalg"] != DBNull.Value) {
                // tb_prdalg and tb_pravlg are both read as decimal. They share the precision rule
                // noted at tb_crediva and are independent of each other.
                c.tb_prdalg = Convert.ToDecimal(rd["tb_prdalg"]);
            }
                
            if (rd["tb_pravlg"] != DBNull.Value) {
                c.tb_pravlg = Convert.ToDecimal(rd["tb_pravlg"]);
            }
                
            if (rd["tb_dtulel"] != DBNull.Value) {
                c.tb_dtulel = Convert.ToDateTime(rd["tb_dtulel"]);
            }
                
            if (rd["tb_rgulel"] != DBNull.Value) {
                c.tb_rgulel = Convert.ToInt32(rd["tb_rgulel"]);
            }
                
            if (rd["tb_dtulgm"] != DBNull.Value) {
                // tb_dtulgm, tb_riulgm, tb_prcagm and tb_prscgm form another mixed run of date,
                // Int32 and decimal members. Each type is converted with its own Convert method,
                // and each is skipped on NULL.
                c.tb_dtulgm = Convert.ToDateTime(rd["tb_dtulgm"]);
            }
                
            if (rd["tb_riulgm"] != DBNull.Value) {
                c.tb_riulgm = Convert.ToInt32(rd["tb_riulgm"]);
            }
                
            if (rd["tb_prcagm"] != DBNull.Value) {
                c.tb_prcagm = Convert.ToDecimal(rd["tb_prcagm"]);
            }
                
            if (rd["tb_prscgm"] != DBNull.Value) {
                c.tb_prscgm = Convert.ToDecimal(rd["tb_prscgm"]);
            }
                
            if (rd["tb_dtulap"] != DBNull.Value) {
                c.tb_dtulap = Convert.ToDateTime(rd["tb_dtulap"]);
            }
                
            if (rd["tb_dtulst"] != DBNull.Value) {
                c.tb_dtulst = Convert.ToDateTime(rd["tb_dtulst"]);
            }
                
            if (rd["tb_dtatsw"] != DBNull.Value) {
                // tb_dtatsw and tb_oratsw are stored as two separate members, a DateTime and an
                // Int32. The method never combines them into a single value, and the same holds
                // for tb_dtavsw and tb_oravsw below.
                c.tb_dtatsw = Convert.ToDateTime(rd["tb_dtatsw"]);
            }
                
            if (rd["tb_oratsw"] != DBNull.Value) {
                c.tb_oratsw = Convert.ToInt32(rd["tb_oratsw"]);
            }
                
            if (rd["tb_dtavsw"] != DBNull.Value) {
                c.tb_dtavsw = Convert.ToDateTime(rd["tb_dtavsw"]);
            }
                
            if (rd["tb_oravsw"] != DBNull.Value) {
                c.tb_oravsw = Convert.ToInt32(rd["tb_oravsw"]);
            }
                
            if (rd["tb_dtulrv"] != DBNull.Value) {
                c.tb_dtulrv = Convert.ToDateTime(rd["tb_dtulrv"]);
            }
                
            if (rd["tb_dtulsv"] != DBNull.Value) {
                c.tb_dtulsv = Convert.ToDateTime(rd["tb_dtulsv"]);
            }
                
            if (rd["tb_recuiva"] != DBNull.Value) {
                // tb_recuiva and tb_ac12iva are decimals. A NULL here leaves the constructed
                // value, which need not equal zero; the method does not say which applies.
                c.tb_recuiva = Convert.ToDecimal(rd["tb_recuiva"]);
            }
                
            if (rd["tb_ac12iva"] != DBNull.Value) {
                c.tb_ac12iva = Convert.ToDecimal(rd["tb_ac12iva"]);
            }
                
            if (rd["tb_dtulrci"] != DBNull.Value) {
                c.tb_dtulrci = Convert.ToDateTime(rd["tb_dtulrci"]);
            }
                
            if (rd["tb_dtulrcv"] != DBNull.Value) {
                c.tb_dtulrcv = Convert.ToDateTime(rd["tb_dtulrcv"]);
            }
                
            if (rd["tb_rgulrci"] != DBNull.Value) {
                // tb_rgulrci and tb_rgulrcv are read as Int32 alongside their date columns
                // tb_dtulrci and tb_dtulrcv. Pairing is by name only and is not enforced.
                c.tb_rgulrci = Convert.ToInt32(rd["tb_rgulrci"]);
            }
                
            if (rd["tb_rgulrcv"] != DBNull.Value) {
                c.tb_rgulrcv = Convert.ToInt32(rd["tb_rgulrcv"]);
            }
                
            if (rd["tb_dtulaca"] != DBNull.Value) {
                c.tb_dtulaca = Convert.ToDateTime(rd["tb_dtulaca"]);
            }
                
            if (rd["tb_datnasc"] != DBNull.Value) {
                // tb_datnasc is handled like every other date column, with no range check, so any
                // DateTime the server returns is accepted as is.
                c.tb_datnasc = Convert.ToDateTime(rd["tb_datnasc"]);
            }
                
            if (rd["tb_locnasc"] != DBNull.Value) {
                c.tb_locnasc = Convert.ToString(rd["tb_locnasc"]);
            }
                
            if (rd["tb_pronasc"] != DBNull.Value) {
                c.tb_pronasc = Convert.ToString(rd["tb_pronasc"]);
            }
                
            if (rd["tb_sesso"] != DBNull.Value) {
                c.tb_sesso = Convert.ToString(rd["tb_sesso"]);
            }
                
            if (rd["tb_perfis"] != DBNull.Value) {
                c.tb_perfis = Convert.ToString(rd["tb_perfis"]);
            }
                
            if (rd["tb_natura"] != DBNull.Value) {
                // tb_natura and tb_subcdat are narrowed to Int16. Each throws OverflowException
                // for a value outside the short range, which ends the method before the object is
                // returned.
                c.tb_natura = Convert.ToInt16(rd["tb_natura"]);
            }
                
            if (rd["tb_descatt"] != DBNull.Value) {
                c.tb_descatt = Convert.ToString(rd["tb_descatt"]);
            }
                
            if (rd["tb_subcdat"] != DBNull.Value) {
                c.tb_subcdat = Convert.ToInt16(rd["tb_subcdat"]);
            }
                
            if (rd["tb_dtulppj"] != DBNull.Value) {
                c.tb_dtulppj = Convert.ToDateTime(rd["tb_dtulppj"]);
            }
                
            if (rd["tb_dtulmrp"] != DBNull.Value) {
                c.tb_dtulmrp = Convert.ToDateTime(rd["tb_dtulmrp"]);
            }
                
            if (rd["tb_plafond2"] != DBNull.Value) {
                // tb_plafond2 and tb_plafond3 mirror tb_plafond as decimals, with their own dates
                // tb_dtulplaf2 and tb_dtulplaf3. Each of the six members is filled independently.
                c.tb_plafond2 = Convert.ToDecimal(rd["tb_plafond2"]);
            }
                
            if (rd["tb_plafond3"] != DBNull.Value) {
                c.tb_plafond3 = Convert.ToDecimal(rd["tb_plafond3"]);
            }
                
            if (rd["tb_dtulplaf"] != DBNull.Value) {
                c.tb_dtulplaf = Convert.ToDateTime(rd["tb_dtulplaf"]);
            }
                
            if (rd["tb_dtulplaf2"] != DBNull.Value) {
                c.tb_dtulplaf2 = Convert.ToDateTime(rd["tb_dtulplaf2"]);
            }
                
            if (rd["tb_dtulplaf3"] != DBNull.Value) {
                c.tb_dtulplaf3 = Convert.ToDateTime(rd["tb_dtulplaf3"]);
            }
                
            if (rd["tb_codattx"] != DBNull.Value) {
                c.tb_codattx = Convert.ToString(rd["tb_codattx"]);
            }
                
            if (rd["tb_multatt"] != DBNull.Value) {
                c.tb_multatt = Convert.ToString(rd["tb_multatt"]);
            }
                
            if (rd["tb_regautotr"] != DBNull.Value) {
                c.tb_regautotr = Convert.ToString(rd["tb_regautotr"]);
            }
                
            if (rd["tb_crivacomp"] != DBNull.Value) {
                // The four tb_criva… columns are all decimals. A NULL in any one of them leaves
                // only that member unchanged.
                c.tb_crivacomp = Convert.ToDecimal(rd["tb_crivacomp"]);
            }
                
            if (rd["tb_crivacut"] != DBNull.Value) {
                c.tb_crivacut = Convert.ToDecimal(rd["tb_crivacut"]);
            }
                
            if (rd["tb_crivacompa"] != DBNull.Value) {
                c.tb_crivacompa = Convert.ToDecimal(rd["tb_crivacompa"]);
            }
                
            if (rd["tb_crivacuta"] != DBNull.Value) {
                c.tb_crivacuta = Convert.ToDecimal(rd["tb_crivacuta"]);
            }
                
            if (rd["tb_intraper"] != DBNull.Value) {
                c.tb_intraper = Convert.ToString(rd["tb_intraper"]);
            }
                
            if (rd["tb_intraperacq"] != DBNull.Value) {
                c.tb_intraperacq = Convert.ToString(rd["tb_intraperacq"]);
            }
                
            if (rd["tb_azcodpcon"] != DBNull.Value) {
                c.tb_azcodpcon = Convert.ToString(rd["tb_azcodpcon"]);
            }
                
            if (rd["tb_azcodanag"] != DBNull.Value) {
                // tb_azcodanag is read as Int32, unlike the neighbouring tb_az… columns, most of
                // which are strings.
                c.tb_azcodanag = Convert.ToInt32(rd["tb_azcodanag"]);
            }
                
            if (rd["tb_azgestscad"] != DBNull.Value) {
                c.tb_azgestscad = Convert.ToString(rd["tb_azgestscad"]);
            }
                
            if (rd["tb_azcodstud"] != DBNull.Value) {
                // tb_azcodstud and tb_azcodgrua are Int16, so values above 32767 cause an
                // OverflowException.
                c.tb_azcodstud = Convert.ToInt16(rd["tb_azcodstud"]);
            }
                
            if (rd["tb_azcodgrua"] != DBNull.Value) {
                c.tb_azcodgrua = Convert.ToInt16(rd["tb_azcodgrua"]);
            }
                
            if (rd["tb_azstato"] != DBNull.Value) {
                c.tb_azstato = Convert.ToString(rd["tb_azstato"]);
            }
                
            if (rd["tb_azpersfg"] != DBNull.Value) {
                c.tb_azpersfg = Convert.ToString(rd["tb_azpersfg"]);
            }
                
            if (rd["tb_azprofes"] != DBNull.Value) {
                c.tb_azprofes = Convert.ToString(rd["tb_azprofes"]);
            }
                
            if (rd["tb_azcondom"] != DBNull.Value) {
                c.tb_azcondom = Convert.ToString(rd["tb_azcondom"]);
            }
                
            if (rd["tb_azcodcomu"] != DBNull.Value) {
                c.tb_azcodcomu = Convert.ToString(rd["tb_azcodcomu"]);
            }
                
            if (rd["tb_uldestcorr"] != DBNull.Value) {
                // tb_uldestcorr, tb_uldestsedel, tb_uldestdomf and tb_uldestresan are four
                // separate Int32 members. Each is set only when its own column is non-null.
                c.tb_uldestcorr = Convert.ToInt32(rd["tb_uldestcorr"]);
            }
                
            if (rd["tb_uldestsedel"] != DBNull.Value) {
                c.tb_uldestsedel = Convert.ToInt32(rd["tb_uldestsedel"]);
            }
                
            if (rd["tb_uldestdomf"] != DBNull.Value) {
                c.tb_uldestdomf = Convert.ToInt32(rd["tb_uldestdomf"]);
            }
                
            if (rd["tb_uldestresan"] != DBNull.Value) {
                c.tb_uldestresan = Convert.ToInt32(rd["tb_uldestresan"]);
            }
                
            if (rd["tb_azsiglaric"] != DBNull.Value) {
                c.tb_azsiglaric = Convert.ToString(rd["tb_azsiglaric"]);
            }
                
            if (rd["tb_azcognome"] != DBNull.Value) {
                // tb_azcognome and tb_aznome are stored as separate strings. The method does not
                // concatenate them or check them against tb_azrags1 or tb_azrags2.
                c.tb_azcognome = Convert.ToString(rd["tb_azcognome"]);
            }
                
            if (rd["tb_aznome"] != DBNull.Value) {
                c.tb_aznome = Convert.ToString(rd["tb_aznome"]);
            }
                
            if (rd["tb_azcodcomn"] != DBNull.Value) {
                c.tb_azcodcomn = Convert.ToString(rd["tb_azcodcomn"]);
            }
                
            if (rd["tb_aznazion1"] != DBNull.Value) {
                // tb_aznazion1 and tb_aznazion2 are two independent string members, read in the
                // same way as the other text columns.
                c.tb_aznazion1 = Convert.ToString(rd["tb_aznazion1"]);
            }
                
            if (rd["tb_aznazion2"] != DBNull.Value) {
                c.tb_aznazion2 = Convert.ToString(rd["tb_aznazion2"]);
            }
                
            if (rd["tb_aztelef"] != DBNull.Value) {
                c.tb_aztelef = Convert.ToString(rd["tb_aztelef"]);
            }
                
            if (rd["tb_azfaxtlx"] != DBNull.Value) {
                c.tb_azfaxtlx = Convert.ToString(rd["tb_azfaxtlx"]);
            }
                
            if (rd["tb_azemail"] != DBNull.Value) {
                c.tb_azemail = Convert.ToString(rd["tb_azemail"]);
            }
                
            if (rd["tb_azwebsite"] != DBNull.Value) {
                c.tb_azwebsite = Convert.ToString(rd["tb_azwebsite"]);
            }
                
            if (rd["tb_azusaem"] != DBNull.Value) {
                c.tb_azusaem = Convert.ToString(rd["tb_azusaem"]);
            }
                
            if (rd["tb_azopnome"] != DBNull.Value) {
                c.tb_azopnome = Convert.ToString(rd["tb_azopnome"]);
            }
                
            if (rd["tb_azwebuid"] != DBNull.Value) {
                c.tb_azwebuid = Convert.ToString(rd["tb_azwebuid"]);
            }
                
            if (rd["tb_azwebpwd"] != DBNull.Value) {
                c.tb_azwebpwd = Convert.ToString(rd["tb_azwebpwd"]);
            }
                
            if (rd["tb_azstanasc"] != DBNull.Value) {
                c.tb_azstanasc = Convert.ToString(rd["tb_azstanasc"]);
            }
                
            if (rd["tb_azcodfisest"] != DBNull.Value) {
                c.tb_azcodfisest = Convert.ToString(rd["tb_azcodfisest"]);
            }
                
            if (rd["tb_azcell"] != DBNull.Value) {
                c.tb_azcell = Convert.ToString(rd["tb_azcell"]);
            }
                
            if (rd["tb_aztitolo"] != DBNull.Value) {
                c.tb_aztitolo = Convert.ToString(rd["tb_aztitolo"]);
            }
                
            if (rd["tb_azultagg"] != DBNull.Value) {
                // tb_azultagg is the only DateTime in the block of tb_az… text columns around it.
                // It uses the same culture rule noted at tb_dtulliq if text is ever delivered.
                c.tb_azultagg = Convert.ToDateTime(rd["tb_azultagg"]);
            }
                
            if (rd["tb_azcoddpr"] != DBNull.Value) {
                c.tb_azcoddpr = Convert.ToString(rd["tb_azcoddpr"]);
            }
                
            if (rd["tb_azsolo740"] != DBNull.Value) {
                c.tb_azsolo740 = Convert.ToString(rd["tb_azsolo740"]);
            }
                
            if (rd["tb_azstatofed"] != DBNull.Value) {
                c.tb_azstatofed = Convert.ToString(rd["tb_azstatofed"]);
            }
                
            if (rd["tb_pgullg"] != DBNull.Value) {
                // tb_pgullg sits apart from tb_dtullg, tb_rgullg and tb_riullg earlier in the
                // method, but it is read the same way as an Int32.
                c.tb_pgullg = Convert.ToInt32(rd["tb_pgullg"]);
            }
                
            if (rd["tb_azdoppes"] != DBNull.Value) {
                c.tb_azdoppes = Convert.ToString(rd["tb_azdoppes"]);
            }
                
            if (rd["tb_escompp"] != DBNull.Value) {
                // The columns ending in "p", from tb_escompp to tb_pgullgp, match the earlier
                // tb_escomp, tb_dtullg, tb_rgullg, tb_riullg, tb_prdalg, tb_pravlg and tb_pgullg
                // one for one in conversion type: Int16, DateTime, Int32, Int32, decimal, decimal,
                // Int32. When one of a pair changes type, update both conversions together.
                c.tb_escompp = Convert.ToInt16(rd["tb_escompp"]);
            }
                
            if (rd["tb_dtullgp"] != DBNull.Value) {
                c.tb_dtullgp = Convert.ToDateTime(rd["tb_dtullgp"]);
            }
                
            if (rd["tb_rgullgp"] != DBNull.Value) {
                c.tb_rgullgp = Convert.ToInt32(rd["tb_rgullgp"]);
            }
                
            if (rd["tb_riullgp"] != DBNull.Value) {
                c.tb_riullgp = Convert.ToInt32(rd["tb_riullgp"]);
            }
                
            if (rd["tb_prdalgp"] != DBNull.Value) {
                c.tb_prdalgp = Convert.ToDecimal(rd["tb_prdalgp"]);
            }
                
            if (rd["tb_pravlgp"] != DBNull.Value) {
                c.tb_pravlgp = Convert.ToDecimal(rd["tb_pravlgp"]);
            }
                
            if (rd["tb_pgullgp"] != DBNull.Value) {
                c.tb_pgullgp = Convert.ToInt32(rd["tb_pgullgp"]);
            }
                
            if (rd["tb_azsoggresi"] != DBNull.Value) {
                c.tb_azsoggresi = Convert.ToString(rd["tb_azsoggresi"]);
            }
                
            if (rd["tb_azomocodice"] != DBNull.Value) {
                c.tb_azomocodice = Convert.ToString(rd["tb_azomocodice"]);
            }
                
            if (rd["tb_azestcodiso"] != DBNull.Value) {
                c.tb_azestcodiso = Convert.ToString(rd["tb_azestcodiso"]);
            }
                
            if (rd["tb_azestpariva"] != DBNull.Value) {
                c.tb_azestpariva = Convert.ToString(rd["tb_azestpariva"]);
            }
                
            if (rd["tb_azcodrtac"] != DBNull.Value) {
                // tb_azcodrtac and tb_codstatos are narrowed to Int16, while tb_aznranid and
                // tb_aznranrf nearby are Int32. Keep each conversion in step with the member's
                // declared type, or the assignment will not compile.
                c.tb_azcodrtac = Convert.ToInt16(rd["tb_azcodrtac"]);
            }
                
            if (rd["tb_aznrtipo"] != DBNull.Value) {
                c.tb_aznrtipo = Convert.ToString(rd["tb_aznrtipo"]);
            }
                
            if (rd["tb_aznranid"] != DBNull.Value) {
                c.tb_aznranid = Convert.ToInt32(rd["tb_aznranid"]);
            }
                
            if (rd["tb_aznranrf"] != DBNull.Value) {
                c.tb_aznranrf = Convert.ToInt32(rd["tb_aznranrf"]);
            }
                
            if (rd["tb_codstatos"] != DBNull.Value) {
                c.tb_codstatos = Convert.ToInt16(rd["tb_codstatos"]);
            }
                
            if (rd["tb_azesconc"] != DBNull.Value) {
                c.tb_azesconc = Convert.ToString(rd["tb_azesconc"]);
            }
                
            if (rd["tb_datascad"] != DBNull.Value) {
                c.tb_datascad = Convert.ToDateTime(rd["tb_datascad"]);
            }
                
            if (rd["tb_siglasoc"] != DBNull.Value) {
                c.tb_siglasoc = Convert.ToString(rd["tb_siglasoc"]);
            }
                
            if (rd["tb_azcodabi"] != DBNull.Value) {
                // tb_azcodabi and tb_azcodcab are stored as Int32. If the column held text such as
                // "0042", the member would get 42, so the leading zeros are lost.
                c.tb_azcodabi = Convert.ToInt32(rd["tb_azcodabi"]);
            }
                
            if (rd["tb_azcodcab"] != DBNull.Value) {
                c.tb_azcodcab = Convert.ToInt32(rd["tb_azcodcab"]);
            }
                
            if (rd["tb_azrifriba"] != DBNull.Value) {
                c.tb_azrifriba = Convert.ToString(rd["tb_azrifriba"]);
            }
                
            if (rd["tb_azcodcc"] != DBNull.Value) {
                c.tb_azcodcc = Convert.ToString(rd["tb_azcodcc"]);
            }
                
            if (rd["tb_azcodcaf"] != DBNull.Value) {
                c.tb_azcodcaf = Convert.ToInt16(rd["tb_azcodcaf"]);
            }
                
            if (rd["tb_azdichuni"] != DBNull.Value) {
                c.tb_azdichuni = Convert.ToString(rd["tb_azdichuni"]);
            }
                
            if (rd["tb_flriccf"] != DBNull.Value) {
                c.tb_flriccf = Convert.ToString(rd["tb_flriccf"]);
            }
                
            if (rd["tb_capdelco"] != DBNull.Value) {
                // The five tb_cap… columns are all decimals, including tb_capnumaz, so fractional
                // parts survive in every one of them.
                c.tb_capdelco = Convert.ToDecimal(rd["tb_capdelco"]);
            }
                
            if (rd["tb_capsotco"] != DBNull.Value) {
                c.tb_capsotco = Convert.ToDecimal(rd["tb_capsotco"]);
            }
                
            if (rd["tb_capverco"] != DBNull.Value) {
                c.tb_capverco = Convert.ToDecimal(rd["tb_capverco"]);
            }
                
            if (rd["tb_capvalaz"] != DBNull.Value) {
                c.tb_capvalaz = Convert.ToDecimal(rd["tb_capvalaz"]);
            }
                
            if (rd["tb_capnumaz"] != DBNull.Value) {
                c.tb_capnumaz = Convert.ToDecimal(rd["tb_capnumaz"]);
            }
                
            if (rd["tb_dtulvcs"] != DBNull.Value) {
                // The run of tb_dtul… dates from tb_dtulvcs to tb_dtulregce each has its own NULL
                // test. Any subset of them may end up set after the call.
                c.tb_dtulvcs = Convert.ToDateTime(rd["tb_dtulvcs"]);
            }
                
            if (rd["tb_dtulvat"] != DBNull.Value) {
                c.tb_dtulvat = Convert.ToDateTime(rd["tb_dtulvat"]);
            }
                
            if (rd["tb_dtulvng"] != DBNull.Value) {
                c.tb_dtulvng = Convert.ToDateTime(rd["tb_dtulvng"]);
            }
                
            if (rd["tb_dtulliqtri"] != DBNull.Value) {
                c.tb_dtulliqtri = Convert.ToDateTime(rd["tb_dtulliqtri"]);
            }
                
            if (rd["tb_dtulcalamm"] != DBNull.Value) {
                c.tb_dtulcalamm = Convert.ToDateTime(rd["tb_dtulcalamm"]);
            }
                
            if (rd["tb_dtulcontce"] != DBNull.Value) {
                c.tb_dtulcontce = Convert.ToDateTime(rd["tb_dtulcontce"]);
            }
                
            if (rd["tb_dtulregce"] != DBNull.Value) {
                c.tb_dtulregce = Convert.ToDateTime(rd["tb_dtulregce"]);
            }
                
            if (rd["tb_pgulregce"] != DBNull.Value) {
                // tb_pgulregce is the last column read. Any column added to the entity must get
                // its own block before the IsNew assignment, or it will never be filled from the
                // reader.
                c.tb_pgulregce = Convert.ToInt32(rd["tb_pgulregce"]);
            }
                
            // This line runs only after every column has been read without an exception. A failing
            // lookup or conversion above leaves the method before this point, so no partly filled
            // object with IsNew = false is ever returned.
            c.IsNew = false;
            // Each call returns a new object, so reading the same row twice gives two distinct
            // instances with equal member values.
            return c;
        }
    }
}
