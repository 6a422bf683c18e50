/*
 * Sends closed document lots to the Fenberia service from the lot grid, exports a lot as a ZIP
 * package, and reads the processing status and RdV receipt back into the lot record. Each worker
 * repeats the same guards in the same order: a lot is bound to the row, it has a code, its
 * document type has the Fenberia flag, its Stato is "C", it has at least one document, the company
 * code is set and its FE parameters exist. Sending and ZIP export refuse a lot that already has a
 * Fenberia status, and the status refresh requires one, so that stored status is the state shared
 * between sending and polling. InvioLottiFenberia sends each selected row, re-reads the lot,
 * repeats the send while no status was recorded, then polls with AggiornaStatoFenberia until a
 * final state or a timeout. EsportaPdV_Zip, AggiornaStatoFenberia and InvioDocumentiFenberia catch
 * exceptions, report them through ClsGestioneMessaggi, and reset the wait cursor in their finally
 * blocks.
 */
#region Librerie
using System;
using System.Collections.Generic;
using System.Windows.Forms;


using Telerik.WinControls.UI;

using GestoreFramework;
using Utility;
using UtilityInterfaccia;

using Vintasoft.Imaging;
using Vintasoft.Imaging.Pdf;

using GestoreMessaggi;

using System.Drawing.Printing;
using System.Security.Cryptography.X509Certificates;

using System.Security.Cryptography;

