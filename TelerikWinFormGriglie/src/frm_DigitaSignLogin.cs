/*
 * Runs a Telerik WinForms dialog that opens a session on a smart-card signing device through
 * ClsDigitalSign, then signs one file, a list of stored documents or a list of lots, depending on
 * which constructor built it. Load creates the signing object, fills the certificate owner fields
 * and the timeout list, and signs at once if a session is already open; otherwise OK logs in with
 * the PIN and picks the branch. Every branch ends in FirmaFile, which runs CheckFirma and reads
 * the shared fields pathFileDaFirmare, pathFile and bFileFirmatoPrecedentemente, so these must be
 * set before each call. Results reach the caller through public fields such as bFirmaEffettuata
 * and lDocsFirmati.
 */
using System;
using System.Data;
using System.Drawing;
using System.Windows.Forms;
using Telerik.WinControls;
using GestoreMessaggi;
using GestoreFramework;
using Utility;
using System.Collections.Generic;
using System.Linq;
using System.Security.Cryptography.X509Certificates;
using System.Security.Cryptography;
using GestoreFiles;
using UtilityInterfaccia;
using Telerik.WinControls.UI;

namespace TelerikWinFormGriglie
{
    public class frm_DigitaSignLogin : TelerikBase
    {
        /// <summary>
        /// Passed to GetChiamante with a method name so that messages raised here identify their
        /// source.
        /// </summary>
        private const string NomeClasse = "frm_DigitaSignLogin";
        /// <summary>
        /// Starts as an empty instance; the lot constructor replaces it, and FirmaListaLotti
        /// replaces it with the lot being signed before each FirmaFile call.
        /// </summary>
        private ClsASLottiTestata lotto = new ClsASLottiTestata();
        /// <summary>
        /// Set only by the two-argument lot constructor; when true, an empty PIN raises no message
        /// and FirmaListaLotti also opens, signs and closes each lot's documents before signing the
        /// lot file.
        /// </summary>
        private bool bFromSDK;
        #region Variabili

        /// <summary>
        /// When true, FirmaFile signs a copy placed under the application folder and moves the
        /// results back to the original location; nothing in this class sets it.
        /// </summary>
        public bool bImpersonator;
        public ClsDigitalSign objDigitalSign;
        /// <summary>
        /// Destination path passed to the signing call, usually the source path plus ".p7m".
        /// </summary>
        public string pathFile = "";
        /// <summary>
        /// Source path for FirmaFile; in impersonator mode FirmaFile rewrites it, leaving it
        /// pointing at the local ".p7m.tsd" name when it finishes.
        /// </summary>
        public string pathFileDaFirmare = "";
        /// <summary>
        /// Filled through the ref parameter of CheckFirma in parameter-only mode and in the SDK lot
        /// flow; FirmaFile uses its own local variable instead.
        /// </summary>
        public int idCertificatoFirmaDigitalSign = 0;
        /// <summary>
        /// Set to true only on the parameter-only path of cmdOK_Click, after the certificate checks
        /// pass.
        /// </summary>
        public bool bChekFirmaDigitalSign = false;
        public bool bApplicaMarcheTemporali = false;
        /// <summary>
        /// Outcome of the most recent FirmaFile call; FirmaFile clears it before it starts, and
        /// callers read it right after each call.
        /// </summary>
        public bool bFirmaEffettuata = false;
        /// <summary>
        /// Selects FirmaFileFirmato, which adds a signature to an existing signed file, instead of
        /// FirmaFileNonFirmato in FirmaFile.
        /// </summary>
        public bool bFileFirmatoPrecedentemente = false;
        public List<Documento> lDocsFirmare;
        /// <summary>
        /// Rebuilt by each FirmaElencoFile call, holding only the documents whose signature
        /// succeeded.
        /// </summary>
        public List<Documento> lDocsFirmati;
        /// <summary>
        /// Set by the (bool, bool) constructor; OK then only checks the certificate and returns its
        /// id and the timestamp choice, without signing.
        /// </summary>
        public bool bVisualizzaSoloParametriFirma;
        public List<structListaLottiGestore> listaLottiDaFirmare;
        #endregion

        /// <summary>
        /// Lot constructors force the timestamp box checked and disabled, so lot signatures always
        /// request timestamps; GetRecordParametri is called but its result is discarded.
        /// </summary>
        public frm_DigitaSignLogin(List<structListaLottiGestore> _listaLottiDaFirmare)
        {
            InitializeComponent();
            listaLottiDaFirmare = _listaLottiDaFirmare;
            ClsRALVENIAParametri.GetRecordParametri();
            chkApplicaMarcheTemporali.Checked = true;
            chkApplicaMarcheTemporali.Enabled = false;
        }

        /// <summary>
        /// Same as the previous constructor, but it also records that the call comes from the SDK
        /// path, which changes PIN handling and lot preparation.
        /// </summary>
        public frm_DigitaSignLogin(List<structListaLottiGestore> _listaLottiDaFirmare, bool _bFromSDK)
        {
            InitializeComponent();
            listaLottiDaFirmare = _listaLottiDaFirmare;
            ClsRALVENIAParametri.GetRecordParametri();
            chkApplicaMarcheTemporali.Checked = true;
            chkApplicaMarcheTemporali.Enabled = false;
            bFromSDK = _bFromSDK;
        }

        /// <summary>
        /// Single-file mode for a given lot: OK reaches FirmaFile because both lists stay null.
        /// </summary>
        public frm_DigitaSignLogin(ClsASLottiTestata _lotto, string _pathFileDaFirmare, string _pathFile, Boolean _bFileFirmatoPrecedentemente)
        {
            InitializeComponent();
            lotto = _lotto;
            pathFileDaFirmare = _pathFileDaFirmare;
            pathFile = _pathFile;
            bFileFirmatoPrecedentemente = _bFileFirmatoPrecedentemente;
            ClsRALVENIAParametri.GetRecordParametri();
            chkApplicaMarcheTemporali.Checked = true;
            chkApplicaMarcheTemporali.Enabled = false;
        }

        /// <summary>
        /// Single-file mode without a lot: the timestamp box starts unchecked, and the user can
        /// tick it only when _applicaMarcaTemporale is true.
        /// </summary>
        public frm_DigitaSignLogin(string _pathFileDaFirmare, string _pathFile, Boolean _bFileFirmatoPrecedentemente, bool _applicaMarcaTemporale)
        {
            InitializeComponent();
            pathFileDaFirmare = _pathFileDaFirmare;
            pathFile = _pathFile;
            bFileFirmatoPrecedentemente = _bFileFirmatoPrecedentemente;

            chkApplicaMarcheTemporali.Checked = false;
            chkApplicaMarcheTemporali.Enabled = _applicaMarcaTemporale;
        }

