/*
 * Reads and rewrites the Lettura, Scrittura and ConservazioneSost flags that link groups
 * (Gruppi_Anagrafe) to companies (Ditte) in the DirittiGruppiDitta table, storing each flag as "S"
 * or "N". Each write path replaces rather than updates. It queues a delete for every existing row
 * of the group or company, then an insert for each item of the list, and runs them with
 * TnetSql.ExecuteTransaction. SqlCommandDirittiGruppoDittaDaGruppi instead returns the unrun
 * commands. The two Get methods pad the stored rows with all-false entries for every company or
 * group that has none. Errors go to ClsGestioneMessaggi with the shared senderStatico.
 */
using System;
using System.Collections.Generic;
using Utility;

using GestoreMessaggi;

namespace GestoreFramework
{
    public class ClsDirittiGruppiDitta : Cls_Base
    {
        #region Costruttori

        /// <summary>
        /// Costruttore ereditato dalla classe base.
        /// </summary>
        /// <param name="sender">Chiamante</param>
        public ClsDirittiGruppiDitta(object sender)
            : base(sender)
        {
        }
        #endregion

        #region Dichiarazioni campi interni

        private string codGruppo;
        private string codiceDitta;
        private bool lettura;
        private bool scrittura;
        private bool conservazionesost;
        private const string NomeClasse = "ClsDirittiGruppiDitta";

        /// <summary>
        /// Sender passed with every error message of the static methods; shared by all callers and
        /// null until assigned.
        /// </summary>
        public static object senderStatico;

        #endregion
        #region ClsDirittiGruppiDitta

        /// <summary>
        /// Campo carattere che rappresenta il gruppo (quindi il gruppo di appartenenza di un utente o di un documento per la visibilita')
        /// </summary>
        public string CodGruppo
        {
            get
            {
                return codGruppo;
            }
            set
            {
                codGruppo = value;
            }
        }
        /// <summary>
        /// Campo carattere che rappresenta il codice della ditta
        /// </summary>
        public string CodiceDitta
        {
            get
            {
                return codiceDitta;
            }
            set
            {
                codiceDitta = value;
            }
        }
        /// <summary>
        /// Campo booleano che rappresenta se accessibile in lettura
        /// </summary>
        public bool Lettura
        {
            get
            {
                return lettura;
            }
            set
            {
                lettura = value;
            }
        }
        /// <summary>
        /// Campo booleano che rappresenta se accessibile in scrittura
        /// </summary>
        public bool Scrittura
        {
            get
            {
                return scrittura;
            }
            set
            {
                scrittura = value;
            }
        }
        /// <summary>
        /// Stored as "S"/"N" like Lettura and Scrittura; it reads back true only when the column is
        /// exactly "S".
        /// </summary>
        public bool ConservazioneSost
        {
            get
            {
                return conservazionesost;
            }
            set
            {
                conservazionesost = value;
            }
        }


        #endregion

        #region Metodi Statici

