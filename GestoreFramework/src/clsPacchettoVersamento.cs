/*
 * Builds a lot's submission package for long-term preservation and then runs the follow-up steps
 * that register it. Crea checks the lot state and calls CreaPacchettoVersamento, which fills a
 * package folder with schema files, document copies and a signed index. Crea then hands that
 * folder to ClsPachettoArchiviazione.Crea and stores the receipt, the search index rows and the
 * lot's package fields. While the package is built, CopiaFileGetInfoDocumento and CreaMetadati
 * leave one placeholder tag per document in the serialized index, and ReadAndReplace later swaps
 * each tag for search-index XML read from the database. Each step reports through a bool plus a
 * ref error string, and progress goes through SaveElaborazioneStato, including the lot's own
 * ElaborazioneLotto events.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Utility;
using DB;
using System.Data;
using System.IO;
using System.Xml.Schema;
using System.Xml;
using System.Xml.Serialization;


namespace GestoreFramework
{
    /// <summary>
    /// Declares only static members on top of ClsPacchettoConservazione and uses its helpers and
    /// constants (CreaCartellaPacchetto, InitRicevuta, CreaMetadatiEssenziali, FirmaFileIndice,
    /// GetIdPacchetto, the TAG_ and NOME_FILE_ values). No instance state is kept, so each call
    /// works only on the lot data it loads and on the objects passed by ref.
    /// </summary>
    public class ClsPacchettoVersamento: ClsPacchettoConservazione
    {
        #region funzioni per il versamento

        private static void Termina(string PathPacchettoVersamento, string PathPacchettoArchiviazione)
        {
            // Removes both working folders after a failed step. The archive path may still hold
            // the empty string set in Crea when the archive step never filled it, and DeletePath
            // skips that value.
            DeletePath(PathPacchettoVersamento);
            DeletePath(PathPacchettoArchiviazione);
        }
        private static void DeletePath(string Path)
        {
            // An empty path is ignored and a folder that does not exist is left alone, so this can
            // be called with paths that were never created on disk.
            if (Path != string.Empty)
                if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(Path, true))
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory(Path, true);
        }
        /// <summary>
        /// Procedura che richiamata la crea pacchetto di versamento 
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="_objDigitalSign"></param>
        /// <param name="idCertificatoFirma"></param>
        /// <param name="bApplicaMarcheTemporali"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        public static bool Crea(Int32 CodLotto, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, Boolean bApplicaMarcheTemporali, ref string Errore)
        {
            // Runs the whole submission for one lot and returns false at the first failed step,
            // with the reason in Errore. The steps run in this order: state check, package build,
            // archive package, receipt, package index, index data refresh, lot update. When a
            // later step fails, the work of the earlier steps is undone: Termina removes the
            // folders, and the Delete calls remove the receipt and index rows.
            ClsASLottiTestata lotto = ClsASLottiTestata.GetByPk(CodLotto);
            string xmlrageb = "";
            var Lstdocument = new List<Documento>();

            // registro l'evento sulla classe
            lotto.ElaborazioneLotto += lotto_ElaborazioneLotto;



            // Stato is upper-cased and trimmed before the comparison, so " a" and "A" both stop
            // the run here with a message and no package work.
            if (lotto.Stato.ToUpper().Trim() == "A")
            {
                Errore = "Il lotto: '" + lotto.CodDescrittivo + "' risulta aperto non è inviabile alla conservazione. ";
                SaveElaborazioneStato(0, 0, "Inizio  Chiusura Lotto");
                return false;
            }

            // A lot already in state "F" skips validation. Any other state goes through
            // ValidaChiusuraLotto, which also fills Lstdocument and xmlrageb. When validation
            // fails, the method returns with the Errore that the validation set.
            if (lotto.Stato.ToUpper().Trim() != "F")
            {
                if (lotto.Stato.ToUpper().Trim() == "A")
                {
                    SaveElaborazioneStato(0, 0, "Inizio  Chiusura Lotto");
                    if (!lotto.ChiudiLotto(out Lstdocument, ref xmlrageb, out Errore))
                        return false;
                }
                else
                {
                    SaveElaborazioneStato(0, 0, "Inizio verifica Chiusura Lotto");
                    if (!lotto.ValidaChiusuraLotto(out Lstdocument, false, true, ref xmlrageb, out Errore))
                        return false;
                }
            }
            SaveElaborazioneStato(0, 0, "Verifica lotto superata ");
            // The receipt object is created inside CreaPacchettoVersamento and returned by ref. It
            // is used after the archive step, and it is non-null there whenever
            // CreaPacchettoVersamento returned true.
            global::RapportoDiVersamento objRapportoDiVersamento = null;
            // The registry record linked to the lot supplies the conservation manager's names and
            // tax code for the receipt and for the lot's PDV and PDA fields below.
            var objAanafrafe = ClsASImprontaInfAnagrafiDitte.GetByPk(lotto.CodiceAnagraficaDittaImprontaInf);

            string PathPacchettoVersamento = "";
            string PathPacchettoArchiviazione = "";
            string idpacchetto = "";

            List<string> elencofileXsd = new List<string>();


            SaveElaborazioneStato(0, 0, "Crea Pacchetto Versamento ");
            // Nothing is deleted here on failure, because CreaPacchettoVersamento removes its own
            // folder on the failure paths that follow the folder's creation. On success,
            // PathPacchettoVersamento holds the folder and idpacchetto holds the full path of the
            // signed index file (set from NomeFileIPdV), not a bare identifier.
            if (!CreaPacchettoVersamento(lotto,
                                         TipoPacchetto.PacchettoVersamento,
                                         _objDigitalSign,
                                         idCertificatoFirma,
                                         bApplicaMarcheTemporali,
                                         objAanafrafe,
                                         ref elencofileXsd,
                                         ref objRapportoDiVersamento,
                                         ref PathPacchettoVersamento,
                                         ref idpacchetto,
                                         ref Errore))
                return false;

            SaveElaborazioneStato(0, 0, "Crea Pacchetto Archiviazione ");
            // The archive step reads the finished submission folder and the list of XSD files
            // written for it, and returns its own folder path by ref. From here on, any failure
            // must clear both folders.
            if (!ClsPachettoArchiviazione.Crea(lotto.Codice.Value,
                                               _objDigitalSign,
                                               idCertificatoFirma,
                                               PathPacchettoVersamento,
                                               idpacchetto,
                                               lotto,
                                               elencofileXsd,
                                               ref PathPacchettoArchiviazione,
                                               ref Errore))
            {
                Termina(PathPacchettoVersamento, PathPacchettoArchiviazione);
                return false;
            }

            SaveElaborazioneStato(0, 0, "Archiviazione Rapporto di versamento e file Indice del versamento ");


            //Correzione 29/04/2014
            objRapportoDiVersamento.DatiGenerali.EsitoVersamento = C_ESITO_VERSATO_OK;
            if (objAanafrafe.RespConserv_TipoSoggetto == "F")
                objRapportoDiVersamento.DatiGenerali.ResponsabileConservazioneNomeCognome = objAanafrafe.RespConserv_Nome + " " + objAanafrafe.RespConserv_Cognome;
            else
                objRapportoDiVersamento.DatiGenerali.ResponsabileConservazioneNomeCognome = objAanafrafe.RespConserv_Denominazione;


            objRapportoDiVersamento.DatiGenerali.ResponsabileConservazioneCodFiscale = objAanafrafe.RespConserv_CodFiscale;

            ClsAS_RicevutePacchetti objAS_RicevutePacchetti = null;
            // The receipt is signed and stored through the given signer and certificate id. The
            // created record comes back by ref so that it can be deleted if a later step fails.
            if (!ClsAS_RicevutePacchetti.InsertRicevutaVersamento(objRapportoDiVersamento,
                _objDigitalSign,
                idCertificatoFirma,
                TipoRicevuta.RicevutaVersamento.ToString(),
                CodLotto,
                ref objAS_RicevutePacchetti,
                ref Errore))
            {
                Termina(PathPacchettoVersamento, PathPacchettoArchiviazione);
                return false;
            }


            SaveElaborazioneStato(0, 0, "Aggiornamento Indici di ricerca");

            ClsAS_IndiciPacchetti objAS_IndiciPacchetti = new ClsAS_IndiciPacchetti();
            // The index row is keyed by idpacchetto, that is the signed index file path, with type
            // IPdV. On failure the folders are removed first and then the receipt from the
            // previous step. The error text of that Delete goes into Errore1 and is dropped, so
            // Errore still carries the index failure.
            if (!ClsAS_IndiciPacchetti.InsertIndice(idpacchetto,
                                                    lotto,
                                                    ClsAS_IndiciPacchetti.TipoDoc.IPdV,
                                                    ref objAS_IndiciPacchetti,
                                                    ref Errore))
            {
                Termina(PathPacchettoVersamento, PathPacchettoArchiviazione);
                string Errore1 = "";
                objAS_RicevutePacchetti.Delete(true, out Errore1);

                return false;
            }




            // Both the receipt and the index row exist at this point, so both are deleted, and
            // then the folders, when the shared index data cannot be refreshed.
            if (!DB.AS_IndiciConser.AggiornaDatiIndici(ref Errore))
            {
                string Errore1 = "";
                objAS_RicevutePacchetti.Delete(true, out Errore1);
                objAS_IndiciPacchetti.Delete(true, out Errore1);
                Termina(PathPacchettoVersamento, PathPacchettoArchiviazione);
                return false;
            }

            SaveElaborazioneStato(0, 0, "Aggiornamento stato del lotto");

            // The lot code serves as both the PDV and PDA package code. The receipt's
            // DataVersamento is used for both creation dates and, further down, for
            // DataUltimaVerificaIntegrita, so all three dates match.
            lotto.PDV_Codice = CodLotto.ToString();
            lotto.PDV_DataCreazione = objRapportoDiVersamento.DatiGenerali.DataVersamento;
            lotto.PDV_Destinatario_CodFiscale = objAanafrafe.RespConserv_CodFiscale;
            if (objAanafrafe.RespConserv_TipoSoggetto == "F")
                lotto.PDV_Destinatario_Nome = objAanafrafe.RespConserv_Nome + " " + objAanafrafe.RespConserv_Cognome;
            else
                lotto.PDV_Destinatario_Nome = objAanafrafe.RespConserv_Denominazione;

            lotto.PDV_Stato = StatoPacchettoVersato.PacchettoVersato.ToString();
            lotto.PDV_ProduttoreSoftware = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Producer;
            lotto.PDV_VersioneSoftware = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Version;
            lotto.PDV_Produttore_Nome = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Name;
            lotto.PDV_utente = ClsFramework.Login;
            lotto.PDV_Produttore_CodFiscale = objRapportoDiVersamento.DatiGenerali.Firma.CodFiscale.ToString();


            lotto.PDA_Codice = CodLotto.ToString();
            lotto.PDA_DataCreazione = objRapportoDiVersamento.DatiGenerali.DataVersamento;
            lotto.PDV_Destinatario_CodFiscale = objAanafrafe.RespConserv_CodFiscale;

            // Only the last assignment that runs is kept. The manager name starts as name plus
            // surname and is replaced by the Denominazione when RespConserv_TipoSoggetto is not
            // "F", the same rule used for the receipt above.
            lotto.PDA_ResponsabileConservazione_Nome = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Name;
            lotto.PDA_ResponsabileConservazione_Nome = objAanafrafe.RespConserv_Nome + " " + objAanafrafe.RespConserv_Cognome;
            if (objAanafrafe.RespConserv_TipoSoggetto != "F")
                lotto.PDA_ResponsabileConservazione_Nome = objAanafrafe.RespConserv_Denominazione;


            lotto.PDA_Stato = StatoPacchettoVersato.PacchettoArchiviato.ToString();
            lotto.PDA_ProduttoreSoftware = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Producer;
            lotto.PDA_VersioneSoftware = objRapportoDiVersamento.DatiGenerali.CreatingApplication.Version;
            lotto.PDA_utente = ClsFramework.Login;

            lotto.PDA_PDA_ResponsabileConservazione_CodFiscale = objRapportoDiVersamento.DatiGenerali.Firma.CodFiscale.ToString();

            lotto.DataUltimaVerificaIntegrita = objRapportoDiVersamento.DatiGenerali.DataVersamento;
            // The lot row is written only here, after every package, receipt and index step has
            // succeeded. A failure earlier leaves the stored lot fields unchanged.
            lotto.Update();

            // On success only the submission working folder is removed; the archive folder
            // returned by ClsPachettoArchiviazione.Crea is kept.
            DeletePath(PathPacchettoVersamento);


            //aggiorniamo la data di scadenza del certificato
            AS_CheckScadenzaCertificato.AggiornaScadenzaCertificatoByLotto(CodLotto, ref Errore);

            return true;
        }

        /// <summary>
        /// esce per ogni file trattato nel lotto
        /// </summary>
        /// <param name="sender"></param>
        /// <param name="e"></param>
        static void lotto_ElaborazioneLotto(Object sender, EventArgs e)
        {
            // The cast expects every ElaborazioneLotto event to carry an EventArgsElaborazione; an
            // event with any other EventArgs type throws InvalidCastException here.
            EventArgsElaborazione _e = (EventArgsElaborazione)e;
            SaveElaborazioneStato(_e.TotaleDaElaborare, _e.NumeroElaborati, _e.DescrizioneFase);
        }

        /// <summary>
        /// Procedura che recmponenti i pacchetti dei documenti di versamento
        /// </summary>
        /// <param name="lotto"></param>
        /// <param name="_objDigitalSign"></param>
        /// <param name="_objRapportoDiVersamento"></param>
        /// <param name="PathPacchettoVersamento"></param>
        /// <param name="idpacchetto"></param>
        /// <param name="Errore"></param>
        /// <param name="bApplicaMarcheTemporali"></param>
        /// <returns></returns>
        public static bool CreaPacchettoVersamento(ClsASLottiTestata _lotto
            , TipoPacchetto _tipoPacchetto
            , ClsDigitalSign _objDigitalSign
            , int idCertificatoFirma
            , Boolean bApplicaMarcheTemporali
            , ClsASImprontaInfAnagrafiDitte objDitta
            , ref List<string> ElencofileXsd
            , ref global::RapportoDiVersamento _objRapportoDiVersamento
            , ref string PathPacchettoVersamento
            , ref string NomeFileIPdV
            , ref string Errore)
        {


            // The creation request is logged for the lot before any check runs, so the request is
            // on record even when the checks below reject it.
            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_RichiestaCreazione,
                                                                                        RisultatoOperazione.Richiesta,
                                                                                        _lotto.Codice.Value.ToString(),
                                                                                        clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1056, _lotto.Codice.Value.ToString()));


            SaveElaborazioneStato(0, 0, "Controlli iniziali PDV");

            // A failure before the folder exists returns without cleanup, since nothing has been
            // written to disk yet.
            if (!ControlliInizialiPDV(_lotto.Codice.Value, ref Errore))
            {
                return false;
            }

            string _PathPacchettoVersamento = "";
            SaveElaborazioneStato(0, 0, "Creazione cartelle PDV");
            // The caller's PathPacchettoVersamento is set from the local variable only on success,
            // so the ref value stays unchanged when the folder cannot be created.
            if (!ClsPacchettoConservazione.CreaCartellaPacchetto(_lotto.Codice.Value, _tipoPacchetto, ref _PathPacchettoVersamento, ref Errore))
            {
                return false;

            }
            else
                PathPacchettoVersamento = _PathPacchettoVersamento;

            //creaiamo un oggetto tipodicoumento per caricarne l'entità e la testata
            ClsTipoDocumento tipodoc = new ClsTipoDocumento(null);
            // The document type must be loaded before the steps below, because it drives the index
            // table structure, the XSD field list, the receipt, the MoreInfo description and the
            // LUL flag used for the main index.
            tipodoc.ValorizzaClasseTipoDocumentoByCodice(_lotto.TipoDocumento);



            SaveElaborazioneStato(0, 0, "Aggiorna strutura tabella indici conservazione");
            // The preservation index table is adjusted to the document type's code before any file
            // work. A failure removes the folder that was just created.
            if (!ClsPacchettoConservazione.AggiornaStruturaTabellaIndiciConservazione(tipodoc.TestaTipoDocumento.Codice.Value, ref Errore))
            {
                GestoreFiles.ClsGestoreFiles.DeleteDirectory(_PathPacchettoVersamento, true);
                return false;
            }


            SaveElaborazioneStato(0, 0, "Inizializzazione ricevuta di versamento");

            // The receipt is created just before the try block. From here on, each failure path
            // copies Errore into the receipt's DescrizioneEsitoVersamento before deleting the
            // folder, so the caller's receipt object always describes the failure.
            _objRapportoDiVersamento = ClsPacchettoConservazione.InitRicevuta(_objDigitalSign, _lotto, tipodoc);
            try
            {
                string FileXsd = "";
                int idtipodcumento = 0;
                string FileXsdNotifiche = "";
                bool bFinNotifiche = false;



                SaveElaborazioneStato(0, 0, "Creazione XSD per i metadati dei documento");

                //Creata xsd xsd per metadati dei documenti
                if (!CreaXSDMoreInfoDocumento(_lotto.Codice.Value, _PathPacchettoVersamento, ref FileXsd, ref FileXsdNotifiche, ref idtipodcumento, ref bFinNotifiche, ref Errore))
                {

                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory(_PathPacchettoVersamento, true);
                    return false;
                }
                else
                {
                    // ElencofileXsd comes by ref from Crea and is later given to the archive step,
                    // so every schema name written into the folder must be listed. The
                    // notifications schema is added only when its name was set.
                    ElencofileXsd.Add(FileXsd);

                    if (FileXsdNotifiche != string.Empty)
                    {
                        ElencofileXsd.Add(FileXsdNotifiche);
                    }
                }
                //Preparo filegoup
                sincro.FileGroup objFileGroup = new sincro.FileGroup();
                List<string> ElncoTagXmlReplace = new List<string>();

                // Uses the same naming rule as Crea: name plus surname, replaced by the
                // Denominazione when RespConserv_TipoSoggetto is not "F". The result becomes the
                // signer name in each receipt entry.
                string RespConserv_Cognome = objDitta.RespConserv_Nome + @" " + objDitta.RespConserv_Cognome;
                if (objDitta.RespConserv_TipoSoggetto != "F")
                    RespConserv_Cognome = objDitta.RespConserv_Denominazione;


                //Copio Files e porta i metadati fondamentali
                if (!CopiaFileGetInfo(_lotto.Codice.Value,
                                        _PathPacchettoVersamento,
                                        FileXsd,
                                        tipodoc.TestaTipoDocumento.Descrizione,
                                        objDitta.RespConserv_CodFiscale,
                                        RespConserv_Cognome,
                                        _objDigitalSign,
                                        idCertificatoFirma,
                                        ref _objRapportoDiVersamento,
                                        ref  ElncoTagXmlReplace,
                                        ref  objFileGroup,
                                        ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory(_PathPacchettoVersamento, true);
                    return false;
                }



                // The index holds one file group for the documents and, when notifications are
                // present, a second group for them, in that order.
                List<sincro.FileGroup> _ElementoFileGroup = new List<sincro.FileGroup>();
                _ElementoFileGroup.Add(objFileGroup);

                if (bFinNotifiche)
                {
                    //Preparo filegoup
                    sincro.FileGroup objFileGroupNotifiche = new sincro.FileGroup();
                    RespConserv_Cognome = objDitta.RespConserv_Nome + @" " + objDitta.RespConserv_Cognome;
                    if (objDitta.RespConserv_TipoSoggetto != "F")
                        RespConserv_Cognome = objDitta.RespConserv_Denominazione;


                    //Copio Files e porta i metadati fondamentali delle notifiche
                    if (!CopiaFileGetInfoNotifiche(_lotto.Codice.Value,
                                                  _PathPacchettoVersamento,
                                                  FileXsdNotifiche,
                                                  C_TIPO_DOCUMENTO_NTIFICHE + tipodoc.TestaTipoDocumento.Descrizione,
                                                  objDitta.RespConserv_CodFiscale,
                                                  RespConserv_Cognome,
                                                  _objDigitalSign,
                                                  idCertificatoFirma,
                                                  ref _objRapportoDiVersamento,
                                                  ref  ElncoTagXmlReplace,
                                                  ref objFileGroupNotifiche,
                                                  ref Errore))
                    {
                        _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                        GestoreFiles.ClsGestoreFiles.DeleteDirectory(_PathPacchettoVersamento, true);
                        return false;
                    }


                    _ElementoFileGroup.Add(objFileGroupNotifiche);

                }

                // creo indice
                SaveElaborazioneStato(0, 0, "Generazione file indice");

                sincro.IdC ogg = new sincro.IdC();
                // The LUL flag of the document type decides whether the index refers back to the
                // previous lot. FileXsd is named there as the MoreInfo schema.
                if (!GetIndicePrincipale(_lotto.Codice.Value, tipodoc.TestaTipoDocumento.LUL, FileXsd, ref ogg, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory(_PathPacchettoVersamento, true);
                    return false;

                }
                // The file groups are attached after GetIndicePrincipale because that method fills
                // only the descriptive parts of the index object.
                ogg.FileGroup = _ElementoFileGroup.ToArray();


                string xmlfileIndice = "";
                // The index is serialized to a string, not to disk. The placeholder tags are still
                // inside it, and the file is written only by ReadAndReplace.
                if (!GeneraIndice(ogg, ref xmlfileIndice, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory(_PathPacchettoVersamento, true);
                    return false;

                }

                SaveElaborazioneStato(0, 0, "Valorizzazione indice di ricerca");
                // Replaces every placeholder tag with search-index XML and writes the result to
                // NOME_FILE_INDICE in the folder. A document whose index lookup failed is marked
                // KO in the receipt instead of failing this step.
                if (!ReadAndReplace(xmlfileIndice, _PathPacchettoVersamento, ElncoTagXmlReplace, idtipodcumento.ToString(), ref _objRapportoDiVersamento, ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory(_PathPacchettoVersamento, true);
                    return false;
                }

                SaveElaborazioneStato(0, 0, "Firmo il file indice");
                // PathIndice is the unsigned index that ReadAndReplace just wrote. PathFileIndice
                // is the signed output, named from GetIdPacchetto for the lot followed by
                // "_IPdV.xml.p7m".
                string PathIndice = Path.Combine(_PathPacchettoVersamento, NOME_FILE_INDICE);
                string PathFileIndice = Path.Combine(_PathPacchettoVersamento, GetIdPacchetto(_lotto.Codice.Value) + "_IPdV.xml.p7m");

                // The signed file path is handed back before signing, so the caller's NomeFileIPdV
                // is set even when signing fails.
                NomeFileIPdV = PathFileIndice;
                if (!FirmaFileIndice(_PathPacchettoVersamento,
                    _objDigitalSign,
                    idCertificatoFirma,
                    false,
                    _lotto.Codice.Value,
                    PathIndice,
                    PathFileIndice,
                    ref Errore))
                {
                    _objRapportoDiVersamento.DatiGenerali.DescrizioneEsitoVersamento = Errore;
                    GestoreFiles.ClsGestoreFiles.DeleteDirectory(_PathPacchettoVersamento, true);
                    return false;
                }

                return true;
            }
            catch (Exception ex)
            {
                // The catch logs the method name with the lot code, replaces Errore with the full
                // exception text and removes the folder, which already exists because the try
                // begins after folder creation.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                                            RisultatoOperazione.NonEffettuato,
                                                                            "CreaPacchettoVersamento" + _lotto.Codice.Value.ToString(),
                                                                            ex.ToString());

                Errore = ex.ToString();
                GestoreFiles.ClsGestoreFiles.DeleteDirectory(_PathPacchettoVersamento, true);
                return false;
            }
        }

        #region Creazione File indice dei pacchetti di versamento
        /// <summary>
        /// Procedura che genera l'indice principale (Indice di versamento)
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="bInsRiferimentoPrecdenteLUL"></param>
        /// <param name="nomeXsd"></param>
        /// <param name="obj"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        static bool GetIndicePrincipale(Int32 CodLotto, Boolean bInsRiferimentoPrecdenteLUL, string nomeXsd, ref sincro.IdC obj, ref string Errore)
        {
            try
            {

                // The lot is reloaded by its code rather than taken from the caller, so the index
                // reflects the stored lot row.
                ClsASLottiTestata lotto = ClsASLottiTestata.GetByPk(CodLotto);

                var objAanafrafe = ClsASImprontaInfAnagrafiDitte.GetByPk(lotto.CodiceAnagraficaDittaImprontaInf);

                obj.SelfDescription = new sincro.SelfDescription();

                obj.SelfDescription.ID = new sincro.Identifier();
                // The index identifier and the VdC identifier both carry the plain lot code under
                // TAG_SCHEMA_ID, so for lot 125 both values are "125".
                obj.SelfDescription.ID.Value = CodLotto.ToString();
                obj.SelfDescription.ID.scheme = TAG_SCHEMA_ID;

                obj.SelfDescription.CreatingApplication = new sincro.CreatingApplication();
                // The creating application data come from ClsParametri. The receipt's
                // DatiGenerali.CreatingApplication values are what Crea later copies into the
                // lot's PDV and PDA software fields.
                obj.SelfDescription.CreatingApplication.Version = (ClsParametri.GetVersionedbCompleta()).ToString();
                obj.SelfDescription.CreatingApplication.Producer = ClsParametri.getProduttoSoftware();
                obj.SelfDescription.CreatingApplication.Name = ClsParametri.getNomeSoftware();

                obj.VdC = new sincro.VdC();
                obj.VdC.ID = new sincro.Identifier();
                obj.VdC.ID.scheme = TAG_SCHEMA_ID;
                obj.VdC.ID.Value = CodLotto.ToString();

                // When the flag is set and a previous lot exists, the VdC gets a MoreInfo that
                // names the metadata XSD and points at that lot, for example "Riferimento
                // versamento precedente:118" for previous lot 118. Otherwise the VdC has no
                // MoreInfo.
                if (bInsRiferimentoPrecdenteLUL)
                {
                    int codlottoprimavers = 0;
                    if (DB.AS_Lotti_Testata.bGetLottoAntecedente(CodLotto, ref codlottoprimavers))
                    {
                        obj.VdC.MoreInfo = new sincro.MoreInfo();
                        obj.VdC.MoreInfo.XMLScheme = nomeXsd;
                        //valorizzare riferimento versamento precedente

                        global::MoreInfoBase _MetadatiIndici = new global::MoreInfoBase();
                        _MetadatiIndici.MetadatiIndici = new global::MoreInfoBaseMetadatiIndici();
                        _MetadatiIndici.MetadatiIndici.Metadati = new global::MoreInfoBaseMetadatiIndiciMetadati();
                        _MetadatiIndici.MetadatiIndici.Metadati.Oggetto = "Riferimento versamento precedente:" + codlottoprimavers.ToString();
                        obj.VdC.MoreInfo.Item = _MetadatiIndici;
                    }
                }



                obj.Process = new sincro.Process();

                sincro.Agent ag = new sincro.Agent();
                sincro.AgentName agname = new sincro.AgentName();
                sincro.Agent_ID agid = new sincro.Agent_ID();

                // TitContab_TipoSoggetto "G" produces an organization agent identified by VAT
                // number. Any other value produces a person agent with first and last name,
                // identified by the tax code. Both get the PreservationManager role.
                if (objAanafrafe.TitContab_TipoSoggetto == "G")
                {
                    ag.type = sincro.AgentType.organization;
                    ag.role = sincro.AgentRole.PreservationManager;
                    agname.Item = objAanafrafe.TitContab_Denominazione;
                    agid.scheme = sincro.Agent_IDScheme.VATRegistrationNumber;

                    string IdTitolare = objAanafrafe.TitContab_PartitaIva.Trim();
                    // The VAT number gets an "IT:" prefix unless it already starts with "it" in
                    // any case. For example, "01234567890" becomes "IT:01234567890" and
                    // "IT01234567890" is kept. Substring(0, 2) needs at least two characters after
                    // trimming.
                    if (IdTitolare.Substring(0, 2).ToLower() != "it")
                        IdTitolare = "IT" + ":" + IdTitolare;

                    agid.Value = IdTitolare;
                }
                else
                {
                    sincro.NameAndSurname objNameAndSurname = new sincro.NameAndSurname();

                    ag.type = sincro.AgentType.person;
                    ag.role = sincro.AgentRole.PreservationManager;

                    objNameAndSurname.FirstName = objAanafrafe.TitContab_Nome;
                    objNameAndSurname.LastName = objAanafrafe.TitContab_Cognome;


                    agname.Item = objNameAndSurname;
                    agid.scheme = sincro.Agent_IDScheme.NationalHealthCareAuthority;

                    string idTitCont = objAanafrafe.TitContab_CodFiscale.Trim();
                    // Only codes longer than two characters are checked for the prefix. A code
                    // that already starts with "it" in any case is kept; otherwise "IT:" is added,
                    // so "ABC123" becomes "IT:ABC123". Shorter codes are used as they are.
                    if (idTitCont.Length > 2)
                        if (idTitCont.Substring(0, 2).ToLower() != "it")
                            idTitCont = "IT" + ":" + idTitCont;

                    agid.Value = idTitCont;

                }
                ag.AgentName = agname;
                // The process gets exactly one agent, and that agent has exactly one identifier.
                List<sincro.Agent_ID> _agid_Collection = new List<sincro.Agent_ID>();
                _agid_Collection.Add(agid);
                ag.Agent_ID = _agid_Collection.ToArray();

                List<sincro.Agent> _Agent_Collection = new List<sincro.Agent>();
                _Agent_Collection.Add(ag);
                obj.Process.Agent = _Agent_Collection.ToArray();

                obj.Process.TimeReference = new sincro.TimeReference();



                // The time reference is the local clock at the moment the index is built, not a
                // date taken from the lot.
                DateTime oggi = DateTime.Now;
                obj.Process.TimeReference.Item = oggi;

                obj.Process.LawAndRegulations = new sincro.LawAndRegulations();
                // The regulation reference is a fixed string, the same for every lot.
                obj.Process.LawAndRegulations.Value = "DPCM 3 dicembre 2013 - DMEF 17 giugno 2014  ";
                return true;
            }
            catch (Exception ex)
            {
                // On any exception the method logs its name and the full exception text, replaces
                // Errore and returns false. The caller then deletes the package folder.
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                RisultatoOperazione.NonEffettuato,
                                                "GetIndicePrincipale",
                                                ex.ToString());

                Errore = ex.ToString();
                return false;
            }

        }
        /// <summary>
        /// Funziona che ritorna le ocorrenze di una stringa
        /// </summary>
        /// <param name="str"></param>
        /// <param name="val"></param>
        /// <returns></returns>
        public static int Occurences(String str, String val)
        {
            // Overlapping matches are counted, because each new search starts one character after
            // the previous match's start. For str "aaa" and val "aa", matches are found at
            // positions 0 and 1, so the result is 2.
            int occurences = 0;
            int startingIndex = 0;
            while ((startingIndex = str.IndexOf(val, startingIndex)) >= 0)
            {
                ++occurences;
                ++startingIndex;
            }
            return occurences;
        }

        /// <summary>
        /// Procedura che letto l'idec vi aggiunge gli indici di ricerca
        /// </summary>
        /// <param name="FileXmlWrite"></param>
        /// <param name="PathFileWrite"></param>
        /// <param name="_FileGroup"></param>
        /// <param name="idtipodcumento"></param>
        /// <param name="_objRapportoDiVersamento"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        static bool ReadAndReplace(string FileXmlWrite, string PathFileWrite, List<string> _FileGroup, string idtipodcumento, ref global::RapportoDiVersamento _objRapportoDiVersamento, ref string Errore)
        {
            try
            {
                // The method works on the serialized index text in memory. The file on disk is
                // written once, after every placeholder has been replaced.
                string Risultato = FileXmlWrite;
                // The start markers are counted before any replacement; the count is used only as
                // the progress total, and i is the running position.
                int contaoccor = Occurences(Risultato, TAG_REPLACE_INIZIO);

                SaveElaborazioneStato(contaoccor, 0, "Valorizzazione indice di ricerca");

                int i = 0;
                int inizioTag = 0;
                int FineTag = 0;
                // inizioTag is kept between iterations and each search restarts from it. This
                // works because every marker before that position has already been replaced out of
                // the string.
                while (inizioTag < Risultato.Length && Risultato.Contains(TAG_REPLACE_INIZIO))
                {
                    if (Risultato.Contains(TAG_REPLACE_INIZIO))
                    {
                        i++;
                        SaveElaborazioneStato(contaoccor, i, "Valorizzazione indice di ricerca");

                        // FineTag is set to the end of the first end marker after the start
                        // marker. With the start marker at 100 and the end marker at 150, FineTag
                        // becomes 150 plus the end marker's length, and the substring covers the
                        // whole marked block including both markers.
                        inizioTag = Risultato.IndexOf(TAG_REPLACE_INIZIO, inizioTag);
                        if (Risultato.Contains(TAG_REPLACE_FINE))
                        {
                            FineTag = Risultato.IndexOf(TAG_REPLACE_FINE, inizioTag);
                            FineTag += TAG_REPLACE_FINE.Length;
                        }
                        else
                        {
                            Errore = "Errore nel file indice generato: previto tag chisura: '</TAG_XML_REPLACE>'";
                            return false;

                        }

                        //devo andare prendere il tagre sul databse
                        string keyDaReplace = Risultato.Substring(inizioTag, (FineTag - inizioTag));

                        string xmlriceca = "";
                        // Both markers are removed from the key passed to GetIndiciRicerca. That
                        // method strips TAG_REPLACE_XML_KEY itself and takes the last two
                        // underscore-separated parts as category and document id.
                        if (!GetIndiciRicerca(keyDaReplace.Replace(TAG_REPLACE_FINE, "").Replace(TAG_REPLACE_INIZIO, ""), idtipodcumento, ref xmlriceca, ref Errore))
                        {
                            //mancante indice di ricerca su una categoria di versamento; storalo  
                            string[] SplitkeyDaReplace = keyDaReplace.Replace(TAG_REPLACE_INIZIO, "").Replace(TAG_REPLACE_FINE, "").Replace(TAG_REPLACE_XML_KEY, "").Split('_');
                            string codcategoria = SplitkeyDaReplace[2].ToString();
                            string IdDocumento = SplitkeyDaReplace[3].ToString();

                            var file = _objRapportoDiVersamento.RiepilogoDocumentiVersati.First(x => x.Categoria.Trim().ToLower() == codcategoria.Trim().ToLower() && x.idCampo.Trim().ToLower() == IdDocumento.Trim().ToLower());
                            file.EsitoVersamento = C_ESITO_VERSATO_KO;
                            file.NoteVersamento = Errore;

                        }

                        // Every occurrence of the exact marked block is replaced with xmlriceca.
                        // That value stays empty when the lookup gave nothing, so no marker is
                        // left in the written file.
                        Risultato = Risultato.Replace(keyDaReplace, xmlriceca);


                    }
                }

                string prova = Risultato.Substring(0, 1);
                // Writes the final text to NOME_FILE_INDICE in the package folder. This is the
                // PathIndice file that CreaPacchettoVersamento signs next.
                GestoreFiles.ClsGestoreFiles.FileWriteAllText(Path.Combine(PathFileWrite, NOME_FILE_INDICE), Risultato, true);





                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                RisultatoOperazione.NonEffettuato,
                                                "ReadAndReplace",
                                                ex.ToString());

                Errore = ex.ToString();
                return false;
            }

        }

        /// <summary>
        /// Procedura che torna gli indici di ricerca per uno specifico documento
        /// </summary>
        /// <param name="Keyxml"></param>
        /// <param name="IndiciRicercaXML"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        static bool GetIndiciRicerca(string Keyxml, string idtipodcumento, ref string IndiciRicercaXML, ref string Errore)
        {
            try
            {
                // After the prefix is removed, the last two parts split on '_' are the category
                // and the document id. For example, a key ending in "_5_42" gives c_d "5" and id_d
                // "42". A key with fewer than two parts throws and is reported as a failure.
                Keyxml = Keyxml.Replace(TAG_REPLACE_XML_KEY, "");
                string[] toget = Keyxml.Split('_');

                int index = toget.Length - 1;
                int index1 = toget.Length - 2;

                string c_d = toget[index1];
                string id_d = toget[index];

                //Recupero gli indici delle ricerche legato ad un documento.
                EntityDinamica.GetXmlIndiciRicera(idtipodcumento, ClsFramework.CodiceDitta, c_d, id_d, ref IndiciRicercaXML, ref Errore);



                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                RisultatoOperazione.NonEffettuato,
                                                "GetIndiciRicerca",
                                                ex.ToString());

                // Unlike the other handlers in this class, this one appends the exception text to
                // Errore instead of replacing it.
                Errore += ex.ToString();

                return false;
            }

        }
        /// <summary>
        /// Procedura di generazione del file di indice
        /// </summary>
        /// <param name="obj"></param>
        /// <param name="FileXmlWrite"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        static bool GeneraIndice(sincro.IdC obj, ref string FileXmlWrite, ref string Errore)
        {
            // Serialization is left to the base class, and the XML text comes back through
            // FileXmlWrite.
            return ClsPacchettoConservazione.SerializizerObjectToString(obj, typeof(sincro.IdC), ref FileXmlWrite, ref Errore);
        }
        #endregion

        #region Creazione Pacchetti di Versamento
        /// <summary>
        /// Procedura che copia i file, crea i metadati e aggiunge i file all'oggetto fileGroup
        /// DataLavoroAggiunto = 24/07/2014
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="PathPacchetto"></param>
        /// <param name="FileGroup"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        static bool CopiaFileGetInfo(Int32 CodLotto, string PathPacchetto, string nomeSchema, string tipoDocumento
            , string RespConserv_CodFiscale
            , string RespConserv_Cognome
            , ClsDigitalSign _objDigitalSign
            , int idCertificatoFirma
            , ref global::RapportoDiVersamento objRapportoDiVersamento
            , ref List<string> ElncoTagXmlReplace
            , ref sincro.FileGroup FileGroup, ref string Errore)
        {
            try
            {

                SaveElaborazioneStato(0, 0, "Copia File e valorizzazione metadati fondamentali");


                // The caller's FileGroup is replaced with a new one, and the receipt's
                // RiepilogoDocumentiVersati is replaced as a whole at the end. This method must
                // therefore run before CopiaFileGetInfoNotifiche, which puts these entries ahead
                // of the notification entries.
                FileGroup = new sincro.FileGroup();
                List<sincro.File> listFile = new List<sincro.File>();

                //Recupero i documenti legati ad un lotto.
                ClsASLottiCorpo_Collection objCorpo_Collection = ClsASLottiCorpo.GetByLotto(CodLotto);
                bool bret = true;
                string Errori = "";

                List<global::RapportoDiVersamentoFile> _objListRapportoDiVersamentoFile = new List<global::RapportoDiVersamentoFile>();


                int ContaLotti = 0;
                // When the lot has no body collection, the progress total stays 0.
                if (objCorpo_Collection != null)
                {
                    ContaLotti = objCorpo_Collection.Count();
                    SaveElaborazioneStato(ContaLotti, 0, "Copia File e valorizzazione metadati fondamentali");
                }

                int i = 0;
                // Every document goes through CopiaFileGetInfoDocumento even after an earlier one
                // has failed. bret is shared by ref and ends false if any call set it false, while
                // Errore collects the messages from all of them.
                foreach (ClsASLottiCorpo _Corpo in objCorpo_Collection)
                {
                    i++;
                    SaveElaborazioneStato(ContaLotti, i, "Copia File e valorizzazione metadati fondamentali");

                    CopiaFileGetInfoDocumento(CodLotto, PathPacchetto, nomeSchema, tipoDocumento, RespConserv_CodFiscale, RespConserv_Cognome
                        , false
                        , _objDigitalSign
                        , idCertificatoFirma
                        , ref ElncoTagXmlReplace
                        , ref Errore
                        , listFile
                        , ref  bret
                        , ref Errori
                        , _objListRapportoDiVersamentoFile
                        , _Corpo.CodCategoria.Value, _Corpo.CodCampo.Value);
                }

                FileGroup.File = listFile.ToArray();

                // The receipt summary is set to exactly the entries built in this run, one per
                // document, each marked OK or KO.
                objRapportoDiVersamento.RiepilogoDocumentiVersati = _objListRapportoDiVersamentoFile.ToArray();


                return bret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                RisultatoOperazione.NonEffettuato,
                                                "CopiaFileGetInfo - Lotto" + CodLotto.ToString(),
                                                ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }

        static bool CopiaFileGetInfoNotifiche(Int32 CodLotto, string PathPacchetto, string nomeSchema, string tipoDocumento
            , string RespConserv_CodFiscale
            , string RespConserv_Cognome
            , ClsDigitalSign _objDigitalSign
            , int idCertificatoFirma
            , ref global::RapportoDiVersamento objRapportoDiVersamento
            , ref List<string> ElncoTagXmlReplace
            , ref sincro.FileGroup FileGroup, ref string Errore)
        {
            try
            {

                FileGroup = new sincro.FileGroup();
                List<sincro.File> listFile = new List<sincro.File>();
                // The rows to process come from a DataTable of the notifications in the lot.
                // CodCategoria and idCampo are read as text and parsed, and a value that does not
                // parse becomes 0.
                DataTable dtCatDocum = AS_Lotti_Testata.NotificheFattureElettronicheInLotto(CodLotto);

                bool bret = true;
                string Errori = "";

                List<global::RapportoDiVersamentoFile> _objListRapportoDiVersamentoFile = new List<global::RapportoDiVersamentoFile>();


                SaveElaborazioneStato(0, 0, "Copia File notifiche e valorizzazione metadati fondamentali");




                if (dtCatDocum != null && dtCatDocum.Rows.Count > 0)
                {

                    int ContaLotti = dtCatDocum.Rows.Count;
                    int i = 0;
                    foreach (DataRow dr in dtCatDocum.Rows)
                    {
                        i++;
                        SaveElaborazioneStato(ContaLotti, i, "Copia File notifiche e valorizzazione metadati fondamentali");

                        string IdCategoria = dr["CodCategoria"].ToString();
                        int v_cat = 0;
                        int.TryParse(IdCategoria, out v_cat);

                        int v_idCampo = 0;
                        int.TryParse(dr["idCampo"].ToString(), out v_idCampo);


                        // The true flag puts CopiaFileGetInfoDocumento into notification mode. In
                        // that mode the source document's signature checks are skipped, the XML is
                        // taken from the notification record, and the fingerprint is computed
                        // without the p7m extension.
                        CopiaFileGetInfoDocumento(CodLotto, PathPacchetto, nomeSchema, tipoDocumento, RespConserv_CodFiscale, RespConserv_Cognome
                       , true
                       , _objDigitalSign
                       , idCertificatoFirma
                       , ref ElncoTagXmlReplace
                       , ref Errore
                       , listFile
                       , ref  bret
                       , ref Errori
                       , _objListRapportoDiVersamentoFile
                       , v_cat
                       , v_idCampo);

                    }
                }

                FileGroup.File = listFile.ToArray();

                // The entries already in the receipt are inserted at the front in their original
                // order. With documents [A, B] and notifications [N1], the receipt ends as [A, B,
                // N1].
                int inposCopia = 0;
                foreach (global::RapportoDiVersamentoFile VRF in objRapportoDiVersamento.RiepilogoDocumentiVersati)
                {

                    _objListRapportoDiVersamentoFile.Insert(inposCopia, VRF);
                    inposCopia++;
                }
                objRapportoDiVersamento.RiepilogoDocumentiVersati = _objListRapportoDiVersamentoFile.ToArray();
                return bret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                RisultatoOperazione.NonEffettuato,
                                                "CopiaFileGetInfo - Lotto" + CodLotto.ToString(),
                                                ex.ToString());
                Errore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Procedura che per ogni file legato ad un lotto, effettua la copia , prende i metatadati e crea il tagxmlreplace da valorizzare
        /// successivamente
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="PathPacchetto"></param>
        /// <param name="nomeSchema"></param>
        /// <param name="tipoDocumento"></param>
        /// <param name="RespConserv_CodFiscale"></param>
        /// <param name="RespConserv_Cognome"></param>
        /// <param name="ElncoTagXmlReplace"></param>
        /// <param name="Errore"></param>
        /// <param name="listFile"></param>
        /// <param name="bret"></param>
        /// <param name="errorInterno"></param>
        /// <param name="CodCategoria"></param>
        /// <param name="CodCampo"></param>
        static void CopiaFileGetInfoDocumento(Int32 CodLotto, string PathPacchetto, string nomeSchema, string tipoDocumento
                                        , string RespConserv_CodFiscale
                                        , string RespConserv_Cognome
                                        , bool bnotifica
                                        , ClsDigitalSign _objDigitalSign
                                        , int idCertificatoFirma
                                        , ref List<string> ElncoTagXmlReplace
                                        , ref string Errore
                                        , List<sincro.File> listFile
                                        , ref  Boolean bret
                                        , ref string errorInterno
                                        , List<global::RapportoDiVersamentoFile> lstVersamentoFile
                                        , Int32 CodCategoria, Int32 CodCampo)
        {
            // Checks and copies one document, computes its fingerprint, builds its metadata, and
            // appends one sincro file and one receipt entry. Problems found by the checks do not
            // stop the method: each one sets bret false, appends a line to Errore and moves on.
            // The file and its receipt entry are added in every case, and the entry is marked KO
            // when errors were recorded for it.
            bool bMetdatiOk = true;
            ClsDocumento objDoc = ClsDocumento.GetDocumentoById(CodCategoria, CodCampo, false);
            string Errori = "";
            // errorInterno is reset for each document, so a previous document's message does not
            // reach this document's receipt entry.
            errorInterno = "";

            string copiafile = "";



            // The plain file must exist for every document. The signed flag and the signed file
            // are required only outside notification mode.
            if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(objDoc.PathCompletoFile, true))
            {
                errorInterno = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1069,
                                                objDoc.IdDocumento.ToString(),
                                                objDoc.PathCompletoFile);
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato,
                                                RisultatoOperazione.NonEffettuato,
                                                CodLotto.ToString(),
                                                Errore);

                Errore = Errore + errorInterno + System.Environment.NewLine;
                bret = false;
            }


            if (objDoc.IsFirmato == false && bnotifica == false)
            {
                errorInterno = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1070,
                                                objDoc.IdDocumento.ToString(),
                                                objDoc.PathCompletoFile);
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato,
                                                RisultatoOperazione.NonEffettuato,
                                                CodLotto.ToString(),
                                                Errore);
                bret = false;

                Errore = Errore + errorInterno + System.Environment.NewLine;
            }


            if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(objDoc.PathCompletoFileFirmato, true) && bnotifica == false)
            {
                errorInterno = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1069,
                                                objDoc.IdDocumento.ToString(),
                                                objDoc.PathCompletoFileFirmato);
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato,
                                                RisultatoOperazione.NonEffettuato,
                                                CodLotto.ToString(),
                                                Errore);
                bret = false;

                Errore = Errore + errorInterno + System.Environment.NewLine;


            }

            // The signed file is the default copy source. Its file name, passed through
            // GetFileWithoutENCR, names the copy inside the package folder.
            copiafile = objDoc.PathCompletoFileFirmato;

            string NomefileCopia = Path.GetFileName(copiafile);

            NomefileCopia = VELTADEX_Utility_Cript.ClsHelperCripty.GetFileWithoutENCR(NomefileCopia);
            string PatDest = Path.Combine(PathPacchetto, NomefileCopia);

            TipoImpersonator tipoImpersonator = TipoImpersonator.Application;
            bool AggiungiEstensioneP7M = true;


            if (bnotifica)
            {
                // For notifications, the source is rebuilt from the stored notification XML. When
                // the record is not found, the document is marked as failed and bMetdatiOk is
                // cleared, so no fingerprint and no metadata are produced, and the copy is
                // attempted with the signed path set above.
                ClsFE_Consolle_Notifiche notifica = ClsFE_Consolle_Notifiche.GetByodiceCategoriaChiaveRecordCategoria(objDoc.IdCategoria, objDoc.IdDocumento, true);

                if (notifica == null)
                {
                    errorInterno = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1069,
                                                    objDoc.IdDocumento.ToString(),
                                                    " Notifica ");
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato,
                                                    RisultatoOperazione.NonEffettuato,
                                                    CodLotto.ToString(),
                                                    errorInterno);
                    bret = false;

                    Errore = Errore + errorInterno + System.Environment.NewLine;
                    bMetdatiOk = false;

                }
                else
                {


                    //2.	Preveder anche Id Messagge sia nel nome file che nell’IdDocumento/ExtendedIdentifier

                    string IdMessage = "";
                    // The presence test ignores case, but GetElementsByTagName matches "MessageId"
                    // exactly. When there are several such elements, the last one wins.
                    if (notifica.FileXml.ToUpper().Contains("<MESSAGEID>"))
                    {
                        XmlDocument doc1 = new XmlDocument();
                        doc1.LoadXml(notifica.FileXml);

                        foreach (XmlNode node in doc1.GetElementsByTagName("MessageId"))
                        {
                            IdMessage = node.InnerText;
                        }
                    }

                    // The file name joins the notification id and the message id. Notification 15
                    // with message id 123 gives "15_123.xml", and "15_.xml" when no message id was
                    // found.
                    string NomFile = notifica.Id_Notifica.ToString() + "_" + IdMessage + ".xml";

                    copiafile = Path.Combine(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App"), NomFile);

                    XmlDocument doc = new XmlDocument();
                    doc.LoadXml(notifica.FileXml);

                    // The XML is first saved under the application's App folder, because the
                    // signature check, the signing and the copy all work from a file on disk.
                    doc.Save(copiafile);

                    string idSignature = "";
                    PatDest = Path.Combine(PathPacchetto, NomFile);
                    // When the saved XML has no embedded XML signature, it is signed into a p7m
                    // file next to it, and both the source and the destination gain ".p7m". An XML
                    // that is already signed is copied as .xml.
                    if (!ClsDigitalSign.ChekFileFirmatoXML(copiafile, false, ref idSignature))
                    {
                        if (!_objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, copiafile, copiafile + ".p7m", false, false))
                        {
                            errorInterno = "Inizializza Firma File  non effettuata";
                            bret = false;

                            Errore = Errore + errorInterno + System.Environment.NewLine;
                        }


                        copiafile += ".p7m";
                        PatDest += ".p7m";
                    }
                }

            }

            //controlliamo se il file esiste già nel .. non è possibile metterci due files con lo stesso pathnome e nomeile

            if (GestoreFiles.ClsGestoreFiles.EsistenzaFile(PatDest, true))
            {
                // This branch runs when the destination already exists in the folder, for example
                // when two documents of the lot share a file name. The document is then recorded
                // as failed.
                errorInterno = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1071,

                                                       objDoc.IdDocumento.ToString(),
                                                        objDoc.PathCompletoFileFirmato);
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato,
                                                            RisultatoOperazione.NonEffettuato,
                                                            CodLotto.ToString(),
                                                            Errore);
                bret = false;

                Errore = Errore + errorInterno + System.Environment.NewLine;
            }

            // Notifications are copied with the Readonly impersonator, and their fingerprint is
            // taken without adding the p7m extension. Ordinary documents keep the Application
            // impersonator and the extension flag set to true.
            if (bnotifica)
            {
                tipoImpersonator = TipoImpersonator.Readonly;
                AggiungiEstensioneP7M = false;
            }

            // A failed copy marks the document as failed, but processing continues with the
            // fingerprint and metadata taken from the source file.
            if (!GestoreFiles.ClsGestoreFiles.CopiaFile(copiafile, PatDest, tipoImpersonator))
            {
                errorInterno = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1072,
                                                objDoc.IdDocumento.ToString(), copiafile);
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato,
                                                            RisultatoOperazione.NonEffettuato,
                                                            CodLotto.ToString(),
                                                            Errore);
                bret = false;

                Errore = Errore + errorInterno + System.Environment.NewLine;

            }

            // Errori feeds the receipt entry's notes. It starts with only the last message set by
            // the checks above, then gains any fingerprint and metadata errors.
            if (errorInterno != string.Empty)
                Errori = errorInterno + System.Environment.NewLine;


            //mi serve per andare a calcolare l'impronta e inserirla nella tabella di riepogo
            string impronta = "";

            if (bMetdatiOk)
            {
                // The fingerprint is read from copiafile, the source, not from the copy in the
                // package folder. It is skipped when the notification record was not found.
                object objimronta = objDoc.TrovaImprontaFile(copiafile, out errorInterno, AggiungiEstensioneP7M);
                if (errorInterno != string.Empty)
                {
                    bret = false;

                    Errore = Errore + errorInterno + System.Environment.NewLine;
                    Errori = Errori + errorInterno + System.Environment.NewLine;
                }

                // The bytes become uppercase hex with no separators: BitConverter gives
                // "A1-B2-0F", which is stored as "A1B20F".
                impronta = BitConverter.ToString((byte[])objimronta).Replace("-", "").Replace(" ", "");

            }


            sincro.File file = new sincro.File();
            // The format defaults to PKCS#7 MIME and becomes "xml" only when the source has a .xml
            // extension, which happens for a notification that already carries an XML signature.
            file.format = "application/pkcs7-mime";

            if (Path.GetExtension(copiafile).ToLower() == ".xml".ToLower())
            {
                file.format = "xml";
            }


            file.ID = new sincro.Identifier();
            // The file ID joins the company code, the category and the document id with "_", for
            // example "01_5_42". The receipt entry reuses this ID, and the placeholder tag built
            // by CreaMetadati contains the same three values.
            file.ID.Value = ClsFramework.CodiceDitta + "_" + objDoc.IdCategoria.Value.ToString() + "_" + objDoc.IdDocumento.Value.ToString();
            // The index path is only the bare file name after GetFileWithoutENCR, which matches
            // the name given to the copy inside the package folder.
            file.Path = VELTADEX_Utility_Cript.ClsHelperCripty.GetFileWithoutENCR(Path.GetFileName(copiafile));
            file.Hash = new sincro.Hash();
            file.Hash.Value = impronta;
            file.Hash.function = "SHA-256";

            file.MoreInfo = new sincro.MoreInfo();
            file.MoreInfo.XMLScheme = nomeSchema;
            string _Metadati = "";


            global::MoreInfoBase objMetadati = new global::MoreInfoBase();



            global::RapportoDiVersamentoFile objRapportoDiVersamentoFile = new global::RapportoDiVersamentoFile();



            objRapportoDiVersamentoFile.ID = file.ID.Value;
            objRapportoDiVersamentoFile.ditta = ClsFramework.CodiceDitta;
            objRapportoDiVersamentoFile.Categoria = objDoc.IdCategoria.Value.ToString();
            objRapportoDiVersamentoFile.idCampo = objDoc.IdDocumento.Value.ToString();
            objRapportoDiVersamentoFile.NomeFile = file.Path;
            objRapportoDiVersamentoFile.Oggetto = tipoDocumento;



            // The hash is labelled "SHA-256" in both the index and the receipt; the value itself
            // comes from TrovaImprontaFile.
            objRapportoDiVersamentoFile.Hash = new global::RapportoDiVersamentoFileHash();
            objRapportoDiVersamentoFile.Hash.Value = impronta;
            objRapportoDiVersamentoFile.Hash.function = "SHA-256";


            if (bMetdatiOk)
            {
                // Metadata are built only when bMetdatiOk is true. On success they become the
                // file's MoreInfo item; on failure the file keeps a MoreInfo that only names the
                // schema.
                if (!CreaMetadati(objDoc, copiafile, CodLotto, tipoDocumento, RespConserv_CodFiscale, RespConserv_Cognome
                              , bnotifica
                              , ref _Metadati
                              , ref objMetadati
                              , ref ElncoTagXmlReplace
                              , ref errorInterno))
                {

                    bret = false;

                    Errore = Errore + errorInterno + System.Environment.NewLine;

                    Errori = Errori + errorInterno + System.Environment.NewLine;
                }
                else
                {
                    file.MoreInfo.Item = objMetadati;
                }
            }


            // The file is added to the group even when the checks above failed, so the index lists
            // every document of the lot.
            listFile.Add(file);

            objRapportoDiVersamentoFile.Firma = new global::RapportoDiVersamentoFileFirma();
            objRapportoDiVersamentoFile.Firma.NomeCognome = RespConserv_Cognome;
            objRapportoDiVersamentoFile.Firma.CodFiscale = RespConserv_CodFiscale;
            // The entry is KO whenever any message reached Errori for this document, and those
            // messages become its notes.
            if (Errori != string.Empty)
            {
                objRapportoDiVersamentoFile.EsitoVersamento = C_ESITO_VERSATO_KO;
                objRapportoDiVersamentoFile.NoteVersamento = Errori;
            }
            else
                objRapportoDiVersamentoFile.EsitoVersamento = C_ESITO_VERSATO_OK;

            lstVersamentoFile.Add(objRapportoDiVersamentoFile);
        }

        /// <summary>
        /// Procedura che crea i metadati essenziali
        /// </summary>
        /// <param name="doc"></param>
        /// <param name="CodLotto"></param>
        /// <param name="_Metadati"></param>
        /// <param name="tipoDocumento"></param>
        /// <param name="RespConserv_CodFiscale"></param>
        /// <param name="RespConserv_Cognome"></param>
        /// <param name="ElncoTagXmlReplace"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        static bool CreaMetadati(
                    ClsDocumento doc
                    , string sPathCompletoFile
                    , int codLotto
                    , string tipoDocumento
                    , string RespConserv_CodFiscale
                    , string RespConserv_Cognome
                    , bool bnotifica
                    , ref string _Metadati
                    , ref global::MoreInfoBase info
                    , ref List<string> ElncoTagXmlReplace
                    , ref string Errore)
        {
            try
            {
                // info is replaced with a new object, so nothing the caller passed in is reused.
                info = new global::MoreInfoBase();
                info.MetadatiIndici = new global::MoreInfoBaseMetadatiIndici();

                //Valorizzo i metati di conservazione generale
                bool ret = ClsPacchettoConservazione.CreaMetadatiEssenziali(doc, tipoDocumento, sPathCompletoFile, RespConserv_CodFiscale, RespConserv_Cognome, info, bnotifica, ref Errore);


                info.MetadatiIndici.IndiciRicerca = new global::MoreInfoBaseMetadatiIndiciIndiciRicerca();
                // With company "01", category 5 and document 42 the tag is
                // "TAGXMLREPLACE_01_5_42". It is stored as the IndiciRicerca value and added to
                // ElncoTagXmlReplace even when the essential metadata failed, so every document
                // reaching this method gets a placeholder for ReadAndReplace.
                string tag = "TAGXMLREPLACE_" + ClsFramework.CodiceDitta + "_" + doc.IdCategoria.ToString() + "_" + doc.IdDocumento.ToString();
                info.MetadatiIndici.IndiciRicerca.TAG_XML_REPLACE = tag;

                ElncoTagXmlReplace.Add(tag);

                return ret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                RisultatoOperazione.NonEffettuato,
                                                "CreaMetadati ",
                                                ex.ToString());

                Errore = ex.ToString();
                return false;
            }

        }

        /// <summary>
        /// Procedura che crea l'XSD del file xml dei metadati dei vari documenti
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="PathPacchetto"></param>
        /// <param name="PathSchema"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        static bool CreaXSDMoreInfoDocumento(Int32 CodLotto, string PathPacchetto, ref string PathSchema, ref string PathSchemaNotifiche, ref int idtipodocumento, ref bool bFinNotifiche, ref string Errore)
        {
            try
            {
                ClsASLottiTestata _ClsASLottiTestata = ClsASLottiTestata.GetByPk(CodLotto);

                var tipodoc = new ClsTipoDocumento(null);
                tipodoc.ValorizzaClasseTipoDocumentoByCodice(_ClsASLottiTestata.TipoDocumento);


                // idtipodocumento reads .Value, so a lot with no document type throws here and the
                // catch returns false.
                idtipodocumento = _ClsASLottiTestata.TipoDocumento.Value;


                //lettura struttura MetadatiIndici.Metadati per l'xsd nel tipo documento
                List<XmlSchemaElement> _ElencoMetadati = new List<XmlSchemaElement>();
                foreach (CorpoTipoDocumento objCorpoTipoDocumento in tipodoc.CorpoTipoDocumento)
                {
                    XmlSchemaElement item = new XmlSchemaElement();
                    string AttributoConservazione = "";
                    // A field with no stored conservation attribute gets a name derived from its
                    // description by GetTagFormattato. That name is saved back to the field row
                    // with Update, so later runs reuse it.
                    if (objCorpoTipoDocumento.AttributoConservazione != null && objCorpoTipoDocumento.AttributoConservazione != string.Empty)
                    {
                        AttributoConservazione = objCorpoTipoDocumento.AttributoConservazione;
                    }
                    else
                    {

                        AttributoConservazione = GetTagFormattato(objCorpoTipoDocumento.Descrizione);
                        objCorpoTipoDocumento.AttributoConservazione = AttributoConservazione;

                        // If another field of the same document type already stores the derived
                        // name, the run stops with Err1094 before anything is saved. A derived
                        // name is therefore never saved while another field of the type already
                        // holds it.
                        if (CorpoTipoDocumento.GetByCodTipoDocumentoAttributoConservazione(_ClsASLottiTestata.TipoDocumento.Value, AttributoConservazione) != null)
                        {
                            Errore = Errore + clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1094, objCorpoTipoDocumento.Descrizione);
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                RisultatoOperazione.NonEffettuato,
                                                "CreaXSDMoreInfoDocumento - Lotto: " + CodLotto.ToString(),
                                                Errore);
                            return false;
                        }

                        objCorpoTipoDocumento.Update();
                    }
                    item.Name = AttributoConservazione;


                    // Field type codes map to XML Schema types: "A" to string, "N" to integer, "D"
                    // to dateTime and "V" to decimal. Any other code leaves the element without a
                    // type name.
                    switch (objCorpoTipoDocumento.Tipo)
                    {
                        case @"A":
                            item.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                            break;
                        case @"N":
                            item.SchemaTypeName = new XmlQualifiedName("integer", "http://www.w3.org/2001/XMLSchema");
                            break;
                        case @"D":
                            item.SchemaTypeName = new XmlQualifiedName("dateTime", "http://www.w3.org/2001/XMLSchema");
                            break;
                        case @"V":
                            item.SchemaTypeName = new XmlQualifiedName("decimal", "http://www.w3.org/2001/XMLSchema");

                            break;
                    }


                    _ElencoMetadati.Add(item);
                }


                // The schema file name is the package id from GetIdPacchetto, then "_MoreInfo_",
                // then the document type description, with a .xsd extension. It is only a file
                // name; CreaFileXSD places it in the package folder.
                PathSchema = GetIdPacchetto(CodLotto) + "_MoreInfo_" + tipodoc.TestaTipoDocumento.Descrizione + @".xsd";
                // Both schemas are built from the same base file, NOME_FILE_SCHEMA_BASE, under the
                // application's Xsd folder.
                string xsdPath = Path.Combine(ClsFramework.PathApplicazione, Path.Combine("Xsd", NOME_FILE_SCHEMA_BASE));
                bool bret = CreaFileXSD(PathPacchetto, PathSchema, ref Errore, _ElencoMetadati, xsdPath);

                if (bret)
                {
                    //Verifico se il lotto è composto da una o più fatture elettroniche e se deve contenere le notifiche
                    bool bFinNotificheOut = false;
                    // Asks whether the lot holds electronic invoices with notifications. If that
                    // check fails, the method returns false even though the first XSD has already
                    // been written.
                    bret = _ClsASLottiTestata.bLottoConFattureElettronicheConNotificheSDI(ref bFinNotificheOut, ref Errore);
                    if (bret && bFinNotificheOut)
                    {
                        bFinNotifiche = true;
                        //creo xsd per le notifiche
                        XmlSchemaElement item = new XmlSchemaElement();
                        item.Name = "datanotifica";
                        item.SchemaTypeName = new XmlQualifiedName("dateTime", "http://www.w3.org/2001/XMLSchema");
                        _ElencoMetadati.Add(item);

                        XmlSchemaElement item_1 = new XmlSchemaElement();
                        item_1.Name = "tiponotifica";
                        item_1.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                        _ElencoMetadati.Add(item_1);

                        XmlSchemaElement item_2 = new XmlSchemaElement();
                        item_2.Name = "identificativonotifica";
                        item_2.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                        _ElencoMetadati.Add(item_2);

                        XmlSchemaElement item_3 = new XmlSchemaElement();
                        item_3.Name = "messaggeid";
                        item_3.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                        _ElencoMetadati.Add(item_3);

                        XmlSchemaElement item_4 = new XmlSchemaElement();
                        item_4.Name = "iddocumentopadre";
                        item_4.SchemaTypeName = new XmlQualifiedName("string", "http://www.w3.org/2001/XMLSchema");
                        _ElencoMetadati.Add(item_4);



                        PathSchemaNotifiche = GetIdPacchetto(CodLotto) + "_MoreInfo_Notifiche_" + tipodoc.TestaTipoDocumento.Descrizione + @".xsd";
                        bret = CreaFileXSD(PathPacchetto, PathSchemaNotifiche, ref Errore, _ElencoMetadati, xsdPath);
                    }
                }
                return bret;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                RisultatoOperazione.NonEffettuato,
                                                "CreaXSDMoreInfoDocumento - Lotto: " + CodLotto.ToString(),
                                                ex.ToString());

                Errore = ex.ToString();
                return false;
            }
        }


        /// <summary>
        /// Procedura cche torna il tag formattato senza gli accenti e con il find and replace
        /// </summary>
        /// <param name="Descrizione"></param>
        /// <returns></returns>
        public static string GetTagFormattato(string Descrizione)
        {
            // Lower-cases the description and strips spaces, "_", "-", "\", "|", "!", "%",
            // parentheses and dots. Accented vowels become plain ones, "£" becomes "l" and "$"
            // becomes "s". For example, "Data Emissione" gives "dataemissione" and "Importo
            // (Netto)" gives "importonetto"; any other character is kept.
            return Descrizione.ToLower().Replace(" ", "").Replace("_", "").Replace("-", "").Replace("à", "a").Replace("è", "e").Replace("ì", "i").Replace("ò", "o").Replace("ù", "u").Replace("£", "l").Replace("\\", "").Replace("|", "").Replace("!", "").Replace("$", "s").Replace("%", "").Replace("(", "").Replace(")", "").Replace(".", "");
        }

        /// <summary>
        /// Metodo per la creazione dello schema xml con i metadati
        /// </summary>
        /// <param name="PathPacchetto"></param>
        /// <param name="PathSchema"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        static Boolean CreaFileXSD(string PathPacchetto, string PathSchema, ref string Errore, List<XmlSchemaElement> elencoIndiciRicerca, string xsdPath)
        {
            XmlSchemaSet schemas = new XmlSchemaSet();
            // The base schema at xsdPath is compiled so that element types can be navigated. The
            // loop keeps the last schema in the set, and that schema is the one edited and
            // written.
            schemas.Add("http://www.w3.org/2001/XMLSchema", xsdPath);
            schemas.Compile();
            XmlSchema schema = null;
            foreach (object sourceSchemaObject in schemas.Schemas())
                schema = (XmlSchema)sourceSchemaObject;


            // Walks from the MetadatiIndici element to its sequence child IndiciRicerca and then
            // to that element's own sequence. In that sequence the placeholder element named
            // TAG_REPLACE is removed and the given elements are appended in list order.
            foreach (XmlSchemaElement element in schema.Elements.Values)
            {
                if (element.QualifiedName.Name.Equals("MetadatiIndici"))
                {
                    XmlSchemaComplexType complexType = element.ElementSchemaType as XmlSchemaComplexType;
                    if (complexType != null)
                    {
                        XmlSchemaSequence group = complexType.ContentTypeParticle as XmlSchemaSequence;
                        if (group != null)
                        {
                            foreach (XmlSchemaObject element1 in group.Items)
                            {

                                XmlSchemaElement subelement = (XmlSchemaElement)(element1);
                                if (subelement.QualifiedName.Name.ToLower().Equals(@"IndiciRicerca".ToLower()))
                                {

                                    XmlSchemaComplexType complexElement = subelement.ElementSchemaType as XmlSchemaComplexType;
                                    XmlSchemaSequence group1 = complexElement.Particle as XmlSchemaSequence;
                                    XmlSchemaElement tmp = null;
                                    foreach (XmlSchemaObject le in group1.Items)
                                    {
                                        XmlSchemaElement ltem = (XmlSchemaElement)(le);
                                        if (ltem.QualifiedName.Name.Equals(TAG_REPLACE))
                                        {
                                            tmp = ltem;
                                        }
                                    }
                                    // The placeholder is removed only after the loop, because
                                    // changing Items while it is being enumerated would throw.
                                    if (tmp != null)
                                        group1.Items.Remove(tmp);

                                    foreach (XmlSchemaElement ltem1 in elencoIndiciRicerca)
                                        group1.Items.Add(ltem1);





                                }

                            }
                        }
                    }
                }
            }
            // The schema object was edited after compilation, so it is reprocessed and the set is
            // compiled again before ScriviXsd writes it as PathSchema in the package folder.
            schemas.Reprocess(schema);
            schemas.Compile();
            return GestoreFiles.ClsGestoreFiles.ScriviXsd(PathPacchetto, PathSchema, schema, true, ref Errore);
        }

        /// <summary>
        /// Procedure controlli in input necessari per poter eseguire per la creazione di un pacchettodiconservazione
        /// </summary>
        /// <param name="CodLotto"></param>
        /// <param name="Errore"></param>
        /// <returns></returns>
        static bool ControlliInizialiPDV(Int32 CodLotto, ref string Errore)
        {
            try
            {

                // The shared base checks run first, and their failure returns with the Errore they
                // set.
                if (ControlliIniziali(CodLotto, ref Errore) == false)
                {
                    return false;
                }

                //devo andare a filtrare i gruppi per verificare se è stato inserito
                ClsRALVENIAParametri objClsRALVENIAParametri = new ClsRALVENIAParametri(null);

                objClsRALVENIAParametri = ClsRALVENIAParametri.GetRecordParametri();


                //devo andare a verificare che è presente il CodGruppo
                if (String.IsNullOrEmpty(objClsRALVENIAParametri.CodGruppo))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1062);

                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato,
                                                    RisultatoOperazione.NonEffettuato,
                                                    CodLotto.ToString(),
                                                    Errore);
                    return false;
                }



                // If the user may not sign lots, the message returned by
                // IsUtenteAbilitatoFirmaLotti is replaced with Err1567.
                if (!ClsUtenti.IsUtenteAbilitatoFirmaLotti(out Errore))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1567);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato,
                                                    RisultatoOperazione.NonEffettuato,
                                                    CodLotto.ToString(),
                                                    Errore);
                    return false;
                }
                //diventa semmpre obbligatorio il codice gruppo

                var _Gruppi_AssociazioneUtenti = DB.Gruppi_AssociazioneUtenti.GetBy_Utente(ClsFramework.Login)
                                                                                .FindAll(x => x.CodGruppo == objClsRALVENIAParametri.CodGruppo);


                // The current login must belong to the configured group. An empty match list stops
                // the run with Err1063, which names the group code.
                if (_Gruppi_AssociazioneUtenti == null | _Gruppi_AssociazioneUtenti.Count == 0)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err1063, objClsRALVENIAParametri.CodGruppo);

                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato,
                                                    RisultatoOperazione.NonEffettuato,
                                                    CodLotto.ToString(),
                                                    Errore);
                    return false;
                }

                // All checks passed. Nothing has been created yet, so the caller can start
                // building the package folder.
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura,
                                                RisultatoOperazione.NonEffettuato,
                                                "ControlliIniziali. Lotto: " + CodLotto.ToString(),
                                                ex.ToString());

                // An exception in any check is logged with the lot code, replaces Errore and
                // counts as a failed check.
                Errore = ex.ToString();
                return false;
            }
        }
        #endregion


    }
}
#endregion
