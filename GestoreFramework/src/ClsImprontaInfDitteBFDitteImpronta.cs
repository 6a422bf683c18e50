/*
 * Manages the links between a BF company code and the ImprontaInf registry company codes, each
 * with a default flag stored as "S"/"N" in the database and as a bool here. Read methods turn
 * AS_ImprontaInf_DitteBFDitteImpronta rows into instances of this class. SetAssociazione replaces
 * a company's whole set of links by queuing deletes and then inserts in one command collection.
 * GetAssociazione and GetAssociazioneTranneCorrente load the whole table and filter it in memory.
 * Errors go to GeneraErrore and come back to the caller as false or null.
 */
namespace GestoreFramework
{
    using DB;
    using Utility;
    using GestoreMessaggi;
    using System;
    using System.Collections.Generic;

    public class ClsImprontaInfDitteBFDitteImpronta : Cls_Base
    {
        private const string NomeClasse = "ClsImprontaInfDitteBFDitteImpronta";

        private string codiceDittaBF;
        private string codiceAnagrafeDittaImprInf;
        /// <summary>
        /// Held as a bool here; every read maps the database value "S" to true, and SetAssociazione
        /// writes "S" or "N" back.
        /// </summary>
        private bool predefinito;
        public ClsImprontaInfDitteBFDitteImpronta() { }
        public ClsImprontaInfDitteBFDitteImpronta(Object sender) : base(sender) { }

        #region PROPRIETA
        public string CodiceDittaBF
        {
            get { return this.codiceDittaBF; }
            set { this.codiceDittaBF = value; }
        }

        public string CodiceAnagrafeDittaImprInf
        {
            get { return this.codiceAnagrafeDittaImprInf; }
            set { this.codiceAnagrafeDittaImprInf = value; }
        }

        public bool Predefinito
        {
            get { return this.predefinito; }
            set { this.predefinito = value; }
        }

        /// <summary>
        /// Filled only by GetPredefinitoByCodiceDittaBF and GetDitteImprontaConDescrizione; the
        /// other read methods leave it null.
        /// </summary>
        public string DescrDittaImpronta { get; set; }

        #endregion

        /// <summary>
        /// Restituisce l'associazione tra codiceDittaBF e codiceAnagrafeDittaImprInf riconosciuta come predefinita
        /// </summary>
        /// <param name="codiceDitta"></param>
        /// <returns></returns>
        public static ClsImprontaInfDitteBFDitteImpronta GetPredefinitoByCodiceDittaBF(string codiceDitta)
        {
            string NomeMetodo = "GetPredefinitoByCodiceDittaBF";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);


            // Created up front but returned only when the data layer finds a default row.
            ClsImprontaInfDitteBFDitteImpronta obj = new ClsImprontaInfDitteBFDitteImpronta();

            try
            {
                AS_ImprontaInf_DitteBFDitteImpronta DBobj = AS_ImprontaInf_DitteBFDitteImpronta.GetPredefinitoByCodiceDittaBF(codiceDitta);

                if (DBobj != null)
                {
                    obj.CodiceAnagrafeDittaImprInf = DBobj.CodiceAnagrafeDittaImprInf;
                    obj.CodiceDittaBF = DBobj.CodiceDittaBF;
                    // Any value other than "S", including null, becomes false.
                    obj.Predefinito = DBobj.Predefinito == "S" ? true : false;
                    obj.DescrDittaImpronta = DBobj.DescrDittaImpronta;
                    return obj;
                }
                else
                {
                    // la ditta crea non ha dittaImprontaInf associati

                    
                    return null;
                }
            }
            catch (Exception e)
            {
                // After an error the method falls through to return null, the same value as when
                // no default link exists.
                ClsGestioneMessaggi.GeneraErrore("", Chiamate, e.ToString(), ClsStrutture.enumTipoErrore.BE);
            }

            return null;
        }



