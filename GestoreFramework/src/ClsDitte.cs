/*
 * Maps company records (ditte, each a code and a description) between the DB.Ditte data layer and
 * a plain business object, and adds validation, single and bulk replacement, and cascading
 * deletion on top. Read methods fetch DB.Ditte rows and copy each through GetDitteGestitiByDB into
 * a new ClsDitte, then return a Ditte_Collection or a list. Write methods go the other way through
 * ValorizzaRecordDittaByDB, which builds a DB.Ditte from this instance's fields. Most methods
 * catch every exception, report it through ClsGestioneMessaggi.GeneraErrore as BloccoGenerale and
 * return null, 0 or false, so callers detect failure by the return value. ValidaDelete, SetDitte
 * and SetDitta all leave the code DEFAULT alone.
 */
using System;
using System.Collections.Generic;
using System.Data.Common;

using Utility;
using GestoreMessaggi;


namespace GestoreFramework
{
    public class ClsDitte : Cls_Base
    {
        #region Constants

        /// <summary>
        /// Class name passed, together with each method name, to GetChiamante to build the scope
        /// string that error reports carry.
        /// </summary>
        private const string NomeClasse = "ClsDitte";

        #endregion Constants
        /// <summary>
        /// Static, so a single value is shared by every ClsDitte instance rather than held per
        /// object.
        /// </summary>
        public static Object senderStatico;

        #region Classi


        /// <summary>
        /// List of ClsDitte that also carries a row total for paging. It is marked Serializable so
        /// it can pass through .NET serialization together with its items.
        /// </summary>
        [Serializable]
        public class Ditte_Collection : List<ClsDitte>
        {
            #region campi
            /// <summary>
            /// Backing value for TotaleRighePerPaginazione; it stays 0 unless a caller sets it,
            /// because none of the read methods in this class assign it.
            /// </summary>
            private int _totaleRighePerPaginazione;

            #endregion campi

            public Ditte_Collection()
            {
            }
            
            public int TotaleRighePerPaginazione
            {
                get { return _totaleRighePerPaginazione; }
                set { _totaleRighePerPaginazione = value; }
            }
        }


        #endregion

        #region Membri

        #region private
        /// <summary>
        /// Company code: the key passed to DB.Ditte.GetByPk, limited to 15 characters by Valida.
        /// </summary>
        private string codice;
        /// <summary>
        /// Company description; Valida requires it to be non-blank and not already used by another
        /// row.
        /// </summary>
        private string descrizione;
        #endregion

        #region Public
        #endregion

        #endregion Membri

        #region Constructors
        public ClsDitte()
		{
		}

        public ClsDitte(object sender)
            : base(sender)
        {
        }

        public ClsDitte(string codice, string descrizione)
        {
            this.Codice = codice;
            this.Descrizione = descrizione;
        }
        #endregion Constructors

        #region Properties
        #region Pubbliche
        public string Codice
        {
            get
            {
                return codice;
            }
            set
            {
                codice = value;
            }
        }

        public string Descrizione
        {
            get
            {
                return descrizione;
            }
            set
            {
                descrizione = value;
            }
        }

        #endregion
        #endregion Properties