#endregion

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : TelerikBase
    {
        #region Esportazione su file

        /// <summary>
        /// Exports the lot on the grid's current row as a ZIP file at a path the user picks, after
        /// the same checks used for sending. It asks for confirmation first and does nothing if the
        /// user answers No or cancels the save dialog.
        /// </summary>
        private void EsportaPdV_Zip()
        {
            string sNomeMetodo = "EsportaPdV_Zip()";
            // Caller label passed to every error message raised by this method.
            string sMetodoChiamante = GetChiamante(NomeClasse, sNomeMetodo);                       
            String sErrori = String.Empty;                       
            String strPathSalvataggio = String.Empty; 
            // Always true here and passed as the bCreaSIP argument of the export overload of
            // Fenberia_InvioDocumenti.
            Boolean bCreaSIP = true;
            Int32 iCodiceVersamento = 0;

            // The finally block restores the default cursor on every exit path, including the
            // early returns below.
            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // With no current row there is nothing to export. DataBoundItem can still be null
                // on a row that exists, which is why a second check follows.
                if (this.grdLottiGestione.MasterView.CurrentRow == null)
                {                  
                    // Record non selezionato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_180, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }

                // Ricavo lotto corrente.
                ClsASLottiTestata oLottoCorrente = (ClsASLottiTestata)this.grdLottiGestione.MasterView.CurrentRow.DataBoundItem;
                // A null DataBoundItem casts to null. A bound object of another type throws
                // InvalidCastException, which the catch block reports.
                if (oLottoCorrente == null)
                {
                    // Record non selezionato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_180, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }

                // A lot without a Codice has not been saved yet, and Codice.Value is needed below
                // to load its documents.
                if (oLottoCorrente.Codice == null)
                {                  
                    // Record non esistente.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_181, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;

                }

                // Setto la classe per l'ambiente che richiama.
                oLottoCorrente.senderPerGestore = this;

                // Any exception from these lookups, such as a missing document type, is caught and
                // reported by the catch block below.
                TestaTipoDocumento tipoDoc = TestaTipoDocumento.GetByPk(oLottoCorrente.TipoDocumento.Value);   
                if (!TestaTipoDocumento.GetflgFenberia(tipoDoc.Codice))
                {
                    // se non è gesito dal flusso Fenberia non dovrei essere in questo punto
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1826, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino
                    return;
                }           
                // Only closed lots can be exported. The comparison is exact and case-sensitive, so
                // "c" is rejected.
                if (oLottoCorrente.Stato != "C")
                {
                    // il lotto deve essere in stato Chiuso
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1852, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino
                    return;
                }

                // Ricavo tutti i documenti associati al lotto corrente.
                List<Documento> listaDocumenti = ClsASLottiTestata.GetDocumentiPerLotto(oLottoCorrente.Codice.Value);

                // Verifico se si presenta un documento.
                if (listaDocumenti == null)
                {
                    // Nessun documento associato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_184, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }
                // Both a null list and an empty list raise the same R2_184 message.
                if (listaDocumenti.Count == 0)
                {                   
                    // Nessun documento associato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_184, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }
                // controllo se ci sono i parametri dittFenberia
                if (String.IsNullOrEmpty(oLottoCorrente.CodiceAnagraficaDittaImprontaInf))
                {
                    // Manca il parametro o parametri necessari.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1842, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }
                // controllo se il lotto è già stato inviato.
                if (!String.IsNullOrEmpty(ClsASLottiTestata.GetStatoFenberia(oLottoCorrente.Codice)))
                {
                    // Lotto già inviato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1851, ClsStrutture.enumTipoErrore.Gestito, oLottoCorrente.CodDescrittivo);

                    // Termino.
                    return;
                }


                // Verifico se esistono i parametri.
                if (ClsFE_Parametri.GetByPk(oLottoCorrente.CodiceAnagraficaDittaImprontaInf) == null)
                {
                    // Manca il parametro o parametri necessari.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1843, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }

                // Shows the lot code and the document count. Only an explicit No stops here; any
                // other answer continues to the save dialog.
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.R2_1850, oLottoCorrente.CodDescrittivo, listaDocumenti.Count.ToString()) == ClsGestioneMessaggi.DialogResultBF.No)
                {
                    // Returning here still runs the finally block, which restores the cursor.
                    return;
                }

                SaveFileDialog saveFile = new System.Windows.Forms.SaveFileDialog();
                saveFile.Filter = "ZIP files (*.zip)|*.zip";
                // The default file name is the lot code, a hyphen, then DataChiusura as day,
                // month, four-digit year, 12-hour hour, minutes and seconds, with no separators.
                saveFile.FileName = string.Format("{0}-{1:ddMMyyyyhhmmss}", oLottoCorrente.CodDescrittivo, oLottoCorrente.DataChiusura);
                saveFile.RestoreDirectory = true;

                // If the dialog is cancelled, strPathSalvataggio stays empty and the block at the
                // next check is skipped, so nothing is written.
                if (saveFile.ShowDialog() == System.Windows.Forms.DialogResult.OK)
                {
                    strPathSalvataggio = saveFile.FileName;
                }

                if (!String.IsNullOrEmpty(strPathSalvataggio))
                {
                    // Filled by Fenberia_InvioDocumenti and shown in the success message.
                    Int32 codLottoFenberia = 0;

                    Cursor.Current = Cursors.WaitCursor;
                    // invio singolo
                    Cls_Pers_HH_Parametri_Fenberia.Fenberia_InvioDocumenti(listaDocumenti, tipoDoc, bCreaSIP, strPathSalvataggio, oLottoCorrente.CodiceAnagraficaDittaImprontaInf, oLottoCorrente.CodDescrittivo, out codLottoFenberia, out sErrori, out iCodiceVersamento);

                    // Verifico se vi sono errori.
                    if (String.IsNullOrEmpty(sErrori))
                    {
                        // An empty error string counts as success, and the user sees IMCB_1823
                        // with the returned lot number.
                        ClsGestioneMessaggi.GeneraErrore(this, String.Empty, clsErrori.enumTipoErrore.IMCB_1823, ClsStrutture.enumTipoErrore.Gestito, codLottoFenberia.ToString());
                        // esco con successo
                    }
                    else
                    {
                        // A non-empty sErrori is shown as given, as an informational message.
                        ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, sErrori, ClsStrutture.enumTipoErrore.Informativo);
                    }
                    // Reset after every export attempt that reached the send call, whether it
                    // succeeded or failed.
                    FiltroCodLotti = null;




                }
            }
            catch (Exception eccezione)
            {
                // Genero errore.
                ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, eccezione.ToString(), ClsStrutture.enumTipoErrore.Informativo);
            }
            finally
            {
                // Runs on every exit path, including the early returns and the catch block.
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region Interfaccia e colonne griglie

        /// <summary>
        /// Walks every grid row and handles only rows whose Seleziona cell is ticked. For each one
        /// it either sends and then waits for the final status, or only refreshes the status,
        /// depending on tipoElaborazione.
        /// </summary>
        private void InvioLottiFenberia(enumTipoElaborazioneLotti tipoElaborazione)
        {

            // A null or DBNull cell counts as not selected. Convert.ToBoolean accepts a bool or
            // the strings "True" and "False". Any other value throws, and this method has no try
            // block to catch it.
            foreach (GridViewRowInfo row in this.grdLottiGestione.Rows)
            {
                // Ricavo e verifico colonna Seleziona.
                if (row.Cells["Seleziona"].Value != null && row.Cells["Seleziona"].Value != DBNull.Value && Convert.ToBoolean(row.Cells["Seleziona"].Value))
                {
                    // devo inviare i documenti
                    if (tipoElaborazione == enumTipoElaborazioneLotti.INVIO)
                    {
                        // The grid-bound object is used only for its Codice. The lot is then
                        // re-read from storage so the status written by the send can be seen.
                        ClsASLottiTestata currLotto = (ClsASLottiTestata)row.DataBoundItem;
                        
                        // invio i documenti solo alla prima chiamata del metodo; con invia = true verifico l'esito e se 0 reinvio per 2 volte consecutive
                        bool OK = true;
                        // After the call, OK is false only if InvioDocumentiFenberia got past
                        // every pre-send check and called the service. It stays true when a check
                        // stopped it early, for example because a status already exists.
                        InvioDocumentiFenberia(row, out OK, false);
                        // Re-reads the lot so the status written by UpdateStatoFenberiaIniziale is
                        // visible to the checks below.
                        currLotto = ClsASLottiTestata.GetByPk(currLotto.Codice);

                        // Runs at most two more sends, so a lot is sent at most three times in
                        // all.
                        for (int i = 0; i < 2; i++)
                        {
                            if (!OK)
                            {
                                // A send that reached the service but recorded no status (null,
                                // empty or blank) is repeated with breinvio true.
                                if (string.IsNullOrEmpty(ClsASLottiTestata.GetStatoFenberia(currLotto.Codice)) ||
                                    ClsASLottiTestata.GetStatoFenberia(currLotto.Codice).Trim() == string.Empty)
                                {
                                    // Reset before the call because the out parameter is always
                                    // reassigned. If the resend stops at a check, OK stays true
                                    // and later passes of the loop do nothing.
                                    OK = true;
                                    InvioDocumentiFenberia(row, out OK, true);
                                }
                                // Re-read after each pass so the next status check sees what the
                                // last send stored.
                                currLotto = ClsASLottiTestata.GetByPk(currLotto.Codice);
                            }
                        }
                        //Prelevo lo stato e lo aggiorno sul documento
                        AggiornaStatoFenberia(currLotto, true);
                    }

                    // Only one of the two branches runs, because tipoElaborazione matches a single
                    // value.
                    if (tipoElaborazione == enumTipoElaborazioneLotti.AGGIORNAMENTO)
                    {
                        // Uses the grid-bound object as it is, without re-reading it, and queries
                        // the status once without waiting.
                        ClsASLottiTestata currLotto = (ClsASLottiTestata)row.DataBoundItem;
                        //Prelevo lo stato e lo aggiorno sul documento 
                        AggiornaStatoFenberia(currLotto, false);
                    }
                }
            }
        }

        /// <summary>
        /// Queries Fenberia for the processing status of a lot that was already sent and stores it
        /// on the lot, together with the RdV receipt once the lot is VERSATO or ARCHIVIATO. When
        /// bAspettaTimeOut is true it polls every 5 seconds until a final state or the timeout. It
        /// returns false when a check fails or an exception occurs, and true otherwise, including
        /// when no processing ID is stored.
        /// </summary>
        private Boolean AggiornaStatoFenberia(ClsASLottiTestata oLottoCorrente, Boolean bAspettaTimeOut)
        {
            string sNomeMetodo = "AggiornaStatoFenberia()";
            string sMetodoChiamante = GetChiamante(NomeClasse, sNomeMetodo);

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // Same guard sequence as the send path, but messages here include the lot code so
                // batch runs can tell the lots apart.
                if (oLottoCorrente == null)
                {
                    // Record non selezionato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_180, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return false;
                }
                if (oLottoCorrente.Codice == null)
                {
                    
                    // Record non selezionato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_181, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return false;
                }

                // Setto la classe per l'ambiente che richiama.
                oLottoCorrente.senderPerGestore = this;

                // verifiche preliminari
                // verifico che sia un tipo doc fenberia
                if (!TestaTipoDocumento.GetflgFenberia(TestaTipoDocumento.GetByPk(oLottoCorrente.TipoDocumento.Value).Codice))
                {
                    // se non è gesito dal flusso Fenberia non dovrei essere in questo punto
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1826, ClsStrutture.enumTipoErrore.Gestito, oLottoCorrente.CodDescrittivo);

                    // Termino
                    return false;
                }
                // il lotto deve essere chiuso
                if (oLottoCorrente.Stato != "C")
                {
                    // il lotto deve essere in stato Chiuso
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1840, ClsStrutture.enumTipoErrore.Gestito, oLottoCorrente.CodDescrittivo);

                    // Termino
                    return false;
                }

                // Ricavo tutti i documenti associati al lotto corrente.
                List<Documento> listaDocumenti = ClsASLottiTestata.GetDocumentiPerLotto(oLottoCorrente.Codice.Value);

                // Verifico se si presenta un documento.
                if (listaDocumenti == null)
                {
                    // Nessun documento associato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_184, ClsStrutture.enumTipoErrore.Gestito, oLottoCorrente.CodDescrittivo);

                    // Termino.
                    return false;
                }
                // Null and empty document lists both raise R2_184.
                if (listaDocumenti.Count == 0)
                {
                  
                    // Nessun documento associato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_184, ClsStrutture.enumTipoErrore.Gestito, oLottoCorrente.CodDescrittivo);

                    // Termino.
                    return false;
                }
                if (String.IsNullOrEmpty(oLottoCorrente.CodiceAnagraficaDittaImprontaInf))
                {
                    String codDescrittivoLotto = oLottoCorrente.CodDescrittivo;
                    // Manca il parametro o parametri necessari.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1842, ClsStrutture.enumTipoErrore.Gestito, codDescrittivoLotto);

                    // Termino.
                    return false;
                }
                // Only an exact empty string counts as not yet sent. A null status does not match
                // "" and passes this check.
                if (ClsASLottiTestata.GetStatoFenberia(oLottoCorrente.Codice) == "")
                {
                    String codDescrittivoLotto = oLottoCorrente.CodDescrittivo;
                    // Lotto non ancora inviato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1847, ClsStrutture.enumTipoErrore.Gestito, codDescrittivoLotto);

                    // Termino.
                    return false;
                }

                // Verifico se esistono i parametri.
                if (ClsFE_Parametri.GetByPk(oLottoCorrente.CodiceAnagraficaDittaImprontaInf) == null)
                {
                    // Manca il parametro o parametri necessari.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1843, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return false;
                }
                // Both the user name and the password must be present in the FE parameters, or the
                // service cannot be queried.
                if (String.IsNullOrEmpty(ClsFE_Parametri.GetuserFenberia(oLottoCorrente.CodiceAnagraficaDittaImprontaInf)) || String.IsNullOrEmpty(ClsFE_Parametri.GetpasswordFenberia(oLottoCorrente.CodiceAnagraficaDittaImprontaInf)))
                {
                    // Manca il parametro o parametri necessari.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1843, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return false;
                }


                Cursor.Current = Cursors.WaitCursor;

                // ottengo l'id di lavorazione
                if (ClsASLottiTestata.GetID_LavorazioneFenberia(oLottoCorrente.Codice) != "")
                {
                    // A non-numeric ID makes Convert.ToInt32 throw. The catch block then reports
                    // it and returns false.
                    Int32 iIDLavorazione = Convert.ToInt32(ClsASLottiTestata.GetID_LavorazioneFenberia(oLottoCorrente.Codice));
                    String sDittaFenberia = oLottoCorrente.CodiceAnagraficaDittaImprontaInf;

                    RootobjectWrapperFenberia oRespGetStatLav;

                    // A response or Risultato that is null makes the next line throw, which leads
                    // to the catch block and a false result.
                    oRespGetStatLav = Cls_Pers_HH_Parametri_Fenberia.Fenberia_GetStatoPdV(iIDLavorazione, sDittaFenberia);

                    // Keeps the latest status text. It is updated on each poll and written to the
                    // lot at the end.
                    String sJsonResultGetStatLav = oRespGetStatLav.Risultato.Stato;

                    if(bAspettaTimeOut)
                    {
                        // The four final states are checked case-insensitively through ToUpper.
                        // Any other value, including an empty one, keeps the loop waiting.
                        Boolean stillWaiting = oRespGetStatLav.Risultato.Stato.ToUpper() != "VERSATO"
                            && oRespGetStatLav.Risultato.Stato.ToUpper() != "ARCHIVIATO"
                            && oRespGetStatLav.Risultato.Stato.ToUpper() != "SCARTATO"
                            && oRespGetStatLav.Risultato.Stato.ToUpper() != "INESISTENTE";
                        var dtTimeOut = DateTime.Now;
                        String timeout = "";

                        // Default wait of 900 seconds, used when the TimeoutStatoFenberia
                        // parameter is empty.
                        int totsecs = 900; 
                        ClsElencoParametriValori.GetValore(Utility.ClsParametriPersonalizzazioni.Paramtri.TimeoutStatoFenberia,
                            ClsFramework.CodiceDitta,
                            ClsFramework.Login,
                             out timeout);
                        if (!string.IsNullOrEmpty(timeout))
                        {
                            // int.TryParse sets totsecs to 0 when the text is not a number. The
                            // deadline then equals the start time, so the loop stops after its
                            // first poll.
                            int.TryParse(timeout, out totsecs);
                        }
                        // Example: with the default 900 seconds and a 5-second sleep per round,
                        // the loop polls about 180 times before the deadline ends it.
                        var dtTimeOutMax = dtTimeOut.AddSeconds(totsecs);
                        
                        // Runs on the calling thread, so the form stays blocked for the whole
                        // wait.
                        while (stillWaiting)
                        {
                            oRespGetStatLav = Cls_Pers_HH_Parametri_Fenberia.Fenberia_GetStatoPdV(iIDLavorazione, sDittaFenberia);

                            sJsonResultGetStatLav = oRespGetStatLav.Risultato.Stato;
                            if (oRespGetStatLav.Risultato.Stato.ToUpper() == "VERSATO" || oRespGetStatLav.Risultato.Stato.ToUpper() == "ARCHIVIATO" || oRespGetStatLav.Risultato.Stato.ToUpper() == "SCARTATO" || oRespGetStatLav.Risultato.Stato.ToUpper() == "INESISTENTE")
                            {
                                stillWaiting = false;
                            }
                            // The deadline ends the loop even if the status is not final. The last
                            // status read is then stored as it is.
                            if (DateTime.Now > dtTimeOutMax)
                            {
                                stillWaiting = false;
                            }
                            // The sleep also runs after the round that ends the loop, so each exit
                            // costs 5 more seconds.
                            System.Threading.Thread.Sleep(5000);
                        }
                    }


                    // Stays empty unless a new RdV is fetched. An empty value means no RdV is
                    // written below.
                    String sRdV = "";
                    // mi recupero il risultato per gli stati versato e archviatio
                    if (oRespGetStatLav.Risultato.Stato.ToUpper() == "VERSATO" || oRespGetStatLav.Risultato.Stato.ToUpper() == "ARCHIVIATO")
                    {
                        // The RdV is fetched only once. If the lot already has one stored, the
                        // service is not called again.
                        if (String.IsNullOrEmpty(ClsASLottiTestata.GetRdVFenberia(oLottoCorrente.Codice)))
                        {
                            // This reuses oRespGetStatLav for the RdV response. The status to
                            // store was already copied into sJsonResultGetStatLav.
                            oRespGetStatLav = Cls_Pers_HH_Parametri_Fenberia.Fenberia_GetRdV(iIDLavorazione, sDittaFenberia);
                            // A missing RdV is reported as a generic "Errore" message, but the
                            // method goes on and still saves the status.
                            if (oRespGetStatLav == null || oRespGetStatLav.Risultato == null || oRespGetStatLav.Risultato.RdV == null)
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante,"Errore", ClsStrutture.enumTipoErrore.Informativo);
                            }
                            else
                            {
                                sRdV = oRespGetStatLav.Risultato.RdV;
                            }
                        }
                    }

                    // Aggiorno il lotto.
                    oLottoCorrente.Update();
                    // aggiorno rdv sul lotto
                    if(!String.IsNullOrEmpty(sRdV))
                    {

                        // Writes only the RdV field for this lot code.
                        ClsASLottiTestata.UpdateRdVFenberia(sRdV, oLottoCorrente.Codice);
                    }
                    // Imposto stato di invio Lotto Fenberia.
                    if (!String.IsNullOrEmpty(sJsonResultGetStatLav))
                    {
                        // Stores the last status read, whether it is final or was still pending
                        // when the timeout hit.
                        ClsASLottiTestata.UpdateStatoFenberia(sJsonResultGetStatLav, oLottoCorrente.Codice);
                    }



                }
                else
                {
                    // No processing ID is not treated as a failure here.
                    Cursor.Current = Cursors.Default;
                    return true;
                                   
                }
                
              
                Cursor.Current = Cursors.Default;

                return true;

              
            }
            catch (Exception ex)
            {
                // Genero errore.
                ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, ex.ToString(), ClsStrutture.enumTipoErrore.Informativo);

                // Exceptions are reported as informational messages and give false.
                Cursor.Current = Cursors.Default;
                return false;
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }      

        /// <summary>
        /// Sends the documents of one row's lot to Fenberia and, when the service returns both lot
        /// codes, records the new code with status "INVIATO". berroriPreInvio starts as true and
        /// becomes false only just before the service call. InvioLottiFenberia reads it to decide
        /// whether a resend is worth trying.
        /// </summary>
        private void InvioDocumentiFenberia(GridViewRowInfo row, out Boolean berroriPreInvio, Boolean breinvio)
        {
            string sNomeMetodo = "InvioDocumentiFenberia()";
            string sMetodoChiamante = GetChiamante(NomeClasse, sNomeMetodo);
       

            String sErrori = "";
            Int32 iCodLottoFenberia = 0;
            // Every early return below leaves this true.
            berroriPreInvio = true;

            Cursor.Current = Cursors.WaitCursor;
            try
            {
                // A row bound to an object of another type throws InvalidCastException, which the
                // catch block reports.
                ClsASLottiTestata currLotto = (ClsASLottiTestata)row.DataBoundItem;
                if (currLotto == null)
                {
                    // Record non selezionato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_180, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }
                if (currLotto.Codice == null)
                {

                    // Record non selezionato.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_181, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }

                // Setto la classe per l'ambiente che richiama.
                currLotto.senderPerGestore = this;

                // verifiche preliminari
                // verifico che sia un tipo doc fenberia
                TestaTipoDocumento tipodocumento = TestaTipoDocumento.GetByPk(currLotto.TipoDocumento.Value);
                // Lots whose document type lacks the Fenberia flag are rejected with the lot code
                // in the message.
                if (!TestaTipoDocumento.GetflgFenberia(tipodocumento.Codice))
                {
                    // se non è gesito dal flusso Fenberia non dovrei essere in questo punto
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1826, ClsStrutture.enumTipoErrore.Gestito, currLotto.CodDescrittivo);

                    // Termino
                    return;
                }
                // il lotto deve essere chiuso
                if (currLotto.Stato != "C")
                {
                    // deve essere chiuso...
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1840, ClsStrutture.enumTipoErrore.Gestito, currLotto.CodDescrittivo);

                    // Termino
                    return;
                }

                // Ricavo tutti i documenti associati al lotto corrente.
                List<Documento> listaDocumenti = ClsASLottiTestata.GetDocumentiPerLotto(currLotto.Codice.Value);

                  

                // Verifico se si presenta un documento.
                if (listaDocumenti == null)
                {
                    // Nessun doc associato...
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_184, ClsStrutture.enumTipoErrore.Gestito, currLotto.CodDescrittivo);

                    // Termino.
                    return;
                }
                // Null and empty document lists raise the same message.
                if (listaDocumenti.Count == 0)
                {
                    // Nessun doc associato...
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_184, ClsStrutture.enumTipoErrore.Gestito, currLotto.CodDescrittivo);

                    // Termino.
                    return;
                }
                // The company code selects the FE parameters and the Fenberia credentials used
                // below.
                if (String.IsNullOrEmpty(currLotto.CodiceAnagraficaDittaImprontaInf))
                {
                    // Manca il parametro o parametri necessari.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1842, ClsStrutture.enumTipoErrore.Gestito, currLotto.CodDescrittivo);

                    // Termino.
                    return;
                }
                // A lot that already has a status is skipped so it is not sent twice. Only a
                // resend shows R2_1844. A first call returns silently, and berroriPreInvio stays
                // true.
                if(!String.IsNullOrEmpty(ClsASLottiTestata.GetStatoFenberia(currLotto.Codice)))
                {
                    if (breinvio)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1844, ClsStrutture.enumTipoErrore.Gestito, currLotto.CodDescrittivo);
                    }
                    // esco senza errore
                    return;
                }

                // Verifico se esistono i parametri.
                if (ClsFE_Parametri.GetByPk(currLotto.CodiceAnagraficaDittaImprontaInf) == null)
                {
                    // Manca il parametro o parametri necessari.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1843, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }
                // Both values must be non-empty. They are not passed to the send call here.
                String userFenberia = ClsFE_Parametri.GetuserFenberia(currLotto.CodiceAnagraficaDittaImprontaInf);
                String passwordFenberia = ClsFE_Parametri.GetpasswordFenberia(currLotto.CodiceAnagraficaDittaImprontaInf);
                if (String.IsNullOrEmpty(userFenberia) || String.IsNullOrEmpty(passwordFenberia))
                {
                    // Manca il parametro o parametri necessari.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, clsErrori.enumTipoErrore.R2_1843, ClsStrutture.enumTipoErrore.Gestito);

                    // Termino.
                    return;
                }





                Int32 codLottoFenberia = 0;

                // berroriPreInvio becomes false here. From this point, a failure or an exception
                // still tells the caller that the service was contacted.
                Cursor.Current = Cursors.WaitCursor;
                // invio singolo
                berroriPreInvio = false;
                // This overload has no SIP flag or file path. Its last out parameter gives the
                // Fenberia lot code that is stored locally.
                Cls_Pers_HH_Parametri_Fenberia.Fenberia_InvioDocumenti(listaDocumenti, tipodocumento, currLotto.CodiceAnagraficaDittaImprontaInf, currLotto.CodDescrittivo, out codLottoFenberia, out sErrori, out iCodLottoFenberia);

                // Verifico se vi sono errori.
                if (String.IsNullOrEmpty(sErrori))
                {
                    // Both codes must be set before anything is recorded. If there are no errors
                    // but a code is zero, no status is stored and no message is shown, so
                    // InvioLottiFenberia will try again.
                    if (codLottoFenberia > 0 && iCodLottoFenberia != 0)
                    {
                        // assegno nuovo CodLottoFenberia all'olotto in locale e setto ancora stato a Invio in corso
                        ClsASLottiTestata.UpdateStatoFenberiaIniziale(iCodLottoFenberia, "INVIATO", currLotto.Codice);
                        // Confirms the send to the user with the lot code and the returned
                        // Fenberia lot number.
                        ClsGestioneMessaggi.GeneraErrore(this, String.Empty, clsErrori.enumTipoErrore.R2_1827, ClsStrutture.enumTipoErrore.OK, currLotto.CodDescrittivo, codLottoFenberia.ToString());
                        
                        // esco con successo
                    }
                   
                }
                else
                {
                    // Errors returned by the service call are shown as given. No status is stored,
                    // so the lot can be sent again.
                    ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, sErrori, ClsStrutture.enumTipoErrore.Informativo);
                }
                
                // Reset once the send call has been made, whatever its outcome.
                FiltroCodLotti = null;

               
                


                // Termino.
                return;

            }
            catch (Exception eccezione)
            {
                // Genero errore.
                ClsGestioneMessaggi.GeneraErrore(this, sMetodoChiamante, eccezione.ToString(), ClsStrutture.enumTipoErrore.Informativo);
            }
            finally
            {
                // Restores the cursor after the early returns and the exceptions too.
                Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region gestione pulsanti maschera
        /// <summary>
        /// Runs the selected lots in send mode.
        /// </summary>
        private  void btnInviaDocumentiFenberia_Click(System.Object sender, EventArgs e)
        {
            ElaboraLottiSelezionati(enumTipoElaborazioneLotti.INVIO);
        }
        /// <summary>
        /// Refreshes the status of the selected lots without the timed wait.
        /// </summary>
        private void btnAggiornaStatoFenberia_Click(System.Object sender, EventArgs e)
        {
            ElaboraLottiSelezionati(enumTipoElaborazioneLotti.AGGIORNAMENTO);
        }
        /// <summary>
        /// Exports only the grid's current row, not the ticked rows.
        /// </summary>
        private void btnExportPdVZip_Click(System.Object sender, EventArgs e)
        {
            EsportaPdV_Zip();
        }
        private void btnRigeneraXml_Click(System.Object sender, EventArgs e)
        {
        }

        #endregion 

        /// <summary>
        /// Frees the designer components only when called through Dispose, not from the finalizer,
        /// then lets the base form release its own resources.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && components != null)
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

    }
}
