/*
 * Provides entry points for electronic invoice work: importing notification files and invoice
 * files into stored documents, checking whether an invoice exists, marking a record as sent,
 * reading provider URLs and parameters, downloading passive invoices, and opening viewer windows.
 * Most public methods first set up the session (InitBf06, GetDatiBF plus ChekLoginAndB06, or
 * Login), then hand off to static helpers and report failure as a false return with error text in
 * a ref or out string. The overloads of SDK_FE_ImportManuale and SDK_FE_GetXMLDeserialized all end
 * in one full version, supplying defaults or throwaway variables for what the caller omits. One
 * viewer form field is shared by the PEC view and the folder (fascicolo) view, and
 * sTipoVisualizzatoreIntBusiness records which mode it was opened in ("R" or "F"), so switching
 * mode closes and recreates it.
 */
using System;
using System.Collections.Generic;
using System.Windows.Forms;
using Utility;
using UtilityInterfaccia;
using GestoreFramework;
using TelerikWinFormGriglie;
using GestoreMessaggi;
using System.Linq;
using System.Threading;
using System.ComponentModel;
using System.Runtime.Remoting.Messaging;
using WelreNia;

namespace IntegrazioneSdk
{
    /// <summary>
    /// Gestisce l'integrazione tra x3pci e xecute tramite l'sdk per xecute
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        /// <summary>
        /// Classe per l'integrazione del corrispettivista tramite sdk per xecute
        /// </summary>
        public ClsIntegrazioneSdk()
        {
        }

        #region FattureElettroniche

        /// <summary>
        /// Sets up the session, loads the consolle record for idConsolle, and passes it with the
        /// notification file name to ValorizzaNotificaManuale. Returns false if session setup fails
        /// or the record does not exist.
        /// </summary>
        public bool SDK_FE_ImportNotifiche(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            Int32 idConsolle,
            string sNomeFileNotifiche,
            bool bMantienifileOriginale,
            ref string strErrore)
        {
            // The session must be initialised before any framework object is built; when it is
            // not, the error text is whatever InitBf06 wrote into strErrore.
            if (!this.InitBf06(aziendaBus,dittaBus, operatoreBus, ref strErrore))
            {
                return false;
            }

            // GetByPk is called on a throwaway instance and its result replaces conTmp, so a null
            // result means no consolle row has that id.
            ClsFE_Consolle conTmp = new ClsFE_Consolle(this);                        
            conTmp = conTmp.GetByPk(idConsolle);

            if (conTmp == null)
            {
                strErrore = "Id record non trovato.";
                return false;
            }

            // N.B. gli errori sono propagati nella variabile ref strErrore che viene restituita al chiamante            
            return Cls_FE_GestioneNotifiche.ValorizzaNotificaManuale(conTmp, sNomeFileNotifiche, bMantienifileOriginale, ref strErrore);
            
        }
        
        /// <summary>
        /// fx per consentire importazione di file tramite consolle azioni x e utilizzo manuale
        /// </summary>
        /// <param name="aziendaBus"></param>
        /// <param name="dittaBus"></param>
        /// <param name="operatoreBus"></param>
        /// <param name="pathFileToImport"></param>
        /// <param name="bMantieniFileOriginale"></param>
        /// <param name="idConsolle"></param>
        /// <param name="dtData"></param>
        /// <param name="strCodiceFiscale"></param>
        /// <param name="strPartitaIva"></param>
        /// <param name="strSerieNumero"></param>
        /// <param name="strRagioneSociale"></param>
        /// <param name="tipoDocGestionale"></param>
        /// <param name="msgErrore"> l'eventuale errore che e' stato intercettato in fase di processo </param>
        /// <param name="bRinominafileParametro"></param>
        /// <returns></returns>
        public bool SDK_FE_ImportManuale(string aziendaBus,
            string dittaBus,
            string operatoreBus,
            string pathFileToImport,
            bool bMantieniFileOriginale,
            ref Int32 idConsolle,
            ref DateTime dtData,
            ref string strCodiceFiscale,
            ref string strPartitaIva,
            ref string strSerieNumero,
            ref string strRagioneSociale,
            ref string tipoDocGestionale,
            ref string msgErrore,
            bool bRinominafileParametro)
        {
            // The caller of this overload gets no series or document number back, so these locals
            // receive those outputs and are then discarded.
            string serie = "";
            int numDoc = 0;

            // Forwards to the full overload and keeps the caller's bRinominafileParametro.
            return this.SDK_FE_ImportManuale(aziendaBus,
                 dittaBus,
                 operatoreBus,
                 pathFileToImport,
                 bMantieniFileOriginale,
                 ref idConsolle,
                 ref dtData,
                 ref strCodiceFiscale,
                 ref strPartitaIva,
                 ref strSerieNumero,
                 ref strRagioneSociale,
                 ref tipoDocGestionale,
                 ref serie,
                 ref numDoc,
                 ref msgErrore,
                 bRinominafileParametro);

          
        }

