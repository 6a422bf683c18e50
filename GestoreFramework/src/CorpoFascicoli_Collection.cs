/*
 * Holds the dossier items to link to one document and, in Aggiorna, turns them into database rows
 * for that document (category code plus document key). The saved links for the same document are
 * read first. Each item already saved becomes an update, and each new item becomes an insert if
 * the user may write to that dossier and its workflow admits the category. For users without
 * bypass or admin rights, saved links dropped from the list but not writable are put back.
 * Rejected dossiers are reported in a single warning, then the accepted rows go to one database
 * update whose result is returned.
 */
using System;
using System.Collections.Generic;
using Utility;
using System.Security.Cryptography;
using AccessoDB;
using GestoreMessaggi;
namespace GestoreFramework
{
    /// <summary>
    /// collezione di oggetti di tipo CorpoFascicolo
    /// </summary>
    [Serializable]
    public class CorpoFascicoli_Collection : List<CorpoFascicolo>
    {

        /// <summary>
        /// Stored only through the property; nothing here derives it from Count, so it holds
        /// whatever the caller set.
        /// </summary>
        private int _totaleRighePerPaginazione;
        public CorpoFascicoli_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            set { _totaleRighePerPaginazione = value; }
            get { return _totaleRighePerPaginazione; }
        }

        /// <summary>
        /// Aggiorno nel backoffice 
        /// </summary>
        /// <param name="CodiceCategoria"></param>
        /// <param name="codiceDocumento"></param>
        public bool Aggiorna(int CodiceCategoria, int codiceDocumento)
        {
            ClsSecurity id = new ClsSecurity(null);
            if (id.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.fascicoli))
                return false;

            // Links currently saved for this document; used both to tell updates from inserts and
            // to find links the caller dropped.
            CorpoFascicoli_Collection FascDaDB = CorpoFascicolo.GetByDocumento(CodiceCategoria, codiceDocumento);
            // Gathers only the rows that passed the checks; the whole list is written in one call
            // at the end.
            DB.Fascicoli_Corpo_Collection UPDList = new DB.Fascicoli_Corpo_Collection();
            
            // Dossiers refused for lack of write permission, both new inserts and dropped links
            // that are put back.
            List<CorpoFascicolo> ListaNO = new List<CorpoFascicolo>();
            // Dossiers refused because their workflow does not admit this category.
            List<CorpoFascicolo> ListaErWf = new List<CorpoFascicolo>();

            foreach (CorpoFascicolo fc in this)
            {
                // Each row is stamped with the category, document key and current company, so the
                // values carried by the item itself are overridden.
                DB.Fascicoli_Corpo corpoDB = fc.GetCorpoByBF();
                corpoDB.CodProspettiva = CodiceCategoria;
                corpoDB.ChiaveProspettiva = codiceDocumento;
                corpoDB.CodiceDitta = ClsFramework.CodiceDitta;
                // Matching is by dossier code only, and .Value is read, so every item here and in
                // FascDaDB must have a CodFascicolo.
                if (FascDaDB.Find(delegate(CorpoFascicolo x) { return x.CodFascicolo.Value == corpoDB.CodFascicolo.Value; }) != null)
                {
                    UPDList.Add(corpoDB);//===> CASO DI UPDATE
                }
                else
                {
                    //===> CASO DI INSERT
                    if ((ClsFramework.IsBypassControlliDocFascicoli || ClsFramework.IsAmministratore) || DB.Fascicoli_Testa.IsPermessoUtenteScrittura(fc.CodFascicolo.Value, ClsFramework.Login))
                    {
                        bool blnInsert = true;
                        // The header is read only to learn whether the dossier is tied to a
                        // workflow.
                        DB.Fascicoli_Testa testa = DB.Fascicoli_Testa.GetByPk(fc.CodFascicolo);
                        if (testa.idWorkFlow.HasValue)
                            if (testa.idWorkFlow.Value > 0)
                            {
                                // The category check runs only when the workflow id is above zero
                                // and its flgBloccoFascCat is false. If the category list is null,
                                // the insert goes ahead. Example: the workflow admits categories 3
                                // and 7 and CodiceCategoria is 5, so Find returns null and the
                                // item goes to ListaErWf.
                                if (clsWF_MTesta.GetByPk(testa.idWorkFlow.Value).flgBloccoFascCat == false)
                                {
                                    //===> VERIFICO SE LA CATEGORIA CHE STO CERCANDO DI INSERIRE (documento) E' FRA QUELLE AMMESSE
                                    clsWF_MTesta_Categorie_Collection colc = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(testa.idWorkFlow.Value);
                                    if (colc != null)
                                    {
                                        if (colc.Find(delegate(clsWF_MTesta_Categorie x) { return x.CodiceTp == CodiceCategoria; }) == null)
                                        {
                                            blnInsert = false;
                                            ListaErWf.Add(fc);
                                        }
                                    }
                                }
                            }

                        // A refused insert is left out of UPDList; the loop moves to the next
                        // item.
                        if (!blnInsert)
                            continue;
                        //===> CASO DI INSERIMENTO DA FARE
                        UPDList.Add(corpoDB);//===> INSERT
                    }
                    else//===> CASO DI NESSUN PERMESSO
                        ListaNO.Add(fc);
                }
            }

