using System;
using System.Collections.Generic;
using System.Linq;
using System.Data;
using System.Windows.Forms;
using TelerikWinFormGriglie;
using Telerik.WinControls.UI;
using Utility;
using WelreNia;
using UtilityInterfaccia;
using System.Xml.Linq;
using IntegrazioneSdk;

namespace IntegrazioneSdk
{
    /// <summary>
    /// Classe Generica con Funzioni principali del Business richiamate da SDK
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Metodo per l'archiviazione di un file con Barcode generico
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="Barcode"></param>
        /// <param name="bMantieniFile"></param>
        /// <param name="sError"></param>
        /// <returns></returns>
        public bool SDKArchiviazioneTramiteBarcodeGenerici(ClsBusSalvataggio busSalvataggioSDK, string Barcode, bool bMantieniFile, out string sError)
        {
            sError = string.Empty;
            bool bRetVal = true;

            try
            {
                //Dati di connessione al db
                string sUtenteValido = busSalvataggioSDK.UtenteBUS;
                string sDittaPerLogin = busSalvataggioSDK.DittaBUS;
                //istanzio la classe documento
                GestoreFramework.ClsDocumento cDocumento = new GestoreFramework.ClsDocumento(this);

                //Controllo Login
                if (Login(sUtenteValido, busSalvataggioSDK.AziendaBus, sDittaPerLogin))
                {
                    //istanzio la classe di tipo info salvataggio
                    GestoreFramework.ClsInfoBus infoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    cDocumento.BusSalvataggio = infoSalvataggio;
                    //Controllo mappatura
                    bRetVal = cDocumento.ControllaMappatura(cDocumento.BusSalvataggio, false, out sError);

                    //Se la mappatura è corretta
                    if (bRetVal)
                    {
                        //controllo che sia presente il percorso base degli indicizzati
                        string sCartellaBase = string.Empty;
                        if (!GetCartellaBaseFileIndicizzati(out sCartellaBase, out sError))
                        {
                            return false;
                        }
                        //controllo che sia presente il percorso base dei reindicizzati
                        string sNomeFileDestinazione = string.Empty;
                        if (!GetCartellaBaseFileReIndicizzati(sUtenteValido, out sNomeFileDestinazione, out sError))
                        {
                            return false;
                        }
                        //recupero valori da rubrica
                        int iCategoriaGenericaBarcode = -1;
                        string sCodiceOggettoBarcodeGenerici = "";
                        if (!GetCategoriaGenericaBarcode(out iCategoriaGenericaBarcode, out sCodiceOggettoBarcodeGenerici, out sError))
                        {
                            sError += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONF_NO_ARCH_BARCODE_FISSO);
                            return false;
                        }
                        if (!GestisciBarcodeGenerici)
                        {
                            sError += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONF_NO_GESTIONE_BARCODE_GENERICI);
                            return false;
                        }

                        //leggo categoria archivizione
                        cDocumento.BusSalvataggio = infoSalvataggio;
                        string FinderRetCatDescrizione = string.Empty;
                        string FinderRetCatNome = string.Empty;
                        List<int> listCategorieArchiviazione = cDocumento.BusSalvataggio.GetCategorieArchiviazione(out FinderRetCatDescrizione, out FinderRetCatNome, false, true, false);
                        if (listCategorieArchiviazione == null || listCategorieArchiviazione.Count < 1)
                        {
                            sError += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONF_NO_CATEGORIA_ARCHIVIAZIONE_BARCODE_GENERICI);
                            return false;
                        }
                        if (listCategorieArchiviazione.Count > 1)
                        {
                            sError += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONF_MAPPATURA_INCOERENTE_BARCODE_GENERICI);
                            return false;
                        }