        /// <summary>
        /// Restituisce l'oggetto versione di una fattura elettronica
        /// </summary>
        /// <param name="pathFileToImport"></param>
        /// <param name="versione"></param>
        /// <param name="objFatturaElettronica"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public bool SDK_FE_GetXMLDeserialized(string pathFileToImport, ref ClsVersione.VersioneFatturaElettronica versione, ref object objFatturaElettronica, ref string msgErrore)
        {
            // Uses true as the default for bRinominafileParametro.
            return this.SDK_FE_GetXMLDeserialized(pathFileToImport, ref versione, ref objFatturaElettronica, ref msgErrore, true);
        }

        /// <summary>
        /// Restituisce l'oggetto versione di una fattura elettronica
        /// </summary>
        /// <param name="pathFileToImport"></param>
        /// <param name="versione"></param>
        /// <param name="objFatturaElettronica"></param>
        /// <param name="msgErrore"></param>
        /// <param name="bRinominafileParametro"></param>
        /// <returns></returns>
        public bool SDK_FE_GetXMLDeserialized(string pathFileToImport, ref ClsVersione.VersioneFatturaElettronica versione, ref object objFatturaElettronica, ref string msgErrore, bool bRinominafileParametro)
        {
            // Every local here only receives outputs the caller does not want. Only versione,
            // objFatturaElettronica and msgErrore reach the caller. The document is built with a
            // null owner because nothing is saved along this path.
            ClsFE_TipoDocumento tipodocFe = new ClsFE_TipoDocumento();
            ClsDocumento docObj = new ClsDocumento(null);
            string oggettoFile = "";
            string nomeFile = "";
            bool elaborabile_FE_Normale = false;
            DateTime dttmpDataDoc = new DateTime();
            string tipodocGestionale = "";
            string seriedocumentoGestionale = "";
            string codicedocumentoGestionale = "";
            string iddocumentoGestionale = ""; string codiceFiscalePrestatore = "";


            // Only parses the file. There is no session setup and no save here. This overload of
            // the helper also returns the deserialized invoice object and its format version.
            return ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(
                     pathFileToImport,
                    false,
                    true,
                    ref nomeFile,
                    ref elaborabile_FE_Normale,
                    ref tipodocFe,
                    ref msgErrore,
                    ref docObj,
                    ref dttmpDataDoc,
                 ref tipodocGestionale,
                 ref seriedocumentoGestionale,
                 ref codicedocumentoGestionale,
                 ref iddocumentoGestionale,
                 ref oggettoFile, ref codiceFiscalePrestatore,
                ref objFatturaElettronica,
                ref versione,
                bRinominafileParametro);

        }

        /// <summary>
        /// Metodo per l'importazione di fatture elettroniche
        /// </summary>
        /// <param name="aziendaBus"></param>
        /// <param name="dittaBus"></param>
        /// <param name="operatoreBus"></param>
        /// <param name="pathFileToImport"></param>
        /// <param name="bMantieniFileOriginale"></param>
        /// <param name="idConsolle"></param>
        /// <param name="dtData"></param>
        /// <param name="strCodiceFiscale"></param>
        /// <param name="strPartitaIva"></param>
        /// <param name="strSerieNumero"></param>
        /// <param name="strRagioneSociale"></param>
        /// <param name="tipoDocGestionale"></param>
        /// <param name="serie"></param>
        /// <param name="numDoc"></param>
        /// <param name="msgErrore"></param>
        /// <returns></returns>
        public bool SDK_FE_ImportManuale(string aziendaBus, 
            string dittaBus, 
            string operatoreBus,
            string pathFileToImport,
            bool bMantieniFileOriginale,
            ref Int32 idConsolle,
            ref DateTime dtData,
            ref string strCodiceFiscale,
            ref string strPartitaIva,
            ref string strSerieNumero,
            ref string strRagioneSociale,
            ref string tipoDocGestionale,
            ref string serie,
            ref Int32 numDoc,
            ref string msgErrore)
        {
            // Uses true as the default for bRinominafileParametro, the same default used by the
            // two-argument SDK_FE_GetXMLDeserialized overload.
            return this.SDK_FE_ImportManuale(aziendaBus,
             dittaBus,
             operatoreBus,
             pathFileToImport,
             bMantieniFileOriginale,
            ref idConsolle,
            ref dtData,
            ref strCodiceFiscale,
            ref strPartitaIva,
            ref strSerieNumero,
            ref strRagioneSociale,
            ref tipoDocGestionale,
            ref serie,
            ref numDoc,
            ref msgErrore,
            true);
        }

