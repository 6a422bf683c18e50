/*
 * Converts group permission rows between the database form, which stores the read, write and
 * copy-file flags as "S"/"N" strings, and a business object that holds them as booleans. Reads
 * fetch DB.DirittiGruppi rows, map them to ClsDirittiGruppi, and raise all three flags when
 * ClsGruppi reports the group as administrator. The static setters check the type code ("C", "F"
 * or "T") and the referenced objects and groups. They then delete the existing rows and insert the
 * new list as one command collection, either run as a transaction or handed back unrun. The list
 * readers add entries with no flags for groups or objects that have no row yet, so the caller gets
 * a complete grid. Errors go to ClsGestioneMessaggi.GeneraErrore and the method returns null, 0 or
 * false instead of throwing, except in the typed GetDirittiGruppiDaOggetto overload.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    /// <summary>
    /// Each instance is one permission row identified by group code, type code and object code, and
    /// instances also act as the entry point for the instance CRUD methods below.
    /// </summary>
    public class ClsDirittiGruppi : Cls_Base
    {

        #region Costruttori

        public ClsDirittiGruppi() : base()
        {
        }

        /// <summary>
        /// The sender is passed to the base class; instance methods report errors through the
        /// inherited senderPerGestore.
        /// </summary>
        public ClsDirittiGruppi(object sender) : base(sender)
        {
        }

        #endregion

        #region Attributi Privati

        /// <summary>
        /// Nome della classe (ClsDirittiGruppi)
        /// </summary>
        private const string NomeClasse = "ClsDirittiGruppi";

        /// <summary>
        /// Static and shared by every instance and caller; all static methods below pass it to
        /// GeneraErrore, so whoever sets it last decides the sender for every later static error
        /// report.
        /// </summary>
        public static object senderStatico = null;
        private string codGruppo;
        private string tipo;
        /// <summary>
        /// Nullable: a null code is not equal to 0, so SetDirittiGruppoDaOggetto does not replace
        /// it with the target code, and the entry then fails the code-match check.
        /// </summary>
        private int? codice;
        /// <summary>
        /// The three flags are true only when the stored string is exactly "S"; any other stored
        /// value, null included, reads as false, and they are written back as "S" or "N".
        /// </summary>
        private bool lettura;
        private bool scrittura;
        private bool copiaFile;
        /// <summary>
        /// Filled only by GetDirittiGruppiDaGruppi from the description of the referenced table,
        /// perspective or dossier; it is never written to the database.
        /// </summary>
        private string descrizioneOggetto;

        #endregion

        #region Proprieta'

        public string CodGruppo { get => codGruppo; set => codGruppo = value; }
        public string Tipo { get => tipo; set => tipo = value; }
        public int? Codice { get => codice; set => codice = value; }
        public bool Lettura { get => lettura; set => lettura = value; }
        public bool Scrittura { get => scrittura; set => scrittura = value; }
        public bool CopiaFile { get => copiaFile; set => copiaFile = value; }
        public string DescrizioneOggetto { get => descrizioneOggetto; set => descrizioneOggetto = value; }

        #endregion



        #region Classi Innestate

        /// <summary>
        /// A typed list of permission objects that can be serialized; it adds nothing beyond the
        /// paging total.
        /// </summary>
        [Serializable]
        public class DirittiGruppi_Collection : List<ClsDirittiGruppi>
        {
            /// <summary>
            /// Starts at 0 and is not set by any code in this class; callers that page results are
            /// expected to set and read it.
            /// </summary>
            private int _totaleRighePerPaginazione = 0;

            public DirittiGruppi_Collection() : base()
            {
            }

            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }

        #endregion

        #region Metodi Chiamate Esterne

        #region Metodi di gestione Dati


        /// <summary>
        /// Loads every stored permission row and maps each through GetDirittiGruppiGestitiByDB, so
        /// administrator groups come back with all flags true whatever is stored. Returns null
        /// after reporting any exception.
        /// </summary>
        public ClsDirittiGruppi.DirittiGruppi_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.DirittiGruppi_Collection dirittiGruppiDBColl = DB.DirittiGruppi.GetAllCollection();
                ClsDirittiGruppi.DirittiGruppi_Collection dirittiGruppiCollBF = new ClsDirittiGruppi.DirittiGruppi_Collection();

                // One ClsGruppi lookup runs per row inside the mapper, so the cost grows with the
                // number of rows; if the mapper fails on a row it reports the error and a null
                // element is added rather than the loop stopping.
                foreach (DB.DirittiGruppi rec in dirittiGruppiDBColl)
                {
                    dirittiGruppiCollBF.Add(GetDirittiGruppiGestitiByDB(rec));
                }
                return dirittiGruppiCollBF;
            }
            catch (Exception ex)
            {
                // Any failure, including a failed database read, is reported and turned into a
                // null result instead of an exception.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
                return null;
            }
        }

        /// <summary>
        /// Looks up a single row by group, type and object code and returns it mapped with the
        /// administrator override, or null when no row exists or the lookup throws.
        /// </summary>
        public ClsDirittiGruppi GetByPK(object gruppo, object codice, object tipo)
        {
            string NomeMetodo = "GetByPK";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // The arguments are passed as (gruppo, tipo, codice), in the order the DB lookup
                // takes them.
                DB.DirittiGruppi dirittiGruppoDB = DB.DirittiGruppi.GetByPk(gruppo, tipo, codice);
                if (dirittiGruppoDB != null)
                    return GetDirittiGruppiGestitiByDB(dirittiGruppoDB);
                return null;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
                return null;
            }
        }

        /// <summary>
        /// Copies the current object into a fresh DB record with "S"/"N" flags and inserts it,
        /// returning the DB layer's integer result; 0 is returned after any exception is reported.
        /// </summary>
        public int Insert()
        {
            string NomeMetodo = "Insert";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecordDirittiGruppiByDB().Insert();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
                return 0;
            }
        }

        /// <summary>
        /// Same path as Insert: the current property values become a new DB record, and that
        /// record's Update result is returned, or 0 on error.
        /// </summary>
        public int Update()
        {
            string NomeMetodo = "Update";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecordDirittiGruppiByDB().Update();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
                return 0;
            }
        }

        /// <summary>
        /// Deletes through a record built from the current properties, so the key fields (group,
        /// type, code) must be set on this instance before calling.
        /// </summary>
        public int Delete()
        {
            string NomeMetodo = "Delete";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                return this.ValorizzaRecordDirittiGruppiByDB().Delete();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
                return 0;
            }
        }
        #endregion

        #region Metodi Privati

        /// <summary>
        /// Analisi Oggetto DB
        /// </summary>
        /// <param name="ditteDB"></param>
        /// <returns></returns>

        private ClsDirittiGruppi GetDirittiGruppiGestitiByDB(DB.DirittiGruppi ditteDB)
        {
            // Maps one DB row to a business object; the flags come from the stored strings first
            // and are then possibly overridden by the group's administrator status.
            string NomeMetodo = "GetDirittiGruppiGestitiByDB";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsDirittiGruppi dirittoGruppo = new ClsDirittiGruppi();

                dirittoGruppo.Codice = ditteDB.Codice;
                dirittoGruppo.CodGruppo = ditteDB.CodGruppo;
                // String equality with "S": for example "S" gives true, while "N", "s" or null
                // give false.
                dirittoGruppo.CopiaFile = ditteDB.CopiaFile == "S" ? true : false;
                dirittoGruppo.Lettura = ditteDB.Lettura == "S" ? true : false;
                dirittoGruppo.Scrittura = ditteDB.Scrittura == "S" ? true : false;


                // If the group is not found, the stored flags are kept; if it is an administrator
                // group, all three flags become true, so an administrator shown with a stored "N"
                // still reads as fully enabled.
                ClsGruppi gr = ClsGruppi.GetByPk(dirittoGruppo.CodGruppo);

                if (gr != null)
                {
                    if (gr.IsAmministratore)
                    {
                        dirittoGruppo.Scrittura = true;
                        dirittoGruppo.Lettura = true;
                        dirittoGruppo.CopiaFile = true;
                    }
                }

                dirittoGruppo.Tipo = ditteDB.Tipo;
                return dirittoGruppo;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
                return null;
            }
        }

        /// <summary>
        /// Valorizza il record DirittiGruppi del database con i dati dell'oggetto corrente
        /// </summary>
        /// <returns></returns>
        private DB.DirittiGruppi ValorizzaRecordDirittiGruppiByDB()
        {
            string NomeMetodo = "ValorizzaRecordDirittiGruppiByDB";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                // Builds a new DB record rather than loading the existing one, so only the six
                // mapped fields carry values into Insert, Update or Delete.
                DB.DirittiGruppi dirittiGrupp = new DB.DirittiGruppi();

                dirittiGrupp.Codice = this.Codice;
                dirittiGrupp.CodGruppo = this.CodGruppo;
                // Booleans are stored as "S" for true and "N" for false, the same encoding the
                // readers decode.
                dirittiGrupp.CopiaFile = this.CopiaFile ? "S" : "N";
                dirittiGrupp.Lettura = this.Lettura ? "S" : "N";
                dirittiGrupp.Scrittura = this.Scrittura ? "S" : "N";
                dirittiGrupp.Tipo = this.Tipo;

                return dirittiGrupp;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderPerGestore, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
                return null;
            }
        }

        /// <summary>
        /// Replaces all permission rows of one object (type plus code) with the given list in a
        /// single transaction. It returns true on success and false after reporting the first
        /// problem found. Entries whose Codice is 0 are first given the target code, so rows for a
        /// not-yet-saved object can be prepared with code 0. When codice itself is 0 the checks
        /// still run but nothing is written, and the method returns true.
        /// </summary>
        public static bool SetDirittiGruppoDaOggetto(List<ClsDirittiGruppi> lst, string tipo, int codice)
        {
            string NomeMetodo = "SetDirittiGruppoDaOggetto";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            bool ret = true;
            try
            {
                // Only "C", "F" and "T" are accepted; for example tipo "X" reports
                // TipoRecordDaCopiareErrato with the code and returns false before any database
                // access.
                if ((tipo != "C") && (tipo != "F") && (tipo != "T"))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, Utility.clsErrori.enumTipoErrore.TipoRecordDaCopiareErrato, Utility.ClsStrutture.enumTipoErrore.Visualizza, codice.ToString());
                    return false;
                }

                if (ret)
                {
                    // For tables and perspectives the existence check is skipped when codice is 0.
                    // A missing table returns immediately, while a missing perspective only clears
                    // ret, so later steps are skipped through the ret checks.
                    if ((tipo == "T") && (codice != 0))
                    {
                        if (DB.Tabelle.GetByPk(codice) == null)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, Utility.clsErrori.enumTipoErrore.TabellaNonPresente, Utility.ClsStrutture.enumTipoErrore.Visualizza);
                            return false;
                        }
                    }
                    if ((tipo == "C") && (codice != 0))
                    {
                        if (DB.TestataProspettiva.GetByPk(codice) == null)
                        {
                            ret = false;
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, Utility.clsErrori.enumTipoErrore.ProspettivaNonPresenteInTestataProspettiva, Utility.ClsStrutture.enumTipoErrore.Visualizza);

                        }
                    }
                    // Unlike "T" and "C", the dossier check runs even when codice is 0, so a
                    // dossier with code 0 must exist for the call to succeed.
                    if ((tipo == "F") && (DB.Fascicoli_Testa.GetByPk(codice) == null))
                    {
                        ret = false;
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, Utility.clsErrori.enumTipoErrore.FascicoloNonPresenteInTestaFascicoli, Utility.ClsStrutture.enumTipoErrore.Visualizza);
                    }
                }
                // Runs only when the type and the referenced object passed; a null list throws
                // here and is reported through the catch, returning false.
                if (ret)
                {
                    // per i nuovi oggetti devono essere salvati con codice 0, lo script di inserimento ritorna il codice inserito e 
                    // in questo metodo faccio questo giro per non rifare un altro script sql
                    for (int i = 0; i < lst.Count; i++)
                    {
                        // Mutates the caller's list entries in place; for example with codice 42,
                        // an entry holding Codice 0 becomes 42, while one holding 7 keeps 7 and
                        // fails the match check below.
                        if (lst[i].Codice == 0)
                            lst[i].Codice = codice;
                    }

                    //Check dei codici gruppi e dell'oggetto a cui associare i gruppi
                    foreach (ClsDirittiGruppi rec in lst)
                    {
                        // An unknown group clears ret without a message and the loop goes on. A
                        // known group whose code or type differs from the target reports
                        // RecordDaCopiareErrato with both pairs and returns false at once.
                        if (DB.Gruppi_Anagrafe.GetByPk(rec.CodGruppo) == null)
                        {
                            ret = false;
                        }
                        else if (rec.Codice != codice || rec.Tipo != tipo)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, Utility.clsErrori.enumTipoErrore.RecordDaCopiareErrato, Utility.ClsStrutture.enumTipoErrore.Visualizza, rec.codice.ToString(), codice.ToString(), rec.Tipo, tipo);
                            return false;
                        }
                    }
                }
                //Se tutto ok elimino e inserisco
                if (ret && codice != 0)
                {
                    // The existing rows of the object are fetched so that each can be queued as a
                    // delete before the inserts; all commands go into one collection.
                    DB.DirittiGruppi_Collection dirittiGruppiColl = DB.DirittiGruppi.GetByTipoCodice(tipo, codice);
                    TnetSqlCommandCollection trans = new TnetSqlCommandCollection();

                    if (dirittiGruppiColl != null)
                    {
                        // Deletes are queued first, so rows for groups left out of the new list
                        // disappear and groups in the list are re-created with the new flags.
                        foreach (DB.DirittiGruppi rec in dirittiGruppiColl)
                            trans.AddCommand(rec.GetDeleteCommand());
                    }
                    // Each entry is written with "S"/"N" flags. The delete and insert commands are
                    // queued in this order and run together in one ExecuteTransaction call.
                    foreach (ClsDirittiGruppi rec in lst)
                    {
                        DB.DirittiGruppi newDato = new DB.DirittiGruppi();
                        newDato.CodGruppo = rec.CodGruppo;
                        newDato.Codice = rec.Codice;
                        newDato.CopiaFile = rec.CopiaFile ? "S" : "N";
                        newDato.Lettura = rec.Lettura ? "S" : "N";
                        newDato.Scrittura = rec.Scrittura ? "S" : "N";
                        newDato.Tipo = rec.Tipo;
                        trans.AddCommand(newDato.GetInsertCommand());
                    }


                    // Any exception from the transaction is caught below, reported, and turns the
                    // result into false.
                    TnetSql.ExecuteTransaction(trans);
                }
            }
            catch (Exception ex)
            {
                ret = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
            }

            return ret;
        }

        /// <summary>
        /// Replaces all rows of one group for one object type with the given list in a single
        /// transaction. The type and the group's existence are checked. The list entries are
        /// inserted with their own group, type and code values, without checking them against tipo
        /// or codGruppo.
        /// </summary>
        public static bool SetDirittiGruppoDaGruppo(List<ClsDirittiGruppi> lst, string tipo, string codGruppo)
        {
            string NomeMetodo = "SetDirittiGruppoDaGruppo";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            bool ret = true;
            try
            {
                // A bad type only clears ret and reports, so the group check below is skipped
                // through ret rather than by an early return.
                if ((tipo != "C") && (tipo != "F") && (tipo != "T"))
                {
                    ret = false;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, Utility.clsErrori.enumTipoErrore.TipoRecordDaCopiareErrato, Utility.ClsStrutture.enumTipoErrore.Visualizza, codGruppo);
                }
                if (ret && DB.Gruppi_Anagrafe.GetByPk(codGruppo) == null)
                {
                    ret = false;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, Utility.clsErrori.enumTipoErrore.GruppoNonPresente, Utility.ClsStrutture.enumTipoErrore.Visualizza);
                }
                if (ret)
                {
                    // The delete set is limited to this group and type, so rows for the same group
                    // under other types are untouched.
                    DB.DirittiGruppi_Collection dirittiGruppiColl = DB.DirittiGruppi.GetByTipoCodiceGruppo(tipo, codGruppo);
                    TnetSqlCommandCollection trans = new TnetSqlCommandCollection();

                    if (dirittiGruppiColl != null)
                    {
                        foreach (DB.DirittiGruppi rec in dirittiGruppiColl)
                            trans.AddCommand(rec.GetDeleteCommand());
                    }
                    // Inserts use each entry's own Tipo; an entry with a different type is still
                    // inserted, while the deletes above covered only tipo.
                    foreach (ClsDirittiGruppi rec in lst)
                    {
                        DB.DirittiGruppi newDato = new DB.DirittiGruppi();
                        newDato.CodGruppo = rec.CodGruppo;
                        newDato.Codice = rec.Codice;
                        newDato.CopiaFile = rec.CopiaFile ? "S" : "N";
                        newDato.Lettura = rec.Lettura ? "S" : "N";
                        newDato.Scrittura = rec.Scrittura ? "S" : "N";
                        newDato.Tipo = rec.Tipo;

                        trans.AddCommand(newDato.GetInsertCommand());
                    }


                    // Deletes and inserts run together in one ExecuteTransaction call; a failure
                    // is reported as a save error and returns false.
                    TnetSql.ExecuteTransaction(trans);
                }
            }
            catch (Exception ex)
            {
                ret = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
            }

            return ret;
        }

        /// <summary>
        /// Builds, without running, the commands that replace every permission row of a group
        /// across all three types "C", "F" and "T". The caller can then add them to a larger
        /// transaction. Returns null when the group does not exist or an exception occurs, so
        /// callers must check for null before executing.
        /// </summary>
        public static TnetSqlCommandCollection SqlCommandSetDirittiGruppoDaGruppo(List<ClsDirittiGruppi> lst, string codGruppo)
        {
            string NomeMetodo = "SqlCommandSetDirittiGruppoDaGruppo";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            TnetSqlCommandCollection trans = new TnetSqlCommandCollection();
            bool ret = true;
            try
            {
                // ret is always true at this point; the group must exist in Gruppi_Anagrafe,
                // otherwise GruppoNonPresente is reported and null is returned.
                if (ret && DB.Gruppi_Anagrafe.GetByPk(codGruppo) == null)
                {
                    ret = false;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, Utility.clsErrori.enumTipoErrore.GruppoNonPresente, Utility.ClsStrutture.enumTipoErrore.Visualizza);
                }
                if (ret)
                {
                    // Rows of the three types are merged into one collection; a null result for a
                    // type is skipped, so each type adds zero or more deletes.
                    DB.DirittiGruppi_Collection dirittiGruppiColl = new DB.DirittiGruppi_Collection();
                    DB.DirittiGruppi_Collection dirittiGruppiCollC = DB.DirittiGruppi.GetByTipoCodiceGruppo("C", codGruppo);
                    DB.DirittiGruppi_Collection dirittiGruppiCollF = DB.DirittiGruppi.GetByTipoCodiceGruppo("F", codGruppo);
                    DB.DirittiGruppi_Collection dirittiGruppiCollT = DB.DirittiGruppi.GetByTipoCodiceGruppo("T", codGruppo);

                    if (dirittiGruppiCollC != null)
                    {
                        dirittiGruppiColl.AddRange(dirittiGruppiCollC);
                    }
                    if (dirittiGruppiCollF != null)
                    {
                        dirittiGruppiColl.AddRange(dirittiGruppiCollF);
                    }
                    if (dirittiGruppiCollT != null)
                    {
                        dirittiGruppiColl.AddRange(dirittiGruppiCollT);
                    }

                    if (dirittiGruppiColl != null)
                    {
                        foreach (DB.DirittiGruppi rec in dirittiGruppiColl)
                            trans.AddCommand(rec.GetDeleteCommand());
                    }
                    // Every list entry becomes an insert queued after all deletes, with no check
                    // of its group or type.
                    foreach (ClsDirittiGruppi rec in lst)
                    {
                        DB.DirittiGruppi newDato = new DB.DirittiGruppi();
                        newDato.CodGruppo = rec.CodGruppo;
                        newDato.Codice = rec.Codice;
                        newDato.CopiaFile = rec.CopiaFile ? "S" : "N";
                        newDato.Lettura = rec.Lettura ? "S" : "N";
                        newDato.Scrittura = rec.Scrittura ? "S" : "N";
                        newDato.Tipo = rec.Tipo;

                        trans.AddCommand(newDato.GetInsertCommand());
                    }
                }
            }
            catch (Exception ex)
            {
                ret = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
            }

            // An empty list still yields a non-null collection holding only the deletes, which
            // clears all the group's rights when executed.
            if (ret)
                return trans;
            return null;
        }
        /// <summary>
        /// Fills lst with the stored rights of one object, with the administrator override, then
        /// appends an entry with all flags false for each registered group that has no row. Returns
        /// true on success; on an exception it reports, returns false, and lst holds whatever was
        /// added before the failure.
        /// </summary>
        public static bool GetDirittiGruppiDaOggetto(string tipo, int codice, out List<ClsDirittiGruppi> lst)
        {
            string NomeMetodo = "GetDirittiGruppiDaOggetto";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            //Inizializzo
            bool ret = false;
            // The out list is created before the try, so callers always receive a non-null list
            // even when false is returned.
            lst = new List<ClsDirittiGruppi>();

            try
            {
                // The type is not validated here; an unknown type simply yields whatever rows the
                // DB query returns for it.
                DB.DirittiGruppi_Collection dirittiGruppiColl = DB.DirittiGruppi.GetByTipoCodice(tipo, codice);

                if (dirittiGruppiColl != null)
                {
                    foreach (DB.DirittiGruppi rec in dirittiGruppiColl)
                    {
                        ClsDirittiGruppi el = new ClsDirittiGruppi();

                        el.CodGruppo = rec.CodGruppo;
                        el.Codice = rec.Codice;
                        el.Tipo = rec.Tipo;
                        // Equals is called on the stored string, so a null flag column throws, and
                        // the catch turns that into a false return.
                        el.CopiaFile = rec.CopiaFile.Equals("S") ? true : false;
                        el.Lettura = rec.Lettura.Equals("S") ? true : false;
                        el.Scrittura = rec.Scrittura.Equals("S") ? true : false;

                        // Only stored rows get the administrator override; the appended
                        // placeholder entries below always keep all flags false in this overload.
                        ClsGruppi gr = ClsGruppi.GetByPk(el.CodGruppo);

                        if (gr != null)
                        {
                            if (gr.IsAmministratore)
                            {
                                el.Scrittura = true;
                                el.Lettura = true;
                                el.CopiaFile = true;
                            }
                        }

                        lst.Add(el);
                    }
                }


                //Metto in coda i gruppi non ancora associati
                DB.Gruppi_Anagrafe_Collection gPresCol = DB.Gruppi_Anagrafe.GetAllCollection();
                // The nested search compares group codes, so the work is about registered groups
                // times list size; a group already in the list, stored or appended earlier, is not
                // added again.
                bool trovato = false;
                if (gPresCol != null)
                {
                    // For example, with groups A, B and C registered and a stored row only for B,
                    // the result is B as stored followed by A and C with no rights, in the order
                    // the registry returns them.
                    foreach (DB.Gruppi_Anagrafe rec in gPresCol)
                    {
                        trovato = false;
                        foreach (ClsDirittiGruppi el in lst)
                        {
                            if (rec.CodGruppo == el.CodGruppo)
                            {
                                trovato = true;
                                break;
                            }
                        }
                        if (!trovato)
                        {
                            ClsDirittiGruppi el = new ClsDirittiGruppi();
                            el.CodGruppo = rec.CodGruppo;
                            el.Codice = codice;
                            el.Tipo = tipo;
                            el.CopiaFile = false;
                            el.Lettura = false;
                            el.Scrittura = false;

                            lst.Add(el);
                        }
                    }
                }
                // Reached only when every lookup succeeded; a null group registry still counts as
                // success with just the stored rows.
                ret = true;
            }
            catch (Exception ex)
            {
                ret = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
            }

            return ret;
        }

        // reso ritorno tipizzato
        public static List<ClsDirittiGruppi> GetDirittiGruppiDaOggetto(string tipo, int codice)
        {
            // Returns the same list as the bool overload, except that placeholder entries for
            // administrator groups get all flags true unless tipo is "F". There is no try/catch,
            // so a DB failure or a null flag string throws to the caller instead of being
            // reported.
            string NomeMetodo = "GetDirittiGruppiDaOggetto";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            //Inizializzo
            List<ClsDirittiGruppi> lst = new List<ClsDirittiGruppi>();
            // A null collection means no stored rows; the list then holds only the placeholders
            // for registered groups.
            DB.DirittiGruppi_Collection dirittiGruppiColl = DB.DirittiGruppi.GetByTipoCodice(tipo, codice);

            if (dirittiGruppiColl != null)
            {
                foreach (DB.DirittiGruppi rec in dirittiGruppiColl)
                {
                    ClsDirittiGruppi el = new ClsDirittiGruppi();

                    el.CodGruppo = rec.CodGruppo;
                    el.Codice = rec.Codice;
                    el.Tipo = rec.Tipo;
                    el.CopiaFile = rec.CopiaFile.Equals("S") ? true : false;
                    el.Lettura = rec.Lettura.Equals("S") ? true : false;
                    el.Scrittura = rec.Scrittura.Equals("S") ? true : false;

                    ClsGruppi gr = ClsGruppi.GetByPk(el.CodGruppo);

                    if (gr != null)
                    {
                        if (gr.IsAmministratore)
                        {
                            el.Scrittura = true;
                            el.Lettura = true;
                            el.CopiaFile = true;
                        }
                    }

                    lst.Add(el);
                }
            }


            //Metto in coda i gruppi non ancora associati
            DB.Gruppi_Anagrafe_Collection gPresCol = DB.Gruppi_Anagrafe.GetAllCollection();
            // trovato is reset for each registered group; a match on CodGruppo skips the group,
            // otherwise a placeholder with the target type and code is appended.
            bool trovato = false;
            if (gPresCol != null)
            {
                foreach (DB.Gruppi_Anagrafe rec in gPresCol)
                {
                    trovato = false;

                    foreach (ClsDirittiGruppi el in lst)
                    {
                        if (rec.CodGruppo == el.CodGruppo)
                        {
                            trovato = true;
                            break;
                        }

                    }
                    if (!trovato)
                    {
                        ClsDirittiGruppi el = new ClsDirittiGruppi();
                        el.CodGruppo = rec.CodGruppo;
                        el.Codice = codice;
                        el.Tipo = tipo;
                        el.CopiaFile = false;
                        el.Lettura = false;
                        el.Scrittura = false;

                        // For dossiers ("F") placeholders stay all false even for administrators,
                        // while stored dossier rows above still get the override.
                        if (!tipo.Equals("F"))
                        {
                            ClsGruppi gr = ClsGruppi.GetByPk(el.CodGruppo);

                            if (gr != null)
                            {
                                if (gr.IsAmministratore)
                                {
                                    el.Scrittura = true;
                                    el.Lettura = true;
                                    el.CopiaFile = true;
                                }
                            }
                        }

                        lst.Add(el);
                    }
                }
            }

            // The list is never null; it is empty only when there are no stored rows and no
            // registered groups.
            return lst;
        }

        // reso ritorno tipizzato
        public static List<ClsDirittiGruppi> GetDirittiGruppiDaGruppi(string tipo, string codGruppo)
        {
            // Lists the rights of one group over every object of one type, each with the object's
            // description. Stored rows whose object no longer exists are dropped. Every object of
            // the type without a row is then appended with all flags false, or all true for an
            // administrator group when the type is "C" or "T". An unknown type gives an empty
            // list, and any exception gives null after reporting.
            string NomeMetodo = "GetDirittiGruppiDaGruppi";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            //Inizializzo

            List<ClsDirittiGruppi> lst = new List<ClsDirittiGruppi>();

            try
            {
                // Stored rows are read with their flags as written; this method applies no
                // administrator override to them.
                DB.DirittiGruppi_Collection dirittiGruppiColl = DB.DirittiGruppi.GetByTipoCodiceGruppo(tipo, codGruppo);

                if (dirittiGruppiColl != null)
                {
                    foreach (DB.DirittiGruppi recd in dirittiGruppiColl)
                    {
                        ClsDirittiGruppi el = new ClsDirittiGruppi();

                        el.CodGruppo = recd.CodGruppo;
                        el.Codice = recd.Codice;
                        // One lookup runs per stored row to fetch the description; when the
                        // referenced table, perspective or dossier is missing the row is not added
                        // at all.
                        if (tipo == "T")
                        {
                            DB.Tabelle recT = DB.Tabelle.GetByPk(recd.Codice);
                            if (recT != null)
                            {
                                el.DescrizioneOggetto = recT.Descrizione;
                                el.Tipo = recd.Tipo;
                                el.CopiaFile = recd.CopiaFile.Equals("S") ? true : false;
                                el.Lettura = recd.Lettura.Equals("S") ? true : false;
                                el.Scrittura = recd.Scrittura.Equals("S") ? true : false;
                                lst.Add(el);
                            }
                        }
                        else if (tipo == "C")
                        {
                            DB.TestataProspettiva rec = DB.TestataProspettiva.GetByPk(recd.Codice);
                            if (rec != null)
                            {
                                el.DescrizioneOggetto = rec.Descrizione;
                                el.Tipo = recd.Tipo;
                                el.CopiaFile = recd.CopiaFile.Equals("S") ? true : false;
                                el.Lettura = recd.Lettura.Equals("S") ? true : false;
                                el.Scrittura = recd.Scrittura.Equals("S") ? true : false;
                                lst.Add(el);
                            }
                        }
                        else if (tipo == "F")
                        {
                            DB.Fascicoli_Testa rec = DB.Fascicoli_Testa.GetByPk(recd.Codice);
                            if (rec != null)
                            {
                                el.DescrizioneOggetto = rec.Descrizione;
                                el.Tipo = recd.Tipo;
                                el.CopiaFile = recd.CopiaFile.Equals("S") ? true : false;
                                el.Lettura = recd.Lettura.Equals("S") ? true : false;
                                el.Scrittura = recd.Scrittura.Equals("S") ? true : false;
                                lst.Add(el);
                            }
                        }
                    }
                }

                // The object's code is compared with the codes already in the list; for example,
                // perspectives 1, 2 and 3 with a stored row only for 2 give 2 as stored, then 1
                // and 3 as new entries.
                if (tipo == "C")
                {
                    DB.TestataProspettiva_Collection recC = DB.TestataProspettiva.GetAllCollection();
                    bool trovato = false;
                    if (recC != null)
                    {
                        foreach (DB.TestataProspettiva recL in recC)
                        {
                            trovato = false;

                            foreach (ClsDirittiGruppi el in lst)
                            {
                                if (recL.Codice == el.Codice)
                                {
                                    trovato = true;
                                    break;
                                }

                            }
                            // New perspective entries take the group and type from the arguments;
                            // the group lookup is repeated for each one, and administrators get
                            // all three flags.
                            if (!trovato)
                            {
                                ClsDirittiGruppi el = new ClsDirittiGruppi();
                                el.CodGruppo = codGruppo;
                                el.Codice = recL.Codice;
                                el.Tipo = tipo;
                                el.DescrizioneOggetto = recL.Descrizione;
                                el.CopiaFile = false;
                                el.Lettura = false;
                                el.Scrittura = false;

                                // If the group is not found no override applies, so the entry
                                // keeps all flags false.
                                ClsGruppi gr = ClsGruppi.GetByPk(el.CodGruppo);

                                if (gr != null)
                                {
                                    if (gr.IsAmministratore)
                                    {
                                        el.Scrittura = true;
                                        el.Lettura = true;
                                        el.CopiaFile = true;
                                    }
                                }

                                lst.Add(el);
                            }
                        }
                    }
                }
                else if (tipo == "T")
                {
                    DB.Tabelle_Collection recC = DB.Tabelle.GetAllCollection();
                    bool trovato = false;
                    if (recC != null)
                    {
                        foreach (DB.Tabelle recL in recC)
                        {
                            trovato = false;

                            foreach (ClsDirittiGruppi el in lst)
                            {
                                if (recL.Codice == el.Codice)
                                {
                                    trovato = true;
                                    break;
                                }

                            }
                            if (!trovato)
                            {
                                ClsDirittiGruppi el = new ClsDirittiGruppi();
                                el.CodGruppo = codGruppo;
                                el.Codice = recL.Codice;
                                el.Tipo = tipo;
                                el.DescrizioneOggetto = recL.Descrizione;
                                el.CopiaFile = false;
                                el.Lettura = false;
                                el.Scrittura = false;

                                ClsGruppi gr = ClsGruppi.GetByPk(el.CodGruppo);

                                if (gr != null)
                                {
                                    if (gr.IsAmministratore)
                                    {
                                        el.Scrittura = true;
                                        el.Lettura = true;
                                        el.CopiaFile = true;
                                    }
                                }

                                lst.Add(el);
                            }
                        }
                    }
                }
                else if (tipo == "F")
                {
                    // Dossiers are handled like the other types, except that the appended entries
                    // never get the administrator override.
                    DB.Fascicoli_Testa_Collection recC = DB.Fascicoli_Testa.GetAllCollection();
                    bool trovato = false;
                    if (recC != null)
                    {
                        foreach (DB.Fascicoli_Testa recL in recC)
                        {
                            trovato = false;

                            foreach (ClsDirittiGruppi el in lst)
                            {
                                if (recL.Codice == el.Codice)
                                {
                                    trovato = true;
                                    break;
                                }

                            }
                            if (!trovato)
                            {
                                // The dossier's description is copied so the caller can show every
                                // dossier even when no row exists for it.
                                ClsDirittiGruppi el = new ClsDirittiGruppi();
                                el.CodGruppo = codGruppo;
                                el.Codice = recL.Codice;
                                el.Tipo = tipo;
                                el.DescrizioneOggetto = recL.Descrizione;
                                el.CopiaFile = false;
                                el.Lettura = false;
                                el.Scrittura = false;
                                lst.Add(el);
                            }
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // On an exception the partly built list is dropped and null is returned, so
                // callers must tell null apart from an empty list.
                lst = null;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
            }

            return lst;
        }

        /// <summary>
        ///Restituisce la lista di DirittiGruppi validi e pronti per essere salvati nel database di protocollo
        ///     Viene effettuato un controllo sui dati immessi
        /// </summary>
        public static List<DB.DirittiGruppi> GetListaDirittiGruppiByBF(List<ClsDirittiGruppi> lstDirittiGruppi)
        {
            // Maps each business entry to a new DB record in "S"/"N" form without writing
            // anything. A null entry is reported by GetDirittiGruppoDB and added as null, so the
            // output keeps the input's length and order. A null input list throws inside the try
            // and yields null.
            string NomeMetodo = "GetListaDirittiGruppiByBF";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);
            List<DB.DirittiGruppi> lista = new List<DB.DirittiGruppi>();

            try
            {

                // A failure on one entry is caught here and discards the whole result, so no
                // partial list is returned.
                foreach (ClsDirittiGruppi rec in lstDirittiGruppi)
                {
                    DB.DirittiGruppi dir = GetDirittiGruppoDB(rec);
                    lista.Add(dir);
                }

                return lista;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, ex.ToString(), Utility.ClsStrutture.enumTipoErrore.Salva);
                return null;
            }
        }

        /// <summary>
        /// Restituisce il record DirittiGruppi database dalla struttura dati DiritiGruppi di Protocollo. Aggiungo un controllo sui dati immessi
        /// </summary>
        /// <param name="dirittiGruppoBF"></param>
        /// <returns></returns>
        private static DB.DirittiGruppi GetDirittiGruppoDB(ClsDirittiGruppi dirittiGruppoBF)
        {
            string NomeMetodo = "GetDirittiGruppoDB";
            string NomeFunzione = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            // This is the only check on the entry: a null entry reports NonPresenteNullo and
            // returns null; other fields, including an empty or unknown Tipo, are copied as they
            // are.
            if (dirittiGruppoBF == null)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, NomeFunzione, Utility.clsErrori.enumTipoErrore.NonPresenteNullo, Utility.ClsStrutture.enumTipoErrore.Visualizza);
                return null;
            }
            // There is no try/catch here; an exception while copying propagates to
            // GetListaDirittiGruppiByBF, which reports it.
            DB.DirittiGruppi dirittiGruppo = new DB.DirittiGruppi();

            dirittiGruppo.CodGruppo = dirittiGruppoBF.CodGruppo;
            dirittiGruppo.Codice = dirittiGruppoBF.Codice;
            dirittiGruppo.CopiaFile = dirittiGruppoBF.CopiaFile ? "S" : "N";
            dirittiGruppo.Lettura = dirittiGruppoBF.Lettura ? "S" : "N";
            dirittiGruppo.Scrittura = dirittiGruppoBF.Scrittura ? "S" : "N";
            dirittiGruppo.Tipo = dirittiGruppoBF.Tipo;

            return dirittiGruppo;
        }

        #endregion
        #endregion
    }
}
