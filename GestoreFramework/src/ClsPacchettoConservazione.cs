/*
 * Builds and checks conservation packages for a lot. It validates the settings and the lot's
 * impronta informatica company record, creates the package folder under PathPacchettiVersamento,
 * fills receipt and metadata objects, serializes them to XML text, signs the index file and
 * validates XML against schema files. Every method is static, and no state is shared apart from
 * the OnElaborazioneStato field and the constants; settings and lot records are reloaded on each
 * call. Failures come back as a false result plus a ref error string, and many are also written to
 * ClsAS_LogConservazione. FirmaFileIndice deletes the package folder if signing throws, so it
 * expects that folder to exist already.
 */
using GestoreFiles;
using GestoreMessaggi;
using System;
using System.Collections.Generic;
using System.DirectoryServices.AccountManagement;
using System.IO;
using System.IO.Compression;
using System.Linq;
using System.Text;
using System.Xml;
using System.Xml.Linq;
using System.Xml.Schema;
using Utility;

namespace GestoreFramework
{
    /// <summary>
    /// Has no instance state: it holds shared constants and static helpers, and the protected
    /// members are meant to be used from derived classes.
    /// </summary>
    public class ClsPacchettoConservazione
    {
        /// <summary>
        /// This is a public static delegate field, not an event, so any code can assign, chain or
        /// clear it; SaveElaborazioneStato is the method that raises it.
        /// </summary>
        public static EventHandler<EventArgsElaborazione> OnElaborazioneStato;
        
        #region NomiFile
        /// <summary>
        /// SerializizerObjectToString uses this temporary name under the application's App folder;
        /// the four names that follow are the plain and .p7m signed index files for the _PDV and
        /// _PDA folders that GetCartellaPacchetto tells apart.
        /// </summary>
        protected const string NOME_FILE_INDICE_TMP = "IPdV_tmp.xml";
        protected const string NOME_FILE_INDICE = "IPdV.xml";
        protected const string NOME_FILE_INDICE_FIRMATO = "IPdV.xml.p7m";
        protected const string NOME_FILE_INDICE_ARCHIVIATO = "IPdA.xml";
        protected const string NOME_FILE_INDICE_FIRMATO_ARCHIVIATO = "IPdA.xml.p7m";
        #endregion

        #region info
        protected const string TAG_REPLACE = "TAG_XML_REPLACE";
        protected const string TAG_REPLACE_XML_KEY = "TAGXMLREPLACE";
        protected const string TAG_REPLACE_INIZIO = "<TAG_XML_REPLACE>";
        protected const string TAG_REPLACE_FINE = "</TAG_XML_REPLACE>";
        #endregion

        #region schemaNomeFile
        protected const string NOME_FILE_SCHEMA = "MoreInfo_";
        protected const string NOME_FILE_SCHEMA_NOTIFICHE = "MoreInfo_Notifiche_";
        protected const string NOME_FILE_SCHEMA_BASE = "baseMoreInfo.xsd";
        protected const string NOME_FILE_SCHEMA_BASE_METADATI = "baseMoreInfoMetadati.xsd";
        protected const string NOME_FILE_SCHEMA_XSD_SINCRO = "XSD_SINCRO.xsd";
        #endregion

        #region costantiEsitoConservazione
        /// <summary>
        /// Outcome strings: InitRicevuta starts each receipt with C_ESITO_VERSATO_KO, so a receipt
        /// reads as not versato until some caller overwrites it.
        /// </summary>
        protected const string C_ESITO_VERSATO_KO = "NON VERSATO";
        public const string C_ESITO_VERSATO_OK = "VERSATO";

        protected const string C_ESITO_ARCHIVIATO_KO = "NON ARCHIVIATO";
        protected const string C_ESITO_ARCHIVIATO_OK = "ARCHIVIATO";

        public const string C_ESITO_CONTROLLO_OK = "CONTROLLO_SUPERATO";
        protected const string C_ESITO_CONTROLLO_KO = "CONTROLLO_NON_SUPERATO";
        #endregion

        protected const string C_TIPO_DOCUMENTO_NTIFICHE = "NOTIFICHE_";
        
        protected const string TAG_SCHEMA_ID = "local";


        /// <summary>
        /// Reports progress to whatever is assigned to OnElaborazioneStato, passing a null sender
        /// because the method is static; with no subscriber it does nothing.
        /// </summary>
        public static void SaveElaborazioneStato(int _TotaleDaElaborare, int _NumeroElaborati, string _DescrizioneFase)
        {
            if (OnElaborazioneStato != null)
            {
                OnElaborazioneStato(null, new EventArgsElaborazione(_TotaleDaElaborare, _NumeroElaborati, _DescrizioneFase));
            }
        }

        
        /// <summary>
        /// Pads the lot code to at least nine digits: 42 becomes "000000042", while 1234567890
        /// keeps all ten digits because the format does not truncate.
        /// </summary>
        public static string GetIdPacchetto(int CodLotto)
        {
            return string.Format("{0:000000000}", CodLotto);
        }