                        //leggo il file nella categoria Generica Barcode gia archiviali con quel barcode
                        Dictionary<int, string> dBarcodes = GestoreFramework.ClsDocumento.GetListaIdDocumentiNomeFileByBarcode(iCategoriaGenericaBarcode, Barcode, this);
                        if (dBarcodes == null)
                        {
                            sError += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONF_NESSUN_ARCHIVIATO_SENZA_BARCODE_GENERICI, Barcode);                                
                            return false;
                        }
                        else if (dBarcodes.Count == 0)
                        {
                            sError += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONF_NESSUN_ARCHIVIATO_SENZA_BARCODE_GENERICI, Barcode);
                            return false;
                        }

                        else if (dBarcodes.Count > 1)
                        {
                            sError += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.CONF_NON_UNIVOCO_SENZA_BARCODE_GENERICI, Barcode);
                            return false;
                        }
                        //se c'è ok
                        KeyValuePair<int, string> kvp = dBarcodes.AsEnumerable().First();
                        int iIdDocumentoFinder = kvp.Key;
                        GestoreFramework.ClsDocumento docRicerca = GestoreFramework.ClsDocumento.GetDocumentoById(iCategoriaGenericaBarcode, iIdDocumentoFinder, false, false);
                        string sFileGenericoBarcodeFinder = docRicerca.PathCompletoFile;
                        //copio il file in CartBase
                        string outCopia = string.Empty;
                        GestoreFiles.ClsGestoreFiles.CopiaFile(sFileGenericoBarcodeFinder, sNomeFileDestinazione, out outCopia, GestoreFramework.TipoImpersonator.NTS_UTENZA_SISTEMA);
                        string sError2 = string.Empty;

                        //recupero il file e lo carico a memoria
                        //coffig la classe documento in base alla categoria rubrica
                        GestoreFramework.ClsDocumento gDoc = GestoreFramework.ClsDocumento.GetDocumentoById(listCategorieArchiviazione[0], 0, false);
                        //config il business di salvataggio sul doc
                        gDoc.BusSalvataggio = cDocumento.BusSalvataggio;
                        //carico i valori di default nell'oggetto
                        if (!gDoc.AggiornaAtributiDaMappatura(out sError2))
                        {
                            return false;
                        }
                        //specifico il file da scaricare con il suo path
                        gDoc.LoadStreamFromfile(outCopia, false);
                        //specifico il file da scaricare con il suo path
                        gDoc.PathCompletoFile = outCopia;
                        //specifico il file di scaricare de salvare con il suo path
                        gDoc.PathCompletoFileDowload = outCopia;
                        string sNomeFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(outCopia);
                        gDoc.SetNomeFile(sNomeFile);
                        gDoc.MantieniFileOriginale = false;

                        //valorizzo campo barcode e salvo il file
                        gDoc.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("BarcodeNTSP")).Valore = Barcode;
                        if (!gDoc.SalvaDocumento())
                        {
                            return false;
                        }

                        if (!bMantieniFile)
                        {
                            docRicerca.CancellaDocumento();
                        }
                    }
                }
                else
                {
                    bRetVal = false;
                }

                return bRetVal;
            }
            catch (Exception ex)
            {
                sError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Controlla se ci sono i vecchi files archiviati in automatico  
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="ListaIdDocumenti"></param>
        /// <param name="bEsistonoFileFirmati"></param>
        /// <param name="bEsistonoFileAssociatiALottiAperti"></param>
        /// <param name="bEsistonoFileAssociatiALottiNonAperti"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKCheckVecchiFilesArchiviatiAutomaticamente(ClsBusSalvataggio busSalvataggioSDK, int CodiceCategoria, out List<int> ListaIdDocumenti, out bool bEsistonoFileFirmati, out bool bEsistonoFileAssociatiALottiAperti, out bool bEsistonoFileAssociatiALottiNonAperti, out string MsgError)
        {
            bEsistonoFileFirmati = false;
            bEsistonoFileAssociatiALottiAperti = false;
            bEsistonoFileAssociatiALottiNonAperti = false;
            ListaIdDocumenti = new List<int>();
            MsgError = string.Empty;

            try
            {

                bool bRetVal = true;
                //Dati di connessione al db
                string sUtenteValido = busSalvataggioSDK.UtenteBUS;
                string sDittaPerLogin = busSalvataggioSDK.DittaBUS;
                //istanzio la classe documento
                GestoreFramework.ClsDocumento cDocumento = new GestoreFramework.ClsDocumento(this);
                //Controllo Login
                if (Login(sUtenteValido, busSalvataggioSDK.AziendaBus, sDittaPerLogin))
                {

                    //istanzio la classe di tipo info salvataggio
                    GestoreFramework.ClsInfoBus infoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    cDocumento.BusSalvataggio = infoSalvataggio;
                    //Controllo mappatura
                    bRetVal = cDocumento.ControllaMappatura(cDocumento.BusSalvataggio, false, out MsgError);

                    if (bRetVal)
                    {
                        //azzero serie e registro
                        infoSalvataggio.Serie = cDocumento.BusSalvataggio.Serie;
                        infoSalvataggio.Registro = cDocumento.BusSalvataggio.Registro;
                        //ricarlo i dati di serie e registro su cDocumento
                        cDocumento.BusSalvataggio = infoSalvataggio;

                        bool bConservazionePrimaNota = false;
                        bool bFascicolo = false;
                        if (infoSalvataggio.Provenienza == enumTipoProvenienza.DOCER)
                        {
                            bConservazionePrimaNota = true;
                        }
                        else if (infoSalvataggio.Provenienza == enumTipoProvenienza.FASCICOLAZIONE)
                        {
                            bFascicolo = true;
                        }

                        Dictionary<int, List<int>> dresult = GestoreFramework.ClsDocumento.GetVersioneAttiva(cDocumento.BusSalvataggio.GetRicercaDocumenti(true, bConservazionePrimaNota, bFascicolo, CodiceCategoria));
                        if (dresult != null)
                        {
                            // ciclo su tutti i documenti e segnalo firme e lotti aperti
                            foreach (KeyValuePair<int, List<int>> dInfo in dresult)
                            {
                                //Controllo se ci sono documenti firmati
                                if (GestoreFramework.ClsDocumento.chkFirmati(dInfo.Value, dInfo.Key))
                                {
                                    bEsistonoFileFirmati = true;
                                }

                                //Controllo se ci sono documenti associati a lotti aperti
                                if (GestoreFramework.ClsDocumento.chkIsInlotto(dInfo.Value, dInfo.Key))
                                {
                                    bEsistonoFileAssociatiALottiAperti = true;
                                }

                                foreach (int IdDocumento in dInfo.Value)
                                {
                                    ListaIdDocumenti.Add(IdDocumento);
                                    //Controllo se il documento è associato a un lotto chiuso o firmato
                                    int codLotto;
                                    if (bEsistonoFileAssociatiALottiAperti && GestoreFramework.ClsArchiviazSostitutiva.IsRecordAssociatoALotto(dInfo.Key, IdDocumento, out codLotto) &&
                                        GestoreFramework.ClsArchiviazSostitutiva.GetStatoLotto(codLotto) != ClsStrutture.enumStatoLotto.Aperto)
                                    {
                                        bEsistonoFileAssociatiALottiNonAperti = true;
                                    }
                                }
                            }
                        }
                    }
                }
                else
                {
                    bRetVal = false;
                }
                return bRetVal;
            }
            catch (Exception ex)
            {
                MsgError += " " + ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Restituisce tutte le categorie associabili ad un file ricercate con i parametri forniti
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="primaNota"></param>
        /// <param name="categorie"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKGetCategorieAssociate(ClsBusSalvataggio busSalvataggioSDK, bool primaNota, out List<int> categorie, out string MsgError)
        {
            return SDKGetCategorieAssociate(busSalvataggioSDK, primaNota, false,out categorie, out MsgError);
        }

        /// <summary>
        /// Ricerca categorie associabili
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="primaNota"></param>
        /// <param name="categorie"></param>
        /// <param name="bArchiviazioneMassiva"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKGetCategorieAssociate(ClsBusSalvataggio busSalvataggioSDK, bool primaNota, out List<int> categorie, bool bArchiviazioneMassiva, out string MsgError)
        {
            return SDKGetCategorieAssociate(busSalvataggioSDK, primaNota, out categorie, bArchiviazioneMassiva,false, out MsgError);

        }

        /// <summary>
        /// Ricerca categorie associabili
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="primaNota"></param>
        /// <param name="b_BypassSerieRegistroPrimaNota"></param>
        /// <param name="categorie"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKGetCategorieAssociate(ClsBusSalvataggio busSalvataggioSDK, bool primaNota, bool b_BypassSerieRegistroPrimaNota, out List<int> categorie, out string MsgError)
        {
            return SDKGetCategorieAssociate(busSalvataggioSDK, primaNota, out categorie, false, b_BypassSerieRegistroPrimaNota, out MsgError);

        }

        /// <summary>
        /// Ricerca categorie associabili
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="primaNota"></param>
        /// <param name="categorie"></param>
        /// <param name="bArchiviazioneMassiva"></param>
        /// <param name="b_BypassSerieRegistroPrimaNota"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKGetCategorieAssociate(ClsBusSalvataggio busSalvataggioSDK, bool primaNota, out List<int> categorie,bool bArchiviazioneMassiva,bool b_BypassSerieRegistroPrimaNota, out string MsgError)
        {
            MsgError = string.Empty;
            bool bRetVal = true;
            categorie = new List<int>();
            try
            {
                if (busSalvataggioSDK.ListaInfoSalvataggio == null)
                {
                    busSalvataggioSDK.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                }

                GestoreFramework.ClsDocumento cDocumento = new GestoreFramework.ClsDocumento(this);

                //Dati di connessione al db
                string sUtenteValido = busSalvataggioSDK.UtenteBUS;
                string sDittaPerLogin = busSalvataggioSDK.DittaBUS;

                //Istanzio la classe di accesso ai dati
                cDocumento = new GestoreFramework.ClsDocumento(this);

                //Controllo Login
                bRetVal = Login(sUtenteValido, busSalvataggioSDK.AziendaBus, sDittaPerLogin);
                if (bRetVal)
                {
                    //istanzio la classe di tipo info salvataggio
                    GestoreFramework.ClsInfoBus infoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    cDocumento.BusSalvataggio = infoSalvataggio;
                    //azzero serie e registro
                    infoSalvataggio.Serie = cDocumento.BusSalvataggio.Serie;
                    infoSalvataggio.Registro = cDocumento.BusSalvataggio.Registro;
                    //ricarlo i dati di serie e registro su cDocumento
                    cDocumento.BusSalvataggio = infoSalvataggio;

                    cDocumento.BusSalvataggio.ListaInfoSalvataggio = InserisciCampiDaPrincipale(infoSalvataggio.ListaInfoSalvataggio);

                    //Eseguo la ricerca/lettura della rubrica
                    string outError = string.Empty;
                    string outCatError = string.Empty;

                    //ricerco categorie da associare ai documenti
                    bool bConservazionePrimaNota = false;
                    bool bFascicolo = false;
                    if (infoSalvataggio.Provenienza == enumTipoProvenienza.DOCER)
                    {
                        bConservazionePrimaNota = true;
                    }
                    else if (infoSalvataggio.Provenienza == enumTipoProvenienza.FASCICOLAZIONE)
                    {
                        bFascicolo = true;
                    }

                    categorie = cDocumento.BusSalvataggio.GetCategorieArchiviazione(out outError, out outCatError, bConservazionePrimaNota, bFascicolo, primaNota, bArchiviazioneMassiva, b_BypassSerieRegistroPrimaNota);
                }
                else
                {
                    return false;
                }
                return bRetVal;

            }
            catch (Exception ex)
            {
                MsgError += ex.ToString();
                return false;
            }
        }
        /// <summary>
        /// Cambio chiavi
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKCambiaChiaviAssociazioni(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            bool bRetVal = true;
            MsgError = string.Empty;

            //Dati di connessione al db
            string sUtenteValido = busSalvataggioSDK.UtenteBUS;
            string sDittaPerLogin = busSalvataggioSDK.DittaBUS;
            //istanzio la classe documento
            GestoreFramework.ClsDocumento cDocumento = new GestoreFramework.ClsDocumento(this);

            //Controllo Login
            if (Login(sUtenteValido, busSalvataggioSDK.AziendaBus, sDittaPerLogin))
            {
                //istanzio la classe di tipo info salvataggio
                GestoreFramework.ClsInfoBus infoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                cDocumento.BusSalvataggio = infoSalvataggio;
                //Controllo mappatura
                bRetVal = cDocumento.ControllaMappatura(cDocumento.BusSalvataggio, false, out MsgError);

                //Se la mappatura è corretta
                if (bRetVal)
                {
                    //ricerco i tipi campi da aggiornare SUL PRINCIPALE
                    int index = infoSalvataggio.GetIndexPrincipale();
                    Dictionary<string, string> tempKey = infoSalvataggio.ListaInfoSalvataggio[index].ListCampiValore;

                    //azzero serie e registro
                    infoSalvataggio.Serie = cDocumento.BusSalvataggio.Serie;
                    infoSalvataggio.Registro = cDocumento.BusSalvataggio.Registro;

                    //ricarlo i dati di serie e registro su cDocumento
                    cDocumento.BusSalvataggio = infoSalvataggio;

                    // ricerco i doc da aggiornare
                    Dictionary<int, List<int>> dresult = cDocumento.BusSalvataggio.GetRicercaDocumenti(false);

                    string outError = "";
                    string valore = "";
                    foreach (KeyValuePair<int, List<int>> dInfo in dresult)
                    {
                        foreach (int iIdDocumento in dInfo.Value)
                        {
                            GestoreFramework.ClsDocumento doc = GestoreFramework.ClsDocumento.GetDocumentoById(dInfo.Key, iIdDocumento, false);
                            List<int> idsLocal = cDocumento.BusSalvataggio.GetIdRicercaPrincipali(false, dInfo.Key, iIdDocumento);
                            foreach (int id in idsLocal)
                            {
                                foreach (ClsInfoSalvataggio infoSal in doc.BusSalvataggio.ListaInfoSalvataggio)
                                {
                                    if (infoSal.ID == id)
                                    {
                                        //reimposto la ricerca per reimpostare i valori originali
                                        foreach (KeyValuePair<string, string> kvl in tempKey)
                                        {
                                            if (infoSal.ListCampiValore.TryGetValue(kvl.Key, out valore))
                                            {
                                                infoSal.ListCampiValore[kvl.Key] = string.Empty;
                                            }
                                        }

                                        for (int i = 0; i < infoSalvataggio.ListaInfoSalvataggio.Count; i++)
                                        {
                                            if (i != index)
                                            {
                                                foreach (KeyValuePair<string, string> kvl in infoSalvataggio.ListaInfoSalvataggio[i].ListCampiValore)
                                                {
                                                    if (infoSal.ListCampiValore.TryGetValue(kvl.Key, out valore))
                                                    {
                                                        infoSal.ListCampiValore[kvl.Key] = kvl.Value;
                                                    }
                                                }
                                            }
                                        }
                                    }

                                }

                            }
                            //salvo sul db
                            if (!doc.BusSalvataggio.salva(doc.IdDocumento.Value, doc.IdCategoria.Value, out outError))
                            {
                                return false;
                            }


                        }

                    }
                }

                return bRetVal;
            }
            else
            {
                bRetVal = false;
            }

            return bRetVal;
        }

        /// <summary>
        /// Cancella dati non proprietari dall'ultimo registro
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKCancellaDatiNonProprietari(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            bool bRetVal = true;
            MsgError = string.Empty;

            //Dati di connessione al db
            string sUtenteValido = busSalvataggioSDK.UtenteBUS;
            string sDittaPerLogin = busSalvataggioSDK.DittaBUS;
            //istanzio la classe documento
            GestoreFramework.ClsDocumento cDocumento = new GestoreFramework.ClsDocumento(this);

            //Controllo Login
            if (Login(sUtenteValido, busSalvataggioSDK.AziendaBus, sDittaPerLogin))
            {
                //istanzio la classe di tipo info salvataggio
                GestoreFramework.ClsInfoBus infoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                cDocumento.BusSalvataggio = infoSalvataggio;
                //Controllo mappatura
                bRetVal = cDocumento.ControllaMappatura(cDocumento.BusSalvataggio, false, false, out MsgError);

                //Se la mappatura è corretta
                if (bRetVal)
                {
                    //azzero serie e registro
                    infoSalvataggio.Serie = cDocumento.BusSalvataggio.Serie;
                    infoSalvataggio.Registro = cDocumento.BusSalvataggio.Registro;

                    //ricarlo i dati di serie e registro su cDocumento
                    cDocumento.BusSalvataggio = infoSalvataggio;

                    //ricerco i doc principali Id-Oggetto a pagina 0
                    Dictionary<int, List<int>> dresultPrincipali = cDocumento.BusSalvataggio.GetRicercaDocumenti(true);
                    //ricerco i dati da mantenere ora utilizzo la query dei non principali (per gestire i salvataggi non principali inseribili manualmente)
                    Dictionary<int, List<int>> dresultTotali = cDocumento.BusSalvataggio.GetRicercaDocumentiNonPrincipali(true);

                    //ripulisco da tutti i record che non appartengono al principale
                    string outError = "";
                    foreach (KeyValuePair<int, List<int>> dInfoTotali in dresultTotali)
                    {
                        foreach (int docTotali in dInfoTotali.Value)
                        {
                            bool bTrovato = false;
                            foreach (KeyValuePair<int, List<int>> dInfoPrincipali in dresultPrincipali)
                            {
                                //se le chiavi coincidono
                                if (dInfoPrincipali.Key == dInfoTotali.Key)
                                {
                                    foreach (int docPr in dInfoPrincipali.Value)
                                    {
                                        if (docPr == docTotali)
                                        {
                                            bTrovato = true;
                                            break;
                                        }
                                    }
                                    break;
                                }
                            }
                            if (!bTrovato)
                            {
                                //preso a pagina1 lo Doc e lo cancello
                                List<int> listaIds = cDocumento.BusSalvataggio.GetIdRicercaNonPrincipali(true, dInfoTotali.Key, docTotali);
                                bool bAnomalia = false;
                                foreach (int idDel in listaIds)
                                {
                                    //se la cancellazione ritorna falso segnalo un anomalia nella cancellazione
                                    if (!cDocumento.BusSalvataggio.delete(docTotali, dInfoTotali.Key, idDel, out outError))
                                    {
                                        bAnomalia = true;
                                        MsgError += "\n" + outError;
                                    }
                                }
                                //se ho trovato delle anomalie di cancellazione non salvo il documento per sicurezza
                                if (bAnomalia)
                                {
                                    return false;
                                }
                            }
                        }
                    }
                    return true;
                }
                else
                {
                    return false;
                }
            }
            else
            {
                bRetVal = false;
            }

            return bRetVal;
        }

        /// <summary>
        /// Cancella Dati
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKCancellaDati(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            return SDKCancellaDati(busSalvataggioSDK, false, out MsgError);
        }

        /// <summary>
        /// Cancella Dati
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKCancellaDati(ClsBusSalvataggio busSalvataggioSDK, bool bCancellaFascicolo, out string MsgError)
        {
            bool bRetVal = true;
            MsgError = string.Empty;

            //Dati di connessione al db
            string sUtenteValido = busSalvataggioSDK.UtenteBUS;
            string sDittaPerLogin = busSalvataggioSDK.DittaBUS;

            //Controllo Login
            if (Login(sUtenteValido, busSalvataggioSDK.AziendaBus, sDittaPerLogin))
            {
                return Cancellazione(busSalvataggioSDK, null, ref MsgError, ref bRetVal, true, bCancellaFascicolo);

            }
            else
            {
                bRetVal = false;
            }

            return bRetVal;
        }

        /// <summary>
        /// Cancella dati e elimina file
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <param name="bret"></param>
        /// <param name="principale"></param>
        /// <returns></returns>
        public static bool Cancellazione(ClsBusSalvataggio busSalvataggioSDK, ref string MsgError, ref bool bret, bool principale)
        {
            return Cancellazione(busSalvataggioSDK, null, ref MsgError, ref bret, principale);
        }
        public static bool Cancellazione(ClsBusSalvataggio busSalvataggioSDK, List<string> ElencoNomiFileOriginale, ref string MsgError, ref bool bret, bool principale, bool bCancellaFascicolo = true)
        {
            GestoreFramework.ClsDocumento cDocumento = new GestoreFramework.ClsDocumento(null);
            //istanzio la classe di tipo info salvataggio
            GestoreFramework.ClsInfoBus infoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
            cDocumento.BusSalvataggio = infoSalvataggio;
            //Controllo mappatura
            bret = cDocumento.ControllaMappatura(cDocumento.BusSalvataggio, false, out MsgError);
            if (bret)
            {
                //azzero serie e registro
                infoSalvataggio.Serie = cDocumento.BusSalvataggio.Serie;
                infoSalvataggio.Registro = cDocumento.BusSalvataggio.Registro;

                //ricarlo i dati di serie e registro su cDocumento
                cDocumento.BusSalvataggio = infoSalvataggio;

                // ricerco i doc da cancellare
                Dictionary<int, List<int>> dresult = cDocumento.BusSalvataggio.GetRicercaDocumenti(principale);

                Dictionary<int, List<int>> dresultExtra = new Dictionary<int, List<int>>();

                //ripulisco l'elenco ottenuto regolarizzando con le chiavi non necessario alla ricerca del campo principale
                foreach (KeyValuePair<int, List<int>> dInfo in dresult)
                {
                    List<int> listExtra = new List<int>();
                    for (int i = dInfo.Value.Count - 1; i >= 0; i--)
                    {
                        if (!GestoreFramework.ClsInfoBus.bPrincipaleUnico(dInfo.Key, dInfo.Value[i]))
                        {
                            listExtra.Add(dInfo.Value[i]);

                            //4) Controllo se ci sono ulteriori salvataggi in base alle chiavi e se ci sono li cancello
                            //mi trovo il mio atto principale
                            List<int> listId = cDocumento.BusSalvataggio.GetIdRicercaPrincipali(true, dInfo.Key, dInfo.Value[i]);

                            bool bAnomalia = false;
                            string outError = string.Empty;
                            foreach (int id in listId)
                            {
                                GestoreFramework.ClsDocumento cDocumentoBusLocal = GestoreFramework.ClsDocumento.GetDocumentoById(dInfo.Key, dInfo.Value[i], false);

                                bool cancellareBus = true;
                                if (ElencoNomiFileOriginale != null)
                                {
                                    String NomeFileOriginale = cDocumentoBusLocal.ValoriCorpo.Find(c => c.CorpoCat.Nome.Equals("NomeFileOriginale")).Valore;
                                    //confronto il nome file originale senza distinzione di maiuscole e spazi
                                    if (ElencoNomiFileOriginale.Find(x => x.ToLower().Trim() == NomeFileOriginale.ToLower().Trim()) == null)
                                    {
                                        cancellareBus = false;
                                    }
                                }
                                if (cancellareBus)
                                {
                                    if (!cDocumentoBusLocal.BusSalvataggio.delete(dInfo.Value[i], dInfo.Key, id, out outError))
                                    {
                                        bAnomalia = true;
                                        MsgError += "\n" + outError;
                                    }
                                }

                            }
                            if (bAnomalia)
                            {
                                return false;
                            }

                            //rimuovo l'elemento dall'array in maniera da eliminare il file dopo aver eliminato gli extra
                            dInfo.Value.Remove(dInfo.Value[i]);
                        }
                    }
                    if (listExtra != null && listExtra.Count > 0)
                    {
                        dresultExtra.Add(dInfo.Key, listExtra);
                    }

                }
                bret = CancellaDocBus(dresult, false);
                if (bret)
                {
                    //Cancella gli altri allegati se extra
                    Dictionary<int, List<int>> dresultTotali = cDocumento.BusSalvataggio.GetRicercaDocumenti(false);
                    //ripulisco da tutti i record che non appartengono al principale
                    string outError = "";
                    foreach (KeyValuePair<int, List<int>> dInfoTotali in dresultTotali)
                    {
                        foreach (int docTotali in dInfoTotali.Value)
                        {
                            //3) Controllo già cancellati
                            bool bGestireDoc = true;
                            if (dresultExtra.Count != 0)
                            {
                                if (dresultExtra.ContainsKey(dInfoTotali.Key))
                                {
                                    List<int> list = dresultExtra[dInfoTotali.Key];
                                    if (list.Contains(docTotali))
                                    {
                                        bGestireDoc = false;
                                    }
                                }
                            }
                            //4 se non è da cancellare lo gestisco normalmente
                            if (bGestireDoc)
                            {
                                GestoreFramework.ClsDocumento cDocumentoBusLocal = GestoreFramework.ClsDocumento.GetDocumentoById(dInfoTotali.Key, docTotali, false);
                                //preso a pagina1 lo Doc e lo cancello
                                List<int> listaIds = cDocumento.BusSalvataggio.GetIdRicercaNonPrincipali(true, dInfoTotali.Key, docTotali);
                                bool bAnomalia = false;
                                foreach (int idDel in listaIds)
                                {
                                    //se la cancellazione ritorna falso segnalo un anomalia nella cancellazione
                                    if (!cDocumentoBusLocal.BusSalvataggio.delete(docTotali, dInfoTotali.Key, idDel, out outError))
                                    {
                                        bAnomalia = true;
                                        MsgError += "\n" + outError;
                                    }
                                }
                                //se ho trovato delle anomalie di cancellazione non salvo il documento per sicurezza
                                if (bAnomalia)
                                {
                                    return false;
                                }
                            }
                        }
                    }
                    List<int> listaFascicoli = new List<int>();
                    bool bConservazionePrimaNota = false;
                    if (cDocumento.BusSalvataggio.CodiceOggetto == "PRIMA_NOTA") { bConservazionePrimaNota = true; }
                    if (bCancellaFascicolo && cDocumento.BusSalvataggio.GetFascicoli(out listaFascicoli, bConservazionePrimaNota))
                    {
                        foreach (int id in listaFascicoli)
                        {
                            GestoreFramework.TestaFascicolo tFascicolo = GestoreFramework.TestaFascicolo.GetByPk(id);
                            tFascicolo.Delete();
                        }
                    }
                }
                return bret;
            }
            return false;

        }

        /// <summary>
        /// Verifica che il documento sia archiviabile
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        private bool SDKDocumentoArchiviabile(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            bool bRetVal = true;
            MsgError = string.Empty;

            //Dati di connessione al db
            string sUtenteValido = busSalvataggioSDK.UtenteBUS;
            string sDittaPerLogin = busSalvataggioSDK.DittaBUS;
            //istanzio la classe documento
            GestoreFramework.ClsDocumento cDocumento = new GestoreFramework.ClsDocumento(this);

            //Controllo Login
            if (Login(sUtenteValido, busSalvataggioSDK.AziendaBus, sDittaPerLogin))
            {
                //istanzio la classe di tipo info salvataggio
                GestoreFramework.ClsInfoBus infoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                cDocumento.BusSalvataggio = infoSalvataggio;
                //Controllo mappatura
                bRetVal = cDocumento.ControllaMappatura(cDocumento.BusSalvataggio, true, out MsgError);
            }
            else
            {
                bRetVal = false;
            }
            return bRetVal;
        }

        /// <summary>
        /// Ricerca
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKRicerca(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            bool bRetVal = true;
            MsgError = string.Empty;
            try
            {
                //Dati di connessione al db
                string sUtenteValido = busSalvataggioSDK.UtenteBUS;
                string sDittaPerLogin = busSalvataggioSDK.DittaBUS;

                //Controllo Login
                GestoreFramework.ClsDocumento cDocumento = new GestoreFramework.ClsDocumento(this);
                if (Login(sUtenteValido, busSalvataggioSDK.AziendaBus, sDittaPerLogin))
                {
                    //istanzio la classe di tipo info salvataggio
                    GestoreFramework.ClsInfoBus infoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    cDocumento.BusSalvataggio = infoSalvataggio;
                    //Controllo mappatura
                    bRetVal = cDocumento.ControllaMappatura(cDocumento.BusSalvataggio, false, out MsgError);
                    if (bRetVal)
                    {
                        //azzero serie e registro
                        infoSalvataggio.Serie = cDocumento.BusSalvataggio.Serie;
                        infoSalvataggio.Registro = cDocumento.BusSalvataggio.Registro;
                        //ricarlo i dati di serie e registro su cDocumento
                        cDocumento.BusSalvataggio = infoSalvataggio;



                        Dictionary<int, List<int>> dresult = cDocumento.BusSalvataggio.GetRicercaDocumenti(false);
                        if (dresult == null)
                        {
                            dresult = new Dictionary<int, List<int>>();
                        }



                        foreach (ClsInfoSalvataggio info in infoSalvataggio.ListaInfoSalvataggio)
                        {
                            if (info.ForzaRicerca)
                            {
                                foreach (ClsInfoSalvataggio infoclean in infoSalvataggio.ListaInfoSalvataggio)
                                {
                                    infoclean.bPrincipale = false;
                                }
                                //se è validato come principale aggiungo le sue occorrenze alla ricerca
                                info.bPrincipale = true;
                                cDocumento.BusSalvataggio = infoSalvataggio;

                                Dictionary<int, List<int>> dresultTemp = cDocumento.BusSalvataggio.GetRicercaDocumenti(true);
                                //svolgo la ricerca sul signolo SDK quello attualmente in vista
                                //eventualmente aggiungo glie elelmenti trovati

                                if (dresultTemp != null)
                                {
                                    //il signoloTrovato sarà uno solo perchè agge un solo documento alla volta
                                    foreach (KeyValuePair<int, List<int>> singoloTrovato in dresultTemp)
                                    {
                                        //aggiungo eventualmente la chiave trovata
                                        bool bChiaveTrovata = false;
                                        foreach (KeyValuePair<int, List<int>> singoloGenerale in dresult)
                                        {// se la chiave coincide
                                            if (singoloGenerale.Key == singoloTrovato.Key)
                                            {
                                                bChiaveTrovata = true;
                                                //aggiungo sulla chiave gli id che non compaiono
                                                for (int i = 0; i < singoloTrovato.Value.Count; i++)
                                                {
                                                    if (!singoloGenerale.Value.Contains(singoloTrovato.Value[i]))
                                                    {
                                                        singoloGenerale.Value.Add(singoloTrovato.Value[i]);
                                                    }
                                                }

                                            }
                                        }
                                        if (!bChiaveTrovata)
                                        {
                                            //aggiungo interamente l'Item trovato BID e docID
                                            dresult.Add(singoloTrovato.Key, singoloTrovato.Value);
                                        }
                                    }
                                }
                            }
                        }

                        if (dresult.Count > 0)
                        {
                            //CHIUDO IL RIPETITORE SE GIA APERTO
                            if (sTipoVisualizzatoreIntBusiness != "R")
                            {
                                if (frmVisualizzatoreIntBusiness != null)
                                {
                                    frmVisualizzatoreIntBusiness.Close();
                                    frmVisualizzatoreIntBusiness = null;
                                }
                            }
                            if (frmVisualizzatoreIntBusiness == null)
                            {
                                sTipoVisualizzatoreIntBusiness = "R";
                                frmVisualizzatoreIntBusiness = new frm_Visualizzatore(dresult, true);
                                frmVisualizzatoreIntBusiness.StartPosition = FormStartPosition.CenterScreen;
                                //salvo il codice provenienza che serve per proseguire da searchview
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_CODOGGETTO = busSalvataggioSDK.CodiceOggetto;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_TIPOOGGETTO = busSalvataggioSDK.TipoOggetto;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_SERIE = busSalvataggioSDK.Serie;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_REGISTRO = busSalvataggioSDK.Registro;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_BUS_DITTA = busSalvataggioSDK.DittaBUS;
                                frmVisualizzatoreIntBusiness.OGGETTO_BUSINESS_PROVENIENZA_BUS_UTENTE = busSalvataggioSDK.UtenteBUS;
                                frmVisualizzatoreIntBusiness.currentFormClose += new EventHandler(frmVisualizzatoreIntBusiness_currentFormClose);
                                frmVisualizzatoreIntBusiness.Show();
                            }
                            else
                            {
                                //manca l'id del padre però ricarico il ripetitore
                                frmVisualizzatoreIntBusiness.SettaParametriVisualizzatoreRicerca(dresult, true, true);
                            }

                            frmVisualizzatoreIntBusiness.WindowState = FormWindowState.Normal;
                            frmVisualizzatoreIntBusiness.Focus();
                            frmVisualizzatoreIntBusiness.Refresh();
                            Application.DoEvents();

                            return true;
                        }
                        else
                        {
                            bRetVal = false;
                            MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.RICERCA_NESSUN_DOCUMENTO_TROVATO);
                        }
                    }
                }
                else
                {
                    bRetVal = false;
                }
            }
            catch (Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }
            return bRetVal;
        }

        /// <summary>
        /// Aggiorna dati
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKAggiornaDati(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            return SDKAggiornaDati(busSalvataggioSDK, false, out MsgError);
        }

    }
}