        public frm_DigitaSignLogin(List<Documento> _lDocsFirmare, bool _applicaMarcaTemporale)
        {
            InitForm(_lDocsFirmare, _applicaMarcaTemporale, false);
        }
        public frm_DigitaSignLogin(List<Documento> _lDocsFirmare, bool _applicaMarcaTemporale, bool bchiediContinuaSeErrore)
        {
            InitForm(_lDocsFirmare, _applicaMarcaTemporale, bchiediContinuaSeErrore);
        }

        /// <summary>
        /// Shared by both document-list constructors; with bchiediContinuaSeErrore the log option
        /// and the re-sign option become visible, and the re-sign option being visible means
        /// already-signed files are re-signed only when it is ticked.
        /// </summary>
        private void InitForm(List<Documento> _lDocsFirmare, bool _applicaMarcaTemporale, bool bchiediContinuaSeErrore)
        {
            InitializeComponent();
            lDocsFirmare = _lDocsFirmare;
            chkApplicaMarcheTemporali.Checked = false;
            chkApplicaMarcheTemporali.Enabled = _applicaMarcaTemporale;

            if (bchiediContinuaSeErrore)
            {
                chkContinuainpresenzaErrori.Visible = true;
                chFileFirmatiRifirma.Visible = true;
            }
        }

        /// <summary>
        /// Parameter-only mode: the paths are cleared and bVisualizzaSoloParametriFirma makes OK
        /// return the certificate id and timestamp choice instead of signing.
        /// </summary>
        public frm_DigitaSignLogin(bool _applicaMarcaTemporale, bool VisualizzaApplicaMarcheTemporali)
        {
            InitializeComponent();
            pathFileDaFirmare = "";
            pathFile = "";
            bFileFirmatoPrecedentemente = false;

            chkApplicaMarcheTemporali.Checked = false;
            chkApplicaMarcheTemporali.Enabled = _applicaMarcaTemporale;

            if (!VisualizzaApplicaMarcheTemporali)
            {
                chkApplicaMarcheTemporali.Visible = false;
            }

            bVisualizzaSoloParametriFirma = true;
        }

        /// <summary>
        /// Logs into the device with the trimmed PIN and the timeout chosen in ddlTimeOut, then
        /// picks one branch: parameters only, lot list, single file (lDocsFirmare null) or document
        /// list. The lot list takes priority over the document list. A failed login leaves the form
        /// open so the user can retry.
        /// </summary>
        private void cmdOK_Click(object sender, EventArgs e)
        {
            Cursor.Current = Cursors.WaitCursor;

            string sNomeMetodo = "cmdOK_Click";
            string sMetodoNomeClasse = GetChiamante(NomeClasse, sNomeMetodo);
            try
            {
                if (string.IsNullOrEmpty(txtPIN.Text.Trim()))
                {
                    if (!bFromSDK)
                    {
                        // devi specificare il pin
                        ClsGestioneMessaggi.GeneraErrore(this, sMetodoNomeClasse, clsErrori.enumTipoErrore.Errore_0166_LOGIN_FIRMA_DIGITALE_PIN_NON_SPECIFICATO, ClsStrutture.enumTipoErrore.Avviso);
                    }
                }
                else
                {
                    // SelectedValue is the integer attached to the chosen item in Load, for
                    // example 5 for "5 minuti" and 0 for "nessun timeout".
                    if (objDigitalSign.Login(txtPIN.Text.Trim(), Convert.ToInt32(ddlTimeOut.SelectedValue)))
                    {
                        // If CheckFirma fails here, execution goes on to the branches below,
                        // because the condition only guards the early return.
                        if (bVisualizzaSoloParametriFirma && CheckFirma(ref idCertificatoFirmaDigitalSign))
                        {
                            bChekFirmaDigitalSign = true;
                            bApplicaMarcheTemporali = chkApplicaMarcheTemporali.Checked;
                            this.Close();
                            return;
                        }

                        if (listaLottiDaFirmare != null)
                        {
                            FirmaListaLotti();
                            this.Close();
                            return;
                        }

                        if (lDocsFirmare == null)
                        {
                            FirmaFile();
                        }
                        else
                        {
                            int iDocFirmati;
                            int iDocNonFirmati;
                            FirmaElencoFile(out iDocFirmati, out iDocNonFirmati);
                            // For example, three documents with one signed, one locked and one
                            // without full control give "File firmati: 1" and "File NON firmati:
                            // 2".
                            string messaggio = "File firmati: " + iDocFirmati + Environment.NewLine + "File NON firmati: " + iDocNonFirmati;
                            ClsGestioneMessaggi.GeneraErrore(this, sMetodoNomeClasse, messaggio, ClsStrutture.enumTipoErrore.Informazione);
                            // Clearing the list means that running OK again on the same form would
                            // take the single-file branch.
                            lDocsFirmare = null;
                        }
                        this.Close();
                    }
                }
            }
            catch (Exception err)
            {
                // Exceptions from the signing branches, including those thrown by FirmaElencoFile,
                // end up here as a blocking message, and the form stays open.
                ClsGestioneMessaggi.GeneraErrore(this, sMetodoNomeClasse, err.ToString(), ClsStrutture.enumTipoErrore.Bloccante);
            }
            finally
            { Cursor.Current = Cursors.Default; }
        }

