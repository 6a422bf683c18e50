/*
 * Builds and runs SQL Server scripts that create dynamic base tables and categories and that
 * remove categories together with the rows linked to them. CreaNuovaTabellaBase first checks the
 * header and the field list, then queues the metadata inserts, the CREATE TABLE script from
 * CreaScriptNuovaTabellaBase and the rights rows in one TnetSqlCommandCollection. It hands that
 * collection to TnetSql.ExecuteTransaction in a single call. EliminaCategoria gathers delete
 * commands from the GetCmd* helpers into one collection in the same way. The GetProgressivo*
 * helpers compute the next key as MAX+1 read from the database, and several of them fall back to
 * 1. Names placed inside bracketed identifiers go through QuotaNome.
 */
using System;
using System.Collections.Generic;
using Utility;
using System.Data;
using System.Data.SqlClient;

namespace DB {
    /// <summary>
    /// Classe con logiche di gestione delle tabelle/categorie/partizioni dinamiche
    /// -BASE-
    /// -PROSPETTIVE-
    /// </summary>
    public static partial class EntityDinamica {
        /// <summary>
        /// Formatta la lista CampiTabella e genera il comando
        /// NUOVA TABELLA BASE
        /// </summary>
        /// <param name="recordTestataTabella"></param>
        /// <param name="lstCampiTabella"></param>
        /// <returns></returns>
        public static SqlCommand CreaScriptNuovaTabellaBase(Tabelle recordTestataTabella, List<CampiTabella> lstCampiTabella) {
            // The table name is the TabBase prefix followed by the description, with any "]"
            // doubled. For example, a description "Clienti]X" becomes "Clienti]]X", so it cannot
            // end the bracketed identifier early.
            var nomeTabella = QuotaNome(recordTestataTabella.Descrizione);
            var sCreateTable = " CREATE TABLE [" + ClsStrutture.Prefisso.TabBase + nomeTabella + " ](";
            // Three accumulators are built in step: the column definitions, the primary key
            // constraint, and separate ALTER TABLE statements for defaults that are appended after
            // the CREATE TABLE in the same batch.
            var sCampi = string.Empty;
            var sCampiChiave = string.Empty;
            var sDefaultConstraints = string.Empty;
            foreach (var campoTabella in lstCampiTabella) {
                var nomeCampo = QuotaNome(campoTabella.Nome);
                // Each column is its bracketed name, the type fragment from CostruisciTipo, the
                // autoincrement fragment and the nullability fragment, followed by a comma.
                // CostruisciObbligatorio returns " NOT NULL " whatever its argument, so every
                // generated column is non-nullable.
                sCampi = sCampi + "[" + nomeCampo + "]" + CostruisciTipo(campoTabella.Tipo, campoTabella.Lunghezza) + CostruisciAutoincrement(campoTabella.Autoincrementante) + CostruisciObbligatorio(campoTabella.Obbligatorio) + ",";
                // Fields marked "S" become key columns. The first one opens the clustered PK
                // constraint and each later one appends to it. For example, Id(S) then Anno(S)
                // gives "CONSTRAINT [PK_...] PRIMARY KEY CLUSTERED ([Id] ASC,[Anno] ASC,". A null
                // ChiavePrimaria throws here, and the caller's catch reports the exception.
                if (campoTabella.ChiavePrimaria.Equals("S")) {
                    if (sCampiChiave.Equals(string.Empty)) {
                        sCampiChiave = "CONSTRAINT [PK_" + ClsStrutture.Prefisso.TabBase + nomeTabella + "] PRIMARY KEY CLUSTERED ([" + nomeCampo + "] ASC,";
                    }
                    else {
                        sCampiChiave = sCampiChiave + "[" + nomeCampo + "] ASC,";
                    }
                }
                // Only fields marked exactly "N" that have a non-empty ValDefault get a default
                // constraint. ValidaCampiTabella fills every empty ValDefault beforehand, so after
                // validation each "N" field receives one.
                if (campoTabella.ChiavePrimaria.Equals("N") && campoTabella.ValDefault != null && !campoTabella.ValDefault.Equals(string.Empty)) {
                    var rand = new Random();
                    rand.Next();
                    var tipo = Tipo.GetTipoGenericByLettera(campoTabella.Tipo);
                    // The constraint name is DF_, prefix, table, "_", field and a pseudo-random
                    // integer. Because of that suffix, the name cannot be rebuilt later and has to
                    // be read back from sys.default_constraints, as GetNomeConstraintDefault does.
                    sDefaultConstraints = sDefaultConstraints + " ALTER TABLE [" + ClsStrutture.Prefisso.TabBase + nomeTabella + "] ADD CONSTRAINT [DF_" + ClsStrutture.Prefisso.TabBase + nomeTabella + "_" + nomeCampo + rand.Next() + "]DEFAULT ( " + tipo.GetFormatoParametroByOperatore(campoTabella.ValDefault) + ") FOR [" + nomeCampo + "]";
                }
            }
            // With key columns, the column list keeps its trailing comma so the constraint becomes
            // the last element, and ") ON [PRIMARY] )" closes both the key list and the column
            // list. Without keys, only the trailing comma of the columns is trimmed before
            // closing. For a single key field Id this gives "...([Id]<type> NOT NULL ,CONSTRAINT
            // [PK_...] PRIMARY KEY CLUSTERED ([Id] ASC) ON [PRIMARY] )".
            if (!sCampiChiave.Equals(string.Empty)) {
                sCampiChiave = sCampiChiave.TrimEnd(',');
                sCampiChiave = sCampiChiave + ") ON [PRIMARY] )";
            }
            else {
                sCampi = sCampi.TrimEnd(',') + ")";
            }
            // The default ALTER statements follow the closed CREATE TABLE, so they run only after
            // the table exists within the same batch.
            sCreateTable = sCreateTable + sCampi + sCampiChiave + sDefaultConstraints;
            // The command is returned without a connection or parameters; CreaNuovaTabellaBase
            // queues it with the other commands.
            return new SqlCommand(sCreateTable);
        }
        /// <summary>
        /// Formatta la lista StrutturaProspettive e genera il comando
        /// NUOVA CATEGORIA
        /// </summary>
        /// <param name="NomeTabella"></param>
        /// <param name="lstStrutturaProspettiva"></param>
        /// <param name="bCancellaSeEsiste"></param>
        /// <returns></returns>
        public static SqlCommand CreaScriptNuovaCategoria(string NomeTabella, List<StrutturaProspettive> lstStrutturaProspettiva, bool bCancellaSeEsiste) {
            var sCreateTable = string.Empty;
            // The existence check queries the database while the script is being built, not when
            // it executes. The DROP is prepended only when the caller asks for it and the table is
            // found at that moment.
            if (bCancellaSeEsiste) {
                if (IsTabellaEsistente(ClsStrutture.Prefisso.PCategorie + NomeTabella)) {
                    sCreateTable = "DROP TABLE [" + ClsStrutture.Prefisso.PCategorie + QuotaNome(NomeTabella) + "] ";
                }
            }
            sCreateTable = sCreateTable + " CREATE TABLE [" + ClsStrutture.Prefisso.PCategorie + QuotaNome(NomeTabella) + " ] (";
            var sCampi = string.Empty;
            foreach (var StrutturaProspettiva in lstStrutturaProspettiva) {
                var tipo = Tipo.GetTipoGenericByLettera(StrutturaProspettiva.Tipo);
                // Unlike base tables, every category column carries its DEFAULT inline. An empty
                // ValDefault still reaches the formatter, so callers run ValidaCorpoCategoria or
                // ValidaStrutturaProspettiva first to fill it with a per-type value.
                sCampi = sCampi + " [" + QuotaNome(StrutturaProspettiva.Nome) + "] " + CostruisciTipo(StrutturaProspettiva.Tipo, StrutturaProspettiva.Lunghezza) + CostruisciObbligatorio(StrutturaProspettiva.Obbligatorio) + " DEFAULT ( " + tipo.GetFormatoParametroByOperatore(StrutturaProspettiva.ValDefault) + "),";

            }
            // No primary key constraint is generated for categories, so only the trailing comma is
            // removed before closing the column list. An empty list yields "CREATE TABLE [...]
            // ()".
            sCampi = sCampi.TrimEnd(',');
            sCreateTable = sCreateTable + sCampi + ")";
            return new SqlCommand(sCreateTable);
        }
        /// <summary>
        /// Salva una nuova tabella base e la valorizza a DB
        /// </summary>
        /// <param name="recordTestataTabella"></param>
        /// <param name="lstCampiTabella"></param>
        /// <param name="lstDirittiGruppi"></param>
        /// <param name="lstDirittiDitta"></param>
        /// <param name="errore"></param>
        /// <returns></returns>
        public static bool CreaNuovaTabellaBase(Tabelle recordTestataTabella, List<CampiTabella> lstCampiTabella, List<DirittiGruppi> lstDirittiGruppi, List<DirittiDitta> lstDirittiDitta, out string errore) {
            // errore accumulates messages, and ok turns false on a failure. The rights loops keep
            // going after a failure so that every problem is reported in one message.
            errore = string.Empty;
            var ok = true;
            try {
                // With a null Codice nothing is checked or written, and the method returns true
                // with an empty error.
                if (recordTestataTabella.Codice != null) {
                    // A header with the same code already in the metadata stops the method before
                    // any command is built.
                    var tabBase = Tabelle.GetByPk(recordTestataTabella.Codice);
                    if (tabBase != null) {
                        errore = "Tabella base esistente. ";
                        ok = false;
                    }
                    else {
                        //Tabella non esistente
                        tabBase = recordTestataTabella;
                        // An empty field list is rejected because the generated CREATE TABLE would
                        // have no columns.
                        if (lstCampiTabella.Count > 0) {
                            //tabella con almeno un campo
                            string sRes = ValidaCampiTabella(lstCampiTabella, recordTestataTabella.Codice);
                            if (sRes == "OK.") {
                                try {
                                    // Commands are queued in this order: header insert, field
                                    // inserts, CREATE TABLE, then the rights deletes and inserts.
                                    // Nothing touches the database until ExecuteTransaction.
                                    var scc = new TnetSqlCommandCollection();
                                    var cmdInsertTabellaBase = tabBase.GetInsertCommand();
                                    scc.AddCommand(cmdInsertTabellaBase);
                                    for (int i = 0; i < lstCampiTabella.Count; i++) {
                                        var cmdInsertCampoTabella = lstCampiTabella[i].GetInsertCommand();
                                        scc.AddCommand(cmdInsertCampoTabella);
                                    }
                                    var cmdCreazioneTabB = CreaScriptNuovaTabellaBase(recordTestataTabella, lstCampiTabella);
                                    scc.AddCommand(cmdCreazioneTabB);
                                    //Diritti Gruppi
                                    for (int i = 0; i < lstDirittiGruppi.Count; i++) {
                                        // Rights rows with Codice 0 are stamped with the new table
                                        // code. This lets the uniformity check below reject only
                                        // rows that point explicitly at another code.
                                        if (lstDirittiGruppi[i].Codice == 0) {
                                            lstDirittiGruppi[i].Codice = recordTestataTabella.Codice;
                                        }
                                    }
                                    // Each group right needs an existing group and Tipo "T". A
                                    // failure appends a message and clears ok, but the loop
                                    // continues with the remaining rows.
                                    foreach (var dirittiGruppi in lstDirittiGruppi) {
                                        if (Gruppi_Anagrafe.GetByPk(dirittiGruppi.CodGruppo) == null) {
                                            errore = errore + System.Environment.NewLine + "Gruppo non trovato";
                                            ok = false;
                                        }
                                        else if (dirittiGruppi.Codice != recordTestataTabella.Codice || dirittiGruppi.Tipo != "T") {
                                            errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + System.Environment.NewLine;
                                            ok = false;
                                        }
                                    }
                                    // Group rights are written only if every check so far passed.
                                    // Existing "T" rows for this code are queued for deletion
                                    // before the new rows are inserted, so saving again replaces
                                    // them instead of duplicating them.
                                    if (ok) {
                                        if (recordTestataTabella.Codice != 0) {
                                            var dirGruppiTabB = DirittiGruppi.GetByTipoCodice("T", recordTestataTabella.Codice);
                                            if (dirGruppiTabB != null) {
                                                //elimino diritti tabella base se presenti
                                                foreach (var dirittoGruppo in dirGruppiTabB) {
                                                    scc.AddCommand(dirittoGruppo.GetDeleteCommand());
                                                }
                                            }
                                            //salvataggio directGruppi presenti in pagina
                                            foreach (var dirittiGruppi in lstDirittiGruppi) {
                                                // Only the listed properties are copied into a fresh
                                                // DirittiGruppi, so any other property on the
                                                // incoming item is not saved.
                                                var diritti = new DirittiGruppi();
                                                diritti.CodGruppo = dirittiGruppi.CodGruppo;
                                                diritti.Codice = dirittiGruppi.Codice;
                                                diritti.CopiaFile = dirittiGruppi.CopiaFile;
                                                diritti.Lettura = dirittiGruppi.Lettura;
                                                diritti.Scrittura = dirittiGruppi.Scrittura;
                                                diritti.Tipo = dirittiGruppi.Tipo;
                                                scc.AddCommand(diritti.GetInsertCommand());
                                            }
                                        }
                                    }
                                    //Diritti Ditte
                                    for (int i = 0; i < lstDirittiDitta.Count; i++) {
                                        if (lstDirittiDitta[i].Codice == 0) {
                                            lstDirittiDitta[i].Codice = recordTestataTabella.Codice;
                                        }
                                    }
                                    foreach (var dDitte in lstDirittiDitta) {
                                        if (Ditte.GetByPk(dDitte.Ditta) == null) {
                                            errore = errore + System.Environment.NewLine + "Ditta non trovata";
                                            ok = false;
                                        }
                                        else if (dDitte.Codice != recordTestataTabella.Codice || dDitte.Tipo != "T") {
                                            errore = errore + " Codice e/o Tipo non sono uniformi in tutte le righe. " + System.Environment.NewLine;
                                            ok = false;
                                        }
                                    }
                                    // These deletes and inserts are queued even after a failed
                                    // check. The ok test before execution still keeps them from
                                    // running.
                                    if (recordTestataTabella.Codice != 0) {
                                        var dirDitteTabB = DirittiDitta.GetByTipoCodice("T", recordTestataTabella.Codice);
                                        if (dirDitteTabB != null) {
                                            //elimino diritti tabella base se presenti
                                            foreach (var dirittoDittaB in dirDitteTabB) {
                                                scc.AddCommand(dirittoDittaB.GetDeleteCommand());
                                            }
                                        }
                                        //salvataggio DirittiDitte presenti in pagina
                                        foreach (var dirittiDitte in lstDirittiDitta) {
                                            var dDitte = new DirittiDitta();
                                            dDitte.Ditta = dirittiDitte.Ditta;
                                            dDitte.Codice = dirittiDitte.Codice;
                                            dDitte.Lettura = dirittiDitte.Lettura;
                                            dDitte.Scrittura = dirittiDitte.Scrittura;
                                            dDitte.Tipo = dirittiDitte.Tipo;
                                            scc.AddCommand(dDitte.GetInsertCommand());
                                        }
                                    }
                                    //fine diritti
                                    if (ok) {
                                        TnetSql.ExecuteTransaction(scc);
                                    }
                                }
                                catch (Exception ex) {
                                    errore = ex.Message;
                                    ok = false;
                                }
                            }
                            else {
                                // The validator's message becomes the error returned to the
                                // caller.
                                errore = sRes;
                                ok = false;
                            }
                        }
                        else {
                            errore = "Errore Tabella Base: CampiTabella non presente, valorizzare il corpo. ";
                            ok = false;
                        }
                    }
                }
            }
            catch (Exception ex) {
                errore = ex.Message;
                ok = false;
            }
            return ok;
        }
        /// <summary>
        /// Genera eventuali comandi di aggiunta constraints a Create Table per Categoria
        /// </summary>
        /// <param name="strAutoincrement"></param>
        /// <returns></returns>
        private static string CostruisciAutoincrement(string strAutoincrement) {
            if (!string.IsNullOrEmpty(strAutoincrement)) {
                if (strAutoincrement.Equals("N")) {
                    return string.Empty;
                }
            }
            return string.Empty;
        }


