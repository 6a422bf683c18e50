/*
 * Manages the lifecycle of workflow activity records for a dossier (fascicolo). It opens the first
 * activity of a flow, closes an activity and opens the ones that follow, sends an activity back to
 * its parent step, and reassigns the group in charge. Each closing path runs ValidaChiusura to
 * check the dossier's categories against the flow and the step. It then creates the next records
 * with GeneraAttivitaSuccessive or GeneraAttivitaSuccessiveNewFlusso, and only after that marks
 * the current record closed with ChiudiTask. Newly opened or reassigned activities are notified
 * through InvioEmail, which picks recipients from the step or the group and fills templates with
 * GetTesto. Public methods report failure as false plus an Errore text, and non-blocking problems
 * go to strAvviso.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel;
using System.Data;
using System.Net.Mail;

namespace GestoreFramework
{
    public static class ClsWF_Attivita_Funzionalita
    {
        /// <summary>
        /// Opens the first activity of flow idWorkFlow for dossier idFascicolo. It checks that the
        /// machine is enabled for the flows module, loads the flow's first step, builds a record
        /// with no parent activity, inserts it and mails the step's template. When the insert
        /// succeeds, the return value is the mail result, so a send failure returns false even
        /// though the record is already stored.
        /// </summary>
        public static bool GeneraPrimaAttivita(int idWorkFlow, int idFascicolo, out string Errore)
        {
            Errore = "";
            try
            {
                // The module check runs before any lookup or write, so a machine that is not
                // enabled gets E488 and nothing is stored.
                if (!new ClsSecurity(null).IsComputerAbilitatoModulo(Utility.ClsStrutture.enumModuli.Flussi))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E488);
                    return false;
                }

                clsWF_MCorpo AttivitaWF = clsWF_MCorpo.GetPrimaAttivitaByPk(idWorkFlow);
                if (AttivitaWF == null)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E489);
                    return false;
                }

                // With no parent step code passed, ValorizzaAttivita uses the step's own code as
                // the parent step, and the note stays empty.
                ClsWF_Attivita task = ValorizzaAttivita(idWorkFlow, null, null, idFascicolo, string.Empty, AttivitaWF);
                int result = task.Insert();
                // Insert signals failure with a negative number; zero or more is taken as success.
                if (result >= 0)
                {
                    ClsWF_Email Email = ClsWF_Email.GetByPk(AttivitaWF.wmc_CodiceEmail);
                    // Any error from the send is passed back in Errore, and the inserted record is
                    // left in place.
                    return InvioEmail(task, AttivitaWF, Email.Testo, Email.Corpo, out Errore);
                }
                else
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E490);
                    return false;
                }

            }
            catch (Exception ex)
            {
                // Any exception from the lookups, the insert or the mail is reported with the flow
                // id, the dossier id and the exception text.
                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E491, idWorkFlow.ToString(), idFascicolo.ToString(), ex.ToString());
                return false;
            }

        }

        

        /// <summary>
        /// Closes the current activity together with every open activity of the same flow on the
        /// same dossier, then opens step CodiceAttivitaNew as a new root of flow CodiceFlussoNew.
        /// Closing steps are refused on this path. A failed validation blocks the call unless the
        /// user is a workflow super user and bForzaChiusura is set; in that case the message
        /// becomes strAvviso and processing goes on. The new activity is created before any old one
        /// is closed.
        /// </summary>
        public static bool ChiudiAttivitaApriNuovaDaFlusso(ClsWF_Attivita attivitaCorrente, int CodiceFlussoNew, int CodiceAttivitaNew, bool bForzaChiusura, string sNote, out string Errore, out string strAvviso)
        {
            Errore = "";
            strAvviso = string.Empty;

            try
            {
                // The flow header is needed for the category checks in ValidaChiusura.
                clsWF_MTesta WorkFlow = clsWF_MTesta.GetByPk(attivitaCorrente.wmt_Codice);
                if (WorkFlow == null)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E492);
                    return false;
                }

                // wmc_codice must have a value; .Value throws otherwise and the catch reports
                // E495.
                clsWF_MCorpo taskFlusso = clsWF_MCorpo.GetByPk_cod(attivitaCorrente.wmc_codice.Value);
                if (taskFlusso == null)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E493);
                    return false;
                }

                // A closing step (flgChiusura) would end the dossier, so it can't hand over to
                // another flow here.
                if (taskFlusso.flgChiusura)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E494);
                    return false;
                }

                // Forcing needs both the flag and super-user rights, so an ordinary user who
                // passes bForzaChiusura still gets false.
                if (!ValidaChiusura(attivitaCorrente, WorkFlow, taskFlusso, out Errore))
                {
                    string strNoteBadge = string.Empty;
                    bool bSuperUtenteFlussi = false;
                    ClsUtenti.IsSuperUtenteWorkFlow(out bSuperUtenteFlussi, out strNoteBadge);
                    if (bSuperUtenteFlussi && bForzaChiusura)
                        strAvviso = Errore;
                    else
                        return false;
                }

                //Va gestita la chiusura di tutti i task di quel tipo aperti da un utente di amministrazione.
                ClsWF_Attivita_Collection TaskAperte = ClsWF_Attivita.GetAperteByCodFascicoloCodFlusso(attivitaCorrente.wmt_Codice,attivitaCorrente.codiceFascicolo);

                // Each open activity of the current flow on the dossier is validated with the same
                // rules. One blocking failure stops the call before anything is written.
                if (TaskAperte != null)
                {
                    foreach (ClsWF_Attivita item in TaskAperte)
                    {
                        if (!ValidaChiusura(item, WorkFlow, taskFlusso, out Errore))
                        {
                             string strNoteBadge = string.Empty;
                             bool bSuperUtenteFlussi = false;
                             ClsUtenti.IsSuperUtenteWorkFlow(out bSuperUtenteFlussi, out strNoteBadge);
                             if (bSuperUtenteFlussi && bForzaChiusura)
                                strAvviso = Errore;
                             else
                                 return false;
                        }
                    }
                }

                // If creating the new-flow activity fails, the call returns before the close loop,
                // so every old record stays open.
                if (!GeneraAttivitaSuccessiveNewFlusso(CodiceFlussoNew, attivitaCorrente.codiceFascicolo.Value, CodiceAttivitaNew, sNote, out Errore, out strAvviso))
                {
                    return false;
                }

                //Va gestita la chiusura di tutti i task di quel tipo aperti da un utente di amministrazione.
                if (TaskAperte != null)
                {
                    // Closing stops at the first failing record; records before it stay closed and
                    // the rest stay open.
                    foreach (ClsWF_Attivita item in TaskAperte)
                    {
                        if (!ChiudiTask(item, out Errore))
                            return false;
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                // Unexpected exceptions come back as E495 with the exception text.
                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E495, ex.ToString() );
                return false;
            }
        }

        /// <summary>
        /// Closes the current activity and opens one chosen step, idAttivitaLibera, instead of the
        /// successors listed in the flow definition. The lookups and the super-user force rule
        /// match ChiudiAttivitaApriNuovaDaFlusso, but only the current record is validated and
        /// closed. The new record takes the current activity as its parent and the current parent
        /// step code as its own parent step, so it keeps the same place in the flow.
        /// </summary>
        public static bool ChiudiAttivitaApriLibera(ClsWF_Attivita attivitaCorrente, int idAttivitaLibera, string Note, bool bForzaChiusura, out string Errore, out string strAvviso)
        {
            Errore = "";
            strAvviso = string.Empty;

            try {
                clsWF_MTesta WorkFlow = clsWF_MTesta.GetByPk(attivitaCorrente.wmt_Codice);
                if (WorkFlow == null) {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E492);
                    return false;
                }

                clsWF_MCorpo taskFlusso = clsWF_MCorpo.GetByPk_cod(attivitaCorrente.wmc_codice.Value);
                if (taskFlusso == null) {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E493);
                    return false;
                }

                // Closing steps are refused here; ChiudiAttivita is the path that handles them and
                // stamps the dossier.
                if (taskFlusso.flgChiusura) {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E496);
                    return false;
                }

                if (!ValidaChiusura(attivitaCorrente, WorkFlow, taskFlusso, out Errore)) {
                    string strNoteBadge = string.Empty;
                    bool bSuperUtenteFlussi = false;
                    ClsUtenti.IsSuperUtenteWorkFlow(out bSuperUtenteFlussi, out strNoteBadge);
                    if (bSuperUtenteFlussi && bForzaChiusura)
                        strAvviso = Errore;
                    else
                        return false;
                }

                // The current record's id becomes the parent activity of the new one. Group reset
                // is off, and the successor list is replaced by the single free step.
                if (!GeneraAttivitaSuccessive(attivitaCorrente.wmt_Codice.Value, attivitaCorrente.IdAttivitaWorkFlow, attivitaCorrente.codiceFascicolo.Value, attivitaCorrente.wmc_CodicePadre.Value, idAttivitaLibera, Note, false, out Errore, out strAvviso)) {
                    return false;
                }

                // The current record is closed only after the new one has been stored.
                if (!ChiudiTask(attivitaCorrente, out Errore)) {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E495, ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// Sends the current activity back. It marks the activity R (closed now by the logged user)
        /// and reopens the parent activity's step. Open records of that step are reused, and those
        /// held by another group are reassigned; if there are none, a new record is built. All
        /// changes are collected in ListaAttivita and written together by InsertUpdateAll at the
        /// end, so an early failed check stores nothing. Mail failures don't block and are appended
        /// to strAvviso.
        /// </summary>
        public static bool RinviaAttivita(ClsWF_Attivita attivitaCorrente, string Note, bool annullaTuttiFratelli, out string stringErrore, out string strAvviso)
        {
            stringErrore = "";
            strAvviso = String.Empty;

            try
            {
                clsWF_MCorpo AttivitaWFAttuale = clsWF_MCorpo.GetByPk_cod(attivitaCorrente.wmc_codice.Value);
                if (AttivitaWFAttuale == null)
                {
                    stringErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E493);
                    return false;
                }

                // An activity with no parent activity, such as the first one of a flow, can't be
                // sent back.
                if (attivitaCorrente.IdAttivitaWorkFlowPadre == null)
                {
                    stringErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E497);
                    return false;
                }

                ClsWF_Attivita_Collection ListaAttivita = new ClsWF_Attivita_Collection();

                // These changes exist only in memory until InsertUpdateAll. IsNew = false makes
                // the record an update rather than an insert.
                attivitaCorrente.Stato = statoAttivita.R.ToString();
                attivitaCorrente.dataChiusura = DateTime.Now;
                attivitaCorrente.UtenteChiusura = ClsFramework.Login;
                attivitaCorrente.IsNew = false;
                ListaAttivita.Add(attivitaCorrente);

                ClsWF_Attivita AttivitaWFPadre = ClsWF_Attivita.GetByPk(attivitaCorrente.IdAttivitaWorkFlowPadre.Value);

                if (AttivitaWFPadre == null)
                {
                    stringErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E497);
                    return false;
                }

                // The reopened step is the parent's step, and its parent step code is the parent's
                // own parent step code, so the new record sits where the parent did.
                clsWF_MCorpo AttivitaWFNew = clsWF_MCorpo.GetByPk_cod(AttivitaWFPadre.wmc_codice);
                int? wmc_CodicePadreNew = AttivitaWFPadre.wmc_CodicePadre;

                // Both flags turn true together as soon as open records of the parent step exist.
                // When there are none, both stay false, a new record is built and its template
                // mail is sent.
                bool attivitaFratellaGiaRinviata = false;

                bool almenoUnaAttivitaNonAperta = false;
                ClsWF_Attivita attivitaInConflitto = null;

                ClsWF_Attivita_Collection listaAttivitaAperte = ClsWF_Attivita.GetAperteByCodFascicoloCodFlussoCodAttivita(AttivitaWFPadre.wmt_Codice, AttivitaWFPadre.codiceFascicolo, AttivitaWFPadre.wmc_codice);

                if (listaAttivitaAperte != null && listaAttivitaAperte.Count > 0)
                {
                    attivitaFratellaGiaRinviata = true;
                    almenoUnaAttivitaNonAperta = true;
                    foreach(ClsWF_Attivita item in listaAttivitaAperte)
                    {
                        // Only records held by a group other than the step's configured group are
                        // reassigned and notified; records already with that group are left
                        // untouched and get no mail.
                        if (AttivitaWFNew.codGruppo != item.CodGruppoInCarico)
                        {
                            attivitaInConflitto = item;
                            attivitaInConflitto.CodGruppoInCarico = AttivitaWFNew.codGruppo;
                            attivitaInConflitto.IsNew = false;
                            ListaAttivita.Add(attivitaInConflitto);

                            ClsWF_Email EmailBis = ClsWF_Email.GetByPk(AttivitaWFNew.wmc_CodiceEmail);
                            string strErroreBis = string.Empty;
                            if (!InvioEmail(attivitaInConflitto, AttivitaWFNew, EmailBis.Testo, EmailBis.Corpo, out strErroreBis))
                                strAvviso += strErroreBis;
                        }
                    } 
                }

                if (!attivitaFratellaGiaRinviata)
                {
                    // The new record inherits the parent's own parent activity id and parent step
                    // code, and Note is stored as NotePerRespinta.
                    attivitaInConflitto = ValorizzaAttivita(AttivitaWFPadre.wmt_Codice.Value, AttivitaWFPadre.IdAttivitaWorkFlowPadre, wmc_CodicePadreNew, AttivitaWFPadre.codiceFascicolo.Value, Note, AttivitaWFNew);
                    attivitaInConflitto.IsNew = true;
                    ListaAttivita.Add(attivitaInConflitto);
                }

                // Runs only when no open record existed, so the mail goes to the record just built
                // above.
                if (!almenoUnaAttivitaNonAperta)
                {
                    ClsWF_Email Email = ClsWF_Email.GetByPk(AttivitaWFNew.wmc_CodiceEmail);
                    string strErrore = string.Empty;
                    if (!InvioEmail(attivitaInConflitto, AttivitaWFNew, Email.Testo, Email.Corpo, out strErrore))
                        strAvviso += strErrore;
                }
                // This is the single write point; its result and error text become the method's
                // result.
                return ListaAttivita.InsertUpdateAll(out stringErrore);
                
            }
            catch (Exception ex)
            {
                stringErrore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E498, ex.ToString());
                return false;
            }
        }


        /// <summary>
        /// Reassigns the activity to newGruppo and saves it at once. No mail is sent and no flow or
        /// category check is made.
        /// </summary>
        public static bool CambiaGruppo(ClsWF_Attivita attivitaCorrente, ClsGruppi newGruppo, out string Errore)
        {
            Errore = "";
            try
            {
                attivitaCorrente.CodGruppoInCarico = newGruppo.CodGruppo;
                // Update reports its own failure through Errore; only exceptions reach the E499
                // catch.
                return attivitaCorrente.Update(ref Errore );
            }
            catch (Exception ex)
            {
                Errore = Utility.clsErrori.GetErrorDescription( Utility.clsErrori.enumTipoErrore.E499, ex.ToString());
                return false;
            }
        }
        
        /// <summary>
        /// Normal close: it validates, creates the successor activities from the flow definition,
        /// closes the current record and, on a closing step, finalises the dossier. Unlike the
        /// other close paths, forcing here needs only bForzaChiusura and no super-user check, and
        /// the validation message is appended to strAvviso.
        /// </summary>
        public static bool ChiudiAttivita(ClsWF_Attivita attivitaCorrente, string Note, bool bResetGtuppo, bool bForzaChiusura, out string Errore, out string strAvviso)
        {
            Errore = "";
            strAvviso = string.Empty;
            
            try
            {
                clsWF_MTesta WorkFlow = clsWF_MTesta.GetByPk(attivitaCorrente.wmt_Codice);
                if (WorkFlow == null)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E492);
                    return false;
                }

                clsWF_MCorpo taskFlusso = clsWF_MCorpo.GetByPk_cod(attivitaCorrente.wmc_codice.Value);
                if (taskFlusso == null)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E493);
                    return false;
                }

                // Without forcing, a failed category check returns false before any record is
                // created or changed.
                if (!ValidaChiusura(attivitaCorrente, WorkFlow, taskFlusso, out Errore))
                {
                    if (!bForzaChiusura)
                        return false;
                    else
                        strAvviso += Errore;
                }

                // A null free step means successors come from the flow definition. The current
                // record's id becomes their parent activity, and bResetGtuppo is passed on.
                if (!GeneraAttivitaSuccessive(attivitaCorrente.wmt_Codice.Value, attivitaCorrente.IdAttivitaWorkFlow, attivitaCorrente.codiceFascicolo.Value, attivitaCorrente.wmc_CodicePadre.Value, null, Note, bResetGtuppo, out Errore, out strAvviso))
                {
                    return false;
                }

                // Successors are written first; if closing the current record then fails, they
                // stay stored.
                if (!ChiudiTask(attivitaCorrente, out Errore))
                {
                    return false;
                }

                // On a closing step the dossier is stamped closed now and complete, and it is also
                // locked when the flow has flgBloccoDoc.
                if (taskFlusso.flgChiusura)
                {
                    TestaFascicolo tFascicolo = TestaFascicolo.GetByPk(attivitaCorrente.codiceFascicolo.Value);
                    if (WorkFlow.flgBloccoDoc) {
                        tFascicolo.Blocco = true;
                    }
                    tFascicolo.DataChiusura = DateTime.Now;
                    tFascicolo.Completo = true;
                    tFascicolo.Update();

                    //Se l'attività in chiusura è un punto stima
                    //Aggiorno su business il flag stima _agg_doc_comp come completa
                    //Questo per le ditte Aziendalizzate
                    if(Cls_Pers_HH_Parametri_Gardenia.IsPersonalizzazioniGardenia() && taskFlusso.flgDocuFull)
                    {
                        // The extra update in the external business data runs only for the
                        // customised setup and only on steps flagged flgDocuFull. Its failure
                        // never fails the close; it only replaces strAvviso with a warning.
                        try
                        {
                            DB.BUS_FascicoliAutomatici BUS_FascicoliAutomatici = DB.BUS_FascicoliAutomatici.GetByPk(attivitaCorrente.codiceFascicolo.Value);
                            // Skipped when no automatic-dossier row exists for the dossier or the
                            // row has no article code.
                            if (BUS_FascicoliAutomatici != null && !String.IsNullOrEmpty(BUS_FascicoliAutomatici.ar_codart))
                            {
                                DB.filtro.updateDocCompleta(BUS_FascicoliAutomatici.AziendaBusiness, BUS_FascicoliAutomatici.codditt, BUS_FascicoliAutomatici.ar_codart);
                            }
                        }
                        catch (Exception)
                        {
                            strAvviso = "Attenzione il campo doc completa in business non è stato aggiornato.";
                        }
                    }
                }
                
                return true;
            }
            catch (Exception ex)
            {
                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E495, ex.ToString());
                return false;
            }
        }

        
        /// <summary>
        /// Invio test email
        /// </summary>
        public static bool InvioEmailTest(string SmtpHost, string SmtpEmailFrom, string SmtpUsername, string SmtpPassword, string SmtpPorta, out string Errore)
        {
            // Sends one test mail from the sender address to itself, using the settings passed in
            // rather than the stored ones. Host and sender are required.
            Errore = "";
            try
            {
                if (string.IsNullOrEmpty(SmtpHost))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E485);
                    return false;
                }
                if (string.IsNullOrEmpty(SmtpEmailFrom))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E486);
                    return false;
                }

                
                SmtpClient smtpClient = new SmtpClient(SmtpHost);
                // A username switches to explicit credentials with SSL on. Without one, default
                // credentials are used with SSL off, and SmtpPassword is ignored.
                if (!string.IsNullOrEmpty(SmtpUsername))  {
                    smtpClient.Credentials = new System.Net.NetworkCredential(SmtpUsername, SmtpPassword);
                    smtpClient.EnableSsl = true;
                }
                else
                {
                    smtpClient.UseDefaultCredentials = true;
                    smtpClient.EnableSsl = false;
                }
                if (!string.IsNullOrEmpty(SmtpPorta))
                {
                    int Porta = 0;
                    // A non-numeric port is ignored silently, so the client keeps its default
                    // port. For example, "587" sets 587, while "abc" changes nothing.
                    if (int.TryParse(SmtpPorta, out Porta))
                    {
                        smtpClient.Port = Porta;
                    }

                }
                try
                {
                    MailMessage mailMessage = new MailMessage();
                    mailMessage.To.Add( SmtpEmailFrom);
                    mailMessage.Subject = "Test invio email Business File";
                    mailMessage.Body = "Test invio email Business File";
                    mailMessage.From = new MailAddress(SmtpEmailFrom);
                    mailMessage.IsBodyHtml = true;
                    smtpClient.Send(mailMessage);
                }
                catch (Exception ex)
                {
                    // Send errors return the raw exception text rather than a coded description.
                    Errore += ex.ToString() + Environment.NewLine;
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E487, ex.ToString());
                return false;
            }
        }
        
 
        /// <summary>
        /// Sends the Subject and Body templates, filled by GetTesto from the activity's values, to
        /// the recipients of a step. If the step has its own address, only that address is used;
        /// otherwise the recipients are every user of the activity's group in charge who has a
        /// non-blank address. SMTP settings come from the stored parameters, with the same
        /// credential and port rules as InvioEmailTest. Returns false with a message when there are
        /// no recipients, when a setting is missing or when the send throws.
        /// </summary>
        public static bool InvioEmail(ClsWF_Attivita AttivitaWF, clsWF_MCorpo task, string Subject, string Body, out string Errore)
        {
            Errore = "";
            try
            {
                List<string> ListaEmailTO = new List<string>();
                // task.email must not be null, since Trim on null throws and ends in the E487
                // catch.
                if (string.IsNullOrEmpty(task.email.Trim()))
                {

                    // With no step address and no group in charge, the list stays empty and E1566
                    // follows.
                    if (!string.IsNullOrEmpty(AttivitaWF.CodGruppoInCarico))
                    {
                        List<ClsUtenti> ListaUtenti = ClsUtenti.GetUtentiByGruppo(AttivitaWF.CodGruppoInCarico);
                        if (ListaUtenti != null)
                        {
                            foreach (ClsUtenti item in ListaUtenti)
                            {
                                if (item.Email != null && !string.IsNullOrEmpty(item.Email.Trim()))
                                    ListaEmailTO.Add(item.Email.Trim());
                            }
                        }
                    }

                }
                else
                {
                    ListaEmailTO.Add(task.email.Trim());
                }

                // Example: a group of three users where one has a blank address gives two
                // recipients; a group where nobody has an address gives E1566 and nothing is sent.
                if (ListaEmailTO.Count == 0)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E1566);
                    return false;
                }

                // Host and sender are checked only after the recipients, so a missing-recipient
                // error takes precedence over missing SMTP settings.
                ClsParametri Parametri = ClsParametri.GetRecordParametri();

                if (string.IsNullOrEmpty(Parametri.SmtpHost))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E485);
                    return false;
                }
                if (string.IsNullOrEmpty(Parametri.SmtpEmailFrom))
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E486);
                    return false;
                }


                SmtpClient smtpClient = new SmtpClient(Parametri.SmtpHost);
                if (!string.IsNullOrEmpty(Parametri.SmtpUsername))
                {
                    smtpClient.Credentials = new System.Net.NetworkCredential(Parametri.SmtpUsername, Parametri.SmtpPassword);
                    smtpClient.EnableSsl = true;
                }
                else
                {
                    smtpClient.UseDefaultCredentials = true;
                    smtpClient.EnableSsl = false;
                }
                if (!string.IsNullOrEmpty(Parametri.SmtpPorta))
                {
                    int Porta = 0;
                    if (int.TryParse(Parametri.SmtpPorta, out Porta))
                    {
                        smtpClient.Port = Porta;
                    }

                }
                string errEmail = string.Empty;
                try
                {
                    MailMessage mailMessage = new MailMessage();

                    // All recipients go on one message in the To field, so they see each other's
                    // addresses.
                    foreach (string item in ListaEmailTO)
                    {
                        mailMessage.To.Add(item);
                    }
                    // GetTesto returns an empty string on any internal error, so a mail can still
                    // go out with an empty subject or body.
                    mailMessage.Subject = GetTesto(AttivitaWF, Subject);
                    mailMessage.Body = GetTesto(AttivitaWF, Body);
                    mailMessage.From = new MailAddress(Parametri.SmtpEmailFrom);
                    mailMessage.IsBodyHtml = true;

                    smtpClient.Send(mailMessage);

                }
                catch (Exception ex)
                {
                    errEmail += ex.ToString() + Environment.NewLine;
                    Errore = errEmail;
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E487, ex.ToString());
                return false;
            }
        }


        private static string GetTesto(ClsWF_Attivita AttivitaWF, string testoConParametri)
        {
            try
            {
                PropertyDescriptorCollection properties = TypeDescriptor.GetProperties(typeof(ClsWF_Attivita));
                DataTable dt = new DataTable();
                foreach (PropertyDescriptor prop in properties)
                    dt.Columns.Add(prop.Name, Nullable.GetUnderlyingType(prop.PropertyType) ?? prop.PropertyType);
                DataRow row = dt.NewRow();
                foreach (PropertyDescriptor prop in properties)
                    row[prop.Name] = prop.GetValue(AttivitaWF) ?? DBNull.Value;
                dt.Rows.Add(row);

                string Testo = "";
                Testo = testoConParametri;
                foreach (DataColumn item in dt.Columns)
                {
                    // Matching is case sensitive on the lowered name. For a property wmt_Codice
                    // the token is @wmt_codice@; @WMT_Codice@ would stay in the text unchanged.
                    Testo = Testo.Replace("@" + item.ColumnName.ToLower() + "@", dt.Rows[0][item.ColumnName].ToString());
                }
                // The description tokens query the database only when they appear in the text.
                if (Testo.Contains("@wmt_codice_desc@"))
                {
                    // wmt_Codice.Value throws when it is null, and the catch then returns an empty
                    // text.
                    clsWF_MTesta task = clsWF_MTesta.GetByPk(AttivitaWF.wmt_Codice.Value);
                    if (task != null)
                    {
                        Testo = Testo.Replace("@wmt_codice_desc@", task.Descrizione);
                    }
                }
                if (Testo.Contains("@wmc_codice_desc@"))
                {
                    clsWF_MCorpo task = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                    if (task != null)
                    {
                        Testo = Testo.Replace("@wmc_codice_desc@", task.descrAtt);
                    }
                }

                if (Testo.Contains("@codicefascicolo_desc@"))
                {
                    if (AttivitaWF.codiceFascicolo.HasValue)
                    {
                        TestaFascicolo task = TestaFascicolo.GetByPk(AttivitaWF.codiceFascicolo.Value);
                        if (task != null)
                        {
                            Testo = Testo.Replace("@codicefascicolo_desc@", task.Descrizione);
                        }
                    }

                }
                // The presence check ignores case, but only the two spellings shown are replaced;
                // other casings stay in the text.
                if (Testo.ToLower().Contains("@wmc_codgruppo@".ToLower()))
                {
                    Testo = Testo.Replace("@wmc_codgruppo@", AttivitaWF.CodGruppoInCarico);
                    Testo = Testo.Replace("@wmc_CodGruppo@", AttivitaWF.CodGruppoInCarico);
                }
                // The estimated days come from the step definition, not from the activity record.
                if (Testo.ToLower().Contains("@wmc_ggstima@".ToLower()))
                {
                    if (AttivitaWF.wmc_codice.HasValue)
                    {
                        clsWF_MCorpo task = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                        Testo = Testo.Replace("@wmc_ggstima@", task.ggStima.ToString());
                        Testo = Testo.Replace("@wmc_ggStima@", task.ggStima.ToString());
                    }
                }

                // The step name is looked up only when the activity has a step code; otherwise the
                // token stays in the text.
                if (Testo.Contains("@wmc_nome@"))
                {
                    if (AttivitaWF.wmc_codice.HasValue)
                    {
                        clsWF_MCorpo task = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                        Testo = Testo.Replace("@wmc_nome@", task.nome.ToString());
                    }
                }

                if (Testo.Contains("@wmc_codice@"))
                {
                    if (AttivitaWF.wmc_codice.HasValue)
                    {
                        clsWF_MCorpo task = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                        Testo = Testo.Replace("@wmc_nome@", task.ggStima.ToString());
                    }
                }

                // The flow code is read from the step definition of the activity's step.
                if (Testo.Contains("@wmc_codicewmt@"))
                {
                    if (AttivitaWF.wmc_codice.HasValue)
                    {
                        clsWF_MCorpo task = clsWF_MCorpo.GetByPk_cod(AttivitaWF.wmc_codice.Value);
                        Testo = Testo.Replace("@wmc_codicewmt@", task.CodiceWmt.ToString());
                    }
                }
                
                return Testo;
            }
            catch (Exception)
            {
                return "";
            }

        }

        /// <summary>
        /// Builds an unsaved open (A) activity for a step. The group comes from the step, the
        /// company and user come from the session, and the creation time is now. The expected close
        /// is creation plus ggStima days when ggStima is positive; for example, 5 gives five days
        /// after creation, and 0 or less leaves it unset. Without a parent step code, the record's
        /// own step code is used as its parent step. The note is stored as NotePerRespinta.
        /// </summary>
        private static ClsWF_Attivita ValorizzaAttivita(int idWorkFlow, int? IdAttivitaWorkFlowPadre, int? wmc_CodicePadre, int idFascicolo, string NoteRespintaApertura, clsWF_MCorpo AttivitaWF)
        {
            ClsWF_Attivita task = new ClsWF_Attivita();
            task.CodGruppoInCarico = AttivitaWF.codGruppo;
            task.CodiceDitta = ClsFramework.CodiceDitta;
            task.codiceFascicolo = idFascicolo;
            task.dataCreazione = DateTime.Now;
            if (AttivitaWF.ggStima > 0) {
                task.dataPrevistaChiusura = task.dataCreazione.Value.AddDays(AttivitaWF.ggStima);
            }
            task.wmt_Codice = idWorkFlow ;
            task.Stato = statoAttivita.A.ToString();
            task.wmc_codice = AttivitaWF.codice;
            task.UtenteApertura = ClsFramework.Login;

            // No parent activity leaves IdAttivitaWorkFlowPadre at the default of a new
            // ClsWF_Attivita.
            if (IdAttivitaWorkFlowPadre.HasValue)
                task.IdAttivitaWorkFlowPadre = IdAttivitaWorkFlowPadre.Value;

            if (wmc_CodicePadre.HasValue)
                task.wmc_CodicePadre = wmc_CodicePadre.Value;
            else
                task.wmc_CodicePadre = task.wmc_codice;

            task.NotePerRespinta = NoteRespintaApertura;

            return task;
        }
        
        /// <summary>
        /// Marks a record closed (C) now by the logged user and saves it. An exception from Update
        /// becomes E495.
        /// </summary>
        private static bool ChiudiTask(ClsWF_Attivita attivitaCorrente, out string Errore)
        {
            Errore = "";
            try
            {
                attivitaCorrente.dataChiusura = DateTime.Now;
                attivitaCorrente.Stato = statoAttivita.C.ToString();
                attivitaCorrente.UtenteChiusura = ClsFramework.Login;
                attivitaCorrente.Update();
                return true;
            }
            catch (Exception ex)
            {
                Errore = Utility.clsErrori.GetErrorDescription( Utility.clsErrori.enumTipoErrore.E495 ,ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// Reports, without changing anything, whether any successor step of idAttivitaPadre
        /// already has open records on the dossier held by a group other than the step's configured
        /// group. These are the records GeneraAttivitaSuccessive would reassign. Each such record
        /// adds one line to strAvviso. An exception returns false with a generic warning, which is
        /// the same return value as no conflict.
        /// </summary>
        public static bool CheckEsistenzaAttivitaSuccessivePerGruppo(int idWF, int idFascicolo, int idAttivitaPadre, out string strAvviso)
        {
            strAvviso = string.Empty;
            bool result = false;

            try
            {
                clsWF_MCorpo_Collection listaAttivitaWKSuccessive = clsWF_MCorpo.GetAttivitaSuccessive(idWF, idAttivitaPadre);

                if (listaAttivitaWKSuccessive != null)
                {
                    foreach (clsWF_MCorpo attivita in listaAttivitaWKSuccessive)
                    {
                        ClsWF_Attivita_Collection ListaAttivitaAperte = ClsWF_Attivita.GetAperteByCodFascicoloCodFlussoCodAttivita(idWF, idFascicolo, attivita.codice);
                        if (ListaAttivitaAperte != null && ListaAttivitaAperte.Count > 0)
                        {
                            foreach (ClsWF_Attivita attivitaWkAperta in ListaAttivitaAperte)
                            {
                                // Example: a successor step set for group G1 with one open record
                                // held by G2 returns true and adds one line naming both groups.
                                if (attivita.codGruppo != attivitaWkAperta.CodGruppoInCarico)
                                {
                                    result = true;
                                    strAvviso = strAvviso + "Esiste un attività aperta " + attivita.descrAtt + " assegnata al gruppo: " + attivitaWkAperta.CodGruppoInCarico + ", mentre l'attività all'interno del flusso prevede l'assegnazione al gruppo: " + attivita.codGruppo + Environment.NewLine;
                                }
                            }
                        }
                    }

                }

                return result;
            }
            catch (Exception)
            {
                strAvviso = "Attenzione  errore in fase di chek chiusura dell' attività. ";
                return false;
            }


        }

        /// <summary>
        /// Creates the activities that follow idAttivitaPadre on dossier idFascicolo: either every
        /// successor step from the flow definition, or only the free step idAttitaLibera. For each
        /// step that already has open records, those held by another group are reassigned to the
        /// step's group, saved at once and notified, and no new record is made. For each step with
        /// none, a new record with parent activity idWFPadre is built and notified, and all new
        /// records are inserted together at the end. Mail failures are appended to strAvviso.
        /// </summary>
        private static bool GeneraAttivitaSuccessive(int idWF, int idWFPadre, int idFascicolo, int idAttivitaPadre, int? idAttitaLibera, string Note, bool bResetGtuppo, out string Errore, out string strAvviso)
        {
            strAvviso = string.Empty;
            Errore = "";
            try
            {
                clsWF_MCorpo_Collection listaAttivitaWKSuccessive = null;
                if (!idAttitaLibera.HasValue)
                {
                    listaAttivitaWKSuccessive = clsWF_MCorpo.GetAttivitaSuccessive(idWF, idAttivitaPadre );
                }
                else
                {
                    // The free step is wrapped in a one-item collection so the loop below handles
                    // both cases the same way.
                    clsWF_MCorpo attLibera = clsWF_MCorpo.GetByPk_cod(idAttitaLibera.Value);
                    listaAttivitaWKSuccessive = new clsWF_MCorpo_Collection();
                    listaAttivitaWKSuccessive.Add(attLibera );
                }


                if (listaAttivitaWKSuccessive == null)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E500);
                    return true;
                }

                ClsWF_Attivita_Collection ListaAttivitaInsert = new ClsWF_Attivita_Collection();
                foreach (clsWF_MCorpo attivitaWkSuccessiva in listaAttivitaWKSuccessive)
                {
                    //Padre della prossima attività  del flusso !!!!
                    int? wmc_CodicePadre = null;
                    // For a free step, the new record takes idAttivitaPadre as its parent step.
                    // For flow successors it stays null, so ValorizzaAttivita uses the step's own
                    // code.
                    if (idAttitaLibera.HasValue)
                        wmc_CodicePadre = idAttivitaPadre;

                    bool attivitaSuccessivaGiaAperta = false;
                    bool almenoUnaAttivitaNonAperta = false;

                    ClsWF_Attivita attivitaInConflitto = null;


                    // The lookup covers the same flow, the same dossier and this step.
                    ClsWF_Attivita_Collection ListaAttivitaAperte = ClsWF_Attivita.GetAperteByCodFascicoloCodFlussoCodAttivita(idWF, idFascicolo, attivitaWkSuccessiva.codice);

                    if (ListaAttivitaAperte != null && ListaAttivitaAperte.Count > 0)
                    {
                        attivitaSuccessivaGiaAperta = true;
                        almenoUnaAttivitaNonAperta = true;

                        
                        foreach (ClsWF_Attivita AttivitaAponta in ListaAttivitaAperte)
                        {
                            if (attivitaWkSuccessiva.codGruppo != AttivitaAponta.CodGruppoInCarico)
                            {
                                attivitaInConflitto = AttivitaAponta;
                                attivitaInConflitto.CodGruppoInCarico = attivitaWkSuccessiva.codGruppo;
                                // Reassignments are saved immediately, so they remain even if the
                                // final insert of new records fails.
                                attivitaInConflitto.Update();

                                ClsWF_Email EmailBis = ClsWF_Email.GetByPk(attivitaWkSuccessiva.wmc_CodiceEmail);
                                string strErroreBis = string.Empty;
                                if (!InvioEmail(attivitaInConflitto, attivitaWkSuccessiva, EmailBis.Testo, EmailBis.Corpo, out strErroreBis))
                                    strAvviso += strErroreBis;
                            }
                        }
                    }

                    if (!attivitaSuccessivaGiaAperta)
                    {
                        attivitaInConflitto = ValorizzaAttivita(idWF, idWFPadre, wmc_CodicePadre, idFascicolo, Note, attivitaWkSuccessiva);
                        ListaAttivitaInsert.Add(attivitaInConflitto);
                    }

                    // Runs only when no open record existed, so the mail is for the record built
                    // just above, which isn't inserted yet.
                    if (!almenoUnaAttivitaNonAperta)
                    {
                        ClsWF_Email Email = ClsWF_Email.GetByPk(attivitaWkSuccessiva.wmc_CodiceEmail);
                        string strErrore = string.Empty;
                        if (!InvioEmail(attivitaInConflitto, attivitaWkSuccessiva, Email.Testo, Email.Corpo, out strErrore))
                            strAvviso += strErrore;
                    }


                }

                // The list is empty when every step already had open records.
                if (!ListaAttivitaInsert.InsertAll(out Errore))
                {
                    return false;
                }

                return true;

            }
            catch (Exception ex)
            {
                Errore = Utility.clsErrori.GetErrorDescription( Utility.clsErrori.enumTipoErrore.E495 ,ex.ToString());
                return false;
            }
        }


        /// <summary>
        /// Opens the single step idAttivita as a root activity of flow idWF, with no parent
        /// activity and its own code as parent step. Unlike GeneraPrimaAttivita, the mail result
        /// doesn't affect the return value: a send error is left in Errore while the method returns
        /// true.
        /// </summary>
        private static bool GeneraAttivitaSuccessiveNewFlusso(int idWF, int idFascicolo, int idAttivita, string Note, out string Errore, out string strAvviso)
        {
            strAvviso = string.Empty;
            Errore = "";
            try
            {
                clsWF_MCorpo ddd = clsWF_MCorpo.GetByPk_cod(  idAttivita);
                if (ddd == null)
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E493);
                    return false;
                }

                ClsWF_Attivita task = ValorizzaAttivita(idWF, null, null, idFascicolo, Note, ddd);
                int result = task.Insert(  );
                // A negative insert result is a failure, and no mail is sent then.
                if (result >= 0)
                {
                    ClsWF_Email Email = ClsWF_Email.GetByPk(ddd.wmc_CodiceEmail);
                    InvioEmail(task, ddd, Email.Testo, Email.Corpo, out Errore);
                    return true;
                }
                else
                {
                    Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E490);
                    return false;
                }

            }
            catch (Exception ex)
            {
                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E495, ex.ToString());
                return false;
            }
        }

        /// <summary>
        /// Checks the dossier's categories before a close. Unless the flow has flgBloccoFascCat,
        /// every category on the dossier must be listed in the flow. Every category marked
        /// mandatory on the step must be on the dossier. On a closing step, at most one open
        /// activity of the flow may remain on the dossier, and every category mandatory for the
        /// flow must be present. The first failure returns false with a message naming the
        /// category.
        /// </summary>
        private static bool ValidaChiusura(ClsWF_Attivita attivitaCorrente, clsWF_MTesta WorkFlow, clsWF_MCorpo taskFlusso, out string Errore)
        {
            Errore = "";

            try
            {
                CorpoFascicoli_Collection ListaCategoriaFascicolo = CorpoFascicolo.GetByCodice(attivitaCorrente.codiceFascicolo,ClsFramework.CodiceDitta );

                //Controlllo che tutte le categorie del Fascicolo siano previste nel flusso
                clsWF_MTesta_Categorie_Collection ListaCategorieFlusso = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(WorkFlow.Codice);
                // With flgBloccoFascCat set, the check that dossier categories are listed in the
                // flow is skipped entirely.
                if (!WorkFlow.flgBloccoFascCat)
                {
                    if (ListaCategorieFlusso == null)
                    {
                        Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E501, WorkFlow.Descrizione);
                        return false;
                    }

                    // Example: a dossier with categories 3 and 7 under a flow that lists only 3
                    // fails on 7 with E502, which carries the flow description, the category name
                    // and the perspective key.
                    foreach (CorpoFascicolo item in ListaCategoriaFascicolo)
                    {
                        List<clsWF_MTesta_Categorie> info = ListaCategorieFlusso.FindAll(x => x.CodiceTp == item.CodCategoria.Value);
                        if (info == null || info.Count == 0)
                        {
                            Errore += Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E502, WorkFlow.Descrizione, ClsCategoria.TrovaNomeCategoria(item.CodCategoria.Value), item.ChiaveProspettiva.ToString());
                            return false;
                        }
                    }
                }

                // Loads the step's category rules into the caller's taskFlusso object, replacing
                // anything held there before.
                taskFlusso.oCorpo_Cat = clsWF_MCorpo_Categorie.GetByPk(taskFlusso.codice);

                if (taskFlusso.oCorpo_Cat != null)
                {
                    foreach (clsWF_MCorpo_Categorie categorieTask in taskFlusso.oCorpo_Cat)
                    {
                        if (categorieTask.flgObblig)
                        {
                            List<CorpoFascicolo> info = ListaCategoriaFascicolo.FindAll(x => x.CodCategoria == categorieTask.codiceTp);
                            if (info == null || info.Count == 0)
                            {
                                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E503, ClsCategoria.TrovaNomeCategoria(categorieTask.codiceTp));
                                return false;
                            }
                        }
                    }
                }


                if (taskFlusso.flgChiusura)
                {
                    // The count includes the activity being closed. For example, one open record
                    // (the current one) passes, while two block with E504.
                    if (ClsWF_Attivita.GetAperteByCodFascicoloCodFlusso(WorkFlow.Codice, attivitaCorrente.codiceFascicolo).Count > 1)
                    {
                        Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E504);
                        return false;
                    }

                    // Mandatory flow categories are checked only on the closing step, so
                    // intermediate steps can close before the dossier is fully filled.
                    if (ListaCategorieFlusso != null)
                    foreach (clsWF_MTesta_Categorie item in ListaCategorieFlusso)
                    {
                        if (item.flgObblig)
                        {
                            List<CorpoFascicolo> info = ListaCategoriaFascicolo.FindAll(x => x.CodCategoria == item.CodiceTp);
                            if (info == null || info.Count == 0)
                            {
                                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E503, ClsCategoria.TrovaNomeCategoria(item.CodiceTp));
                                return false;
                            }
                        }
                    }
                }

                return true;
            }
            catch (Exception ex)
            {
                Errore = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.E495 ,ex.ToString());
                return false;
            }


        }
    }

}