        /// <summary>
        /// Metodo statico sviluppato per l'inserimento o modifica di ua lista di diritti del gruppo passato 
        /// nella tabella DirittiGruppiDitta
        /// </summary>
        /// <param name="lst">Lista </param>
        /// <param name="codGruppo">Gruppo </param>
        /// <returns></returns>
        public static bool SetDirittiGruppoDittaDaGruppi(List<ClsDirittiGruppiDitta> lst, string codGruppo)
        {
            string nomeMetodo = "SetDirittiGruppoDittaDaGruppi";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            // esito starts true and each failed check clears it; it is also the value returned.
            bool esito = true;
            try
            {
                if (esito)
                {
                    // Every item is checked without stopping at the first failure: its CodGruppo
                    // must exist in Gruppi_Anagrafe and must equal codGruppo. An unknown group
                    // only sets esito to false, while a mismatch also raises the CodGruppoMancante
                    // message, so a failing list can produce several messages or none.
                    foreach (ClsDirittiGruppiDitta v in lst)
                    {
                        if (DB.Gruppi_Anagrafe.GetByPk(v.CodGruppo) == null)
                        {
                            esito = false;
                        }
                        else if (v.CodGruppo != codGruppo)
                        {
                            esito = false;
                           ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.Configurazione_DirittiGruppoDitta__CodGruppoMancante, ClsStrutture.enumTipoErrore.Errore);
                        }
                    }
                }

                // Reached with esito true only if every item passed. An empty list passes too, and
                // then the collection holds only deletions, removing every right of the group.
                if (esito)
                {
                    // Existing rows are deleted rather than updated, so companies absent from lst
                    // lose their rows for this group.
                    var dittaOld = DB.DirittiGruppiDitta.GetByGruppo(codGruppo);
                    TnetSqlCommandCollection TnetSqlCommandCollection = new TnetSqlCommandCollection();

                    if (dittaOld != null)
                    {
                        foreach (DB.DirittiGruppiDitta p in dittaOld)
                        {
                            // Deletions are queued before insertions, so re-inserting a
                            // group/company pair that already exists follows the removal of its
                            // old row in the same collection.
                            TnetSqlCommandCollection.AddCommand(p.GetDeleteCommand());
                        }
                    }

                    foreach (ClsDirittiGruppiDitta v in lst)
                    {
                        DB.DirittiGruppiDitta oDitta = new DB.DirittiGruppiDitta();
                        // The key comes from codGruppo, which the checks above made equal to each
                        // item's CodGruppo.
                        oDitta.CodGruppo = codGruppo;
                        oDitta.CodiceDitta = v.CodiceDitta;
                        // Each bool is written as "S" or "N", the encoding the Get methods read
                        // back with Equals("S").
                        oDitta.ConservazioneSost = v.ConservazioneSost ? "S" : "N";
                        oDitta.Lettura = v.Lettura ? "S" : "N";
                        oDitta.Scrittura = v.Scrittura ? "S" : "N";
                        TnetSqlCommandCollection.AddCommand(oDitta.GetInsertCommand());
                    }
                    // Nothing reaches the database before this call; if it throws, the catch
                    // returns false with an Eccezione message.
                    TnetSql.ExecuteTransaction(TnetSqlCommandCollection);
                }
            }
            catch (Exception ex)
            {
                esito = false;
               ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Eccezione);
            }
            return esito;
        }

        /// <summary>
        /// Metodo statico sviluppato per l'inserimento o modifica di ua lista di diritti del gruppo passato 
        /// nella tabella DirittiGruppiDitta
        /// </summary>
        public static TnetSqlCommandCollection SqlCommandDirittiGruppoDittaDaGruppi(List<ClsDirittiGruppiDitta> lst, string codGruppo)
        {
            string nomeMetodo = "SqlCommandDirittiGruppoDittaDaGruppi";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            TnetSqlCommandCollection TnetSqlCommandCollection = new TnetSqlCommandCollection();
            bool esito = true;
            try
            {
                if (esito)
                {
                    // Same per-item checks as SetDirittiGruppoDittaDaGruppi; any failure makes the
                    // method return null instead of a command collection.
                    foreach (ClsDirittiGruppiDitta v in lst)
                    {
                        if (DB.Gruppi_Anagrafe.GetByPk(v.CodGruppo) == null)
                        {
                            esito = false;
                        }
                        else if (v.CodGruppo != codGruppo)
                        {
                            esito = false;
                            ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.Configurazione_DirittiGruppoDitta__CodGruppoMancante, ClsStrutture.enumTipoErrore.Errore);
                        }
                    }
                }

                if (esito)
                {
                    // Builds the same delete-then-insert sequence but does not execute it. The
                    // caller owns the returned collection and must run it for anything to change.
                    var dittaOld = DB.DirittiGruppiDitta.GetByGruppo(codGruppo);

                    if (dittaOld != null)
                    {
                        foreach (DB.DirittiGruppiDitta p in dittaOld)
                        {
                            TnetSqlCommandCollection.AddCommand(p.GetDeleteCommand());
                        }
                    }

                    foreach (ClsDirittiGruppiDitta v in lst)
                    {
                        DB.DirittiGruppiDitta oDitta = new DB.DirittiGruppiDitta();
                        oDitta.CodGruppo = codGruppo;
                        oDitta.CodiceDitta = v.CodiceDitta;
                        oDitta.ConservazioneSost = v.ConservazioneSost ? "S" : "N";
                        oDitta.Lettura = v.Lettura ? "S" : "N";
                        oDitta.Scrittura = v.Scrittura ? "S" : "N";
                        TnetSqlCommandCollection.AddCommand(oDitta.GetInsertCommand());
                    }
                    // Success returns here; the tail below is reached only after a failed check or
                    // an exception, and both return null.
                    return TnetSqlCommandCollection;                    
                }
            }
            catch (Exception ex)
            {
                esito = false;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Eccezione);
            }
            if(esito)
            return TnetSqlCommandCollection;
            else
            return null;
        }

        /// <summary>
        /// Metodo statico sviluppato per prelevare la lista di ClsDirittiGruppiDitta in base al gruppo passato
        /// in modo da verificare i diritti accessibili con quel gruppo
        /// </summary>
        /// <param name="codGruppo">Gruppo </param>
        /// <returns></returns>
        public static List<ClsDirittiGruppiDitta> GetDirittiGruppiDittaDaGruppi(string codGruppo)
        {
            string nomeMetodo = "GetDirittiGruppiDittaDaGruppi";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            // Starts empty, so a group with no stored rows still ends up with one default entry
            // per company.
            List<ClsDirittiGruppiDitta> lst = new List<ClsDirittiGruppiDitta>();
            DB.DirittiGruppiDitta_Collection dirittigruppodittacoll = new DB.DirittiGruppiDitta_Collection();
            try
            {
                // Stored rows come first, converted from "S"/"N". A null flag column makes Equals
                // throw, and the catch turns that into a null result.
                dirittigruppodittacoll = DB.DirittiGruppiDitta.GetByGruppo(codGruppo);
                if (dirittigruppodittacoll != null)
                {
                    foreach (DB.DirittiGruppiDitta dirittigruppoditta in dirittigruppodittacoll)
                    {
                        ClsDirittiGruppiDitta dgd = new ClsDirittiGruppiDitta(null);
                        dgd.CodGruppo = dirittigruppoditta.CodGruppo;
                        dgd.CodiceDitta = dirittigruppoditta.CodiceDitta;
                        dgd.ConservazioneSost = dirittigruppoditta.ConservazioneSost.Equals("S") ? true : false;
                        dgd.Lettura = dirittigruppoditta.Lettura.Equals("S") ? true : false;
                        dgd.Scrittura = dirittigruppoditta.Scrittura.Equals("S") ? true : false;
                        lst.Add(dgd);
                    }
                }

                // Every company in Ditte that has no row yet gets an all-false entry. For example,
                // stored rows for A and B with companies A, B and C add C with no rights. Stored
                // rows for companies no longer in Ditte are kept.
                DB.Ditte_Collection dittecoll = DB.Ditte.GetAllCollection();
                bool found = false;
                if (dittecoll != null)
                {
                    foreach (DB.Ditte ditte in dittecoll)
                    {
                        // found is reset for each company before the list is scanned; the linear
                        // scan makes the cost grow with companies times rows.
                        found = false;
                        foreach (ClsDirittiGruppiDitta dati in lst)
                        {
                            if (ditte.Codice == dati.CodiceDitta)
                            {
                                found = true;
                                break;
                            }
                        }
                        if (!found)
                        {
                            ClsDirittiGruppiDitta dgd = new ClsDirittiGruppiDitta(null);
                            dgd.CodiceDitta = ditte.Codice;
                            dgd.CodGruppo = codGruppo;
                            dgd.ConservazioneSost = false;
                            dgd.Lettura = false;
                            dgd.Scrittura = false;
                            lst.Add(dgd);
                        }
                    }
                }
            }
            catch (Exception ex)
            {
                // On any exception the caller gets null, not a partial list.
                lst = null;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Eccezione);
            }
            return lst;
        }


        /// <summary>
        /// Metodo statico sviluppato per l'inserimento o modifica di ua lista di diritti della ditta passata 
        /// nella tabella DirittiGruppiDitta
        /// </summary>
        /// <param name="lst">Lista </param>
        /// <param name="codDitta">Ditta </param>
        /// <returns></returns>
        public static bool SetDirittiGruppoDittaDaDitta(List<ClsDirittiGruppiDitta> lst, string codDitta)
        {
            string nomeMetodo = "SetDirittiGruppoDittaDaDitta";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            bool esito = true;
            try
            {
                // Only the company is validated; the items' groups and companies are not checked
                // before the rows are replaced.
                if (esito && DB.Ditte.GetByPk(codDitta) == null)
                {
                    esito = false;
                   ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, clsErrori.enumTipoErrore.Configurazione_DirittiGruppoDitta__CodDittaMancante, ClsStrutture.enumTipoErrore.Errore);
                }

                if (esito)
                {
                    // All existing rows for the company are deleted before the new ones are
                    // inserted, so an empty lst removes every group's rights on it.
                    var DirittiGruppoOld = DB.DirittiGruppiDitta.GetByCodiceDitta(codDitta);
                    TnetSqlCommandCollection TnetSqlCommandCollection = new TnetSqlCommandCollection();

                    if (DirittiGruppoOld != null)
                    {
                        foreach (DB.DirittiGruppiDitta p in DirittiGruppoOld)
                        {
                            TnetSqlCommandCollection.AddCommand(p.GetDeleteCommand());
                        }
                    }

                    foreach (ClsDirittiGruppiDitta v in lst)
                    {
                        DB.DirittiGruppiDitta oggetto = new DB.DirittiGruppiDitta();
                        // Both keys are taken from the item, not from codDitta, so callers must
                        // set CodiceDitta to codDitta and a valid CodGruppo on every item.
                        oggetto.CodGruppo = v.CodGruppo;
                        oggetto.CodiceDitta = v.CodiceDitta;
                        oggetto.Lettura = v.Lettura ? "S" : "N";
                        oggetto.Scrittura = v.Scrittura ? "S" : "N";
                        oggetto.ConservazioneSost = v.ConservazioneSost ? "S" : "N";
                        TnetSqlCommandCollection.AddCommand(oggetto.GetInsertCommand());
                    }
                    // Executed here; an exception from it or from the earlier queries gives false
                    // with an Eccezione message.
                    TnetSql.ExecuteTransaction(TnetSqlCommandCollection);
                }
            }
            catch (Exception ex)
            {
                esito = false;
               ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Eccezione);
            }
            return esito;
        }

        /// <summary>
        /// Metodo statico sviluppato per prelevare la lista di ClsDirittiGruppiDitta in base alla ditta passata
        /// in modo da verificare i gruppi abilitati a quella ditta
        /// </summary>
        /// <param name="codDitta">Ditta</param>
        /// <returns></returns>
        public static List<ClsDirittiGruppiDitta> GetDirittiGruppiDittaDaDitta(string codDitta)
        {
            string nomeMetodo = "GetDirittiGruppiDittaDaDitta";
            string chiamante = GetChiamante(NomeClasse, nomeMetodo);
            List<ClsDirittiGruppiDitta> lst = new List<ClsDirittiGruppiDitta>();
            try
            {
                // Stored rows for the company, converted from "S"/"N" as in
                // GetDirittiGruppiDittaDaGruppi, with the same null-column behaviour.
                DB.DirittiGruppiDitta_Collection dirittigruppodittacoll = DB.DirittiGruppiDitta.GetByCodiceDitta(codDitta);
                if (dirittigruppodittacoll != null)
                {
                    foreach (DB.DirittiGruppiDitta dirittigruppoditta in dirittigruppodittacoll)
                    {
                        ClsDirittiGruppiDitta dgd = new ClsDirittiGruppiDitta(null);
                        dgd.CodGruppo = dirittigruppoditta.CodGruppo;
                        dgd.CodiceDitta = dirittigruppoditta.CodiceDitta;


                        dgd.ConservazioneSost = dirittigruppoditta.ConservazioneSost.Equals("S") ? true : false;
                        dgd.Lettura = dirittigruppoditta.Lettura.Equals("S") ? true : false;
                        dgd.Scrittura = dirittigruppoditta.Scrittura.Equals("S") ? true : false;
                        lst.Add(dgd);
                    }
                }

                // Pads the list with an all-false entry for each group in Gruppi_Anagrafe that has
                // no row, so the result covers every group. For example, a row for G1 with groups
                // G1 and G2 adds G2 with no rights.
                DB.Gruppi_Anagrafe_Collection gruppiColl = DB.Gruppi_Anagrafe.GetAllCollection();
                bool found = false;
                if (gruppiColl != null)
                {
                    foreach (DB.Gruppi_Anagrafe gruppo in gruppiColl)
                    {
                        found = false;
                        foreach (ClsDirittiGruppiDitta dati in lst)
                        {
                            if (gruppo.CodGruppo == dati.CodGruppo)
                            {
                                found = true;
                                break;
                            }
                        }
                        if (!found)
                        {
                            ClsDirittiGruppiDitta dgd = new ClsDirittiGruppiDitta(null);
                            // The default entry uses the requested codDitta, so saving the padded
                            // list through SetDirittiGruppoDittaDaDitta keeps every key on that
                            // company.
                            dgd.CodiceDitta = codDitta;
                            dgd.CodGruppo = gruppo.CodGruppo;
                            dgd.ConservazioneSost = false;
                            dgd.Lettura = false;
                            dgd.Scrittura = false;
                            lst.Add(dgd);
                        }
                    }
                }


            }
            catch (Exception ex)
            {
                // Exceptions, including one from a null flag column, yield null rather than a
                // partial list.
                lst = null;
                ClsGestioneMessaggi.GeneraErrore(senderStatico, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Eccezione);
            }
            return lst;
        }
        #endregion 	
    }
}