        /// <summary>
        /// Signs each listed document in turn by setting the shared path fields and calling
        /// FirmaFile, counting successes and failures into the two out parameters. A document
        /// counts as not signed when it is not found, is checked out by another user, lacks
        /// Full_Control_NoConfidential permission, or FirmaFile fails. Messages raised during the
        /// loop are collected and shown or logged together at the end.
        /// </summary>
        public void FirmaElencoFile(out int iDocFirmati, out int iDocNonFirmati)
        {
            // Inizializzazioni       
            iDocFirmati = 0;
            iDocNonFirmati = 0;
            lDocsFirmati = new List<Documento>();
            // The message settings switch to confirm mode with display off and an emptied error
            // list, so the loop's errors can be read back afterwards in one piece.
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.ChiediConferma;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.VisualizzaMessaggio = false;
            ClsGestioneMessaggi.TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.ChiediConferma;

            // firma lista di file
            foreach (Documento docDaFirmare in lDocsFirmare)
            {
                ClsDocumento doc = ClsDocumento.GetDocumentoById(docDaFirmare.idCategoria, docDaFirmare.idDocumento, false);
                if (doc != null)
                {
                    if (doc.IsLockFileEstratto)
                    {
                        ClsGestioneMessaggi.GeneraErrore(this, "FirmaElencoFile", string.Format("Il documento '{0}' non può essere firmato perché estratto da utente '{1}'", doc.getNomeFile(), doc.UtenteFileEstratto), ClsStrutture.enumTipoErrore.Bloccante);
                        iDocNonFirmati++; // non firmato perché non si hanno i diritti
                    }
                    else if (doc.PermessoDoc == ClsStrutture.enumPermessi.Full_Control_NoConfidential)
                    {
                        // An already-signed document is signed in place at its signed path; an
                        // unsigned one is downloaded first and signed into download path + ".p7m".
                        bFileFirmatoPrecedentemente = doc.IsFirmato;
                        if (bFileFirmatoPrecedentemente)
                        {
                            pathFileDaFirmare = doc.PathCompletoFileFirmato; // da ora in poi prendo il file firmato 
                            pathFile = doc.PathCompletoFileFirmato;
                        }
                        else
                        {
                            doc.DowloadFile();
                            pathFileDaFirmare = doc.PathCompletoFileDowload;
                            // For example, a download path of C:\tmp\a.pdf gives a destination of
                            // C:\tmp\a.pdf.p7m.
                            pathFile = doc.PathCompletoFileDowload + ".p7m";
                        }

                        FirmaFile();
                        if (bFirmaEffettuata)
                        {
                            string pathFirmato = "";
                            // For a newly signed file, the plain download is deleted and the
                            // signed output is looked up as ".p7m", then ".p7m.tsd", then
                            // ".p7m.p7x"; if none exists, the record is still marked signed but
                            // not updated with a path.
                            if (!bFileFirmatoPrecedentemente) // il non firmato viene sostituito
                            {
                                string nomefile = ClsGestoreFiles.GetNomeFilesFromPath(doc.PathCompletoFileDowload) + ".p7m";
                                ClsGestoreFiles.CancellaFile(doc.PathCompletoFileDowload);
                                doc.IsFirmato = true;
                                pathFirmato = doc.PathCompletoFileDowload + ".p7m";
                                if (!ClsGestoreFiles.EsistenzaFile(pathFirmato))//se non esiste in estensione p7m
                                {
                                    pathFirmato = doc.PathCompletoFileDowload + ".p7m.tsd";         //allora cerchiamo in estensione .tsd
                                    if (!ClsGestoreFiles.EsistenzaFile(pathFirmato))
                                    {
                                        pathFirmato = doc.PathCompletoFileDowload + ".p7m.p7x";     //o infine .p7x
                                        if (!ClsGestoreFiles.EsistenzaFile(pathFirmato))
                                            pathFirmato = "";
                                    }

                                }

                                // The record is updated before the local signed file is deleted,
                                // so the file still exists when AggiornaFirmato receives its path.
                                if (pathFirmato != string.Empty)
                                {
                                    doc.AggiornaFirmato(pathFirmato);// aggiorno il path del path completo in base2 del file firmato, ma nn fa l'upload
                                }
                                if (pathFirmato != string.Empty)
                                {
                                    ClsGestoreFiles.CancellaFile(pathFirmato);
                                }
                            }

                            iDocFirmati++;
                            // IdCategoria and IdDocumento are read with .Value, so a null id
                            // throws here, and from cmdOK_Click the exception reaches its catch
                            // block.
                            lDocsFirmati.Add(new Documento(doc.IdCategoria.Value, doc.IdDocumento.Value));
                        }
                        else
                        {
                            iDocNonFirmati++;
                        }
                    }
                    else
                    {
                        iDocNonFirmati++;// non firmato perché non si hanno i diritti
                    }
                }
                else
                {
                    iDocNonFirmati++;
                }
            }

            // Restores the normal pop-up message mode before the collected errors are reported.
            ClsGestioneMessaggi.VisualizzaMessaggio = true;
            List<ClsErrore> ListaError = ClsGestioneMessaggi.GetListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.VisualizzaSemprePop;
            ClsGestioneMessaggi.TipoMessaggioAttuale = ClsStrutture.enumMessaggeType.VisualizzaSemprePop;
            if (ListaError != null && ListaError.Count > 0)
            {
                ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.VisualizzaSemprePop;
                // With the log option unticked, all collected descriptions are joined into one
                // blocking message; with it ticked, they are written to FirmaFileLog.txt in the
                // application's Log folder and the file is shown in frm_VisualizzaFile.
                if (!chkContinuainpresenzaErrori.Checked)
                {
                    ClsGestioneMessaggi.GeneraErrore(this, "", String.Join(Environment.NewLine, ListaError.Select(x => x.Descrizione.ToString()).ToArray()), ClsStrutture.enumTipoErrore.Bloccante);
                }
                else
                {
                    string path = ClsGestoreFiles.QualifyPath(ClsFramework.PATH_APPLICAZIONE) + ClsGestoreFiles.QualifyPath("Log") + "FirmaFileLog.txt";
                    ClsGestoreFiles.LogFilePath = path;
                    ClsGestoreFiles.CustomLog("Log firma file" + Environment.NewLine, true);
                    foreach (ClsErrore item in ListaError)
                    {
                        ClsGestoreFiles.CustomLog(item.Descrizione + Environment.NewLine, false);
                    }
                    TelerikWinFormGriglie.frm_VisualizzaFile li = new frm_VisualizzaFile(path);
                    li.ShowDialog();
                    li.Dispose();
                }
            }
        }

        /// <summary>
        /// Clears the outcome flag so that a caller reading bFirmaEffettuata after a cancel sees
        /// false.
        /// </summary>
        private void cmdAnnulla_Click(object sender, EventArgs e)
        {
            bFirmaEffettuata = false;
            this.Close();
        }

