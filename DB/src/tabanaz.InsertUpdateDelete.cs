/*
 * Maps one tabanaz row, keyed by codditt, to parameterised SQL Server INSERT, UPDATE and DELETE
 * commands, and runs them through TnetSql.ExecuteNonQuery. Insert and update share the same path:
 * Verifica checks string lengths first, AddParameters binds the field values, and then the SQL
 * text is set. Delete binds only codditt and skips the length check. Save and GetSaveCommand read
 * the inherited IsNew flag to choose between the insert and update paths. Each Get...Command
 * method only builds a command, and each matching verb method builds it and runs it at once.
 */
namespace DB
{
    using System;
    using System.Data;
    using System.Data.SqlClient;
    using Utility;

    /// <summary>
    ///     This object represents the properties and methods of a row in the tabanaz table.
    /// </summary>
    public partial class tabanaz : EntityGeneric
    {
#region Enhanced Methods

        /// <summary>
        ///     Builds a command to insert an entity into the tabanaz table.
        /// </summary>
        /// <returns>
        ///     Returns a SqlCommand that inserts an entity into the tabanaz table.
        /// </returns>
        public SqlCommand GetInsertCommand()
        {
            // This must run before anything is built, so an overlong text field throws here and no
            // command object is ever created or returned. Example: a tb_azprov of "ABC" (3
            // characters, limit 2) throws at this step. Columns that Verifica does not check reach
            // the database unchecked, and any length error on them comes from SQL Server during
            // execution.
            this.Verifica();

            // The command gets no connection, transaction or timeout here. Whoever executes it
            // must supply these, which TnetSql.ExecuteNonQuery does for Insert.
            var cmd = new SqlCommand();

            // The update path calls the same helper, so both statements see one shared set of
            // parameter names. Every @name in the INSERT text below must exist on cmd before
            // execution, or SQL Server rejects the statement for an undeclared variable. A column
            // added to the SQL without a matching parameter breaks both insert and update.
            this.AddParameters(cmd);

            // Each column is paired by position with the @parameter of the same name in VALUES,
            // and codditt is written like any other column. Adding or removing a column means
            // editing both lists in the same order and keeping AddParameters in step. Because the
            // values are bound as parameters and never concatenated into the text, field contents
            // cannot change the statement's structure.
            cmd.CommandText =
                @"INSERT INTO tabanaz(codditt, tb_codanaz, tb_azrags1, tb_azrags2, tb_azindir, tb_azcap, tb_azcitta, tb_azprov, tb_azcodf, tb_azpiva, tb_mascli_1, tb_mascli_2, tb_mascli_3, tb_mascli_4, tb_mascli_5, tb_mascli_6, tb_mascli_7, tb_mascli_8, tb_mascli_9, tb_mascli_10, tb_masfor_1, tb_masfor_2, tb_masfor_3, tb_masfor_4, tb_masfor_5, tb_masfor_6, tb_masfor_7, tb_masfor_8, tb_masfor_9, tb_masfor_10, tb_mesech, tb_crediva, tb_uffiva, tb_escomp, tb_codatt, tb_mentri, tb_dtulliq, tb_plafond, tb_ventil, tb_aztmacq_1, tb_aztmacq_2, tb_aztmacq_3, tb_aztmacq_4, tb_aztmacq_5, tb_aztmacq_6, tb_aztmacq_7, tb_aztmacq_8, tb_aztmacq_9, tb_dtullg, tb_rgullg, tb_riullg, tb_prdalg, tb_pravlg, tb_dtulel, tb_rgulel, tb_dtulgm, tb_riulgm, tb_prcagm, tb_prscgm, tb_dtulap, tb_dtulst, tb_dtatsw, tb_oratsw, tb_dtavsw, tb_oravsw, tb_dtulrv, tb_dtulsv, tb_recuiva, tb_ac12iva, tb_dtulrci, tb_dtulrcv, tb_rgulrci, tb_rgulrcv, tb_dtulaca, tb_datnasc, tb_locnasc, tb_pronasc, tb_sesso, tb_perfis, tb_natura, tb_descatt, tb_subcdat, tb_dtulppj, tb_dtulmrp, tb_plafond2, tb_plafond3, tb_dtulplaf, tb_dtulplaf2, tb_dtulplaf3, tb_codattx, tb_multatt, tb_regautotr, tb_crivacomp, tb_crivacut, tb_crivacompa, tb_crivacuta, tb_intraper, tb_intraperacq, tb_azcodpcon, tb_azcodanag, tb_azgestscad, tb_azcodstud, tb_azcodgrua, tb_azstato, tb_azpersfg, tb_azprofes, tb_azcondom, tb_azcodcomu, tb_uldestcorr, tb_uldestsedel, tb_uldestdomf, tb_uldestresan, tb_azsiglaric, tb_azcognome, tb_aznome, tb_azcodcomn, tb_aznazion1, tb_aznazion2, tb_aztelef, tb_azfaxtlx, tb_azemail, tb_azwebsite, tb_azusaem, tb_azopnome, tb_azwebuid, tb_azwebpwd, tb_azstanasc, tb_azcodfisest, tb_azcell, tb_aztitolo, tb_azultagg, tb_azcoddpr, tb_azsolo740, tb_azstatofed, tb_pgullg, tb_azdoppes, tb_escompp, tb_dtullgp, tb_rgullgp, tb_riullgp, tb_prdalgp, tb_pravlgp, tb_pgullgp, tb_azsoggresi, tb_azomocodice, tb_azestcodiso, tb_azestpariva, tb_azcodrtac, tb_aznrtipo, tb_aznranid, tb_aznranrf, tb_codstatos, tb_azesconc, tb_datascad, tb_siglasoc, tb_azcodabi, tb_azcodcab, tb_azrifriba, tb_azcodcc, tb_azcodcaf, tb_azdichuni, tb_flriccf, tb_capdelco, tb_capsotco, tb_capverco, tb_capvalaz, tb_capnumaz, tb_dtulvcs, tb_dtulvat, tb_dtulvng, tb_dtulliqtri, tb_dtulcalamm, tb_dtulcontce, tb_dtulregce, tb_pgulregce) VALUES (@codditt, @tb_codanaz, @tb_azrags1, @tb_azrags2, @tb_azindir, @tb_azcap, @tb_azcitta, @tb_azprov, @tb_azcodf, @tb_azpiva, @tb_mascli_1, @tb_mascli_2, @tb_mascli_3, @tb_mascli_4, @tb_mascli_5, @tb_mascli_6, @tb_mascli_7, @tb_mascli_8, @tb_mascli_9, @tb_mascli_10, @tb_masfor_1, @tb_masfor_2, @tb_masfor_3, @tb_masfor_4, @tb_masfor_5, @tb_masfor_6, @tb_masfor_7, @tb_masfor_8, @tb_masfor_9, @tb_masfor_10, @tb_mesech, @tb_crediva, @tb_uffiva, @tb_escomp, @tb_codatt, @tb_mentri, @tb_dtulliq, @tb_plafond, @tb_ventil, @tb_aztmacq_1, @tb_aztmacq_2, @tb_aztmacq_3, @tb_aztmacq_4, @tb_aztmacq_5, @tb_aztmacq_6, @tb_aztmacq_7, @tb_aztmacq_8, @tb_aztmacq_9, @tb_dtullg, @tb_rgullg, @tb_riullg, @tb_prdalg, @tb_pravlg, @tb_dtulel, @tb_rgulel, @tb_dtulgm, @tb_riulgm, @tb_prcagm, @tb_prscgm, @tb_dtulap, @tb_dtulst, @tb_dtatsw, @tb_oratsw, @tb_dtavsw, @tb_oravsw, @tb_dtulrv, @tb_dtulsv, @tb_recuiva, @tb_ac12iva, @tb_dtulrci, @tb_dtulrcv, @tb_rgulrci, @tb_rgulrcv, @tb_dtulaca, @tb_datnasc, @tb_locnasc, @tb_pronasc, @tb_sesso, @tb_perfis, @tb_natura, @tb_descatt, @tb_subcdat, @tb_dtulppj, @tb_dtulmrp, @tb_plafond2, @tb_plafond3, @tb_dtulplaf, @tb_dtulplaf2, @tb_dtulplaf3, @tb_codattx, @tb_multatt, @tb_regautotr, @tb_crivacomp, @tb_crivacut, @tb_crivacompa, @tb_crivacuta, @tb_intraper, @tb_intraperacq, @tb_azcodpcon, @tb_azcodanag, @tb_azgestscad, @tb_azcodstud, @tb_azcodgrua, @tb_azstato, @tb_azpersfg, @tb_azprofes, @tb_azcondom, @tb_azcodcomu, @tb_uldestcorr, @tb_uldestsedel, @tb_uldestdomf, @tb_uldestresan, @tb_azsiglaric, @tb_azcognome, @tb_aznome, @tb_azcodcomn, @tb_aznazion1, @tb_aznazion2, @tb_aztelef, @tb_azfaxtlx, @tb_azemail, @tb_azwebsite, @tb_azusaem, @tb_azopnome, @tb_azwebuid, @tb_azwebpwd, @tb_azstanasc, @tb_azcodfisest, @tb_azcell, @tb_aztitolo, @tb_azultagg, @tb_azcoddpr, @tb_azsolo740, @tb_azstatofed, @tb_pgullg, @tb_azdoppes, @tb_escompp, @tb_dtullgp, @tb_rgullgp, @tb_riullgp, @tb_prdalgp, @tb_pravlgp, @tb_pgullgp, @tb_azsoggresi, @tb_azomocodice, @tb_azestcodiso, @tb_azestpariva, @tb_azcodrtac, @tb_aznrtipo, @tb_aznranid, @tb_aznranrf, @tb_codstatos, @tb_azesconc, @tb_datascad, @tb_siglasoc, @tb_azcodabi, @tb_azcodcab, @tb_azrifriba, @tb_azcodcc, @tb_azcodcaf, @tb_azdichuni, @tb_flriccf, @tb_capdelco, @tb_capsotco, @tb_capverco, @tb_capvalaz, @tb_capnumaz, @tb_dtulvcs, @tb_dtulvat, @tb_dtulvng, @tb_dtulliqtri, @tb_dtulcalamm, @tb_dtulcontce, @tb_dtulregce, @tb_pgulregce)";

            // The command is returned unexecuted. A caller of GetInsertCommand, for example
            // through GetSaveCommand, decides when and on which connection it runs.
            return cmd;
        }