        #region Methods
        #region Pubbliche
        /// <summary>
        /// Loads the companies linked to the current login (ClsFramework.Login) and wraps each row
        /// as a ClsDitte. Returns an empty collection when there are none. After an exception it
        /// reports the error and returns null, so callers must check for null separately from an
        /// empty result.
        /// </summary>
        public ClsDitte.Ditte_Collection GetCollectionForUtenteCorrente()
        {
            string NomeMetodo = "GetCollectionForUtenteCorrente";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Ditte_Collection lstDB = DB.Ditte.GetCollectionForUtenteCorrente(ClsFramework.Login);
                ClsDitte.Ditte_Collection listaGestiti = new ClsDitte.Ditte_Collection();
                foreach (DB.Ditte dititteDB in lstDB)
                {
                    listaGestiti.Add(GetDitteGestitiByDB(dititteDB));
                }
                return listaGestiti;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Same flow as GetCollectionForUtenteCorrente, but the rows come from
        /// DB.Ditte.GetListaDittePerUtente for the current login.
        /// </summary>
        public ClsDitte.Ditte_Collection GetListaDittePerUtente()
        {
            string NomeMetodo = "GetListaDittePerUtente";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Ditte_Collection lstDB = DB.Ditte.GetListaDittePerUtente(ClsFramework.Login);
                ClsDitte.Ditte_Collection listaGestiti = new ClsDitte.Ditte_Collection();
                foreach (DB.Ditte dititteDB in lstDB)
                {
                    listaGestiti.Add(GetDitteGestitiByDB(dititteDB));
                }
                return listaGestiti;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }


        /// <summary>
        /// Returns the companies that DB.Ditte reports as associable with the given business
        /// company id, wrapped one by one; null after a reported exception.
        /// </summary>
        public ClsDitte.Ditte_Collection GetAssociabiliForDbBusinessCollection(string idAziendaBusiness)
        {
            string NomeMetodo = "GetAssociabiliForDbBusinessCollection";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Ditte_Collection lstDB = DB.Ditte.GetAssociabiliForDbBusinessCollection(idAziendaBusiness);
                ClsDitte.Ditte_Collection listaGestiti = new ClsDitte.Ditte_Collection();
                foreach (DB.Ditte dititteDB in lstDB)
                {
                    listaGestiti.Add(GetDitteGestitiByDB(dititteDB));
                }
                return listaGestiti;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Parameterless overload: the same loop over
        /// DB.Ditte.GetAssociabiliForDbBusinessCollection, called without an id.
        /// </summary>
        public ClsDitte.Ditte_Collection GetAssociabiliForDbBusinessCollection()
        {
            string NomeMetodo = "GetAssociabiliForDbBusinessCollection";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Ditte_Collection lstDB = DB.Ditte.GetAssociabiliForDbBusinessCollection();
                ClsDitte.Ditte_Collection listaGestiti = new ClsDitte.Ditte_Collection();
                foreach (DB.Ditte dititteDB in lstDB)
                {
                    listaGestiti.Add(GetDitteGestitiByDB(dititteDB));
                }
                return listaGestiti;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }


        /// <summary>
        /// Wraps every company row returned by DB.Ditte.GetAllCollection. If the data layer returns
        /// null, the foreach throws, and the method reports the error and returns null.
        /// </summary>
        public ClsDitte.Ditte_Collection GetAllCollection()
        {
            string NomeMetodo = "GetAllCollection";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Ditte_Collection lstDB = DB.Ditte.GetAllCollection();
                ClsDitte.Ditte_Collection listaGestiti = new ClsDitte.Ditte_Collection();
                foreach (DB.Ditte dititteDB in lstDB)
                {
                    listaGestiti.Add(GetDitteGestitiByDB(dititteDB));
                }
                return listaGestiti;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Returns the company with the given code. It returns null both when no row matches and
        /// after a reported exception, so the two cases cannot be told apart by the result.
        /// </summary>
        public ClsDitte GetByPK(object codice)
        {
            string NomeMetodo = "GetByPK";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Ditte dittiteDB = DB.Ditte.GetByPk(codice);
                if (dittiteDB != null)
                {
                    return GetDitteGestitiByDB(dittiteDB);
                }
                else
                {
                    return null;
                }
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Checks this instance as a new company before insertion. Each failed rule appends one
        /// message line to err, and checking continues instead of stopping at the first failure.
        /// Returns true only if every rule passes. A code that already exists in the database fails
        /// the check, so an unchanged existing company never passes.
        /// </summary>
        public bool Valida(ref string err)
        {
            bool res = true;
            // A code longer than 15 characters fails: for example, a 16-character code adds the
            // too-long message and sets res to false.
            if (codice.ToString().Length > 15)
            {
                err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.codiceDitteTroppoLungo) + Environment.NewLine;
                res = false;
            }
            // Queries the database; any row with the same code counts as an existing company.
            if (DB.Ditte.GetByPk(codice) != null)
            {
                err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.codiceDitteEsistente) + Environment.NewLine;
                res = false;
            }
            // A row with a different code but the same description is also rejected.
            if (DB.Ditte.GetByDescrizione(descrizione) != null)
            {
                err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.DescrDitteEsistente) + Environment.NewLine;
                res = false;
            }
            // Blank or whitespace-only description. This test runs after the description lookup,
            // so a blank description is still queried first.
            if (descrizione.Trim() == "")
            {
                err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.descrizioneDitteVuota) + Environment.NewLine;
                res = false;
            }
            // Blank code: a code made only of spaces passes the length check and the lookup but
            // fails here.
            if (codice.Trim() == "")
            {
                err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.codiceDitteVuoto) + Environment.NewLine;
                res = false;
            }
            return res;
        }