        /// <summary>
        /// Stamps CodScheda and sets NumCampo and Posizione to each entry's 1-based list position,
        /// overwriting any previous values, then fills empty defaults by type. IndexOf returns the
        /// first match, so an entry repeated in the list receives the number of its first
        /// occurrence. The method returns false only when an exception occurs.
        /// </summary>
        private static bool ValidaCorpoCategoria(List<StrutturaProspettive> lstStrutturaProspettiva, int? codiceCategoria, out string errore) {
            errore = string.Empty;
            var ok = true;
            try {
                foreach (var structProsp in lstStrutturaProspettiva) {
                    structProsp.CodScheda = codiceCategoria;
                    structProsp.NumCampo = lstStrutturaProspettiva.IndexOf(structProsp) + 1;
                    structProsp.Posizione = lstStrutturaProspettiva.IndexOf(structProsp) + 1;
                    if (structProsp.ValDefault == null || structProsp.ValDefault.Equals(string.Empty)) {
                        structProsp.ValDefault = GetValoreDefaultByTipo(structProsp.Tipo);
                    }
                }
            }
            catch (Exception ex) {
                ok = false;
                errore = ex.Message;
            }
            return ok;
        }

        /// <summary>
        /// Funzione che torna OK se la struttura lstStrutturaProspettiva di valori passati va bene (sia per insert che per update)
        /// </summary>
        /// <param name="iMaxNumCampo"></param>
        /// <param name="lstStrutturaProspettiva"></param>
        /// <param name="codiceCategoria"></param>
        /// <returns></returns>
        private static string ValidaListaStrutturaProspettiva(int iMaxNumCampo, List<StrutturaProspettive> lstStrutturaProspettiva, int? codiceCategoria) {
            // Stops at the first entry whose result is not "OK." and returns one generic message.
            // "OK." is the success sentinel that callers compare against.
            try {
                foreach (var strutturaProspettiva in lstStrutturaProspettiva) {
                    if (!ValidaStrutturaProspettiva(ref iMaxNumCampo, strutturaProspettiva, codiceCategoria).Equals("OK.")) {
                        return "Errore Categoria: Valida campi categoria. ";
                    }
                }
                return "OK.";
            }
            catch {
                return "Errore Categoria: Valida campi categoria. ";
            }
        }
        /// <summary>
        /// Funzione di validazione per la struttura passata come parametri
        /// </summary>
        /// <param name="index"></param>
        /// <param name="campo"></param>
        /// <param name="codiceCategoria"></param>
        /// <returns></returns>
        private static string ValidaStrutturaProspettiva(ref int index, StrutturaProspettive campo, int? codiceCategoria) {
            // For updates, only entries whose NumCampo or Posizione is 0 are numbered, and
            // existing numbers are kept. For example, with index 4, an entry whose NumCampo is 0
            // gets 5.
            try {
                campo.CodScheda = codiceCategoria;
                if (campo.NumCampo == 0) {
                    campo.NumCampo = (int)(index + 1);
                }
                if (campo.Posizione == 0) {
                    campo.Posizione = (int)(index + 1);
                }
                if (campo.ValDefault == null || campo.ValDefault.Equals(string.Empty)) {
                    campo.ValDefault = GetValoreDefaultByTipo(campo.Tipo);
                }
            }
            catch (Exception) {
                return "Errore Categoria: Valida campi categoria. ";
            }
            return "OK.";
        }