        /// <summary>
        /// Validates the list, then replaces every stored link for codDitta with the list's
        /// entries. The element's own CodiceDittaBF is ignored, and codDitta is written on each
        /// row.
        /// </summary>
        public bool SetAssociazione(List<ClsImprontaInfDitteBFDitteImpronta> lst, string codDitta)
        {
            string NomeMetodo = "SetAssociazione";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            Boolean result = true;
            try
            {
                #region verifica

                // Pairwise check on the private field. Two null codes also count as duplicates
                // because null == null holds for strings. Example: codes A, B, A: i=0 and z=2
                // match, so false is returned before any database access.
                for (int i = 0; i < lst.Count; i++)
                {
                    for (int z = 0; z < lst.Count; z++)
                    {
                        if (i != z && lst[i].codiceAnagrafeDittaImprInf == lst[z].codiceAnagrafeDittaImprInf)
                        {
                            ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamate, "Codice ditta duplicato.", ClsStrutture.enumTipoErrore.BE);
                            return false;
                        }

                    }
                }



                #endregion verifica


                // Loads every row and keeps only those of codDitta in the loop below.
                AS_ImprontaInf_DitteBFDitteImpronta_Collection dbCol = AS_ImprontaInf_DitteBFDitteImpronta.GetAllCollection();
                TnetSqlCommandCollection transaction = new TnetSqlCommandCollection();

                #region registro cancellazione

                // Delete commands are queued before the inserts, so the new list fully replaces
                // the stored one. An empty lst therefore leaves only deletes and clears all links
                // of codDitta.
                if (dbCol != null)
                {
                    foreach (AS_ImprontaInf_DitteBFDitteImpronta db in dbCol)
                    {
                        if (db.CodiceDittaBF == codDitta)
                        {
                            transaction.AddCommand(db.GetDeleteCommand());
                        }
                    }
                }

                #endregion registro cancellazione

                #region registro Inserimento

                foreach (ClsImprontaInfDitteBFDitteImpronta obj in lst)
                {
                    AS_ImprontaInf_DitteBFDitteImpronta ditteBFDitteImpronta = new AS_ImprontaInf_DitteBFDitteImpronta();

                    ditteBFDitteImpronta.CodiceDittaBF = codDitta;

                    // Returning here discards the queued commands without executing them, so
                    // nothing is written. An empty string passes this check.
                    if (obj.codiceAnagrafeDittaImprInf == null)
                    {
                        result = false;
                        ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamate, "Codice ditta obbligatorio", ClsStrutture.enumTipoErrore.BE);
                        return false;
                    }

                    ditteBFDitteImpronta.CodiceAnagrafeDittaImprInf = obj.CodiceAnagrafeDittaImprInf;
                    ditteBFDitteImpronta.Predefinito = obj.Predefinito ? "S" : "N";

                    transaction.AddCommand(ditteBFDitteImpronta.GetInsertCommand());
                }
                #endregion registro inserimento