        /// <summary>
        ///     Builds and executes an insert command to insert an entity into the tabanaz table.
        /// </summary>
        /// <returns>
        ///     An integer indicating the number of rows inserted into this table (should be 1 upon success).
        /// </returns>
        public int Insert()
        {
            // The affected-row count from ExecuteNonQuery is passed straight through. A successful
            // single-row insert gives 1. A duplicate key or other database error surfaces as an
            // exception from the execution call rather than as a return value, and a Verifica
            // failure throws before anything is executed.
            return TnetSql.ExecuteNonQuery(this.GetInsertCommand());
        }

        /// <summary>
        ///     Builds a command used to modify an entity in the tabanaz table.
        /// </summary>
        /// <returns>
        ///     Returns a SqlCommand that modifies an entity in the tabanaz table.
        /// </returns>
        public SqlCommand GetUpdateCommand()
        {
            // Same pre-check as the insert path. An overlong checked field throws before any SQL
            // is built, so a rejected update never reaches the database.
            this.Verifica();

            // As with insert, no connection is attached here. Update relies on
            // TnetSql.ExecuteNonQuery to run the command.
            var cmd = new SqlCommand();

            // The shared helper also supplies @codditt. The UPDATE does not assign that parameter
            // to any column, but it is needed for the WHERE clause below.
            this.AddParameters(cmd);

            // Every listed column is overwritten with the object's current value, not just the
            // fields that changed, so a stale object silently restores old values over newer ones.
            // codditt appears only in WHERE and is never changed by this statement, so renaming a
            // key is impossible through this method. The SET list must stay aligned with the
            // INSERT column list and with AddParameters.
            cmd.CommandText =
                "UPDATE tabanaz SET" +
                " tb_codanaz = @tb_codanaz," +
                " tb_azrags1 = @tb_azrags1," +
                " tb_azrags2 = @tb_azrags2," +
                " tb_azindir = @tb_azindir," +
                " tb_azcap = @tb_azcap," +
                " tb_azcitta = @tb_azcitta," +
                " tb_azprov = @tb_azprov," +
                " tb_azcodf = @tb_azcodf," +
                " tb_azpiva = @tb_azpiva," +
                " tb_mascli_1 = @tb_mascli_1," +
                " tb_mascli_2 = @tb_mascli_2," +
                " tb_mascli_3 = @tb_mascli_3," +
                " tb_mascli_4 = @tb_mascli_4," +
                " tb_mascli_5 = @tb_mascli_5," +
                " tb_mascli_6 = @tb_mascli_6," +
                " tb_mascli_7 = @tb_mascli_7," +
                " tb_mascli_8 = @tb_mascli_8," +
                " tb_mascli_9 = @tb_mascli_9," +
                " tb_mascli_10 = @tb_mascli_10," +
                " tb_masfor_1 = @tb_masfor_1," +
                " tb_masfor_2 = @tb_masfor_2," +
                " tb_masfor_3 = @tb_masfor_3," +
                " tb_masfor_4 = @tb_masfor_4," +
                " tb_masfor_5 = @tb_masfor_5," +
                " tb_masfor_6 = @tb_masfor_6," +
                " tb_masfor_7 = @tb_masfor_7," +
                " tb_masfor_8 = @tb_masfor_8," +
                " tb_masfor_9 = @tb_masfor_9," +
                " tb_masfor_10 = @tb_masfor_10," +
                " tb_mesech = @tb_mesech," +
                " tb_crediva = @tb_crediva," +
                " tb_uffiva = @tb_uffiva," +
                " tb_escomp = @tb_escomp," +
                " tb_codatt = @tb_codatt," +
                " tb_mentri = @tb_mentri," +
                " tb_dtulliq = @tb_dtulliq," +
                " tb_plafond = @tb_plafond," +
                " tb_ventil = @tb_ventil," +
                " tb_aztmacq_1 = @tb_aztmacq_1," +
                " tb_aztmacq_2 = @tb_aztmacq_2," +
                " tb_aztmacq_3 = @tb_aztmacq_3," +
                " tb_aztmacq_4 = @tb_aztmacq_4," +
                " tb_aztmacq_5 = @tb_aztmacq_5," +
                " tb_aztmacq_6 = @tb_aztmacq_6," +
                " tb_aztmacq_7 = @tb_aztmacq_7," +
                " tb_aztmacq_8 = @tb_aztmacq_8," +
                " tb_aztmacq_9 = @tb_aztmacq_9," +
                " tb_dtullg = @tb_dtullg," +
                " tb_rgullg = @tb_rgullg," +
                " tb_riullg = @tb_riullg," +
                " tb_prdalg = @tb_prdalg," +
                " tb_pravlg = @tb_pravlg," +
                " tb_dtulel = @tb_dtulel," +
                " tb_rgulel = @tb_rgulel," +
                " tb_dtulgm = @tb_dtulgm," +
                " tb_riulgm = @tb_riulgm," +
                " tb_prcagm = @tb_prcagm," +
                " tb_prscgm = @tb_prscgm," +
                " tb_dtulap = @tb_dtulap," +
                " tb_dtulst = @tb_dtulst," +
                " tb_dtatsw = @tb_dtatsw," +
                " tb_oratsw = @tb_oratsw," +
                " tb_dtavsw = @tb_dtavsw," +
                " tb_oravsw = @tb_oravsw," +
                " tb_dtulrv = @tb_dtulrv," +
                " tb_dtulsv = @tb_dtulsv," +
                " tb_recuiva = @tb_recuiva," +
                " tb_ac12iva = @tb_ac12iva," +
                " tb_dtulrci = @tb_dtulrci," +
                " tb_dtulrcv = @tb_dtulrcv," +
                " tb_rgulrci = @tb_rgulrci," +
                " tb_rgulrcv = @tb_rgulrcv," +
                " tb_dtulaca = @tb_dtulaca," +
                " tb_datnasc = @tb_datnasc," +
                " tb_locnasc = @tb_locnasc," +
                " tb_pronasc = @tb_pronasc," +
                " tb_sesso = @tb_sesso," +
                " tb_perfis = @tb_perfis," +
                " tb_natura = @tb_natura," +
                " tb_descatt = @tb_descatt," +
                " tb_subcdat = @tb_subcdat," +
                " tb_dtulppj = @tb_dtulppj," +
                " tb_dtulmrp = @tb_dtulmrp," +
                " tb_plafond2 = @tb_plafond2," +
                " tb_plafond3 = @tb_plafond3," +
                " tb_dtulplaf = @tb_dtulplaf," +
                " tb_dtulplaf2 = @tb_dtulplaf2," +
                " tb_dtulplaf3 = @tb_dtulplaf3," +
                " tb_codattx = @tb_codattx," +
                " tb_multatt = @tb_multatt," +
                " tb_regautotr = @tb_regautotr," +
                " tb_crivacomp = @tb_crivacomp," +
                " tb_crivacut = @tb_crivacut," +
                " tb_crivacompa = @tb_crivacompa," +
                " tb_crivacuta = @tb_crivacuta," +
                " tb_intraper = @tb_intraper," +
                " tb_intraperacq = @tb_intraperacq," +
                " tb_azcodpcon = @tb_azcodpcon," +
                " tb_azcodanag = @tb_azcodanag," +
                " tb_azgestscad = @tb_azgestscad," +
                " tb_azcodstud = @tb_azcodstud," +
                " tb_azcodgrua = @tb_azcodgrua," +
                " tb_azstato = @tb_azstato," +
                " tb_azpersfg = @tb_azpersfg," +
                " tb_azprofes = @tb_azprofes," +
                " tb_azcondom = @tb_azcondom," +
                " tb_azcodcomu = @tb_azcodcomu," +
                " tb_uldestcorr = @tb_uldestcorr," +
                " tb_uldestsedel = @tb_uldestsedel," +
                " tb_uldestdomf = @tb_uldestdomf," +
                " tb_uldestresan = @tb_uldestresan," +
                " tb_azsiglaric = @tb_azsiglaric," +
                " tb_azcognome = @tb_azcognome," +
                " tb_aznome = @tb_aznome," +
                " tb_azcodcomn = @tb_azcodcomn," +
                " tb_aznazion1 = @tb_aznazion1," +
                " tb_aznazion2 = @tb_aznazion2," +
                " tb_aztelef = @tb_aztelef," +
                " tb_azfaxtlx = @tb_azfaxtlx," +
                " tb_azemail = @tb_azemail," +
                " tb_azwebsite = @tb_azwebsite," +
                " tb_azusaem = @tb_azusaem," +
                " tb_azopnome = @tb_azopnome," +
                " tb_azwebuid = @tb_azwebuid," +
                " tb_azwebpwd = @tb_azwebpwd," +
                " tb_azstanasc = @tb_azstanasc," +
                " tb_azcodfisest = @tb_azcodfisest," +
                " tb_azcell = @tb_azcell," +
                " tb_aztitolo = @tb_aztitolo," +
                " tb_azultagg = @tb_azultagg," +
                " tb_azcoddpr = @tb_azcoddpr," +
                " tb_azsolo740 = @tb_azsolo740," +
                " tb_azstatofed = @tb_azstatofed," +
                " tb_pgullg = @tb_pgullg," +
                " tb_azdoppes = @tb_azdoppes," +
                " tb_escompp = @tb_escompp," +
                " tb_dtullgp = @tb_dtullgp," +
                " tb_rgullgp = @tb_rgullgp," +
                " tb_riullgp = @tb_riullgp," +
                " tb_prdalgp = @tb_prdalgp," +
                " tb_pravlgp = @tb_pravlgp," +
                " tb_pgullgp = @tb_pgullgp," +
                " tb_azsoggresi = @tb_azsoggresi," +
                " tb_azomocodice = @tb_azomocodice," +
                " tb_azestcodiso = @tb_azestcodiso," +
                " tb_azestpariva = @tb_azestpariva," +
                " tb_azcodrtac = @tb_azcodrtac," +
                " tb_aznrtipo = @tb_aznrtipo," +
                " tb_aznranid = @tb_aznranid," +
                " tb_aznranrf = @tb_aznranrf," +
                " tb_codstatos = @tb_codstatos," +
                " tb_azesconc = @tb_azesconc," +
                " tb_datascad = @tb_datascad," +
                " tb_siglasoc = @tb_siglasoc," +
                " tb_azcodabi = @tb_azcodabi," +
                " tb_azcodcab = @tb_azcodcab," +
                " tb_azrifriba = @tb_azrifriba," +
                " tb_azcodcc = @tb_azcodcc," +
                " tb_azcodcaf = @tb_azcodcaf," +
                " tb_azdichuni = @tb_azdichuni," +
                " tb_flriccf = @tb_flriccf," +
                " tb_capdelco = @tb_capdelco," +
                " tb_capsotco = @tb_capsotco," +
                " tb_capverco = @tb_capverco," +
                " tb_capvalaz = @tb_capvalaz," +
                " tb_capnumaz = @tb_capnumaz," +
                " tb_dtulvcs = @tb_dtulvcs," +
                " tb_dtulvat = @tb_dtulvat," +
                " tb_dtulvng = @tb_dtulvng," +
                " tb_dtulliqtri = @tb_dtulliqtri," +
                " tb_dtulcalamm = @tb_dtulcalamm," +
                " tb_dtulcontce = @tb_dtulcontce," +
                " tb_dtulregce = @tb_dtulregce," +
                " tb_pgulregce = @tb_pgulregce" +
                " WHERE codditt = @codditt";

            // The SQL text filters on codditt only. If no row has that key, the statement succeeds
            // and affects 0 rows rather than throwing.
            return cmd;
        }