        /// <summary>
        /// Funzione che torna OK se la struttura lstCampiTabella di valori passati va bene 
        /// </summary>
        /// <param name="lstCampiTabella"></param>
        /// <param name="codiceTabella"></param>
        /// <returns></returns>
        private static string ValidaCampiTabella(List<CampiTabella> lstCampiTabella, int? codiceTabella) {
            // Same in-place preparation as for categories, applied to base table fields. CodCampo
            // and Posizione are always renumbered from list order, for example three fields become
            // 1, 2 and 3.
            try {
                foreach (var campoTabella in lstCampiTabella) {
                    campoTabella.CodTabella = codiceTabella;
                    campoTabella.CodCampo = lstCampiTabella.IndexOf(campoTabella) + 1;
                    campoTabella.Posizione = lstCampiTabella.IndexOf(campoTabella) + 1;
                    if (campoTabella.ValDefault == null || campoTabella.ValDefault.Equals(string.Empty)) {
                        campoTabella.ValDefault = GetValoreDefaultByTipo(campoTabella.Tipo);
                    }
                }
            }
            catch {
                return "Errore Tabella Base: Valida campi tabella base. ";
            }
            return "OK.";
        }
        /// <summary>
        /// Funzione che inizializza un valore di default a seconda del tipo del campo
        /// </summary>
        /// <param name="tipo"></param>
        /// <returns></returns>
        private static string GetValoreDefaultByTipo(string tipo) {
            switch (Tipo.GetTipoOperatoreByLettera(tipo)) {
                case (Tipo.TipoOperatore.A):
                    return " ";
                case (Tipo.TipoOperatore.B):
                    return "N";
                case (Tipo.TipoOperatore.D):
                    return DateTime.Now.ToShortDateString();
                case (Tipo.TipoOperatore.I):
                    return "0";
                case (Tipo.TipoOperatore.N):
                    return "0";
                default:
                    return " ";
            }
        }

