/*
 * Loads a document into the viewer form and runs the digital-signature actions on it: signing the
 * current file, signing a batch of listed documents, and deleting a signed file. CaricaDocumento
 * first clears the previous document through ScaricaDocumento, then fetches the new record and
 * fills the attribute control and the viewer. The signature handlers share the form's docCorrente
 * field, open frm_DigitaSignLogin modally and then refresh the file details with
 * VisualizzaInfoFile. Exceptions in the handlers are caught and reported through GeneraErrore, not
 * rethrown.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Telerik.WinControls.UI;
using Vintasoft.Imaging.Pdf;
using MessaggioCustom = GestoreMessaggi.ClsGestioneMessaggi;
using ClsDocumento = GestoreFramework.ClsDocumento;
using UtilityInterfaccia;
using Utility;
using Telerik.WinControls.Data;

namespace TelerikWinFormGriglie
{
    public partial class frm_Visualizzatore : TelerikBase
    {
        /// <summary>
        /// Makes the document with this category and id the current one; index is its zero-based
        /// position in listaDocumenti and is shown one-based, so index 0 displays "1", while -1
        /// leaves the position box empty after ScaricaDocumento clears it.
        /// </summary>
        private void CaricaDocumento(int idCategoria, int IdDocumento, int index)
        {
            bool bChange = true;
            // The category combo is moved only when its selected value differs from idCategoria;
            // with 5 selected and idCategoria 5, bChange stays false and the combo is left alone.
            if (cmbCambiaCategoria.SelectedValue != null && cmbCambiaCategoria.SelectedIndex != -1 && (int)cmbCambiaCategoria.SelectedValue == idCategoria)
                bChange = false;

            if (bChange && cmbCambiaCategoria.Items.Count > 0)
            {
                try
                {
                    // bRefreshCombo is cleared only around the programmatic selection; any
                    // exception from the assignment is ignored.
                    bRefreshCombo = false;
                    cmbCambiaCategoria.SelectedValue = idCategoria;
                    bRefreshCombo = true;
                }
                catch (Exception) { }
            }
            // Layout stays suspended while the old document is cleared and the new one is loaded,
            // until ResumeLayout below.
            this.SuspendLayout();
            // Runs before docCorrente is replaced, so ScaricaDocumento still acts on the previous
            // document's downloaded file.
            ScaricaDocumento(true, idCategoria);
            docCorrente = ClsDocumento.GetDocumentoById(idCategoria, IdDocumento, true);
            // The total appears after a backslash, e.g. " \ 12" for twelve documents.
            lblTotDocumenti.Text = " \\ " + listaDocumenti.Count;
            if (index > -1)
                txtIdDocumentoCorrente.Text = (index + 1).ToString();

            if (docCorrente != null)
            {
                // The protocol number may be changed only when the document allows it and its
                // IdDocumento is 0.
                bool cambiaNumProt = docCorrente.AmmettiCambioProtocollo && docCorrente.IdDocumento == 0;
                ucAttributiDocumento.VisualizzaDati(docCorrente.ValoriCorpo, bInModifica, docCorrente.IdCategoria.Value, cambiaNumProt);
                // The file stream is loaded from PathCompletoFile before the document is handed to
                // the viewer.
                docCorrente.LoadStreamFromfile(docCorrente.PathCompletoFile, true);
                ucVisualizzatore.LoadFile(docCorrente, true);
                this.Refresh();
            }
            this.ResumeLayout();
            // Called even when no document was found, after layout has resumed.
            VisualizzaInfoFile();
        }

        private void btnFirmaDigitFileFiltrati_Click(object sender, EventArgs e)
        {
            try
            {
                List<Documento> listaFile = listaDocumenti;
                // In SDK mode, when an SDK list exists, the documents come from GetListaDocDaSDK
                // instead of listaDocumenti.
                if (SDK && listaDocumentiSDK != null)
                    listaFile = GetListaDocDaSDK();

                GestoreFramework.ClsRALVENIAParametri Parametri = new GestoreFramework.ClsRALVENIAParametri();
                Parametri.senderPerGestore = this;
                // The instance built above is replaced by the record returned here, so only that
                // record's values, such as RichiediTimestamp, reach the dialog.
                Parametri = GestoreFramework.ClsRALVENIAParametri.GetRecordParametri();
                List<Documento> listaDocDaFirmare = new List<Documento>();
                GestoreFramework.ClsFE_Consolle ConsolleGestioneFilesFirmati = new GestoreFramework.ClsFE_Consolle();
                string firmatiDiRecenteNonDigitare = "";
                foreach (Documento docxfirma in listaFile)
                {
                    // A document that already has a console record is left out of the batch and
                    // its category and id are added to the text; every other document is queued
                    // for signing.
                    GestoreFramework.ClsFE_Consolle consol = ConsolleGestioneFilesFirmati.GetByPkDocumento(docxfirma.idCategoria, docxfirma.idDocumento);
                    if (consol == null)
                        listaDocDaFirmare.Add(docxfirma);
                    else
                        firmatiDiRecenteNonDigitare += "Cod categoria: " + docxfirma.idCategoria + " id campo: " + docxfirma.idDocumento + System.Environment.NewLine;
                }
                // One error message is shown when at least one document was left out; signing of
                // the rest still goes ahead.
                if (!string.IsNullOrEmpty(firmatiDiRecenteNonDigitare))
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.ErroreFirmatiNonDigitati);

                // The dialog receives only the documents with no console record, even when that
                // list is empty.
                var frm = new frm_DigitaSignLogin(listaDocDaFirmare, Parametri.RichiediTimestamp, true);
                frm.ShowDialog();
                frm.Dispose();
                // After the dialog the current document is reloaded by its ids so the displayed
                // signature state reflects the batch.
                int id_categoria = (int)docCorrente.IdCategoria;
                int id_documento = (int)docCorrente.IdDocumento;
                docCorrente = ClsDocumento.GetDocumentoById(id_categoria, id_documento, false);
                VisualizzaInfoFile();

            }
            catch
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.ErroreFirmaFile, ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnCancellaFileFirmato_Click(object sender, EventArgs e)
        {
            try
            {
                // Deleting needs full permission and an already signed document; each failed check
                // shows its own error and returns before the confirmation.
                if (docCorrente.PermessoDoc != ClsStrutture.enumPermessi.Completo)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.PermessoDocumentoInadeguato);
                    return;
                }
                if (!docCorrente.IsFirmato)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.FileNotFound_No_Firmato);
                    return;
                }

                // msg di conferma
                if (clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.MessaggioInfo_ConfermaCancellazioneFirma, new string[0]) != GestoreMessaggi.ClsGestioneMessaggi.DialogResultBF.Yes)
                    return;

                // IsFirmato is cleared and the details refreshed only when DeleteFirmato returns
                // true.
                if (docCorrente.DeleteFirmato())
                {
                    docCorrente.IsFirmato = false;
                    VisualizzaInfoFile();
                }
            }
            catch
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.ErroreFirmaFile, ClsStrutture.enumTipoErrore.Errore);
            }
        }

        private void btnFirmaDigitalmenteFileCorrente_Click(object sender, EventArgs e)
        {
            try
            {
                if (docCorrente.PermessoDoc != ClsStrutture.enumPermessi.Completo)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.PermessoDocumentoInadeguato);
                    return;
                }

                // Parametri
                GestoreFramework.ClsRALVENIAParametri Parametri = new GestoreFramework.ClsRALVENIAParametri();
                Parametri.senderPerGestore = this;
                Parametri = GestoreFramework.ClsRALVENIAParametri.GetRecordParametri();
                // file da firmare
                string fileDaFirmare = "";
                string fileFirmato = "";
                // se è firmato lancio la firma 
                if (docCorrente.IsFirmato)
                {
                    // A signed file is both input and output, so the dialog works on it in place;
                    // otherwise the file is downloaded and the output is its path plus ".p7m",
                    // e.g. "a.pdf" becomes "a.pdf.p7m".
                    fileDaFirmare = docCorrente.PathCompletoFileFirmato;
                    fileFirmato = docCorrente.PathCompletoFileFirmato;
                }
                else
                {
                    // scarico il file da firmare
                    docCorrente.DowloadFile();
                    fileDaFirmare = docCorrente.PathCompletoFileDowload;
                    fileFirmato = docCorrente.PathCompletoFileDowload + ".p7m";
                }

                // The state before the dialog decides the replacement below, which only happens
                // for documents that were not yet signed.
                bool bEraFirmato = docCorrente.IsFirmato;
                var frm = new frm_DigitaSignLogin(fileDaFirmare, fileFirmato, docCorrente.IsFirmato, Parametri.RichiediTimestamp);
                frm.ShowDialog();
                string fileToFineFirma = "";
                // se è stato tutto ok riumpiazzo il file
                if (frm.bFirmaEffettuata && !bEraFirmato)
                {
                    // cancello il file originale
                    GestoreFiles.ClsGestoreFiles.CancellaFile(docCorrente.PathCompletoFileDowload);
                    // setto come firmato True
                    docCorrente.IsFirmato = true;

                    // se firmo il file sarà .p7m 

                    fileToFineFirma = docCorrente.PathCompletoFileDowload + ".p7m";
                    // The output is looked for as .p7m, then .p7m.tsd, then .p7m.p7x, and the
                    // first that exists is used; if none exists, FileNotFound is shown with the
                    // .p7m name and the method returns before VisualizzaInfoFile, with the
                    // downloaded original already deleted and IsFirmato already true.
                    if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(fileToFineFirma))
                    {
                        fileToFineFirma = docCorrente.PathCompletoFileDowload + ".p7m.tsd";
                        if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(fileToFineFirma))
                        {
                            fileToFineFirma = docCorrente.PathCompletoFileDowload + ".p7m.p7x";
                            if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(fileToFineFirma))
                            {
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.FileNotFound, ClsStrutture.enumTipoErrore.Errore,
                                      new string[] { docCorrente.PathCompletoFileDowload + ".p7m" });
                                //file non trovato
                                return;
                            }
                        }
                    }
                    // The signed file found is passed to AggiornaFirmato, then the local copy is
                    // deleted, ignoring any failure.
                    docCorrente.AggiornaFirmato(fileToFineFirma);
                    // elimino il file
                    try
                    {
                        if (fileToFineFirma != string.Empty)
                            GestoreFiles.ClsGestoreFiles.CancellaFile(fileToFineFirma);
                    }
                    catch (Exception) { }


                }
                // Runs whether or not a signature was made, including when the dialog is closed
                // without signing.
                VisualizzaInfoFile();
            }
            catch (Exception exx)
            {
                // The exception text is passed to the message as its argument.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.ErroreFirmaFile, ClsStrutture.enumTipoErrore.Errore, new string[] { exx.ToString() });
            }
        }

        /// <summary>
        /// Clears the current document from the form; its downloaded copy is deleted unless
        /// MantieniFileOriginale is set or Id_Msg_out is non-empty.
        /// </summary>
        private void ScaricaDocumento(bool bScaricaControlli, int idCategoriaNew)
        {
            if (docCorrente != null)
            {
                if (!docCorrente.MantieniFileOriginale && string.IsNullOrEmpty(this.Id_Msg_out))
                    docCorrente.DeleteDowloadFile();
            }
            if (bScaricaControlli)
                ucAttributiDocumento.RemoveAllControls(idCategoriaNew);
            txtRicerca.Text = "";
            ucVisualizzatore.ResetFile();
            lblTotDocumenti.Text = string.Empty;
            txtIdDocumentoCorrente.Text = string.Empty;
        }

        /// <summary>
        /// Parameterless overload that delegates with true.
        /// </summary>
        void AbilitazionePulsanti()
        {
            AbilitazionePulsanti(true);
        }

    }
}
