/*
 * Runs two maintenance jobs over archived documents and reports progress through events: filling
 * in missing certificate expiry dates for each category, and moving the lots returned by
 * GetFirmatiNonRiversati into the conservation index tables. EventArgsElaborazione carries a
 * total, a processed count and a phase text; the instance method raises instance events, while the
 * static lot methods raise the two static delegate fields. RiversaLotti walks the lots, logs in
 * again whenever the company changes, and calls RiversaLotto for each lot. RiversaLotto builds one
 * index dictionary per file and per notification, queues the inserts, and commits them only if
 * every queue step succeeded. Failures are mostly collected as text in a ref string rather than
 * thrown.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Runtime.InteropServices;
using System.DirectoryServices;
using DB;
using System.IO;
using Microsoft.Win32;
using GestoreMessaggi;
using UtilityInterfaccia;
using GestoreFiles;

using Utility;
using System.Data;
using System.Xml.Linq;



namespace GestoreFramework
{
    /// <summary>
    /// Progress payload shared by all four notification paths; the first two constructors fill
    /// counters, the last fills an id and a phase text.
    /// </summary>
    public class EventArgsElaborazione : EventArgs
    {
        public int TotaleDaElaborare { get; set; }
        public int NumeroElaborati { get; set; }
        /// <summary>
        /// Set only by the constructor taking an id; the other constructors leave it at 0.
        /// </summary>
        public int IdElaborazione { get; set; }
        public string DescrizioneFase { get; set; }

        /// <summary>
        /// Leaves DescrizioneFase null, so handlers must tolerate a missing phase text.
        /// </summary>
        public EventArgsElaborazione(int _TotaleDaElaborare, int _NumeroElaborati)
        {

            this.TotaleDaElaborare = _TotaleDaElaborare;
            this.NumeroElaborati = _NumeroElaborati;
        }


        public EventArgsElaborazione(int _TotaleDaElaborare, int _NumeroElaborati, string _DescrizioneFase)
        {
            this.TotaleDaElaborare = _TotaleDaElaborare;
            this.NumeroElaborati = _NumeroElaborati;
            this.DescrizioneFase = _DescrizioneFase;
        }

        /// <summary>
        /// The text is capped at 255 characters, e.g. a 300-character text keeps its first 255; a
        /// null text throws on Length.
        /// </summary>
        public EventArgsElaborazione(int _IdElaborazione, string _DescrizioneFase)
        {
            this.IdElaborazione = _IdElaborazione;
            if (_DescrizioneFase.Length > 255)
                this.DescrizioneFase = _DescrizioneFase.Substring(0, 255);
            else
                this.DescrizioneFase = _DescrizioneFase;
        }


    }

    /// <summary>
    /// Questa Classe contiene tutte le funzioni di Utility comuni a tutti i Several e alle classi di DB dell'Aggiornamento.
    /// </summary>
    public class UtilityAggiornamento
    {


        //-----Events

        public static EventHandler<EventArgsElaborazione> OnElaborazioneLotto;
        /// <summary>
        /// Static delegate fields, not events, so any caller can assign or invoke them; the two
        /// Save methods below raise them with a null sender.
        /// </summary>
        public static EventHandler<EventArgsElaborazione> OnElaborazioneFileLotto;



        /// <summary>
        /// Builds a fresh args object on each call; nothing is raised when no handler is attached.
        /// </summary>
        public static void SaveElaborazioneLotto(int _TotaleDaElaborare, int _NumeroElaborati, string _descrizione)
        {
            if (OnElaborazioneLotto != null)
                OnElaborazioneLotto(null, new EventArgsElaborazione(_TotaleDaElaborare, _NumeroElaborati, _descrizione));
        }

        public static void SaveElaborazioneFileLotto(int _TotaleDaElaborare, int _NumeroElaborati, string _descrizione)
        {
            if (OnElaborazioneFileLotto != null)
                OnElaborazioneFileLotto(null, new EventArgsElaborazione(_TotaleDaElaborare, _NumeroElaborati, _descrizione));
        }


        /// <summary>
        /// Declared as a plain EventHandler but raised with EventArgsElaborazione, so a handler
        /// must cast the EventArgs to read the counters.
        /// </summary>
        public event EventHandler CountdownCompleted;
        protected virtual void OnCountdownCompleted(EventArgsElaborazione e)
        {
            if (CountdownCompleted != null)
                CountdownCompleted(this, e);
        }

        public event EventHandler CountElaboratiFile;
        protected virtual void OnCountElaboratiFile(EventArgsElaborazione e)
        {
            if (CountElaboratiFile != null)
                CountElaboratiFile(this, e);
        }

        //-----Functions

        public bool AggiornaScadenzaCertificati(ref string Errore)
        {
            try
            {
                // The whole run stops, replacing Errore rather than appending to it, when the
                // machine is not enabled for the Conservazione module.
                ClsSecurity oSecurity = new ClsSecurity(null);
                if (!oSecurity.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.Conservazione))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.MODULO_ESTERNO_NC, new string[] { oSecurity.GetNomeModuloFromId(ClsStrutture.enumModuli.Conservazione) });
                    return false;
                }
                bool OperazioneRiuscita = true;


                TestataProspettiva_Collection ListaCategorie = TestataProspettiva.GetAllCollection();
                // This single args instance is mutated and raised again for every category, so
                // handlers receive the same object each time.
                EventArgsElaborazione oNumeroElaborati = new EventArgsElaborazione(ListaCategorie.Count, 0);
                OnCountdownCompleted(oNumeroElaborati);


                foreach (TestataProspettiva oCategoria in ListaCategorie)
                {

                    oNumeroElaborati.NumeroElaborati += 1;
                    OnCountdownCompleted(oNumeroElaborati);
                    // Resets the per-file progress to 0 of 0 before each category, since the
                    // second phase sets its own total only when it finds rows.
                    OnCountElaboratiFile(new EventArgsElaborazione(0, 0));

                    string ErroreEntity = "";
                    System.Data.DataTable TabXml = null;
                    // First phase: XML documents returned by this query; TabXml and ErroreEntity
                    // are filled by reference and reused by the second query below.
                    if (EntityDinamica.GetDocumentiXmlFirmatiSenzaScadenzaCertificato(oCategoria.Descrizione, ref TabXml, ref ErroreEntity))
                    {
                        if (TabXml != null && TabXml.Rows.Count > 0)
                        {
                            foreach (System.Data.DataRow rowFile in TabXml.Rows)
                            {
                                string fileMioXml = rowFile["PathFile"].ToString();
                                // Stored paths are turned into absolute ones before any existence
                                // check.
                                fileMioXml = ClsGestoreFiles.GetPathAssoluto(fileMioXml, false);
                                using (ClsDocumento oDocAlberatura = new ClsDocumento(null))
                                {

                                    if (ClsGestoreFiles.EsistenzaFile(fileMioXml, true))
                                    {
                                        oDocAlberatura.PathCompletoFile = fileMioXml;
                                        // Only XML files detected as signed are handled; unsigned
                                        // or missing files are skipped without a message.
                                        if (oDocAlberatura.IsXmlFileFirmato(fileMioXml, true))
                                        {
                                            string ErroreXml = "";
                                            string PathFirmato = oDocAlberatura.GetPathFirmatoDaArchiviato(fileMioXml);

                                            // Makes sure the file's folder exists before the copy
                                            // below.
                                            string dirMioXml = ClsGestoreFiles.PathGetDirectoryName(fileMioXml, true);
                                            if (!ClsGestoreFiles.EsistenzaCartella(dirMioXml, true))
                                                ClsGestoreFiles.CreaCartelle(dirMioXml, true);

                                            // The flag is set to "S" only after
                                            // CopiaFileDeleteDest succeeds, because of
                                            // short-circuit evaluation; a failed copy adds no
                                            // message, while a failed flag update does.
                                            if (ClsGestoreFiles.CopiaFileDeleteDest(fileMioXml, PathFirmato, TipoImpersonator.Application) && !DB.EntityDinamica.UpdateFlagFirmaDigitaleXml(rowFile["CodiceDitta"], oCategoria.Descrizione, rowFile["IdCampo"], "S", ref ErroreXml))
                                            {
                                                Errore += "Elaborazione categoria: '" + oCategoria.Descrizione + "' su file non firmati (.xml) File: '" + fileMioXml + "' non è stato possibile aggiornare la scadenza del certificato. Err:  " + ErroreXml + Environment.NewLine;
                                            }


                                        }
                                    }

                                }
                            }







                        }
                        else
                        {
                            // Reached when the XML query succeeds but returns no rows; the text
                            // holds whatever ErroreEntity contains at that point.
                            Errore += "Elaborazione categoria: '" + oCategoria.Descrizione + "' su file non firmati (.xml) Err: " + ErroreEntity + Environment.NewLine;
                        }
                    }


                    // Second phase: signed documents without an expiry date; unlike the first
                    // phase, a failing query here marks the whole run as failed.
                    if (DB.EntityDinamica.GetDocumentiFirmatiSenzaScadenzaCertificato(oCategoria.Descrizione, ref TabXml, ref ErroreEntity))
                    {
                        if (TabXml != null && TabXml.Rows.Count > 0)
                        {
                            // Per-file progress for this category, mutated and raised again for
                            // each row.
                            EventArgsElaborazione oNumeroElabFile = new EventArgsElaborazione(TabXml.Rows.Count, 0);
                            OnCountElaboratiFile(oNumeroElabFile);
                            string ErroreDett = "";
                            foreach (System.Data.DataRow row in TabXml.Rows)
                            {
                                oNumeroElabFile.NumeroElaborati += 1;
                                OnCountElaboratiFile(oNumeroElabFile);


                                string fileMio = row["PathFile"].ToString();
                                fileMio = ClsGestoreFiles.GetPathAssoluto(fileMio, false);

                                ClsDocumento oDocAlberatura = new ClsDocumento(null);
                                string pathFirmato = oDocAlberatura.GetPathFirmatoDaArchiviato(fileMio);

                                // The certificate date is read from the path derived by
                                // GetPathFirmatoDaArchiviato, not from the stored PathFile.
                                if (ClsGestoreFiles.EsistenzaFile(pathFirmato, true))
                                {
                                    ErroreDett = "";

                                    System.Nullable<DateTime> DataScadenza;
                                    DataScadenza = null;
                                    if (oDocAlberatura.GetDataScadenzaCertificato(pathFirmato, true, out DataScadenza, out ErroreDett))
                                    {
                                        // Value requires a date to be set whenever the read
                                        // returns true; otherwise InvalidOperationException ends
                                        // the whole run in the outer catch.
                                        if (!DB.EntityDinamica.UpdateDataScadenzaCertificato(row["CodiceDitta"], oCategoria.Descrizione, row["IdCampo"], DataScadenza.Value, ref ErroreDett))
                                        {
                                            Errore += "Elaborazione categoria: '" + oCategoria.Descrizione + "' File: '" + pathFirmato + "' non è stato possibile aggiornare la scadenza del certificato. Err:  " + ErroreDett + Environment.NewLine;
                                            OperazioneRiuscita = false;
                                        }
                                    }
                                    else
                                    {
                                        OperazioneRiuscita = false;
                                        Errore += "Elaborazione categoria: '" + oCategoria.Descrizione + "' File: '" + pathFirmato + "' non è stato possibile determinare la scadenza del certificato. Err:  " + ErroreDett + Environment.NewLine;
                                    }
                                }
                                else
                                {
                                    OperazioneRiuscita = false;
                                    // The message names the stored path with ".p7m" appended, not
                                    // the pathFirmato that was actually checked.
                                    Errore += "Elaborazione categoria: '" + oCategoria.Descrizione + "' File non trovato: '" + fileMio + ".p7m'  " + Environment.NewLine;
                                }
                            }

                            ErroreDett = "";
                            // Runs once per category, after all of its rows, and only when the
                            // second query returned rows.
                            if (!AS_CheckScadenzaCertificato.AggiornaScadenzaCertificatoByCategoria(oCategoria.Codice, oCategoria.Descrizione, ref ErroreDett))
                            {
                                Errore += "Elaborazione categoria: '" + oCategoria.Descrizione + "'  Aggiorna Scadenza Certificato Categoria Err: " + ErroreDett;
                            }
                        }
                    }
                    else
                    {
                        OperazioneRiuscita = false;
                        Errore += "Elaborazione categoria: '" + oCategoria.Descrizione + "' Err: " + ErroreEntity + Environment.NewLine;
                    }



                }
                // True only if no second-phase step failed for any category.
                return OperazioneRiuscita;
            }
            catch (Exception ex)
            {
                // Keeps earlier per-file messages and appends the full exception text.
                Errore += Environment.NewLine + ex.ToString();
                return false;
            }
        }




        /// <summary>
        /// Returns true only when the collection is non-null and non-empty; on a null collection or
        /// an exception the ref count keeps its incoming value.
        /// </summary>
        public static bool ChekLottiDaRiversare(ref int NumeroLottiDaRiversare)
        {
            try
            {
                bool ControllaLotto = false;
                AS_Lotti_Testata_Collection oLottiDaRiversare = AS_Lotti_Testata.GetFirmatiNonRiversati();
                if (oLottiDaRiversare != null)
                {
                    NumeroLottiDaRiversare = oLottiDaRiversare.Count();
                    if (NumeroLottiDaRiversare > 0)
                        ControllaLotto = true;
                }
                return ControllaLotto;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Prende tutti i lotti firmati e externa che non hanno ancora il codice ditta valorizzato e li riversa nell'entità di competenza.
        /// Se non ci sono lotti da riversare ritorna true
        /// Se ci sono lotti stati riversati ritorna true
        /// Se ci sono lotti che non hanno avuto esito ritorna false
        /// </summary>
        /// <param name="provenienza"></param>
        /// <param name="RichiediCambioPassword"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public static bool RiversaLotti(ClsStrutture.enumTipoProvenienzaLog provenienza, ref bool RichiediCambioPassword, ref string Errore)
        {
            try
            {
                bool TuttoOk = true;
                AS_Lotti_Testata_Collection oLottiDaRiversare = AS_Lotti_Testata.GetFirmatiNonRiversati();
                string DittaPrecEseguita = "";
                if (oLottiDaRiversare != null)
                {
                    SaveElaborazioneLotto(oLottiDaRiversare.Count, 0, "");
                    int NumeroElaborati = 0;
                    foreach (AS_Lotti_Testata oTestata in oLottiDaRiversare)
                    {
                        NumeroElaborati++;

                        SaveElaborazioneLotto(oLottiDaRiversare.Count, NumeroElaborati, oTestata.CodDescrittivo);

                        // Login is redone only when the trimmed, case-insensitive company code
                        // differs from the previous lot's, so consecutive lots of one company
                        // share a session; lots alternating between companies trigger a login each
                        // time.
                        if (DittaPrecEseguita.Trim().ToLower() != oTestata.CodiceDitta.Trim().ToLower())
                        {
                            bool OperazioneRiuscita = false;
                            // A failed validation replaces Errore and stops the remaining lots.
                            if (!ClsSecurity.ValidaLoginBusinessFile("admin", "", oTestata.CodiceDitta, out OperazioneRiuscita, false, false, false, provenienza, ref RichiediCambioPassword))
                            {
                                Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR_LOGIN_DITTA_NON_VALIDA, new string[] { oTestata.CodiceDitta });
                                return false;
                            }
                            DittaPrecEseguita = oTestata.CodiceDitta;
                            // Startup data is initialized only when the login data were set;
                            // otherwise the lot still runs under the earlier session.
                            if (ClsSecurity.ImpostaDatiLogin("admin", "", oTestata.CodiceDitta, false, provenienza, ref RichiediCambioPassword))
                            {
                                ClsSecurity.InizializzaDatiAvvio(ClsFramework.Login, "", oTestata.CodiceDitta, false, provenienza, ref RichiediCambioPassword);
                            }
                        }

                        EventArgsElaborazione oNumeroElaborati = new EventArgsElaborazione(oLottiDaRiversare.Count, 0);


                        // RiversaLotto appends to Errore, so the dialog shows the messages
                        // collected for this lot.
                        if (!RiversaLotto(oTestata.Codice.Value, ref Errore))
                        {
                            // The user decides whether to continue: No stops the remaining lots,
                            // any other answer clears the error text and moves on.
                            ClsGestioneMessaggi.DialogResultBF oRisultatoMsg = clsMessaggioCustom.showOptionSiNo(clsErrori.enumTipoErrore.ERRORE_IN_KEYBOARD_MESSAGE, new string[] { oTestata.CodDescrittivo, Errore });
                            if (oRisultatoMsg == ClsGestioneMessaggi.DialogResultBF.No)
                                return false;
                            Errore = "";
                            TuttoOk = true;
                        }

                    }


                }
                // Reached after the loop, so false comes only from a login failure, a No answer or
                // an exception.
                return TuttoOk;

            }
            catch (Exception Ex)
            {
                Errore += Environment.NewLine + Ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Rebuilds the conservation indexes of one lot: checks file names and the index table
        /// layout, fills missing tags on the document type, queues one insert per file and per
        /// notification, then commits the queue.
        /// </summary>
        protected static bool RiversaLotto(int CodLotto, ref string Errore)
        {
            bool TuttoOk = true;
            try
            {
                // Resets file progress before the total is known; the real total is sent once the
                // lot's files are loaded.
                SaveElaborazioneFileLotto(0, 0, "");
                //gestione lotti
                string erroreTmp = "";
                ClsASLottiTestata oLotto = ClsASLottiTestata.GetByPk(CodLotto);
                List<Utility.DocumentoConservazione> listNomiFile = null;
                // Fills listNomiFile, whose ImprontaHash and nomeFile entries are later matched
                // against each file's hash.
                if (!ClsPacchettoConservazione.ValorizzaNomiFile(oLotto, false, ref listNomiFile, ref erroreTmp))
                {
                    Errore += Environment.NewLine + erroreTmp;
                    return false;
                }

                ClsTipoDocumento oTipoDoc = new ClsTipoDocumento(null);
                oTipoDoc.ValorizzaClasseTipoDocumentoByCodice(oLotto.TipoDocumento);
                // The table layout must be updated before any rows are queued for it.
                if (!ClsPacchettoConservazione.AggiornaStruturaTabellaIndiciConservazione(oTipoDoc.TestaTipoDocumento.Codice.Value, ref erroreTmp))
                {
                    Errore += Environment.NewLine + erroreTmp;
                    return false;
                }
                //Controllo e aggiorno sul tipo documento le chiavi mancanti
                foreach (CorpoTipoDocumento oCorpoTipoDoc in oTipoDoc.CorpoTipoDocumento)
                {
                    string tagnuovo = "";
                    // Only fields with a null or empty attribute get a tag, generated from their
                    // description.
                    if (oCorpoTipoDoc.AttributoConservazione == null || oCorpoTipoDoc.AttributoConservazione == string.Empty)
                    {
                        tagnuovo = ClsPacchettoVersamento.GetTagFormattato(oCorpoTipoDoc.Descrizione);
                        oCorpoTipoDoc.AttributoConservazione = tagnuovo;
                        // The field being edited still has an empty attribute in the table, so a
                        // match here is another field already using the same tag; the lot stops
                        // and the change is never saved.
                        CorpoTipoDocumento oCorpoTipoControllo = CorpoTipoDocumento.GetByCodTipoDocumentoAttributoConservazione(oLotto.TipoDocumento, tagnuovo);
                        if (oCorpoTipoControllo != null)
                        {
                            Errore += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERR_PACCHETTO_CONSERVAZIONE_MORE_INFO_TAG_DUPLICATO, new string[] { oCorpoTipoDoc.Descrizione });
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato, "CreaXSDMoreInfoDocumento - Lotto: " + CodLotto.ToString(), Errore, "");
                            return false;
                        }
                        // Saved only after the duplicate check passes.
                        oCorpoTipoDoc.Update();
                    }
                }


                // Clears queued inserts for this lot; AddCmdInsert then adds to the queue and
                // AggiornaDatiIndici commits it, so this call must come first.
                AS_IndiciConser.ResetInsert(CodLotto);
                ClsASLottiCorpo_Collection oFileLotto = ClsASLottiCorpo.GetByLotto(CodLotto);
                bool AggiornamentoIndici = true;
                string erroreDetail = "";
                int ContaTutto = 0;
                int contaNumCorrente = 0;
                if (oFileLotto != null)
                {
                    // A null collection leaves the total at 0.
                    ContaTutto = oFileLotto.Count();
                }
                SaveElaborazioneFileLotto(ContaTutto, contaNumCorrente, "");

                //Quando è true devo controllare se esiste il file firmato e mi salvo il file originale
                bool RiversaFileNonFirmato = false;
                string parValRiversaFileNonFirmato = "";
                if (ClsElencoParametriValori.GetValore(ClsParametriPersonalizzazioni.Paramtri.CONSERVA_FILE_NON_FIRMATO_SE_INVIATO, ClsFramework.CodiceDitta, ClsFramework.Login, out parValRiversaFileNonFirmato))
                {
                    // Only the exact value "S" enables keeping unsigned files; any other value, or
                    // a missing parameter, leaves the flag false.
                    RiversaFileNonFirmato = parValRiversaFileNonFirmato == "S" ? true : false;
                }

                foreach (ClsASLottiCorpo oLottoFile in oFileLotto)
                {
                    contaNumCorrente += 1;
                    SaveElaborazioneFileLotto(ContaTutto, contaNumCorrente, "");

                    string XmlIndici = "";
                    if (DB.EntityDinamica.GetXmlIndiciRicera(oTipoDoc.TestaTipoDocumento.Codice.Value.ToString(), oLotto.CodiceDitta, oLottoFile.CodCategoria.Value.ToString(), oLottoFile.CodCampo.Value.ToString(), ref XmlIndici, ref erroreDetail))
                    {

                        string NomeFileHash = "";
                        //costruisco i riferimenti
                        ClsDocumento oDocIntero = ClsDocumento.GetDocumentoById(oLottoFile.CodCategoria.Value, oLottoFile.CodCampo.Value, oLotto.CodiceDitta, false, false);
                        if (oDocIntero != null)
                        {
                            string pathFile = "";
                            // Signed documents use their signed-file path; unsigned ones use the
                            // plain path only when the parameter allows it.
                            if (!oDocIntero.IsFirmato)//Se non è firmato allora decido cosa fare
                            {
                                if (RiversaFileNonFirmato)
                                {
                                    pathFile = oDocIntero.PathCompletoFile;
                                }
                                else
                                {
                                    // Stops the whole lot immediately; inserts queued so far are
                                    // never committed, because AggiornaDatiIndici is not reached.
                                    Errore += "Il lotto ha dei file non firmati. ";
                                    return false;
                                }
                            }
                            else
                            {
                                pathFile = oDocIntero.PathCompletoFileFirmato;
                            }

                            if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathFile, true))
                            {
                                string err = "";
                                // The hash is compared only when no error text is returned; the
                                // result is cast to a byte array.
                                object objImpronta = oDocIntero.TrovaImprontaFile(pathFile, out err, true);
                                if (err == string.Empty)
                                {
                                    // Hex form without separators, e.g. bytes 0x0A and 0xFF give
                                    // "0A-FF" and then "0AFF".
                                    string simpronta = BitConverter.ToString((byte[])objImpronta).Replace("-", "").Replace(" ", "").ToUpper().Trim();
                                    //Aggiungo sulla lista il riferimento
                                    DocumentoConservazione docConse = listNomiFile.Find(X => X.ImprontaHash.ToUpper() == simpronta.ToUpper());
                                    if (docConse != null)
                                        NomeFileHash = docConse.nomeFile;
                                }
                            }
                        }

                        // Wrapping the fragment in one root lets several sibling elements parse,
                        // e.g. "<Numero>12</Numero><Tipo>A</Tipo>" becomes {Numero: 12, Tipo: A}.
                        XmlIndici = "<Indici>" + XmlIndici + "</Indici>";
                        XElement elementoRoot = XElement.Parse(XmlIndici);
                        Dictionary<string, string> IndiciDizionario = new Dictionary<string, string>();
                        // Each node is cast to XElement, so the fragment must hold only elements,
                        // and a repeated element name makes Add throw.
                        foreach (XElement oNodo in elementoRoot.Nodes())
                        {
                            IndiciDizionario.Add(oNodo.Name.ToString(), oNodo.Value.ToString());
                        }
                        if (!AS_IndiciConser.AddCmdInsert(CodLotto, IndiciDizionario, NomeFileHash, oLottoFile.CodCategoria.Value, oLottoFile.CodCampo.Value, oLotto.CodiceDitta, ref erroreDetail))
                        {
                            Errore += "Errore aggiornamento lotto: '" + oLotto.CodDescrittivo + "' Err:" + erroreDetail + Environment.NewLine;
                            TuttoOk = false;
                            AggiornamentoIndici = false;
                        }
                    }
                    else
                    {
                        Errore += "Errore aggiornamento lotto: '" + oLotto.CodDescrittivo + "' Err:" + erroreDetail + Environment.NewLine;
                        TuttoOk = false;
                        AggiornamentoIndici = false;
                    }
                }

                string pathNotifiche = "";
                // The notification folder is base/Lotto_<CodDescrittivo>/Notifiche; this call
                // overwrites erroreDetail.
                string cartBaseNotifiche = ClsRALVENIAParametri.getCartellaBaseLottiFirmati(out erroreDetail);
                string cartNotifiche = "Lotto_" + oLotto.CodDescrittivo;
                pathNotifiche = Path.Combine(cartBaseNotifiche, cartNotifiche);
                pathNotifiche = Path.Combine(pathNotifiche, "Notifiche");

                if (ClsGestoreFiles.EsistenzaCartella(pathNotifiche, true))
                {
                    foreach (var item in ClsGestoreFiles.GetFilesDirectories(pathNotifiche, true))
                    {
                        // The part of the file name before the first underscore is taken as the
                        // notification key, e.g. "123_ricevuta.xml" gives 123; names without a
                        // leading number are skipped.
                        string nrNotifica = Path.GetFileNameWithoutExtension(item).Split('_').ToList()[0];
                        int nr = 0;
                        if (int.TryParse(nrNotifica, out nr))//è un numero di notifica
                        {
                            ClsFE_Consolle_Notifiche oNotifica = ClsFE_Consolle_Notifiche.GetByPk(nr);
                            // Notifications not linked to both a category and a record key are
                            // skipped.
                            if (oNotifica.CodiceCategoria.HasValue && oNotifica.ChiaveRecordCategoria.HasValue)
                            {
                                string XmlIndiciNot = "";
                                if (EntityDinamica.GetXmlIndiciRicera(oTipoDoc.TestaTipoDocumento.Codice.Value.ToString(), oLotto.CodiceDitta, oNotifica.CodiceCategoria.Value.ToString(), oNotifica.ChiaveRecordCategoria.Value.ToString(), ref XmlIndiciNot, ref erroreDetail))
                                {
                                    XmlIndiciNot = "<Indici>" + XmlIndiciNot + "</Indici>";
                                    XElement elementoRootNot = XElement.Parse(XmlIndiciNot);
                                    Dictionary<string, string> IndiciDizionarioNot = new Dictionary<string, string>();

                                    foreach (XElement oNodo in elementoRootNot.Nodes())
                                    {
                                        IndiciDizionarioNot.Add(oNodo.Name.ToString(), oNodo.Value.ToString());
                                    }

                                    // A path relative to the lot folder, e.g.
                                    // Notifiche\123_ricevuta.xml on Windows, is stored in place of
                                    // a hash-matched name.
                                    string filepath = Path.Combine("Notifiche", Path.GetFileName(item));

                                    if (!AS_IndiciConser.AddCmdInsert(CodLotto, IndiciDizionarioNot, filepath, oNotifica.CodiceCategoria.Value, oNotifica.ChiaveRecordCategoria.Value, oLotto.CodiceDitta, ref erroreDetail))
                                    {
                                        Errore += "Errore aggiornamento lotto: '" + oLotto.CodDescrittivo + "' Err:" + erroreDetail + Environment.NewLine;
                                        TuttoOk = false;
                                        AggiornamentoIndici = false;
                                    }
                                }
                            }
                        }


                    }
                }

                // The queue is committed only when every file and notification was queued without
                // error, so a lot is never half-written by this method.
                if (AggiornamentoIndici)
                {
                    if (!AS_IndiciConser.AggiornaDatiIndici(ref erroreDetail))
                    {
                        TuttoOk = false;
                        Errore += "Errore aggiornamento lotto: '" + oLotto.CodDescrittivo + "' Err:" + erroreDetail + Environment.NewLine;
                    }
                }



                // False if any index step failed, even when the other items were queued.
                return TuttoOk;

            }
            catch (Exception ex)
            {
                // Any exception, including a failed XML parse or a missing lot, ends here with the
                // text appended.
                Errore += Environment.NewLine + ex.ToString();
                return false;
            }
        }







    }
}