        /// <summary>
        /// Nome Constraint Default (es. DF__TANTE_TBB__CampoD__1367E606) a seconda qta nome tabella e nome campo
        /// </summary>
        /// <param name="strNomeTabella"></param>
        /// <param name="strNomeColonna"></param>
        /// <returns></returns>
        private static string GetNomeConstraintDefault(string strNomeTabella, string strNomeColonna) {
            // Reads the name of the default constraint on a column from the system catalog. The
            // table name must be the exact physical name, prefix included, because it is compared
            // with sys.tables.name. Single quotes are doubled because the names are inlined as
            // literals. When the column has no default constraint, Rows[0] throws.
            return TnetSql.ExecuteReader("select c.name from sys.all_columns a  inner join sys.tables b on a.object_id = b.object_id inner join sys.default_constraints c  on a.default_object_id = c.object_id where b.name= '" + (strNomeTabella ?? string.Empty).Replace("'", "''") + "' and a.name = '" + (strNomeColonna ?? string.Empty).Replace("'", "''") + "'").Rows[0].Field<string>(0).ToString();
        }

        /// <summary>
        /// SELECT Massimo da tabella TestataProspettiva per nuova chiave Codice
        /// </summary>
        /// <returns></returns>
        private static int GetProgressivoTestataStruttura() {
            // Returns MAX(Codice)+1. On an empty table MAX yields NULL and Field<int> throws, and
            // this method does not catch the exception.
            return Convert.ToInt32(TnetSql.ExecuteReader("SELECT MAX(Codice) AS massimo FROM  [TestataProspettiva]").Rows[0].Field<int>(0).ToString()) + 1;
        }
        /// <summary>
        /// SELECT Massimo da tabella StrutturaProspettive per nuova chiave CodScheda
        /// </summary>
        /// <returns></returns>
        private static int GetProgressivoStrutturaProspettiva() {
            return Convert.ToInt32(TnetSql.ExecuteReader("SELECT MAX(CodScheda) AS massimo FROM  [StrutturaProspettive]").Rows[0].Field<int>(0).ToString()) + 1;
        }
        /// <summary>
        /// SELECT Massimo da tabella StrutturaProspettive per nuovo NumCampo della scheda
        /// </summary>
        /// <returns></returns>
        private static int GetProgressivoStrutturaProspettiva(int Codice) {
            // Returns the next field number within one scheda; for example, existing fields 1..3
            // give 4. A scheda without fields yields a NULL maximum, which the catch turns into 1.
            var dt = TnetSql.ExecuteReader("SELECT MAX(NumCampo) AS massimo FROM  [StrutturaProspettive] where CodScheda = " + Codice);
            try {
                return Convert.ToInt32(dt.Rows[0].Field<int>(0).ToString()) + 1;
            }
            catch {
                return 1;
            }
        }
        /// <summary>
        /// Massimo dell'identity TabellaBase
        /// </summary>
        /// <param name="codCampo"></param>
        /// <param name="codTabella"></param>
        /// <returns></returns>
        public static int GetProgressivoTabellaBase(int codCampo, int codTabella) {
            // Resolves the physical table and column names from the metadata records. If either
            // record is missing, reading Nome or Descrizione fails before the query is sent,
            // outside the try.
            var recordTestataTabella = Tabelle.GetByPk(codTabella);
            var recordCampoTabella = CampiTabella.GetByPk(codTabella, codCampo);
            var dt = TnetSql.ExecuteReader("SELECT MAX([" + QuotaNome(recordCampoTabella.Nome) + "]) AS massimo FROM  [" + ClsStrutture.Prefisso.TabBase + QuotaNome(recordTestataTabella.Descrizione) + "]");
            // MAX returns one row even on an empty table. A NULL maximum, or a value that cannot
            // be read as int, ends in the catch and gives 1.
            if (dt.Rows.Count > 0) {
                try {
                    return Convert.ToInt32(dt.Rows[0].Field<int>(0).ToString()) + 1;
                }
                catch {
                    return 1;
                }
            }
            return 1;
        }
        /// <summary>
        /// Massimo dell'identity TabellaBase
        /// </summary>
        /// <param name="nomeCampo"></param>
        /// <param name="nomeTabella"></param>
        /// <returns></returns>
        public static int GetProgressivoTabellaBase(string nomeCampo, string nomeTabella) {
            // Quotes both names inline. A NULL maximum turns into an empty string through
            // DBNull.ToString, so it is caught explicitly and returns 1 before conversion. Any
            // other failure also returns 1.
            var dt = TnetSql.ExecuteReader("SELECT MAX([" + (nomeCampo ?? string.Empty).Replace("]", "]]") + "]) AS massimo FROM  [" + ClsStrutture.Prefisso.TabBase + (nomeTabella ?? string.Empty).Replace("]", "]]") + "]");
            try {
                if (dt.Rows.Count > 0) {
                    if (dt.Rows[0].ItemArray[0].ToString().Equals(string.Empty)) {
                        return 1;
                    }
                    return Convert.ToInt32(dt.Rows[0].Field<int>(0).ToString()) + 1;
                }
                else {
                    return 1;
                }
            }
            catch {
                return 1;
            }
        }
        /// <summary>
        /// Massimo dell'identity Categoria
        /// </summary>
        /// <param name="nomeCampo"></param>
        /// <param name="nomeTabella"></param>
        /// <returns></returns>
        private static int GetProgressivoCategoria(string nomeCampo, string nomeTabella) {
            // nomeCampo is inserted without brackets or quoting, so it must already be a valid
            // column expression. The table name is quoted. No rows or a NULL maximum gives 1.
            var dt = TnetSql.ExecuteReader("SELECT MAX(" + nomeCampo + ") AS massimo FROM  [" + ClsStrutture.Prefisso.PCategorie + QuotaNome(nomeTabella) + "]");
            try {
                return Convert.ToInt32(dt.Rows[0].Field<int>(0).ToString()) + 1;
            }
            catch {
                return 1;
            }

        }
        private static string CostruisciObbligatorio(string strObbligatorio) {
            return " NOT NULL ";
        }
        /// <summary>
        /// Doubles every "]" as SQL Server needs inside [..], and turns null into an empty string.
        /// It does not add the surrounding brackets; for example, "a]b" becomes "a]]b".
        /// </summary>
        private static string QuotaNome(string nome) {
            return (nome ?? string.Empty).Replace("]", "]]");
        }