        /// <summary>
        /// Computes, without touching the disk, the path CreaCartellaPacchetto creates. With
        /// PathPacchettiVersamento P, AnnoImpostaImprontaInf Y and lot 42, a versamento package
        /// gives folder P, then Y_PDV, then Y_PDV_000000042. A PacchettoDistribuzione value gets no
        /// suffix, giving Y and Y_000000042. Any exception is logged and an empty string is
        /// returned, so an empty result is the failure signal.
        /// </summary>
        protected static string GetCartellaPacchetto(int CodLotto, TipoPacchetto _tipoPacchetto)
        {
            try
            {
                ClsRALVENIAParametri objParametri = ClsRALVENIAParametri.GetRecordParametri();

                ClsASLottiTestata _lotto = ClsASLottiTestata.GetByPk(CodLotto);

                string PathCartella = objParametri.PathPacchettiVersamento;
                string ImpostaImprontaInf = _lotto.AnnoImpostaImprontaInf.ToString();

                switch (_tipoPacchetto)
                {
                    case TipoPacchetto.PacchettoVersamento:
                        ImpostaImprontaInf = ImpostaImprontaInf + "_PDV";
                        break;
                    case TipoPacchetto.PacchettoArchiviazione:
                        ImpostaImprontaInf = ImpostaImprontaInf + "_PDA";
                        break;
                }

                string PathCartellaImprontaInf = Path.Combine(PathCartella, ImpostaImprontaInf);

                // The inner folder repeats the outer name and adds the same nine-digit code that
                // GetIdPacchetto produces.
                ImpostaImprontaInf = ImpostaImprontaInf + "_" + string.Format("{0:000000000}", CodLotto);

                return Path.Combine(PathCartellaImprontaInf, ImpostaImprontaInf);
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato,
                    "GetCartellaPacchetto - Lotto: " + CodLotto.ToString(), ex.ToString(),"");
                return "";
            }
        }

        /// <summary>
        /// Creates the two-level package folder and returns it through PathCreato, which is
        /// assigned only on success. The steps run in order: check the base path setting, check the
        /// base folder exists, check the lot has a company code, create the outer folder, refuse if
        /// the inner folder already exists, then create it. Because of the existence check, a
        /// second call for the same lot and package kind fails with Err9804, so an existing package
        /// is never reused or overwritten.
        /// </summary>
        protected static bool CreaCartellaPacchetto(int CodLotto, TipoPacchetto _tipoPacchetto, ref string PathCreato, ref string Errore)
        {
            try
            {
                ClsRALVENIAParametri objParametri = ClsRALVENIAParametri.GetRecordParametri();

                // The base path setting is checked before any disk access; an empty value would
                // make every later Path.Combine relative to the working directory.
                if (string.IsNullOrEmpty(objParametri.PathPacchettiVersamento))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9901_NonCorrettoParametroPathPdV);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                    return false;
                }

