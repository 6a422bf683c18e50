/*
 * Saves one document record: it validates the record's field values and the user's permissions,
 * stores the attached file, and then inserts or updates the category's dynamic-table row. A new
 * record (idDocumento 0) gets its file stored, a new progressive id, revision fields and an
 * optional protocol number before the insert. An existing record is either updated in place, or,
 * when the category has versioning on, has its current row marked as not the latest and is saved
 * again as a new revision through a recursive call on the same instance. Each step shares the
 * ValoriCorpo list, whose entries are found by field name and rewritten along the way. After the
 * row is written, the method saves the bus, updates the folders (fascicoli), sends the
 * notifications prepared earlier and deletes temporary files.
 */
using DB;
using ZalvoLia;
using System;
using System.Collections.Generic;
using System.Data;
using System.IO;
using System.Linq;
using Utility;
using GestoreMessaggi;
using System.Xml.Linq;
using System.Xml.Serialization;
using GestoreFiles;
using GestoreFramework;

#pragma warning disable 1591

namespace GestoreFramework
{
    public partial class ClsDocumento : Cls_Base, IDisposable, ICloneable
    {
        #region SalvaDocumento

        /// <summary>
        /// Returns true only when every step succeeds; otherwise strMsg carries the error text and
        /// a message is raised through GestoreMessaggi. bAssociazioneDifferita skips the permission
        /// checks, the revision-lock checks, the file path handling on update and the versioning
        /// branch. FromFE lets an FE document be saved whatever its state, and allows the
        /// certificate expiry date to be read even when digital-signature archiving is not enabled.
        /// </summary>
        private bool SalvaDocumento(bool bAssociazioneDifferita, bool FromFE, out string strMsg)
        {
            // m identifies this method as the caller and is passed to every GeneraErrore call
            // below.
            var m = GetChiamante(NomeClasse, "SalvaDocumento");
            bool retSalvaDoc = false;
            strMsg = "";
            // Filled by InserimentoFileArchiviato through ref, and deleted near the end only if
            // the whole save reaches that point.
            string tmpFilesDaCancellare = "";
            // Set when Ultima Revisione is N and revision locking does not apply; it later keeps
            // an update of an old revision from creating another revision.
            bool _blocco = false;

            try
            {
                // se il record è associato a un pacchetto di un log di conservazione bloccare la modifica
                if (ClsArchiviazSostitutiva.IsRecordAssociatoASindiciPacchetti(ClsFramework.CodiceDitta, Convert.ToInt32(this.IdCategoria), Convert.ToInt32(this.IdDocumento)))
                {
                    // Records tied to a conservation package cannot be saved; the file name is
                    // added to the warning.
                    strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erRecordAssociatoAPacchetto);
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erRecordAssociatoAPacchetto, ClsStrutture.enumTipoErrore.eAvviso, this.getNomeFile());
                    return false;
                }
                // se il record è associato a un esito contenuto in un pacchetto di un log di conservazione: bloccare la modifica
                if (ClsArchiviazSostitutiva.IsRecordAssociatoASricevutePacchetti(ClsFramework.CodiceDitta, Convert.ToInt32(this.IdCategoria), Convert.ToInt32(this.IdDocumento)))
                {
                    strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erRecordAssociatoAPacchettoEsito);
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erRecordAssociatoAPacchettoEsito, ClsStrutture.enumTipoErrore.eAvviso, this.getNomeFile());
                    return false;
                }

                // Impedisce di modificare le FE se lo stato non consente la modifica 
                if (this.isFE && !FromFE && !isFE_Arc_Manuale && !(this.IsFE_Stato_Modificabile))
                {
                    // Reached only for an FE document saved outside the FE flow, not manually
                    // archived, whose current state does not allow changes.
                    strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erFEStatoNonModificabile);
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erFEStatoNonModificabile, ClsStrutture.enumTipoErrore.eAvviso);
                    return false;
                }

                // Impedisce modifiche sui documenti storici (Provenienti dal Backup delle revisioni per adr)
                if (this.isStoricizzato)
                {
                    // Historical (backup) documents are read-only; the backup code is reported in
                    // the warning.
                    strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erDocumentoStorico);
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erDocumentoStorico, ClsStrutture.enumTipoErrore.eAvviso, this.codBAkUP);
                    return false;
                }

                // Points the file manager's static sender at this class's sender, so errors raised
                // while handling files go to the same place.
                GestoreFiles.ClsGestoreFiles.senderStatico = ClsDocumento.senderStatico;
                bool hasPermessoEstesoDoc = false;
                // hasPermessoEstesoDoc is set by GetPermessoDocumento through ref. It also gates
                // the extended-permission field check further down.
                if ((!bAssociazioneDifferita) && (!ClsFramework.IsBypassControlliDocFascicoli))
                {
                    if (GetPermessoDocumento(Convert.ToInt32(IdCategoria), this, ref hasPermessoEstesoDoc) != ClsStrutture.enumPermessi.Scrittura)
                    {
                        // CONTROLLO SE LA CATEGORIA è VISIBILE PER L'UTENTE
                        if (this.idDocumento == 0)
                        {
                            // Without write permission, a new document may still be saved if the
                            // category is visible to the user for this company; that visibility
                            // counts as an extended permission.
                            DataTable dt = DB.UtenteVisibilita.GetCategoriaByUtenteDitta(ClsFramework.Login, true, idCategoria);
                            if ((dt != null) && (dt.Rows.Count > 0))
                            {
                                hasPermessoEstesoDoc = true;
                            }
                        }
                        if (!hasPermessoEstesoDoc)
                        {
                            strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erNoPermessiSuCategoria);
                            // Reached when there is neither write permission nor category
                            // visibility; the login and category name go into the warning.
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erNoPermessiSuCategoria, ClsStrutture.enumTipoErrore.eAvviso, ClsFramework.Login, ClsCategoria.TrovaNomeCategoria(this.idCategoria.Value));
                            return false;
                        }
                    }
                }

                // The checks in this block apply only to existing records, since a new record has
                // no lots, revisions or creation date yet.
                if (this.IdDocumento != 0)
                {
                    //controllo che il file non sia agganciato ad uno o più lotti non aperti
                    if (ClsArchiviazSostitutiva.IsFileCollegatoALottiNonAperti(Convert.ToInt32(this.idCategoria), Convert.ToInt32(this.idDocumento)))
                    {
                        strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erDocumentoSemilavorato);
                        // A file linked to lots that are not open is reported as a semi-finished
                        // document and raised as an error rather than a warning.
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erDocumentoSemilavorato, ClsStrutture.enumTipoErrore.eErrore);
                        return false;
                    }

                    if (!bAssociazioneDifferita)
                    {
                        // When the revision-lock parameter is on and this category manages
                        // revisions, saving a revision that is not the latest is refused.
                        // Otherwise such a save goes ahead but sets _blocco.
                        if (ClsParametri.GetRecordParametri().BloccaModificheRevisioni && gestisciRevisioni)
                        {
                            if (ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione")).Valore == "N")
                            {
                                strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erRevisioniBloccaModifiche);
                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erRevisioniBloccaModifiche, ClsStrutture.enumTipoErrore.eAvviso);
                                return false;
                            }
                        }
                        else if (ValoriCorpo.Find(z => z.CorpoCat.Nome.Equals("Ultima Revisione")).Valore == "N")
                        {
                            _blocco = true;
                        }
                    }


                    #region Recupera Data Creazione
                    // Restores DataCreazione from the full timestamp held on the object, so the
                    // update keeps the original creation time rather than whatever the field
                    // holds.
                    if (this.DataCreazioneCompleto != DateTime.MinValue)
                    {
                        ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("DataCreazione")).Valore = this.DataCreazioneCompleto.ToString();
                    }
                    #endregion
                }

                // Copies the protocol type and series into their fields before validation, so they
                // are checked and written with the rest.
                ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("Tipo Protocollo")).Valore = TipoProtocollo;
                ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("Serie Protocollo")).Valore = SerieProtocollo;

                #region Ciclo su se stesso sistemando i valori
                // Each value gets this document's sender, passes type validation, has any pipe
                // replaced, and is checked for duplicates when its field is unique.
                foreach (ValoriCorpoDocumento valore in ValoriCorpo)
                {
                    valore.senderPerGestore = this.senderPerGestore;
                    string strMessaggioErrore = String.Empty;

                    // FASE 1 - Valido il tipo dei campi inviati 
                    if (!valore.ValidaTipoDato(out strMessaggioErrore))
                    {
                        // Returns with strMsg still empty; the validation text stays in
                        // strMessaggioErrore.
                        return false;
                    }

                    // sostituzione del carattere | col carattere ! altrimenti da problemi in fase di salvataggio 
                    // (in fase di salvataggio web il carattere ! viene inserito al posto di | )
                    valore.Valore = valore.Valore.Replace("|", "!");

                    // Se univoco faccio il controllo sui duplicati 
                    if (valore.CorpoCat.Univoco)
                    {
                        // The helper returns false when another record in this category and
                        // company already holds the same value for the unique field; passing
                        // idDocumento lets it tell this record apart from the others.
                        if (!DB.EntityDinamica.chekCampoUnivocoDuplicatro(this.idCategoria.Value, this.idDocumento.Value, ClsFramework.CodiceDitta,
                            valore.CorpoCat.Nome, valore.CorpoCat.Tipo, valore.Valore))
                        {
                            strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erRecordDuplicato);
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erRecordDuplicato, ClsStrutture.enumTipoErrore.eAvviso);
                            return false;
                        }
                    }
                }
                #endregion

                #region Setto alcuni campi di sistema
                // These system fields are rewritten on every save. Ultima Revisione is set to S
                // because the row being written becomes the current revision.
                ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("DataUltimaModifica")).Valore = System.DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
                ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("OperatoreUltimaModifica")).Valore = ClsFramework.Login;
                ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("Ultima Revisione")).Valore = "S";

                // Only a new record gets the company code, and gets the current login as creator
                // when none is set.
                if (this.idDocumento == 0)
                {
                    ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("CodiceDitta")).Valore = ClsFramework.CodiceDitta;

                    if (ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("OperatoreCreatore")).Valore.Trim() == String.Empty)
                    {
                        ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("OperatoreCreatore")).Valore = ClsFramework.Login;
                    }

                    //Se il campo data Creazione non è valorizzato o è al 01/01/1900
                    //Allora lo valorizzo con la data odierna compreso di ora 
                    // ACQUISISCO I VALORI
                    string dataCreazione = ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("DataCreazione")).Valore;
                    // The field's configured default is also read, because a creation date equal
                    // to that default counts as not set.
                    string valDefault = ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("DataCreazione")).CorpoCat.ValDefault;

                    // A duplicated document keeps the creation date it was given. Otherwise an
                    // empty date, 01/01/1900 or a date equal to the default is replaced with the
                    // current time.
                    if (!IsFromDuplicazione)
                    {
                        if (string.IsNullOrEmpty(dataCreazione) || dataCreazione == "01/01/1900" || dataCreazione == valDefault)
                        {
                            // IL VALORE DELLA DATA NASCE SUCCESSIVAMENTE IN PRECEDENZA IL
                            // VALORE SEMPRE VALORIZZATO ERA DATETIME.NOW
                            ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("DataCreazione")).Valore = System.DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
                        }
                    }
                }

                // Saving a document that was checked out releases the lock by clearing the user
                // and path and resetting the date to 1 Jan 1900.
                if (this.isLockFileEstratto)
                {
                    ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("UtenteFileEstratto")).Valore = String.Empty;
                    // The date is written with the current culture's default ToString format,
                    // unlike the fixed yyyy/MM/dd HH:mm:ss used for the other timestamps.
                    ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("DataFileEstratto")).Valore = new DateTime(1900, 1, 1, 0, 0, 0, 0).ToString();
                    ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("PathFileEstratto")).Valore = String.Empty;
                }
                #endregion

                // FASE 2 - CONTROLLI CORRETTEZZA PATH 
                ValoriCorpoDocumento CorpoNomeFile = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale"));
                // A record with an empty NomeFileOriginale is refused before any path is computed
                // or any file is stored.
                if (CorpoNomeFile.Valore.Equals(String.Empty))
                {
                    strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erNomeFileNonValorizzato);
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erNomeFileNonValorizzato, ClsStrutture.enumTipoErrore.eAvviso);
                    return false;
                }

                // nomeFile drives the choice of the new relative path below.
                string nomeFile = CorpoNomeFile.Valore;

                // GESTIONE DATA SCADENZA CERTIFICATO FIRMA
                DateTime? dataScadCert = null;
                // The signature check runs only for new records; for an update IsFirmato keeps
                // whatever value it already had.
                if ((idDocumento == 0) &&
                    this.IsFileFirmato(this.PathCompletoFile, false))
                {
                    // The expiry date is read only when digital-signature archiving is allowed, or
                    // when the save comes from FE. If it cannot be read, dataScadCert stays null
                    // and the date field is left untouched.
                    this.IsFirmato = true;
                    if (ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita() |
                        FromFE)
                    {
                        string motivoScadCert = "";
                        if (!this.GetDataScadenzaCertificato(this.PathCompletoFile, false, out dataScadCert, out motivoScadCert))
                            dataScadCert = null;
                    }
                }

                // Receives the target storage path from GetNewPathRelativo.
                // SalvaFileByPathRelativo may then change it through ref.
                string newPathSalvataggio = String.Empty;

                // Dato il nome del file inviato in fase di salvataggio mi ritorna il percorso assoluto 
                // Non tiene conto del path su db 
                // la select viene eseguita dalla FileSystem perchè ci sono dei controlli sulle date dei file
                string pathRelativo = String.Empty;
                // Produces both the relative path to store in PathFile and the path where the
                // stream is saved. Whether the file is signed, and whether signed archiving is
                // allowed, both affect the result.
                if (!ClsGestoreFiles.GetNewPathRelativo(Convert.ToInt32(this.idCategoria), nomeFile,
                    IsFirmato, ClsArchiviazSostitutiva.ArchiviazioneSostitutivaFirmaDigitaleConsentita(), out pathRelativo, out newPathSalvataggio))
                {
                    strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erErroreRecuperoPathFile);
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erErroreRecuperoPathFile, ClsStrutture.enumTipoErrore.eAvviso);
                    return false;
                }

                // FASE 3 - CONTROLLO SEGNALAZIONI
                List<Notifiche> lNotifiche = new List<Notifiche>();
                // Notifications are worked out from the document before it is written, but sent
                // only at FASE 6, after the row, bus and folders have been saved.
                ClsNotifiche.chekInvioEmail(this, out lNotifiche);

                bool hasPermessoEstesoOper = false;
                // Only users whose access comes from an extended permission have their field
                // values checked against the insert rules for this category.
                if ((!bAssociazioneDifferita) && (!ClsFramework.IsBypassControlliDocFascicoli) && hasPermessoEstesoDoc)
                {
                    string usr = ClsFramework.Login;
                    int codice = this.idCategoria.Value;
                    List<DB.ClsValoriCorpoCategoria> lst = GetListValoriCorpoCategoria(this.ValoriCorpo);
                    if (!DB.EntityDinamica.ChekPermessiInsert(usr, codice, lst))
                    {
                        // Builds the list of controlled fields for the message, for example
                        // "Cliente, Anno"; it stays empty if the lookup returns null.
                        List<string> lst1 = DB.EntityDinamica.GetCampiControllatiPermessiEstesi(ClsFramework.Login, this.idCategoria.Value);
                        string campo = "";
                        if (lst1 != null)
                        { campo = string.Join(", ", lst1.ToArray()); }
                        strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erNoPermessiEstesiInserimentoCategoria);
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erNoPermessiEstesiInserimentoCategoria, ClsStrutture.enumTipoErrore.eAvviso, ClsFramework.Login, ClsCategoria.TrovaNomeCategoria(this.idCategoria.Value), campo);
                        return false;
                    }
                }

                // FASE 4 - EFFETTUO LE INSERT / UPDATE

                if (this.idDocumento == 0)
                {
                    // Marks the save as an insert, so the multifile associations at the end are
                    // stored only for new records.
                    hasPermessoEstesoOper = true;

                    #region Insert
                    // FASE 4.0 : Verifico se ho un file salvato o firmato digitalmente e provvedo all'inserimento nel Path Relativo
                    if (this.IsFirmato == true)
                    {
                        // Receives the path of the file pulled out of a p7m/tsd envelope, which is
                        // deleted once it has been stored.
                        string pdfEstratto = string.Empty;

                        // Aggiorno il flag f.d.
                        ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("FirmaDigitale")).Valore = "S";

                        // When the certificate date is known it is written as a short date, and
                        // the category's expiry tracking is told about it.
                        if ((dataScadCert != null))
                        {
                            // aggiorno campo data scad.certificato della f.d. 
                            ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("Data scadenza certificato")).Valore = ((DateTime)dataScadCert).ToShortDateString();
                            ClsAS_CheckScadenzaCertificato.ChekScadenzaValorizzata(this.idCategoria.Value, dataScadCert);
                        }

                        #region Parte per estrarre il file originale in caso di p7m

                        bool isCriptato = false;
                        int totalePagine = 0;
                        // Stores the signed stream at newPathSalvataggio, which may be changed
                        // through ref, and reports whether it was encrypted and how many pages it
                        // has.
                        if (GestoreFiles.ClsGestoreFiles.SalvaFileByPathRelativo(this.StreamFile, this.IsCategoriaCriptata, ref newPathSalvataggio, true, creaThumb,
                            ref isCriptato,
                            ref totalePagine))
                        {
                            this.IsDocumentoCriptato = isCriptato;
                            ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("Numero pagine")).Valore = totalePagine.ToString();

                            // The absolute path of the stored signed file is the input for
                            // extracting the original content.
                            string pathAssolutoSalvato = GestoreFiles.ClsGestoreFiles.GetPathAssoluto(newPathSalvataggio, true);

                            // A signed XML file is archived directly and skips the envelope
                            // extraction below.
                            if (this.IsXmlFirmato)
                            {
                                if (!InserimentoFileArchiviato(m, ref pathRelativo, ref tmpFilesDaCancellare)) { return false; }
                            }

                            string estensioneFileOriginale = string.Empty;
                            // Only .p7m and .tsd envelopes are opened; the extension of
                            // pathRelativo gives the expected type of the content inside.
                            if (GestoreFiles.ClsGestoreFiles.TrovaEstensione(newPathSalvataggio, out estensioneFileOriginale))
                                if (!this.IsXmlFirmato && (estensioneFileOriginale.Equals(".p7m")
                                    || estensioneFileOriginale.Equals(".tsd")))
                                {
                                    string estensioneOriginaleDocientifica = "";
                                    if (GestoreFiles.ClsGestoreFiles.TrovaEstensione(pathRelativo, out estensioneOriginaleDocientifica))
                                    {
                                        // provvedo all'estrazione del file originale e ne verifico i controlli sull estensione
                                        if (ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(pathAssolutoSalvato, out pdfEstratto, estensioneOriginaleDocientifica, FromFE, true))
                                        {
                                            // The extracted file is saved as the document's own
                                            // file at pathRelativo, and its page count and
                                            // encryption flag replace the ones taken from the
                                            // envelope.
                                            Stream fileBinario = GestoreFiles.ClsGestoreFiles.GetStreamDaPathAbs(pdfEstratto, false, false);

                                            // Insert per salvare i file sulla cartella corrente e scrivo il path nella tabella delle categorie 
                                            bool docCriptato = false;
                                            totalePagine = 0;

                                            // Removes the envelope extension from pathRelativo so
                                            // the extracted file is stored under the inner name:
                                            // with ".p7m", "cartella\doc.pdf.p7m" becomes
                                            // "cartella\doc.pdf" (pos = length - 4).
                                            if (Path.GetExtension(pathRelativo).Trim().ToLower() == estensioneFileOriginale.Trim().ToLower())
                                            {
                                                int pos = pathRelativo.Length - estensioneFileOriginale.Length;
                                                pathRelativo = pathRelativo.Substring(0, pos);
                                            }

                                            if (!GestoreFiles.ClsGestoreFiles.SalvaFileByPathRelativo(fileBinario, this.IsCategoriaCriptata, ref pathRelativo, false, creaThumb, ref docCriptato, ref totalePagine))
                                            {
                                                // This message is a literal string rather than one
                                                // taken from clsErrori.
                                                strMsg = "Errore in fase di salvataggio dello stream del file archivio. ";
                                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, "Errore in fase di salvataggio dello stream del file archivio. ", ClsStrutture.enumTipoErrore.eAvviso);
                                                return false;
                                            }
                                            ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("Numero pagine")).Valore = totalePagine.ToString();
                                            this.IsDocumentoCriptato = docCriptato;

                                            bool compress = false;
                                            string nomeArchiveFinale = String.Empty;
                                            // A compression failure is reported, but the save
                                            // carries on.
                                            if (!CompressioneFile(pdfEstratto, estensioneOriginaleDocientifica, out nomeArchiveFinale, out compress))
                                            {
                                                strMsg = "Compressione non riuscita";
                                                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, "Compressione non riuscita", ClsStrutture.enumTipoErrore.eAvviso);
                                            }

                                            // Both the temporary archive, when one was made, and
                                            // the extracted file are deleted once the extracted
                                            // content has been stored.
                                            if (compress)
                                                ClsGestoreFiles.DeleteFile(nomeArchiveFinale, false);
                                            GestoreFiles.ClsGestoreFiles.DeleteFile(pdfEstratto, false);

                                            // The source file at PathCompletoFile is deleted
                                            // unless the caller asked to keep it, with
                                            // impersonation when the file manager says the path
                                            // needs it.
                                            if (!this.MantieniFileOriginale)
                                            {
                                                bool useImpersonate = GestoreFiles.ClsGestoreFiles.UseImpersonate(this.PathCompletoFile);
                                                GestoreFiles.ClsGestoreFiles.DeleteFile(this.PathCompletoFile, useImpersonate);
                                            }
                                        }
                                        else
                                        {
                                            // When extraction fails, the envelope extension is put
                                            // back on pathRelativo and the signed file itself is
                                            // archived the usual way.
                                            pathRelativo = pathRelativo + estensioneFileOriginale;

                                            if (!InserimentoFileArchiviato(m, ref pathRelativo, ref tmpFilesDaCancellare)) { return false; }
                                        }
                                    }
                                }
                        }
                        #endregion
                    }
                    else
                    {
                        // An unsigned file goes straight through InserimentoFileArchiviato, which
                        // can change pathRelativo and records the temporary files to delete.
                        if (!InserimentoFileArchiviato(m, ref pathRelativo, ref tmpFilesDaCancellare)) { return false; }
                    }

                    // Leading backslashes are removed so PathFile holds a relative path, for
                    // example "\cartella\doc.pdf" becomes "cartella\doc.pdf".
                    pathRelativo = pathRelativo.TrimStart(new char[] { '\\' });
                    ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("PathFile")).Valore = pathRelativo;

                    // si ottiene un idprogressivo
                    int idProg = 0;
                    string msg = String.Empty;
                    // fase 4.0-1 ottenimento valore del campo di autoincremento
                    if (!DB.Progressivi.TrovaProgressivo(ClsStrutture.enumTipologiaProgressivo.Documenti, this.IdCategoria, out idProg, out msg))
                    {
                        strMsg = msg;
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(ClsDocumento.senderStatico, m, msg, ClsStrutture.enumTipoErrore.eAvviso);
                        return false;
                    }

                    this.IdDocumento = idProg;

                    // IdCampo holds the same id, because the dynamic-table row stores it as a
                    // field.
                    this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo")).Valore = idProg.ToString();

                    // Without revision handling a new record is its own root: revision 0 and
                    // parent equal to its own id. With revisions, a parent of empty or "0" becomes
                    // its own id, and an empty revision number becomes "0"; values set by a
                    // revision save are kept.
                    if (gestisciRevisioni == false)
                    {
                        this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore = "0";
                        this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore = idProg.ToString();
                    }
                    else
                    {
                        if ((this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore == string.Empty) || (this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore.ToString().Trim() == "0"))
                        {
                            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore = idProg.ToString();
                        }
                        if (this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore == string.Empty)
                        {
                            this.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore = "0";
                        }
                        // For a new revision coming from a downloaded file, the original file name
                        // may be replaced by NomeOrigineFile, unless the parameter to keep the
                        // original name in revisions is set.
                        if (pathCompletoFileDowload != string.Empty && !string.IsNullOrEmpty(NomeOrigineFile) && !ClsParametri.GetMantieniNomeFileOriginaleInRevisione())
                        {
                            this.ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = NomeOrigineFile;
                        }
                    }

                    // FASE 4.1 : Creo la Lista delle Occurrences da inserire nella tabella dinamica 
                    List<DB.ClsValoriCorpoCategoria> lCorpo = ClsDocumento.GetListValoriCorpoCategoria(ValoriCorpo);

                    // INSERIMENTO
                    int Tipografico = 0; string msgResult = String.Empty;
                    // Tipografico is the protocol number passed to the insert. If the protocol
                    // module is not licensed, a warning is raised but the insert still runs with
                    // Tipografico 0.
                    if (!String.IsNullOrEmpty(TipoProtocollo) && TipoProtocollo.Trim() != string.Empty)
                    {
                        if (!new ClsSecurity(this).IsModuloPresenteSuLic(ClsStrutture.enumModuli.Protocollo))
                        {
                            strMsg = "La categoria prevede l'uso del protocollo, ma non è possibile attivare il protocollo. Modulo non presente in licenza.";
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, "", "La categoria prevede l'uso del protocollo, ma non è possibile attivare il protocollo. Modulo non presente in licenza.", ClsStrutture.enumTipoErrore.eAvviso);
                        }
                        else
                        {
                            ValoriCorpoDocumento corpoProtocollo = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Protocollo"));
                            // If Numero Protocollo is empty or does not parse, Tipografico stays 0
                            // and a new number for the current year, type and series is requested.
                            // A field holding for example "15" parses to 15 and is then reset to
                            // 0, so no new number is requested.
                            if (!String.IsNullOrEmpty(corpoProtocollo.Valore))
                            { Int32.TryParse(corpoProtocollo.Valore, out Tipografico); }
                            if (Tipografico == 0)
                            {
                                if (!ClsProtocollo.ChekEsistenzaInsertNew(TipoProtocollo, SerieProtocollo, DateTime.Now.Year, ref Tipografico))
                                {
                                    strMsg = "Non è stato possibile inizializzare il protocollo.";
                                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, "Non è stato possibile inizializzare il protocollo.", ClsStrutture.enumTipoErrore.eAvviso);
                                    return false;
                                }
                            }
                            else
                            {
                                Tipografico = 0;
                            }
                        }
                    }

                    // Writes the new row with every field value; msgResult carries the database
                    // message when the insert fails.
                    if (!DB.EntityDinamica.InsertTabDinamicaCategorie(idProg, Convert.ToInt32(this.IdCategoria), lCorpo, Tipografico, false, ref msgResult))
                    {
                        strMsg = msgResult;
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, msgResult, ClsStrutture.enumTipoErrore.eAvviso);
                        return false;
                    }
                    // Logs the insertion event for the GDPR log using the new id.
                    ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.inInserimentoDocumento, this.IdCategoria.Value, this.idDocumento.Value);

                    #endregion
                }
                else // Update 
                {
                    //FASE 4.2 : Metto a posto il path relativo su [file system e su DB] e Creo il thumbnail  
                    if (!bAssociazioneDifferita)
                    {
                        ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(this.idCategoria), Convert.ToInt32(this.idDocumento), ClsFramework.CodiceDitta);

                        // On a plain update without revisions, the stream is reloaded from
                        // pathCompletoFileDowload. The previous stream is held in streamTMP and is
                        // disposed when the using block ends.
                        if ((!IsFirmato) && pathCompletoFileDowload != String.Empty && !IsFirmato && !gestisciRevisioni)
                        {
                            using (Stream streamTMP = streamFile)
                            {
                                LoadStreamFromfile(pathCompletoFileDowload, false);

                                // A null stream after reloading means the file could not be read
                                // from the file system, and the save stops.
                                if (this.streamFile == null)
                                {
                                    strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erAccediFileFS);
                                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erAccediFileFS, ClsStrutture.enumTipoErrore.eErrore);
                                    return false;
                                }
                                // Only a stream that differs from the previous one is treated as a
                                // changed file: it is uploaded, archived again, and PathFile and
                                // the original name are refreshed.
                                if (this.streamFile != streamTMP)
                                {
                                    UploadFileModificati();
                                    if (!InserimentoFileArchiviato(m, ref pathRelativo, ref tmpFilesDaCancellare)) { return false; }

                                    isFileModificato = true;
                                    pathRelativo = pathRelativo.TrimStart(new char[] { '\\' });
                                    ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("PathFile")).Valore = pathRelativo;

                                    if (!string.IsNullOrEmpty(NomeOrigineFile))
                                        ValoriCorpo.Find(r => r.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore = NomeOrigineFile;
                                }
                            }
                        }

                        if (IsFirmato)
                        {
                            ClsGestoreFiles.GetPathRelativo(Convert.ToInt32(this.idCategoria), Convert.ToInt32(this.idDocumento), ClsFramework.CodiceDitta);
                        }
                        else if (IsFileModificato)
                        {
                            // After a changed file has been handled, both paths are cleared.
                            pathRelativo = String.Empty;
                            newPathSalvataggio = String.Empty;
                        }
                    }

                    // Versioning applies when the category's prospect header has Versioning S, the
                    // record is not a locked old revision, and this is not a deferred association.
                    DB.TestataProspettiva chekCat = DB.TestataProspettiva.GetByPk(IdCategoria);
                    bool oldActive = true;
                    if (chekCat != null && chekCat.Versioning.Equals("S") &&
                        !_blocco && !bAssociazioneDifferita)
                    {
                        // The plain update further down is skipped, because the versioning branch
                        // writes the rows itself.
                        oldActive = false;
                        List<ValoriCorpoDocumento> list = new List<ValoriCorpoDocumento>();
                        ValoriCorpoDocumento nuovoValore = new ValoriCorpoDocumento(senderPerGestore);
                        // nuovoValore is the Ultima Revisione entry from ValoriCorpo, set to N to
                        // mark the existing row as no longer current.
                        nuovoValore = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Ultima Revisione"));
                        nuovoValore.Valore = "N";
                        list.Add(nuovoValore);
                        ValoriCorpoDocumento Ditta = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("CodiceDitta"));
                        list.Add(Ditta);
                        ValoriCorpoDocumento idCampo = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("IdCampo"));
                        idCampo.Valore = this.IdDocumento.ToString();
                        list.Add(idCampo);
                        // CodiceDitta and IdCampo are added to the list before GetFiltri and then
                        // removed, so the update writes only Ultima Revisione on the rows selected
                        // by those filters.
                        List<Utility.ClsFiltroGenerico> filtri = GetFiltri();
                        list.Remove(Ditta);
                        list.Remove(idCampo);
                        List<DB.ClsValoriCorpoCategoria> lCorpo = ClsDocumento.GetListValoriCorpoCategoria(list);
                        DB.EntityDinamica.UpdateTabDinamica(Convert.ToInt32(this.IdCategoria), lCorpo, filtri);
                        ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.inModificaDocumento, this.IdCategoria.Value, this.idDocumento.Value, ClsStrutture.enumEventoLogNote.None);

                        // The new revision's parent is the existing parent, or this record's id
                        // when the parent field is blank.
                        string isPadre = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore;
                        if (isPadre.Trim() == String.Empty)
                            isPadre = this.IdDocumento.ToString();

                        string _prevNumRev = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore;
                        int numeroRev = 0;
                        // The next revision number is the current one plus one: "2" gives 3, while
                        // an empty or non-numeric value parses to 0 and gives 1.
                        Int32.TryParse(_prevNumRev, out numeroRev);
                        numeroRev++;

                        string docfisico = ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("PathFile")).Valore;
                        string nomeDocFisc = "";
                        // nomeDocFisc is the full path of the stored file, made from the base
                        // folder of indexed files and PathFile; it is used when no downloaded file
                        // is given.
                        if(ClsGestoreFiles.TrovaCartellaBaseFileIndicizzati(out nomeDocFisc))
                        {
                            nomeDocFisc = string.Format("{0}\\{1}", nomeDocFisc, docfisico);
                        }
                        string nomeFileOrig = pathCompletoFileDowload;
                        System.IO.Stream StreamDoc = this.streamFile;



                        ClsDocumento docFis = new ClsDocumento(senderPerGestore);
                        // docFis is this same instance, so with idDocumento set to 0 the recursive
                        // SalvaDocumento takes the insert branch on this object and it ends up
                        // with the new revision's id.
                        docFis = this;
                        docFis.idDocumento = 0;
                        docFis.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Numero Revisione")).Valore = numeroRev.ToString();
                        docFis.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("Padre Revisione")).Valore = isPadre;
                        docFis.streamFile = StreamDoc;

                        if (pathCompletoFileDowload == string.Empty || pathCompletoFileDowload == null)
                        {
                            docFis.pathCompletoFileDowload = nomeDocFisc;
                        }

                        docFis.BusSalvataggio = BusSalvataggio;
                        // MantieniFileOriginale ends as true on each path, so the insert branch of
                        // the recursive call does not delete the file at PathCompletoFile.
                        docFis.MantieniFileOriginale = true;
                        //Inserimento del file se il file è diverso da quello sotto store
                        if (nomeFileOrig == nomeDocFisc || nomeFileOrig == string.Empty)
                            docFis.MantieniFileOriginale = true;
                        if (GestisciRevisioni)
                            docFis.MantieniFileOriginale = true;
                        // If saving the new revision fails, the old row's Ultima Revisione is set
                        // back to S with the same filters, and the method returns false.
                        if (!docFis.SalvaDocumento(bAssociazioneDifferita, FromFE, out strMsg))
                        {
                            nuovoValore.Valore = "S";
                            DB.EntityDinamica.UpdateTabDinamica(Convert.ToInt32(this.IdCategoria), ClsDocumento.GetListValoriCorpoCategoria(list), filtri);
                            return false;
                        }

                        // Restores the download path captured before the recursive call and
                        // disposes the stream used for the new revision.
                        pathCompletoFileDowload = nomeFileOrig;
                        if (StreamDoc != null)
                        {
                            StreamDoc.Dispose();
                            StreamDoc = null;
                        }
                    }

                    // Procedura di update della tabella dinamica ovviamente aggiorna sul database

                    if (oldActive)
                    {
                        // Plain update path: the filter values get fresh modification time and
                        // operator, and CodiceDitta and IdCampo are left out of the written
                        // columns before the update runs.
                        List<Utility.ClsFiltroGenerico> filtri = GetFiltri();
                        List<ValoriCorpoDocumento> listFiliata = GetListaFiltriValori();
                        listFiliata.Find(c => c.CorpoCat.Nome.Equals("DataUltimaModifica")).Valore = System.DateTime.Now.ToString("yyyy/MM/dd HH:mm:ss");
                        listFiliata.Find(c => c.CorpoCat.Nome.Equals("OperatoreUltimaModifica")).Valore = ClsFramework.Login;
                        ValoriCorpoDocumento Ditta = listFiliata.Find(c => c.CorpoCat.Nome.Equals("CodiceDitta"));
                        ValoriCorpoDocumento idCampo = listFiliata.Find(c => c.CorpoCat.Nome.Equals("IdCampo"));
                        listFiliata.Remove(Ditta);
                        listFiliata.Remove(idCampo);
                        List<DB.ClsValoriCorpoCategoria> lCorpo = ClsDocumento.GetListValoriCorpoCategoria(listFiliata);
                        DB.EntityDinamica.UpdateTabDinamica(Convert.ToInt32(this.IdCategoria), lCorpo, filtri);

                        ClsGDPR_Log.InsertLogEvento(ClsStrutture.enumEventoLog.inModificaDocumento, this.IdCategoria.Value, this.idDocumento.Value, ClsStrutture.enumEventoLogNote.None);
                    }
                }

                // FASE 5 - Salvataggio bus e aggiornamento fascicoli
                string msgRes = String.Empty;
                // The bus is saved only when one is attached and aggiornaBusSalvataggioDoc is set;
                // a failure stops the save after the row has been written.
                if (BusSalvataggio != null && aggiornaBusSalvataggioDoc)
                {
                    if (!BusSalvataggio.salva(this.IdDocumento.Value, this.IdCategoria.Value, out msgRes))
                    {
                        strMsg = msgRes;
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, msgRes, ClsStrutture.enumTipoErrore.eAvviso);
                        return false;
                    }
                }
                // Folder links are updated with the final category and document ids, so a new
                // revision is linked under its own id.
                if (!this.Fascicolo.Aggiorna(this.IdCategoria.Value, this.IdDocumento.Value))
                {
                    strMsg = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.erErroreAggiornamentoFascicolo);
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, clsErrori.enumTipoErrore.erErroreAggiornamentoFascicolo, ClsStrutture.enumTipoErrore.eAvviso);
                    return false;
                }

                // Automatic folder assignment runs after the manual folder update succeeds.
                AggiornaFascicolazioneAutomatica();

                // FASE 6 - Invio Segnalazione
                ClsNotifiche.InvioEmail(lNotifiche);

                // Multifile associations are stored only for new records, each pointed at the new
                // document id.
                if (hasPermessoEstesoOper)
                {
                    string mgstMA = "";
                    if (this._associazioneMultifile != null)
                    {
                        foreach (var ass in this._associazioneMultifile)
                        {
                            ass.CodCampoCategoria = this.idDocumento.Value;
                            mgstMA = string.Empty;
                            ass.Insert(out mgstMA);
                        }
                    }
                }
                // Deleting the temporary file is done last; an IOException here is ignored, so a
                // leftover file does not turn a finished save into a failure.
                try
                {
                    if (!string.IsNullOrEmpty(tmpFilesDaCancellare))
                    {
                        bool useImpersonate = GestoreFiles.ClsGestoreFiles.ChekFileImpersonate(tmpFilesDaCancellare);
                        GestoreFiles.ClsGestoreFiles.DeleteFile(tmpFilesDaCancellare, useImpersonate);
                    }
                }
                catch (IOException)
                {
                }

                // Reached only after every step above has passed.
                retSalvaDoc = true;
            }
            catch (Exception exc)
            {
                // Any exception ends the save with its message in strMsg, while the full exception
                // text goes to the message handler.
                strMsg = exc.Message;
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this.senderPerGestore, m, exc.ToString(), ClsStrutture.enumTipoErrore.eAvviso);
                return false;
            }


            return retSalvaDoc;
        }

        #endregion

    }

}
