/*
 * Handles the button events of the lot management grid: closing, reopening, viewing, splitting,
 * sending and saving lots, plus the filter and navigation buttons. The single-lot handlers share
 * one pattern: commit the pending grid edit, scan the Seleziona checkbox column, require exactly
 * one checked row, validate the bound ClsASLottiTestata, ask for confirmation, then run the lot
 * operation and reload the grid. Every handler writes its name into the form-wide NomeMetodo field
 * before building the chiamante label used in error messages. SalvaRiga and Salva save grid rows
 * back through the lot object, and SalvaRiga extends the FiltroCodLotti code list, which
 * btnChiudiLotto_Click resets before reloading. ElaboraLottiSelezionati switches the shared
 * message-list mode of ClsGestioneMessaggi around the DocEasy send, so that messages raised during
 * the send can be collected and shown together.
 */
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using UtilityInterfaccia;
using Telerik.WinControls;
using Telerik.WinControls.Data;
using Telerik.WinControls.Enumerations;
using Telerik.WinControls.Primitives;
using GestoreFramework;
using GestoreMessaggi;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Maschera di gestione dei lotti
    /// </summary>
    public partial class frm_lotti : UtilityInterfaccia.TelerikBase
    {
        #region EVENTI

        /// <summary>
        /// Closes the single checked lot; if closing fails because documents still need a signature
        /// and this computer may sign, it offers the signing dialog and then tries the close once
        /// more.
        /// </summary>
        private void btnChiudiLotto_Click(object sender, EventArgs e)
        {
            // NomeMetodo is a form-wide field that every handler overwrites, so chiamante must be
            // built right after setting it for the error messages to carry this handler's name.
            NomeMetodo = "btnChiudiLotto_Click";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            // Filled by ChiudiLotto through ref; the error log path is derived from it by swapping
            // the file name prefix.
            string logFile = "";
            int righeSelezionate = 0;

            try
            {
                // The wait cursor is put back to the default in the finally block on every exit
                // path, early returns included.
                System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

                // Commits a checkbox edit still in progress, otherwise the Seleziona value just
                // clicked by the user would not be seen by the scan below.
                grdLottiGestione.EndEdit();

                ClsASLottiTestata lotto = null;

                // Counts checked rows but stops at the second, so righeSelezionate ends as 0, 1 or
                // 2 and lotto holds the last checked row seen; e.g. with rows 3 and 7 checked the
                // loop breaks at row 7 with a count of 2 and the handler rejects the selection.
                foreach (GridViewRowInfo riga in grdLottiGestione.Rows)
                {
                    if ((riga.Cells["Seleziona"].Value != null) && (riga.Cells["Seleziona"].Value != DBNull.Value) && Convert.ToBoolean(riga.Cells["Seleziona"].Value))
                    {
                        lotto = (ClsASLottiTestata)riga.DataBoundItem;
                        righeSelezionate += 1;
                        if (righeSelezionate > 1)
                        {
                            break;
                        }
                    }
                }

                // default for int is 0, so this is the no-row-checked case.
                if (righeSelezionate == default)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectRowLottoError);
                    return;
                }

                if (righeSelezionate > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectOnlyOneRowLottoError);
                    return;
                }

                string errore = "";

                // Reached only with exactly one checked row, so lotto is that row's bound lot; a
                // lot without Codice cannot be closed.
                if (lotto.Codice == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioErroreCodiceLotto, ClsStrutture.enumTipoErrore.MessaggioInfo);
                    return;
                }
                //
                // controllo se il lotto è bloccato
                //
                if (lotto.Stato == "C")
                {
                    // A lot in state C whose PDA_Stato equals the enum member name of
                    // PacchettoInlavorazione is treated as locked and is left untouched.
                    if (lotto.PDA_Stato == Enum.GetName(typeof(GestoreFramework.StatoPacchettoVersato), Convert.ToInt32(GestoreFramework.StatoPacchettoVersato.PacchettoInlavorazione)))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MessaggioErroreLottoBloccato, ClsStrutture.enumTipoErrore.MessaggioInfo, lotto.CodDescrittivo);
                        return;
                    }
                }
                // Hands this form to the lot object before any of its operations run.
                lotto.senderPerGestore = this;
                // Only the Secondario dialog result lets the close go ahead; any other answer ends
                // the handler without changes.
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.MessaggioChiediConfermaChiusuraLotto, lotto.CodDescrittivo) != ClsGestioneMessaggi.DialogResultBF.Secondario)
                {
                    return;
                }

                // The out parameter of ChiudiLotto replaces this list; it carries the documents
                // returned by the close attempt.
                List<Documento> lstDocumenti = new List<Documento>();
                // The progress handler is attached and the progress bar shown before ChiudiLotto
                // starts, so the lot's processing events can update the form while it works.
                lotto.ElaborazioneLotto += new EventHandler(objUtility_ElaborazioneStato);
                prBarElaborazione.Visible = true;
                // A false result means the lot was not closed; errore holds the reason and
                // lstDocumenti the documents involved.
                if (!lotto.ChiudiLotto(out lstDocumenti, ref logFile, out errore))
                {
                    ClsSecurity objSecurity = new ClsSecurity(this);
                    // The signing route is offered only when documents came back and this computer
                    // is enabled for the Firmatario module; otherwise the failure goes straight to
                    // the error log.
                    if (lstDocumenti.Count > 0 && objSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.Firmatario))
                    {
                        if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.MessageChiudiLottoSignedError, lotto.CodDescrittivo, lstDocumenti.Count.ToString()) == ClsGestioneMessaggi.DialogResultBF.Secondario)
                        {
                            // The sign-in dialog gets the returned documents; after it closes,
                            // ChiudiLotto is called a second time with the same log file, and that
                            // result alone decides success or failure.
                            frm_DigitaSignLogin frm = new frm_DigitaSignLogin(lstDocumenti, false);
                            frm.ShowDialog();
                            if (lotto.ChiudiLotto(out lstDocumenti, ref logFile, out errore))
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioInfoSalvataggio, ClsStrutture.enumTipoErrore.MessaggioInfo);
                                FiltroCodLotti = null;
                                ReloadGrid();
                            }
                            else
                            {
                                // Error log path from the close log path, e.g.
                                // LogChiusuraLotti_A.txt becomes ErroriChiusuraLotti_A.txt; errore
                                // is written there and the file is shown to the user.
                                string logErroreSign = logFile.Replace("LogChiusuraLotti_", "ErroriChiusuraLotti_");

                                ClsDebug.ScriviLog(logErroreSign, errore);
                                frm_VisualizzaFile objFile = new frm_VisualizzaFile(logErroreSign);
                                objFile.ShowDialog();
                                objFile.Dispose();
                            }
                            frm.Dispose();
                        }
                    }
                    else
                    {
                        // Failure with nothing to sign, or without the signing module: the reason
                        // is logged and shown as a file, then raised again as an error message.
                        string logErroreSign = logFile.Replace("LogChiusuraLotti_", "ErroriChiusuraLotti_");
                        
                        ClsDebug.ScriviLog(logErroreSign, errore);
                        frm_VisualizzaFile objFile = new frm_VisualizzaFile(logErroreSign);
                        objFile.ShowDialog();
                        objFile.Dispose();
                        ClsGestioneMessaggi.GeneraErrore(this, chiamante, errore, ClsStrutture.enumTipoErrore.MessaggioErrore);
                    }

                }
                else
                {

                    // Closed on the first attempt; FiltroCodLotti, which SalvaRiga may have
                    // extended with new codes, is cleared before the grid is reloaded.
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioInfoSalvataggio, ClsStrutture.enumTipoErrore.MessaggioInfo);
                    FiltroCodLotti = null;
                    ReloadGrid();

                }

                // Reached after both the success and the failure branches.
                prBarElaborazione.Visible = false;
            }
            catch (Exception ex)
            {
                // Any exception, including one from the dialogs or the lot calls, is shown with
                // its full text.
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
            finally
            {

                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Moves the grid's current row to the last row and opens its first cell for editing; an
        /// exception, such as one from a missing current row, is reported.
        /// </summary>
        private void btnNuovaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnNuovaRiga_Click";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ClsWinFormGriglie.MoveCursorToLastRow(grdLottiGestione);
                grdLottiGestione.CurrentRow.Cells[0].BeginEdit();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
        }

        /// <summary>
        /// Cancels pending changes by reloading the whole grid rather than undoing single edits.
        /// </summary>
        private void btnAnnullaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnAnnullaRiga_Click";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);
            try
            {
                ReloadGrid();

            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
        }

        /// <summary>
        /// Deletion, including any selection checks, is left entirely to EliminaRigheSelezionati.
        /// </summary>
        private void btnEliminaRiga_Click(object sender, EventArgs e)
        {
            EliminaRigheSelezionate();
        }

        /// <summary>
        /// The form closes only when Salva reports that every row was saved; Salva has already
        /// shown its own messages in either case.
        /// </summary>
        private void btnSalvaEsci_Click(object sender, EventArgs e)
        {
            NomeMetodo = "Salva";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                if (Salva())
                    this.Close();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
        }

        /// <summary>
        /// Saves one row; the row saved is the one that is current after MoveCursorToNextRow has
        /// run.
        /// </summary>
        private void btnSalvaRiga_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSalvaRiga_Click";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                string errore = string.Empty;

                // EndEdit and the cursor move push the pending cell value into the bound lot
                // before SalvaRiga reads it.
                grdLottiGestione.EndEdit();
                ClsWinFormGriglie.MoveCursorToNextRow(grdLottiGestione);

                // true shows the save message; false with an empty errore, as after a failed
                // Valida, shows nothing here.
                if (SalvaRiga(grdLottiGestione.MasterView.CurrentRow, out errore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioInfoSalvataggio, ClsStrutture.enumTipoErrore.MessaggioInfo);
                }
                else if (!string.IsNullOrEmpty(errore))
                {
                    // A non-empty errore carries either the stale-data notice or an exception text
                    // from SalvaRiga.
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioErroreSalvataggio, ClsStrutture.enumTipoErrore.MessaggioErrore, errore);
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
        }

        /// <summary>
        /// The result is ignored because Salva reports success and failure to the user itself.
        /// </summary>
        private void btnSalva_Click(object sender, EventArgs e)
        {
            Salva();
        }

        private void btnEsci_Click(object sender, EventArgs e)
        {
            this.Close();
        }

        /// <summary>
        /// Reopens the single checked lot after checks on its DocEasy state and lock, a
        /// confirmation and, for lots in state F, a password prompt.
        /// </summary>
        private void btnApriLotto_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnApriLotto_Click";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            int righeSelezionate = 0;

            ClsASLottiTestata lotto = null;

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

            try
            {
                grdLottiGestione.EndEdit();

                foreach (GridViewRowInfo riga in grdLottiGestione.Rows)
                {
                    if ((riga.Cells["Seleziona"].Value != null) && (riga.Cells["Seleziona"].Value != DBNull.Value) && Convert.ToBoolean(riga.Cells["Seleziona"].Value))
                    {
                        lotto = (ClsASLottiTestata)riga.DataBoundItem;
                        righeSelezionate += 1;
                        if (righeSelezionate > 1)
                        {
                            break;
                        }
                    }
                }


                if (righeSelezionate == default)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectRowLottoError);
                    return;
                }

                if (righeSelezionate > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectOnlyOneRowLottoError);
                    return;
                }


                String errore = "";

                // Covers a checked row whose DataBoundItem is null, which leaves lotto null even
                // though one row was counted.
                if (lotto == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectRowLottoError, ClsStrutture.enumTipoErrore.MessaggioInfo);
                    return;
                }
                if (lotto.Codice == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioErroreCodiceLotto, ClsStrutture.enumTipoErrore.MessaggioInfo);
                    return;
                }

                lotto.senderPerGestore = this;

                // A closed lot already marked INVIATO for DocEasy cannot be reopened.
                if ((lotto.Stato == "C") && (lotto.StatoDocEasy == "INVIATO"))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioErroreLottoGiaInviatoDocEasy, ClsStrutture.enumTipoErrore.MessaggioInfo);
                    return;
                }

                //
                // controllo se il lotto è bloccato
                //
                if (lotto.Stato == "C")
                {
                    // Same lock rule as in the close handler: state C together with the
                    // in-progress package state stops the operation.
                    if (lotto.PDA_Stato == Enum.GetName(typeof(GestoreFramework.StatoPacchettoVersato), Convert.ToInt32(GestoreFramework.StatoPacchettoVersato.PacchettoInlavorazione)))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MessaggioErroreLottoBloccato, ClsStrutture.enumTipoErrore.MessaggioInfo, lotto.CodDescrittivo);
                        return;
                    }
                }
                //
                // controllo se il lotto è spostato in errore con errore archiviazione
                //
                if (((lotto.Stato.ToUpper().Trim() == "C") && (lotto.Stato.ToUpper().Trim() == "F")))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MessaggioErroreLottoInErrore, ClsStrutture.enumTipoErrore.MessaggioInfo, lotto.CodDescrittivo);
                    return;
                }

                // As with closing, only the Secondario answer continues.
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.MessaggioChiediConfermaApriLotto, lotto.CodDescrittivo) != ClsGestioneMessaggi.DialogResultBF.Secondario)
                {
                    return;
                }

                // For lots in state F the user may first have the signed lots copied through
                // CopiaLottiFirmati; declining this does not stop the reopen.
                if (lotto.Stato == "F")
                {
                    if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.MessageWarningApriLottoFirmato) == ClsGestioneMessaggi.DialogResultBF.Secondario)
                    {
                        CopiaLottiFirmati();
                    }
                }

                // Lots in state F also require the password form; the reopen goes on only when
                // GetProcedi returns true after the dialog closes.
                if (lotto.Stato == "F")
                {
                    bool procedi = true;
                    Frm_RichiediPassword frm = new Frm_RichiediPassword();
                    frm.SetProvenienza(ClsStrutture.enumProvenienzaFormRichiestaPassword.ApriLottoFirmato);
                    frm.ShowDialog();

                    procedi = frm.GetProcedi();
                    frm.Dispose();

                    if (procedi == false)
                    {
                        return;
                    }
                }

                // A false result shows errore and leaves the grid as it is.
                if (!lotto.ApriLotto(out errore))
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, errore, ClsStrutture.enumTipoErrore.MessaggioErrore);
                    return;
                }
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioInfoSalvataggio, ClsStrutture.enumTipoErrore.MessaggioInfo);
                // Reloaded only on success, so the grid shows the lot's new state.
                ReloadGrid();

            }
            catch (Exception ex)
            {
                // Reports the exception text from any of the steps above; the cursor is restored
                // in finally.
                ClsGestioneMessaggi.GeneraErrore(NomeMetodo, chiamante, ex.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }

            finally
            {
                lotto = null;
                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Opens the document viewer for the single checked lot.
        /// </summary>
        private void btnViewDoc_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnViewDoc_Click";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            int righeSelezionate = 0;

            ClsASLottiTestata lotto = null;

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

            try
            {
                grdLottiGestione.EndEdit();

                foreach (GridViewRowInfo riga in grdLottiGestione.Rows)
                {
                    if ((riga.Cells["Seleziona"].Value != null) && (riga.Cells["Seleziona"].Value != DBNull.Value) && Convert.ToBoolean(riga.Cells["Seleziona"].Value))
                    {
                        lotto = (ClsASLottiTestata)riga.DataBoundItem;
                        righeSelezionate += 1;
                        if (righeSelezionate > 1)
                        {
                            break;
                        }
                    }
                }

                if (righeSelezionate == default)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectRowLottoError);
                    return;
                }

                if (righeSelezionate > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectOnlyOneRowLottoError);
                    return;
                }

                if (lotto == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectRowLottoError, ClsStrutture.enumTipoErrore.MessaggioInfo);
                    return;
                }
                if (lotto.Codice == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioErroreCodiceLotto, ClsStrutture.enumTipoErrore.MessaggioInfo);
                    return;
                }

                // The viewer is shown non-modally as a child of this form's MDI parent, so it is
                // not disposed here and stays open after the handler returns.
                frm_Visualizzatore objPopup = new frm_Visualizzatore(ClsStrutture.FormChiamante.viewlotto, lotto);
                objPopup.MdiParent = MdiParent;
                objPopup.WindowState = FormWindowState.Normal;
                objPopup.Show();
                
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(NomeMetodo, chiamante, ex.Message, ClsStrutture.enumTipoErrore.MessaggioErrore);
            }

            finally
            {
                lotto = null;
                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }

        /// <summary>
        /// Runs the same signed-lot copy that the reopen handler offers for lots in state F.
        /// </summary>
        private void btPreparaMasterizzazione_Click(object sender, EventArgs e)
        {
            CopiaLottiFirmati();
        }
        /// <summary>
        /// Sends all checked lots to DocEasy after one confirmation, then shows any messages
        /// collected during the send in a single error box.
        /// </summary>
        private void ElaboraLottiSelezionati()
        {
            NomeMetodo = "ElaboraLottiSelezionati()";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            int righeSelezionate = 0;

            // The message mode is set and the list emptied before the checks, so the messages
            // raised below go out under this mode.
            GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ValidazioneFormaleFiscale;
            GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

            grdLottiGestione.EndEdit();

            // Unlike the single-lot handlers, this loop counts every checked row with no upper
            // limit; the count is used only for the confirmation text.
            foreach (GridViewRowInfo riga in grdLottiGestione.Rows)
            {
                if ((riga.Cells["Seleziona"].Value != null) && (riga.Cells["Seleziona"].Value != DBNull.Value) && Convert.ToBoolean(riga.Cells["Seleziona"].Value))
                {
                    righeSelezionate += 1;
                }
            }

            if (righeSelezionate == 0)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectRowLottoError, ClsStrutture.enumTipoErrore.MessaggioInfo);
                return;
            }

            // Here only an explicit No cancels, e.g. with 3 rows checked the prompt receives "3"
            // and any answer other than No starts the send.
            if (UtilityInterfaccia.clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.MessaggioChiediConfermaElaborazioneLotto, righeSelezionate.ToString()) == ClsGestioneMessaggi.DialogResultBF.No)
            {
                return;
            }

            // Switching to MessaggiUtente and emptying the list before InvioLottiDocEasy means
            // only messages raised during the send and the reload are in the list read afterwards.
            GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.MessaggiUtente;
            GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            InvioLottiDocEasy();
            ReloadGrid();
            // A null or empty list means nothing was collected, so no message box appears.
            List<ClsErrore> ListaMessaggi = GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();
            if (ListaMessaggi != null && ListaMessaggi.Count > 0)
            {
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ValidazioneFormaleFiscale;
                // The mode is switched back before showing, and each collected Descrizione becomes
                // one line of a single error message.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, chiamante, string.Join(Environment.NewLine, ListaMessaggi.Select(x => x.Descrizione.ToString()).ToArray()), ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
        }


        /// <summary>
        /// Permette di inviare il lotto a docEasy
        /// </summary>
        private void btnInviaDocumentiDocEasy_Click(object sender, EventArgs e)
        {
            ElaboraLottiSelezionati();
        }

        /// <summary>
        /// Opens the split dialog for the single checked lot when the lot is closed, has no DocEasy
        /// state yet and is not locked.
        /// </summary>
        private void btnSpezzaLotto_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnSpezzaLotto_Click";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            int righeSelezionate = 0;

            ClsASLottiTestata lotto = null;

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

            try
            {
                grdLottiGestione.EndEdit();

                foreach (GridViewRowInfo riga in grdLottiGestione.Rows)
                {
                    if ((riga.Cells["Seleziona"].Value != null) && (riga.Cells["Seleziona"].Value != DBNull.Value) && Convert.ToBoolean(riga.Cells["Seleziona"].Value))
                    {
                        lotto = (ClsASLottiTestata)riga.DataBoundItem;
                        righeSelezionate += 1;
                        if (righeSelezionate > 1)
                        {
                            break;
                        }
                    }
                }

                if (righeSelezionate == default)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectRowLottoError);
                    return;
                }

                if (righeSelezionate > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectOnlyOneRowLottoError);
                    return;
                }

                //
                // controllo codice lotto
                //
                if (lotto.Codice == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MessaggioErroreCodiceLotto);
                    return;
                }
                //
                // controllo stato lotto
                //
                if (lotto.Stato != "C")
                {
                    // Only lots in state C can be split; any other state gets the not-splittable
                    // message.
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MessaggioErroreInformalePdfNonSpezzabile);
                    return;
                }

                //
                // controllo stato lotto
                //
                if (!String.IsNullOrEmpty(lotto.StatoDocEasy))
                {
                    // A lot with any DocEasy state, even one that is not INVIATO, is also refused
                    // with the same message.
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MessaggioErroreInformalePdfNonSpezzabile);
                    return;
                }

                //
                // controllo se il lotto è bloccato
                //
                if (lotto.Stato == "C")
                {
                    // Lots not in state C have already returned above, so here only PDA_Stato
                    // decides the lock check.
                    if (lotto.PDA_Stato == Enum.GetName(typeof(GestoreFramework.StatoPacchettoVersato), Convert.ToInt32(GestoreFramework.StatoPacchettoVersato.PacchettoInlavorazione)))
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MessaggioErroreLottoBloccato, default(ClsStrutture.enumTipoErrore), lotto.CodDescrittivo);
                        return;
                    }
                }

                // Codice.Value has a value because a null Codice returned earlier; the split
                // dialog is modal and disposed once it closes.
                frm_SpezzaLotto objFormVisualizzazioneFile = new frm_SpezzaLotto(lotto.Codice.Value, lotto.CodDescrittivo);
                objFormVisualizzazioneFile.ShowDialog();
                objFormVisualizzazioneFile.Dispose();

                // Reloads whatever the user did in the dialog, cancellation included.
                ReloadGrid();
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(NomeMetodo, chiamante, ex.Message, ClsStrutture.enumTipoErrore.MessaggioErrore);
            }
            finally
            {
                lotto = null;
                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }
        /// <summary>
        /// LoadFiltri runs first so the reload uses the restored filter values.
        /// </summary>
        private void btnResetFiltri_Click(object sender, EventArgs e)
        {
            LoadFiltri();
            ReloadGrid();
        }

        private void btnFiltra_Click(object sender, EventArgs e)
        {
            ReloadGrid();
        }

        private void btnPdA_Click(object sender, EventArgs e)
        {
            ElaboraLottiSelezionatiPdV();
        }

        private void btnPdD_Click(object sender, EventArgs e)
        {
            // Shown non-modally as an MDI child of this form's ParentForm, independent of the grid
            // selection.
            frmPacchettoDistribuzione objForm = new frmPacchettoDistribuzione();
            objForm.MdiParent = this.ParentForm;
            objForm.Show();
        }

        /// <summary>
        /// Shows the receipt documents of the single checked lot in a modal viewer, or a message
        /// when it has none.
        /// </summary>
        private void btnVisualizzaRicevute_Click(object sender, EventArgs e)
        {
            NomeMetodo = "btnVisualizzaRicevute_Click";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            int righeSelezionate = 0;

            ClsASLottiTestata lotto = null;

            System.Windows.Forms.Cursor.Current = Cursors.WaitCursor;

            try
            {
                grdLottiGestione.EndEdit();

                foreach (GridViewRowInfo riga in grdLottiGestione.Rows)
                {
                    if ((riga.Cells["Seleziona"].Value != null) && (riga.Cells["Seleziona"].Value != DBNull.Value) && Convert.ToBoolean(riga.Cells["Seleziona"].Value))
                    {
                        lotto = (ClsASLottiTestata)riga.DataBoundItem;
                        righeSelezionate += 1;
                        if (righeSelezionate > 1)
                        {
                            break;
                        }
                    }
                }
                if (righeSelezionate == default)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectRowLottoError);
                    return;
                }
                if (righeSelezionate > 1)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessageIsertSelectOnlyOneRowLottoError);
                    return;
                }
                //
                // controllo codice lotto
                //
                if (lotto.Codice == null)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.MessaggioErroreCodiceLotto, ClsStrutture.enumTipoErrore.MessaggioInfo);
                    return;
                }

                // Keys are int identifiers, each mapped to a list of int identifiers, all fetched
                // by lot code.
                System.Collections.Generic.Dictionary<int, List<int>> DictListaOidDocumenti = ClsAS_RicevutePacchetti.GetAllDocByCodicelotto(lotto.Codice.Value);

                // An empty dictionary means no document is linked to a receipt of this lot, and
                // the viewer is not opened.
                if (DictListaOidDocumenti.Count > 0)
                {
                    frm_Visualizzatore frmObj = new frm_Visualizzatore(DictListaOidDocumenti, true);
                    frmObj.WindowState = FormWindowState.Normal;
                    frmObj.ShowDialog();
                    frmObj.Dispose();
                }
                else
                {
                    // The message text is looked up first and then raised with no sender and no
                    // caller label.
                    string mess = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MessageForNessunDocPresenteInRicevutaError);
                    ClsGestioneMessaggi.GeneraErrore(null, "", mess, ClsStrutture.enumTipoErrore.MessaggioErrore);
                }
            }
            catch (Exception ex)
            {
                // Exceptions here are reported under the binding error code, with the full
                // exception text as its argument.
                ClsGestioneMessaggi.GeneraErrore(NomeMetodo, chiamante, clsErrori.enumTipoErrore.MessageErroreInBindingSottoliveliINmaschere, ClsStrutture.enumTipoErrore.MessaggioErrore, ex.ToString());
            }

            finally
            {
                lotto = null;
                System.Windows.Forms.Cursor.Current = Cursors.Default;
            }
        }

        #endregion

        #region METODI

        /// <summary>
        /// Salvataggio dati riga corrispondenti al lotto.
        /// </summary>
        /// <param name="row">riga della griglia da salvare</param>
        /// <param name="errore">descrizione dell'eventuale errore</param>
        private Boolean SalvaRiga(GridViewRowInfo row, out string errore)
        {
            // errore is set first so every return path leaves it defined; an empty value tells
            // callers not to show an error.
            errore = string.Empty;
            NomeMetodo = "SalvaRiga";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                // A null row counts as success, so the calling loops simply move on.
                if (row == null && true)
                {
                    return true;
                }

                // The new instance is replaced on the next statement by the row's bound lot; it
                // only fills the variable in between.
                ClsASLottiTestata objLottoTestata = new ClsASLottiTestata(this);

                grdLottiGestione.EndEdit();
                // DataBoundItem is the lot instance bound to the row, so edits committed by
                // EndEdit are already in it.
                objLottoTestata = (ClsASLottiTestata)row.DataBoundItem;

                if (objLottoTestata != null)
                {
                    objLottoTestata.senderPerGestore = this;
                }
                else
                {
                    // A row with no bound lot falls back to a full Salva of every grid row, and
                    // that result is returned.
                    return Salva();
                }

                // A lot that fails Valida returns false with errore still empty, so callers show
                // no save error for it.
                if ((objLottoTestata.Valida()) == true)
                {
                    // If DataUltimaModifica on the row differs from the date read now for the same
                    // CodDescrittivo, the lot has changed since the grid was loaded and the save
                    // stops until the user reloads.
                    if ((Convert.ToDateTime(objLottoTestata.DataUltimaModifica)) != objLottoTestata.GetDataUltimaModifica(objLottoTestata.CodDescrittivo))
                    {
                        errore += String.Format("Attenzione! Prima di procedere con il salvataggio del lotto '{0}', occorre rileggere i dati della maschera. Sono stati associati alcuni documenti al lotto", objLottoTestata.CodDescrittivo);
                        return false;
                    }
                    if (objLottoTestata.Codice != null)
                    {
                        // A lot with a Codice already exists and is updated; an Update result of
                        // -1 is the failure value.
                        return !(objLottoTestata.Update() == -1);
                    }
                    // A lot without Codice is inserted; an Insert result of -1 is the failure
                    // value.
                    bool rtn = !(objLottoTestata.Insert() == -1);
                    // se aggiunto un elemento aggiungi l'id alla ricerca
                    // solo se il filtro è presente
                    if (rtn && !string.IsNullOrEmpty(FiltroCodLotti) && !string.IsNullOrEmpty(FiltroCodLotti.Trim()))
                    {
                        // When a non-blank code filter is active, the Codice read after Insert is
                        // appended to it, e.g. "12,15" with new code 40 becomes "12,15,40", so the
                        // new lot still passes the filter on the next reload.
                        FiltroCodLotti += "," + objLottoTestata.Codice;
                    }

                    return rtn;
                }
                else
                {
                    return false;
                }
            }

            catch (Exception objException)
            {
                // The full exception text becomes errore, so callers show it as a save error.
                errore = objException.ToString();
                return false;
            }
        }

        /// <summary>
        /// Salvataggio dati righe corrispondenti al lotto.
        /// </summary>
        private Boolean Salva()
        {
            // Saves every grid row in order, stopping at the first that fails; the total-save
            // message appears only after all rows succeed.
            NomeMetodo = "Salva";
            string chiamante = UtilityInterfaccia.TelerikBase.GetChiamante(NomeClasse, NomeMetodo);

            try
            {
                grdLottiGestione.EndEdit();
                // Commits the pending edit and leaves the edited row before the rows are read, as
                // in btnSalvaRiga_Click.
                ClsWinFormGriglie.MoveCursorToNextRow(grdLottiGestione);

                string errore = string.Empty;
                // An empty grid skips the loop and still reports a complete save with true.
                foreach (GridViewRowInfo row in grdLottiGestione.MasterView.Rows)
                {
                    if (!SalvaRiga(row, out errore))
                    {
                        if (!string.IsNullOrEmpty(errore))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioErroreSalvataggio, ClsStrutture.enumTipoErrore.MessaggioErrore, errore);
                        }
                        // Rows after the failing one are not attempted, and rows already saved
                        // stay saved.
                        return false;
                    }
                }

                // Shown once for the whole grid rather than once per row.
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, clsErrori.enumTipoErrore.MessaggioInfoSalvataggioTotale, ClsStrutture.enumTipoErrore.MessaggioInfo);
                return true;
            }
            catch (Exception objException)
            {
                ClsGestioneMessaggi.GeneraErrore(this, chiamante, objException.ToString(), ClsStrutture.enumTipoErrore.MessaggioErrore);
                // Exceptions outside SalvaRiga, which catches its own, are shown here and count as
                // a failed save.
                return false;
            }
        }

        #endregion


    }
}