                // Only reached when every entry passed both checks.
                TnetSql.ExecuteTransaction(transaction);




            }
            catch (Exception ex)
            {
                result = false;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamate, ex.ToString(), ClsStrutture.enumTipoErrore.BE);
            }


            return result;
        }

        /// <summary>
        /// On success lst holds the links of codDitta, which may be an empty list, and the result
        /// is true. On an exception lst is null and the result is false.
        /// </summary>
        public bool GetAssociazione(string codDitta, out List<ClsImprontaInfDitteBFDitteImpronta> lst)
        {
            string NomeMetodo = "GetAssociazione";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            Boolean result = false;
            List<ClsImprontaInfDitteBFDitteImpronta> obj = new List<ClsImprontaInfDitteBFDitteImpronta>();

            try
            {
                AS_ImprontaInf_DitteBFDitteImpronta_Collection Colldb = AS_ImprontaInf_DitteBFDitteImpronta.GetAllCollection();

                if (Colldb != null)
                {
                    foreach (AS_ImprontaInf_DitteBFDitteImpronta db in Colldb)
                    {
                        if (db.CodiceDittaBF == codDitta)
                        {
                            ClsImprontaInfDitteBFDitteImpronta o = new ClsImprontaInfDitteBFDitteImpronta();
                            o.CodiceAnagrafeDittaImprInf = db.CodiceAnagrafeDittaImprInf;
                            o.CodiceDittaBF = codDitta;
                            o.Predefinito = db.Predefinito == "S" ? true : false;
                            obj.Add(o);
                        }
                    }
                }
                // Reached also when the data layer returns null, so "no rows" and "no table data"
                // both give an empty list with true.
                result = true;
            }
            catch (Exception ex)
            {
                result = false;
                obj = null;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamate, ex.ToString(), ClsStrutture.enumTipoErrore.BE);
            }

            lst = obj;
            return result;

        }


        /// <summary>
        /// Returns links whose BF code differs from codDitta. Only CodiceAnagrafeDittaImprInf is
        /// taken from each row, and Predefinito keeps its default false.
        /// </summary>
        public bool GetAssociazioneTranneCorrente(string codDitta, out List<ClsImprontaInfDitteBFDitteImpronta> lst)
        {
            string NomeMetodo = "GetAssociazioneTranneCorrente";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            Boolean result = false;
            List<ClsImprontaInfDitteBFDitteImpronta> obj = new List<ClsImprontaInfDitteBFDitteImpronta>();

            try
            {
                AS_ImprontaInf_DitteBFDitteImpronta_Collection Colldb = AS_ImprontaInf_DitteBFDitteImpronta.GetAllCollection();

                if (Colldb != null)
                {
                    foreach (AS_ImprontaInf_DitteBFDitteImpronta db in Colldb)
                    {
                        if (db.CodiceDittaBF != codDitta)
                        {
                            ClsImprontaInfDitteBFDitteImpronta o = new ClsImprontaInfDitteBFDitteImpronta();
                            o.CodiceAnagrafeDittaImprInf = db.CodiceAnagrafeDittaImprInf;
                            o.CodiceDittaBF = codDitta;
                            obj.Add(o);
                        }
                    }
                }
                result = true;
            }
            catch (Exception ex)
            {
                result = false;
                obj = null;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamate, ex.ToString(), ClsStrutture.enumTipoErrore.BE);
            }

            lst = obj;
            return result;

        }

        /// <summary>
        /// metodo che restituisce true se l'associazione è già esistente
        /// </summary>
        /// <param name="codDitta"></param>
        /// <param name="lst"></param>
        /// <returns></returns>
        public bool IsAssociazioneEsistente(string codDitta, List<ClsImprontaInfDitteBFDitteImpronta> lst)
        {
            string NomeMetodo = "IsAssociazioneEsistente";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            Boolean result = false;

            try
            {
                foreach (ClsImprontaInfDitteBFDitteImpronta obj in lst)
                {
                    if (obj.CodiceDittaBF.Equals(codDitta))
                    {
                        result = true;
                    }
                }

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamate, ex.ToString(), ClsStrutture.enumTipoErrore.BE);
            }


            return result;
        }

        public bool EliminaAssociazione(string codDitta, string codice)
        {
            string NomeMetodo = "IsAssociazioneEsistente";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);

            Boolean result = true;

            try
            {
                // Looks the row up by the pair of BF code and ImprontaInf code and deletes it. Any
                // exception along the way, including from the lookup, turns the result to false.
                AS_ImprontaInf_DitteBFDitteImpronta.GetByPk(codDitta, codice).Delete();

            }
            catch (Exception ex)
            {
                result = false;
                ClsGestioneMessaggi.GeneraErrore(senderPerGestore, Chiamate, ex.ToString(), ClsStrutture.enumTipoErrore.BE);
            }


            return result;
        }

        /// <summary>
        /// Returns an empty collection when the data layer gives null, and null when an exception
        /// occurs.
        /// </summary>
        public static ClsImprontaInfDitteBFDitteImpronta_Collection GetDitteImprontaConDescrizione(string codiceDitta)
        {
            string NomeMetodo = "GetDitteImprontaConDescrizione";
            string Chiamate = Cls_Base.GetChiamante(NomeClasse, NomeMetodo);


            ClsImprontaInfDitteBFDitteImpronta_Collection obj = new ClsImprontaInfDitteBFDitteImpronta_Collection();

            try
            {
                AS_ImprontaInf_DitteBFDitteImpronta_Collection DBobjCol = AS_ImprontaInf_DitteBFDitteImpronta.GetDitteImprontaConDescrizione(codiceDitta);

                if (DBobjCol != null)
                {
                    foreach (AS_ImprontaInf_DitteBFDitteImpronta DBobj in DBobjCol)
                    {
                        ClsImprontaInfDitteBFDitteImpronta o = new ClsImprontaInfDitteBFDitteImpronta();
                        o.CodiceAnagrafeDittaImprInf = DBobj.CodiceAnagrafeDittaImprInf;
                        o.CodiceDittaBF = DBobj.CodiceDittaBF;
                        // Same "S" mapping as the other reads; the description comes from the data
                        // layer query.
                        o.Predefinito = DBobj.Predefinito == "S" ? true : false;
                        o.DescrDittaImpronta = DBobj.DescrDittaImpronta;
                        obj.Add(o);
                    }
                }
                return obj;
            }
            catch (Exception e)
            {
                ClsGestioneMessaggi.GeneraErrore("", Chiamate, e.ToString(), ClsStrutture.enumTipoErrore.BE);
            }

            return null;
        }

    }

    /// <summary>
    /// List subclass that also carries a total row count for paging, 0 by default. No code in this
    /// file sets it.
    /// </summary>
    [Serializable]
    public class ClsImprontaInfDitteBFDitteImpronta_Collection : List<ClsImprontaInfDitteBFDitteImpronta>
    {
        private Int32 _totaleRighePerPaginazione = 0;

        public Int32 TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
