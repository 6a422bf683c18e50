/*
 * Turns the in-memory field values of a testmag record into parameterised SQL Server INSERT,
 * UPDATE and DELETE commands and runs them through TnetSql. Insert and update both call Verifica
 * for length checks and then AddParameters, so a value too long for its column throws before any
 * command exists. Delete builds only the five key parameters itself and skips the checks. The five
 * key columns codditt, tm_tipork, tm_anno, tm_serie and tm_numdoc identify the row for update and
 * delete. Save and GetSaveCommand choose between insert and update from IsNew.
 */
using System;
using System.Data.SqlClient;

namespace DB {
    public partial class testmag : EntityGeneric {
        /// <summary>
        /// Builds the INSERT for the current field values but does not run it. The command has no
        /// connection attached, so whoever executes it must supply one, as Insert does through
        /// TnetSql.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetInsertCommand() {
            // Runs first so that any string longer than its column limit throws an Exception
            // naming the field before any parameter is created; for example, a six-character
            // tm_ancap fails against its limit of 5.
            Verifica();
            System.Data.SqlClient.SqlCommand r = new System.Data.SqlClient.SqlCommand();
            // AddParameters fills the command's parameter collection. Every @name in the SQL text
            // below needs a matching parameter there, so adding a column means editing both
            // places.
            AddParameters(r);
            // The column list and the VALUES list are in the same order, one parameter per column,
            // including the five key columns. Keep the two lists aligned when adding or removing a
            // column.
            r.CommandText = "INSERT INTO testmag(codditt, tm_conto, tm_tipork, tm_anno, tm_serie, tm_numdoc, tm_datdoc, tm_conto2, tm_riferim, tm_tipobf, tm_flfatt, tm_alffat, tm_numfat, tm_codpaga, tm_datapag, tm_codagen, tm_codrsta, tm_codport, tm_codntra, tm_listino, tm_controp, tm_scont1, tm_scont2, tm_scopag, tm_magaz, tm_magaz2, tm_bolli, tm_speinc, tm_speacc, tm_speaccv, tm_valuta, tm_cambio, tm_scorpo, tm_acuradi, tm_vettor, tm_dtiniz, tm_oriniz, tm_aspetto, tm_totcoll, tm_caustra, tm_peso, tm_flprov, tm_impprov, tm_totprov, tm_flcont, tm_totdoc, tm_pagato, tm_abbuono, tm_totomag, tm_codiva_1, tm_codiva_2, tm_codiva_3, tm_codiva_4, tm_codiva_5, tm_codiva_6, tm_codiva_7, tm_codiva_8, tm_imponib_1, tm_imponib_2, tm_imponib_3, tm_imponib_4, tm_imponib_5, tm_imponib_6, tm_imponib_7, tm_imponib_8, tm_imposta_1, tm_imposta_2, tm_imposta_3, tm_imposta_4, tm_imposta_5, tm_imposta_6, tm_imposta_7, tm_imposta_8, tm_flagiva_1, tm_flagiva_2, tm_flagiva_3, tm_flagiva_4, tm_flagiva_5, tm_flagiva_6, tm_flagiva_7, tm_flagiva_8, tm_datfat, tm_numprot, tm_nregiva, tm_annpar, tm_alfpar, tm_numpar, tm_porto, tm_codese, tm_coddest, tm_flspinc, tm_flbolli, tm_proforma, tm_flscdb, tm_coddest2, tm_codagen2, tm_impvuopr, tm_impvuore, tm_fleleff, tm_flelvuo, tm_totprov2, tm_imponibv_1, tm_imponibv_2, tm_imponibv_3, tm_imponibv_4, tm_imponibv_5, tm_imponibv_6, tm_imponibv_7, tm_imponibv_8, tm_impostav_1, tm_impostav_2, tm_impostav_3, tm_impostav_4, tm_impostav_5, tm_impostav_6, tm_impostav_7, tm_impostav_8, tm_totdocv, tm_note, tm_datregef, tm_numregef, tm_datregin, tm_numrgin, tm_causale, tm_totlordo, tm_totmerce, tm_totlordov, tm_totmercev, tm_codcena, tm_codaspe, tm_abi, tm_cab, tm_pesonetto, tm_datpar, tm_annfat, tm_tiporkfat, tm_commeca, tm_subcommeca, tm_datsca_1, tm_datsca_2, tm_datsca_3, tm_datsca_4, tm_datsca_5, tm_impsca_1, tm_impsca_2, tm_impsca_3, tm_impsca_4, tm_impsca_5, tm_vistato, tm_datregom, tm_numregom, tm_magimp, tm_banc1, tm_banc2, tm_flevas, tm_causcap, tm_ultagg, tm_vettor2, tm_bolliv, tm_speincv, tm_pagatov, tm_abbuonov, tm_totomagv, tm_impscav_1, tm_impscav_2, tm_impscav_3, tm_impscav_4, tm_impscav_5, tm_andescr1, tm_andescr2, tm_anindir, tm_ancap, tm_ancitta, tm_anprov, tm_ancodfis, tm_fattsep, tm_totriemrf, tm_totriemrfv, tm_salriemrf, tm_totacceva, tm_totaccevav, tm_salacceva, tm_dtcomiva, tm_ccambiati, tm_speimb, tm_speimbv, tm_diffda, tm_diffiva, tm_cosdog, tm_costrasp, tm_cosvar1, tm_cosvar2, tm_cosvar3, tm_tippaga_1, tm_tippaga_2, tm_tippaga_3, tm_tippaga_4, tm_tippaga_5, tm_codbanc, tm_opnome, tm_tippaga_6, tm_tippaga_7, tm_tippaga_8, tm_impscav_6, tm_impscav_7, tm_impscav_8, tm_datsca_6, tm_datsca_7, tm_datsca_8, tm_impsca_6, tm_impsca_7, tm_impsca_8, tm_autpag, tm_annotco, tm_codstag, tm_codcfam, tm_idpick, tm_codchia, tm_numcontr, tm_rinnid, tm_codattc, tm_contfatt) VALUES (@codditt, @tm_conto, @tm_tipork, @tm_anno, @tm_serie, @tm_numdoc, @tm_datdoc, @tm_conto2, @tm_riferim, @tm_tipobf, @tm_flfatt, @tm_alffat, @tm_numfat, @tm_codpaga, @tm_datapag, @tm_codagen, @tm_codrsta, @tm_codport, @tm_codntra, @tm_listino, @tm_controp, @tm_scont1, @tm_scont2, @tm_scopag, @tm_magaz, @tm_magaz2, @tm_bolli, @tm_speinc, @tm_speacc, @tm_speaccv, @tm_valuta, @tm_cambio, @tm_scorpo, @tm_acuradi, @tm_vettor, @tm_dtiniz, @tm_oriniz, @tm_aspetto, @tm_totcoll, @tm_caustra, @tm_peso, @tm_flprov, @tm_impprov, @tm_totprov, @tm_flcont, @tm_totdoc, @tm_pagato, @tm_abbuono, @tm_totomag, @tm_codiva_1, @tm_codiva_2, @tm_codiva_3, @tm_codiva_4, @tm_codiva_5, @tm_codiva_6, @tm_codiva_7, @tm_codiva_8, @tm_imponib_1, @tm_imponib_2, @tm_imponib_3, @tm_imponib_4, @tm_imponib_5, @tm_imponib_6, @tm_imponib_7, @tm_imponib_8, @tm_imposta_1, @tm_imposta_2, @tm_imposta_3, @tm_imposta_4, @tm_imposta_5, @tm_imposta_6, @tm_imposta_7, @tm_imposta_8, @tm_flagiva_1, @tm_flagiva_2, @tm_flagiva_3, @tm_flagiva_4, @tm_flagiva_5, @tm_flagiva_6, @tm_flagiva_7, @tm_flagiva_8, @tm_datfat, @tm_numprot, @tm_nregiva, @tm_annpar, @tm_alfpar, @tm_numpar, @tm_porto, @tm_codese, @tm_coddest, @tm_flspinc, @tm_flbolli, @tm_proforma, @tm_flscdb, @tm_coddest2, @tm_codagen2, @tm_impvuopr, @tm_impvuore, @tm_fleleff, @tm_flelvuo, @tm_totprov2, @tm_imponibv_1, @tm_imponibv_2, @tm_imponibv_3, @tm_imponibv_4, @tm_imponibv_5, @tm_imponibv_6, @tm_imponibv_7, @tm_imponibv_8, @tm_impostav_1, @tm_impostav_2, @tm_impostav_3, @tm_impostav_4, @tm_impostav_5, @tm_impostav_6, @tm_impostav_7, @tm_impostav_8, @tm_totdocv, @tm_note, @tm_datregef, @tm_numregef, @tm_datregin, @tm_numrgin, @tm_causale, @tm_totlordo, @tm_totmerce, @tm_totlordov, @tm_totmercev, @tm_codcena, @tm_codaspe, @tm_abi, @tm_cab, @tm_pesonetto, @tm_datpar, @tm_annfat, @tm_tiporkfat, @tm_commeca, @tm_subcommeca, @tm_datsca_1, @tm_datsca_2, @tm_datsca_3, @tm_datsca_4, @tm_datsca_5, @tm_impsca_1, @tm_impsca_2, @tm_impsca_3, @tm_impsca_4, @tm_impsca_5, @tm_vistato, @tm_datregom, @tm_numregom, @tm_magimp, @tm_banc1, @tm_banc2, @tm_flevas, @tm_causcap, @tm_ultagg, @tm_vettor2, @tm_bolliv, @tm_speincv, @tm_pagatov, @tm_abbuonov, @tm_totomagv, @tm_impscav_1, @tm_impscav_2, @tm_impscav_3, @tm_impscav_4, @tm_impscav_5, @tm_andescr1, @tm_andescr2, @tm_anindir, @tm_ancap, @tm_ancitta, @tm_anprov, @tm_ancodfis, @tm_fattsep, @tm_totriemrf, @tm_totriemrfv, @tm_salriemrf, @tm_totacceva, @tm_totaccevav, @tm_salacceva, @tm_dtcomiva, @tm_ccambiati, @tm_speimb, @tm_speimbv, @tm_diffda, @tm_diffiva, @tm_cosdog, @tm_costrasp, @tm_cosvar1, @tm_cosvar2, @tm_cosvar3, @tm_tippaga_1, @tm_tippaga_2, @tm_tippaga_3, @tm_tippaga_4, @tm_tippaga_5, @tm_codbanc, @tm_opnome, @tm_tippaga_6, @tm_tippaga_7, @tm_tippaga_8, @tm_impscav_6, @tm_impscav_7, @tm_impscav_8, @tm_datsca_6, @tm_datsca_7, @tm_datsca_8, @tm_impsca_6, @tm_impsca_7, @tm_impsca_8, @tm_autpag, @tm_annotco, @tm_codstag, @tm_codcfam, @tm_idpick, @tm_codchia, @tm_numcontr, @tm_rinnid, @tm_codattc, @tm_contfatt)";
            return r;
        }

