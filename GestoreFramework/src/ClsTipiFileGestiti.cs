/*
 * Manages which file extensions each group is allowed, mapping DB.TipiFileGestiti rows to objects
 * with a group code, an extension and a description. Reads go through GetCollection, through
 * GetTipiFile for one group, or through GetTipiFileByUtenteCorrente for the groups of the
 * logged-in user; the last two return success as a bool and the list through an out parameter.
 * Writes replace a group's whole set: SetTipiFile queues a delete for each existing row and an
 * insert for each new item and runs them in one ExecuteTransaction call.
 * SqlCommandTipiFileGestitiDaGruppo builds the same commands and hands them back instead. The
 * IsFileEsistente overloads search a list for one extension or for any repeated one.
 */
using System;
using System.Collections.Generic;
using System.Data.SqlClient;
using System.Web;
using System.Web.Security;
using System.Web.UI;
using System.Web.UI.WebControls;
using System.Web.UI.WebControls.WebParts;
using System.Web.UI.HtmlControls;
using Utility;
using DB;

namespace GestoreFramework
{
    public class ClsTipiFileGestiti : GestoreFramework.Cls_Base
    {
        #region Variabili classe

        private const string NomeClasse = "ClsTipiFileGestiti";
        /// <summary>
        /// Public and static, so callers can set the sender that the static methods pass to the
        /// error reporter, since those methods have no senderPerGestore. One value is shared by all
        /// callers.
        /// </summary>
        public static object senderStatico;
        private string codGruppo;
        private string estensione;
        private string descrizione;

        #endregion

        #region  Costruttori
        public ClsTipiFileGestiti() : base() { }

        public ClsTipiFileGestiti(object sender) : base(sender) { }

        #endregion


        #region Proprietà

        public string CodGruppo
        {
            get { return this.codGruppo; }
            set { this.codGruppo = value; }
        }

        public string Estensione
        {
            get { return this.estensione; }
            set { this.estensione = value; }
        }

        public string Descrizione
        {
            get { return this.descrizione; }
            set { this.descrizione = value; }
        }
        #endregion

        #region Public

        /// <summary>
        /// Ritorna la collezione di tutti i tipi di file gestiti.
        /// </summary>
        /// <returns></returns>
        public TipiFileGestiti_Collection GetCollection()
        {
            // Creates the result from the DB collection so it takes over that collection's paging
            // total, then appends one converted item per record. A failed conversion appends null.
            string NomeMetodo = "GetCollection";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                DB.TipiFileGestiti_Collection collDB = DB.TipiFileGestiti.GetAllCollection();
                ClsTipiFileGestiti.TipiFileGestiti_Collection coll = new TipiFileGestiti_Collection(collDB);

                foreach (DB.TipiFileGestiti el in collDB)
                {
                    coll.Add(this.GetTipiFileGestitiByDB(el));
                }

                return coll;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return null;
            }
        }

        [Serializable]
        public class TipiFileGestiti_Collection : List<ClsTipiFileGestiti>
        {
            private int _totaleRighePerPaginazione;

            /// <summary>
            /// The only constructor: it copies TotaleRighePerPaginazione from the DB collection, so
            /// it throws when collDB is null.
            /// </summary>
            public TipiFileGestiti_Collection(DB.TipiFileGestiti_Collection collDB)
            {
                this.TotaleRighePerPaginazione = collDB.TotaleRighePerPaginazione;
            }

            public int TotaleRighePerPaginazione
            {
                get { return this._totaleRighePerPaginazione; }
                set { this._totaleRighePerPaginazione = value; }
            }
        }

        #endregion

        #region Metodi Pubblici

