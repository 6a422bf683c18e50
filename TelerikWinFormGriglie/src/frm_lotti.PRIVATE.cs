/*
 * Implements the grid actions of the lots form: deleting one checked lot, copying one signed lot's
 * folder to a folder the user picks, and sending checked lots through InvioLottiFenberia,
 * InvioLottiPdV or InvioDocumentiDocEasy. Selections are read from the "Seleziona" checkbox column
 * of grdLottiGestione, and each row is mapped to its ClsASLottiTestata through DataBoundItem.
 * Messages go through the shared ClsGestioneMessaggi state. The batch methods clear its error list
 * after the user confirms, run the work, reload the grid, then join whatever
 * GetListaMessaggiErrore returns into one REALE error. The PdV path asks for signing credentials
 * once and attaches objUtility_ElaborazioneStato to ClsPacchettoConservazione progress events to
 * drive prBarElaborazione.
 */
using System.Collections.Generic;
using System.Data;
using System.Drawing;
using System.Linq;
using System.Windows.Forms;
using GestoreFiles;
using GestoreFramework;
using GestoreMessaggi;
using Microsoft.Office.Interop.Excel;
using ZalvoLia;
using Telerik.WinControls;
using Telerik.WinControls.UI;
using Utility;
using UtilityInterfaccia;
using Application = System.Windows.Forms.Application;
using DataTable = System.Data.DataTable;
using Font = System.Drawing.Font;
using Point = System.Drawing.Point;
using System;
using SelmeNix;
using Vintasoft.Imaging;
using Vintasoft.Imaging.Pdf;

namespace TelerikWinFormGriglie
{
    public partial class frm_lotti : TelerikBase
    {

        /// <summary>
        /// Deletes exactly one checked lot. It counts the checked rows and stops at the second one.
        /// Zero or more than one checked row is reported as an error. Otherwise the lot must pass
        /// ValidaCancellazione and a yes/no confirmation before the record and then its grid row
        /// are deleted.
        /// </summary>
        private void EliminaRigheSelezionate()
        {
            // NomeMetodo is a form-level field shared by these methods, so it must be set before
            // GetChiamante builds the procedure name used in the messages below.
            NomeMetodo = "EliminaRigheSelezionate";
            string nomeProcedura = GetChiamante(NomeClasse, NomeMetodo);
            int totaleRigheSelezionate = 0;
            ClsASLottiTestata objASLottotestata = null;
            GridViewRowInfo row = null;
            // The finally block restores the default cursor, so the early returns for a bad
            // selection also reset it.
            Cursor.Current = Cursors.WaitCursor;
            try
            {

                // Commits a checkbox cell still in edit mode; otherwise the user's last click may
                // not yet be in Cells["Seleziona"].Value when the loop reads it.
                grdLottiGestione.EndEdit();

                // Keeps the object and row of the last checked row seen and breaks on the second
                // checked row, because only "none, one or many" matters. Example: rows 1 and 3
                // checked gives a count of 2 and the "only one" error.
                foreach (var item in grdLottiGestione.Rows)
                {
                    // The null and DBNull guards come first because Convert.ToBoolean throws on
                    // DBNull.Value; an unset checkbox counts as not selected.
                    if (item.Cells["Seleziona"].Value != null
                        && item.Cells["Seleziona"].Value != DBNull.Value &&
                        Convert.ToBoolean(item.Cells["Seleziona"].Value))
                    {
                        objASLottotestata = (ClsASLottiTestata)item.DataBoundItem;
                        row = item;
                        totaleRigheSelezionate++;
                        if (totaleRigheSelezionate > 1)
                            break;
                    }
                }
                if (totaleRigheSelezionate == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.RECORD_DA_ELIMINARE_NON_SELEZIONATO);

                    return;
                }

                if (totaleRigheSelezionate > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.SELEZIONARE_SOLO_UN_RECORD_DA_ELIMINARE);

                    return;
                }