        /// <summary>
        /// Executes the insert through TnetSql and returns the Int32 that TnetSql.ExecuteNonQuery
        /// gives back. A length failure in Verifica throws before anything reaches the database.
        /// </summary>
        public Int32 Insert() {
            return TnetSql.ExecuteNonQuery(GetInsertCommand());
        }

        /// <summary>
        /// Builds the UPDATE for the current values without running it. Like the insert, it
        /// validates lengths first and takes its parameters from AddParameters.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetUpdateCommand() {
            Verifica();
            System.Data.SqlClient.SqlCommand r = new System.Data.SqlClient.SqlCommand();
            AddParameters(r);
            // The SET list omits the five key columns, which appear only in the WHERE clause, so
            // an update never changes a record's key; moving a record to another key takes a
            // delete followed by an insert. If no row has this key, the statement changes nothing
            // and raises no error.
            r.CommandText = "UPDATE testmag SET tm_conto = @tm_conto,tm_datdoc = @tm_datdoc,tm_conto2 = @tm_conto2,tm_riferim = @tm_riferim,tm_tipobf = @tm_tipobf,tm_flfatt = @tm_flfatt,tm_alffat = @tm_alffat,tm_numfat = @tm_numfat,tm_codpaga = @tm_codpaga,tm_datapag = @tm_datapag,tm_codagen = @tm_codagen,tm_codrsta = @tm_codrsta,tm_codport = @tm_codport,tm_codntra = @tm_codntra,tm_listino = @tm_listino,tm_controp = @tm_controp,tm_scont1 = @tm_scont1,tm_scont2 = @tm_scont2,tm_scopag = @tm_scopag,tm_magaz = @tm_magaz,tm_magaz2 = @tm_magaz2,tm_bolli = @tm_bolli,tm_speinc = @tm_speinc,tm_speacc = @tm_speacc,tm_speaccv = @tm_speaccv,tm_valuta = @tm_valuta,tm_cambio = @tm_cambio,tm_scorpo = @tm_scorpo,tm_acuradi = @tm_acuradi,tm_vettor = @tm_vettor,tm_dtiniz = @tm_dtiniz,tm_oriniz = @tm_oriniz,tm_aspetto = @tm_aspetto,tm_totcoll = @tm_totcoll,tm_caustra = @tm_caustra,tm_peso = @tm_peso,tm_flprov = @tm_flprov,tm_impprov = @tm_impprov,tm_totprov = @tm_totprov,tm_flcont = @tm_flcont,tm_totdoc = @tm_totdoc,tm_pagato = @tm_pagato,tm_abbuono = @tm_abbuono,tm_totomag = @tm_totomag,tm_codiva_1 = @tm_codiva_1,tm_codiva_2 = @tm_codiva_2,tm_codiva_3 = @tm_codiva_3,tm_codiva_4 = @tm_codiva_4,tm_codiva_5 = @tm_codiva_5,tm_codiva_6 = @tm_codiva_6,tm_codiva_7 = @tm_codiva_7,tm_codiva_8 = @tm_codiva_8,tm_imponib_1 = @tm_imponib_1,tm_imponib_2 = @tm_imponib_2,tm_imponib_3 = @tm_imponib_3,tm_imponib_4 = @tm_imponib_4,tm_imponib_5 = @tm_imponib_5,tm_imponib_6 = @tm_imponib_6,tm_imponib_7 = @tm_imponib_7,tm_imponib_8 = @tm_imponib_8,tm_imposta_1 = @tm_imposta_1,tm_imposta_2 = @tm_imposta_2,tm_imposta_3 = @tm_imposta_3,tm_imposta_4 = @tm_imposta_4,tm_imposta_5 = @tm_imposta_5,tm_imposta_6 = @tm_imposta_6,tm_imposta_7 = @tm_imposta_7,tm_imposta_8 = @tm_imposta_8,tm_flagiva_1 = @tm_flagiva_1,tm_flagiva_2 = @tm_flagiva_2,tm_flagiva_3 = @tm_flagiva_3,tm_flagiva_4 = @tm_flagiva_4,tm_flagiva_5 = @tm_flagiva_5,tm_flagiva_6 = @tm_flagiva_6,tm_flagiva_7 = @tm_flagiva_7,tm_flagiva_8 = @tm_flagiva_8,tm_datfat = @tm_datfat,tm_numprot = @tm_numprot,tm_nregiva = @tm_nregiva,tm_annpar = @tm_annpar,tm_alfpar = @tm_alfpar,tm_numpar = @tm_numpar,tm_porto = @tm_porto,tm_codese = @tm_codese,tm_coddest = @tm_coddest,tm_flspinc = @tm_flspinc,tm_flbolli = @tm_flbolli,tm_proforma = @tm_proforma,tm_flscdb = @tm_flscdb,tm_coddest2 = @tm_coddest2,tm_codagen2 = @tm_codagen2,tm_impvuopr = @tm_impvuopr,tm_impvuore = @tm_impvuore,tm_fleleff = @tm_fleleff,tm_flelvuo = @tm_flelvuo,tm_totprov2 = @tm_totprov2,tm_imponibv_1 = @tm_imponibv_1,tm_imponibv_2 = @tm_imponibv_2,tm_imponibv_3 = @tm_imponibv_3,tm_imponibv_4 = @tm_imponibv_4,tm_imponibv_5 = @tm_imponibv_5,tm_imponibv_6 = @tm_imponibv_6,tm_imponibv_7 = @tm_imponibv_7,tm_imponibv_8 = @tm_imponibv_8,tm_impostav_1 = @tm_impostav_1,tm_impostav_2 = @tm_impostav_2,tm_impostav_3 = @tm_impostav_3,tm_impostav_4 = @tm_impostav_4,tm_impostav_5 = @tm_impostav_5,tm_impostav_6 = @tm_impostav_6,tm_impostav_7 = @tm_impostav_7,tm_impostav_8 = @tm_impostav_8,tm_totdocv = @tm_totdocv,tm_note = @tm_note,tm_datregef = @tm_datregef,tm_numregef = @tm_numregef,tm_datregin = @tm_datregin,tm_numrgin = @tm_numrgin,tm_causale = @tm_causale,tm_totlordo = @tm_totlordo,tm_totmerce = @tm_totmerce,tm_totlordov = @tm_totlordov,tm_totmercev = @tm_totmercev,tm_codcena = @tm_codcena,tm_codaspe = @tm_codaspe,tm_abi = @tm_abi,tm_cab = @tm_cab,tm_pesonetto = @tm_pesonetto,tm_datpar = @tm_datpar,tm_annfat = @tm_annfat,tm_tiporkfat = @tm_tiporkfat,tm_commeca = @tm_commeca,tm_subcommeca = @tm_subcommeca,tm_datsca_1 = @tm_datsca_1,tm_datsca_2 = @tm_datsca_2,tm_datsca_3 = @tm_datsca_3,tm_datsca_4 = @tm_datsca_4,tm_datsca_5 = @tm_datsca_5,tm_impsca_1 = @tm_impsca_1,tm_impsca_2 = @tm_impsca_2,tm_impsca_3 = @tm_impsca_3,tm_impsca_4 = @tm_impsca_4,tm_impsca_5 = @tm_impsca_5,tm_vistato = @tm_vistato,tm_datregom = @tm_datregom,tm_numregom = @tm_numregom,tm_magimp = @tm_magimp,tm_banc1 = @tm_banc1,tm_banc2 = @tm_banc2,tm_flevas = @tm_flevas,tm_causcap = @tm_causcap,tm_ultagg = @tm_ultagg,tm_vettor2 = @tm_vettor2,tm_bolliv = @tm_bolliv,tm_speincv = @tm_speincv,tm_pagatov = @tm_pagatov,tm_abbuonov = @tm_abbuonov,tm_totomagv = @tm_totomagv,tm_impscav_1 = @tm_impscav_1,tm_impscav_2 = @tm_impscav_2,tm_impscav_3 = @tm_impscav_3,tm_impscav_4 = @tm_impscav_4,tm_impscav_5 = @tm_impscav_5,tm_andescr1 = @tm_andescr1,tm_andescr2 = @tm_andescr2,tm_anindir = @tm_anindir,tm_ancap = @tm_ancap,tm_ancitta = @tm_ancitta,tm_anprov = @tm_anprov,tm_ancodfis = @tm_ancodfis,tm_fattsep = @tm_fattsep,tm_totriemrf = @tm_totriemrf,tm_totriemrfv = @tm_totriemrfv,tm_salriemrf = @tm_salriemrf,tm_totacceva = @tm_totacceva,tm_totaccevav = @tm_totaccevav,tm_salacceva = @tm_salacceva,tm_dtcomiva = @tm_dtcomiva,tm_ccambiati = @tm_ccambiati,tm_speimb = @tm_speimb,tm_speimbv = @tm_speimbv,tm_diffda = @tm_diffda,tm_diffiva = @tm_diffiva,tm_cosdog = @tm_cosdog,tm_costrasp = @tm_costrasp,tm_cosvar1 = @tm_cosvar1,tm_cosvar2 = @tm_cosvar2,tm_cosvar3 = @tm_cosvar3,tm_tippaga_1 = @tm_tippaga_1,tm_tippaga_2 = @tm_tippaga_2,tm_tippaga_3 = @tm_tippaga_3,tm_tippaga_4 = @tm_tippaga_4,tm_tippaga_5 = @tm_tippaga_5,tm_codbanc = @tm_codbanc,tm_opnome = @tm_opnome,tm_tippaga_6 = @tm_tippaga_6,tm_tippaga_7 = @tm_tippaga_7,tm_tippaga_8 = @tm_tippaga_8,tm_impscav_6 = @tm_impscav_6,tm_impscav_7 = @tm_impscav_7,tm_impscav_8 = @tm_impscav_8,tm_datsca_6 = @tm_datsca_6,tm_datsca_7 = @tm_datsca_7,tm_datsca_8 = @tm_datsca_8,tm_impsca_6 = @tm_impsca_6,tm_impsca_7 = @tm_impsca_7,tm_impsca_8 = @tm_impsca_8,tm_autpag = @tm_autpag,tm_annotco = @tm_annotco,tm_codstag = @tm_codstag,tm_codcfam = @tm_codcfam,tm_idpick = @tm_idpick,tm_codchia = @tm_codchia,tm_numcontr = @tm_numcontr,tm_rinnid = @tm_rinnid,tm_codattc = @tm_codattc,tm_contfatt = @tm_contfatt WHERE codditt = @codditt AND tm_tipork = @tm_tipork AND tm_anno = @tm_anno AND tm_serie = @tm_serie AND tm_numdoc = @tm_numdoc";
            return r;
        }

        /// <summary>
        /// Returns what TnetSql.ExecuteNonQuery returns for the update; a key that matches no row
        /// causes no exception here.
        /// </summary>
        public Int32 Update() {
            return TnetSql.ExecuteNonQuery(GetUpdateCommand());
        }

        /// <summary>
        /// Builds the DELETE for this record's key only. It adds its own five parameters instead of
        /// calling AddParameters and skips Verifica, so overlong non-key values never block a
        /// delete.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetDeleteCommand() {
            System.Data.SqlClient.SqlCommand r = new System.Data.SqlClient.SqlCommand();
            System.Data.SqlClient.SqlParameter p120;
            // A null key field becomes DBNull. Under SQL Server's default ANSI_NULLS setting,
            // codditt = NULL matches no row, so a record with a missing key part deletes nothing.
            if ((this._codditt == null)) {
                p120 = new System.Data.SqlClient.SqlParameter("@codditt", System.DBNull.Value);
            }
            else {
                p120 = new System.Data.SqlClient.SqlParameter("@codditt", this._codditt);
            }
            // Setting SqlDbType after construction gives the parameter the column's type whether
            // the value came from the field or was DBNull.
            p120.SqlDbType = System.Data.SqlDbType.VarChar;
            r.Parameters.Add(p120);
            System.Data.SqlClient.SqlParameter p121;
            if ((this._tm_tipork == null)) {
                p121 = new System.Data.SqlClient.SqlParameter("@tm_tipork", System.DBNull.Value);
            }
            else {
                p121 = new System.Data.SqlClient.SqlParameter("@tm_tipork", this._tm_tipork);
            }
            p121.SqlDbType = System.Data.SqlDbType.VarChar;
            r.Parameters.Add(p121);
            System.Data.SqlClient.SqlParameter p122;
            // The year and number are nullable value types, so HasValue, not a null check, decides
            // between DBNull and the value. The year goes out as SmallInt and the number as Int.
            if (!(this._tm_anno.HasValue)) {
                p122 = new System.Data.SqlClient.SqlParameter("@tm_anno", System.DBNull.Value);
            }
            else {
                p122 = new System.Data.SqlClient.SqlParameter("@tm_anno", this._tm_anno);
            }
            p122.SqlDbType = System.Data.SqlDbType.SmallInt;
            r.Parameters.Add(p122);
            System.Data.SqlClient.SqlParameter p123;
            if ((this._tm_serie == null)) {
                p123 = new System.Data.SqlClient.SqlParameter("@tm_serie", System.DBNull.Value);
            }
            else {
                p123 = new System.Data.SqlClient.SqlParameter("@tm_serie", this._tm_serie);
            }
            p123.SqlDbType = System.Data.SqlDbType.VarChar;
            r.Parameters.Add(p123);
            System.Data.SqlClient.SqlParameter p124;
            if (!(this._tm_numdoc.HasValue)) {
                p124 = new System.Data.SqlClient.SqlParameter("@tm_numdoc", System.DBNull.Value);
            }
            else {
                p124 = new System.Data.SqlClient.SqlParameter("@tm_numdoc", this._tm_numdoc);
            }
            p124.SqlDbType = System.Data.SqlDbType.Int;
            r.Parameters.Add(p124);
            // Uses the same key predicate as the update's WHERE clause, so for the same field
            // values, delete and update target the same row.
            r.CommandText = "DELETE testmag WHERE codditt = @codditt AND tm_tipork = @tm_tipork AND tm_anno = @tm_anno AND tm_serie = @tm_serie AND tm_numdoc = @tm_numdoc";
            return r;
        }

        /// <summary>
        /// Executes the delete and returns TnetSql.ExecuteNonQuery's result; no length checks run
        /// first.
        /// </summary>
        public Int32 Delete() {
            return TnetSql.ExecuteNonQuery(GetDeleteCommand());
        }

        /// <summary>
        /// Chooses insert when IsNew is true and update otherwise. The Int32 from either call is
        /// discarded, so a caller that needs the count of written rows must call Insert or Update
        /// directly.
        /// </summary>
        public void Save() {
            if (this.IsNew) {
                this.Insert();
            }
            else {
                this.Update();
            }
        }

        /// <summary>
        /// Makes the same choice as Save but returns the command unexecuted, for the caller to run
        /// itself. Verifica still runs inside the chosen builder, so this call can throw.
        /// </summary>
        public System.Data.SqlClient.SqlCommand GetSaveCommand() {
            if (this.IsNew) {
                return this.GetInsertCommand();
            }
            else {
                return this.GetUpdateCommand();
            }
        }
    }
}