        /// <summary>
        /// Replaces the extensions of codGruppo with lst. Example: if the group holds pdf and jpg
        /// and lst holds only tif, the batch has two deletes followed by one insert. An empty lst
        /// leaves only the deletes, which clears the group.
        /// </summary>
        public static bool SetTipiFile(List<ClsTipiFileGestiti> lst, string codGruppo)
        {
            string NomeMetodo = "SetTipiFile";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            bool res = true;
            try
            {

                // An unknown group stops here before any command is built. The error is reported
                // with code base473 at level Informazione, with codGruppo as its argument, and
                // false is returned.
                if (DB.Gruppi_Anagrafe.GetByPk(codGruppo) == null)
                {
                    res = false;
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsTipiFileGestiti.senderStatico, Chiamante, clsErrori.enumTipoErrore.base473, enumTipoErrore.Informazione, codGruppo);
                    return res;
                }

                DB.TipiFileGestiti_Collection collDB = DB.TipiFileGestiti.GetByGruppo(codGruppo);
                TnetSqlCommandCollection coll = new TnetSqlCommandCollection();

                // Deletes are queued before the inserts, so the old rows are removed ahead of the
                // new set within the same batch.
                if (collDB != null)
                {
                    foreach (DB.TipiFileGestiti el in collDB)
                    {
                        coll.AddCommand(el.GetDeleteCommand());
                    }
                }

                foreach (ClsTipiFileGestiti el in lst)
                {
                    DB.TipiFileGestiti tipiFileGestitiDB = new DB.TipiFileGestiti();

                    tipiFileGestitiDB.CodGruppo = codGruppo;
                    // A missing description is stored as an empty string rather than null; the
                    // extension is copied as given, and every row takes codGruppo from the
                    // argument.
                    if (el.Descrizione == null)
                    {
                        tipiFileGestitiDB.Descrizione = string.Empty;
                    }
                    else
                    {
                        tipiFileGestitiDB.Descrizione = el.Descrizione;
                    }
                    tipiFileGestitiDB.Estensione = el.Estensione;

                    coll.AddCommand(tipiFileGestitiDB.GetInsertCommand());
                }

                // All deletes and inserts go to the database in a single ExecuteTransaction call.
                // An exception from it is caught below and sets res to false.
                TnetSql.ExecuteTransaction(coll);
            }
            catch (Exception ex)
            {
                res = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
            }
            return res;
        }

        /// <summary>
        /// Valorizza il parametro di ritorno out con la collezione dei tipi file attualmente gestiti dal sistema.
        /// </summary>
        /// <param name="lstTipiFile"></param>
        /// <returns></returns>
        public static bool GetTipiFileByUtenteCorrente(out List<ClsTipiFileGestiti> lstTipiFile)
        {
            string NomeMetodo = "GetTipiFile";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            bool res = true;
            List<ClsTipiFileGestiti> lst = new List<ClsTipiFileGestiti>();
            // Starts from an empty collection, so when the user's groups cannot be read the method
            // still succeeds with an empty list.
            DB.TipiFileGestiti_Collection collDB = new DB.TipiFileGestiti_Collection();
            try
            {
                string pagamento = "";
                // The groups of ClsFramework.Login come back through the out string pagamento,
                // which is passed whole to GetByGruppi. If the call returns false, no query runs.
                if (Gruppi_AssociazioneUtenti.GetGruppiAppartenenzaUtente(ClsFramework.Login, out pagamento))
                {
                    collDB = DB.TipiFileGestiti.GetByGruppi(pagamento);
                }
                if (collDB != null)
                {
                    foreach (DB.TipiFileGestiti el in collDB)
                    {
                        ClsTipiFileGestiti tipiFileGestitiDB = new ClsTipiFileGestiti();
                        tipiFileGestitiDB.CodGruppo = el.CodGruppo;
                        tipiFileGestitiDB.Descrizione = el.Descrizione;
                        tipiFileGestitiDB.Estensione = el.Estensione;
                        lst.Add(tipiFileGestitiDB);
                    }
                }

                // lstTipiFile is null only after an exception; otherwise it holds a list, possibly
                // empty, and the method returns true.
                lstTipiFile = lst;
            }
            catch (Exception ex)
            {
                lstTipiFile = null;
                res = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
            }

            return res;
        }

        /// <summary>
        /// Valorizza il parametro di ritorno out con la collezione dei tipi file attualmente gestiti dal sistema.
        /// </summary>
        /// <param name="lstTipiFile"></param>
        /// <returns></returns>
        public static bool GetTipiFile(string codGruppo,out List<ClsTipiFileGestiti> lstTipiFile)
        {
            // Reads one group's extensions without checking that the group exists. Each item takes
            // its CodGruppo from the argument rather than from the record. The method returns
            // false with a null list only when an exception occurs.
            string NomeMetodo = "GetTipiFile";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            bool res = true;
            List<ClsTipiFileGestiti> lst = new List<ClsTipiFileGestiti>();
            DB.TipiFileGestiti_Collection collDB = new DB.TipiFileGestiti_Collection();
            try
            {
                collDB = DB.TipiFileGestiti.GetByGruppo(codGruppo);
                if (collDB != null)
                {
                    foreach (DB.TipiFileGestiti el in collDB)
                    {
                        ClsTipiFileGestiti tipiFileGestitiDB = new ClsTipiFileGestiti();
                        tipiFileGestitiDB.CodGruppo = codGruppo;
                        tipiFileGestitiDB.Descrizione = el.Descrizione;
                        tipiFileGestitiDB.Estensione = el.Estensione;
                        lst.Add(tipiFileGestitiDB);
                    }
                }

                lstTipiFile = lst;
            }
            catch (Exception ex)
            {
                lstTipiFile = null;
                res = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(senderStatico, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
            }

            return res;
        }

        /// <summary>
        /// Compares with string.Equals, which is ordinal and case-sensitive, so "PDF" does not
        /// match "pdf". The loop keeps going after a match. A null lst or an item with a null
        /// Estensione throws; the exception is reported and the answer found so far is returned.
        /// </summary>
        public bool IsFileEsistente(string estensione, List<ClsTipiFileGestiti> lst)
        {
            string NomeMetodo = "IsFileEsistente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            bool esiste = false;
            try
            {
                foreach (ClsTipiFileGestiti est in lst)
                {
                    if (est.Estensione.Equals(estensione))
                    {
                        esiste = true;
                    }
                }
            }
            catch (System.Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
            }

            return esiste;
        }

        /// <summary>
        /// Returns true when any extension appears more than once. Each item is compared with every
        /// item including itself, so a unique extension counts 1. For pdf, tif, pdf, the first pass
        /// counts 2 and stops with true. The == comparison is case-sensitive, and two null
        /// extensions count as equal.
        /// </summary>
        public bool IsFileEsistente(List<ClsTipiFileGestiti> lst)
        {
            string NomeMetodo = "IsFileEsistente";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            bool ExtDoppiaFlag = false;
            try
            {
                for (int i = 0; i < lst.Count; i++)
                {
                    int count = 0;
                    for (int j = 0; j < lst.Count; j++)
                    {
                        if (lst[i].Estensione == lst[j].Estensione)
                        {
                            count++;
                        }
                    }
                    if (count > 1)
                    {
                        ExtDoppiaFlag = true;
                        break;
                    }
                }
            }
            catch (System.Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
            }

            return ExtDoppiaFlag;
        }

        /// <summary>
        /// Ritorna una collezione di cmd sql
        /// </summary>
        /// <param name="lst">Tipi file da associare al gruppo</param>
        /// <param name="codGruppo">Codice del gruppo</param>
        /// <returns></returns>
        public TnetSqlCommandCollection SqlCommandTipiFileGestitiDaGruppo(List<ClsTipiFileGestiti> lst, string codGruppo)
        {
            // Builds the same delete-then-insert commands as SetTipiFile but does not run them, so
            // a caller can execute them together with its own commands. It returns null, not an
            // empty collection, when the group is missing or an exception occurs.
            string NomeMetodo = "SqlCommandTipiFileGestitiDaGruppo";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            TnetSqlCommandCollection cmdColl = new TnetSqlCommandCollection();

            bool res = true;
            try
            {
                if (res)
                {
                    // Unlike SetTipiFile, this reports a missing group with a plain message at
                    // level Grave.
                    if (DB.Gruppi_Anagrafe.GetByPk(codGruppo) == null)
                    {
                        res = false;
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, "Gruppo: " + codGruppo + " non trovato in Gruppi_Anagrafe.", Cls_Base.enumTipoErrore.Grave);
                    }
                }

                if (res)
                {
                    DB.TipiFileGestiti_Collection collDB = DB.TipiFileGestiti.GetByGruppo(codGruppo);

                    if (collDB != null)
                    {
                        foreach (DB.TipiFileGestiti el in collDB)
                        {
                            cmdColl.AddCommand(el.GetDeleteCommand());
                        }
                    }

                    foreach (ClsTipiFileGestiti el in lst)
                    {
                        DB.TipiFileGestiti tipiFileGestitiDB = new DB.TipiFileGestiti();

                        tipiFileGestitiDB.CodGruppo = codGruppo;
                        if (el.Descrizione == null)
                        {
                            tipiFileGestitiDB.Descrizione = string.Empty;
                        }
                        else
                        {
                            tipiFileGestitiDB.Descrizione = el.Descrizione;
                        }
                        tipiFileGestitiDB.Estensione = el.Estensione;

                        cmdColl.AddCommand(tipiFileGestitiDB.GetInsertCommand());
                    }
                }
            }
            catch (Exception ex)
            {
                res = false;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
            }

            if (res)
            {
                return cmdColl;
            }
            else
            {
                return null;
            }
        }
        #endregion

        #region Metodi Privati

        /// <summary>
        /// Copies the three columns into a new instance built without this instance's sender; a
        /// null record is reported and gives null.
        /// </summary>
        private ClsTipiFileGestiti GetTipiFileGestitiByDB(DB.TipiFileGestiti tipiFileGestitiDB)
        {
            string NomeMetodo = "GetTipiFileGestitiByDB";
            string Chiamante = GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                ClsTipiFileGestiti tipiFileGestiti = new ClsTipiFileGestiti();
                tipiFileGestiti.CodGruppo = tipiFileGestitiDB.CodGruppo;
                tipiFileGestiti.Descrizione = tipiFileGestitiDB.Descrizione;
                tipiFileGestiti.Estensione = tipiFileGestitiDB.Estensione;

                return tipiFileGestiti;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, Chiamante, ex.ToString(), Cls_Base.enumTipoErrore.Grave);
                return null;
            }
        }
        #endregion
    }
}
