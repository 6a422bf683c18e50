/*
 * Exposes the electronic-invoice console operations as public methods that take company, firm and
 * operator identifiers and report through a bool result plus an error string. Most methods first
 * call InitBf06, which runs GetDatiBF and then ChekLoginAndB06, and stop if that fails. They then
 * load ClsFE_Consolle records by id and turn them into Documento or DocumentoFE entries keyed by
 * category code and record key. These go to signing, sending, notification, viewing or printing
 * helpers, and several methods write a new StatoCodice back to the console record. Most methods
 * catch exceptions and add the exception text to strErrori.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Windows.Forms;
using GestoreFramework;
using TelerikWinFormGriglie;
using Utility;


namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Signs the documents behind the given console ids without showing a dialog. After the
        /// context check it needs the DigitalSign module enabled on this computer, a ClsDigitalSign
        /// bound to this SDK instance that initialises and instantiates, and an active device
        /// login. Documents reported as signed get status FIR. The return value follows
        /// FirmaElencoFile, so it can be false even when some documents were signed and updated.
        /// </summary>
        public bool SDK_FE_Firma_ElencoFile(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                // The module check comes before any device work. The error text includes the
                // module name resolved from the same enum value.
                var security = new ClsSecurity();
                if (!security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.DigitalSign))
                {
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ModuloAssenteSuPC, new[] { security.GetNomeModuloFromId(ClsStrutture.enumModuli.DigitalSign) });
                    security = null;
                    return false;
                }
                var objDigitalSign = new ClsDigitalSign(this);
                // Initialisation and instantiation are separate calls made in this order. If
                // either fails, its message stays in strErrori and the method stops before any
                // document is touched.
                if (!objDigitalSign.InizializzaOggettoFirmaDigitale(false, ref strErrori))
                {
                    security = null;
                    objDigitalSign = null;
                    return false;
                }
                if (!objDigitalSign.IstanziaOggettoFirmaDigitale(false, ref strErrori))
                {
                    security = null;
                    objDigitalSign = null;
                    return false;
                }

                // No login prompt is shown here, unlike SDK_FE_Firma. The device must already be
                // logged on, otherwise this fixed message is returned.
                if (!objDigitalSign.IsLogon())
                {
                    security = null;
                    objDigitalSign = null;
                    strErrori = 
                                "Non è stato effettuato il login al dispositivo";
                    return false;
                }
                List<Documento> LDocuments = new List<Documento>();
                // Ids without a console record are skipped with no message. For existing records
                // CodiceCategoria and ChiaveRecordCategoria are read with .Value, so a record
                // lacking either throws and ends up in the catch block.
                foreach (int IdConsolle in ListIdConsolle)
                {
                    ClsFE_Consolle objConsolle = new ClsFE_Consolle();
                    objConsolle = objConsolle.GetByPk(IdConsolle);
                    if (objConsolle != null)
                    {
                        int idCategoria = objConsolle.CodiceCategoria.Value;
                        int iddocumento = objConsolle.ChiaveRecordCategoria.Value;
                        LDocuments.Add(new Documento(idCategoria, iddocumento));

                    }

                }

                bool result = true;
                List<Documento> LDocFirmati = new List<Documento>();
                // FirmaElencoFile fills both counters, but they are not passed back to the caller.
                int contaFirmati = 0, contaErrori = 0;
                if (LDocuments.Count > 0)
                {
                    var objDocumento = new ClsDocumento();
                    // The document lists and the signing object are passed by ref, and LDocFirmati
                    // receives the subset that was signed. strErrori is an out argument here, so
                    // any earlier text in it is replaced by whatever FirmaElencoFile writes.
                    if (!objDocumento.FirmaElencoFile(false, false, true, true, ref LDocuments, ref LDocFirmati, ref objDigitalSign, out strErrori, out contaFirmati, out contaErrori))
                    {
                        result = false;
                    }
                }
                else
                {
                    // Reached when the id list is empty or when none of the ids matched a console
                    // record.
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NessunDocumentoSelezionato);
                    return false;
                }
                // The status update also runs when result is false, so a partly successful batch
                // still marks the documents it signed. Each signed entry is looked up again by
                // category and document key, not by console id.
                if (LDocFirmati != null && LDocFirmati.Count > 0)
                {
                    string strErr = "";
                    //aggiorno tutti i documenti come firmati 
                    foreach (var item in LDocFirmati)
                    {
                        // Messages from Update go into the local strErr and are not copied into
                        // strErrori.
                        var itemConsolle = new ClsFE_Consolle().GetByPkDocumento(item.idCategoria, item.idDocumento);
                        itemConsolle.StatoCodice = "FIR";
                        itemConsolle.Update(ref strErr);
                    }
                }
                security = null;
                objDigitalSign = null;

                return result;

            }
            catch (Exception ex)
            {
                // Appends instead of replacing, so messages already written by earlier steps are
                // kept.
                strErrori = strErrori + ex.Message;
                return false;
            }


        }
        /// <summary>
        /// Interactive signing. After the same context and DigitalSign module checks, it builds the
        /// document list in the same way and lets frm_DigitaSignLogin handle device login and
        /// signing as a modal dialog. It returns true whenever the dialog was shown, whether or not
        /// anything was signed. Only documents listed in lDocsFirmati get status FIR.
        /// </summary>
        public bool SDK_FE_Firma(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref string strErrori)
        {

            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                var security = new ClsSecurity();
                if (!security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.DigitalSign))
                {
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ModuloAssenteSuPC, new[] { security.GetNomeModuloFromId(ClsStrutture.enumModuli.DigitalSign) });
                    return false;
                }
                List<Documento> LDocuments = new List<Documento>();
                foreach (int IdConsolle in ListIdConsolle)
                {
                    ClsFE_Consolle objConsolle = new ClsFE_Consolle();
                    objConsolle = objConsolle.GetByPk(IdConsolle);
                    if (objConsolle != null)
                    {
                        int idCategoria = objConsolle.CodiceCategoria.Value;
                        int iddocumento = objConsolle.ChiaveRecordCategoria.Value;
                        LDocuments.Add(new Documento(idCategoria, iddocumento));

                    }

                }
                if (LDocuments.Count > 0)
                {

                    // The form receives the whole document list. ShowDialog blocks until the user
                    // closes it, so lDocsFirmati is read only after the dialog has ended.
                    frm_DigitaSignLogin frmLogin = new frm_DigitaSignLogin(LDocuments, false);

                    frmLogin.ShowDialog();

                    var lDocFirmati = frmLogin.lDocsFirmati;
                    if (lDocFirmati != null && lDocFirmati.Count > 0)
                    {
                        string strErr = "";
                        //aggiorno tutti i documenti come firmati 
                        foreach (var item in lDocFirmati)
                        {
                            var itemConsolle = new ClsFE_Consolle().GetByPkDocumento(item.idCategoria, item.idDocumento);
                            itemConsolle.StatoCodice = "FIR";
                            itemConsolle.Update(ref strErr);
                        }
                    }
                    // The form is disposed only after the status updates. An exception inside the
                    // update loop skips this call and goes to the catch block.
                    frmLogin.Dispose();
                }
                else
                {
                    // Reached when no id resolved to a console record, which includes an empty
                    // input list.
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NessunDocumentoSelezionato);
                    return false;
                }
                return true;

            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Builds one DocumentoFE per existing console record and passes the list to
        /// Cls_FE_GestioneNotifiche.InvioSdi, whose result becomes the return value. No FE_Utility
        /// pre-send check is applied here, unlike the provider and DocEasy send methods. An empty
        /// list is passed on unchanged.
        /// </summary>
        public bool SDK_FE_InvioSDI(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref int inumFattInviate, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                List<DocumentoFE> lDocuments = new List<DocumentoFE>();
                foreach (int IdConsolle in ListIdConsolle)
                {
                    ClsFE_Consolle objConsolle = new ClsFE_Consolle();
                    objConsolle = objConsolle.GetByPk(IdConsolle);
                    if (objConsolle != null)
                    {
                        int idCategoria = objConsolle.CodiceCategoria.Value;
                        int iddocumento = objConsolle.ChiaveRecordCategoria.Value;
                        string codiceImpronta = objConsolle.CodiceDittaImprontaInformatica;
                        string strNomeFileOriginale = objConsolle.NomeFileOriginale;
                        // Besides the category and record key, each entry carries the impronta
                        // code, the original file name and the console record's own ID_Record, so
                        // the sender can trace back to the console row.
                        lDocuments.Add(new DocumentoFE(idCategoria, iddocumento, codiceImpronta, strNomeFileOriginale, objConsolle.ID_Record.Value));

                    }
                }

                // The counter is reset just before the call, so the caller sees only what InvioSdi
                // writes for this batch.
                inumFattInviate = 0;
                return Cls_FE_GestioneNotifiche.InvioSdi(lDocuments, ref inumFattInviate, ref strErrori);
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Removes the signed version of each listed document and sets its console record back to
        /// status ARC. Ids are processed one at a time. A failure on one record sets result to
        /// false and appends a line naming the category, document and console id, but the loop goes
        /// on. The method therefore returns true only if every existing record went through all
        /// steps.
        /// </summary>
        public bool SDK_FE_EliminaFirmato(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref string strErrori)
        {
            try
            {
                bool result = true;
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                var security = new ClsSecurity();
                if (!security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.DigitalSign))
                {
                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ModuloAssenteSuPC, new[] { security.GetNomeModuloFromId(ClsStrutture.enumModuli.DigitalSign) });
                    return false;
                }
                foreach (int IdConsolle in ListIdConsolle)
                {
                    ClsFE_Consolle objConsolle = new ClsFE_Consolle();
                    objConsolle = objConsolle.GetByPk(IdConsolle);
                    if (objConsolle != null)
                    {
                        int idCategoria = objConsolle.CodiceCategoria.Value;
                        int iddocumento = objConsolle.ChiaveRecordCategoria.Value;
                        ClsDocumento objDoc = ClsDocumento.GetDocumentoById(idCategoria, iddocumento, false);
                        // An unsigned document is reported and left untouched, so its console
                        // status stays as it was.
                        if (!objDoc.IsFirmato)
                        {
                            result = false;
                            strErrori = strErrori + "Attenzione il file non è firmato. Categoria: " + idCategoria + " Documento: " + iddocumento + " Record Consolle: " + IdConsolle + Environment.NewLine;
                        }
                        else
                        {

                            // Status ARC is written only after DeleteFirmatoByFE succeeds, so a
                            // failed deletion never changes the console state.
                            if(!objDoc.DeleteFirmatoByFE())
                            {
                                result = false;
                                 strErrori = strErrori + "Attenzione errore nella cancellazione della firma del  file . Categoria: " + idCategoria + " Documento: " + iddocumento + " Record Consolle: " + IdConsolle + Environment.NewLine;
                            }
                            else
                            {
                                // The record is read again by category and key instead of reusing
                                // objConsolle, which was loaded by console id.
                                var itemConsolle = new ClsFE_Consolle().GetByPkDocumento(idCategoria, iddocumento);
                                itemConsolle.StatoCodice = "ARC";
                                string strErr = "";
                               if( !itemConsolle.Update(ref strErr))
                               {
                                    result = false;
                                    strErrori = strErrori + "Attenzione errore nel' aggiornamento stato in consolle. Categoria: " + idCategoria + " Documento: " + iddocumento + " Record Consolle: " + IdConsolle + Environment.NewLine;
                                }

                            }




                          
                        }

                    }

                }

                return result;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Thin wrapper. After the context check, GetAllCollectionConsolle fills the caller's
        /// DataTable for the given ids, and its result is returned unchanged.
        /// </summary>
        public bool SDK_FE_GetConsolleBF(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref DataTable dtElencoConsolle, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                return ClsFE_Consolle.GetAllCollectionConsolle(ListIdConsolle, ref dtElencoConsolle, ref strErrori);


            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Updates only the note. Passing numreg 0 and a null date fails the registration condition
        /// in the full overload, so the registration fields and the accounting link are left alone.
        /// </summary>
        public bool SDK_FE_Update_Dati_Consolle(string aziendaBus, string dittaBus, string operatoreBus, int IdConsolle, string Note, ref string strErrori)
        {
            return SDK_FE_Update_Dati_Consolle(aziendaBus, dittaBus, operatoreBus, IdConsolle, Note, 0, null, ref strErrori);
        }

        /// <summary>
        /// Saves the note and, when both a registration number and a registration date are
        /// supplied, the registration as well. After a successful save it compares the new values
        /// with the previous ones. If either changed, it calls
        /// Chek_AssociaRegistrazionePrimaNotaManualmente with both the old and the new values. A
        /// missing console id returns false without writing any message.
        /// </summary>
        public bool SDK_FE_Update_Dati_Consolle(string aziendaBus, string dittaBus, string operatoreBus, int IdConsolle, string Note, int numreg, DateTime? datareg, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                ClsFE_Consolle objConsolle = new ClsFE_Consolle();
                objConsolle = objConsolle.GetByPk(IdConsolle);
                if (objConsolle == null)
                {
                    return false;
                }

                // The previous values are captured before any assignment so the later comparison
                // can detect a change. Both stay null for a record that was never registered.
                int? old_numreg = null; if (objConsolle.numeroregistrazione != null) old_numreg = objConsolle.numeroregistrazione;
                DateTime? old_datareg = null; if (objConsolle.dataregistrazione != null) old_datareg = objConsolle.dataregistrazione;

                objConsolle.Note = Note;
                bool regApp = false;
                // All three conditions must hold. For example, numreg 15 with a null date, or
                // numreg 0 with a valid date, keeps the stored registration and leaves regApp
                // false.
                if (numreg > 0 && datareg != null && datareg != DateTime.MinValue)
                { 
                    // This reads the same stored number captured above, just before it is
                    // overwritten.
                    old_numreg = objConsolle.numeroregistrazione;
                    objConsolle.numeroregistrazione = numreg;
                    objConsolle.dataregistrazione = datareg.Value;
                    regApp = true;
                }

                // Note and registration are saved in one Update, and its messages go straight into
                // strErrori.
                var result = objConsolle.Update(ref strErrori);

                //verifico registrazione
                if (result && regApp)
                {
                    // Example: the record holds number 10 on a given date. Calling again with 10
                    // and the same date skips the association, while changing the number to 11 or
                    // changing the date triggers it. If the association check fails, the method
                    // returns false even though Update has already saved the new values.
                    if(objConsolle.numeroregistrazione != old_numreg || objConsolle.dataregistrazione != old_datareg)
                    { 
                        if(!clsKeyBusSalvataggio.Chek_AssociaRegistrazionePrimaNotaManualmente(aziendaBus, dittaBus, objConsolle.CodiceCategoria.Value,
                            objConsolle.ChiaveRecordCategoria.Value,objConsolle.dataregistrazione.Value, objConsolle.numeroregistrazione.Value, old_datareg,old_numreg,ref strErrori))
                            return false;
                    }
                }


                return result;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Reads the configured number of days through ClsParametri. ggRecupero is written only
        /// when the context check passes.
        /// </summary>
        public bool SDK_FE_GetNumeroGiorniRecuperoEmail(string aziendaBus, string dittaBus, string operatoreBus, ref int ggRecupero, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                ggRecupero = ClsParametri.getNumeroGiorniRecuperoEmail();
                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Collects the distinct CodiceDittaImprontaInformatica values from the console records and
        /// asks Cls_FE_GestioneNotifiche.LetturaNotifiche to read notifications for those codes.
        /// dtInizioRecupero and MantieniNotifiche are passed through unchanged. The method returns
        /// false when there are no codes or when the reading fails.
        /// </summary>
        public bool SDK_FE_RecuperoNotifiche(string aziendaBus, string dittaBus, string operatoreBus, DateTime dtInizioRecupero, bool MantieniNotifiche, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                List<string> LCodiceType = new List<string>();
                // GetAllCollection is called with 0, and every record it returns adds its code.
                var objConsolle = ClsFE_Consolle.GetAllCollection(0);
                foreach (ClsFE_Consolle item in objConsolle)
                {
                    // Contains removes duplicates. For example, three records that share one code
                    // produce a single list entry.
                    if (!LCodiceType.Contains(item.CodiceDittaImprontaInformatica))
                        LCodiceType.Add(item.CodiceDittaImprontaInformatica);
                }

                // With no console records the list stays empty and the method returns false here.
                if (LCodiceType == null || LCodiceType.Count <= 0)
                {
                    clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.BisognaSelezionareUnFileOperazioneInterrotta);
                    return false;
                }

                if (!Cls_FE_GestioneNotifiche.LetturaNotifiche(LCodiceType, dtInizioRecupero, ref strErrori, MantieniNotifiche))
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Runs GetDatiBF and ChekLoginAndB06 inline, the same two steps InitBf06 performs, then
        /// fills dictSDI with the SDI notification types.
        /// </summary>
        public bool SDK_FE_GetValueTipoNotificaSDI(string aziendaBus, string dittaBus, string operatoreBus, ref Dictionary<int, string> dictSDI, ref string strErrori)
        {
            try
            {
                string _CodiceType = null; string _CodiceImpronta = null;
                // GetDatiBF takes the firm before the company, the reverse of this method's
                // parameter order. The two codes it returns are the inputs ChekLoginAndB06 needs.
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out _CodiceType, out _CodiceImpronta, ref strErrori))
                {
                    return false;
                }
                if (!ChekLoginAndB06(ref strErrori, _CodiceType, _CodiceImpronta))
                {
                    return false;
                }
                return Cls_FE_GestioneNotifiche.GetValuesTipoNotificaSDI(ref dictSDI, ref strErrori);
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Same flow as SDK_FE_GetValueTipoNotificaSDI, but it fills dictPec with the PEC
        /// notification types.
        /// </summary>
        public bool SDK_FE_GetValueTipoNotificaPec(string aziendaBus, string dittaBus, string operatoreBus, ref Dictionary<int, string> dictPec, ref string strErrori)
        {
            try
            {
                string _CodiceType = null; string _CodiceImpronta = null;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out _CodiceType, out _CodiceImpronta, ref strErrori))
                {
                    return false;
                }
                if (!ChekLoginAndB06(ref strErrori, _CodiceType, _CodiceImpronta))
                {
                    return false;
                }
                return Cls_FE_GestioneNotifiche.GetValuesTipoNotificaPec(ref dictPec, ref strErrori);
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// After the inline context check, fills dtNotifiche with the notifications of one console
        /// record. bViewObsolete is passed through unchanged.
        /// </summary>
        public bool SDK_FE_GetNotificheByIdRecord(string aziendaBus, string dittaBus, string operatoreBus, int idRecord, bool bViewObsolete, ref DataTable dtNotifiche, ref string strErrori)
        {
            try
            {
                string _CodiceType = null; string _CodiceImpronta = null;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out _CodiceType, out _CodiceImpronta, ref strErrori))
                {
                    return false;
                }
                if (!ChekLoginAndB06(ref strErrori, _CodiceType, _CodiceImpronta))
                {
                    return false;
                }
                return ClsFE_Consolle_Notifiche.GetNotificheByIdRecord(idRecord, bViewObsolete, ref dtNotifiche, ref strErrori);
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Loads one notification and opens frm_Visualizzatore as a modal dialog if the
        /// notification has both CodiceCategoria and ChiaveRecordCategoria. The viewer receives a
        /// map with one category holding a one-key list. Without both values the method returns
        /// false with a no-document message.
        /// </summary>
        public bool SDK_FE_ViewNotifica(string aziendaBus, string dittaBus, string operatoreBus, int idNotifica, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                Dictionary<int, List<int>> dictDocumenti = new Dictionary<int, List<int>>();
                var item = ClsFE_Consolle_Notifiche.GetByPk(idNotifica);
                // Both values are needed. A notification with a category but no record key leaves
                // the map empty and leads to the error branch below.
                if (item.CodiceCategoria.HasValue)
                {
                    if (item.ChiaveRecordCategoria.HasValue)
                    {
                        List<int> lDocuments = new List<int>(); lDocuments.Add(item.ChiaveRecordCategoria.Value);
                        dictDocumenti.Add(item.CodiceCategoria.Value, lDocuments);
                    }
                }

                if (dictDocumenti.Count > 0)
                {
                    // The viewer opens in normal window state. ShowDialog blocks until it closes,
                    // and the form is then disposed.
                    frm_Visualizzatore frmVisual = new frm_Visualizzatore(dictDocumenti, true) { WindowState = FormWindowState.Normal };
                    frmVisual.ShowDialog();
                    frmVisual.Dispose();
                }
                else
                {
                    strErrori = strErrori + "Nessun documento trovato.";
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Appends the full exception text, including its type and stack trace, instead of
                // only Message.
                strErrori = strErrori + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Common precondition for most public methods. It resolves _CodiceType and _CodiceImpronta
        /// for the given firm, company and operator through GetDatiBF, then passes them to
        /// ChekLoginAndB06. It returns true only if both succeed, and any message from either step
        /// stays in strErrori.
        /// </summary>
        public bool InitBf06(string aziendaBus, string dittaBus, string operatoreBus, ref string strErrori)
        {
            try
            {
                string _CodiceType = null; string _CodiceImpronta = null;
                if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, out _CodiceType, out _CodiceImpronta, ref strErrori))
                {
                    return false;
                }
                if (!ChekLoginAndB06(ref strErrori, _CodiceType, _CodiceImpronta))
                {
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Deletes one notification by id after the context check and returns the result of
        /// ClsFE_Consolle_Notifiche.Delete.
        /// </summary>
        public bool SDK_FE_DeleteNotifica(string aziendaBus, string dittaBus, string operatoreBus, int idNotifica, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                return ClsFE_Consolle_Notifiche.Delete(idNotifica, ref strErrori);
            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Loads the console records and marks them all as selected. FE_Utility.ChekPreInvioFE then
        /// validates them, builds the DocumentoFE list and sets strCodiceDittaPA. Only after that
        /// does clsProvider_FE_Attive send the invoices. Success is judged by the error text of the
        /// send call, which returns no value.
        /// </summary>
        public bool SDK_FE_InvioFattureProvider(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref int inumFattInviate, ref string strErrori)
        {
            try
            {
                string strCodiceDittaPA = "";

                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                List<DocumentoFE> lDocuments = new List<DocumentoFE>();

                // Every loaded record is flagged Selezionato = true before the pre-send check sees
                // the collection.
                var lConsolle = GEtObjCollectionConsolle(ListIdConsolle); lConsolle.ForEach((x) => x.Selezionato = true);
                if (!FE_Utility.ChekPreInvioFE(lConsolle, false, true, ref strCodiceDittaPA, ref lDocuments, ref strErrori))
                    return false;

                inumFattInviate = 0;
                // A separate local collects the send messages so that any non-empty text can be
                // treated as failure. It is then appended to strErrori.
                string _strErrori = "";
                (new WelreNia.clsProvider_FE_Attive()).Provider_InvioFatture(lDocuments, strCodiceDittaPA, ref inumFattInviate, ref _strErrori);
                // inumFattInviate keeps whatever the send call wrote, even when false is returned.
                if (!string.IsNullOrEmpty(_strErrori)) { strErrori += _strErrori; return false; }
                return true;

            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }
        /// <summary>
        /// Same flow as SDK_FE_InvioFattureProvider, except that validation uses
        /// FE_Utility.ChekPreInvioDocEasy with chekError true and sending goes through
        /// doceasy.DocEasy_InvioFatture.
        /// </summary>
        public bool SDK_FE_InvioFattureDocEasy(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref int inumFattInviate, ref string strErrori)
        {
            try
            {
                string strCodiceDittaPA = "";

                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                List<DocumentoFE> lDocuments = new List<DocumentoFE>();

                var lConsolle = GEtObjCollectionConsolle(ListIdConsolle); lConsolle.ForEach((x) => x.Selezionato = true);
                // This method passes chekError true and true as the third check argument.
                // SDK_FE_ControlloStatoDocEasy passes false for both.
                bool chekError = true;
                if (!FE_Utility.ChekPreInvioDocEasy(lConsolle, false, true, ref strCodiceDittaPA, ref lDocuments, ref strErrori, chekError))
                    return false;

                inumFattInviate = 0;

                string _strErrori = "";

                (new SelmeNix.doceasy()).DocEasy_InvioFatture(lDocuments, strCodiceDittaPA, ref inumFattInviate, ref _strErrori);
                if (!string.IsNullOrEmpty(_strErrori)) { strErrori += _strErrori; return false; }
                return true;

            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }


        /// <summary>
        /// Builds a collection with one element per id, in input order. Unlike the loops elsewhere
        /// in this class, there is no null filter: whatever GetByPk returns is added for every id.
        /// </summary>
        private static ClsFE_Consolle_Collection GEtObjCollectionConsolle(List<int> ListIdConsolle)
        {
            ClsFE_Consolle_Collection col = new ClsFE_Consolle_Collection();
            foreach (int IdConsolle in ListIdConsolle)
            {
                ClsFE_Consolle objConsolle = new ClsFE_Consolle();
                objConsolle = objConsolle.GetByPk(IdConsolle); col.Add(objConsolle);
            }

            return col;
        }

      
        /// <summary>
        /// Uses the same loading, selection and DocEasy pre-check as the DocEasy send, but with the
        /// third argument and chekError both false. It then calls DocEasy_CheckStatoFattureDocEasy,
        /// which reports problems only through its error text.
        /// </summary>
        public bool SDK_FE_ControlloStatoDocEasy(string aziendaBus, string dittaBus, string operatoreBus, List<int> ListIdConsolle, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                string strCodiceDittaPA = ""; 
                List<DocumentoFE> lDocuments = new List<DocumentoFE>();
                var lConsolle = GEtObjCollectionConsolle(ListIdConsolle); lConsolle.ForEach((x) => x.Selezionato = true);
                bool chekError = false;
                if (!FE_Utility.ChekPreInvioDocEasy(lConsolle, false, false, ref strCodiceDittaPA, ref lDocuments, ref strErrori, chekError))
                    return false;


                string _strErrori = "";

                (new SelmeNix.doceasy()).DocEasy_CheckStatoFattureDocEasy(lDocuments, strCodiceDittaPA, ref _strErrori);
                if (!string.IsNullOrEmpty(_strErrori)) { strErrori += _strErrori; return false; }
                return true;

            }
            catch (Exception ex)
            {
                strErrori = strErrori + ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Forwards to the full overload with newLayout false.
        /// </summary>
        public bool SDK_FE_StampaPdfDaFEXML(string aziendaBus, string dittaBus, string operatoreBus, int IdConsolle, ref string PathFileHtmlOut, ref string strErrori)
        {
            return SDK_FE_StampaPdfDaFEXML(aziendaBus, dittaBus, operatoreBus, IdConsolle, ref PathFileHtmlOut, ref strErrori, false);
        }

        /// <summary>
        /// Downloads the document linked to a console record and renders it with
        /// Cls_FE_GestioneNotifiche.StampaHtml, which writes the produced path into
        /// PathFileHtmlOut. newLayout is passed through. Failure messages name the stage: record
        /// not found, download failed, or missing category or key. A missing record and an
        /// exception replace strErrori instead of appending to it.
        /// </summary>
        public bool SDK_FE_StampaPdfDaFEXML(string aziendaBus, string dittaBus, string operatoreBus, int IdConsolle, ref string PathFileHtmlOut, ref string strErrori, bool newLayout)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                // Unlike the console loads elsewhere in this class, this record is built with a
                // reference to this SDK instance.
                ClsFE_Consolle objConsolle = new ClsFE_Consolle(this);
                objConsolle = objConsolle.GetByPk(IdConsolle);
                if (objConsolle == null)
                { strErrori = "Id record non trovato."; return false; }
                // Both the record key and the category must be present. If either is null, control
                // falls through to the 'Documento non trovato' message at the end.
                if (objConsolle.ChiaveRecordCategoria != null)
                {
                    if (objConsolle.CodiceCategoria != null)
                    {
                        //scarico il file del documento occorrente per la stampa
                        var resDoc = ClsDocumento.GetDocumentoById(objConsolle.CodiceCategoria.Value, objConsolle.ChiaveRecordCategoria.Value, false);
                        // The download path is read only after DowloadFile reports success.
                        if (resDoc.DowloadFile())
                        {

                            string strFilePath = resDoc.PathCompletoFileDowload;
                            string strNomeFileOriginale = objConsolle.NomeFileOriginale;
                            string error = "";
                            // Cleared before rendering so that a failed render does not hand back
                            // a path the caller passed in.
                            PathFileHtmlOut = "";


                            if (Cls_FE_GestioneNotifiche.StampaHtml(strFilePath, strNomeFileOriginale, ref PathFileHtmlOut, ref error, false, 0, 0, newLayout))
                            {
                                return true;
                            }
                            else
                            {

                                strErrori = strErrori + error;
                                return false;
                            }
                        }
                        strErrori = string.Concat(strErrori, "Download del documento non riuscito");
                        return false;
                    }
                }

                strErrori = string.Concat(strErrori, "Documento non trovato");
                return false;

            }
            catch (Exception ex)
            {
                strErrori = ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Overload for callers that don't need the original file name. The name is written to a
        /// local and not returned.
        /// </summary>
        public bool SDK_FE_GetFileDaFE(string aziendaBus, string dittaBus, string operatoreBus, int IdConsolle, ref string PathFile, ref string strErrori)
        {
            string _nomefileOriginale = "";
            return SDK_FE_GetFileDaFE(aziendaBus, dittaBus, operatoreBus, IdConsolle, ref PathFile, ref _nomefileOriginale, ref strErrori);
        }
        /// <summary>
        /// Downloads the document linked to a console record and returns a file path. For an
        /// unsigned document this is the downloaded file itself. For a signed one it is the file
        /// extracted by SDK_EstraiFileOriginarioDaFileFirmato, which also needs the DigitalSign
        /// module on this computer. nomefileOriginale comes from the downloaded document's
        /// getNomeFile, not from the console record.
        /// </summary>
        public bool SDK_FE_GetFileDaFE(string aziendaBus, string dittaBus, string operatoreBus, int IdConsolle, ref string PathFile, ref string nomefileOriginale, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                ClsFE_Consolle objConsolle = new ClsFE_Consolle(this);
                objConsolle = objConsolle.GetByPk(IdConsolle);
                if (objConsolle == null)
                { strErrori = "Id record non trovato."; return false; }
                if (objConsolle.ChiaveRecordCategoria != null)
                {
                    if (objConsolle.CodiceCategoria != null)
                    {
                        //scarico il file del documento
                        var resDoc = ClsDocumento.GetDocumentoById(objConsolle.CodiceCategoria.Value, objConsolle.ChiaveRecordCategoria.Value, false);
                        if (resDoc.DowloadFile())
                        {
                            nomefileOriginale = resDoc.getNomeFile();
                            
                            // The module check applies only to signed files, so unsigned documents
                            // can be fetched on a computer without DigitalSign.
                            if (!resDoc.IsFirmato)
                            {
                                PathFile = resDoc.PathCompletoFileDowload;
                                return true;
                            }
                            else
                            {

                                var security = new ClsSecurity();
                                if (!security.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.DigitalSign))
                                {
                                    strErrori = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ModuloAssenteSuPC, new[] { security.GetNomeModuloFromId(ClsStrutture.enumModuli.DigitalSign) });
                                    security = null;
                                    return false;
                                }


                                // If extraction succeeds but leaves PathFile empty, the path of
                                // the downloaded signed file is used instead.
                                if(!SDK_EstraiFileOriginarioDaFileFirmato(resDoc.PathCompletoFileDowload, ref PathFile, ref strErrori))
                                {
                                    return false;
                                }

                                if (string.IsNullOrEmpty(PathFile)) PathFile = resDoc.PathCompletoFileDowload;
                                return true;
                            }
                        }
                        strErrori = string.Concat(strErrori, "Download del documento non riuscito");
                        return false;
                       
                    }
                }

                // Reached when the console record lacks either the category or the record key.
                strErrori = strErrori + "Documento non trovato";
                return false;

            }
            catch (Exception ex)
            {
                strErrori = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Variant addressed directly by category and record key, without a console record. The
        /// original file name is read from the document's body value named NomeFileOriginale and
        /// stays empty if there is none. StampaHtml is called without the newLayout argument.
        /// </summary>
        public bool SDK_FE_StampaPdfDaFEXML(string aziendaBus, string dittaBus, string operatoreBus, int IdCategoria, int IdCampo, ref string PathFileHtmlOut, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                var resDoc = ClsDocumento.GetDocumentoById(IdCategoria, IdCampo, false);
                if (resDoc != null)
                {
                    if (resDoc.DowloadFile())
                    {

                        string strFilePath = resDoc.PathCompletoFileDowload;
                        string strNomeFileOriginale = "";
                        // Find returns the first body value whose category name matches exactly.
                        // string.Equals here is case-sensitive, so 'nomefileoriginale' would not
                        // match.
                        var valCorpo = resDoc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                        if (valCorpo != null)
                            strNomeFileOriginale = valCorpo.Valore;

                        string error = "";
                        PathFileHtmlOut = "";

                        if (Cls_FE_GestioneNotifiche.StampaHtml(strFilePath,
                                                                strNomeFileOriginale,
                                                                  ref PathFileHtmlOut,
                                                                  ref error, false, 0, 0))
                        {

                            return true;
                        }
                      else
                      {
                            
                            strErrori = strErrori + error;
                            return false;
                      } 
                    }
                    strErrori = string.Concat(strErrori, "Download del documento non riuscito");
                    return false;
                }
                else
                { strErrori =  string.Concat(strErrori,"Documento non trovato"); return false; }
                return true;

            }
            catch (Exception ex)
            {
                strErrori = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// After the context check, fills dt with all console status entries from ClsFE_Stati and
        /// returns the result of that call.
        /// </summary>
        public bool SDK_FE_Stati_GetAllCollectionDataTable(string aziendaBus, string dittaBus, string operatoreBus, ref DataTable dt, ref string strErrori)
        {
            try
            {
                if (!InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }
                return GestoreFramework.ClsFE_Stati.GetAllCollectionDataTable(ref dt, ref strErrori);
            }
            catch (Exception ex)
            {
                strErrori = string.Concat(strErrori, ex.Message);
                return false;
            }
        }



    }
}