                if (objASLottotestata != null)
                {
                    objASLottotestata.senderPerGestore = this;
                    // The && short-circuits, so the confirmation dialog appears only after
                    // ValidaCancellazione returns true. senderPerGestore is set beforehand, so the
                    // object has this form during validation and deletion.
                    if (objASLottotestata.ValidaCancellazione() && clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.CONFERMA_ELIMINAZIONE_RECORD) == ClsGestioneMessaggi.DialogResultBF.Yes)
                    {
                        // The record is deleted before the grid row. Making the remembered row
                        // current first ensures that CurrentRow.Delete removes the checked row
                        // rather than whichever row had focus.
                        objASLottotestata.Delete();
                        grdLottiGestione.MasterView.CurrentRow = row;
                        grdLottiGestione.MasterView.CurrentRow.Delete();
                    }
                }
            }
            catch (Exception exc)
            {
                // Any exception, from the delete included, is shown as a REALE error with the full
                // exception text.
                ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, exc.ToString(),
                    ClsStrutture.enumTipoErrore.REALE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Copies the folder of one checked lot into a folder chosen by the user. It uses the same
        /// one-row selection check as deletion, then a folder dialog. The source base folder comes
        /// from the parameters, and CopiaLotto builds the result text that decides which final
        /// message is shown.
        /// </summary>
        private void CopiaLottiFirmati()
        {
            NomeMetodo = "CopiaLottiFirmati";
            string nomeProcedura = GetChiamante(NomeClasse, NomeMetodo);
            int totaleRigheSelezionate = 0;
            ClsASLottiTestata objASLottotestata = null;
            Cursor.Current = Cursors.WaitCursor;

            try
            {

                grdLottiGestione.EndEdit();

                foreach (var item in grdLottiGestione.Rows)
                {
                    if (item.Cells["Seleziona"].Value != null
                        && item.Cells["Seleziona"].Value != DBNull.Value &&
                        Convert.ToBoolean(item.Cells["Seleziona"].Value))
                    {
                        objASLottotestata = (ClsASLottiTestata)item.DataBoundItem;
                        totaleRigheSelezionate++;
                        if (totaleRigheSelezionate > 1)
                            break;
                    }
                }
                if (totaleRigheSelezionate == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.RECORD_DA_ELIMINARE_NON_SELEZIONATO);

                    return;
                }
                if (totaleRigheSelezionate > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.SELEZIONARE_SOLO_UN_RECORD_DA_ELIMINARE);

                    return;
                }

                // selezioni il path da copiare 
                if (folderBrowserDialog1.ShowDialog() != DialogResult.OK)
                    return;
                string strPathDest = folderBrowserDialog1.SelectedPath;
                string pathBaseLottiFirmati = "";
                string strErrore = "";
                // The parameter lookup reports failure only through the out string, so any
                // non-empty strErrore aborts before anything is copied.
                pathBaseLottiFirmati = ClsRALVENIAParametri.getCartellaBaseLottiFirmati(out strErrore);

                if (strErrore != String.Empty)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", strErrore, ClsStrutture.enumTipoErrore.REALE);

                    return;
                }

                String MsgRep = "";
                if (objASLottotestata != null)
                {
                    MsgRep = CopiaLotto(strPathDest, pathBaseLottiFirmati, MsgRep, objASLottotestata);
                }

                // An empty MsgRep means CopiaLotto appended nothing, which happens when the lot
                // has no Codice or its Stato is not "F". That case gets the generic
                // COPIA_LOTTO_NON_EFFETTUATA error.
                if (string.IsNullOrEmpty(MsgRep))
                {
                    MsgRep = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.COPIA_LOTTO_NON_EFFETTUATA);
                    ClsGestioneMessaggi.GeneraErrore(this, "", MsgRep, ClsStrutture.enumTipoErrore.REALE);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.OPERAZIONE_ESEGUITA_correttamente, ClsStrutture.enumTipoErrore.INFORMATIVO);
                }
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, exc.ToString(), ClsStrutture.enumTipoErrore.REALE);
            }
            finally
            {
                objASLottotestata = null;
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Appends one outcome description for the lot to MsgRep and returns the result. Only lots
        /// with a Codice and Stato "F" are handled. The folder name is "Lotto_" plus
        /// CodDescrittivo, under both the base and the destination. Example: base B, destination D
        /// and CodDescrittivo 12 give source B\Lotto_12 and target D\Lotto_12.
        /// </summary>
        private static string CopiaLotto(string strPathDest, string pathBaseLottiFirmati, string MsgRep, ClsASLottiTestata clsLotto)
        {
            if (clsLotto != null)
            {
                if ((clsLotto.Codice.HasValue) && (clsLotto.Stato == "F"))
                {
                    string nomeLotto;
                    string strPathSrc;
                    nomeLotto = "Lotto_" + clsLotto.CodDescrittivo;
                    strPathSrc = pathBaseLottiFirmati + @"\" + nomeLotto;

                    // A missing source folder is recorded with the lot code and path, and nothing
                    // is copied.
                    if (!ClsGestoreFiles.EsistenzaCartella(strPathSrc, true))
                    {
                        MsgRep = MsgRep + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.COPIA_LOTTO_NON_EFFETTUATA_SORGENTE_NON_TROVATA, clsLotto.CodDescrittivo, strPathSrc);
                    }
                    else
                    {
                        string strPathDestLotto;

                        strPathDestLotto = strPathDest + @"\" + nomeLotto;
                        // An existing target folder with the same name is never overwritten. The
                        // lot is reported as not copied instead.
                        if (ClsGestoreFiles.EsistenzaCartella(strPathDestLotto, true))
                        {
                            MsgRep = MsgRep + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.COPIA_LOTTO_NON_EFFETTUATA_DESTINAZIONE_ESISTENTE, clsLotto.CodDescrittivo, strPathDestLotto);
                        }
                        else
                        {
                            string strErrore = "";
                            // CopiaDirectory returns success as a bool and fills strErrore by
                            // reference. That text becomes the reason in the failure description.
                            if (ClsGestoreFiles.CopiaDirectory(strPathSrc, strPathDestLotto, true, ref strErrore, true))
                            {
                                MsgRep = MsgRep + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.COPIA_LOTTO_EFFETTUATA_OK, clsLotto.CodDescrittivo);
                            }
                            else
                            {
                                MsgRep = MsgRep + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.COPIA_LOTTO_NON_EFFETTUATA_CON_MOTIVAZIONE, clsLotto.CodDescrittivo, strErrore);
                            }
                        }
                    }
                }
            }
            // The input MsgRep comes back unchanged when the lot is null or not eligible, which is
            // how the caller detects "nothing done".
            return MsgRep;
        }

        /// <summary>
        /// Runs a send or cancel operation on every checked lot, not just one. The confirmation
        /// text depends on tipoElaborazione, and InvioLottiFenberia receives the same value.
        /// Messages raised during processing are collected and shown together at the end.
        /// </summary>
        private void ElaboraLottiSelezionati(enumTipoElaborazioneLotti tipoElaborazione)
        {
            NomeMetodo = "ElaboraLottiSelezionati()";
            string nomeProcedura = GetChiamante(NomeClasse, NomeMetodo);
            int totaleRigheSelezionate = 0;

            // EXTENSIVE mode and an empty list during the selection check and the prompt. The list
            // is cleared again after confirmation, so only messages from processing are reported.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.EXTENSIVE;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

            grdLottiGestione.EndEdit();

            // No break here, because the count is shown to the user in the confirmation message.
            foreach (var item in grdLottiGestione.Rows)
            {
                if (item.Cells["Seleziona"].Value != null
                    && item.Cells["Seleziona"].Value != DBNull.Value &&
                    Convert.ToBoolean(item.Cells["Seleziona"].Value))
                {
                    totaleRigheSelezionate++;
                }
            }

            if (totaleRigheSelezionate == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.RECORD_DA_ELIMINARE_NON_SELEZIONATO, ClsStrutture.enumTipoErrore.INFORMATIVO);

                return;

            }

            // Only INVIO gets the send prompt. Any other value gets the cancellation prompt.
            if (tipoElaborazione == enumTipoElaborazioneLotti.INVIO)
            {
                // Only an explicit No stops the operation. Any other result continues.
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.APPLICA_INVIO_LOTTI_NEL_CLOUD, totaleRigheSelezionate.ToString()) ==
                    ClsGestioneMessaggi.DialogResultBF.No)
                    return;
            }
            else
            {
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.APPLICA_ANNULLAMENTO_LOTTI_NEL_CLOUD, totaleRigheSelezionate.ToString()) ==
                  ClsGestioneMessaggi.DialogResultBF.No)
                    return;
            }
            // HIGH mode during processing, with the list cleared right after the prompts, so the
            // final report holds only messages raised by InvioLottiFenberia and ReloadGrid.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.HIGH;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();


            InvioLottiFenberia(tipoElaborazione);
            // The grid is reloaded before the errors are read, so the updated lot states are
            // visible when the summary appears.
            ReloadGrid();
            List<ClsErrore> listaErrori = ClsGestioneMessaggi.GetListaMessaggiErrore();
            // All collected descriptions are joined with newlines into one REALE error under
            // EXTENSIVE. Example: descriptions "A" and "B" give "A", a line break, then "B".
            if (listaErrori != null && listaErrori.Count > 0)
            {
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.EXTENSIVE;

                ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura,
                string.Join(Environment.NewLine, listaErrori.Select(x => x.Descrizione.ToString()).ToArray()), ClsStrutture.enumTipoErrore.REALE);
            }
        }




        /// <summary>
        /// Same flow as ElaboraLottiSelezionati with a single confirmation and InvioLottiPdV as the
        /// worker. When errors were collected, they are also written to a log file before they are
        /// shown.
        /// </summary>
        private void ElaboraLottiSelezionatiPdV()
        {
            NomeMetodo = "ElaboraLottiSelezionatiPdV()";
            string nomeProcedura = GetChiamante(NomeClasse, NomeMetodo);
            int totaleRigheSelezionate = 0;

            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.EXTENSIVE;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

            grdLottiGestione.EndEdit();

            foreach (var item in grdLottiGestione.Rows)
            {
                if (item.Cells["Seleziona"].Value != null
                    && item.Cells["Seleziona"].Value != DBNull.Value &&
                    Convert.ToBoolean(item.Cells["Seleziona"].Value))
                {
                    totaleRigheSelezionate++;
                }
            }
            if (totaleRigheSelezionate == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.RECORD_DA_ELIMINARE_NON_SELEZIONATO, ClsStrutture.enumTipoErrore.INFORMATIVO);

                return;

            }

            if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.INVIO_LOTTIPDV_CONFERMA_INVIO, totaleRigheSelezionate.ToString()) ==
                    ClsGestioneMessaggi.DialogResultBF.No)
                return;

            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.HIGH;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

            InvioLottiPdV();
            ReloadGrid();

            // SCRIVO LOG
            List<ClsErrore> listaErrori = ClsGestioneMessaggi.GetListaMessaggiErrore();
            if (listaErrori != null && listaErrori.Count > 0)
            {
                // The log is written before the message is shown, so it exists even while the
                // error dialog is open.
                ScriviFileLog_ElaborazioneLotti(listaErrori);
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.EXTENSIVE;
                ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura,
                string.Join(Environment.NewLine, listaErrori.Select(x => x.Descrizione.ToString()).ToArray()), ClsStrutture.enumTipoErrore.REALE);
            }

        }

        /// <summary>
        /// Sends each checked row separately in grid order. A row that fails one of
        /// InvioDocumentiDocEasy's checks ends only that row's call, and the loop moves on to the
        /// next checked row. Each row can raise its own confirmation prompt.
        /// </summary>
        private void InvioLottiDocEasy()
        {
            foreach (var item in grdLottiGestione.Rows)
            {
                if (item.Cells["Seleziona"].Value != null
                    && item.Cells["Seleziona"].Value != DBNull.Value &&
                    Convert.ToBoolean(item.Cells["Seleziona"].Value))
                {
                    bool isProcedi = true;
                    InvioDocumentiDocEasy(item, out isProcedi);
                }
            }
        }

        /// <summary>
        /// Progress handler for ClsPacchettoConservazione.OnElaborazioneStato. It casts e to
        /// EventArgsElaborazione and sets the bar's maximum, value and phase text, adding
        /// "Elaborazione n di m" when a total is known. Example: total 10, processed 3, phase "X"
        /// shows "X Elaborazione  3 di 10".
        /// </summary>
        private void objUtility_ElaborazioneStato(object sender, EventArgs e)
        {
            try
            {
                // Maximum is assigned only when it changes and always before Value1, so the new
                // value is applied against the current total.
                if (prBarElaborazione.Maximum != ((EventArgsElaborazione)e).TotaleDaElaborare)
                    prBarElaborazione.Maximum = ((EventArgsElaborazione)e).TotaleDaElaborare;
                prBarElaborazione.Value1 = ((EventArgsElaborazione)e).NumeroElaborati;
                prBarElaborazione.Text = ((EventArgsElaborazione)e).DescrizioneFase;
                if (prBarElaborazione.Maximum > 0)
                {
                    prBarElaborazione.Text = prBarElaborazione.Text + " Elaborazione  " +
                                             prBarElaborazione.Value1.ToString() + " di " +
                                             prBarElaborazione.Maximum.ToString();
                }

                // The work runs synchronously on the UI thread. DoEvents lets the progress bar
                // repaint between events.
                Application.DoEvents();

            }
            catch (Exception)
            {
                // Any failure, including e not being an EventArgsElaborazione, is shown as text on
                // the bar instead of interrupting the processing.
                prBarElaborazione.Text = "Non è possibile visualizzare lo stato di avanzamento. ";
            }
        }

        /// <summary>
        /// Creates a versamento package for each checked lot. A first pass rejects the whole batch
        /// if any checked lot already has PDA_Stato PacchettoArchiviato. The user then logs in once
        /// for digital signing, and that login and certificate are reused for every lot. A per-lot
        /// result message goes into the shared error list.
        /// </summary>
        private void InvioLottiPdV()
        {
            // nomeProcedura is computed only after this pre-check, so the pre-check message passes
            // an empty procedure name.
            NomeMetodo = "InvioLottiPdV";

            // FIRMA DIGITALE LOTTO
            // l'invio in conservazione va fatto solo se il lotto non è già in stato TRASFERITO
            foreach (var item in grdLottiGestione.Rows)
            {
                if (item.Cells["Seleziona"].Value != null
                    && item.Cells["Seleziona"].Value != DBNull.Value &&
                    Convert.ToBoolean(item.Cells["Seleziona"].Value))
                {
                    ClsASLottiTestata objASLottotestata = (ClsASLottiTestata)item.DataBoundItem;
                    if (objASLottotestata.PDA_Stato == StatoPacchettoVersato.PacchettoArchiviato.ToString())
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.INVIO_LOTTI_GIA_TRASFERITO, ClsStrutture.enumTipoErrore.INFORMATIVO, objASLottotestata.CodDescrittivo);
                        return;
                    }
                }
            }


            string nomeProcedura = GetChiamante(NomeClasse, NomeMetodo);
            int idCertificatoFirmaDigitalSign = 0;
            // Created before the try block so the finally can dispose it on every exit path after
            // this point.
            frm_DigitaSignLogin frm_LoginDigSign = new frm_DigitaSignLogin(true, false);
            ClsDigitalSign loginDigitalSign = null;

            try
            {
                // The modal login sets objDigitalSign, the certificate id and
                // bChekFirmaDigitalSign, which are all read right after it closes. A false check
                // aborts with INVIO_LOTTI_NON_EFFETTUATA.
                frm_LoginDigSign.ShowDialog();
                loginDigitalSign = frm_LoginDigSign.objDigitalSign;
                idCertificatoFirmaDigitalSign = frm_LoginDigSign.idCertificatoFirmaDigitalSign;
                if (frm_LoginDigSign.bChekFirmaDigitalSign == false)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.INVIO_LOTTI_NON_EFFETTUATA, ClsStrutture.enumTipoErrore.REALE);
                    frm_LoginDigSign.Dispose();
                    return;
                }

                foreach (var item in grdLottiGestione.Rows)
                {
                    if (item.Cells["Seleziona"].Value != null
                        && item.Cells["Seleziona"].Value != DBNull.Value
                        && Convert.ToBoolean(item.Cells["Seleziona"].Value))
                    {
                        Cursor.Current = Cursors.WaitCursor;
                        ClsASLottiTestata objASLottotestata = (ClsASLottiTestata)item.DataBoundItem;
                        // A return here or for an archived lot stops the remaining checked rows
                        // too. Lots processed earlier in the loop keep their results.
                        if (!objASLottotestata.Codice.HasValue)
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.RECORD_SELEZIONE_NULLO, ClsStrutture.enumTipoErrore.INFORMATIVO);
                            return;
                        }

                        // l'invio in conservazione va fatto solo se il lotto non è già in stato TRASFERITO
                        if (objASLottotestata.PDA_Stato == StatoPacchettoVersato.PacchettoArchiviato.ToString())
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.INVIO_LOTTI_GIA_TRASFERITO, ClsStrutture.enumTipoErrore.INFORMATIVO, objASLottotestata.CodDescrittivo);
                            return;
                        }

                        string Messaggio = string.Empty;

                        prBarElaborazione.Visible = true;
                        // Removing the handler before adding it keeps a single subscription on
                        // this static event across loop iterations. Otherwise each progress event
                        // would update the bar once per lot already processed.
                        ClsPacchettoConservazione.OnElaborazioneStato -= objUtility_ElaborazioneStato;
                        ClsPacchettoConservazione.OnElaborazioneStato += objUtility_ElaborazioneStato;

                        // Crea returns success as a bool and fills Messaggio by reference. On
                        // failure that text becomes the REALE message for this lot.
                        if (ClsPacchettoVersamento.Crea(objASLottotestata.Codice.Value,
                            loginDigitalSign,
                            idCertificatoFirmaDigitalSign,
                            frm_LoginDigSign.bApplicaMarcheTemporali,
                            ref Messaggio))
                        {
                            ClsGestioneMessaggi.GeneraErrore(NomeMetodo, nomeProcedura, clsErrori.enumTipoErrore.INVIO_LOTTI_EFFETTUATA_CORRETTAMENTE, ClsStrutture.enumTipoErrore.INFORMATIVO);
                        }
                        else
                        {
                            ClsGestioneMessaggi.GeneraErrore(NomeMetodo, nomeProcedura, Messaggio, ClsStrutture.enumTipoErrore.REALE);
                        }
                        prBarElaborazione.Visible = false;
                        objASLottotestata = null;
                    }
                }

                if (loginDigitalSign != null)
                    frm_LoginDigSign.Dispose();
                return;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(NomeMetodo, nomeProcedura, exc.ToString(), ClsStrutture.enumTipoErrore.REALE);
            }
            finally
            {
                // The finally detaches the handler on every exit, including early returns and
                // exceptions, so the static event does not keep calling this form.
                ClsPacchettoConservazione.OnElaborazioneStato -= objUtility_ElaborazioneStato;
                loginDigitalSign = null;
                frm_LoginDigSign.Dispose();
                Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Sends the documents of one lot after a chain of checks. Each failed check shows a
        /// message and returns with isProcedi false. The lot must have a Codice, an enabled
        /// document type, Stato "C", not be archived, and have documents. It also needs an empty
        /// StatoDocEasy, complete credentials and a partita IVA for the ditta. After confirmation,
        /// documents are sent and the lot's state and rejects are saved.
        /// </summary>
        private void InvioDocumentiDocEasy(GridViewRowInfo row, out bool isProcedi)
        {
            string nomeMetodo = "InvioDocumentiDocEasy()";
            string nomeProcedura = GetChiamante(NomeClasse, nomeMetodo);
            string dominio = "";
            string chiaveAccessoAzzerata = "";
            
            Cursor.Current = Cursors.WaitCursor;
            // Assigned first so every early return and any exception leave isProcedi false. Only
            // the successful send path sets it true.
            isProcedi = false;
            try
            {
                ClsASLottiTestata objASLottotestata = (ClsASLottiTestata)row.DataBoundItem;
                if (!objASLottotestata.Codice.HasValue)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.RECORD_SELEZIONE_NULLO, ClsStrutture.enumTipoErrore.INFORMATIVO);
                    return;
                }
                // serve il callingform per poter devolvere il formato della riga quando non trova il padre
                objASLottotestata.senderPerGestore = this;
                // Combined with the Stato != "C" check below, a lot passes only when it is closed
                // ("C") and its PDA_Stato is not PacchettoArchiviato.
                if (objASLottotestata.Stato == "C")
                {
                    if (objASLottotestata.PDA_Stato == StatoPacchettoVersato.PacchettoArchiviato.ToString())
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.INVIO_LOTTI_GIA_TRASFERITO, default(ClsStrutture.enumTipoErrore), objASLottotestata.CodDescrittivo);
                        return;
                    }
                }

                // A TipoDocumento without a value throws here. The exception is caught below and
                // shown as a REALE error.
                TestaTipoDocumento objTestaTipoDocumento = TestaTipoDocumento.GetByPk(objASLottotestata.TipoDocumento.Value);
                if (objTestaTipoDocumento.flgDocEasy != true)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.LOTTO_NON_DOCEASY, default(ClsStrutture.enumTipoErrore), objASLottotestata.CodDescrittivo);
                    return;
                }
                if (objASLottotestata.Stato != "C")
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.INVIO_LOTTI_DOCUMENTI_NON_CHIUSO, default(ClsStrutture.enumTipoErrore), objASLottotestata.CodDescrittivo);
                    return;
                }

                // A null list and an empty list both produce INVIO_LOTTI_DOCUMENTI_VUOTO.
                List<Documento> objListaDocumenti = ClsASLottiTestata.GetDocumentiPerLotto(objASLottotestata.Codice.Value);
                if (objListaDocumenti == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.INVIO_LOTTI_DOCUMENTI_VUOTO, ClsStrutture.enumTipoErrore.INFORMATIVO);
                    return;
                }
                if (objListaDocumenti.Count == 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.INVIO_LOTTI_DOCUMENTI_VUOTO, ClsStrutture.enumTipoErrore.INFORMATIVO);
                    return;
                }

                if (String.IsNullOrEmpty(objASLottotestata.CodiceAnagraficaDittaImprontaInf))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.INVIO_LOTTI_DOCUMENTI_NON_IMPRONTAINF, ClsStrutture.enumTipoErrore.INFORMATIVO);
                    return;
                }


                // Any existing StatoDocEasy blocks the send. Because a successful send below sets
                // it to "INVIATO", the same lot cannot be sent twice.
                if (!String.IsNullOrEmpty(objASLottotestata.StatoDocEasy))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.DOCEASY_STATO_LOTTO_NON_UTILIZZABILE, ClsStrutture.enumTipoErrore.INFORMATIVO);
                    return;
                }
                // The parameters and the anagrafica row are both looked up by
                // CodiceAnagraficaDittaImprontaInf. A missing row reports
                // INVIO_LOTTI_DOCUMENTI_PARAMETRI_MANCANTI.
                ClsFE_Parametri objFE_Parametri = ClsFE_Parametri.GetByPk(objASLottotestata.CodiceAnagraficaDittaImprontaInf);
                if (objFE_Parametri == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.INVIO_LOTTI_DOCUMENTI_PARAMETRI_MANCANTI, ClsStrutture.enumTipoErrore.INFORMATIVO);
                    return;
                }
                // User, password and domain must all be non-empty. Any one missing gives the
                // credentials error.
                if (String.IsNullOrEmpty(objFE_Parametri.userDocEasy) || String.IsNullOrEmpty(objFE_Parametri.passwordDocEasy) || String.IsNullOrEmpty(objFE_Parametri.dominioDocEasy))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.NON_IMPOSTATE_LE_CREDENZIALI_DOCEASY, ClsStrutture.enumTipoErrore.INFORMATIVO);
                    return;
                }
                ClsASImprontaInfAnagrafiDitte objASImpInfAnag = ClsASImprontaInfAnagrafiDitte.GetByPk(objASLottotestata.CodiceAnagraficaDittaImprontaInf);
                if (objASImpInfAnag == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.INVIO_LOTTI_DOCUMENTI_PARAMETRI_MANCANTI, ClsStrutture.enumTipoErrore.INFORMATIVO);
                    return;
                }
                // Trim makes a partita IVA of spaces only count as missing.
                if (string.IsNullOrEmpty(objASImpInfAnag.TitContab_PartitaIva.Trim()))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, clsErrori.enumTipoErrore.DOCEASY_NON_TITOLARE_CONTABILITA_PARTITAIVA, ClsStrutture.enumTipoErrore.INFORMATIVO);
                    return;
                }

                // The prompt shows how many documents will be sent. Answering No returns with
                // isProcedi still false.
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.DOCEASY_INVIO_DOCUMENTI_NELLA_CARTELLA, objListaDocumenti.Count.ToString()) ==
                    ClsGestioneMessaggi.DialogResultBF.No)
                    return;

                doceasy objDocEasy = new doceasy();
                int totElaborati = 0;
	            Cursor.Current = Cursors.WaitCursor;
                string cartellaDocEasy = objTestaTipoDocumento.CartellaDocEasy;
                string strErrore = "";
                // totElaborati, dominio and strErrore are all outputs by reference. An empty
                // dominio selects the success branch, while a non-empty one is shown as the REALE
                // error text.
                objDocEasy.DocEasy_InvioDocumenti(objListaDocumenti, objTestaTipoDocumento, true, ref totElaborati, objASLottotestata.CodiceAnagraficaDittaImprontaInf, ref dominio, ref strErrore);
                if (string.IsNullOrEmpty(dominio) == true)
                {
                    // StatoDocEasy becomes "INVIATO" only if at least one document was processed.
                    // ScartiDocEasy takes strErrore in any case, and Update saves both fields.
                    if (totElaborati > 0)
                        objASLottotestata.StatoDocEasy = "INVIATO";
                    objASLottotestata.ScartiDocEasy = strErrore;
                    objASLottotestata.Update();
                    ClsGestioneMessaggi.GeneraErrore(this, string.Empty,
                       clsErrori.enumTipoErrore.DOCEASY_INVIO_DOCUMENTI_NELLA_CARTELLA_TOTALE, default(ClsStrutture.enumTipoErrore), objASLottotestata.CodDescrittivo, totElaborati.ToString());
                    isProcedi = true;
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, dominio, ClsStrutture.enumTipoErrore.REALE);
                }
                // This count message is raised on both branches when totElaborati is above zero,
                // so a non-empty dominio with some documents processed still reports how many went
                // out.
                if (totElaborati > 0)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, string.Empty,
                       clsErrori.enumTipoErrore.DOCEASY_INVIO_DOCUMENTI_NELLA_CARTELLA_TOTALE, default(ClsStrutture.enumTipoErrore), objASLottotestata.CodDescrittivo, totElaborati.ToString());
                }
                // FiltroCodLotti is cleared only after a send attempt, not on the validation
                // returns above.
                FiltroCodLotti = null;
                return;
            }
            catch (Exception exc)
            {
                ClsGestioneMessaggi.GeneraErrore(this, nomeProcedura, exc.ToString(), ClsStrutture.enumTipoErrore.REALE);
            }
            finally
            {
                Cursor.Current = Cursors.Default;
            }
        }
    }
}