        /// <summary>
        /// Delegates creation to DB.Ditte.CreaDittaImpInformatica with the three codes and returns
        /// its result. Unlike most methods here, an exception is not sent to GeneraErrore: its text
        /// is appended to err and false is returned.
        /// </summary>
        public bool CreaDittaImpInformatica(string CodiceDittaBusFile, string CodiceDittaBusiness, string idBdAzienda, ref string err)
        {
            string NomeMetodo = "bInsertCopiaDiritti";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return DB.Ditte.CreaDittaImpInformatica(CodiceDittaBusFile, CodiceDittaBusiness, idBdAzienda, ref err);
            }
            catch (Exception e)
            {
                err += e.ToString() + Environment.NewLine;
                return false;
            }
        }


        /// <summary>
        /// Creates this company and copies rights to it from DittaMaster, in three steps:
        /// validation, insert, then DB.Ditte.DuplicaDiritti. The rights are copied to
        /// newDitta.Codice only after the insert call has run. If validation fails, the method
        /// returns false with the messages in err and writes nothing.
        /// </summary>
        public bool bInsertCopiaDiritti(string DittaMaster, ref string err)
        {
            string NomeMetodo = "bInsertCopiaDiritti";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                if (!(this.Valida(ref err)))
                    return false;

                DB.Ditte newDitta = ValorizzaRecordDittaByDB();
                newDitta.Insert();
                // The method's result comes from DuplicaDiritti, which can also append messages to
                // err.
                return DB.Ditte.DuplicaDiritti(newDitta.Codice, DittaMaster, ref err);               
            }
            catch (Exception e)
            {
                err += e.ToString() + Environment.NewLine;
                return false;
            }
        }

        /// <summary>
        /// Builds a DB.Ditte from this instance, inserts it and returns the data layer's result, or
        /// 0 after a reported exception. Valida is not called here, so callers run it first when
        /// they need it.
        /// </summary>
        public int Insert()
        {
            string NomeMetodo = "Insert";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return ValorizzaRecordDittaByDB().Insert();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return 0;
            }
        }

        /// <summary>
        /// Builds a DB.Ditte from the current code and description and calls its Update, returning
        /// that result, or 0 after a reported exception.
        /// </summary>
        public int Update()
        {
            string NomeMetodo = "Update";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                return ValorizzaRecordDittaByDB().Update();
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return 0;
            }
        }

        /// <summary>
        /// Checks deletion rules in this order: the DEFAULT company, the company currently in use
        /// (ClsFramework.CodiceDitta), then lots for this code in state F and then in state C. The
        /// first failing rule reports its own message and returns false. Codes are trimmed and
        /// upper-cased before comparison, so " default " is refused as well.
        /// </summary>
        public bool ValidaDelete()
        {
            if (codice.Trim().ToUpper() == "DEFAULT")
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "Non è possibile cancellare la  ditta DEFAULT", enumTipoErrore.BloccoGenerale);
                return false;
            }

            if (codice.Trim().ToUpper() == ClsFramework.CodiceDitta.Trim().ToUpper())
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "Non è possibile cancellare la Ditta che si sta attualmente usando!", enumTipoErrore.BloccoGenerale);
                return false;
            }

            if (ClsASLottiTestata.EsistenzaByCodiceDittaBusinessStato(codice, "F"))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "La ditta possiede dei lotti firmati. Cancellazione non possibile.", enumTipoErrore.BloccoGenerale);
                return false;
            }

            if (ClsASLottiTestata.EsistenzaByCodiceDittaBusinessStato(codice, "C"))
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, "", "La ditta possiede dei lotti chiusi. Cancellazione non possibile.", enumTipoErrore.BloccoGenerale);
                return false;
            }
            return true;
        }

        /// <summary>
        /// Deletes the company only after ValidaDelete passes: first its row via DeleteCascading,
        /// then its documents. For each category header that has a code, the document ids for this
        /// company become Documento entries, and all of them are passed in one call to
        /// ClsDocumento.CancellaListaDocumentiDitta.
        /// </summary>
        public bool Delete()
        {
            string NomeMetodo = "Delete";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                bool res = true;
                if (ValidaDelete())
                {
                    // If the cascading delete returns false, no document cleanup runs and false is
                    // returned.
                    res = ValorizzaRecordDittaByDB().DeleteCascading();
                    if (res)
                    {
                        List<Documento> lstDoc = new List<Documento>();
                        TestaCategoria testa = new TestaCategoria(this);
                        // Headers come sorted by Descrizione. A null result skips collection, and
                        // the possibly empty document list is still passed on.
                        List<TestaCategoria> lstTestedCategorie = ClsCategoria.GetTestateOrderBy("Descrizione");
                        if (lstTestedCategorie != null)
                        {
                            foreach(TestaCategoria ca in lstTestedCategorie)
                            {
                                List<int> lstDocumenti = new List<int>();
                                // Headers without a code are skipped, because
                                // GetAllListaDocumentiByCodDitta takes a category code value.
                                if(ca.Codice.HasValue)
                                {
                                    lstDocumenti = ClsDocumento.GetAllListaDocumentiByCodDitta(ca.Codice.Value, this.Codice);
                                    if (lstDocumenti !=null)
                                    {
                                        foreach(int idDocumento in lstDocumenti)
                                        {
                                            lstDoc.Add(new Documento(ca.Codice.Value, idDocumento));
                                        }
                                    }
                                }                               
                            }
                        }

                        string err;
                        // A document failure happens after the company row is already gone. It is
                        // logged together with err, and the method then returns false even though
                        // the company was deleted.
                        res = ClsDocumento.CancellaListaDocumentiDitta(lstDoc, true, out err, codice);
                        if(!res)
                        {
                            //logga l'evento
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, "Attenzione la ditta è stata eliminata, ma non tutti i fi le sono stati cancellati" + Environment.NewLine + err, enumTipoErrore.BloccoGenerale);
                        }
                    }
                }
                else
                {
                    // ValidaDelete has already reported the reason for refusing.
                    return false;
                }
                return res;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return false;
            }
        }
        #endregion
        #region Privati

        /// <summary>
        /// Copies code and description from a data row into a new ClsDitte built with the
        /// parameterless constructor, so the result is created without a sender.
        /// </summary>
        private ClsDitte GetDitteGestitiByDB(DB.Ditte ditteDB)
        {
            string NomeMetodo = "GetDitteGestitiByDB";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsDitte ditteGestiti = new ClsDitte();
                ditteGestiti.Codice = ditteDB.Codice;
                ditteGestiti.Descrizione = ditteDB.Descrizione;
                return ditteGestiti;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Reverse mapping used by Insert, Update, Delete and bInsertCopiaDiritti: a new DB.Ditte
        /// holding this instance's code and description.
        /// </summary>
        private DB.Ditte ValorizzaRecordDittaByDB()
        {
            string NomeMetodo = "ValorizzaRecordDittaByDB";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                DB.Ditte ditteDB = new DB.Ditte();
                ditteDB.Descrizione = this.Descrizione;
                ditteDB.Codice = this.Codice;
                return ditteDB;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
                return null;
            }
        }

        /// <summary>
        /// Replaces the whole company table with lst in one transaction. It queues a delete command
        /// for every existing company except DEFAULT, then an insert command for every list entry
        /// except DEFAULT. For example, with rows DEFAULT, A, B and the list A, C, the commands are
        /// delete A, delete B, insert A, insert C. Deletes come first, so a code present in both is
        /// removed and re-added. Returns false only after a reported exception.
        /// </summary>
        public bool SetDitte(List<ClsDitte> lst)
        {
            string NomeMetodo = "SetDitte";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = true;
            try
            {
                //-------------INIZIO------------------ELIMINAZIONE DELLE DITTE---------------------------------------------//
                DB.Ditte_Collection dittiteDB = DB.Ditte.GetAllCollection();
                TnetSqlCommandCollection tnetCommandColl = new TnetSqlCommandCollection();
                if (dittiteDB != null)
                {
                    foreach (DB.Ditte ditta in dittiteDB)
                    {
                        //controller se è diverso dalla ditta DEFAULT
                        //in questo caso NON deve effettuare la delete
                        if (!ditta.Codice.Equals("DEFAULT"))
                        {
                            // The DEFAULT test above is exact and case-sensitive, unlike the
                            // trimmed, upper-cased test in ValidaDelete.
                            System.Data.SqlClient.SqlCommand comando = ditta.GetDeleteCommand();
                            tnetCommandColl.AddCommand(comando);
                        }
                    }
                }
                //-------------FINE------------------ELIMINAZIONE DELLE DITTE---------------------------------------------//

                //-------------INIZIO------------------INSERIMENTO DELLE DITTE---------------------------------------------//
                foreach (ClsDitte ts in lst)
                {
                    //controller se è diverso dalla ditta DEFAULT
                    //in questo caso NON deve effettuare l'insert
                    if (!ts.Codice.Equals("DEFAULT"))
                    {
                        DB.Ditte ditta = new DB.Ditte();
                        ditta.Codice = ts.Codice;
                        ditta.Descrizione = ts.Descrizione;
                        System.Data.SqlClient.SqlCommand comando = ditta.GetInsertCommand();
                        tnetCommandColl.AddCommand(comando);
                    }
                }
                //-------------FINE------------------INSERIMENTO DELLE DITTE---------------------------------------------//
                
                
                //ESEGUO LA TRANSAZIONE
                TnetSql.ExecuteTransaction(tnetCommandColl);
            }
            catch (Exception e)
            {
                res = false;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
            }
            return res;
        }

        /// <summary>
        /// Single-company version of SetDitte. It queues a delete of the row with the same code, if
        /// one exists and is not DEFAULT, then an insert of the given values, and runs both in one
        /// transaction. The effect is replace-or-create; for DEFAULT no command is queued.
        /// </summary>
        public bool SetDitta(ClsDitte ditta)
        {
            string NomeMetodo = "SetDitta";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = true;
            try
            {
                //-------------INIZIO------------------ELIMINAZIONE DELLA DITTA---------------------------------------------//
                DB.Ditte ditta_Find = DB.Ditte.GetByPk(ditta.Codice);
                TnetSqlCommandCollection tnetCommandColl = new TnetSqlCommandCollection();

                if (ditta_Find != null)
                {
                    //controller se è diverso dalla ditta DEFAULT
                    //in questo caso NON deve effettuare la delete
                    if (!ditta_Find.Codice.Equals("DEFAULT"))
                    {
                        System.Data.SqlClient.SqlCommand comando = ditta_Find.GetDeleteCommand();
                        tnetCommandColl.AddCommand(comando);
                    }
                }
                //-------------FINE------------------ELIMINAZIONE DELLA DITTA---------------------------------------------//

                //-------------INIZIO------------------INSERIMENTO DELLA DITTA---------------------------------------------//
                //controller se è diverso dalla ditta DEFAULT
                //in questo caso NON deve effettuare l'insert
                if (!"DEFAULT".Equals(ditta.Codice))
                {
                    // The DEFAULT test calls Equals on the literal, so a null code does not throw
                    // there and counts as not DEFAULT.
                    DB.Ditte dittaDB = new DB.Ditte();
                    dittaDB.Codice = ditta.Codice;
                    dittaDB.Descrizione = ditta.Descrizione;
                    System.Data.SqlClient.SqlCommand comando = dittaDB.GetInsertCommand();
                    tnetCommandColl.AddCommand(comando);
                }
                //-------------FINE------------------INSERIMENTO DELLE DITTA---------------------------------------------//

                //ESEGUO LA TRANSAZIONE
                TnetSql.ExecuteTransaction(tnetCommandColl);
            }
            catch (Exception e)
            {
                res = false;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
            }
            return res;
        }

        /// <summary>
        /// Looks up one company by code and returns true whenever the query ran, whether or not a
        /// row was found; a missing code yields an instance with null code and description. The out
        /// parameter is assigned after the catch, so it always ends as the instance created at the
        /// start, also after a reported exception.
        /// </summary>
        public bool GetDitta(string codice, out ClsDitte ditte)
        {
            string NomeMetodo = "GetDitta";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = false;
            ClsDitte dit = new ClsDitte();
            try
            {
                DB.Ditte dittaDB = DB.Ditte.GetByPk(codice);
                if (dittaDB != null)
                {
                    dit.Codice = dittaDB.Codice;
                    dit.Descrizione = dittaDB.Descrizione;
                }
                res = true;
            }
            catch (Exception e)
            {
                res = false;
                ditte = null;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
            }
            ditte = dit;
            return res;
        }

        /// <summary>
        /// Copies every company row into a new list. Returns true with an empty list when the data
        /// layer returns null, and false with a null list after a reported exception.
        /// </summary>
        public bool GetDitte(out List<ClsDitte> lst)
        {
            string NomeMetodo = "GetDitte";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = false;
            List<ClsDitte> lstClsDitte = new List<ClsDitte>();
            try
            {
                DB.Ditte_Collection tsDB = DB.Ditte.GetAllCollection();
                if (tsDB != null)
                {
                    foreach (DB.Ditte dit in tsDB)
                    {
                        ClsDitte dit2 = new ClsDitte();
                        dit2.Codice = dit.Codice;
                        dit2.Descrizione = dit.Descrizione;
                        lstClsDitte.Add(dit2);
                    }
                }
                res = true;
            }
            catch (Exception e)
            {
                res = false;
                lstClsDitte = null;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
            }
            lst = lstClsDitte;
            return res;
        }

        /// <summary>
        /// Like GetDitte, but leaves out the row whose code equals ditta. The comparison is ordinal
        /// and case-sensitive, so "a" does not exclude "A".
        /// </summary>
        public bool GetDitteTranneCorrente(string ditta, out List<ClsDitte> lst)
        {

            string NomeMetodo = "GetDitteTranneCorrente";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = false;
            List<ClsDitte> lstClsDitte = new List<ClsDitte>();
            try
            {
                DB.Ditte_Collection tsDB = DB.Ditte.GetAllCollection();
                if (tsDB != null)
                {
                    foreach (DB.Ditte dit in tsDB)
                    {
                        if (dit.Codice != ditta)
                        {
                            ClsDitte dit2 = new ClsDitte();
                            dit2.Codice = dit.Codice;
                            dit2.Descrizione = dit.Descrizione;
                            lstClsDitte.Add(dit2);
                        }                      
                    }
                }
                res = true;
            }
            catch (Exception e)
            {
                res = false;
                lstClsDitte = null;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
            }
            lst = lstClsDitte;
            return res;
        }

        /// <summary>
        /// Returns true when the list holds two entries with the same code. Each entry is compared
        /// with every entry, itself included, so a count above 1 means a duplicate: for codes A, B,
        /// A the first pass counts 2 and returns true. An empty list or all-distinct codes give
        /// false, and a null list throws and ends as false. The check is quadratic in the list
        /// size.
        /// </summary>
        public bool IsEsistente(List<ClsDitte> lstDitte)
        {
            string NomeMetodo = "IsEsistente";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = false;
            try
            {
                for (int i = 0; i < lstDitte.Count; i++)
                {
                    int conteggio = 0;
                    for (int j = 0; j < lstDitte.Count; j++)
                    {
                        if (lstDitte[i].Codice == lstDitte[j].Codice)
                        {
                            conteggio++;
                        }
                    }
                    if (conteggio > 1)
                    {
                        res = true;
                        return res;
                    }
                }
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
            }
            return res;
        }

        /// <summary>
        /// Deletes the row with the given code directly, with no ValidaDelete, document cleanup or
        /// DEFAULT check. If no row matches, calling Delete on the null result throws; the error is
        /// reported and false is returned.
        /// </summary>
        public bool Elimina(string ditta)
        {
            string NomeMetodo = "Elimina";
            string nomeFunzioneConScope = GetChiamante(NomeClasse, NomeMetodo);
            bool res = true;
            try
            {
                DB.Ditte ts_Find = DB.Ditte.GetByPk(ditta);
                ts_Find.Delete();
            }
            catch (Exception e)
            {
                res = false;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, nomeFunzioneConScope, e.ToString(), enumTipoErrore.BloccoGenerale);
            }
            return res;
        }
        #endregion Privati
        #endregion Methods
    }
}