        /// <summary>
        /// Raccolta di parametri utili per l'import, restituiti dallo stesso sdk
        /// </summary>
        /// <param name="aziendaBus"></param>
        /// <param name="dittaBus"></param>
        /// <param name="operatoreBus"></param>
        /// <param name="pathFileToImport"></param>
        /// <param name="bMantieniFileOriginale"></param>
        /// <param name="idConsolle"></param>
        /// <param name="dtData"></param>
        /// <param name="strCodiceFiscale"></param>
        /// <param name="strPartitaIva"></param>
        /// <param name="strSerieNumero"></param>
        /// <param name="strRagioneSociale"></param>
        /// <param name="tipoDocGestionale"></param>
        /// <param name="serie"></param>
        /// <param name="numDoc"></param>
        /// <param name="msgErrore"></param>
        /// <param name="bRinominafileParametro"></param>
        /// <returns></returns>
        public bool SDK_FE_ImportManuale(string aziendaBus,
            string dittaBus,
            string operatoreBus,
            string pathFileToImport,
            bool bMantieniFileOriginale,
            ref Int32 idConsolle,
            ref DateTime dtData,
            ref string strCodiceFiscale,
            ref string strPartitaIva,
            ref string strSerieNumero,
            ref string strRagioneSociale,
            ref string tipoDocGestionale,
            ref string serie,
            ref Int32 numDoc,
            ref string msgErrore, 
            bool bRinominafileParametro)
        {
            // The steps run in a fixed order: session setup, parsing the file into a document,
            // resetting the file name, saving the document, updating the consolle, and then
            // reading the number and series back from the saved body values. Each step returns
            // false as soon as it fails.
            string oggettoFile = "";
            string nomeFile = "";
            bool elaborabile_FE_Normale = false;
            // Stays null until the global message mode is captured just before the save. The
            // finally block therefore restores the mode only when it was actually changed, and an
            // early return during setup or parsing leaves it alone.
            ClsStrutture.enumMessaggeType? tmpTipoMessaggio = null;
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore))
                {
                    return false;
                }

                ClsDocumento docObj = new ClsDocumento(null);
                ClsFE_TipoDocumento tipodocFe = new ClsFE_TipoDocumento();
                // Besides docObj and tipodocFe, the helper fills the caller's ref date, fiscal
                // code, VAT number, series-number, company name and document type. When it returns
                // false, those ref values are left as the helper set them.
                if (!GestoreFramework.ClsFE_Consolle.GetDocFatturaElettronicaImportManuale(
                    pathFileToImport,
                    false,
                    true,
                    ref nomeFile,
                    ref elaborabile_FE_Normale,
                    ref tipodocFe,
                    ref msgErrore,
                    ref docObj,
                    ref dtData,
                    ref strCodiceFiscale,
                    ref strPartitaIva,
                    ref strSerieNumero,
                    ref strRagioneSociale,
                    ref tipoDocGestionale,
                    ref oggettoFile, bRinominafileParametro))
                {
                    return false;
                }

                //imposto il nome del file con il nuovo nome rinominato            
                string strNomeFilesTmp = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(docObj.PathCompletoFileDowload);
                //aggiornoil nome del file nell'oggetto documento
                docObj.SetNomeFile(strNomeFilesTmp);
                // Sets whether the document keeps the original file when it is saved.
                docObj.MantieniFileOriginale = bMantieniFileOriginale;

                //inizializzo la lista errori padre
                tmpTipoMessaggio = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.messaggioDirectSave;
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                // If the save fails, the consolle is not touched, so no consolle row is created or
                // updated for a document that was not stored.
                if (!docObj.SalvaDocumentoNoMessaggiVideo(ref msgErrore))
                {
                    return false;
                }

                /* alcuni dati fincheno ci sono archiviati nel documento, importiamoli anche nella consolle                * 
                 * alcuni dati presenti anche in consolle FE e' per forza di cose identica e strutturata in questa tabella consolle fe
                * 
                 * */
                if (!ClsFE_Consolle.AggiornaConsollePostImport(true,
                        nomeFile,
                        elaborabile_FE_Normale,
                        tipodocFe,
                        docObj,
                        ref idConsolle,
                        ref msgErrore))
                {
                    // AggiornaConsollePostImport fills idConsolle. When it fails, the document
                    // saved above stays saved and the method returns false without undoing the
                    // save.
                    return false;
                }

                //cerco valorizzazione tipodocumento gestionale all'interno del corpo documento
                ValoriCorpoDocumento tmpValoriCorpo = docObj.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == tipodocFe.NumCampoDocNum);
                if (tmpValoriCorpo != null)
                {
                    //cod documento gestionale
                    numDoc = Convert.ToInt32(tmpValoriCorpo.Valore);
                }

                // The same lookup on the series field. The text is copied as it is and is not
                // converted.
                tmpValoriCorpo = docObj.ValoriCorpo.Find(x => x.CorpoCat.NumCampo == tipodocFe.NumCampoDocSerie);
                if (tmpValoriCorpo != null)
                {
                    //cod documento gestionale
                    serie = tmpValoriCorpo.Valore;
                }



                return true;
            }
            catch (Exception ex)
            {
                // The exception text goes to the message manager rather than into msgErrore, so
                // after an exception msgErrore may still hold earlier text.
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(this, null, clsErrori.enumTipoErrore.ErrGenerico, ClsStrutture.enumTipoErrore.Senza_Eccezione, new string[] { ex.ToString() });
                return false;
            }
            finally
            {
                // Restores the global message mode on every exit path after it was changed,
                // including exceptions, so other callers see the mode they had.
                if (tmpTipoMessaggio.HasValue)
                {
                    GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = tmpTipoMessaggio.Value;
                }
            }


        }


        /// <summary>
        /// Metodo per controllare se esiste la fattura in BUSINESS
        /// </summary>
        /// <param name="aziendaBus"></param>
        /// <param name="dittaBus"></param>
        /// <param name="ie_nome_fattura">Nome fattura passiva</param>
        /// <param name="ie_id_sdi">Documento System ID SDI</param>
        /// <param name="IsFind">Parametro da modificare in base all'esito</param>
        /// <param name="idRecordCategoria">idrecord che vuro modificato(OUT)</param>
        /// <param name="msgErrore">Eventuali messaggi di errore(OUT)</param>
        /// <returns></returns>
        public bool SDK_FE_Chek_fatturaInBus(
          string aziendaBus,
          string dittaBus,
          string ie_nome_fattura,
          string ie_id_sdi,
          ref bool IsFind,
          ref int idRecordCategoria,
          ref string msgErrore)

        {
            try
            {
                // Hands off directly without setting up a session first. IsFind and
                // idRecordCategoria carry the result of the lookup by invoice name and SDI id.
                return clsKeyBusSalvataggio.Chek_fatturaInBus(aziendaBus, dittaBus, ie_nome_fattura,ie_id_sdi, ref IsFind,ref idRecordCategoria,ref msgErrore);
            }
            catch (Exception ex)
            {

                // Uses the full ex.ToString() text, stack trace included, whereas the other
                // methods here keep only ex.Message.
                msgErrore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Unlike the others, this method resolves the user and the ditta through GetDatiBF and
        /// then logs in with ChekLoginAndB06. Note that the arguments are passed in ditta, azienda,
        /// operator order, unlike InitBf06.
        /// </summary>
        public bool SDK_FE_SetStatoInciatoSDI(
            string aziendaBus,
            string dittaBus,
            string operatoreBus,
            int idrecord,
            string U_MsgIdPec,
            ref string strError)
        {
            try
            {


            string TmpUserBusiness;
            string TmpDittaXecute;

            if (!this.GetDatiBF(dittaBus, aziendaBus, operatoreBus, out TmpUserBusiness, out TmpDittaXecute, ref strError))
                    return false;

                // Effettuo il login
                if (!this.ChekLoginAndB06(ref strError, TmpUserBusiness, TmpDittaXecute))
                    return false;

                // Marks record idrecord as sent to SDI and stores the PEC message id with it.
                return Cls_FE_GestioneNotifiche.SetStatoInviatoSDI(idrecord, U_MsgIdPec, ref strError);


            }
            catch (Exception ex)
            {
                strError = ex.Message; return false;
            }

        }

        /// <summary>
        /// Both URLs are read from the parameters only after session setup. If the first read
        /// throws, neither ref value is changed.
        /// </summary>
        public bool SDK_FE_RecuperoUrlProvider(string aziendaBus, string dittaBus, string operatoreBus,
            ref string urlWsDocEasy, ref string urlWsApiDocEasy, ref string Errore)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref Errore))
                {
                    return false;
                }

                urlWsDocEasy = ClsParametri.getUrlWsDocEasy();
                urlWsApiDocEasy = ClsParametri.getUrlWsDocEasyApi();

                return true;
            }
            catch (Exception ex)
            {

                // Appends to Errore, so any text already there is kept in front of the exception
                // message.
                Errore += ex.Message;

            }

            // Reached only through the catch block. Every successful or early-failure path has
            // already returned.
            return false;
        }


        /// <summary>
        /// The company code given to the download provider comes from the preferred associated
        /// ditta record, not from the dittaBus argument.
        /// </summary>
        public bool SDK_FE_EsecuzioneProviderScaricoFE_Passive(string aziendaBus, string dittaBus, string operatoreBus, string folder, string folderBackUp, string sDateRaggruppamento, 
            ref List<string> ElencoCartelleCreate, ref string strWarning, ref string msgErrore)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref msgErrore))
                {
                    return false;
                }

                clsProvider_FE_Passive clsProvider = new clsProvider_FE_Passive();

                ClsASImprontaInfAnagrafiDitte dittaAS = ClsASImprontaInfAnagrafiDitte.GetByPreferitoAssociato();

                // A null result means no ditta is marked as the preferred associated one, so the
                // Err_630 description is added to msgErrore.
                if(dittaAS == null)
                {
                    msgErrore += msgErrore + Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.Err_630);
                    return false;
                }

                // Downloads passive invoices into folder, using folderBackUp and the
                // sDateRaggruppamento grouping text. The folders it creates are returned through
                // ElencoCartelleCreate.
                return clsProvider.Provider_RicezioneFatture(dittaAS.Codice, folder, folderBackUp, sDateRaggruppamento, ref ElencoCartelleCreate, ref msgErrore);

               


            }
            catch (Exception ex)
            {
                msgErrore += ex.Message;

            }

            return false;
        }

        
        public bool SDK_FE_PassiveVisualizzaPec(string aziendaBus, string dittaBus, string operatoreBus, string nomeFattura, string idSdi, out string MsgError)
        {
            MsgError = string.Empty;
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref MsgError))
                {
                    return false;
                }

                ClsDocumento docObj = new ClsDocumento(this);

                // Loads every passive notification stored for this invoice name and SDI id. A null
                // collection is reported as "notification not found".
                ClsFE_Consolle_Notifiche_Passive_Collection pecPassive = ClsFE_Consolle_Notifiche_Passive.GetByPkNomeFatturaId_Sdi(nomeFattura, idSdi);
                if (pecPassive == null)
                {

                    MsgError = "Notifica pec non trovata";
                    return false;
                }

                // Groups record keys by category code. Example: notifications with (category 5,
                // record 10), (5, 11) and (7, 3) give {5: [10, 11], 7: [3]}. Both codes are read
                // through .Value, so a null code throws and ends in the catch.
                Dictionary<int, List<int>> groupCategoryRegKeys = new Dictionary<int, List<int>>();
                foreach (ClsFE_Consolle_Notifiche_Passive pec in pecPassive)
                {

                    if (!groupCategoryRegKeys.Keys.Contains(pec.CodiceCategoria.Value))
                    {
                        List<int> recordCategoria = new List<int>();
                        groupCategoryRegKeys.Add(pec.CodiceCategoria.Value, recordCategoria);
                    }

                    // Finds the entry created or found just above. The list is a reference type,
                    // so adding to recordCollection.Value adds to the list held in the dictionary.
                    KeyValuePair<int, List<int>> recordCollection = groupCategoryRegKeys.FirstOrDefault(x => x.Key == pec.CodiceCategoria.Value);
                    recordCollection.Value.Add(pec.ChiaveRecordCategoria.Value);
                }

                // An empty collection opens no viewer but still returns true.
                if (groupCategoryRegKeys.Count > 0)
                {
                    // A viewer that is still open in another mode, such as the folder view, is
                    // closed and cleared so it gets rebuilt with search parameters.
                    if (sTipoVisualizzatoreIntBusiness != "R")
                    {
                        if (this.frmVisualizzatoreIntBusiness != null)
                        {
                            this.frmVisualizzatoreIntBusiness.Close();
                            this.frmVisualizzatoreIntBusiness = null;
                        }
                    }

                    // Creates the form only when none exists, records mode "R", and subscribes
                    // frmVisualizzatoreIntBusiness_currentFormClose to the form's currentFormClose
                    // event.
                    if (this.frmVisualizzatoreIntBusiness == null)
                    {
                        sTipoVisualizzatoreIntBusiness = "R";

                        frmVisualizzatoreIntBusiness = new TelerikWinFormGriglie.frm_Visualizzatore(groupCategoryRegKeys, true);
                        this.frmVisualizzatoreIntBusiness.StartPosition = FormStartPosition.CenterScreen;
                        this.frmVisualizzatoreIntBusiness.currentFormClose += new System.EventHandler(frmVisualizzatoreIntBusiness_currentFormClose);
                        this.frmVisualizzatoreIntBusiness.Show();
                    }
                    else
                    {
                        // An existing viewer in mode "R" is reused and only reloaded with the new
                        // category/record groups.
                        frmVisualizzatoreIntBusiness.SettaParametriVisualizzatoreRicerca(groupCategoryRegKeys, true, true);
                    }


                    // Restores the window if it is minimised and brings it forward, whether it was
                    // just created or reused.
                    this.frmVisualizzatoreIntBusiness.WindowState = FormWindowState.Normal;
                    this.frmVisualizzatoreIntBusiness.Focus();
                    this.frmVisualizzatoreIntBusiness.Refresh();                 

                }

                return true;
            }
            catch (Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }
        }

        public bool SDK_FE_GetNumeroGiorniRecuperoEmailFePassive(string aziendaBus, string dittaBus, string operatoreBus, ref int ggRecupero, ref string strErrori)
        {
            try
            {
                if (!this.InitBf06(aziendaBus, dittaBus, operatoreBus, ref strErrori))
                {
                    return false;
                }

                // Reads the number of days of email to fetch for passive invoices from the
                // framework parameters after session setup.
                ggRecupero = GestoreFramework.ClsParametri.getNumeroGiorniRecuperoEmailFePassive();

                return true;
            }
            catch (Exception ex)
            {


                strErrori += ex.Message;
                return false;
            }
        }

        #endregion





        /// <summary>
        /// BUSINESS
        /// </summary>
        /// 
        private string sTipoVisualizzatoreIntBusiness = "";

       


        /// <summary>
        /// Each read calls GetRecordParametri again. The three barcode properties do no caching of
        /// their own.
        /// </summary>
        public bool GestisciBarcodeSpecifici
        {
            get
            {
                return ClsParametriBarcode.GetRecordParametri().GestisciBarcodeSpecifici;
            }
        }

        public bool GestisciBarcodeGenerici
        {
            get
            {
                return ClsParametriBarcode.GetRecordParametri().GestisciBarcodeGenerici;
            }
        }

        public bool BarcodeUtilizzaSerieTreCaratteri
        {
            get
            {
                return ClsParametriBarcode.GetRecordParametri().UtilizzaSerieTreCaratteri;
            }
        }



        /// <summary>
        /// chiude la finestra del visualizzatore
        /// </summary>
        public void ChiudiVisualizzatore()
        {
            // Clearing the field makes the next viewer call build a new form. The mode string is
            // left as it is, and the next call still finds a null form and creates one.
            if (this.frmVisualizzatoreIntBusiness != null)
            {
                this.frmVisualizzatoreIntBusiness.Close();
                this.frmVisualizzatoreIntBusiness = null;
            }
        }



        private void MyTask(string[] files)
        {
            foreach (string file in files)
            {
                Thread.Sleep(1000);
            }
        }

        /// <summary>
        /// The viewer form is built with the search caller and not kept, so only the side effects
        /// of its construction remain. The theme service is then initialised.
        /// </summary>
        private void InitVisualizzatore()
        {
            // INIZIALIZZO IL VISUALIZZATORE
            new TelerikWinFormGriglie.frm_Visualizzatore(ClsStrutture.FormChiamante.Ricerca);
            UtilityInterfaccia.ClsUtilityTelerik.InizializzaServizioThemi();
        }

        /// <summary>
        /// Runs InitVisualizzatore on a thread-pool thread through the delegate's BeginInvoke.
        /// MyTaskCompletedCallback is called when it ends, and MyTaskCompleted is raised through
        /// the captured context.
        /// </summary>
        public void InitVisualizzatoreAsync()
        {
            MyTaskWorkerDelegate worker = new MyTaskWorkerDelegate(InitVisualizzatore);
            AsyncCallback completedCallback = new AsyncCallback(MyTaskCompletedCallback);

            lock (_sync)
            {
                // CreateOperation captures SynchronizationContext.Current. When called from a
                // WinForms UI thread, the completion event is therefore posted back to that
                // thread.
                AsyncOperation async = AsyncOperationManager.CreateOperation(null);
                worker.BeginInvoke(completedCallback, async);
            }
        }

        /// <summary>
        /// Runs on the worker thread. It gets the delegate back from AsyncResult so it can call
        /// EndInvoke, and gets the AsyncOperation from the state passed to BeginInvoke.
        /// </summary>
        private void MyTaskCompletedCallback(IAsyncResult ar)
        {
            // get the original worker delegate and the AsyncOperation instance
            MyTaskWorkerDelegate worker = (MyTaskWorkerDelegate)((AsyncResult)ar).AsyncDelegate;
            // EndInvoke on the next step rethrows any exception from InitVisualizzatore. In that
            // case nothing is posted and MyTaskCompleted is not raised.
            AsyncOperation async = (AsyncOperation)ar.AsyncState;

            // finish the asynchronous operation
            worker.EndInvoke(ar);

            // raise the completed event
            AsyncCompletedEventArgs completedArgs = new AsyncCompletedEventArgs(null, false, null);
            // PostOperationCompleted both posts the callback to the captured context and ends the
            // operation. The event arguments report no error and no cancellation.
            async.PostOperationCompleted(delegate(object e) { OnMyTaskCompleted((AsyncCompletedEventArgs)e); }, completedArgs);
        }

        public event AsyncCompletedEventHandler MyTaskCompleted;

        /// <summary>
        /// Raises MyTaskCompleted when there are subscribers. It is virtual so a derived class can
        /// act on completion.
        /// </summary>
        protected virtual void OnMyTaskCompleted(AsyncCompletedEventArgs e)
        {
            if (MyTaskCompleted != null)
                MyTaskCompleted(this, e);
        }

        /// <summary>
        /// Lock object held in InitVisualizzatoreAsync while the operation is created and the
        /// worker is started.
        /// </summary>
        private readonly object _sync = new object();

        /// <summary>
        /// These read-only properties pass through the current framework session values. They have
        /// no storage of their own in this class.
        /// </summary>
        public string AziendaBusiness
        {
            get { return ClsFramework.AziendaBusiness; }
        }

        public string DittaBusiness
        {
            get { return ClsFramework.DittaBusiness; }
        }

        public string UtenteBusiness
        {
            get { return ClsFramework.UtenteBusiness; }
        }

        /// <summary>
        /// The "File" variants map to the framework's ditta code and login rather than to the
        /// business ditta and user.
        /// </summary>
        public string DittaBusinessFile
        {
            get { return ClsFramework.CodiceDitta; }
        }

        public string UtenteBusinessFile
        {
            get { return ClsFramework.Login; }
        }

        /// <summary>
        /// Apre il visualizzatore per l'inserimento di fascicoli automatici
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="codFascicolo"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKApriFascicoloAutomatico(ClsBusSalvataggio busSalvataggioSDK, Int32 codFascicolo, out string MsgError)
        {
            // When login fails, the method returns false and MsgError stays empty. The result of
            // GetByPk may be null, and it is passed to the viewer as it is.
            MsgError = string.Empty;

            try
            {

                string setUserBusiness = busSalvataggioSDK.UtenteBUS; 
                string sDittaBusiness  = busSalvataggioSDK.DittaBUS;

                if (this.Login(setUserBusiness, busSalvataggioSDK.AziendaBus, sDittaBusiness))
                {
                    TestaFascicolo tftmp = new TestaFascicolo(this);
                    // GetByPk is called statically and replaces the instance just created, so only
                    // its result is used.
                    tftmp = TestaFascicolo.GetByPk(codFascicolo);

                    // A viewer open in any mode other than "F", for example the PEC view in mode
                    // "R", is closed so it can be rebuilt for folders.
                    if (sTipoVisualizzatoreIntBusiness != "F")
                    {
                        if (this.frmVisualizzatoreIntBusiness != null)
                        {
                            this.frmVisualizzatoreIntBusiness.Close();
                            this.frmVisualizzatoreIntBusiness = null;
                        }
                    }

                    if (this.frmVisualizzatoreIntBusiness == null)
                    {

                        sTipoVisualizzatoreIntBusiness = "F";
                        frmVisualizzatoreIntBusiness = new TelerikWinFormGriglie.frm_Visualizzatore(ClsStrutture.FormChiamante.Fascicoli, tftmp);
                        this.frmVisualizzatoreIntBusiness.StartPosition = FormStartPosition.CenterScreen;
                        this.frmVisualizzatoreIntBusiness.currentFormClose += new System.EventHandler(frmVisualizzatoreIntBusiness_currentFormClose);
                        this.frmVisualizzatoreIntBusiness.Show();
                    }
                    else
                    {
                        // A viewer already in folder mode is reused and only given the new folder
                        // header.
                        this.frmVisualizzatoreIntBusiness.SettaParametriVisualizzatoreFascicolo(ClsStrutture.FormChiamante.Fascicoli, tftmp);
                    }


                    this.frmVisualizzatoreIntBusiness.WindowState = FormWindowState.Normal;
                    this.frmVisualizzatoreIntBusiness.Focus();
                    this.frmVisualizzatoreIntBusiness.Refresh();

                    // DoEvents processes pending window messages so the shown or reloaded form can
                    // paint before the method returns.
                    System.Windows.Forms.Application.DoEvents();

                    return true;
                }


                // Login failed. Unlike SDKAggiornamentoVersioneFascicolazioneAutomatica, no error
                // text is set here.
                return false;

            }
            catch(Exception ex)
            {
                MsgError = ex.Message;
                return false;
            }


        }


        /// <summary>
        /// Aggiorna la versione del fascicolo in business
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="newVersion"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKAggiornamentoVersioneFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, int newVersion, out string MsgError)
        {
            MsgError = string.Empty;

            try
            {

                string setUserBusiness = busSalvataggioSDK.UtenteBUS;
                string sDittaBusiness = busSalvataggioSDK.DittaBUS;

                if (this.Login(setUserBusiness, busSalvataggioSDK.AziendaBus, sDittaBusiness))
                {
                    // Logs in with the user, azienda and ditta carried by busSalvataggioSDK, then
                    // runs the version update on a ClsInfoBus built from it by
                    // SetBusSalvataggioClone.
                    ClsInfoBus clone = SetBusSalvataggioClone(busSalvataggioSDK);
                  return  clone.AggiornamentoVersioneFascicolazioneAutomatica(newVersion, out MsgError);
                }
                else
                {
                    // A failed login is reported with the Err_713 description.
                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err_713);
                    return false;
                }

            }
            catch(Exception ex)
            {
                // Appends the exception message after a space to any text already in MsgError. The
                // method then returns false.
                MsgError += " " + ex.Message;
            }
            return false;
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="btemporaneo">determina se utilizzre la fascicolazione automatica container</param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, bool btemporaneo, out string MsgError)
        {
            // Overload chain: each shorter overload passes null for the search objects it does not
            // take. All of them end in the six-argument version.
            return SDKFascicolazioneAutomatica(busSalvataggioSDK, null, null, btemporaneo, out MsgError);
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="busSalvataggioSDKRicerca"></param>
        /// <param name="btemporaneo">determina se utilizzre la fascicolazione automatica container</param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, ClsBusSalvataggio busSalvataggioSDKRicerca, bool btemporaneo, out string MsgError)
        {
            return SDKFascicolazioneAutomatica(busSalvataggioSDK, busSalvataggioSDKRicerca, null, btemporaneo, out MsgError);
        }

        /// <summary>
        /// 
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="busSalvataggioSDKRicerca"></param>
        /// <param name="busSalvataggioSDKRicercaSecondaria"></param>
        /// <param name="btemporaneo">determina se utilizzre la fascicolazione automatica container</param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, ClsBusSalvataggio busSalvataggioSDKRicerca, ClsBusSalvataggio busSalvataggioSDKRicercaSecondaria, bool btemporaneo, out string MsgError)
        {
            // Passes false as the extra flag of the full version, which is not defined in this
            // file.
            return SDKFascicolazioneAutomatica(busSalvataggioSDK, busSalvataggioSDKRicerca, busSalvataggioSDKRicercaSecondaria, btemporaneo, false, out MsgError);

        }
    }
}
