/*
 * Connects an external business application to the document archive by mapping its company and
 * user codes to archive ones, logging in, checking document mapping, and then archiving,
 * overwriting, downloading or deleting documents. Most public entry points go through Login, which
 * resolves the mapped company and user and calls LoginBusinessFile. SetBusSalvataggio then turns
 * the incoming ClsBusSalvataggio into a ClsInfoBus, which a ClsDocumento checks with
 * ControllaMappatura before the work proceeds. Error reporting depends on static state:
 * ClsIntegrazioneSdk.TipoMessaggio and ClsGestioneMessaggi.TipoMessaggio decide whether a message
 * box is shown or the error is queued in ClsGestioneMessaggi, and some methods switch these values
 * for the length of a call.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Windows.Forms;
using GestoreFramework;
using GestoreFiles;
using Utility;
using GestoreMessaggi;

namespace IntegrazioneSdk
{
    /// <summary>
    /// Classe che contiene le funzioni relative all'integrazione con l'applicativo esterno.  
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region INDICIZZAZIONE
        /// <summary>
        /// Effettua quello che fa l'indicizzazione con un documento dell'applicativo esterno.
        /// </summary>
        /// <returns>true se ok</returns>
        public bool IndicizzazioneBase(ClsBusSalvataggio busSalvataggioSDK,
            bool bVisualizzaMsgMappaturaNonPresente,
            bool bArchiviazioneMassiva,
            bool bBypassaControlliMappature,
            out ClsDocumento doc,
            out string MsgError)
        {
            #region parametri di ritorno e logica
            // Starts true, but ControllaMappatura overwrites it on the login path and the else
            // branch overwrites it on a failed login, so the initial value is never returned as it
            // stands.
            bool bret = true;
            MsgError = string.Empty;

            // The user and company codes come from the external application and are only passed to
            // Login, which translates them to archive codes.
            string utente = busSalvataggioSDK.UtenteBUS;
            string ditta = busSalvataggioSDK.DittaBUS;
            #endregion

            // The document is created before the login test, so the out parameter is assigned on
            // every path, including a failed login.
            doc = new ClsDocumento(this);
            
            // Short-circuit: for ProvenienzaFilesSDK requests Login is never called, so the
            // mapping check runs under whatever session is already active. For any other
            // provenance, the external user, azienda and ditta must map and log in first.
            if (busSalvataggioSDK.Provenienza == Utility.enumTipoProvenienza.ProvenienzaFilesSDK || Login(utente, busSalvataggioSDK.AziendaBus, ditta))
            {
                #region parametri di passaggio di funzioni interne                
                // SetBusSalvataggio assigns the request's ListaInfoSalvataggio directly instead of
                // building new items as SetBusSalvataggioClone does. The later field merge
                // therefore works on that same list.
                ClsInfoBus bus = ClsIntegrazioneSdk.SetBusSalvataggio(busSalvataggioSDK);
                #endregion

                #region codice aggiunto
                doc.BusSalvataggio = bus;
                // The second argument is true here, while the download path passes false. On
                // failure, MsgError carries the mapping check's own message.
                bret = doc.ControllaMappatura(doc.BusSalvataggio, true,
                        bVisualizzaMsgMappaturaNonPresente, bArchiviazioneMassiva, out MsgError);
                
                // With bBypassaControlliMappature the fields are still merged after a failed
                // check, but bret stays false. For example, a check failure with bypass true
                // leaves doc filled in, yet the method still returns false with the check's
                // MsgError.
                if (bret || bBypassaControlliMappature)
                {
                    // Serie and Registro are read back from doc.BusSalvataggio after the check, so
                    // whatever the check left there replaces the values copied from the request.
                    bus.Serie = doc.BusSalvataggio.Serie;
                    bus.Registro = doc.BusSalvataggio.Registro;
                    doc.BusSalvataggio = bus;
                    // The merge must run after the reassignment above, because it fills the
                    // non-principal entries of the list that doc finally holds.
                    doc.BusSalvataggio.ListaInfoSalvataggio = this.InserisciCampiDaPrincipale(bus.ListaInfoSalvataggio);
                }
                #endregion
            }
            else
            {
                // MsgError stays empty here. The reason for the failed login is queued in
                // ClsGestioneMessaggi by Login, or shown or queued by LoginBusinessFile.
                bret = false;
            }

            return bret;
        }
        /// <summary>
        /// Returns the indexed-files base folder from the parameters record. It calls
        /// EsistenzaCartella with true, whereas the per-user re-indexed folder check passes false.
        /// </summary>
        private bool GetCartellaBaseFileIndicizzati(out string path, out string sError)
        {
            path = string.Empty;
            sError = string.Empty;
            try
            {
                ClsParametri parametri = ClsParametri.GetRecordParametri();
                path = parametri.PathBaseFileIndicizzati;
                if (!ClsGestoreFiles.EsistenzaCartella(path, true))
                {
                    sError = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ParametriPathBaseFileIndicizzati);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                // Clears the path again so a caller that ignores the false return never receives a
                // partly read value.
                path = string.Empty;
                sError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// questo metodo "rischia" di essere fuorviante in quanto la codCategoria che 
        /// viene tornata dalla tabella Parametri_Barcode (e che era la base originale per i 
        /// barcode generici va NULL quando la modalità di archiviazione è quella a categoria, 
        /// e quindi in questa situazione viene tornata la 0 come codice di categoria.
        /// questo significa nella pratica che un chiamata di questo metodo a scopo di avere la 
        /// categoria per archiviare se ho una archiviazione a categoria non deve considerare 
        /// come errore il return false, ma deve proseguire la logica della mappatura.
        /// </summary>
        public bool GetCategoriaGenericaBarcode(out int idCategoria, out string descCategoria, out string sError)
        {
            // -1 is the result when no generic barcode category is configured, which this method
            // treats as success.
            idCategoria = -1;
            descCategoria = string.Empty;
            sError = string.Empty;
            try
            {
                ClsParametriBarcode parametriBarcode = ClsParametriBarcode.GetRecordParametri();
                // Outcomes by configured value: null returns true with idCategoria -1 and an empty
                // description; 0 returns false with an empty sError; 7 returns true with
                // idCategoria 7 and its name. Callers must therefore tell a false with an empty
                // sError apart from a false caused by an exception.
                if (parametriBarcode.CodCategoriaArchiviazioneBarcodeGenerici != null)
                {
                    idCategoria = parametriBarcode.CodCategoriaArchiviazioneBarcodeGenerici.Value;
                    // The name lookup runs before the zero test, so a zero category still triggers
                    // a lookup whose result is returned along with false.
                    descCategoria = ClsCategoria.TrovaNomeCategoria(idCategoria);
                    if (idCategoria == 0)
                    {
                        return false;
                    }
                }
                return true;
            }
            catch (Exception ex)
            {
                // Only exceptions fill sError; idCategoria keeps -1 or whatever value was read
                // before the failure.
                sError = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Reads the re-indexed folder from the archive user linked to the external login, not from
        /// the global parameters.
        /// </summary>
        private bool GetCartellaBaseFileReIndicizzati(string login, out string path, out string sError)
        {
            path = string.Empty;
            sError = string.Empty;
            try
            {
                ClsUtenti utente = ClsUtenti.GetUtenteByUtenteBusiness(login);
                // When no user matches the login, the path stays empty and the existence check on
                // the empty string decides the result.
                if (utente != null)
                {
                    path = utente.CartellaReindicizzati;
                }
                if (!ClsGestoreFiles.EsistenzaCartella(path, false))
                {
                    sError = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ParametriPathBaseFileReIndicizzati);
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                path = string.Empty;
                sError = ex.Message;
                return false;
            }
        }
        #endregion

        #region utiliy
        /// <summary>
        /// Builds a copy whose info items and field dictionaries are new objects, so edits to the
        /// copy leave the request's dictionaries untouched. Unlike SetBusSalvataggio, it does not
        /// copy DataRowMappatura or ListCampiCategoriaValore.
        /// </summary>
        private static GestoreFramework.ClsInfoBus SetBusSalvataggioClone(ClsBusSalvataggio busSalvataggioSDK)
        {
            var result = new GestoreFramework.ClsInfoBus();
            result.ListaInfoSalvataggio = new List<ClsInfoSalvataggio>();
            foreach (var item in busSalvataggioSDK.ListaInfoSalvataggio)
            {
                var infoSalvataggio = new ClsInfoSalvataggio();                
                infoSalvataggio.bPrincipale = item.bPrincipale;
                infoSalvataggio.ID = item.ID;
                infoSalvataggio.TabellaGestionale = item.TabellaGestionale;
                infoSalvataggio.ListCampiValore = new Dictionary<string, string>();
                foreach (var campiValoreItem in item.ListCampiValore)
                {
                    // Add cannot hit a duplicate key here, because the source is itself a
                    // dictionary and each target dictionary starts empty.
                    infoSalvataggio.ListCampiValore.Add(campiValoreItem.Key, campiValoreItem.Value);
                }

                result.ListaInfoSalvataggio.Add(infoSalvataggio);
            }
            result.AggiornamentoListaCampiDaMappatua = busSalvataggioSDK.AggiornamentoListaCampiDaMappatua;
            result.AziendaBus = busSalvataggioSDK.AziendaBus;
            result.CodiceOggetto = busSalvataggioSDK.CodiceOggetto;
            result.DittaBUS = busSalvataggioSDK.DittaBUS;
            result.Provenienza = busSalvataggioSDK.Provenienza; 
            result.Registro = busSalvataggioSDK.Registro;
            result.Serie = busSalvataggioSDK.Serie;
            result.Tipo = busSalvataggioSDK.Tipo;
            result.TipoOggetto = busSalvataggioSDK.TipoOggetto;
            result.UtenteBUS = busSalvataggioSDK.UtenteBUS;

            return result;
        }

        /// <summary>
        /// Field-by-field mapping from the request type to ClsInfoBus. The list and
        /// dictionary-valued properties are assigned as they are, not rebuilt.
        /// </summary>
        public static GestoreFramework.ClsInfoBus SetBusSalvataggio(ClsBusSalvataggio busSalvataggioSDK)
        {
            var result = new GestoreFramework.ClsInfoBus();
            result.ListaInfoSalvataggio = busSalvataggioSDK.ListaInfoSalvataggio;
            result.DataRowMappatura = busSalvataggioSDK.DataRowMappatura;
            result.AggiornamentoListaCampiDaMappatua = busSalvataggioSDK.AggiornamentoListaCampiDaMappatua;
            result.AziendaBus = busSalvataggioSDK.AziendaBus;
            result.CodiceOggetto = busSalvataggioSDK.CodiceOggetto;
            result.DittaBUS = busSalvataggioSDK.DittaBUS;
            result.Provenienza = busSalvataggioSDK.Provenienza; 
            result.Registro = busSalvataggioSDK.Registro;
            result.Serie = busSalvataggioSDK.Serie;
            result.Tipo = busSalvataggioSDK.Tipo;
            result.TipoOggetto = busSalvataggioSDK.TipoOggetto;
            result.UtenteBUS = busSalvataggioSDK.UtenteBUS;
            result.ListCampiCategoriaValore = busSalvataggioSDK.ListCampiCategoriaValore;

            return result;
        }

        #region login
        /// <summary>
        /// [Verificata] Ritorna il codice ditta e il codice utente del business file, ______solo dopo
        /// aver effettuato con successo la login con ditta e codice BUSINESS_______
        /// </summary>
        /// <param name="dittaBus">codice ditta business</param>
        /// <param name="aziendaBus">azienda del business</param>
        /// <param name="operatoreBus">codice utente del business</param>
        /// <param name="dittaBf">codice ditta business file</param>
        /// <param name="utenteBf">codice utente business file</param>
        /// <param name="strErrori">eventuali errori</param>
        /// <returns>true se ok</returns>
        public bool SDK_GetLoginBF(string dittaBus, string aziendaBus, string operatoreBus, out string dittaBf, out string utenteBf,  ref string strErrori)
        {
            // Both outputs start as null, so every failure path leaves unresolved codes null.
            dittaBf = null;
            utenteBf = null;
            try
            {
                // The lookup takes ditta before azienda, which is the reverse of this method's
                // parameter order.
                ClsBusDitte ditta = ClsBusDitte.GetByDittaBusiness(dittaBus, aziendaBus);
                if (ditta == null)
                {
                    // The error text is formatted with azienda first and then ditta.
                    strErrori = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.DittaNonMappata, new string[] { aziendaBus, dittaBus });
                    return false;
                }
                // dittaBf is set before the user lookup, so an unmapped user returns false with
                // dittaBf already filled and utenteBf still null.
                dittaBf = ditta.DittaBed;

                ClsBusUtenti utente = ClsBusUtenti.GetByUtenteBusiness(operatoreBus);
                if (utente == null)
                {
                    strErrori = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.UtenteNonMappato_Login, new string[] { operatoreBus });
                    return false;
                }
                utenteBf = utente.UtenteBed;
                return true;
            }
            catch (Exception ex)
            {
                // Exceptions replace strErrori; on the success path the ref value passed in is
                // left as it was.
                strErrori = ex.Message;
                return false;
            }
        }   

        /// <summary>
        /// The short form always asks for the module licence check (bymoduli true).
        /// </summary>
        private bool Login(string nomeUtenteBusiness, string aziendaBusiness, string nomeDittaBusiness)
        {
            return Login(nomeUtenteBusiness, aziendaBusiness, nomeDittaBusiness, true);
        }
        private bool Login(string nomeUtenteBusiness, string aziendaBusiness, string nomeDittaBusiness, bool bymoduli)
        {
            //qua devo chiamare il mio login di Aperto
            ClsBusDitte ditta = ClsBusDitte.GetByDittaBusiness(nomeDittaBusiness, aziendaBusiness);
            // Both lookups run before either null test. Because the company is tested first, an
            // unmapped company and user together record only the company error.
            ClsBusUtenti utente = ClsBusUtenti.GetByUtenteBusiness(nomeUtenteBusiness);
            if (ditta == null)
            {
                ClsGestioneMessaggi.AddErrore("", clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.DittaNonAssociataAIntegrazioneBusiness, nomeDittaBusiness));
                return false;
            }
            if (utente == null)
            {
                ClsGestioneMessaggi.AddErrore("", clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.UtenteNonAssociatoAIntegrazioneBusiness, nomeUtenteBusiness));
                return false;
            }
            // The mapped ditta.DittaBed becomes the company argument and utente.UtenteBed becomes
            // the user argument of LoginBusinessFile. The password is empty and the password check
            // is off, so access rests on the mapping alone.
            string utenfe = ditta.DittaBed ;
            string utenpwd = utente.UtenteBed ;
            // These ref outputs exist only to satisfy the call; their values are discarded.
            bool bNoPermessi = false;
            string descrDitta = "";
            var result = this.LoginBusinessFile(utenfe, utenpwd, "", false, ref bNoPermessi, ref descrDitta, bymoduli);
            return result;


        }
        #endregion

        /// <summary>
        /// Disabilita i controlli relativi alla coerenza della mappatura della categoria documento rispetto alla categoria fascicoli documento
        /// </summary>
        /// <param name="bDisabilitaControlli">true se bypassare i controlli, false per applicarli</param>
        public void SetDisabilitaControlliDocFascicoli(bool bDisabilitaControlli)
        {
            // The flag is set through a static ClsSecurity call, so it is not tied to this
            // instance.
            ClsSecurity.SetBypassControlliDocFascicoli(bDisabilitaControlli);
        }
        #endregion

        #region Utility di Business File
        /// <summary>
        /// [Verificata]
        /// [Metodo verificato il 01/03/2016]
        /// Effettua la Login a Business File.
        /// </summary>
        /// <param name="nomeDitta">Nome Ditta</param>
        /// <param name="nomeUtente">Nome Utente</param>
        /// <param name="password">password Utente</param>
        /// <param name="bControlloPwd">true se la password è obbligatoria</param>
        /// <param name="bNoPermessi">se bNopermessi è true, le form che richiamano questa funzione,
        /// non si dovrebbero aprire: non ha i permessi</param>
        /// <param name="descrDitta">la descrizione ditta</param>
        /// <returns>true se la login è andata a buon fine</returns>
        public bool LoginBusinessFile(string nomeDitta, string nomeUtente, string password, bool bControlloPwd,
            ref bool bNoPermessi, ref string descrDitta)
        {
            // The public short form asks for the module licence check (ByModuli true).
            return this.LoginBusinessFile(nomeDitta, nomeUtente, password, bControlloPwd, ref bNoPermessi, ref descrDitta, true);
        }
        /// <summary>
        /// The steps run in a fixed order, and the first failure returns false: credential
        /// validation, then the module licence check when ByModuli is set, then the permission
        /// level on the company, and finally ImpostaDatiLogin to set up the session.
        /// </summary>
        public bool LoginBusinessFile(string nomeDitta, string nomeUtente, string password, bool bControlloPwd,
            ref bool bNoPermessi, ref string descrDitta, bool ByModuli)
        {
            Utility.ClsStrutture.enumPermessi livPermesso = ClsStrutture.enumPermessi.Nessuno;
            // Saves the class-level message mode so it can be restored right after validation.
            Utility.ClsStrutture.enumMessaggeType tipoMessaggio = IntegrazioneSdk.ClsIntegrazioneSdk.TipoMessaggio;
            bool bTalc = false;
            bool b1 = false;

            bool bMidetia = false;

            // Forces queued messages while the credentials are validated, so validation errors
            // land in ClsGestioneMessaggi instead of being displayed.
            IntegrazioneSdk.ClsIntegrazioneSdk.TipoMessaggio = ClsStrutture.enumMessaggeType.ToGestore;
            // The password is checked only when bControlloPwd is true, and the attempt is logged
            // as coming from the SDK integration. bMidetia is always false here, and the out and
            // ref flags are not used afterwards.
            bool bValidaLogin = ClsSecurity.ValidaLoginBusinessFile(nomeUtente, password, nomeDitta, out bTalc, bMidetia, bControlloPwd, ClsStrutture.enumTipoProvenienzaLog.DaIntegrazioneSDK, ref b1);
            IntegrazioneSdk.ClsIntegrazioneSdk.TipoMessaggio = tipoMessaggio;

            if (!bValidaLogin)
            {
                // This test reads ClsGestioneMessaggi.TipoMessaggio, not the class value restored
                // above. It shows the most recent queued error, so it relies on the failed
                // validation having queued one.
                if (ClsGestioneMessaggi.TipoMessaggio != ClsStrutture.enumMessaggeType.ToGestore)
                    MessageBox.Show(ClsGestioneMessaggi.lstErrore[ClsGestioneMessaggi.lstErrore.Count - 1].Descrizione);
                return false;
            }
            bool bLogin = false;

            ClsSecurity cs=new ClsSecurity(this);
            #region ABILITA ALL'AVVIO
            // With ByModuli false, as Login can request, the licence check is skipped entirely.
            if (ByModuli)
            {
                // The static key flag decides which module this computer must have enabled:
                // integrazionewebex when the flag is true, SDK otherwise.
                if (ClsSecurity.bChiaveLanveRenValida)
                {
                    if (!cs.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.integrazionewebex))
                    {
                        // Same routing rule as the other failures: a message box unless messages
                        // are being queued, in which case an error entry is added.
                        if (ClsGestioneMessaggi.TipoMessaggio != ClsStrutture.enumMessaggeType.ToGestore)
                        {
                            MessageBox.Show("Modulo: " + cs.GetNomeModuloFromId(ClsStrutture.enumModuli.integrazionewebex) + " non abilitato su questo computer.");
                        }
                        else
                        {
                            ClsGestioneMessaggi.AddErrore("", "Modulo: " + cs.GetNomeModuloFromId(ClsStrutture.enumModuli.integrazionewebex) + " non abilitato su questo computer.");
                        }
                        return false;
                    }

                }
                else
                {
                    if (!cs.IsComputerAbilitatoModulo(ClsStrutture.enumModuli.SDK))
                    {
                        if (ClsGestioneMessaggi.TipoMessaggio != ClsStrutture.enumMessaggeType.ToGestore)
                        {
                            MessageBox.Show("Modulo: " + cs.GetNomeModuloFromId(ClsStrutture.enumModuli.SDK) + " non abilitato su questo computer.");
                        }
                        else
                        {
                            ClsGestioneMessaggi.AddErrore("", "Modulo: " + cs.GetNomeModuloFromId(ClsStrutture.enumModuli.SDK) + " non abilitato su questo computer.");
                        }
                        return false;
                    }

                }
            }
            #endregion

            


            // nomeDitta is used directly as the company primary key, and nomeUtente as the user
            // code for the permission lookup.
            string idditta = nomeDitta;
            string codutenteditta = nomeUtente;
            ClsDitte ditta = new ClsDitte();
            // GetByPK's result replaces the empty instance. When no company is found, descrDitta
            // keeps the value the caller passed in.
            ditta = ditta.GetByPK(idditta);
            if (ditta != null)
                descrDitta = ditta.Descrizione;
            // Only the Amministratore and Completo levels continue. Any other level, including the
            // Nessuno default, is rejected with the "no category rights" message.
            livPermesso = ClsSecurity.GetPermessoUtenteVersoDitta(codutenteditta, idditta);
            if (livPermesso == ClsStrutture.enumPermessi.Amministratore || livPermesso == ClsStrutture.enumPermessi.Completo)
            {
                // Sets up the session with the same arguments that were validated above. A false
                // result here is reported as access denied.
                bLogin = ClsSecurity.ImpostaDatiLogin(nomeUtente, password, nomeDitta, bControlloPwd, ClsStrutture.enumTipoProvenienzaLog.DaIntegrazioneSDK, ref b1);
                if (!bLogin)
                {
                    if (ClsGestioneMessaggi.TipoMessaggio != ClsStrutture.enumMessaggeType.ToGestore)
                        MessageBox.Show("Accesso a Business File negato.");
                    else
                    {
                        ClsGestioneMessaggi.AddErrore("", "Accesso a Business File negato.");
                    }
                    return false;
                }
            }
            else
            {
                if (ClsGestioneMessaggi.TipoMessaggio != ClsStrutture.enumMessaggeType.ToGestore)
                    MessageBox.Show("L'utente non ha diritti di accesso a nessuna categoria.");
                else
                {
                    ClsGestioneMessaggi.AddErrore("", "L'utente non ha diritti di accesso a nessuna categoria.");
                }
                return false;
            }
            return true;
        }
        #endregion

        #region indicizzazione automatica
        /// <summary>
        /// Copies every field of the first principal entry into each non-principal entry that lacks
        /// that key, working on the list in place and returning the same list.
        /// </summary>
        private List<ClsInfoSalvataggio> InserisciCampiDaPrincipale(List<ClsInfoSalvataggio> busSalvataggioSDK)
        {
            int posizione = -1;
            for (int i = 0; i < busSalvataggioSDK.Count; i++)
            {
                //ciclo per ottenere l'indice del principale
                if (busSalvataggioSDK[i].bPrincipale)
                {
                    // Only the first principal entry is used. Any later principal entry is skipped
                    // by the bPrincipale test in the second loop and receives nothing.
                    posizione = i;
                    break;
                }
            }
            // With no principal entry the list is returned unchanged.
            if (posizione > -1)
            {
                for (int i = 0; i < busSalvataggioSDK.Count; i++)
                {
                    //ciclo x inserire i campi che faltano negli altri.
                    if (!busSalvataggioSDK[i].bPrincipale)
                    {
                        foreach (var valoreCampo in busSalvataggioSDK[posizione].ListCampiValore)
                        {
                            // Values already present win. For example, principal {A:1, B:2} and
                            // other {B:9} turn the other entry into {B:9, A:1}.
                            if (!busSalvataggioSDK[i].ListCampiValore.ContainsKey(valoreCampo.Key))
                            {
                                busSalvataggioSDK[i].ListCampiValore.Add(valoreCampo.Key, valoreCampo.Value);
                            }
                        }
                    }
                }
            }

            return busSalvataggioSDK;
        }
        #endregion

        #region Cancellazione di un documento di Business File
        /// <summary>
        /// Cancella un documento di business file
        /// </summary> 
        /// <returns>true o false a seconda del risultato</returns>
        private static bool CancellaDocBus(Dictionary<int, List<int>> listaDocumentiSDK, bool CancellaOlyBus)
        {
            // The dictionary keys are category ids and the values are document ids within that
            // category. Processing stops at the first failed deletion, and documents already
            // deleted stay deleted.
            try
            {
                string MsgError = "";
                foreach (var kvp in listaDocumentiSDK)
                {
                    foreach (var idDoc in kvp.Value)
                    {
                        ClsDocumento doc = ClsDocumento.GetDocumentoById(kvp.Key, idDoc, false);
                        // Deletability is computed once and used by both branches.
                        bool cancellabileDoc = doc.IsDocCancellabile();
                        // A full delete happens only when the document is unsigned, deletable and
                        // CancellaOlyBus is false. Otherwise a deletable document goes through
                        // BusSalvataggio.delete; a signed one, for example, reaches the else
                        // branch. A non-deletable document is passed over in both branches.
                        if (!doc.IsFirmato && cancellabileDoc && !CancellaOlyBus)
                        {
                            if (!doc.CancellaDocumento())
                            {
                                return false;
                            }
                        }
                        else
                        {
                            // The message from the delete call is not passed back; failure shows
                            // up only as the false return.
                            if (cancellabileDoc && !doc.BusSalvataggio.delete(doc.IdDocumento.Value, doc.IdCategoria.Value, out MsgError))
                            {
                                return false;
                            }
                        }
                    }
                }
                // Any exception, such as GetDocumentoById returning a document whose ids are
                // empty, also ends as false with no message.
                return true;
            }
            catch (Exception ex)
            { return false; }
        }

        #endregion

        #region VERIFICHE

        /// <summary>
        /// Each call creates and disposes its own ClsSecurity, so the answer reflects the current
        /// state for this instance.
        /// </summary>
        public bool IsComputerAbilitatoModulo(ClsStrutture.enumModuli modulo)
        {
            bool bRet = false;
            using (ClsSecurity cs = new ClsSecurity(this))
            {
                bRet = cs.IsComputerAbilitatoModulo(modulo);
            }
            return bRet;
        }

        /// <summary>
        /// vedi metodo: IsComputerAbilitatoModulo
        /// </summary>
        /// <param name="modulo"></param>
        /// <returns></returns>
        public bool IsComputerAbilitatoModuloPerIntegrazioneBusiness(ClsStrutture.enumModuli modulo)
        {
            // Performs exactly the same check as IsComputerAbilitatoModulo.
            bool bRet = false;
            using (ClsSecurity cs = new ClsSecurity(this))
            {
                bRet = cs.IsComputerAbilitatoModulo(modulo);
            }
            return bRet;
        }
        /// <summary>
        /// [Verificata]
        /// [Metodo verificato il 01/03/2016]
        /// </summary>
        /// <param name="aziendaBusiness"></param>
        /// <param name="nomeDittaBusiness"></param>
        /// <returns></returns>
        public bool IsDittaMappataInBF(string aziendaBusiness, string nomeDittaBusiness)
        {
            bool bRet = false;
            // The lookup result is disposed as soon as its existence has been tested; only the
            // true or false outcome leaves the method.
            using (ClsBusDitte ditta = ClsBusDitte.GetByDittaBusiness(nomeDittaBusiness, aziendaBusiness))
            {
                if (ditta == null)
                {
                    bRet = false;
                }
                else
                {
                    bRet = true;
                }
            }
            return bRet;
        }
        /// <summary>
        /// [Verificata]
        /// [Metodo verificato il 01/03/2016]
        /// </summary>
        /// <param name="nomeUtenteBusiness"></param>
        /// <returns></returns>
        public bool IsUtenteMappatoInBF(string nomeUtenteBusiness)
        { 
            ClsBusUtenti utente = ClsBusUtenti.GetByUtenteBusiness(nomeUtenteBusiness);
            // True when the external user has an archive user mapped.
            return utente == null ? false : true;
        }
        #endregion

        #region BARCODE
        public bool CosruisciStringaPerBarcode_CliForn(int codClienteFornitore, ref string stringaPerBarcode, ref string strErrori)
        {
            // Each barcode method forwards unchanged to the static ClsBarcodeUtility method of the
            // same name, so the ref values come straight from it.
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_CliForn(codClienteFornitore, ref stringaPerBarcode, ref strErrori);
        }
        public bool CosruisciStringaPerBarcode_Articoli(string codArticolo, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Articoli(codArticolo, ref stringaPerBarcode, ref strErrori);

        }
        public bool CosruisciStringaPerBarcode_Cespiti(int codCespite, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Cespiti(codCespite, ref stringaPerBarcode, ref strErrori);
        }
        public bool CosruisciStringaPerBarcode_Vettori(int codVettore, ref string stringaPerBarcode, ref string strErrori)
        {
            return ClsBarcodeUtility.CosruisciStringaPerBarcode_Vettori(codVettore, ref stringaPerBarcode, ref strErrori);

        }
        #endregion

        #region PDF
        /// <summary>
        /// Crea un pdf a partire da un file pdf, dalla pagina iniziale alla pagina finale indicate
        /// </summary>
        /// <param name="fileDaCopiare">file sorgente percorso completo</param>
        /// <param name="daPagina">pagina iniziale</param>
        /// <param name="aPagina">pagina finale</param>
        /// <param name="pathFinale">file destinazione</param>
        /// <param name="bSaltaPaginaBianca">se true salta le pagine bianche</param>
        /// <param name="msgErrore">errori in ritorno</param>
        /// <returns></returns>
        public bool SDKCreaPdf(string fileDaCopiare, int daPagina, int aPagina, string pathFinale, bool bSaltaPaginaBianca, ref string msgErrore)
        {
            // A new PDF manager is created per call; the page range and blank-page option are
            // passed through unchanged.
            ClsGestorePdf gestorePdf = new ClsGestorePdf();
            return gestorePdf.CreaPdf(fileDaCopiare, daPagina, aPagina, pathFinale, bSaltaPaginaBianca, ref msgErrore);
        }

        
       
        /// <summary>
        /// [Verificata]
        /// [Metodo verificato il 01/03/2016]
        /// inizializza i messaggi per poterli stampare su file
        /// </summary>
        /// <param name="PathLog"></param>
        /// <returns></returns>
        public bool SDK_LOG_CreateFileLog(string PathLog)
        {
            // The log file is set on the static message manager, so it is not tied to this
            // instance.
            return ClsGestioneMessaggi.CreateFileLog(PathLog);
        }

        #endregion

        /// <summary>
        /// Scarica i file da business file.
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="pathSalvataggio"></param>
        /// <param name="bPrincipale">solo principale o tutti</param>
        /// <param name="bArchAutomatica">Archiviati automaticamente</param>
        /// <param name="bArchBarcode">Archiviati da barcode</param>
        /// <param name="MsgError">errori in ritorno</param>
        /// <returns></returns>
        public bool SDK_ScaricaFile_ByBusF(ClsBusSalvataggio busSalvataggioSDK, string pathSalvataggio, bool bPrincipale, bool bArchAutomatica, bool bArchBarcode,
            out List<string> fileret, ref string MsgError)
        {
            // fileret is empty before login, so every failure path returns an empty list.
            fileret = new List<string>();
            bool bret = true;
            MsgError = string.Empty;
            string utente = busSalvataggioSDK.UtenteBUS;
            string ditta = busSalvataggioSDK.DittaBUS;

            ClsDocumento doc = new ClsDocumento(this);
            // Unlike IndicizzazioneBase, a login is required here whatever the request's
            // provenance.
            if (Login(utente, busSalvataggioSDK.AziendaBus, ditta))
            {
                ClsInfoBus bus = ClsIntegrazioneSdk.SetBusSalvataggio(busSalvataggioSDK);
                
                doc.BusSalvataggio = bus;
                // The mapping check uses the shorter overload with false as its second argument,
                // so none of the message options of indexing apply.
                bret = doc.ControllaMappatura(doc.BusSalvataggio, false, out MsgError);
                if (bret)
                {
                    bus.Serie = doc.BusSalvataggio.Serie;
                    bus.Registro = doc.BusSalvataggio.Registro ;
                    doc.BusSalvataggio = bus;
                    // The three flags filter which documents are collected. The result maps
                    // category id to the document ids to download.
                    Dictionary<int, List<int>> listaDocumentiSDK = doc.BusSalvataggio.GetRicercaDocumenti(bPrincipale, bArchAutomatica, bArchBarcode, null);
                    // The download result is returned as it is, so a true here can still come with
                    // some files missing from fileret.
                    return this.DowloadFile(listaDocumentiSDK, pathSalvataggio, out fileret, false, ref MsgError);
                }
                else
                {
                    bret = false;
                    // Replaces any message set by ControllaMappatura with the generic
                    // mapping-not-present description.
                    MsgError = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.MappaturaBusinessFileNonPresente);
                }
            }
            else
            {
                // A failed login is reported with its own generic description; the detailed reason
                // stays in ClsGestioneMessaggi.
                MsgError = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.ImpossibileLogginBusinessFile);
                bret = false;
            }
            return bret;

        }

        /// <summary>
        /// Scarica i documenti nel CK 
        /// </summary>
        /// <param name="listaDocumentiSDK">dictionary key: idcategoria ; value: idDoc;</param>
        /// <param name="pathSalvataggio">pathSalvataggio,</param>
        /// <returns></returns>
        private bool DowloadFile(Dictionary<int, List<int>> listaDocumentiSDK, string pathSalvataggio,
            out List<string> fileret, bool bImpersonateDestinazione, ref string MsgError)
        {
            // Documents are saved under their stored file name in pathSalvataggio, renaming on
            // collision. Only the files that were actually written are listed.
            fileret = new List<string>();
            try
            {
                foreach (var kvp in listaDocumentiSDK)
                {
                    foreach (var idDoc in kvp.Value)
                    {
                        ClsDocumento doc = ClsDocumento.GetDocumentoById(kvp.Key, idDoc, false);
                        string pathfileDest = "";
                        // Only the file-name part of the stored name is kept, so any folder inside
                        // it is dropped.
                        pathfileDest = pathSalvataggio + "\\" + Path.GetFileName(doc.getNomeFile());

                        if (File.Exists(pathfileDest))
                        {
                            FileInfo fi = new FileInfo(pathfileDest);
                            // The rename counts the files matching name*ext and appends that
                            // count. With report.pdf alone, the count is 1, giving report(1).pdf.
                            // If report(1).pdf also exists, the count is 2, giving report(2).pdf.
                            // Other files starting with the same name, such as report_old.pdf, are
                            // counted too.
                            string filtro = Path.GetFileNameWithoutExtension(pathfileDest) + "*" + fi.Extension;
                            DirectoryInfo di = new DirectoryInfo(fi.Directory.FullName);
                            string appNomeFile = "(" + di.GetFiles(filtro).Count().ToString() + ")";
                            pathfileDest = Path.Combine(fi.Directory.FullName, Path.GetFileNameWithoutExtension(pathfileDest) + appNomeFile + Path.GetExtension(pathfileDest));
                        }
                        // A failed download is skipped without an error, and the loop moves on to
                        // the next document.
                        if (doc.DowloadFile(pathfileDest, bImpersonateDestinazione))
                        {
                            fileret.Add(pathfileDest);
                        }

                    }
                }

                return true;
            }
            catch (Exception ex)
            { 
                // The full exception text goes into MsgError, and fileret keeps the files written
                // before the failure.
                MsgError = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ErroreCSharp, new string[] { ex.ToString() });
                return false; 
            }
        }

        #region RRICERCA
        /// <summary>
        /// [metodo invocato da uno similare se il modulo di salvataggio e quello della ricerca sono lo stesso]
        /// [metodo verificato il 01/03/2016]
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="CodCategoria"></param>
        /// <param name="lstFiltri"></param>
        /// <param name="PathZip"></param>
        /// <param name="bTutti"></param>
        /// <param name="ElencoFile"></param>
        /// <returns></returns>
        public bool SDKRicerca(ClsBusSalvataggio busSalvataggioSDK, Int32 CodCategoria, Dictionary<Int32, String> lstFiltri, String PathZip, Boolean bTutti,
            Boolean bPrimo, out List<String> ElencoFile, out string MsgError)
        {
            // Forwards with true as the extra flag that the longer overload takes before its out
            // parameters.
            return SDKRicerca(busSalvataggioSDK, CodCategoria, lstFiltri, PathZip, bTutti, bPrimo, true, out ElencoFile, out MsgError);
        }
        #endregion

        /// <summary>
        /// Bisogna chiamare il metodo quando si sovrascrive un documento archiviato automaticamente
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="PathFile"></param>
        /// <param name="bArchiviazioneMassiva"></param>
        /// <param name="codiceCategoria"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKIndicizzazioneAutomaticaSovrascrittura(ClsBusSalvataggio busSalvataggioSDK, string PathFile,
            bool bArchiviazioneMassiva, Int32 codiceCategoria, out string MsgError)
        {
            // Filled by the check below with the ids of documents that were archived
            // automatically.
            List<int> idDocumenti = new List<int>();//documenti archiviati automaticamente
            bool bVecchioExport;
            bool bTestoFileExtension;
            bool isArchAutoTestoCampi;
            MsgError = "";
            bool bArchiviaNormalmente = false;
            // When the check fails, the file is archived normally with no overwrite attempt.
            if (SDKCheckVecchiFilesArchiviatiAutomaticamente(busSalvataggioSDK, codiceCategoria, out idDocumenti,
                out bVecchioExport, out bTestoFileExtension, out isArchAutoTestoCampi, out MsgError))
            {
                ClsDocumento doc = new ClsDocumento(this);
                // The document created just above is replaced by the out value. Indexing failure
                // aborts the method with IndicizzazioneBase's MsgError.
                if (!IndicizzazioneBase(busSalvataggioSDK, true, bArchiviazioneMassiva, out doc, out MsgError))
                {
                    return false;
                }
                


                // The search matches all four conditions: the current company code, the original
                // file name equal to the file name of PathFile, the latest revision marked S, and
                // IdCampo among the auto-archived ids.
                List<Utility.ClsFiltroGenerico> lstFiltri = new List<Utility.ClsFiltroGenerico>();
                ClsFiltroGenerico campoTipoOggetto = new ClsFiltroGenerico();
                campoTipoOggetto.NomeFiltro = "CodiceDitta";
                campoTipoOggetto.Operatore = "=";
                campoTipoOggetto.Valore = GestoreFramework.ClsFramework.CodiceDitta;
                campoTipoOggetto.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                lstFiltri.Add(campoTipoOggetto);

                ClsFiltroGenerico NomeFileOriginale = new ClsFiltroGenerico();
                NomeFileOriginale.NomeFiltro = "NomeFileOriginale";
                NomeFileOriginale.Operatore = "=";
                NomeFileOriginale.Valore = Path.GetFileName(PathFile);
                NomeFileOriginale.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                lstFiltri.Add(NomeFileOriginale);

                ClsFiltroGenerico ultimaRevisione = new ClsFiltroGenerico();
                ultimaRevisione.NomeFiltro = "Ultima Revisione";
                ultimaRevisione.Operatore = "=";
                ultimaRevisione.Valore = "S";
                ultimaRevisione.Tipo = Utility.Tipo.GetTipoGenericByLettera("A");
                lstFiltri.Add(ultimaRevisione);

                ClsFiltroGenerico idCampoFiltro = new ClsFiltroGenerico();
                idCampoFiltro.NomeFiltro = "IdCampo";
                idCampoFiltro.Operatore = "in";
                var arrdoc = idDocumenti.Select(i => i.ToString()).ToArray();
                // The ids are joined into a comma-separated list for the "in" operator. For
                // example, [12, 40] becomes "12, 40".
                idCampoFiltro.Valore = string.Join(", ", arrdoc);
                idCampoFiltro.Tipo = Utility.Tipo.GetTipoGenericByLettera("N");
                lstFiltri.Add(idCampoFiltro);

                // Search errors are queued during the lookup. Afterwards the mode is set to
                // CSharpException, not back to its earlier value.
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.ToGestore;

                List<int> listaDocuments = GestoreFramework.ClsDocumento.GetListaDocumenti(codiceCategoria, lstFiltri);


                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = Utility.ClsStrutture.enumMessaggeType.CSharpException;
                if (listaDocuments != null)
                {
                    // Outcomes by match count: more than one match is a duplicate-name error,
                    // exactly one is overwritten, and zero or a null list fall back to normal
                    // archiving.
                    if (listaDocuments.Count > 1)
                    {
                        MsgError = "nome file duplicato. File:" + NomeFileOriginale.Valore;
                        return false;
                    }
                    else if (listaDocuments.Count == 1)
                    {
                        // This call uses the four-argument overload, unlike the three-argument
                        // calls elsewhere in the class.
                        ClsDocumento doc1 = ClsDocumento.GetDocumentoById(codiceCategoria, listaDocuments[0], false,false);
                        if (doc1 != null)
                        {
                            #region SOVRASCRITTURA
                            // Loads the new content, then points both paths and the stored name at
                            // the new file before saving. MantieniFileOriginale is set to false
                            // for this save.
                            doc1.LoadStreamFromfile(PathFile, false);
                            doc1.PathCompletoFile = PathFile;
                            doc1.PathCompletoFileDowload = PathFile;
                            string nomefile = ClsGestoreFiles.GetNomeFilesFromPath(PathFile);
                            doc1.SetNomeFile(nomefile);
                            doc1.MantieniFileOriginale = false;

                            // A failed save returns false with MsgError as IndicizzazioneBase left
                            // it.
                            if (!doc1.SalvaDocumento())
                            {
                                return false;
                            }

                            #endregion
                        }
                        else
                        {
                            MsgError = "Non è stato possibile caricare il file preesistente.";
                            return false;
                        }
                    }
                    else if (listaDocuments.Count == 0)
                    { 
                        //allora archivia normalmente
                        bArchiviaNormalmente = true;
                    }
                }
                else
                {
                    bArchiviaNormalmente = true;
                }
            }
            else
            {
                bArchiviaNormalmente = true;
            }
            if (bArchiviaNormalmente)
            {
                // The fallback always passes false for massive archiving, whatever value
                // bArchiviazioneMassiva had.
                return this.SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, false, codiceCategoria, out MsgError);
            }
            else
            {
                // Reached only after a successful overwrite.
                return true;
            }

        }

        /// <summary>
        /// [metodo invocato]
        /// [metodo verificato il 01/03/2016]
        /// </summary>
        /// <param name="busSalvataggioSDK"></param>
        /// <param name="PathFile"></param>
        /// <param name="bArchiviazioneMassiva"></param>
        /// <param name="codiceCategoria"></param>
        /// <param name="ListaValoriAttributi"></param>
        /// <param name="idDocumentoRet"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, 
            bool bArchiviazioneMassiva, Int32 codiceCategoria, Dictionary<Int32, String> ListaValoriAttributi, out int idDocumentoRet, out string MsgError)
        {
            // Defaults: no barcode and no multi-category barcode archiving.
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, ListaValoriAttributi, "", false, out idDocumentoRet, out MsgError);
        }


        /// <summary>
        /// [metodo invocato]
        /// [metodo verificato il 01/03/2016]
        /// </summary>
        /// <param name="busSalvataggioSDK">oggetto xreare filtri di salvataggio</param>
        /// <param name="PathFile"></param>
        /// <param name="bArchiviazioneMassiva"></param>
        /// <param name="codiceCategoria"></param>
        /// <param name="ListaValoriAttributi"></param>
        /// <param name="barcode"></param>
        /// <param name="bArchiviazioneBarcodeMultiCategoria"></param>
        /// <param name="idDocumentoRet"></param>
        /// <param name="MsgError"></param>
        /// <returns></returns>
        public bool SDKIndicizzazioneAutomatica(ClsBusSalvataggio busSalvataggioSDK, string PathFile, 
            bool bArchiviazioneMassiva, Int32 codiceCategoria, Dictionary<Int32, String> ListaValoriAttributi,
            string barcode, bool bArchiviazioneBarcodeMultiCategoria, out int idDocumentoRet, out string MsgError)
        { 
            // Forwards with false as one more flag ahead of the out parameters.
            return SDKIndicizzazioneAutomatica(busSalvataggioSDK, PathFile, bArchiviazioneMassiva, codiceCategoria, ListaValoriAttributi,
            barcode, bArchiviazioneBarcodeMultiCategoria, false, out idDocumentoRet, out MsgError);
        }
    }
}