            //===> CASO DI RIMOZIONE DALLA CATEGORIA E DOCUMENTO
            if (!ClsFramework.IsBypassControlliDocFascicoli && !ClsFramework.IsAmministratore)
            {
                // Runs only for users without bypass or admin rights. Each saved link missing from
                // this list is a removal request.
                foreach (CorpoFascicolo fc in FascDaDB)
                {
                    if (this.Find(delegate(CorpoFascicolo x) { return x.CodFascicolo.Value == fc.CodFascicolo.Value; }) == null)
                    {
                        //===> VERIFICO SE HO I PERMESSI DI SCRITTURA SUL FASCICOLO
                        if (!ClsFramework.IsBypassControlliDocFascicoli && !ClsFramework.IsAmministratore)
                        {
                            // When the user cannot write to that dossier, the saved link is added
                            // back to UPDList and to this collection and reported as refused. When
                            // the user can write to it, the link is simply left out of UPDList.
                            if (DB.Fascicoli_Testa.IsPermessoUtenteScrittura(fc.CodFascicolo.Value, ClsFramework.Login)==false)
                            {
                                DB.Fascicoli_Corpo corpoDB = fc.GetCorpoByBF();
                                corpoDB.CodProspettiva = CodiceCategoria;
                                corpoDB.ChiaveProspettiva = codiceDocumento;
                                corpoDB.CodiceDitta = ClsFramework.CodiceDitta;
                                UPDList.Add(corpoDB);
                                ListaNO.Add(fc);
                                this.Add(fc);
                            }
                        }
                    }
                }
            }

            // The warning is shown only if something was refused, and the update at the end still
            // runs for the accepted rows.
            if (ListaNO.Count > 0 || ListaErWf.Count > 0)
            {
                string strFascic = "";
                foreach (CorpoFascicolo fc in ListaNO)
                {
                    // Builds one code per line, e.g. refused dossiers 12 and 15 give "12",
                    // newline, "15", newline.
                    strFascic = strFascic + fc.CodFascicolo + Environment.NewLine;
                }
                string strConf = "Aggiornamento non effettuato per i fascicoli sotto elencati. " + Environment.NewLine;
                // Each section is added only when its list produced text, so a message may carry
                // one or both sections.
                if (strFascic != "")
                {
                    strConf = strConf + "Attenzione per i fascicoli seguenti non si hanno i permessi di scrittura:-" + Environment.NewLine + strFascic + Environment.NewLine;
                }

                strFascic = "";
                foreach (CorpoFascicolo fc in ListaErWf)
                {
                    strFascic = strFascic + fc.CodFascicolo + Environment.NewLine;
                }
                if (strFascic != "")
                {
                    strConf = strConf + "Attenzione  i fascicoli seguenti sono associati a work flow e la categoria selezionata non è ammmessa per i fascicoli:-" + Environment.NewLine + strFascic + Environment.NewLine;
                }

                // Sent as a warning with empty sender and caller, unlike the errors raised
                // elsewhere with a named caller.
                ClsGestioneMessaggi.GeneraErrore("", "", strConf,ClsStrutture.enumTipoErrore.Avvertimento);
            }
            // The caller gets the database update's result. With bypass or admin rights, saved
            // links not in this list are not added here at all.
            return UPDList.Aggiorna(CodiceCategoria, codiceDocumento, ClsFramework.CodiceDitta);
        }
    }
}