                if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(objParametri.PathPacchettiVersamento, true) == false)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9801_NonEsistenzaCartellacreataPdv,
                        objParametri.PathPacchettiVersamento);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                    return false;
                }

                ClsASLottiTestata _lotto = ClsASLottiTestata.GetByPk(CodLotto);

                // A lot without a company code cannot be placed in a package folder; this check
                // uses the raw field and not ChekDittaImprontaInformatica as ControlliIniziali
                // does.
                if (_lotto.CodiceAnagraficaDittaImprontaInf == null || _lotto.CodiceAnagraficaDittaImprontaInf == "")
                {
                    Errore = "Ditta impronta informatica non valorizzata nel lotto";
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                    return false;
                }

                string PathCartella = objParametri.PathPacchettiVersamento;
                string ImpostaImprontaInf = _lotto.AnnoImpostaImprontaInf.ToString();

                switch (_tipoPacchetto)
                {
                    case TipoPacchetto.PacchettoVersamento:
                        ImpostaImprontaInf = ImpostaImprontaInf + "_PDV"; ;
                        break;
                    case TipoPacchetto.PacchettoArchiviazione:
                        ImpostaImprontaInf = ImpostaImprontaInf + "_PDA"; ;
                        break;
                    // Distribution packages are refused here with their own log type, so no folder
                    // is ever created for them.
                    case TipoPacchetto.PacchettoDistribuzione:
                        Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9803_PddNonCreabile);
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDD_NonCreato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                        return false;
                }

                string PathCartellaImprontaInf = Path.Combine(PathCartella, ImpostaImprontaInf);
                // Creates the outer folder, such as Y_PDV, directly under the base path if it is
                // missing; several lots can share it.
                if (GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(PathCartella, ImpostaImprontaInf, true) == false)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9802_NonCreabilecartellaPdv,
                        PathCartellaImprontaInf);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                    return false;
                }

                ImpostaImprontaInf = ImpostaImprontaInf + "_" + string.Format("{0:000000000}", CodLotto);
                // The inner folder name now carries the lot code; it must not exist yet, because
                // each lot gets one folder per package kind.
                if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(Path.Combine(PathCartellaImprontaInf, ImpostaImprontaInf), true) == true)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9804_EsistenzaCartellaPdv,
                        PathCartellaImprontaInf);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                    return false;
                }

                if (GestoreFiles.ClsGestoreFiles.CreaCartellaSeInesistente(PathCartellaImprontaInf, ImpostaImprontaInf, true) == false)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9802_NonCreabilecartellaPdv,
                        PathCartellaImprontaInf);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                    return false;
                }

                // The final path is built only after both folders exist, and the success is logged
                // before it is handed back.
                PathCartellaImprontaInf = Path.Combine(PathCartellaImprontaInf, ImpostaImprontaInf);
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_CreataPath, RisultatoOperazione.Effettuato, CodLotto.ToString(), clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9700_CreatoPathPdv, PathCartellaImprontaInf),"");

                PathCreato = PathCartellaImprontaInf;

                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato,
                    "CreaCartellaPacchetto - Lotto: " + CodLotto.ToString(), ex.ToString(),"");
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Runs the checks that must pass before a package is built, and stops at the first failure
        /// with a logged message in Errore. It needs idCategorieRicevute, a non-empty and existing
        /// PathPacchettiVersamento, a company code accepted by ChekDittaImprontaInformatica, and a
        /// complete company record. The required fields on that record depend on
        /// TitContab_TipoSoggetto and RespConserv_TipoSoggetto.
        /// </summary>
        protected static bool ControlliIniziali(int CodLotto, ref string Errore)
        {
            try
            {
                ClsRALVENIAParametri objParametri = ClsRALVENIAParametri.GetRecordParametri();

                if (objParametri.idCategorieRicevute == null)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9900_NonCategorieRicevutePdv);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                    return false;
                }


                if (string.IsNullOrEmpty(objParametri.PathPacchettiVersamento))
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9901_NonCorrettoParametroPathPdV);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                    return false;
                }


                if (GestoreFiles.ClsGestoreFiles.EsistenzaCartella(objParametri.PathPacchettiVersamento, true) == false)
                {
                    Errore = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9801_NonEsistenzaCartellacreataPdv,
                        objParametri.PathPacchettiVersamento);
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                    return false;
                }

                ClsASLottiTestata _lotto = ClsASLottiTestata.GetByPk(CodLotto);

                // ChekDittaImprontaInformatica fills Errore with its own text, which is then
                // prefixed; this failure is logged under PDV_FileNonFirmatiInLotto and carries the
                // company code as the last log argument.
                if (ClsASLottiTestata.ChekDittaImprontaInformatica(_lotto.CodiceAnagraficaDittaImprontaInf, "", false, ref Errore) == false)
                {
                    Errore = "La ditta impronta informatica non è valorizzata. Err:" + Errore;
                    ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_FileNonFirmatiInLotto,
                        RisultatoOperazione.NonEffettuato, CodLotto.ToString(),Errore,_lotto.CodiceAnagraficaDittaImprontaInf);
                    return false;
                }

                // The record checks below run only when the code is non-empty; an empty code
                // passes this block without further checks.
                if (!string.IsNullOrEmpty(_lotto.CodiceAnagraficaDittaImprontaInf))
                {
                    ClsASImprontaInfAnagrafiDitte improntaInformaticaAnagrafica = ClsASImprontaInfAnagrafiDitte.GetByPk(_lotto.CodiceAnagraficaDittaImprontaInf);
                    if (improntaInformaticaAnagrafica == null)
                    {
                        Errore = "La ditta impronta informatica non è valorizzata";
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                        return false;
                    }
                    if (string.IsNullOrEmpty(improntaInformaticaAnagrafica.RespConserv_CodFiscale))
                    {
                        Errore = "Errore nella validazione della ditta impronta informatica: il codice fiscale del responsabile conservazione non è correttamente valorizzato";
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                        return false;
                    }
                    // With TitContab_TipoSoggetto "G" the partita iva and denominazione are
                    // required; with any other value, including null, the cognome, nome and codice
                    // fiscale are required.
                    if (improntaInformaticaAnagrafica.TitContab_TipoSoggetto == "G")
                    {
                        if (string.IsNullOrEmpty(improntaInformaticaAnagrafica.TitContab_PartitaIva))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: la partita iva non è correttamente valorizzata";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                            return false;
                        }
                        if (string.IsNullOrEmpty(improntaInformaticaAnagrafica.TitContab_Denominazione))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: la denominazione non è correttamente valorizzata";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                            return false;
                        }
                    }
                    else
                    {
                        if (string.IsNullOrEmpty(improntaInformaticaAnagrafica.TitContab_Cognome))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: il cognome non è correttamente valorizzato";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                            return false;
                        }
                        if (string.IsNullOrEmpty(improntaInformaticaAnagrafica.TitContab_Nome))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: il nome non è correttamente valorizzato";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                            return false;
                        }
                        if (string.IsNullOrEmpty(improntaInformaticaAnagrafica.TitContab_CodFiscale))
                        {
                            Errore = "Errore nella validazione della ditta impronta informatica: il codice fiscale non è correttamente valorizzato";
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                            return false;
                        }
                    }
                    // With RespConserv_TipoSoggetto "F" only the cognome is required and the nome
                    // is not checked; with any other value, including null, the denominazione is
                    // required.
                    if (string.IsNullOrEmpty(improntaInformaticaAnagrafica.RespConserv_Cognome)
                        && improntaInformaticaAnagrafica.RespConserv_TipoSoggetto == "F")
                    {
                        Errore = "Errore nella validazione della ditta impronta informatica: il nome e/o il cognome del responsabile conservazione non sono correttamente valorizzati";
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                        return false;
                    }
                    if (string.IsNullOrEmpty(improntaInformaticaAnagrafica.RespConserv_Denominazione)
                        && improntaInformaticaAnagrafica.RespConserv_TipoSoggetto != "F")
                    {
                        Errore = "Errore nella validazione della ditta impronta informatica: La denominazione del responsabile della conservazione non è valorizzata.";
                        ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDV_NonVersato, RisultatoOperazione.NonEffettuato, CodLotto.ToString(), Errore,"");
                        return false;
                    }
                }
                
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato,
                    "ControlliIniziali. Lotto: " + CodLotto.ToString(), ex.ToString(),"");
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Validates an element against the given schema files, and runs the validation under an
        /// Impersonator only when the caller asks for it and ClsFramework.SicurezzaAbilitata is on.
        /// If the impersonated user is not valid, validation is skipped and the result stays false.
        /// </summary>
        public static bool IsValid(XElement element, bool bImpersonator, ref string Errore, params string[] schemas)
        {
            bool bRetVal = false;

            if ((bImpersonator == true) && (ClsFramework.SicurezzaAbilitata == true))
            {
                // The using block disposes the Impersonator right after validation, so only the
                // schema reads and the validation run under that identity.
                using (Impersonator imp = new Impersonator())
                {
                    if (imp.bUtenteValido == true)
                    {
                        bRetVal = IsValidImpersonate(element, schemas, ref Errore);
                    }
                };
            }
            else
            {
                bRetVal = IsValidImpersonate(element, schemas, ref Errore);
            }

            return bRetVal;
        }

        /// <summary>
        /// Loads each schema path into one XmlSchemaSet and validates a document that wraps the
        /// element. Any schema or reader exception becomes the error text; a validation problem
        /// only yields the fixed message "Validazione non superata", and its details are dropped.
        /// </summary>
        private static bool IsValidImpersonate(XElement element, string[] schemas, ref string error)
        {
            try
            {
                System.Xml.Schema.XmlSchemaSet schemaSet = new System.Xml.Schema.XmlSchemaSet();
                XmlReader XMLReader = null;

                foreach (string schema in schemas)
                {
                    XMLReader = XmlReader.Create(schema);
                    // Passing null as the target namespace makes the set take it from each
                    // schema's own targetNamespace attribute.
                    schemaSet.Add(null, XMLReader);
                }

                XDocument doc = new XDocument(element);
                bool errored = false;
                // Because a handler is supplied, validation errors and warnings do not throw; each
                // one sets the flag, so one warning is enough to fail.
                doc.Validate(schemaSet, (o, e) =>
                {
                    errored = true;
                });
                if (errored)
                {
                    error = "Validazione non superata";
                    return false;
                }
                else
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                error = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Builds a versamento receipt with the software name, version and producer, the current
        /// time, the lot and document-type data, and an outcome of C_ESITO_VERSATO_KO. The Firma
        /// object is always created, but its fiscal code and name are filled only when a signer
        /// object is given.
        /// </summary>
        protected static RapportoDiVersamento InitRicevuta(ClsDigitalSign _objDigitalSign, ClsASLottiTestata lotto, ClsTipoDocumento tipoDocumento)
        {
            RapportoDiVersamento objRicevuta = new RapportoDiVersamento();
            objRicevuta.DatiGenerali = new RapportoDiVersamentoDatiGenerali();
            objRicevuta.DatiGenerali.CreatingApplication = new RapportoDiVersamentoDatiGeneraliCreatingApplication();

            objRicevuta.DatiGenerali.CreatingApplication.Name = ClsParametri.getNomeSoftware();
            objRicevuta.DatiGenerali.CreatingApplication.Version = ClsParametri.GetVersionedbCompleta().ToString();
            objRicevuta.DatiGenerali.CreatingApplication.Producer = ClsParametri.getProduttoSoftware();
            objRicevuta.DatiGenerali.DataVersamento = DateTime.Now;
            objRicevuta.DatiGenerali.EsitoVersamento = C_ESITO_VERSATO_KO;
            objRicevuta.DatiGenerali.Firma = new RapportoDiVersamentoDatiGeneraliFirma();
            bool bIsfiranataDigitalmente = false;

            if (_objDigitalSign != null)
            {
                objRicevuta.DatiGenerali.Firma.CodFiscale = _objDigitalSign.GetCodiceFiscale();
                // GetProprietario's out flag is stored in a local and not used further.
                objRicevuta.DatiGenerali.Firma.NomeCognome = _objDigitalSign.GetProprietario(out bIsfiranataDigitalmente);
            }
            // The receipt ID is the plain lot code, not the padded value from GetIdPacchetto.
            objRicevuta.DatiGenerali.ID = lotto.Codice.ToString();
            objRicevuta.DatiGenerali.CodiceDitta = ClsFramework.CodiceDitta;
            objRicevuta.DatiGenerali.TipoDocumento = tipoDocumento.TestaTipoDocumento.Descrizione;
            objRicevuta.DatiGenerali.CodiceTipoDocumento = (Int32)tipoDocumento.TestaTipoDocumento.Codice;
            objRicevuta.DatiGenerali.ClasseRaggruppamento = lotto.ClasseRaggruppamento;
            objRicevuta.DatiGenerali.CodiceAnagraficaDittaImprontaInf = lotto.CodiceAnagraficaDittaImprontaInf;
            return objRicevuta;
        }
        
        /// <summary>
        /// Fills info.MetadatiIndici from the document type, the conservation manager and the
        /// signature on the file. If the signer cannot be read, a non-notification document fails,
        /// while a notification still goes on with whatever values the lookup returned and gets no
        /// DataChiusura. The producer's fiscal code is prefixed with the fourth value from the
        /// lookup and a colon: lookup values "BBB" and "AA" give "AA:BBB". If the code already
        /// contains "AA:" it is left as is.
        /// </summary>
        protected static bool CreaMetadatiEssenziali(ClsDocumento doc, string tipoDocumento, string sPathCompletoFile, string RespConserv_CodFiscale, 
            string RespConserv_Cognome, MoreInfoBase info, bool bnotifica, ref string Errore)
        {
            info.MetadatiIndici = new MoreInfoBaseMetadatiIndici();
            info.MetadatiIndici.Metadati = new MoreInfoBaseMetadatiIndiciMetadati();
            // The object and recipient are set before the signature lookup, so they stay in info
            // even when the method returns false.
            info.MetadatiIndici.Metadati.Oggetto = tipoDocumento;
            info.MetadatiIndici.Metadati.Destinatario = new MoreInfoBaseMetadatiIndiciMetadatiDestinatario();
            info.MetadatiIndici.Metadati.Destinatario.CodiceFiscale = RespConserv_CodFiscale;
            info.MetadatiIndici.Metadati.Destinatario.NomeCognome = RespConserv_Cognome;

            string CodFiscale = "";
            string Proprietario = "";
            string Paese = "";
            string CodiceAggiuntivo = "";
            bool bfirmaEsistente = true;
            // Trova i codici QUI
            if (doc.TrovaCodiceFiscaleByFirma(sPathCompletoFile, true, out CodFiscale, out Proprietario,
                out Paese, out CodiceAggiuntivo, ref Errore) == false)
            {
                // From here on bfirmaEsistente tells the date lookup below whether a signature
                // exists to read.
                bfirmaEsistente = false;
                if (bnotifica == false)
                    return false;
                else
                    Paese = " NON FIRMATA";
            }

            info.MetadatiIndici.Metadati.SoggettoProduttore = new MoreInfoBaseMetadatiIndiciMetadatiSoggettoProduttore();

            if (!CodFiscale.Contains(CodiceAggiuntivo + ":"))
                info.MetadatiIndici.Metadati.SoggettoProduttore.CodiceFiscale = CodiceAggiuntivo + ":" + CodFiscale;
            else
                info.MetadatiIndici.Metadati.SoggettoProduttore.CodiceFiscale = CodFiscale;

            info.MetadatiIndici.Metadati.SoggettoProduttore.NomeCognome = Proprietario;

            if (bfirmaEsistente == true)
            {
                // The date lookup runs only for a signed file; a failure here returns false with
                // info already half filled.
                DateTime? dtData = new DateTime();

                if (doc.TrovaInfoByFirma(sPathCompletoFile, true, out dtData, out Errore) == false)
                    return false;

                info.MetadatiIndici.Metadati.DataChiusura = dtData.Value;
            }

            return true;
        }

        /// <summary>
        /// Serializes obj as the given type into a temporary UTF-8 file, reads it back as text into
        /// FileXmlWrite and deletes the file. The sincro prefix is bound to the namespace that
        /// LoadIndiceChiaroPDV later reads back. Exceptions are logged under the label
        /// "GeneraIndice" and returned in Errore.
        /// </summary>
        protected static bool SerializizerObjectToString(object obj, Type _tipoSerilizer, ref string FileXmlWrite, ref string Errore)
        {
            try
            {

                // The temporary file always has the same name under PATH_APPLICAZIONE's App folder
                // and is overwritten because append is false.
                string path = Path.Combine(Path.Combine(ClsFramework.PATH_APPLICAZIONE, "App"), NOME_FILE_INDICE_TMP);

                System.Xml.Serialization.XmlSerializer _xmlSerializer =
                            new System.Xml.Serialization.XmlSerializer(_tipoSerilizer);

                System.Xml.Serialization.XmlSerializerNamespaces _namespace = new System.Xml.Serialization.XmlSerializerNamespaces();

                _namespace.Add("sincro", "http://www.uni.com/U3011/sincro/");

                using (StreamWriter _fileStreamWriter = new StreamWriter(path, false, Encoding.UTF8))
                {
                    using (XmlTextWriter _xmlTextWriter = new XmlTextWriter(_fileStreamWriter))
                    {
                        // The XmlTextWriter is disposed inside the StreamWriter's block, so the
                        // file is flushed and closed before it is read back.
                        _xmlSerializer.Serialize(_xmlTextWriter, obj, _namespace);
                    }
                }

                FileXmlWrite = File.ReadAllText(path);
                // XmlSerializer encodes spaces in element and attribute names as _x0020_;
                // replacing them restores names that contain spaces, for example "Nome_x0020_File"
                // becomes "Nome File".
                FileXmlWrite = FileXmlWrite.ToString().Replace("_x0020_", " ");

                GestoreFiles.ClsGestoreFiles.DeleteFile(path, false);
                return true;

            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato,
                    "GeneraIndice", ex.ToString(),"");
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Signs PathFileDaFirmare into PathFileFirmato with the given certificate and optional
        /// time stamps. On success the unsigned file is deleted, leaving only the signed one. If
        /// the signer returns false, nothing is deleted and no log entry is written. If it throws,
        /// the exception is logged and the whole PathPacchetto folder is deleted.
        /// </summary>
        protected static bool FirmaFileIndice(string PathPacchetto, ClsDigitalSign _objDigitalSign, int idCertificatoFirma, bool bApplicaMarcheTemporali, int codLotto, 
            string PathFileDaFirmare, string PathFileFirmato, ref string Errore)
        {
            try
            {
                if (_objDigitalSign.FirmaFileNonFirmato(idCertificatoFirma, PathFileDaFirmare, 
                                                        PathFileFirmato, bApplicaMarcheTemporali, true
                                                        ) == false)
                {
                    Errore = "Inizializza Firma File  non effettuata";
                    return false;
                }
                else
                {
                    GestoreFiles.ClsGestoreFiles.DeleteFile(PathFileDaFirmare, true);
                }
                return true;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato,
                    "FirmaFileIndice", "FirmaFileIndice: Err " + ex.ToString(),"");
                Errore = ex.ToString();
                // Deleting the package folder here means CreaCartellaPacchetto's existence check
                // will not block a later retry for the same lot.
                GestoreFiles.ClsGestoreFiles.DeleteDirectory(PathPacchetto, true);
                return false;
            }
        }



        /// <summary>
        /// Aggiorna la struttura della tabella indici del tipo documento.
        /// Da utilizzare nella conservazione.
        /// </summary>
        public static bool AggiornaStruturaTabellaIndiciConservazione(int CodicetipoDocumento, ref string Errore)
        {
            try
            {
                // The work is done in the DB layer, which also sets Errore; this wrapper only
                // turns exceptions into a log entry and a false result.
                return DB.AS_IndiciConser.AggiornaStruturaTabellaIndiciConservazione(CodicetipoDocumento, ref Errore);
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato,
                    "AggiornaStruturaTabellaIndiciConservazione : " + CodicetipoDocumento.ToString(), ex.ToString(),"");
                Errore = ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// For lot 42 this gives "000000042_IPdA.xml.p7m".
        /// </summary>
        protected static string GetNomeIndicePdA(int CodLotto)
        {
            return GetIdPacchetto(CodLotto) + "_" + NOME_FILE_INDICE_FIRMATO_ARCHIVIATO;
        }

        /// <summary>
        /// Reads a file's hash and its signer data. The hash comes back as upper-case hex without
        /// separators, so bytes 0x0A and 0xFF give "0AFF". The signer's code is prefixed with the
        /// fourth lookup value and a colon unless it already contains it. dataChiusura is changed
        /// only when the date lookup returns a value. Any lookup failure returns false with the
        /// error from that lookup.
        /// </summary>
        protected static bool EstraiInfoFile(string Path_File, bool bImpersonate, ref string CodFiscale, ref string Nome, ref string Cognome, ref string Paese, 
                                             ref DateTime dataChiusura, ref string simpronta,  ref string Errore)
        {
            // The text outputs are cleared first so a failure leaves no stale values, though
            // simpronta and dataChiusura keep what the caller passed in.
            CodFiscale = "";
            Nome = "";
            Cognome = "";
            Paese = "";
            ClsDocumento doc = new ClsDocumento();

            object impronta = doc.TrovaImprontaFile(Path_File, out Errore, bImpersonate);
            // Failure is detected through a non-empty Errore, not through the return value; the
            // result is then cast to byte[].
            if (Errore != string.Empty)
                return false;
            else
                simpronta = BitConverter.ToString((byte[])impronta).Replace("-", "").Replace(" ", "");

            if (doc.TrovaCodiceFiscaleByFirma(Path_File, bImpersonate, out CodFiscale, out Nome, out Cognome, out Paese, ref Errore) == false)
                return false;

            if (CodFiscale.Contains(Paese + ":") == false)
                CodFiscale = Paese + ":" + CodFiscale;

            DateTime? dtData = new DateTime();
            if (doc.TrovaInfoByFirma(Path_File, bImpersonate, out dtData, out Errore) == false)
                return false;

            if(dtData != null)
                dataChiusura = dtData.Value;

            return true;
        }

        /// <summary>
        /// Loads an index file and returns its root with the same namespace that
        /// SerializizerObjectToString binds to the sincro prefix, so that callers can build
        /// qualified names such as ad + "FileGroup".
        /// </summary>
        protected static void LoadIndiceChiaroPDV(string sPathVersamentoIndiceChiaro, out XNamespace ad, out XElement root)
        {
            ad = "http://www.uni.com/U3011/sincro/";
            root = XElement.Load(sPathVersamentoIndiceChiaro);
        }

        /// <summary>
        /// Finds the File element whose ID child equals KeyFile, searching each FileGroup under the
        /// root in order. The first group with a match decides the result: one match returns true,
        /// two or more in that group fail with Err9500. Matches in later groups are not looked at.
        /// Errors are appended to error with a newline rather than replacing it, so one error
        /// string can collect the results of many keys.
        /// </summary>
        protected static bool GetElementFile(XElement rootXml, string KeyFile, XNamespace ad, out XElement xmlElemenFind, ref string error)
        {
            xmlElemenFind = null;
            try
            {
                IEnumerable<XElement> elements = rootXml.Elements(ad + "FileGroup").Select(el => el);
                foreach (XElement xmlRoot in elements)
                {
                    // The cast to string makes a File without an ID compare as null, so it never
                    // matches a non-null key.
                    IEnumerable<XElement> elementsIterate = xmlRoot.Elements(ad + "File").Where(el => (string)el.Element(ad + "ID") == KeyFile);
                    if (elementsIterate != null && elementsIterate.Count() > 0)
                    {
                        if (elementsIterate.Count() == 1)
                        {
                            foreach (XElement el in elementsIterate)
                            {
                                xmlElemenFind = el;
                                break;
                            }
                            return true;
                        }
                        else
                        {
                            error += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9500_ChekMetadatiMultiEntryFile, KeyFile) + Environment.NewLine;
                            ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato,
                                "", clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9500_ChekMetadatiMultiEntryFile, KeyFile),"");
                            return false;
                        }
                    }
                }

                // Reached only when no group has a match; an empty or missing FileGroup list ends
                // here too.
                error += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9499_ChekMetadatiKeyFileNonPresenteOnIndice, KeyFile) + Environment.NewLine;
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.PDA_NonCreato, RisultatoOperazione.NonEffettuato,
                                "", clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9499_ChekMetadatiKeyFileNonPresenteOnIndice, KeyFile),"");
                return false;
            }
            catch (Exception ex)
            {
                ClsAS_LogConservazione.Insert(TipoOperazioneConservazione.ErroreProcedura, RisultatoOperazione.NonEffettuato,
                    "ChekMetadati.  ", ex.ToString(),"");
                error += ex.ToString();
                return false;
            }
        }

        /// <summary>
        /// Recupera il nome dei file storici all'interno del lotto
        /// </summary>
        public static bool ValorizzaNomiFile(ClsASLottiTestata _lotto, ref List<DocumentoConservazione> elencoDocumentiLotto, ref string err)
        {
            // Same as the overload below, with error messages shown to the user.
            return ValorizzaNomiFile(_lotto, true, ref elencoDocumentiLotto, ref err);
        }

        /// <summary>
        /// Rebuilds elencoDocumentiLotto from the signed FileImpronte.xml.p7m.tsd file in the lot's
        /// folder. The folder is "Lotto_" plus CodDescrittivo under the base folder for signed
        /// lots. The signed file is extracted to a plain XML file, each Categoria/Documento with a
        /// NomeFile is read, and the extracted file is then deleted. On failure the list may be
        /// empty or partly filled, and BViewMessaggio controls whether errors are also shown
        /// through ClsGestioneMessaggi.
        /// </summary>
        public static bool ValorizzaNomiFile(ClsASLottiTestata _lotto, bool BViewMessaggio, ref List<DocumentoConservazione> elencoDocumentiLotto, ref string err)
        {
            string pathXmlImpronteFile = "";
            try
            {
                // The list is replaced even when the call later fails, so earlier contents passed
                // in by the caller are always lost.
                elencoDocumentiLotto = new List<DocumentoConservazione>();
                // err is overwritten here, so any text the caller put in it is discarded.
                string cartellaBase = ClsRALVENIAParametri.getCartellaBaseLottiFirmati(out err);

                if (err != string.Empty)
                    return false;


                string cartellaLotto = "Lotto_" + _lotto.CodDescrittivo;

                cartellaLotto = Path.Combine(cartellaBase, cartellaLotto);

                string pathXmlImprontePdVfirmato = cartellaLotto + "\\FileImpronte.xml.p7m.tsd";

                if (!GestoreFiles.ClsGestoreFiles.EsistenzaFile(pathXmlImprontePdVfirmato, true))
                {
                    if (BViewMessaggio)
                        ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.Err9600_NoFileImpronteFirmato, ClsStrutture.enumTipoErrore.BloccanteRigaComando,
                            pathXmlImprontePdVfirmato);
                    err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9600_NoFileImpronteFirmato, pathXmlImprontePdVfirmato) + Environment.NewLine;
                    return false;
                }

                // GetExtension returns only the last extension, ".tsd", which is what the
                // extraction helper receives.
                string Extensione = System.IO.Path.GetExtension(pathXmlImprontePdVfirmato);
                if (!ClsHelperFirmati.EstraiFileOriginarioDaFileFirmatoCw(pathXmlImprontePdVfirmato, out pathXmlImpronteFile, Extensione, true, true))
                {
                    if (BViewMessaggio)
                        ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.Err9601_NoFileNonFirmato, ClsStrutture.enumTipoErrore.BloccanteRigaComando,
                            pathXmlImprontePdVfirmato);
                    err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.Err9601_NoFileNonFirmato, pathXmlImprontePdVfirmato) + Environment.NewLine;
                    return false;
                }

                IEnumerable<XElement> NodeCategorie = XElement.Load(pathXmlImpronteFile).Elements("Categoria").Select(el => el);
                foreach (XElement el in NodeCategorie)
                {
                    IEnumerable<XElement> NodeDocumenti = el.Elements("Documento").Select(el2 => el2);
                    foreach (XElement doc in NodeDocumenti)
                    {
                        DocumentoConservazione documento = new DocumentoConservazione();
                        // A Documento without NomeFile is skipped entirely.
                        XElement nomeFileNode = doc.Element("NomeFile");

                        // Impronta partendo da SHA1
                        if (nomeFileNode != null)
                        {
                            documento.nomeFile = nomeFileNode.Value;
                            // messo l'if perchè in alcuni files che avevo inserito il tag era chiuso subito (senza "<>"). Quindi
                            // il comando Value tornava un "".
                            XElement improntaNode = doc.Element("Impronta_SHA1");
                            // Impronta_SHA1 wins when both hashes are present; a document with
                            // neither is left out of the list. The hash is made uniform, so "ab 12
                            // cd" becomes "AB12CD".
                            if (improntaNode != null)
                            {
                                documento.ImprontaHash = improntaNode.Value.ToString().Replace(" ","").Trim().ToUpper();
                                elencoDocumentiLotto.Add(documento);
                            }
                            else
                            {
                                // impronta partendo da SHA256
                                improntaNode = doc.Element("Impronta_SHA256");
                                if (improntaNode != null)
                                {
                                    documento.ImprontaHash = improntaNode.Value.ToString().Replace(" ", "").Trim().ToUpper();
                                    elencoDocumentiLotto.Add(documento);
                                }
                            }
                        }
                    }
                }
                // Removes the extracted plain copy so that only the signed file stays in the lot
                // folder.
                if (ClsGestoreFiles.EsistenzaFile(pathXmlImpronteFile, false) == true)
                    ClsGestoreFiles.DeleteFile(pathXmlImpronteFile, false);
                
                return true;

            }
            catch (Exception ex)
            {
                // Here the exception is appended to err instead of replacing it, and the extracted
                // file is removed only if extraction had already returned a path.
                err += Environment.NewLine + ex.ToString();

                if (!string.IsNullOrEmpty(pathXmlImpronteFile) && ClsGestoreFiles.EsistenzaFile(pathXmlImpronteFile, false) == true)
                    ClsGestoreFiles.DeleteFile(pathXmlImpronteFile, false);

                return false;
            }
        }

        public class EmbeddedMetadata
        {
        }
    }

}