        /// <summary>
        ///     Builds and executes an Update SqlCommand that modifies a row in the tabanaz table.
        /// </summary>
        /// <returns>
        ///     An integer indicating the number of rows affected by this method call (should be 1 upon success).
        /// </returns>
        public int Update()
        {
            // A return of 1 means the row keyed by codditt was found and rewritten. A return of 0
            // means no row matched, for example when the key was never inserted or _codditt is
            // null. Under SQL Server's default NULL handling, codditt = NULL matches nothing.
            return TnetSql.ExecuteNonQuery(this.GetUpdateCommand());
        }

        /// <summary>
        ///     Builds a delete command to delete an entity from the database.
        /// </summary>
        /// <returns>
        ///     Returns a SqlCommand that deletes an entity from the database.
        /// </returns>
        public SqlCommand GetDeleteCommand()
        {
            // Delete builds its own single parameter and does not use AddParameters or Verifica.
            // An object holding an overlong text field can therefore still be deleted.
            var cmd = new SqlCommand();

            // The parameter is declared without a value here and assigned in the null check that
            // follows.
            SqlParameter parameter;
            // A null key is bound as DBNull.Value, which SQL Server reads as NULL. A null
            // reference cannot be passed as the value, since a parameter with a null Value is
            // treated as unset. Because codditt = NULL is never true under default ANSI NULL
            // rules, a null key makes the delete affect 0 rows instead of failing. An empty string
            // is bound as is and matches only a row whose codditt is empty.
            if (this._codditt != null)
                parameter = new SqlParameter("@codditt", this._codditt);
            else
                parameter = new SqlParameter("@codditt", System.DBNull.Value);
            // Setting the type after construction replaces the NVarChar type that SqlParameter
            // infers from a .NET string. The key is then sent as non-Unicode varchar, which
            // matches a varchar codditt column without forcing a conversion during comparison.
            parameter.SqlDbType = SqlDbType.VarChar;
            // This is the only parameter the DELETE text refers to.
            cmd.Parameters.Add(parameter);

            // The statement uses the short DELETE form without FROM, which SQL Server accepts. The
            // filter is on codditt alone, so every row sharing that value is removed. The count
            // returned by Delete shows how many rows that was.
            cmd.CommandText = "DELETE tabanaz WHERE codditt = @codditt";

            // Like the other builders, the command is returned without a connection. Only Delete
            // executes it directly.
            return cmd;
        }

