/*
 * Automatic folder handling for SDK callers: each public method logs in with the user, business
 * company and company carried by a ClsBusSalvataggio. It then turns that object into a ClsInfoBus
 * with SetBusSalvataggio or SetBusSalvataggioClone and works on archived documents through
 * ClsDocumento. SDKFascicolazioneAutomatica finds or creates a TestaFascicolo, links it to the
 * object, deletes its automatic CorpoFascicolo rows and refills them through the
 * InsertIntoCorpoFascicolo overloads. The other methods check whether filing is possible or done,
 * add secondary keys, refresh attributes from the mapping, or re-save documents with new files.
 * Document updates follow a passing ControllaMappatura.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using Utility;
using GestoreFramework;
using GestoreFiles;
using System.Data;

namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {

        /// <summary>
        /// Returns true only when the mapping check passes and all rows are written. On the
        /// secondary-folder path it returns the result of AddKeyBusToFascicolo early. It returns
        /// false when Login fails, when any step fails, or on an exception.
        /// </summary>
        public bool SDKFascicolazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, ClsBusSalvataggio busSalvataggioSDKRicerca, ClsBusSalvataggio busSalvataggioSDKRicercaSecondaria, bool btemporaneo, bool bForzaCheckFascicoloPrimaNota, out string MsgError)
        {
            // Filled by FascicolazioneAutomaticaPossibile below. A value above zero drives both
            // the workflow insert of a new folder and the category limit on the rows.
            int CodWorkflow = 0;

            MsgError = string.Empty;
            bool ret = false;
            // -1 means no folder yet. Every later branch tests this sentinel, and deleting a
            // temporary folder resets it so a new one is created.
            int iCodFascicolo = -1;
            string sDescFascicolo = string.Empty;

            try
            {

                string sUtenteBF = busSalvataggioSDK.UtenteBUS;
                string sCodDittaBF = busSalvataggioSDK.DittaBUS;




                // All work needs a session for the user, business company and company taken from
                // the principal bus. If Login fails, ret stays false and is returned.
                if (Login(sUtenteBF, busSalvataggioSDK.AziendaBus, sCodDittaBF))
                {
                    // Working on a clone keeps the caller's bus unchanged. When a search bus is
                    // given, its clone replaces this one for the folder lookup.
                    var busSalvataggioSdkFascicolazioneAutomatica = SetBusSalvataggioClone(busSalvataggioSDK);

                    //Se sono stati valorizzati dei valori chiave per la ricerca dei depositi di riferimento....verifico uesta strada
                    if (busSalvataggioSDKRicerca != null)
                    {
                        busSalvataggioSdkFascicolazioneAutomatica = SetBusSalvataggioClone(busSalvataggioSDKRicerca);
                    }

                    //Se dovesse risultare che esiste già un fascicolo temporaneo per quell'oggetto lo elimino

                    bool BFascicoloTemporaneo = false;
                    // A temporary folder found here is deleted and the sentinel reset, so the code
                    // below builds a fresh folder instead. A permanent folder keeps its code and
                    // is reused.
                    if (busSalvataggioSdkFascicolazioneAutomatica.CheckFascicoloAutomaticoAssociato(out iCodFascicolo, out sDescFascicolo, out BFascicoloTemporaneo, out MsgError))
                    {
                        if (BFascicoloTemporaneo)
                        {
                            TestaFascicolo.GetByPk(iCodFascicolo).Delete();
                            iCodFascicolo = -1;
                        }
                    }
                    
                    //Verifico se risultava di fascicoalzione automatica possibile sia pure definito su una ricerca secondaria...
                    string sCampoSerie = "";
                    string sCampoRegistro = "";
                    bool bRicercaPersonalizzata = false;

                    Dictionary<string, string> valoriChiave = null;
                    // Only the first info marked principal supplies the key values. With no
                    // principal entry, valoriChiave stays null.
                    if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                    {
                        foreach (var item in busSalvataggioSDK.ListaInfoSalvataggio)
                        {
                            if (item.bPrincipale == true)
                            {
                                valoriChiave = item.ListCampiValore;
                                break;
                            }
                        }
                    }


                    bool BFascicolazioneMailPecCategoria = false;
                    // The bool result is not checked here; only the out values matter. CodWorkflow
                    // feeds folder creation and the category limit, and bRicercaPersonalizzata
                    // enables the secondary lookup below.
                    ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(busSalvataggioSDK.AziendaBus, busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie, busSalvataggioSDK.Registro, valoriChiave, out CodWorkflow, out sCampoSerie, out sCampoRegistro, out bRicercaPersonalizzata);
                    // The secondary lookup needs all of these: no folder yet, a secondary bus,
                    // either a custom search or the force flag, and an object code equal to
                    // PRIMA_NOTA. For example, " prima_nota " passes after Trim and ToUpper.
                    if (iCodFascicolo == -1 && (bRicercaPersonalizzata || bForzaCheckFascicoloPrimaNota) && busSalvataggioSDK.CodiceOggetto.Trim().ToUpper() == "PRIMA_NOTA"  && busSalvataggioSDKRicercaSecondaria != null)
                    {
                        if (SetBusSalvataggioClone(busSalvataggioSDKRicercaSecondaria).CheckFascicoloAutomaticoAssociato(out iCodFascicolo, out sDescFascicolo, out BFascicoloTemporaneo, out MsgError))
                        {
                            if (BFascicoloTemporaneo)
                            {
                                TestaFascicolo.GetByPk(iCodFascicolo).Delete();
                                iCodFascicolo = -1;
                            }
                            // A folder found through the secondary search switches the method to
                            // the add-key path further down. That path replaces the normal
                            // association and the row rebuild.
                            BFascicolazioneMailPecCategoria = true;
                        }
                    }

                    //Se non esiste ne crea uno nuovo con i campi chiave del raggruppamento
                    if (iCodFascicolo == -1)
                    {
                        string sCodDitta = "";
                        TestaFascicolo busFascicelo = new TestaFascicolo(this);
                        // The company code is read from the principal info of the working clone.
                        // Keys are trimmed and compared case-insensitively, the last match wins,
                        // and any exception while reading is ignored.
                        foreach (var item in busSalvataggioSdkFascicolazioneAutomatica.ListaInfoSalvataggio)
                        {
                            if (item.bPrincipale == true)
                            {
                                try
                                {
                                    foreach (KeyValuePair<string, string> campoValore in item.ListCampiValore)
                                    {
                                        if (campoValore.Key.ToLower().Trim() == "codditt")
                                        {
                                            sCodDitta = campoValore.Value;
                                        }
                                    }
                                }
                                catch (Exception) { }
                            }
                        }
                        Dictionary<string, string> htbCampoValore = busSalvataggioSdkFascicolazioneAutomatica.GetElencoCampiPrincipali();

                        // The company code is added only when the main-field dictionary lacks the
                        // exact lowercase key codditt, so an existing entry is never overwritten.
                        if (!string.IsNullOrEmpty(sCodDitta) && !htbCampoValore.Keys.Contains("codditt"))
                        {
                            htbCampoValore.Add("codditt", sCodDitta);
                        }
                        string sDescrizioneDefault = "";
                        // The default description is built from the object code, the type and
                        // these fields. If it cannot be built, the method returns false before any
                        // folder is inserted.
                        if (!TestaFascicolo.getDescrizioneDefaultSDK(busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto, htbCampoValore, out MsgError, out sDescrizioneDefault))
                        {
                            return false;
                        }
                        busFascicelo.Descrizione = sDescrizioneDefault;
                        // Temporary and Automatico are always set opposite to each other: a
                        // temporary folder is not automatic, and a non-temporary one is.
                        busFascicelo.Temporaneo = btemporaneo; //passato da parametro
                        busFascicelo.Automatico = !btemporaneo; //non è una fascicolazione manuale
                        busFascicelo.CodiceDitta = ClsFramework.CodiceDitta;
                        busFascicelo.DataApertura = DateTime.Now;
                        // A fixed far-future closing date keeps the new folder open.
                        busFascicelo.DataChiusura = new DateTime(2099, 12, 31);
                        busFascicelo.UtenteCreatore = ClsFramework.Login;
                        busFascicelo.Note = "";
                        busFascicelo.Riferimento1 = "";
                        busFascicelo.Riferimento2 = "";
                        busFascicelo.Riferimento3 = "";
                        // Only a non-temporary folder with a workflow code above zero goes through
                        // the workflow overload of Insert. A temporary folder is inserted plainly
                        // even when a workflow exists.
                        if (!btemporaneo && CodWorkflow > 0)
                        {
                            busFascicelo.Insert(CodWorkflow);
                        }
                        else
                        {
                            busFascicelo.Insert();
                        }
                        // Insert is expected to fill Codice. A folder without a code after insert
                        // ends the method with the creation-failure error.
                        if (!busFascicelo.Codice.HasValue)
                        {
                            MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.NotificaRifiutoErroreFascFalloCreazione, new string[] { });
                            return false;
                        }
                        iCodFascicolo = busFascicelo.Codice.Value;
                    }

                    //riprendo i bus del principale...
                    busSalvataggioSdkFascicolazioneAutomatica = SetBusSalvataggioClone(busSalvataggioSDK);
                    bool BSalvaStatoSede = true;
                    // PRIMA_NOTA and DOC_MAG objects are associated with BSalvaStatoSede false;
                    // every other object code passes true.
                    if (busSalvataggioSDK.CodiceOggetto.Trim().ToUpper() == "PRIMA_NOTA" || busSalvataggioSDK.CodiceOggetto.Trim().ToUpper() == "DOC_MAG")
                    {
                        BSalvaStatoSede = false;                  
                    }

                    if (BFascicolazioneMailPecCategoria == false)
                    {
                        if (!busSalvataggioSdkFascicolazioneAutomatica.AssociaFascicoloAutomaticoAOggetto(iCodFascicolo, BSalvaStatoSede, out MsgError))
                        {
                            return false;
                        }
                    }
                    else
                    {
                        // On this path the method ends inside this block. The bus keys are added
                        // to the secondary folder, and with the force flag the non-principal
                        // documents are also inserted. The existing rows are not cleared and the
                        // mapping check below never runs.
                        bool bChiaveAggiunta = busSalvataggioSdkFascicolazioneAutomatica.AddKeyBusToFascicolo(iCodFascicolo, out MsgError);

                        if (bForzaCheckFascicoloPrimaNota)
                        {
                            ClsDocumento busDocumento = new ClsDocumento(this);
                            ClsInfoBus busInfoBus = null;

                            if (busSalvataggioSDK != null)
                            {
                                busInfoBus = SetBusSalvataggio(busSalvataggioSDK); 
                            }

                            busDocumento.BusSalvataggio = busInfoBus;

                            // GetRicercaDocumentiNonPrincipali(false) returns document ids keyed
                            // by category. Each one goes through the three-argument overload,
                            // which applies no category filter.
                            var htb = busDocumento.BusSalvataggio.GetRicercaDocumentiNonPrincipali(false);
                            foreach (var item in htb)
                            {
                                foreach (var docc in item.Value)
                                {
                                   InsertIntoCorpoFascicolo(iCodFascicolo, item.Key, docc);
                                }
                            }
                        }

                        return bChiaveAggiunta;
                    }


                    CorpoFascicoli_Collection lCorpoTemporaneoAutomatico = null;

                    // Before the refill, the folder's automatic rows are fetched for deletion. For
                    // PRIMA_NOTA only the rows of this movement are picked, by business company,
                    // company, registration date and number, so other movements in the same folder
                    // keep theirs.
                    if (busSalvataggioSDK.CodiceOggetto.Trim().ToUpper() != "PRIMA_NOTA")
                    {
                        lCorpoTemporaneoAutomatico = CorpoFascicolo.GetAutomaticiByCodiceFascicolo(iCodFascicolo);
                    }
                    else
                    {
                        string sAziendaBusiness = "";
                        string sCodiceDitta = "";
                        string sDataRegistrazione = "";
                        string sNumeroRegistrazione = "";
                        // valoriChiave is the principal info found earlier. Keys are compared in
                        // lower case, unknown keys are ignored, and a missing key leaves its value
                        // as an empty string.
                        foreach (KeyValuePair<string, string> campoValore in valoriChiave)
                        {
                            switch (campoValore.Key.ToLower())
                            {
                                case "aziendabusiness":
                                    sAziendaBusiness = campoValore.Value;
                                    break;
                                case "codditt":
                                    sCodiceDitta = campoValore.Value;
                                    break;
                                case "pn_datreg":
                                    sDataRegistrazione = campoValore.Value;
                                    break;
                                case "pn_numreg": //è importante tenere il numero o non si riesce a discernere i movimenti di prima nota dello stesso giorno
                                    sNumeroRegistrazione = campoValore.Value;
                                    break;
                            }
                        }

                        lCorpoTemporaneoAutomatico = CorpoFascicolo.GetAutomaticiDaPrimaNotaByCodiceFascicolo(iCodFascicolo, sDataRegistrazione, sNumeroRegistrazione, sCodiceDitta, sAziendaBusiness);
                    }




                    // A null result means nothing to delete. Otherwise each returned row is
                    // deleted one by one before any new row is inserted.
                    if (lCorpoTemporaneoAutomatico != null)
                    {

                        foreach (CorpoFascicolo item in lCorpoTemporaneoAutomatico)
                        {
                            item.Delete();
                        }
                    }           

                    //Associa a tutti i documneti trovati quel codice di fascicolo
                    var busDocumentoSalvataggio = new ClsDocumento(this);
                    // The row rebuild uses the search bus when one is given, otherwise the
                    // principal one, matching the choice made for the folder lookup.
                    var busInfoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);

                    //Se sono stati valorizzati dei valori chiave per la ricerca dei depositi di riferimento....verifico uesta strada
                    if (busSalvataggioSDKRicerca != null)
                    {
                        busInfoSalvataggio = SetBusSalvataggio(busSalvataggioSDKRicerca);
                    }
                    busDocumentoSalvataggio.BusSalvataggio = busInfoSalvataggio;
                    // A false result means the object cannot be archived. The method then returns
                    // false with the message set by ControllaMappatura, after the folder and
                    // association have already been handled.
                    ret = busDocumentoSalvataggio.ControllaMappatura(busDocumentoSalvataggio.BusSalvataggio, false, out MsgError);
                    //se il controllo mappatura ha determinato che l'oggetto non è archiviabile---ritorno false
                    if (!ret)
                    {
                        return false;
                    }
                    else
                    {

                        ((ClsBusSalvataggio)busInfoSalvataggio).Serie = ((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).Serie;
                        ((ClsBusSalvataggio)busInfoSalvataggio).Registro = ((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).Registro;
                        //ricarico i campi valore
                        busDocumentoSalvataggio.BusSalvataggio = busInfoSalvataggio;
                        // Serie and Registro resolved by the mapping check were copied onto the
                        // bus just above so this principal search runs with them.
                        Dictionary<int, List<int>> htbDocumenti = busDocumentoSalvataggio.BusSalvataggio.GetRicercaDocumenti(true, false, true);
                        //aggiungo anche per la ricerca secondaria...(values raggruppate)
                        if (((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).CodiceOggetto == "PRIMA_NOTA")
                        {
                            // For PRIMA_NOTA a second search with false is merged in, and
                            // categories already present keep their original list. For example,
                            // {3:[10]} merged with {3:[11], 4:[12]} gives {3:[10], 4:[12]}.
                            Dictionary<int, List<int>> htbPrimaNota = busDocumentoSalvataggio.BusSalvataggio.GetRicercaDocumenti(false);
                            if (htbPrimaNota != null)
                            {
                                if (htbDocumenti == null)
                                {
                                    htbDocumenti = htbPrimaNota;
                                }
                                else
                                {
                                    foreach (var item in htbPrimaNota)
                                    {
                                        if (!htbDocumenti.ContainsKey(item.Key))
                                        {
                                            htbDocumenti.Add(item.Key, item.Value);
                                        }
                                    }
                                }
                            }

                        }


                        List<int> lCategorieFascicoloAssociato = new List<int>();

                        // When a workflow is linked and its flgBloccoFascCat flag is off, only the
                        // workflow's CodiceTp categories may be filed. An empty list lets every
                        // category through.
                        if (CodWorkflow > 0)
                        {
                            clsWF_MTesta dwmtesta = clsWF_MTesta.GetByPk(CodWorkflow);
                            if (dwmtesta != null && !dwmtesta.flgBloccoFascCat)
                            {
                                clsWF_MTesta_Categorie_Collection CategorieWmt = clsWF_MTesta_Categorie.GetCollectionByWmp_CodiceWmt(CodWorkflow);
                                if (CategorieWmt != null)
                                {
                                    lCategorieFascicoloAssociato = CategorieWmt.Select(x => x.CodiceTp).ToList();
                                }
                            }

                        }

                        // Rows are added only for pairs not already in the folder and only for
                        // allowed categories, so a rerun after the deletion above rebuilds the
                        // same set.
                        InsertIntoCorpoFascicolo(iCodFascicolo, htbDocumenti, lCategorieFascicoloAssociato);

                        //se era stato passato un oggetto secondario, devo valorizzare anche tutti i documenti della ricerca secondaria
                        var busInfoSalvataggioRicercaSecondaria = SetBusSalvataggioClone(busSalvataggioSDK);


                        foreach (var item in ((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).ListaInfoSalvataggio)
                        {
                            if (item.bPrincipale == false)
                            {
                                ((ClsBusSalvataggio)busInfoSalvataggioRicercaSecondaria).ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
                                ClsInfoSalvataggio infoSalvataggioRicercaSecondaria = new ClsInfoSalvataggio();
                                infoSalvataggioRicercaSecondaria.bPrincipale = true;
                                infoSalvataggioRicercaSecondaria.ID = item.ID;
                                infoSalvataggioRicercaSecondaria.TabellaGestionale = item.TabellaGestionale;
                                infoSalvataggioRicercaSecondaria.ListCampiValore = new Dictionary<string, string>();
                                foreach (KeyValuePair<string, string> chiaveValoreSecondaria in item.ListCampiValore)
                                {
                                    infoSalvataggioRicercaSecondaria.ListCampiValore.Add(chiaveValoreSecondaria.Key, chiaveValoreSecondaria.Value);
                                }
                                ((ClsBusSalvataggio)busInfoSalvataggioRicercaSecondaria).ListaInfoSalvataggio.Add(infoSalvataggioRicercaSecondaria);
                                Dictionary<int, List<int>> htbDocumentiSecondario = busInfoSalvataggioRicercaSecondaria.GetRicercaDocumenti(true);
                                InsertIntoCorpoFascicolo(iCodFascicolo, htbDocumentiSecondario, lCategorieFascicoloAssociato);
                            }
                        }
                    }
                }

                // ret is true here only when the mapping check passed, or stays false if Login
                // failed.
                return ret;
            }
            catch (Exception ex)
            {
                // The whole exception text, stack trace included, is appended after any earlier
                // message.
                MsgError += " " + ex;
                return false;
            }
        }


        /// <summary>
        /// Adds a folder row for each category and document pair unless one already exists. With a
        /// non-empty lCategorieAmmesse, categories outside it are skipped. For example, allowed {5}
        /// and documents {5:[10,11], 7:[12]} insert only (5,10) and (5,11). Both arguments must be
        /// non-null.
        /// </summary>
        private static void InsertIntoCorpoFascicolo(int CodFascicolo, Dictionary<int, List<int>> listaDocumentiSDK, List<int> lCategorieAmmesse)
        {
            if (listaDocumentiSDK.Count > 0)
            {
                foreach (var itemhtbDOC in listaDocumentiSDK)
                {
                    foreach (var docc in itemhtbDOC.Value)
                    {
                        bool bInsertDaCategoria = true;
                        //se ci sono categorie definite nel fascicolo, provo a fascicolare solo quelle categorie, se sono vuote vado di default
                        if (lCategorieAmmesse.Count > 0 && !lCategorieAmmesse.Contains(itemhtbDOC.Key))
                        {
                            bInsertDaCategoria = false;
                        }

                        if (bInsertDaCategoria)
                        {
                            // GetByPk gives back an object whose CodFascicolo has no value when
                            // the row is missing. Only then is a new row inserted, so repeated
                            // calls add no duplicates.
                            CorpoFascicolo corpoFascicolo = CorpoFascicolo.GetByPk(CodFascicolo, itemhtbDOC.Key, docc);
                            if (!corpoFascicolo.CodFascicolo.HasValue)
                            {
                                corpoFascicolo = new CorpoFascicolo();
                                corpoFascicolo.CodFascicolo = CodFascicolo;
                                corpoFascicolo.CodiceDitta = ClsFramework.CodiceDitta;
                                corpoFascicolo.CodCategoria = itemhtbDOC.Key;
                                corpoFascicolo.ChiaveProspettiva = docc;
                                // The row is flagged S as coming from automatic filing and stamped
                                // with the current session company.
                                corpoFascicolo.DaFascicolazioneAutomatica = "S";
                                corpoFascicolo.Insert();
                            }
                        }
                    }
                }
            }
        }

        /// <summary>
        /// Single-document form of the overload above, with no category filter. It inserts the row
        /// only when GetByPk finds none for the folder, category and document.
        /// </summary>
        private static void InsertIntoCorpoFascicolo(int CodFascicolo, int codiceCategoria, int idDocumento)
        {
            //Associa a tutti i documneti trovati quel codice di fascicolo
            CorpoFascicolo corpoFascicolo = CorpoFascicolo.GetByPk(CodFascicolo, codiceCategoria, idDocumento);
            if (!corpoFascicolo.CodFascicolo.HasValue)
            {
                corpoFascicolo = new CorpoFascicolo();
                corpoFascicolo.CodFascicolo = CodFascicolo;
                corpoFascicolo.CodiceDitta = ClsFramework.CodiceDitta;
                corpoFascicolo.CodCategoria = codiceCategoria;
                corpoFascicolo.ChiaveProspettiva = idDocumento;
                corpoFascicolo.DaFascicolazioneAutomatica = "S";
                corpoFascicolo.Insert();
            }
        }

        /// <summary>
        /// Reports the folder code and description already linked to the object. CodFascicolo stays
        /// -1 and DescFascicolo empty when nothing is found or an exception occurs.
        /// </summary>
        public bool SDKCheckFascicoloAutomaticoAssociato(ClsBusSalvataggio busSalvataggioSDK, out int CodFascicolo, out string DescFascicolo, out string MsgError)
        {
            MsgError = string.Empty;
            bool ret = true;

            CodFascicolo = -1;
            DescFascicolo = string.Empty;



            try
            {
                string sUtenteBF = busSalvataggioSDK.UtenteBUS;
                string sCodDittaBF = busSalvataggioSDK.DittaBUS;


                if (Login(sUtenteBF, busSalvataggioSDK.AziendaBus, sCodDittaBF))
                {
                    ClsInfoBus busSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    // The temporary flag returned by the check is not passed on to the caller.
                    bool BFascicoloTemporaneo = false;
                    if (!busSalvataggio.CheckFascicoloAutomaticoAssociato(out CodFascicolo, out DescFascicolo, out BFascicoloTemporaneo, out MsgError))
                    {
                        // The check's own message is replaced by a generic one built from the
                        // object type, series and register.
                        MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.BusinessFrameworkErroreFascicolazioneAutomatica, new String[] { busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie, busSalvataggioSDK.Registro });
                        return false;
                    }
                }

                return ret;
            }
            catch (Exception ex)
            {
                // Only the exception message is appended, after any text already present.
                MsgError += " " + ex.Message;
                return false;
            }
        }

        public bool SDKAssociaTardivaTraOggetti(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            // Convenience overload that passes false for ControllaEsistente.
            return this.SDKAssociaTardivaTraOggetti(busSalvataggioSDK, false, out MsgError);
        }

        /// <summary>
        /// For every active document found by the object's search, appends the caller's
        /// non-principal save infos to that document's own bus and saves it. Processing stops at
        /// the first failed save. Login or mapping-check failure returns false before any document
        /// is touched.
        /// </summary>
        public bool SDKAssociaTardivaTraOggetti(ClsBusSalvataggio busSalvataggioSDK, bool ControllaEsistente, out string MsgError)
        {
            bool ret = true;
            MsgError = string.Empty;

            string sUtenteBF = busSalvataggioSDK.UtenteBUS;
            string sCodDittaBF = busSalvataggioSDK.DittaBUS;
            var busDocumentoSalvataggio = new ClsDocumento(this);
            if (Login(sUtenteBF, busSalvataggioSDK.AziendaBus, sCodDittaBF))
            {
                var busInfoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                busDocumentoSalvataggio.BusSalvataggio = busInfoSalvataggio;
                ret = busDocumentoSalvataggio.ControllaMappatura(busDocumentoSalvataggio.BusSalvataggio, false, out MsgError);
                //se il controllo mappatura ha determinato che l'oggetto non è archiviabile---ritorno false
                if (ret)
                {
                    ((ClsBusSalvataggio)busInfoSalvataggio).Serie = ((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).Serie;
                    ((ClsBusSalvataggio)busInfoSalvataggio).Registro = ((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).Registro;
                    busDocumentoSalvataggio.BusSalvataggio = busInfoSalvataggio;
                    ((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).ListaInfoSalvataggio = InserisciCampiDaPrincipale(((ClsBusSalvataggio)busInfoSalvataggio).ListaInfoSalvataggio);
                    Dictionary<int, List<int>> htbDocumenti = busDocumentoSalvataggio.BusSalvataggio.GetRicercaDocumenti(true);
                    foreach (var categDocs in htbDocumenti)
                    {
                        foreach (var docc in categDocs.Value)
                        {
                            // Each document is loaded by category and id. Those whose version is
                            // not active are skipped.
                            ClsDocumento busDocumentoSalvataggioAutomatico = ClsDocumento.GetDocumentoById(categDocs.Key, docc, false);
                            if (busDocumentoSalvataggioAutomatico.VersioneAttiva)
                            {
                                ClsInfoBus businfoSalvataggioAutomatico = busDocumentoSalvataggioAutomatico.BusSalvataggio;
                                ((ClsBusSalvataggio)businfoSalvataggioAutomatico).Provenienza = ((ClsBusSalvataggio)busDocumentoSalvataggioAutomatico.BusSalvataggio).Provenienza;
                                busDocumentoSalvataggio.MantieniFileOriginale = true;

                                // Each non-principal info of the caller is added to the loaded
                                // document's list, so the document gains the secondary references
                                // while keeping its own principal data.
                                foreach (ClsInfoSalvataggio infoSalvataggioRicercaSecondaria in ((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).ListaInfoSalvataggio)
                                {
                                    if (!infoSalvataggioRicercaSecondaria.bPrincipale)
                                    {
                                        if (!ControllaEsistente)
                                        {
                                            ((ClsBusSalvataggio)businfoSalvataggioAutomatico).ListaInfoSalvataggio.Add(infoSalvataggioRicercaSecondaria);
                                        }
                                        else
                                        {
                                            ((ClsBusSalvataggio)businfoSalvataggioAutomatico).ListaInfoSalvataggio.Add(infoSalvataggioRicercaSecondaria);
                                        }
                                    }
                                }

                                // The save uses the document's own id and category. A failure
                                // returns false with MsgError from salva, and documents saved
                                // before it stay saved.
                                if (!businfoSalvataggioAutomatico.salva(busDocumentoSalvataggioAutomatico.IdDocumento.Value, busDocumentoSalvataggioAutomatico.IdCategoria.Value, out MsgError))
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
                ret = false;
            }
            return ret;
        }


        /// <summary>
        /// True when a company is found by the given code, false when the lookup returns null.
        /// </summary>
        public bool ChekEsisteCodiceDitta(string codiceDittaBF)
        {
            //cerco la ditta
            if (ClsBusDitte.GetByDittaBed(codiceDittaBF) != null)
            {
                return true;
            }
            return false;
        }

        /// <summary>
        /// True when a user is found by the given name, false when the lookup returns null.
        /// </summary>
        public bool ChekEsisteUtente(string utenteBF)
        {

            if (ClsBusUtenti.GetByUtenteBed(utenteBF) != null)
            {
                return true;
            }
            return false;

        }

        /// <summary>
        /// Gives two distinct errors. One comes when no connection is configured for the business
        /// company code, the other when the configured connection fails its test.
        /// </summary>
        public bool ChekConnessione(string CodAziendaBusiness, out string MsgErrore)
        {
            MsgErrore = "";
            ClsBusConnessioni conn = ClsBusConnessioni.GetByPK(CodAziendaBusiness);
            bool BTestata = false;
            if (conn != null)
            {
                
                if (conn.TestConnessione(out BTestata))
                {
                    return true;
                }
                else
                {
                    MsgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.BusinessFrameworkErroreConnessioneNonValida);
                    return false;
                }
            }
            MsgErrore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.BusinessFrameworkErroreConnessioneIntestataNonAnalizzata);
            return false;
        }


        /// <summary>
        /// After a successful login, fills dtBus from GetBusDocRicerca and returns true. When Login
        /// fails, dtBus is an empty table and the result is false.
        /// </summary>
        public bool SDKBusDocRicerca(ClsBusSalvataggio busSalvataggioSDK, out string MsgError, out DataTable dtBus, bool bSoloPrincipale)
        {
            MsgError = string.Empty;

            string sUtenteBF = busSalvataggioSDK.UtenteBUS;
            string sCodDittaBF = busSalvataggioSDK.DittaBUS;
            dtBus = new DataTable();
            if (Login(sUtenteBF, busSalvataggioSDK.AziendaBus, sCodDittaBF))
            {
                ClsDocumento busDocumentoSalvataggio = new ClsDocumento(this);
                ClsInfoBus busInfoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                busDocumentoSalvataggio.BusSalvataggio = busInfoSalvataggio;
                // bSoloPrincipale is passed through, and the second argument is always "S".
                dtBus = busDocumentoSalvataggio.BusSalvataggio.GetBusDocRicerca(bSoloPrincipale, "S"); 
                return true;
            }
            return false;
        }

        public static bool SDKGetMinValueBN(out int min, out string msg)
        {
            // Static pass-through to ClsProgressivo.GetMinValueBN; it runs without a login.
            return ClsProgressivo.GetMinValueBN(out min, out msg);
        }

        /// <summary>
        /// Metodo che "forza" l'aggiornamento delle categorie anche se non si sono modificati dati su tutti i dati chiave, parte da una prima categoria individuale, poi si aggancia alle medesime dati che ancora saranno presenti
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKAggiornaRecordCategorieDaModificaRiferimenti(ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            bool ret = true;
            MsgError = string.Empty;

            string sUtenteBF = busSalvataggioSDK.UtenteBUS;
            string sCodDittaBF = busSalvataggioSDK.DittaBUS;
            var busDocumentoSalvataggio = new ClsDocumento(this);
            if (Login(sUtenteBF, busSalvataggioSDK.AziendaBus, sCodDittaBF))
            {
                var busInfoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                busDocumentoSalvataggio.BusSalvataggio = busInfoSalvataggio;
                // Unlike the other methods, this call to ControllaMappatura carries an extra true
                // argument. A false result is returned with its message.
                ret = busDocumentoSalvataggio.ControllaMappatura(busDocumentoSalvataggio.BusSalvataggio, true, false, out MsgError);
                //se il controllo mappatura ha determinato che l'oggetto non è archiviabile---ritorno false
                if (ret)
                {
                    ((ClsBusSalvataggio)busInfoSalvataggio).Serie = ((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).Serie;
                    ((ClsBusSalvataggio)busInfoSalvataggio).Registro = ((ClsBusSalvataggio)busDocumentoSalvataggio.BusSalvataggio).Registro;
                    busDocumentoSalvataggio.BusSalvataggio = busInfoSalvataggio;


                    // The search uses false, and each document found is reloaded and refreshed in
                    // turn.
                    var htbDocumenti = busDocumentoSalvataggio.BusSalvataggio.GetRicercaDocumenti(false);
                    foreach (var categDocs in htbDocumenti)
                    {
                        foreach (var IdDocumento in categDocs.Value)
                        {
                            ClsDocumento newBus = ClsDocumento.GetDocumentoById(categDocs.Key, IdDocumento, false, false);
                            // newBusSource keeps the document's own bus. The caller's bus is
                            // swapped in only for AggiornaAtributiDaMappatura, then the original
                            // is restored before SalvaDocumento. So attributes come from the new
                            // references while the save uses the document's stored bus.
                            ClsInfoBus newBusSource = newBus.BusSalvataggio;
                            newBus.BusSalvataggio = busDocumentoSalvataggio.BusSalvataggio;
                            if (newBus.VersioneAttiva)
                            {
                                if (!newBus.AggiornaAtributiDaMappatura(out MsgError))
                                {
                                    // The first failed attribute update ends the method, leaving
                                    // earlier documents already saved.
                                    return false;
                                }

                                newBus.BusSalvataggio = newBusSource;

                                if (!newBus.SalvaDocumento())
                                {
                                    return false;
                                }
                            }

                        }
                    }
                    return ret;
                }
                else
                {
                    return ret;
                }


            }
            ret = false;
            return ret;
        }

        /// <summary>
        /// Metodo che permette di inserire una sequenza di campi nei propri dati aggiuntivi per i documenti che si trovano con le particolari chiavi passate per parametri
        /// </summary>
        /// <param name="filtriUpdate">Campi su cui agire per inserimento/modifica dati aggiuntivi in documenti</param>
        /// <param name="filtriWhere">Filtri della where condition della request da risolvere</param>
        /// <param name="msg">Il messaggio di errore</param>
        /// <returns>Boolean indicante l'effettuato inserimento/aggiornamento</returns>
        public static bool SDKAggiornamentoMassivoBusSalvataggioDoc(Dictionary<string, object> filtriUpdate, Dictionary<string, object> filtriWhere, ref string msg)
        {
            // Static pass-through with no login. filtriUpdate supplies the fields to write,
            // filtriWhere selects the documents, and msg is returned by ref.
            return ClsInfoBus.AggiornamentoMassivoBusSalvataggioDoc(filtriUpdate, filtriWhere, ref msg);
        }

        /// <summary>
        /// Metodo di tipo sdk di verifica possibilità di fascicolare
        /// </summary>
        /// <param name="busSalvataggioSDK">Classe di salvataggio</param>
        /// <param name="MsgError">Messaggio di errore</param>
        /// <returns>Bool di possibilità o meno di fascicolazione</returns>
        public bool SDKFascicolazioneAutomaticaPossibile( ClsBusSalvataggio busSalvataggioSDK, out string MsgError)
        {
            MsgError = string.Empty;
            bool ret = true;
            int CodWorkflow = 0;
 

            try
            {

                string sUtenteBF = busSalvataggioSDK.UtenteBUS;
                string sCodDittaBF = busSalvataggioSDK.DittaBUS;

                if (Login(sUtenteBF, busSalvataggioSDK.AziendaBus, sCodDittaBF))
                {

                    string sCampoSerie = "";
                    string sCampoRegistro = "";
                    bool bRicercaPersonalizzata = false;

                    // Only the first principal info supplies the key values. Without one, null is
                    // passed on to the checks below.
                    Dictionary<string, string> valoriChiave = null;
                    if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                    {
                        foreach (var item in busSalvataggioSDK.ListaInfoSalvataggio)
                        {
                            if (item.bPrincipale == true)
                            {
                                valoriChiave = item.ListCampiValore;
                                break;
                            }
                        }
                    }

                    // A negative answer returns false with an error built from the object type,
                    // series and register.
                    if (!ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibile(busSalvataggioSDK.AziendaBus, busSalvataggioSDK.CodiceOggetto, busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie, busSalvataggioSDK.Registro, valoriChiave, out CodWorkflow, out sCampoSerie, out sCampoRegistro, out bRicercaPersonalizzata))
                    {
                        MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.BusinessFrameworkErroreFascicolazioneAutomaticaNonPossibile, new String[] { busSalvataggioSDK.TipoOggetto, busSalvataggioSDK.Serie, busSalvataggioSDK.Registro });
                        return false;
                    }

                    // The WHERE check runs only when both the series and register field names came
                    // back non-empty and a principal info exists. Otherwise the first check's
                    // positive answer is enough.
                    if (!string.IsNullOrEmpty(sCampoSerie) && !string.IsNullOrEmpty(sCampoRegistro))
                    {
                        Dictionary<string, string> valoriChiaveFiltro = null;
                        if (busSalvataggioSDK.ListaInfoSalvataggio != null)
                        {
                            foreach (var item in busSalvataggioSDK.ListaInfoSalvataggio)
                            {
                                if (item.bPrincipale == true)
                                {
                                    valoriChiaveFiltro = item.ListCampiValore;
                                    break;
                                }
                            }
                        }
                        if (valoriChiaveFiltro != null)
                        {
                            string OutMsg = "";
                            // A failure reports the register field name together with the message
                            // returned by the WHERE check.
                            if (!ClsBUSLinkOggettiCategorie.FascicolazioneAutomaticaPossibileVerificaWhere(busSalvataggioSDK.AziendaBus, valoriChiaveFiltro, sCampoSerie, sCampoRegistro, out OutMsg))
                            {
                                MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.BusinessFrameworkErroreFascicolazioneAutomaticaWhere, new String[] { sCampoRegistro, OutMsg });
                                return false;
                            }
                        }
                    }

                    return ret;
                }

                // A failed Login returns false with MsgError still empty.
                return false;
            }
            catch (Exception ex)
            {
                // The full exception text, stack trace included, is appended.
                MsgError += " " + ex;
                return false;
            }
        }

        /// <summary>
        /// Metodo di verifica e variazione prec archiviazione automatica
        /// </summary>
        /// <param name="busSalvataggioSDK">Bus di salvataggio</param>
        /// <param name="IdDocumentiFiles">Id documenti da aggiornare</param>
        /// <param name="MsgError">Messaggio di errore</param>
        /// <returns>Bool indicante l'esito dell'aggiornamento</returns>
        public bool SDKAggiornaPrecedenteArchiviazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, int codiceCategoria, Dictionary<int, string> IdDocumentiFiles, out string MsgError)
        {
            // IdDocumentiFiles maps each document id in codiceCategoria to the path of the file
            // that replaces its content.
            MsgError = string.Empty;
            bool ret = false;
            try
            {

                string sUtenteBF = busSalvataggioSDK.UtenteBUS;
                string sCodDittaBF = busSalvataggioSDK.DittaBUS;
                var busDocumentoSalvataggio = new ClsDocumento(this);
                if (Login(sUtenteBF, busSalvataggioSDK.AziendaBus, sCodDittaBF))
                {
                    var busInfoSalvataggio = SetBusSalvataggio(busSalvataggioSDK);
                    busDocumentoSalvataggio.BusSalvataggio = busInfoSalvataggio;
                    ret = busDocumentoSalvataggio.ControllaMappatura(busDocumentoSalvataggio.BusSalvataggio, false, out MsgError);
                    //Controllo se è archiviabile
                    if (ret && IdDocumentiFiles.Count > 1)
                    {
                        // With more than one file, a category with versioning enabled is refused.
                        // For example, two entries and Versioning on return the versioning error,
                        // while a single entry skips this check.
                        ClsCategoria busCategoria = new ClsCategoria(this);
                        busCategoria.ValorizzaClasseCategoriaByCodice(codiceCategoria);
                        if (busCategoria.TestataCAT.Versioning)
                        {
                                MsgError =  clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.BusinessFrameworkErroreArchiviazioneIntegrazioneVersioning);
                                return false;
                        }
                    }
                    //se il controllo mappatura ha determinato che l'oggetto non è archiviabile---ritorno false
                    if (ret)
                    {
                        busDocumentoSalvataggio.BusSalvataggio = busInfoSalvataggio;
//verifico se non sono cambiate serie/registro                        
                        string sSerieBus = ((ClsBusSalvataggio)busInfoSalvataggio).Serie;
                        string sRegistroBus = ((ClsBusSalvataggio)busInfoSalvataggio).Registro;
                        // The provenance picks the flags for GetCategorieArchiviazione.
                        // FILE_SYSTEM sets the first and ARCHIVIAZIONE_AUTOMATICA the second,
                        // while any other value leaves both false.
                        bool bProvinienzaFileSystem = false;
                        bool BArchiviazioneAutomatica = false;
                        if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.FILE_SYSTEM)
                        {
                            bProvinienzaFileSystem = true;
                        }
                        else if (busSalvataggioSDK.Provenienza == enumTipoProvenienza.ARCHIVIAZIONE_AUTOMATICA)
                        {
                            BArchiviazioneAutomatica = true;
                        }
                        // Series and register are recomputed and written back to the bus before
                        // any document changes, replacing the values that came out of the mapping
                        // check.
                        busDocumentoSalvataggio.BusSalvataggio.GetCategorieArchiviazione(out sSerieBus, out sRegistroBus, bProvinienzaFileSystem, BArchiviazioneAutomatica, false);
                        ((ClsBusSalvataggio)busInfoSalvataggio).Serie = sSerieBus;
                        ((ClsBusSalvataggio)busInfoSalvataggio).Registro = sRegistroBus;
                        ((ClsBusSalvataggio)busInfoSalvataggio).ListaInfoSalvataggio = InserisciCampiDaPrincipale(((ClsBusSalvataggio)busInfoSalvataggio).ListaInfoSalvataggio);

//per ogni idDocumento aggiorno                        
                        foreach (var idDoc in IdDocumentiFiles)
                        {
                            //prendo il documento
                            ClsDocumento busDocumentoSalvataggioAutomatico = ClsDocumento.GetDocumentoById(codiceCategoria, idDoc.Key, false);
                            // Only active versions are updated; other ids are skipped without
                            // error.
                            if (busDocumentoSalvataggioAutomatico.VersioneAttiva)
                            {
                                busDocumentoSalvataggioAutomatico.BusSalvataggio = busInfoSalvataggio;
                                // With MantieniFileOriginale false, the content is loaded from the
                                // given path. The file name and download path are taken from that
                                // same path, so the new file replaces the stored one.
                                busDocumentoSalvataggioAutomatico.MantieniFileOriginale = false;
                                busDocumentoSalvataggioAutomatico.LoadStreamFromfile(idDoc.Value.ToString(), true);
                                string sNomeFile = ClsGestoreFiles.GetNomeFilesFromPath(idDoc.Value.ToString());
                                busDocumentoSalvataggioAutomatico.SetNomeFile(sNomeFile);
                                busDocumentoSalvataggioAutomatico.PathCompletoFileDowload = idDoc.Value.ToString();
                                // The attribute update must succeed before the save. Either
                                // failure wraps the inner message in its own error and stops,
                                // leaving earlier documents already saved.
                                if (!busDocumentoSalvataggioAutomatico.AggiornaAtributiDaMappatura(out MsgError) )
                                {
                                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.BusinessFrameworkAggiornaPrecedenteArchiviazioneAutomaticaFalliti, new String[] { MsgError });
                                    return false;
                                }
                                
                                if (!busDocumentoSalvataggioAutomatico.SalvaDocumento(out MsgError))
                                {
                                    MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.BusinessFrameworkAggiornaPrecedenteArchiviazioneAutomaticaSalvataggioFallito, new String[] { MsgError });
                                    return false;
                                }
                            }
                        }

                    }
                }
                // False here means the mapping check failed, and MsgError carries its message.
                return ret;
            }
            catch (Exception ex)
            {
                // Only the exception message is appended, after any earlier text.
                MsgError += " " + ex.Message;
                return false;
            }
        }
    }

   
}