        #region DELETE
        /// <summary>
        /// Elimino categoria da campo EsisteAnagrafica campo categoria
        /// _
        /// elimino associazioni lotto categoria
        /// </summary>
        /// <param name="codiceDitta"></param>
        public static bool EliminaCategoria(string codiceDitta, TestataProspettiva recordTestataProspettiva, List<StrutturaProspettive> lstStrutturaProspettiva, List<DirittiDitta> lstDirittiDitta, List<DirittiGruppi> lstDirittiGruppi, List<RegolaNomeFile> lstRegolaNomeFile, List<UtenteVisibilita> lstUtenteVisibilita, AS_Categorie associazioneCategoria, List<AS_CampiCategorie> lstAssociazioneCampiCategoria, List<ClsBarcodeMappatura> lstBarcodeMappatura, out string errore) {
            errore = string.Empty;
            try {
                // Requires the category's table to exist and its Codice to be non-null. Otherwise
                // the method returns false with a message and queues nothing.
                if (EntityUtility.EsistenzaTabella(recordTestataProspettiva.Descrizione)) {
                    if (recordTestataProspettiva.Codice != null) {
                        // The ditta code is inlined inside single-quoted literals, so its quotes
                        // are doubled.
                        var codiceDittaSql = (codiceDitta ?? string.Empty).Replace("'", "''");
                        var cmdDeleteDocInseritiDelfascicolo =
                            new SqlCommand("DELETE FROM Fascicoli_Corpo  WHERE CodProspettiva=" + recordTestataProspettiva.Codice + " AND CodiceDitta='" + codiceDittaSql + "'");
                        var scc = new TnetSqlCommandCollection();
                        scc.AddCommand(cmdDeleteDocInseritiDelfascicolo);
                        // For each barcode header, its body rows are queued before the header
                        // itself, so children are deleted before their parent.
                        var associazioniTestaCorpoTestaB = Barcode_MappaturaTesta.GetByCategoria(recordTestataProspettiva.Codice);
                        if (associazioniTestaCorpoTestaB != null) {
                            foreach (var testa in associazioniTestaCorpoTestaB) {
                                var associazioneCorpoTestaB = Barcode_MappaturaCorpo.GetByCategoriaTestata(testa.Codice, testa.CodCategoria);
                                if (associazioneCorpoTestaB != null) {
                                    foreach (var corpo in associazioneCorpoTestaB) {
                                        scc.AddCommand(corpo.GetDeleteCommand());
                                    }
                                }
                                scc.AddCommand(testa.GetDeleteCommand());
                            }
                        }
                        if (IsTabellaEsistente("[P_" + recordTestataProspettiva.Descrizione + "] ")) {
                            // Saved-document links are deleted through a join on the category
                            // rows, so this command must run before the category rows for this
                            // ditta are deleted on the next step.
                            var strSql = "DELETE S FROM [P_" + QuotaNome(recordTestataProspettiva.Descrizione) + "] C JOIN BUS_SalvataggioDoc S ON C.IdCampo=S.ChiaveRecordCategoria AND S.CodiceCategoria=" + recordTestataProspettiva.Codice + " WHERE C.CodiceDitta='" + codiceDittaSql + "'";
                            var cmdDeleteBUS_SalvataggioDoc = new SqlCommand(strSql);
                            scc.AddCommand(cmdDeleteBUS_SalvataggioDoc);
                            strSql = "DELETE FROM [P_" + QuotaNome(recordTestataProspettiva.Descrizione) + "] WHERE CodiceDitta='" + codiceDittaSql + "'";
                            var cmdDelete = new SqlCommand(strSql);
                            scc.AddCommand(cmdDelete);
                        }
                        var cmdDeleteAssociazioniLottoCategoriaBarcodeGenerici = GetCmdCancellaRecordCategoriaAssociatiALotti(recordTestataProspettiva.Codice.ToString());
                        scc.AddCommand(cmdDeleteAssociazioniLottoCategoriaBarcodeGenerici);
                        //elimino associazione
                        scc.AddCommandColl(GetCmdEliminaAssociazioneCategoriaLotto((int)recordTestataProspettiva.Codice));
                        //Imposto a 0 se ho associazione con un barcode generico
                        var cmdAzzeraCategoriaPerArchiviazioneBarcodeGenerici = GetCmdAzzeraCategoriaPerArchiviazioneBarcodeGenerici((int)recordTestataProspettiva.Codice);
                        scc.AddCommand(cmdAzzeraCategoriaPerArchiviazioneBarcodeGenerici);
                        // The count is taken immediately, before any queued delete has run, so it
                        // includes this ditta's rows still present. The full teardown below is
                        // queued only when the table holds no rows at all.
                        // GetNumeroRecordTabellaDinamica returns 0 on any error, which also leads
                        // into the teardown.
                        if (GetNumeroRecordTabellaDinamica(ClsStrutture.Prefisso.PCategorie, recordTestataProspettiva.Descrizione) == 0) {
                            // Link and tag-mapping rows for this category are removed from each
                            // table that references it by CodCategoria.
                            var cmdDeleteDati = new SqlCommand("DELETE FROM BUS_Link_CampiOggetto_CampiCategoria WHERE CodCategoria=" + recordTestataProspettiva.Codice);
                            scc.AddCommand(cmdDeleteDati);
                            cmdDeleteDati = new SqlCommand("DELETE FROM BUS_LinkOggettiCategorie WHERE CodCategoria=" + recordTestataProspettiva.Codice);
                            scc.AddCommand(cmdDeleteDati);
                            cmdDeleteDati = new SqlCommand("DELETE FROM XMLGest_LinkOggettiCategorie_Corpo WHERE CodCategoria=" + recordTestataProspettiva.Codice);
                            scc.AddCommand(cmdDeleteDati);
                            cmdDeleteDati = new SqlCommand("DELETE FROM XMLGest_LinkOggettiCategorie_Testa WHERE CodCategoria=" + recordTestataProspettiva.Codice);
                            scc.AddCommand(cmdDeleteDati);
                            cmdDeleteDati = new SqlCommand("DELETE FROM XMLGest_MappaturaTagFiltri_CampiCategorie WHERE CodCategoria=" + recordTestataProspettiva.Codice);
                            scc.AddCommand(cmdDeleteDati);
                            cmdDeleteDati = new SqlCommand("DELETE FROM XMLGest_MappaturaTagFiltri_Categorie WHERE CodCategoria=" + recordTestataProspettiva.Codice);
                            scc.AddCommand(cmdDeleteDati);
                            // Rights of type "C" and the category's progressive counter are
                            // removed in the same batch.
                            var scc1 = GetCmdEliminaDiritti(ClsStrutture.enumOggettiPerDiritti.Categoria, (int)recordTestataProspettiva.Codice);
                            scc.AddCommandColl(scc1);
                            cmdDeleteDati = Progressivi.EliminaProgressivo(ClsStrutture.enumTipologiaProgressivo.CatPart, (int)recordTestataProspettiva.Codice);
                            scc.AddCommand(cmdDeleteDati);
                            // Only the rules, visibility rows and structure rows the caller passes
                            // in are deleted, through their own delete commands; rows not in these
                            // lists remain.
                            foreach (var regolaNomeFile in lstRegolaNomeFile) {
                                var cmdDeleteRegola = regolaNomeFile.GetDeleteCommand();
                                scc.AddCommand(cmdDeleteRegola);
                            }
                            foreach (var utenteVisibilita in lstUtenteVisibilita) {
                                var cmdDeleteVisibilita = utenteVisibilita.GetDeleteCommand();
                                scc.AddCommand(cmdDeleteVisibilita);
                            }
                            foreach (var structProp in lstStrutturaProspettiva) {
                                var cmdDeleteStruttura = structProp.GetDeleteCommand();
                                scc.AddCommand(cmdDeleteStruttura);
                            }
                            // The header is deleted after its structure rows, and the physical
                            // table drop is queued last, after every row-level delete.
                            var cmdTestata = recordTestataProspettiva.GetDeleteCommand();
                            scc.AddCommand(cmdTestata);
                            if (IsTabellaEsistente(" " + ClsStrutture.Prefisso.PCategorie + recordTestataProspettiva.Descrizione + " ")) {
                                var cmdDrop = DropTabDinamica((int)recordTestataProspettiva.Codice, ClsStrutture.Prefisso.PCategorie);
                                scc.AddCommand(cmdDrop);
                            }
                        }
                        // All queued commands run in one ExecuteTransaction call. When the table
                        // still had rows, only the ditta-specific deletes and association cleanups
                        // are in the batch.
                        TnetSql.ExecuteTransaction(scc);
                    }
                    else {
                        errore = "Errore Categoria: Codice TestataProspettiva nullo.";
                        return false;
                    }
                }
                else {
                    errore = "Errore Categoria: Categoria non trovata";
                    return false;
                }
                return true;
            }
            catch (Exception ex) {
                // Unlike CreaNuovaTabellaBase, which reports only Message, the full exception text
                // is returned here.
                errore = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// _
        /// elimino associazioni lotto categoria
        /// </summary>
        /// <param name="nullable"></param>
        /// <returns></returns>
        static bool EliminaAssociazioneCategoriaLotto(int? nullable) {
            return true;

        }
        /// <summary>
        /// Elimina i diritti dalle tabelle DirittiGruppi e DirittiDitta
        /// </summary>
        /// <param name="tipo">TabellaBase=T; Categoria=C; Cartella=F</param>
        /// <param name="codice"></param>
        /// <returns></returns>
        public static bool EliminaDiritti(ClsStrutture.enumOggettiPerDiritti tipo, int codice) {
            try {
                // Runs both deletes built by GetCmdEliminaDiritti in one call and returns false on
                // any exception without giving a message.
                TnetSql.ExecuteTransaction(GetCmdEliminaDiritti(tipo, codice));
                return true;
            }
            catch {
                return false;
            }
        }
        public static TnetSqlCommandCollection GetCmdEliminaDiritti(ClsStrutture.enumOggettiPerDiritti tipo, int codice) {
            // Maps the object kind to the Tipo letter stored in the rights tables. Any other enum
            // value leaves the letter empty, so the deletes target Tipo=''. For example, Categoria
            // with code 12 gives "DELETE FROM DirittiGruppi WHERE Tipo='C' AND Codice=12", and the
            // same for DirittiDitta.
            var strTipo = string.Empty;
            if (tipo == ClsStrutture.enumOggettiPerDiritti.TabellaBase) {
                strTipo = "T";
            }
            else if (tipo == ClsStrutture.enumOggettiPerDiritti.Categoria) {
                strTipo = "C";
            }
            else if (tipo == ClsStrutture.enumOggettiPerDiritti.Cartella) {
                strTipo = "F";
            }
            var scc = new TnetSqlCommandCollection();
            var strDitta = "DELETE FROM DirittiGruppi WHERE Tipo='" + strTipo + "' AND Codice=" + codice;
            var strDitta1 = "DELETE FROM DirittiDitta WHERE Tipo='" + strTipo + "' AND Codice=" + codice;
            var cmd = new SqlCommand(strDitta);
            scc.AddCommand(cmd);
            var cmd1 = new SqlCommand(strDitta1);
            scc.AddCommand(cmd1);
            return scc;
        }
        public static bool AzzeraCategoriaPerArchiviazioneBarcodeGenerici(int CodCategoria) {
            try {
                try {
                    // Runs the single UPDATE as a transaction; any exception is turned into false.
                    TnetSql.ExecuteTransaction(GetCmdAzzeraCategoriaPerArchiviazioneBarcodeGenerici(CodCategoria));
                    return true;
                }
                catch {
                    return false;
                }
            }
            catch {
                return false;
            }
        }
        private static SqlCommand GetCmdAzzeraCategoriaPerArchiviazioneBarcodeGenerici(int CodCategoria) {
            // Barcode parameters pointing at this category are reset to 0 rather than deleted, so
            // the parameter row itself is kept.
            return new SqlCommand("UPDATE Barcode_Parametri SET CodCategoriaArchiviazioneBarcodeGenerici=0 Where CodCategoriaArchiviazioneBarcodeGenerici= " + CodCategoria);
        }
        public static bool CancellaRecordCategoriaAssociatiALotti(string codiceCategoria) {
            try {
                TnetSql.ExecuteTransaction(GetCmdCancellaRecordCategoriaAssociatiALotti(codiceCategoria));
                return true;
            }
            catch {
                return false;
            }
        }
        private static SqlCommand GetCmdCancellaRecordCategoriaAssociatiALotti(string codiceCategoria) {
            //cancello solo quelli di lotti aperti
            var cmd = new SqlCommand("DELETE C FROM AS_Lotti_Corpo C JOIN AS_Lotti_Testata T ON C.CodLotto=T.Codice WHERE C.CodCategoria=@CodCategoria AND T.Stato='A'");
            // The code is sent as a parameter. A null becomes DBNull, and since "= NULL" never
            // matches in SQL, nothing is deleted.
            cmd.Parameters.AddWithValue("@CodCategoria", (object)codiceCategoria ?? DBNull.Value);
            return cmd;
        }
        public static bool EliminaAssociazioneCategoriaLotto(int iCodCategoria) {
            try {
                TnetSql.ExecuteTransaction(GetCmdEliminaAssociazioneCategoriaLotto(iCodCategoria));
                return true;
            }
            catch {
                return false;
            }
        }
        /// <summary>
        /// Field associations are queued before the category association for the same code, so
        /// detail rows are removed before their header.
        /// </summary>
        private static TnetSqlCommandCollection GetCmdEliminaAssociazioneCategoriaLotto(int iCodCategoria) {
            var scc = new TnetSqlCommandCollection();
            var strDitta = "DELETE FROM AS_CampiCategorie  WHERE CodCategoria=" + iCodCategoria;
            var strDitta1 = "DELETE FROM AS_Categorie  WHERE CodCategoria=" + iCodCategoria;
            var cmd = new SqlCommand(strDitta);
            scc.AddCommand(cmd);
            var cmd1 = new SqlCommand(strDitta1);
            scc.AddCommand(cmd1);
            return scc;
        }
        #endregion
        public static int GetNumeroRecordTabellaDinamica(ClsStrutture.Prefisso p, string nomeTabella) {
            try {
                // Counts the rows of the prefixed table, quoting the name. Any error, including a
                // missing table, returns 0, and EliminaCategoria treats that as an empty table.
                return Convert.ToInt32(TnetSql.ExecuteReader("SELECT COUNT(*) AS NumeroRecord FROM  [" + p + (nomeTabella ?? string.Empty).Replace("]", "]]") + "]").Rows[0].Field<int>(0).ToString());
            }
            catch {
                return 0;
            }
        }
        private static string GetCategorieAssociateAllaTabellaBase(int? codiceTabellaBase) {
            string strReturn = string.Empty;
            // Collects the descriptions of the categories whose structure references the base
            // table. The result is " - " before each name, for example " - Fatture - Ordini", or
            // an empty string when there are none.
            DataTable dtCategorie = TnetSql.ExecuteReader(" SELECT Codice, Descrizione" +
                                                          " FROM  [TestataProspettiva] " +
                                                          " WHERE (Codice IN ( SELECT DISTINCT CodScheda " +
                                                                            " FROM StrutturaProspettive " +
                                                                            " WHERE (CodTabella = " + codiceTabellaBase + ")))");
            if (dtCategorie.Rows.Count > 0) {
                foreach (DataRow drCategoria in dtCategorie.Rows) {
                    strReturn = strReturn + " - " + drCategoria["Descrizione"].ToString();
                }
            }
            return strReturn;
        }
        public static string GetCategorieAssociateAlCampoTabellaBase(int? codiceCampo, int? codiceTabella) {
            string strReturn = string.Empty;
            // Same as GetCategorieAssociateAllaTabellaBase, but limited to categories whose
            // structure uses this particular base table field.
            DataTable dtCategorie = TnetSql.ExecuteReader(" SELECT Codice, Descrizione" +
                                                          " FROM  [TestataProspettiva] " +
                                                          " WHERE (Codice IN ( SELECT DISTINCT CodScheda " +
                                                                            " FROM StrutturaProspettive " +
                                                                            " WHERE (CodTabella = " + codiceTabella + ") " +
                                                                            " AND (CodCampo = " + codiceCampo + ")))");
            if (dtCategorie.Rows.Count > 0) {
                foreach (DataRow drCategoria in dtCategorie.Rows) {
                    strReturn = strReturn + " - " + drCategoria["Descrizione"].ToString();
                }
            }
            return strReturn;
        }

        public static DataTable GetCampiCategorieAssociateAlCampoKeyTabellaBase(int codiceCategoria, int codiceTabella) {
            // Returns the raw structure rows of one category that are bound to the given base
            // table and marked as key fields with 'S'.
            return TnetSql.ExecuteReader("select * from StrutturaProspettive where codScheda= " + codiceCategoria + " and codTabella= " + codiceTabella + " and chiaveprimaria='S'");
        }
    }
}