        /// <summary>
        ///     Builds and executes an SQL delete command to delete an entity from the database.
        /// </summary>
        /// <returns>
        ///     An integer indicating the number of rows affected by this method.
        /// </returns>
        public int Delete()
        {
            // The row count is not checked here. A result of 0, meaning nothing matched, is
            // returned to the caller as is and is not raised as an error.
            return TnetSql.ExecuteNonQuery(this.GetDeleteCommand());
        }

        /// <summary>
        ///     Saves the current state of this object to the database.
        /// </summary>
        public void Save()
        {
            // IsNew comes from EntityGeneric and is the only thing that decides insert or update.
            // Save does not itself change IsNew after a successful insert, and it discards the row
            // count that Insert or Update returns. A caller that needs to know whether an update
            // actually matched a row should call Update directly and check its result.
            if (this.IsNew)
                this.Insert();
            else
                this.Update();
        }

        /// <summary>
        ///     Builds the SQL save command (insert or update) for this object.
        /// </summary>
        /// <returns>
        ///     A SqlCommand to save the object.
        /// </returns>
        public SqlCommand GetSaveCommand()
        {
            // This uses the same IsNew decision as Save but builds the command without executing
            // it. A caller can then run it on its own connection or transaction, or alongside
            // other commands. The Verifica check still runs during building, so an overlong field
            // throws here even though nothing is executed.
            if (this.IsNew)
                return this.GetInsertCommand();
            else
                return this.GetUpdateCommand();
        }

#endregion

#region Verify Methods