        /// <summary>
        /// For each lot code, this loads the lot and, in SDK mode, first signs its unsigned
        /// attachments and closes it. It then prepares the lot file, signs it into the prepared
        /// path + ".p7m" through FirmaFile, and marks the lot signed. A failure in one lot raises a
        /// message and the loop moves on to the next lot.
        /// </summary>
        public void FirmaListaLotti()
        {
            string numeroProtocollo = "";
            Application.UseWaitCursor = true;
            foreach (structListaLottiGestore recLotto in listaLottiDaFirmare)
            {
                // This local lotto hides the field of the same name; the field is assigned only
                // once preparation succeeds.
                ClsASLottiTestata lotto = ClsASLottiTestata.GetByPk(recLotto.codLotto);
                if (lotto != null)
                {
                    ClsGestoreFiles.CustomLog("LOTTO COD: " + lotto.Codice + " DESCRIZIONE: " + lotto.CodDescrittivo + Environment.NewLine, false);

                    string pathCompletoLotto = "";
                    string nomeFile = "";
                    string sMsgErrore = "";
                    bool PreparaFirmaOk = true;
                    if (bFromSDK)
                    {
                        ClsASLottiCorpo_Collection collallegatiLotto = ClsASLottiCorpo.GetByLotto(recLotto.codLotto);
                        List<Documento> lDocsFirmare = new List<Documento>();
                        foreach (ClsASLottiCorpo corpoLotto in collallegatiLotto)
                        {
                            ClsDocumento doc = ClsDocumento.GetDocumentoById(corpoLotto.CodCategoria.Value, corpoLotto.CodCampo.Value, false);
                            // Only attachments not yet signed are collected; if there are none,
                            // the lot is not opened or closed, and PreparaFirmaOk stays true.
                            if (!doc.IsFirmato)
                            {
                                Documento documento = new Documento();
                                documento.idCategoria = doc.IdCategoria.Value;
                                documento.idDocumento = doc.IdDocumento.Value;

                                lDocsFirmare.Add(documento);
                            }
                        }

                        if (lDocsFirmare.Count > 0)
                        {
                            // apri lotto
                            string ErrMess = "";
                            if (!lotto.ApriLotto(out ErrMess))
                            {
                                ClsGestioneMessaggi.GeneraErrore(this, "", "Non è stato possibile aprire il lotto. Err: " + ErrMess + Environment.NewLine, ClsStrutture.enumTipoErrore.Bloccante);
                                PreparaFirmaOk = false;
                            }

                            if (PreparaFirmaOk)
                            {
                                ClsSecurity sec = new ClsSecurity(null);
                                // firma file firmabili del lotto
                                if (sec.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.FirmaLetteUffConMarcheTemporali) && CheckFirma(ref idCertificatoFirmaDigitalSign))
                                    if (!ClsASLottiTestata.FirmaFileLotto(lDocsFirmare, idCertificatoFirmaDigitalSign, objDigitalSign, ref ErrMess))
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, "", "Non è stato possibile firmare i documenti nel lotto. Err: " + ErrMess + Environment.NewLine, ClsStrutture.enumTipoErrore.Bloccante);
                                        PreparaFirmaOk = false;
                                    }

                                // Closing runs only for lots whose Stato is not "C"; ChiudiLotto
                                // overwrites the local document list through its out parameter.
                                if (lotto.Stato != "C")   // non chiuso
                                    if (!lotto.ChiudiLotto(out lDocsFirmare, ref numeroProtocollo, out ErrMess))
                                    {
                                        ClsGestioneMessaggi.GeneraErrore(this, "", "Non è stato possibile chiudere il lotto. Err:  " + ErrMess + Environment.NewLine, ClsStrutture.enumTipoErrore.Bloccante);
                                        PreparaFirmaOk = false;
                                    }
                            }
                        }
                    }