        /// <summary>
        ///     Verifies that the text fields do not exceed the column lengths of the tabanaz table.
        /// </summary>
        private void Verifica()
        {
            // Each check skips null and empty strings, so missing values always pass. A value
            // fails only when its length is strictly greater than the limit. For example, a
            // 12-character codditt passes and a 13-character one throws. The checks run top to
            // bottom and the first failure throws a plain System.Exception whose message names the
            // field and the limit, so at most one problem is reported per call. The limits are
            // kept here by hand and must match the table's column sizes.
            if ((!(string.IsNullOrEmpty(this._codditt))) && this._codditt.Length > 12) throw new System.Exception("Campo codditt: la lunghezza eccede i 12 caratteri consentiti");
            // tb_azrags1 and tb_azrags2 are checked separately, each against its own limit of 50.
            // Two fields each holding 50 characters both pass.
            if ((!(string.IsNullOrEmpty(this._tb_azrags1))) && this._tb_azrags1.Length > 50) throw new System.Exception("Campo tb_azrags1: la lunghezza eccede i 50 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azrags2))) && this._tb_azrags2.Length > 50) throw new System.Exception("Campo tb_azrags2: la lunghezza eccede i 50 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azindir))) && this._tb_azindir.Length > 35) throw new System.Exception("Campo tb_azindir: la lunghezza eccede i 35 caratteri consentiti");
            // Length counts .NET characters, not bytes. A 9-character tb_azcap passes here
            // regardless of what the characters are.
            if ((!(string.IsNullOrEmpty(this._tb_azcap))) && this._tb_azcap.Length > 9) throw new System.Exception("Campo tb_azcap: la lunghezza eccede i 9 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azcitta))) && this._tb_azcitta.Length > 50) throw new System.Exception("Campo tb_azcitta: la lunghezza eccede i 50 caratteri consentiti");
            // A two-character limit: "MI" passes, "MIL" throws, and an empty tb_azprov is skipped
            // entirely.
            if ((!(string.IsNullOrEmpty(this._tb_azprov))) && this._tb_azprov.Length > 2) throw new System.Exception("Campo tb_azprov: la lunghezza eccede i 2 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azcodf))) && this._tb_azcodf.Length > 16) throw new System.Exception("Campo tb_azcodf: la lunghezza eccede i 16 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azpiva))) && this._tb_azpiva.Length > 11) throw new System.Exception("Campo tb_azpiva: la lunghezza eccede i 11 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_uffiva))) && this._tb_uffiva.Length > 20) throw new System.Exception("Campo tb_uffiva: la lunghezza eccede i 20 caratteri consentiti");
            // The checks with a limit of 1 allow only a single character or an empty or null
            // value. For tb_mentri, "S" passes and "SI" throws with this field named in the
            // message.
            if ((!(string.IsNullOrEmpty(this._tb_mentri))) && this._tb_mentri.Length > 1) throw new System.Exception("Campo tb_mentri: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_ventil))) && this._tb_ventil.Length > 1) throw new System.Exception("Campo tb_ventil: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_locnasc))) && this._tb_locnasc.Length > 50) throw new System.Exception("Campo tb_locnasc: la lunghezza eccede i 50 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_pronasc))) && this._tb_pronasc.Length > 2) throw new System.Exception("Campo tb_pronasc: la lunghezza eccede i 2 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_sesso))) && this._tb_sesso.Length > 1) throw new System.Exception("Campo tb_sesso: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_perfis))) && this._tb_perfis.Length > 1) throw new System.Exception("Campo tb_perfis: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_descatt))) && this._tb_descatt.Length > 50) throw new System.Exception("Campo tb_descatt: la lunghezza eccede i 50 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_codattx))) && this._tb_codattx.Length > 6) throw new System.Exception("Campo tb_codattx: la lunghezza eccede i 6 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_multatt))) && this._tb_multatt.Length > 1) throw new System.Exception("Campo tb_multatt: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_regautotr))) && this._tb_regautotr.Length > 1) throw new System.Exception("Campo tb_regautotr: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_intraper))) && this._tb_intraper.Length > 1) throw new System.Exception("Campo tb_intraper: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_intraperacq))) && this._tb_intraperacq.Length > 1) throw new System.Exception("Campo tb_intraperacq: la lunghezza eccede i 1 caratteri consentiti");
            // A limit of 12, the same as codditt. Because the checks run in order, a bad
            // tb_azcodpcon is reported only if every field checked above it has already passed.
            if ((!(string.IsNullOrEmpty(this._tb_azcodpcon))) && this._tb_azcodpcon.Length > 12) throw new System.Exception("Campo tb_azcodpcon: la lunghezza eccede i 12 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azgestscad))) && this._tb_azgestscad.Length > 1) throw new System.Exception("Campo tb_azgestscad: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azstato))) && this._tb_azstato.Length > 3) throw new System.Exception("Campo tb_azstato: la lunghezza eccede i 3 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azpersfg))) && this._tb_azpersfg.Length > 1) throw new System.Exception("Campo tb_azpersfg: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azprofes))) && this._tb_azprofes.Length > 1) throw new System.Exception("Campo tb_azprofes: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azcondom))) && this._tb_azcondom.Length > 1) throw new System.Exception("Campo tb_azcondom: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azcodcomu))) && this._tb_azcodcomu.Length > 5) throw new System.Exception("Campo tb_azcodcomu: la lunghezza eccede i 5 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azsiglaric))) && this._tb_azsiglaric.Length > 20) throw new System.Exception("Campo tb_azsiglaric: la lunghezza eccede i 20 caratteri consentiti");
            // tb_azcognome and tb_aznome each allow up to 30 characters, checked independently of
            // each other.
            if ((!(string.IsNullOrEmpty(this._tb_azcognome))) && this._tb_azcognome.Length > 30) throw new System.Exception("Campo tb_azcognome: la lunghezza eccede i 30 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_aznome))) && this._tb_aznome.Length > 30) throw new System.Exception("Campo tb_aznome: la lunghezza eccede i 30 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azcodcomn))) && this._tb_azcodcomn.Length > 5) throw new System.Exception("Campo tb_azcodcomn: la lunghezza eccede i 5 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_aznazion1))) && this._tb_aznazion1.Length > 3) throw new System.Exception("Campo tb_aznazion1: la lunghezza eccede i 3 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_aznazion2))) && this._tb_aznazion2.Length > 3) throw new System.Exception("Campo tb_aznazion2: la lunghezza eccede i 3 caratteri consentiti");
            // The three telephone-style fields, tb_aztelef, tb_azfaxtlx and tb_azcell, share a
            // limit of 18 characters but are checked on separate lines.
            if ((!(string.IsNullOrEmpty(this._tb_aztelef))) && this._tb_aztelef.Length > 18) throw new System.Exception("Campo tb_aztelef: la lunghezza eccede i 18 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azfaxtlx))) && this._tb_azfaxtlx.Length > 18) throw new System.Exception("Campo tb_azfaxtlx: la lunghezza eccede i 18 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azemail))) && this._tb_azemail.Length > 50) throw new System.Exception("Campo tb_azemail: la lunghezza eccede i 50 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azwebsite))) && this._tb_azwebsite.Length > 50) throw new System.Exception("Campo tb_azwebsite: la lunghezza eccede i 50 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azusaem))) && this._tb_azusaem.Length > 1) throw new System.Exception("Campo tb_azusaem: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azopnome))) && this._tb_azopnome.Length > 20) throw new System.Exception("Campo tb_azopnome: la lunghezza eccede i 20 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azwebuid))) && this._tb_azwebuid.Length > 20) throw new System.Exception("Campo tb_azwebuid: la lunghezza eccede i 20 caratteri consentiti");
            // Like every other field, tb_azwebpwd is checked only for length, here against 20
            // characters. Its content is not inspected.
            if ((!(string.IsNullOrEmpty(this._tb_azwebpwd))) && this._tb_azwebpwd.Length > 20) throw new System.Exception("Campo tb_azwebpwd: la lunghezza eccede i 20 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azstanasc))) && this._tb_azstanasc.Length > 3) throw new System.Exception("Campo tb_azstanasc: la lunghezza eccede i 3 caratteri consentiti");
            // tb_azcodfisest allows up to 25 characters, more than tb_azcodf's limit of 16, so the
            // two fields are not interchangeable under these checks.
            if ((!(string.IsNullOrEmpty(this._tb_azcodfisest))) && this._tb_azcodfisest.Length > 25) throw new System.Exception("Campo tb_azcodfisest: la lunghezza eccede i 25 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azcell))) && this._tb_azcell.Length > 18) throw new System.Exception("Campo tb_azcell: la lunghezza eccede i 18 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_aztitolo))) && this._tb_aztitolo.Length > 8) throw new System.Exception("Campo tb_aztitolo: la lunghezza eccede i 8 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azcoddpr))) && this._tb_azcoddpr.Length > 12) throw new System.Exception("Campo tb_azcoddpr: la lunghezza eccede i 12 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azsolo740))) && this._tb_azsolo740.Length > 1) throw new System.Exception("Campo tb_azsolo740: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azstatofed))) && this._tb_azstatofed.Length > 30) throw new System.Exception("Campo tb_azstatofed: la lunghezza eccede i 30 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azdoppes))) && this._tb_azdoppes.Length > 1) throw new System.Exception("Campo tb_azdoppes: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azsoggresi))) && this._tb_azsoggresi.Length > 1) throw new System.Exception("Campo tb_azsoggresi: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azomocodice))) && this._tb_azomocodice.Length > 1) throw new System.Exception("Campo tb_azomocodice: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azestcodiso))) && this._tb_azestcodiso.Length > 3) throw new System.Exception("Campo tb_azestcodiso: la lunghezza eccede i 3 caratteri consentiti");
            // tb_azestpariva allows up to 12 characters, one more than tb_azpiva's limit of 11.
            if ((!(string.IsNullOrEmpty(this._tb_azestpariva))) && this._tb_azestpariva.Length > 12) throw new System.Exception("Campo tb_azestpariva: la lunghezza eccede i 12 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_aznrtipo))) && this._tb_aznrtipo.Length > 1) throw new System.Exception("Campo tb_aznrtipo: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azesconc))) && this._tb_azesconc.Length > 1) throw new System.Exception("Campo tb_azesconc: la lunghezza eccede i 1 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_siglasoc))) && this._tb_siglasoc.Length > 15) throw new System.Exception("Campo tb_siglasoc: la lunghezza eccede i 15 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azrifriba))) && this._tb_azrifriba.Length > 12) throw new System.Exception("Campo tb_azrifriba: la lunghezza eccede i 12 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azcodcc))) && this._tb_azcodcc.Length > 12) throw new System.Exception("Campo tb_azcodcc: la lunghezza eccede i 12 caratteri consentiti");
            if ((!(string.IsNullOrEmpty(this._tb_azdichuni))) && this._tb_azdichuni.Length > 1) throw new System.Exception("Campo tb_azdichuni: la lunghezza eccede i 1 caratteri consentiti");
            // This is the last check. If every listed field passes, Verifica returns normally and
            // the calling Get...Command method goes on to build its command.
            if ((!(string.IsNullOrEmpty(this._tb_flriccf))) && this._tb_flriccf.Length > 1) throw new System.Exception("Campo tb_flriccf: la lunghezza eccede i 1 caratteri consentiti");
        }

#endregion
    }
}