                    if (PreparaFirmaOk)
                    {
                        // prepara lotto
                        if (!lotto.PreparaFirmaLotto(out pathCompletoLotto, out nomeFile, out sMsgErrore))
                        {
                            ClsGestioneMessaggi.GeneraErrore(this, "", sMsgErrore, ClsStrutture.enumTipoErrore.Bloccante);
                        }
                        else
                        {
                            // These assignments set the shared state FirmaFile reads: a new,
                            // unsigned source at the prepared lot path and a ".p7m" destination
                            // beside it.
                            bFirmaEffettuata = false;
                            this.lotto = lotto;
                            pathFileDaFirmare = pathCompletoLotto;
                            pathFile = pathCompletoLotto + ".p7m";
                            bFileFirmatoPrecedentemente = false;

                            FirmaFile();

                            if (bFirmaEffettuata)
                            {
                                if (lotto.SettaLottoFirmato())
                                {
                                    Application.UseWaitCursor = false;// togliere la rotellina se no non disegna il messaggio
                                    ClsGestioneMessaggi.GeneraErrore(this, "", clsErrori.enumTipoErrore.Errore_0682_SEZ_FIRMA_LOTTO_FIRMATO_OK, ClsStrutture.enumTipoErrore.Informazione);
                                }
                            }

                        }
                    }
                }
                Application.UseWaitCursor = false;
            }
        }

        /// <summary>
        /// Reads the card certificate id into idCertificatoFirma and returns false if that fails.
        /// When ControlloValiditaCertificatoFirmaDigitale is set, it loads the certificate, rejects
        /// it if its start date is after now or its end date is before now, optionally checks the
        /// CRL, and releases the handle. Exceptions become error 0171 and a false result.
        /// </summary>
        public bool CheckFirma(ref int idCertificatoFirma)
        {
            string nomemetodo = "Login";
            string MetodoNomeClasse = GetChiamante(NomeClasse, nomemetodo);
            try
            {
                int certificatecontext = 0;
                // Passing the ref argument as out means the caller's previous value is always
                // overwritten, even when the read fails.
                if (!objDigitalSign.GetSmartCardCertificate(out idCertificatoFirma, out certificatecontext))
                {
                    return false;
                }

                ClsRALVENIAParametri parametri = ClsRALVENIAParametri.GetRecordParametri();
                if (parametri.ControlloValiditaCertificatoFirmaDigitale)
                {
                    int filehandle;
                    if (!objDigitalSign.x509LoadFromDatabase(idCertificatoFirma, out filehandle))
                        return false;

                    string ret = "";
                    // x509GetInfo returns the start date when its first argument is true and the
                    // end date when it is false; both are parsed with Convert.ToDateTime under the
                    // current culture.
                    if (!objDigitalSign.x509GetInfo(true, filehandle, out ret))
                    {
                        return false;
                    }

                    if (Convert.ToDateTime(ret) > DateTime.Now)
                    {
                        // il certificato deve ancora iniziare la sua validità
                        ClsGestioneMessaggi.GeneraErrore(this, MetodoNomeClasse, clsErrori.enumTipoErrore.Errore_0169_LOGIN_FIRMA_DIGITALE_CERTIFICATO_NO_VALIDO, ClsStrutture.enumTipoErrore.Bloccante, ret);
                        return false;
                    }

                    if (!objDigitalSign.x509GetInfo(false, filehandle, out ret))
                    {
                        return false;
                    }
                    // For example, an end date of yesterday is earlier than DateTime.Now, so error
                    // 0170 is raised with that date and the check fails.
                    if (Convert.ToDateTime(ret) < DateTime.Now)
                    {
                        // il certificato è scaduro
                        ClsGestioneMessaggi.GeneraErrore(this, MetodoNomeClasse, clsErrori.enumTipoErrore.Errore_0170_LOGIN_FIRMA_DIGITALE_CERTIFICATO_NO_VALIDO, ClsStrutture.enumTipoErrore.Bloccante, ret);
                        return false;
                    }
                    if (parametri.VerificaCRL)
                    {
                        if (!objDigitalSign.x509CRLStatus(filehandle))
                        {
                            return false;
                        }
                    }
                    if (!objDigitalSign.LiberaHandleCertificato(filehandle))
                    {
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, MetodoNomeClasse, clsErrori.enumTipoErrore.Errore_0171_LOGIN_FIRMA_DIGITALE_ERRORE_GENERICO, ClsStrutture.enumTipoErrore.Bloccante, ex.Message);
                return false;
            }
        }

        /// <summary>
        /// Signs pathFileDaFirmare into pathFile with the card certificate, setting
        /// bFirmaEffettuata to the result. An unsigned source gets a first signature; a signed
        /// source gets an extra one only when the re-sign option is ticked or hidden, otherwise it
        /// is refused with a message. In impersonator mode, the source is copied locally first and
        /// the outputs are moved back afterwards.
        /// </summary>
        public void FirmaFile()
        {
            string nomemetodo = "Login";
            string MetodoNomeClasse = GetChiamante(NomeClasse, nomemetodo);
            try
            {
                bFirmaEffettuata = false;
                // This local variable hides the field of the same name, so signing here does not
                // change the public certificate id.
                int idCertificatoFirmaDigitalSign = 0;

                if (!CheckFirma(ref idCertificatoFirmaDigitalSign))
                {
                    return;
                }

                string pathNomeFileO = "";
                string pathNomeFileD = "";
                if (bImpersonator)
                {
                    // The source is copied under PATH_APPLICAZIONE\App using the name from
                    // GetNomeFilesFromPath, and the original is deleted. pathNomeFileD keeps the
                    // original location so the results can be copied back there.
                    pathNomeFileO = ClsFramework.PATH_APPLICAZIONE + "\\App\\" + ClsGestoreFiles.GetNomeFilesFromPath(pathFileDaFirmare);
                    if (ClsGestoreFiles.EsistenzaFile(pathNomeFileO, false))
                    {
                        ClsGestoreFiles.DeleteFile(pathNomeFileO, false);
                    }
                    ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathNomeFileO, TipoImpersonator.ApplicativoSenzaImpersonator);

                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare, true))
                    {
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare, true);
                    }
                    pathNomeFileD = pathFileDaFirmare;
                    pathFileDaFirmare = pathNomeFileO;
                }

                if (!bFileFirmatoPrecedentemente)
                {
                    bFirmaEffettuata = objDigitalSign.FirmaFileNonFirmato(idCertificatoFirmaDigitalSign, pathFileDaFirmare, pathFile, chkApplicaMarcheTemporali.Checked, false);
                }
                else if (chFileFirmatiRifirma.Checked || !chFileFirmatiRifirma.Visible)
                {
                    bFirmaEffettuata = objDigitalSign.FirmaFileFirmato(idCertificatoFirmaDigitalSign, pathFileDaFirmare, pathFile, chkApplicaMarcheTemporali.Checked);
                }
                else
                {
                    ClsGestioneMessaggi.GeneraErrore(this, MetodoNomeClasse, "File precedentemente firmato", ClsStrutture.enumTipoErrore.Bloccante);
                    bFirmaEffettuata = false;
                    // Clearing pathNomeFileO skips the move-back block, leaving the local copy in
                    // place after a refused re-sign.
                    pathNomeFileO = "";
                }

                // The moves run in order: the local signed source, then source + ".p7m", then
                // source + ".p7m.tsd", each copied to the same name at the original location and
                // then deleted locally. For example, a.pdf is followed by a.pdf.p7m and
                // a.pdf.p7m.tsd.
                if (!string.IsNullOrEmpty(pathNomeFileO))
                {
                    //cancello il primitivo non impersonificato
                    if (ClsGestoreFiles.EsistenzaFile(pathNomeFileO))
                    {
                        ClsGestoreFiles.DeleteFile(pathNomeFileO);
                    }
                    //spostiamo il firmato nel path non impersonificato
                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare))
                    {
                        ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathNomeFileD, TipoImpersonator.GestoreFiles);
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare);
                    }

                    //questo serve per il firmato tenendo questo si impersonifica solo il p7m
                    pathFileDaFirmare = pathFileDaFirmare + ".p7m";
                    pathNomeFileD = pathNomeFileD + ".p7m";
                    //spostiamo il p7m nel path non impersonificato
                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare))
                    {
                        ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathNomeFileD, TipoImpersonator.GestoreFiles);
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare);
                    }
                    pathFileDaFirmare = pathFileDaFirmare + ".tsd";
                    pathNomeFileD = pathNomeFileD + ".tsd";
                    if (ClsGestoreFiles.EsistenzaFile(pathFileDaFirmare))
                    {
                        ClsGestoreFiles.CopiaFile(pathFileDaFirmare, pathNomeFileD, TipoImpersonator.GestoreFiles);
                        ClsGestoreFiles.DeleteFile(pathFileDaFirmare);
                    }
                }
            }
            catch (Exception ex)
            {
                ClsGestioneMessaggi.GeneraErrore(this, MetodoNomeClasse, clsErrori.enumTipoErrore.Errore_0171_LOGIN_FIRMA_DIGITALE_ERRORE_GENERICO, ClsStrutture.enumTipoErrore.Bloccante, ex.Message);
            }
        }

        /// <summary>
        /// Creates and initialises the signing object, ends any open session with Logoff, and fills
        /// the owner, fiscal code, nationality and organisation fields from the card. If IsLogon
        /// still reports an open session, the card group is disabled and FirmaFile runs at once
        /// without a PIN before the form closes.
        /// </summary>
        private void frm_DigitaSignLogin_Load(object sender, EventArgs e)
        {
            string nomemetodo = "Login";
            string MetodoNomeClasse = GetChiamante(NomeClasse, nomemetodo);
            bool result;
            objDigitalSign = new ClsDigitalSign(this);
            if (!objDigitalSign.InizializzaOggettoFirmaDigitale())
            {
                this.Close();
            }

            result = objDigitalSign.IstanziaOggettoFirmaDigitale();
            if (result)
            {
                if (!objDigitalSign.Logoff())
                {
                    bFirmaEffettuata = false;
                    this.Close();
                }
                bool isError = false;
                txtProprietario.Text = objDigitalSign.GetProprietario(out isError);
                if (isError)
                {
                    bFirmaEffettuata = false;
                    this.Close();
                    return;
                }
                txtCodiceFiscale.Text = objDigitalSign.GetCodiceFiscale();
                txtNazionalita.Text = objDigitalSign.GetNazionalita();
                txtOrganizzazione.Text = objDigitalSign.GetOrganizzazione();

                // Each item's value is the timeout in minutes that cmdOK_Click passes to Login;
                // the first item, with value 0, is selected by default.
                RadListDataItem timeOut = new RadListDataItem("nessun timeout", 0);
                timeOut.Selected = true;
                ddlTimeOut.Items.Add(timeOut);
                ddlTimeOut.Items.Add(new RadListDataItem("10 minuti", 10));
                ddlTimeOut.Items.Add(new RadListDataItem("5 minuti", 5));
                ddlTimeOut.Items.Add(new RadListDataItem("3 minuti", 3));
                ddlTimeOut.Items.Add(new RadListDataItem("1 minuti", 1));
                if (objDigitalSign.IsLogon())
                {
                    grbBoxCarta.Enabled = false;
                    FirmaFile();
                    this.Close();
                }
                Application.UseWaitCursor = false;
            }
            else
            {
                // dll non attaccata
                ClsGestioneMessaggi.GeneraErrore(this, MetodoNomeClasse, clsErrori.enumTipoErrore.Errore_0172_LOGIN_FIRMA_DIGITALE_LIBRERIA_FIRMA_DIGITALE_NON_TROVATA, ClsStrutture.enumTipoErrore.Bloccante);
                this.Close();
            }
        }

        /// <summary>
        /// Returns false when Load has not yet created the signing object.
        /// </summary>
        public bool IsLogon()
        {
            if (objDigitalSign == null)
            { return false; }
            return objDigitalSign.IsLogon();
        }

        /// <summary>
        /// Unlike IsLogon, this does not check for null, so it requires Load to have run first.
        /// </summary>
        public void Logoff()
        {
            objDigitalSign.Logoff();
        }

        #region Designer

        private System.ComponentModel.IContainer components = null;
        private Telerik.WinControls.UI.RadGroupBox grbBoxCarta;
        /// <summary>
        /// Filled in Load; its selected value is the Login timeout in minutes.
        /// </summary>
        private Telerik.WinControls.UI.RadDropDownList ddlTimeOut;
        /// <summary>
        /// Its Checked state is passed straight to the signing calls as the timestamp flag, and is
        /// copied to bApplicaMarcheTemporali in parameter-only mode.
        /// </summary>
        private Telerik.WinControls.UI.RadCheckBox chkApplicaMarcheTemporali;
        private Telerik.WinControls.UI.RadLabel radLabel5;
        private Telerik.WinControls.UI.RadLabel radLabel4;
        /// <summary>
        /// Masked with '*'; cmdOK_Click trims its text before the empty check and before Login.
        /// </summary>
        private Telerik.WinControls.UI.RadTextBox txtPIN;
        private Telerik.WinControls.UI.RadLabel radLabel3;
        private Telerik.WinControls.UI.RadTextBox txtOrganizzazione;
        private Telerik.WinControls.UI.RadLabel radLabel2;
        private Telerik.WinControls.UI.RadTextBox txtNazionalita;
        private Telerik.WinControls.UI.RadLabel radLabel1;
        private Telerik.WinControls.UI.RadTextBox txtCodiceFiscale;
        private Telerik.WinControls.UI.RadLabel lbl;
        private Telerik.WinControls.UI.RadTextBox txtProprietario;
        /// <summary>
        /// Hidden by default; while hidden, FirmaFile re-signs already-signed files without asking,
        /// and once InitForm shows it, re-signing needs it ticked.
        /// </summary>
        private Telerik.WinControls.UI.RadCheckBox chFileFirmatiRifirma;
        /// <summary>
        /// Hidden by default; when ticked, FirmaElencoFile writes collected errors to a log file
        /// instead of one blocking message.
        /// </summary>
        private Telerik.WinControls.UI.RadCheckBox chkContinuainpresenzaErrori;
        private Telerik.WinControls.UI.RadButton cmdOK;
        private Telerik.WinControls.UI.RadButton cmdAnnulla;

        /// <summary>
        /// Disposes the designer component container when it exists, then lets the base form
        /// dispose the rest.
        /// </summary>
        protected override void Dispose(bool disposing)
        {
            if (disposing && (components != null))
            {
                components.Dispose();
            }
            base.Dispose(disposing);
        }

        /// <summary>
        /// Builds the card data group with the read-only owner fields, the PIN box, the timeout
        /// list and the three option boxes, and wires OK, Annulla and Load to their handlers; the
        /// three option boxes start hidden or unchecked as the constructors expect.
        /// </summary>
        private void InitializeComponent()
        {
            System.ComponentModel.ComponentResourceManager resources = new System.ComponentModel.ComponentResourceManager(typeof(frm_DigitaSignLogin));
            this.grbBoxCarta = new Telerik.WinControls.UI.RadGroupBox();
            this.chFileFirmatiRifirma = new Telerik.WinControls.UI.RadCheckBox();
            this.chkContinuainpresenzaErrori = new Telerik.WinControls.UI.RadCheckBox();
            this.ddlTimeOut = new Telerik.WinControls.UI.RadDropDownList();
            this.chkApplicaMarcheTemporali = new Telerik.WinControls.UI.RadCheckBox();
            this.radLabel5 = new Telerik.WinControls.UI.RadLabel();
            this.radLabel4 = new Telerik.WinControls.UI.RadLabel();
            this.txtPIN = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel3 = new Telerik.WinControls.UI.RadLabel();
            this.txtOrganizzazione = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel2 = new Telerik.WinControls.UI.RadLabel();
            this.txtNazionalita = new Telerik.WinControls.UI.RadTextBox();
            this.radLabel1 = new Telerik.WinControls.UI.RadLabel();
            this.txtCodiceFiscale = new Telerik.WinControls.UI.RadTextBox();
            this.lbl = new Telerik.WinControls.UI.RadLabel();
            this.txtProprietario = new Telerik.WinControls.UI.RadTextBox();
            this.cmdOK = new Telerik.WinControls.UI.RadButton();
            this.cmdAnnulla = new Telerik.WinControls.UI.RadButton();
            ((System.ComponentModel.ISupportInitialize)(this.grbBoxCarta)).BeginInit();
            this.grbBoxCarta.SuspendLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chFileFirmatiRifirma)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkContinuainpresenzaErrori)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTimeOut)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkApplicaMarcheTemporali)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPIN)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOrganizzazione)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNazionalita)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceFiscale)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtProprietario)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdOK)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAnnulla)).BeginInit();
            ((System.ComponentModel.ISupportInitialize)(this)).BeginInit();
            this.SuspendLayout();
            // 
            // grbBoxCarta
            // 
            this.grbBoxCarta.AccessibleRole = System.Windows.Forms.AccessibleRole.Grouping;
            this.grbBoxCarta.Controls.Add(this.chFileFirmatiRifirma);
            this.grbBoxCarta.Controls.Add(this.chkContinuainpresenzaErrori);
            this.grbBoxCarta.Controls.Add(this.ddlTimeOut);
            this.grbBoxCarta.Controls.Add(this.chkApplicaMarcheTemporali);
            this.grbBoxCarta.Controls.Add(this.radLabel5);
            this.grbBoxCarta.Controls.Add(this.radLabel4);
            this.grbBoxCarta.Controls.Add(this.txtPIN);
            this.grbBoxCarta.Controls.Add(this.radLabel3);
            this.grbBoxCarta.Controls.Add(this.txtOrganizzazione);
            this.grbBoxCarta.Controls.Add(this.radLabel2);
            this.grbBoxCarta.Controls.Add(this.txtNazionalita);
            this.grbBoxCarta.Controls.Add(this.radLabel1);
            this.grbBoxCarta.Controls.Add(this.txtCodiceFiscale);
            this.grbBoxCarta.Controls.Add(this.lbl);
            this.grbBoxCarta.Controls.Add(this.txtProprietario);
            this.grbBoxCarta.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.grbBoxCarta.FooterImageIndex = -1;
            this.grbBoxCarta.FooterImageKey = "";
            this.grbBoxCarta.HeaderImageIndex = -1;
            this.grbBoxCarta.HeaderImageKey = "";
            this.grbBoxCarta.HeaderMargin = new System.Windows.Forms.Padding(0);
            this.grbBoxCarta.HeaderText = "Parametri firma digitale";
            this.grbBoxCarta.Location = new System.Drawing.Point(12, 12);
            this.grbBoxCarta.Name = "grbBoxCarta";
            this.grbBoxCarta.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grbBoxCarta.RootElement.Padding = new System.Windows.Forms.Padding(2, 18, 2, 2);
            this.grbBoxCarta.Size = new System.Drawing.Size(478, 241);
            this.grbBoxCarta.TabIndex = 0;
            this.grbBoxCarta.Text = "Parametri firma digitale";
            // 
            // chFileFirmatiRifirma
            // 
            this.chFileFirmatiRifirma.BackColor = System.Drawing.Color.Transparent;
            this.chFileFirmatiRifirma.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chFileFirmatiRifirma.Location = new System.Drawing.Point(129, 203);
            this.chFileFirmatiRifirma.Name = "chFileFirmatiRifirma";
            this.chFileFirmatiRifirma.Size = new System.Drawing.Size(157, 16);
            this.chFileFirmatiRifirma.TabIndex = 14;
            this.chFileFirmatiRifirma.Text = "Aggiungi firma a file firmato";
            this.chFileFirmatiRifirma.ThemeName = "ThemeBF";
            this.chFileFirmatiRifirma.Visible = false;
            // 
            // chkContinuainpresenzaErrori
            // 
            this.chkContinuainpresenzaErrori.BackColor = System.Drawing.Color.Transparent;
            this.chkContinuainpresenzaErrori.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkContinuainpresenzaErrori.Location = new System.Drawing.Point(16, 203);
            this.chkContinuainpresenzaErrori.Name = "chkContinuainpresenzaErrori";
            this.chkContinuainpresenzaErrori.Size = new System.Drawing.Size(107, 16);
            this.chkContinuainpresenzaErrori.TabIndex = 13;
            this.chkContinuainpresenzaErrori.Text = "Stampa file di log";
            this.chkContinuainpresenzaErrori.ThemeName = "ThemeBF";
            this.chkContinuainpresenzaErrori.Visible = false;
            // 
            // ddlTimeOut
            // 
            this.ddlTimeOut.DropDownAnimationEnabled = true;
            this.ddlTimeOut.Location = new System.Drawing.Point(185, 162);
            this.ddlTimeOut.Name = "ddlTimeOut";
            this.ddlTimeOut.ShowImageInEditorArea = true;
            this.ddlTimeOut.Size = new System.Drawing.Size(231, 16);
            this.ddlTimeOut.TabIndex = 12;
            this.ddlTimeOut.ThemeName = "ThemeBF";
            // 
            // chkApplicaMarcheTemporali
            // 
            this.chkApplicaMarcheTemporali.BackColor = System.Drawing.Color.Transparent;
            this.chkApplicaMarcheTemporali.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.chkApplicaMarcheTemporali.Location = new System.Drawing.Point(292, 203);
            this.chkApplicaMarcheTemporali.Name = "chkApplicaMarcheTemporali";
            this.chkApplicaMarcheTemporali.Size = new System.Drawing.Size(148, 16);
            this.chkApplicaMarcheTemporali.TabIndex = 15;
            this.chkApplicaMarcheTemporali.Text = "Applica marche temporali";
            this.chkApplicaMarcheTemporali.ThemeName = "ThemeBF";
            // 
            // radLabel5
            // 
            this.radLabel5.Location = new System.Drawing.Point(16, 162);
            this.radLabel5.Name = "radLabel5";
            this.radLabel5.Size = new System.Drawing.Size(47, 16);
            this.radLabel5.TabIndex = 11;
            this.radLabel5.Text = "Timeout";
            this.radLabel5.ThemeName = "ThemeBF";
            // 
            // radLabel4
            // 
            this.radLabel4.Font = new System.Drawing.Font("Microsoft Sans Serif", 8.249999F);
            this.radLabel4.Location = new System.Drawing.Point(16, 140);
            this.radLabel4.Name = "radLabel4";
            this.radLabel4.Size = new System.Drawing.Size(25, 16);
            this.radLabel4.TabIndex = 9;
            this.radLabel4.Text = "PIN";
            this.radLabel4.ThemeName = "ThemeBF";
            // 
            // txtPIN
            // 
            this.txtPIN.Location = new System.Drawing.Point(184, 136);
            this.txtPIN.Name = "txtPIN";
            this.txtPIN.PasswordChar = '*';
            this.txtPIN.Size = new System.Drawing.Size(115, 20);
            this.txtPIN.TabIndex = 10;
            this.txtPIN.TabStop = false;
            this.txtPIN.ThemeName = "ThemeBF";
            // 
            // radLabel3
            // 
            this.radLabel3.Location = new System.Drawing.Point(16, 114);
            this.radLabel3.Name = "radLabel3";
            this.radLabel3.Size = new System.Drawing.Size(85, 16);
            this.radLabel3.TabIndex = 7;
            this.radLabel3.Text = "Organizzazione";
            this.radLabel3.ThemeName = "ThemeBF";
            // 
            // txtOrganizzazione
            // 
            this.txtOrganizzazione.Enabled = false;
            this.txtOrganizzazione.Location = new System.Drawing.Point(184, 110);
            this.txtOrganizzazione.Name = "txtOrganizzazione";
            this.txtOrganizzazione.Size = new System.Drawing.Size(269, 20);
            this.txtOrganizzazione.TabIndex = 8;
            this.txtOrganizzazione.TabStop = false;
            this.txtOrganizzazione.ThemeName = "ThemeBF";
            // 
            // radLabel2
            // 
            this.radLabel2.Location = new System.Drawing.Point(16, 88);
            this.radLabel2.Name = "radLabel2";
            this.radLabel2.Size = new System.Drawing.Size(62, 16);
            this.radLabel2.TabIndex = 5;
            this.radLabel2.Text = "Nazionalità";
            this.radLabel2.ThemeName = "ThemeBF";
            // 
            // txtNazionalita
            // 
            this.txtNazionalita.Enabled = false;
            this.txtNazionalita.Location = new System.Drawing.Point(185, 84);
            this.txtNazionalita.Name = "txtNazionalita";
            this.txtNazionalita.Size = new System.Drawing.Size(269, 20);
            this.txtNazionalita.TabIndex = 6;
            this.txtNazionalita.TabStop = false;
            this.txtNazionalita.ThemeName = "ThemeBF";
            // 
            // radLabel1
            // 
            this.radLabel1.Location = new System.Drawing.Point(16, 62);
            this.radLabel1.Name = "radLabel1";
            this.radLabel1.Size = new System.Drawing.Size(77, 16);
            this.radLabel1.TabIndex = 3;
            this.radLabel1.Text = "Codice fiscale";
            this.radLabel1.ThemeName = "ThemeBF";
            // 
            // txtCodiceFiscale
            // 
            this.txtCodiceFiscale.Enabled = false;
            this.txtCodiceFiscale.Location = new System.Drawing.Point(184, 58);
            this.txtCodiceFiscale.Name = "txtCodiceFiscale";
            this.txtCodiceFiscale.Size = new System.Drawing.Size(269, 20);
            this.txtCodiceFiscale.TabIndex = 4;
            this.txtCodiceFiscale.TabStop = false;
            this.txtCodiceFiscale.ThemeName = "ThemeBF";
            // 
            // lbl
            // 
            this.lbl.Location = new System.Drawing.Point(16, 36);
            this.lbl.Name = "lbl";
            this.lbl.Size = new System.Drawing.Size(161, 16);
            this.lbl.TabIndex = 1;
            this.lbl.Text = "Proprietario dispositivo di firma";
            this.lbl.ThemeName = "ThemeBF";
            // 
            // txtProprietario
            // 
            this.txtProprietario.Enabled = false;
            this.txtProprietario.Location = new System.Drawing.Point(184, 32);
            this.txtProprietario.Name = "txtProprietario";
            this.txtProprietario.Size = new System.Drawing.Size(269, 20);
            this.txtProprietario.TabIndex = 2;
            this.txtProprietario.TabStop = false;
            this.txtProprietario.ThemeName = "ThemeBF";
            // 
            // cmdOK
            // 
            this.cmdOK.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.cmdOK.Location = new System.Drawing.Point(12, 289);
            this.cmdOK.Name = "cmdOK";
            this.cmdOK.Size = new System.Drawing.Size(83, 24);
            this.cmdOK.TabIndex = 16;
            this.cmdOK.Text = "OK";
            this.cmdOK.Click += new System.EventHandler(this.cmdOK_Click);
            // 
            // cmdAnnulla
            // 
            this.cmdAnnulla.Anchor = ((System.Windows.Forms.AnchorStyles)((System.Windows.Forms.AnchorStyles.Bottom | System.Windows.Forms.AnchorStyles.Left)));
            this.cmdAnnulla.Location = new System.Drawing.Point(101, 289);
            this.cmdAnnulla.Name = "cmdAnnulla";
            this.cmdAnnulla.Size = new System.Drawing.Size(83, 24);
            this.cmdAnnulla.TabIndex = 17;
            this.cmdAnnulla.Text = "Annulla";
            this.cmdAnnulla.Click += new System.EventHandler(this.cmdAnnulla_Click);
            // 
            // frm_DigitaSignLogin
            // 
            this.AutoScaleDimensions = new System.Drawing.SizeF(6F, 13F);
            this.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font;
            this.ClientSize = new System.Drawing.Size(502, 326);
            this.Controls.Add(this.cmdOK);
            this.Controls.Add(this.cmdAnnulla);
            this.Controls.Add(this.grbBoxCarta);
            this.Icon = ((System.Drawing.Icon)(resources.GetObject("$this.Icon")));
            this.MaximizeBox = false;
            this.MinimumSize = new System.Drawing.Size(510, 360);
            this.Name = "frm_DigitaSignLogin";
            this.RootElement.ApplyShapeToControl = true;
            this.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen;
            this.Text = "LOGIN FIRMA DIGITALE";
            this.ThemeName = "ThemeBF";
            this.Load += new System.EventHandler(this.frm_DigitaSignLogin_Load);
            ((System.ComponentModel.ISupportInitialize)(this.grbBoxCarta)).EndInit();
            this.grbBoxCarta.ResumeLayout(false);
            this.grbBoxCarta.PerformLayout();
            ((System.ComponentModel.ISupportInitialize)(this.chFileFirmatiRifirma)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkContinuainpresenzaErrori)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.ddlTimeOut)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.chkApplicaMarcheTemporali)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel5)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel4)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtPIN)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel3)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtOrganizzazione)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel2)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtNazionalita)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.radLabel1)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtCodiceFiscale)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.lbl)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.txtProprietario)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdOK)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this.cmdAnnulla)).EndInit();
            ((System.ComponentModel.ISupportInitialize)(this)).EndInit();
            this.ResumeLayout(false);
        }

        #endregion
    }
}
