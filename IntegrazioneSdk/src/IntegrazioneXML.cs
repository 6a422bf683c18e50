using System;
using System.Collections.Generic;
using System.Windows.Forms;
using System.Diagnostics;
using Utility;
using GestoreFiles;
using GestoreFramework;
using TelerikWinFormGriglie;
using enumTipoErrore = Utility.ClsStrutture.enumTipoErrore;
using enumModuli = Utility.ClsStrutture.enumModuli;
using enumMessaggeType = Utility.ClsStrutture.enumMessaggeType;

namespace IntegrazioneSdk
{
    public static class IntegrazioneXML
    {
        private const string NomeClasse = "IntegrazioneXML";

        /// <summary>
        ///  Controlla che sia stato eeffettuato il login e impostata la ditta
        /// </summary>
        /// <returns></returns>
        public static bool ChekDittaLogin()
        {
            if (string.IsNullOrEmpty(ClsFramework.CodiceDitta) || string.IsNullOrEmpty(ClsFramework.Login))
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Attenzione effetture prima il login e impostare la ditta.", enumTipoErrore.ERROR);
                return false;
            }
            return true;
        }

        public static bool SDKXML_AperturaStandalone(ref string strMsgErrore)
        {
            try
            {
                Process.Start("businessfile.exe");
                return true;
            }
            catch (Exception ex)
            {
                strMsgErrore = ex.Message;
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Funzione di controllo che permette la verifica di esistenza di un utente nelle stanze di BusinessFile.
        /// </summary>
        /// <param name="loginUtente">Utente di cui fare il cotrollo</param>
        /// <returns></returns>
        public static bool SDKXML_EsistenzaUtente(string loginUtente, bool bVisMsgUtenteNonEsistente)
        {
            try
            {
                if (ClsBusUtenti.GetByUtenteBed(loginUtente) == null)
                {
                    if (bVisMsgUtenteNonEsistente)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "L'utente " + loginUtente + " non esiste.", enumTipoErrore.CINFO);
                    }
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Funzione di controllo che permette la verifica di esistenza di una ditta nelle stanze di BusinessFile.
        /// </summary>
        /// <param name="codiceDitta"></param>
        /// <returns></returns>
        public static bool SDKXML_EsistenzaCodiceDitta(string codiceDitta, bool bVisMsgDittaNonEsistente)
        {
            try
            {
                ClsDitte ditta = new ClsDitte();
                ditta = ditta.GetByPK(codiceDitta);
                if (ditta == null)
                {
                    if (bVisMsgDittaNonEsistente)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Il codice ditta  " + codiceDitta + " non esiste.", enumTipoErrore.CINFO);
                    }
                    return false;
                }
                else
                {
                    return true;
                }
            }
            catch (Exception ex)
            {
                return false;
            }
        }

        public static enumPermessi SDKXML_GetPermessoUtenteVersoDitta(string utente, string codiceDitta)
        {
            enumPermessi permessoUtente = enumPermessi.NESSUN_PERMESSO;
            try
            {
                Utility.ClsStrutture.enumPermessi numericoPermesso = ClsSecurity.GetPermessoUtenteVersoDitta(utente, codiceDitta);
                if (numericoPermesso == Utility.ClsStrutture.enumPermessi.PERMESSO_LETTURA)
                    permessoUtente = enumPermessi.LETTURA;
                if (numericoPermesso == Utility.ClsStrutture.enumPermessi.PERMESSO_LETTURA_E_STAMPA)
                    permessoUtente = enumPermessi.LETTURA_COPIA_FILE;
                if (numericoPermesso == Utility.ClsStrutture.enumPermessi.PERMESSO_LETTURA_E_STAMPAEDOCUMENTI)
                    permessoUtente = enumPermessi.LETTURA_DOC;
                if (numericoPermesso == Utility.ClsStrutture.enumPermessi.PERMESSO_LETTURA_E_SCRITTURA)
                    permessoUtente = enumPermessi.SCRITTURA_LETTURA;

                return permessoUtente;

            }
            catch (Exception ex)
            {
                return permessoUtente;
            }
        }

        public static bool SDKXML_Connessione(string utente, string password, string codDitta)
        {
            bool bErroreBloccante = false;
            string strMessaggioErrore = "";
            ClsIntegrazioneSdk sdk = new ClsIntegrazioneSdk();
            return sdk.LoginBusinessFile(codDitta, utente, password, true, ref bErroreBloccante, ref strMessaggioErrore);

        }




        /// <summary>
        /// Permette di impostare i parametri di connessione al database SQL Server, dopo averne verificato la connessione.
        /// </summary>
        public static bool SDKXML_ScriviFileConnessione(string strServer, string strDb, string strLogin, string strPassword)
        {
            try
            {
                ClsBusConnessioni BusConnessione = new ClsBusConnessioni();

                BusConnessione.DataBase = strDb;
                BusConnessione.Server = strServer;
                BusConnessione.Login = strLogin;
                BusConnessione.Password = strPassword;
                BusConnessione.TipoDatabase = "SQLSERVER";
                bool ret = false;
                if (!BusConnessione.TestConnessione(out ret))
                {
                    return false;
                }
                return ClsFramework.SetParametriConnectionString("SQLSERVER", strServer, strDb, strLogin, strPassword, "SQLSERVER");
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Funzione di ritorno lista lotti
        /// </summary>
        /// 
        /// <param name="listaLottiChiusi">Parametro di ritorno in cui sono presenti tutti i codici e le descrizioni di lotti chiusi</param>
        /// <returns></returns>
        public static bool SDKXML_GetListaLottiChiusi(ref List<structListaLotti> listaLottiChiusi)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                string strMessaggio = "";
                listaLottiChiusi = new List<structListaLotti>();
                ClsASLottiTestata_Collection lstLotti = null;
                if (ClsASLottiTestata.GetAllLottiChiusi(ref lstLotti, ref strMessaggio))
                {
                    foreach (ClsASLottiTestata itemLotto in lstLotti)
                    {
                        structListaLotti itemStrucLotto = new structListaLotti();
                        itemStrucLotto.codLotto = itemLotto.Codice.Value;
                        itemStrucLotto.descrLotto = itemLotto.CodDescrittivo;
                        listaLottiChiusi.Add(itemStrucLotto);
                    }

                    return true;
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + strMessaggio, enumTipoErrore.ERROR);
                    return false;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
                return false;
            }
        }
        /// <summary>
        /// Integrazione SDK - Chiude un lotto indicando se riaprirlo prima di chiuderlo
        /// </summary>
        /// 
        /// <param name="codLotto">Codice del lotto da chiudere</param>
        /// <param name="bRiapriLotto">Indica se prima di chiudere il lotto.. riaprirlo</param>
        /// <returns></returns>
        public static bool SDKXML_ChiusuraLotto(int codLotto, bool bRiapriLotto, ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                ClsASLottiTestata clsLottoCorrente = ClsASLottiTestata.GetByPk(codLotto);
                if (clsLottoCorrente != null)
                {
                    if (clsLottoCorrente.Stato == "C" & bRiapriLotto)
                    {
                        if (!clsLottoCorrente.ApriLotto(out strMsgErrore))
                        {
                            strMsgErrore = "Non è stasto possibile riaprire il  il lotto chiuso. " + strMsgErrore + Environment.NewLine;
                            ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine, false);
                        }
                        else
                        {
                            strMsgErrore = "Lotto riaperto. " + Environment.NewLine;
                            ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine, false);
                        }
                    }
                    clsLottoCorrente.senderPerGestore = null;
                    List<Documento> lstDocumenti = new List<Documento>();
                    string strErrore = "";
                    if (!clsLottoCorrente.ChiudiLotto(out lstDocumenti, ref strErrore, out strMsgErrore))
                    {
                        ClsGestoreFiles.CustomLog(strMsgErrore + Environment.NewLine, false);
                        return false;
                    }
                    return true;
                }
                else
                {
                    strMsgErrore = "Lotto non trovato";
                    return false;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Funzione di ritorno lista lotti
        /// </summary>
        /// 
        /// <param name="listaLottiChiusi">Parametro di ritorno in cui sono presenti tutti i codici e le descrizioni di lotti firmati</param>
        /// <returns></returns>
        public static bool SDKXML_GetListaLottiFirmati(ref List<structListaLotti> listaLottiChiusi)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                string strMessaggio = "";
                listaLottiChiusi = new List<structListaLotti>();
                ClsASLottiTestata_Collection lstLotti = null;
                if (ClsASLottiTestata.GetAllLottiFirmati(ref lstLotti, ref strMessaggio))
                {
                    foreach (ClsASLottiTestata itemLotto in lstLotti)
                    {
                        structListaLotti itemStrucLotto = new structListaLotti();
                        itemStrucLotto.codLotto = itemLotto.Codice.Value;
                        itemStrucLotto.descrLotto = itemLotto.CodDescrittivo;
                        listaLottiChiusi.Add(itemStrucLotto);
                    }

                    return true;
                }
                else
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + strMessaggio, enumTipoErrore.ERROR);
                    return false;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Ottiene la chiave di anagrafeditta.improntare inserita dal documentale trammite la descrizione inserita nel documentale, chiave da mettere poi nell xml
        /// </summary>
        /// <param name="descrizioneAnagrafeDittaImprInf"> è la descrizione presente nel modulo amministrazione per anagreaficitta.improntare inferiore</param>
        /// <param name="codiceAnagrafeDittaImprInf">è la chiave che identifica la descrizione passata</param>
        /// <param name="bEsistente">variabile che se true vuol dire che la descrizione passata è stata trovata</param>
        public static bool SDKXML_GetCodiceAnagrafeDittaImprInf_ByDescrizione(string descrizioneAnagrafeDittaImprInf, ref bool bEsistente, ref string codiceAnagrafeDittaImprInf)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                ClsASImprontaInfAnagrafiDitte AnImpr = null;
                bEsistente = false;
                bool bret = ClsASImprontaInfAnagrafiDitte.GetByDescrizione(descrizioneAnagrafeDittaImprInf, ref AnImpr);
                if (AnImpr != null)
                {
                    bEsistente = true;
                    codiceAnagrafeDittaImprInf = AnImpr.Codice;
                }
                return bret;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Ottiene la chiave di classi raggruppamento inserita dal documentale trammite la descrizione inserita nel documentale, chiave da mettere poi nell xml
        /// </summary>
        /// <param name="descrizioneClasseraggruppamento"> è la descrizione presente nel modulo amministrazione per classi raggruppamento</param>
        /// <param name="codiceClasseRaggruppamento">è la chiave che identifica la descrizione passata</param>
        /// <param name="bEsistente">variabile che se true vuol dire che la descrizione passata è stata trovata</param>
        public static bool SDKXML_GetCodiceClasseRaggruppamento_ByDescrizione(string descrizioneClasseraggruppamento, ref bool bEsistente, ref string codiceClasseRaggruppamento)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                ClsClassiRaggruppamento ClasseRagg = null;
                bEsistente = false;
                bool bret = ClsClassiRaggruppamento.GetByDescrizione(descrizioneClasseraggruppamento, ref ClasseRagg);
                if (ClasseRagg != null)
                {
                    bEsistente = true;
                    codiceClasseRaggruppamento = ClasseRagg.Codice;
                }

                return bret;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
                return false;
            }
        }

        /// <summary>
        ///  Integrazione SDK - Ottiene la chiave di Tipo Documento inserita dal documentale trammite la descrizione inserita nel documentale, chiave da mettere poi nell xml
        /// </summary>
        /// <param name="descrizioneTipoDoc"> è la descrizione presente nel modulo amministrazione per il tipo documento</param>
        /// <param name="codiceTipoDoc">è la chiave che identifica la descrizione passata</param>
        /// <param name="bEsistente">variabile che se true vuol dire che la descrizione passata è stata trovata</param>
        public static bool SDKXML_GetCodiceTipoDocumento_ByDescrizione(string descrizioneTipoDoc, ref bool bEsistente, ref int codiceTipoDoc)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                TestaTipoDocumento tipoDoc = null;
                bEsistente = false;
                bool bret = TestaTipoDocumento.GetByDescrizione(descrizioneTipoDoc, ref tipoDoc);
                if (tipoDoc != null)
                {
                    bEsistente = true;
                    codiceTipoDoc = tipoDoc.Codice.Value;
                }
                return bret;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Cancella un lotto se disponibile per la cancellazione
        /// </summary>
        /// <param name="codLotto">Codice del lotto da cancellare</param>
        /// <returns></returns>
        public static bool SDKXML_CancellazioneLotto(int codLotto)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                ClsASLottiTestata clsLottoCorrente = ClsASLottiTestata.GetByPk(codLotto);
                if (clsLottoCorrente != null)
                {
                    clsLottoCorrente.senderPerGestore = null;
                    if (clsLottoCorrente.ValidaCancellazione())
                    {
                        clsLottoCorrente.Delete();
                    }
                    else
                    {
                        return false;
                    }
                }
                else
                {
                    return false;
                }
                return true;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
                return false;
            }
        }

        /// <summary>
        /// Apre un lotto chiuso
        /// </summary>
        /// <param name="codLotto"></param>
        /// <param name="strMsgErrore"></param>
        /// <returns></returns>
        public static bool SDKXML_RiaperturaLotto(int codLotto, ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                ClsASLottiTestata clsLottoCorrente = ClsASLottiTestata.GetByPk(codLotto);
                if (clsLottoCorrente != null)
                {
                    clsLottoCorrente.senderPerGestore = null;
                    if (!clsLottoCorrente.ApriLotto(out strMsgErrore)) { return false; }
                    return true;
                }
                else
                {
                    strMsgErrore = "Lotto non trovato";
                    return false;
                }
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Apre la maschera apposita per la gestione dei lotti con annesso lancio
        /// delle eventuali operazioni automatiche configurate
        /// N.B. Se strFiltroCodLotti è valorizzata imposta un filtro sui codici di lotto nella griglia dei lotti
        /// e apre la subform in stato di inserimento NUOVO, in caso contrario non imposta nessun filtro e non
        /// apre la subform nei dettagli del lotto
        /// </summary>
        /// <param name="strFiltroCodLotti"></param>
        public static void SDKXML_AperturaBusinessFileInMascheraLotti(string strFiltroCodLotti)
        {
            try
            {
                if (!ChekDittaLogin()) { return; }
                ClsSecurity Securit = new ClsSecurity((Int32?)null);
                if (ClsSecurity.bChiaveLanveRenValida && !Securit.IsComputerAbilitatoModulo(enumModuli.GEST_LOTTI))
                {
                    System.Windows.Forms.MessageBox.Show("Modulo: " + Securit.GetNomeModuloFromId(enumModuli.GEST_LOTTI) + " non abilitato su questo computer.");
                    return;
                }

                frm_lotti formLotti = new frm_lotti(strFiltroCodLotti);
                formLotti.Show();
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
            }
        }

        /// <summary>
        /// Integrazione SDK - Firma un elenco di lotti con un certificato che viene richiesto nel corso della
        /// procedura, permette in seguito la creazione automatica del pacchetto di versamento se configurato infatti: 
        /// Aggiunge i file firmati a un progetto, chiude il progetto, e lo versa su conservazione a norma
        /// ATTENZIONE: Durante l'utilizzo di questa funzione rimane inibito qualsiasi utilizzo dell'applicazione
        /// </summary>
        /// <param name="listaLottiDaFirmare">Lista di lotti da firmare</param>
        /// <param name="bApriLogAlTermine">Apre il log al termine delle operazioni</param>
        /// <returns></returns>
        public static bool SDKXML_EseguiFirmaMultiplaLottoOld(List<structListaLotti> listaLottiDaFirmare, bool bApriLogAlTermine, string strPathLog)
        {
            try
            {
                bool bContinuaOperazioni = true;

                GestoreFiles.ClsGestoreFiles.LogFilePath = strPathLog;
                if (!GestoreFiles.ClsGestoreFiles.CustomLog("ARCHIVIAZIONE LOTTI" + Environment.NewLine, true))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Non è stasto possibile scrivere il file di log. File:  " + strPathLog, enumTipoErrore.ERROR);
                    GestoreFiles.ClsGestoreFiles.LogFilePath = "";
                    return false;
                }

                Utility.ClsStrutture.enumMessaggeType tipoMsgOld = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.MODALITACUMULATIVA;
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                if (!ChekDittaLogin()) { bContinuaOperazioni = false; }

                //Controllo modulo BF04
                if (!(new ClsSecurity(null).IsComputerAbilitatoModulo(enumModuli.MODIMPROFACILE)))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Modulo BF04 Fira digitale non attivo.", enumTipoErrore.ERROR);
                    bContinuaOperazioni = false;
                }

                if (bContinuaOperazioni)
                {
                    if (listaLottiDaFirmare == null)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "La lista dei lotti da firmare è vuota", enumTipoErrore.ERROR);
                        bContinuaOperazioni = false;
                    }
                }
                if (bContinuaOperazioni)
                {
                    if (listaLottiDaFirmare.Count == 0)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "La lista dei lotti da firmare è vuota", enumTipoErrore.ERROR);
                        bContinuaOperazioni = false;
                    }
                }

                if (bContinuaOperazioni)
                {
                    List<structListaLottiGestore> lstLottiDaFirmare = new List<structListaLottiGestore>();
                    foreach (structListaLotti item in listaLottiDaFirmare)
                    {
                        structListaLottiGestore NuovoItem = new structListaLottiGestore();
                        NuovoItem.codLotto = item.codLotto;
                        NuovoItem.descrLotto = item.descrLotto;
                        lstLottiDaFirmare.Add(NuovoItem);
                    }
                    frm_DigitaSignLogin formSign = new frm_DigitaSignLogin(lstLottiDaFirmare,true);
                    formSign.ShowDialog();
                    formSign.Dispose();
                }

                List<GestoreMessaggi.ClsErrore> listaErrori = GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();
                if (listaErrori != null)
                {
                    foreach (var item in listaErrori)
                    {
                        GestoreFiles.ClsGestoreFiles.CustomLog(item.Descrizione + Environment.NewLine, false);
                    }
                }
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = tipoMsgOld;

                if (listaErrori != null)
                {
                    if (listaErrori.Count > 0)
                    {
                        if (bApriLogAlTermine)
                        {
                            frm_VisualizzaFile formFile = new frm_VisualizzaFile(strPathLog);
                            formFile.ShowDialog();
                            formFile.Dispose();
                        }
                    }
                }
                return bContinuaOperazioni;
            }
            catch (Exception ex)
            {
                GestoreFiles.ClsGestoreFiles.LogFilePath = "";
                return false;
            }
        }




        public static bool SDKXML_EseguiFirmaMultiplaLotto(List<structListaLotti> listaLottiDaFirmare, bool bApriLogAlTermine, string strPathLog)
        {
            try
            {
                bool bContinuaOperazioni = true;

                GestoreFiles.ClsGestoreFiles.LogFilePath = strPathLog;
                if (!GestoreFiles.ClsGestoreFiles.CustomLog("ARCHIVIAZIONE LOTTI" + Environment.NewLine, true))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Non è stasto possibile scrivere il file di log. File:  " + strPathLog, enumTipoErrore.ERROR);
                    GestoreFiles.ClsGestoreFiles.LogFilePath = "";
                    return false;
                }

                Utility.ClsStrutture.enumMessaggeType tipoMsgOld = GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio;
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = enumMessaggeType.MODALITACUMULATIVA;
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();

                if (!ChekDittaLogin()) { bContinuaOperazioni = false; }

                //Controllo modulo BF04
                if (!(new ClsSecurity(null).IsComputerAbilitatoModulo(enumModuli.MODIMPROFACILE)))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Modulo BF04 Fira digitale non attivo.", enumTipoErrore.ERROR);
                    bContinuaOperazioni = false;
                }

                if (bContinuaOperazioni)
                {
                    if (listaLottiDaFirmare == null)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "La lista dei lotti da firmare è vuota", enumTipoErrore.ERROR);
                        bContinuaOperazioni = false;
                    }
                }
                if (bContinuaOperazioni)
                {
                    if (listaLottiDaFirmare.Count == 0)
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "La lista dei lotti da firmare è vuota", enumTipoErrore.ERROR);
                        bContinuaOperazioni = false;
                    }
                }

                if (bContinuaOperazioni)
                {

                    List<structListaLottiGestore> lstLottiDaFirmare = new List<structListaLottiGestore>();
                    foreach (structListaLotti item in listaLottiDaFirmare)
                    {
                        structListaLottiGestore NuovoItem = new structListaLottiGestore();
                        NuovoItem.codLotto = item.codLotto;
                        NuovoItem.descrLotto = item.descrLotto;
                        lstLottiDaFirmare.Add(NuovoItem);
                    }

                    int idCertificatoFirma = 0;
                    frm_DigitaSignLogin formSign = new frm_DigitaSignLogin(true, false);
                    ClsDigitalSign objDigitalSign = null;
                    try
                    {
                        formSign.ShowDialog();
                        objDigitalSign = formSign.objDigitalSign;
                        idCertificatoFirma = formSign.idCertificatoFirmaDigitalSign;

                        if (!(formSign.bChekFirmaDigitalSign))
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", clsErrori.enumTipoErrore.COPERAABORT, enumTipoErrore.ERROR);
                            bContinuaOperazioni = false;
                        }

                        if (bContinuaOperazioni)
                        {
                            foreach (structListaLottiGestore itemLotto in lstLottiDaFirmare)
                            {
                                bool bRetLotto = true;
                                string sErroreLotto = "";

                                ClsASLottiTestata clsLottoCorrente = ClsASLottiTestata.GetByPk(itemLotto.codLotto);
                                ClsGestoreFiles.CustomLog("LOTTO COD: " + clsLottoCorrente.Codice + " DESCRIZIONE: " + clsLottoCorrente.CodDescrittivo + Environment.NewLine, false);

                                //Controllo che il lotto sia valido
                                if (!(clsLottoCorrente.Codice.HasValue))
                                {
                                    ClsGestoreFiles.CustomLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ELOTTOERRATO), false);
                                    bContinuaOperazioni = false;
                                    bRetLotto = false;
                                }
                                if ((bRetLotto))
                                {
                                    if (clsLottoCorrente.PDA_Stato == StatoPacchettoVersato.PacchettoArchiviato.ToString())
                                    {
                                        ClsGestoreFiles.CustomLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ELOTTOGIAVERSATO, clsLottoCorrente.CodDescrittivo), false);
                                        bContinuaOperazioni = false;
                                        bRetLotto = false;
                                    }
                                }

                                if ((bRetLotto))
                                {
                                    Chiudi_E_Firma_Lotto(ref bContinuaOperazioni, idCertificatoFirma, objDigitalSign, itemLotto, ref bRetLotto, ref sErroreLotto, clsLottoCorrente);
                                    if ((sErroreLotto != string.Empty))
                                    {
                                        ClsGestoreFiles.CustomLog(sErroreLotto, false);
                                    }
                                }

                                if ((bRetLotto))
                                {
                                    string strRisultatoPacchettoVersamento = string.Empty;
                                    if (ClsPacchettoVersamento.Crea(clsLottoCorrente.Codice.Value, objDigitalSign, idCertificatoFirma, formSign.bApplicaMarcheTemporali, ref strRisultatoPacchettoVersamento))
                                    {
                                        ClsGestoreFiles.CustomLog(clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.EPACKPROGRAMMATO), false);
                                    }
                                    else
                                    {
                                        ClsGestoreFiles.CustomLog(strRisultatoPacchettoVersamento, false);
                                    }
                                    clsLottoCorrente = null;
                                }
                            }
                        }
                    }
                    catch (Exception ex)
                    {
                        ClsGestoreFiles.CustomLog(ex.ToString(), false);
                        bContinuaOperazioni = false;
                    }
                    finally
                    {
                        objDigitalSign = null;
                        formSign.Dispose();
                    }
                }

                List<GestoreMessaggi.ClsErrore> listaErrori = GestoreMessaggi.ClsGestioneMessaggi.GetListaMessaggiErrore();
                if (listaErrori != null)
                {
                    foreach (var item in listaErrori)
                    {
                        ClsGestoreFiles.CustomLog(item.Descrizione + Environment.NewLine, false);
                    }
                }
                GestoreMessaggi.ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                GestoreMessaggi.ClsGestioneMessaggi.TipoMessaggio = tipoMsgOld;

                if (listaErrori != null)
                {
                    if (listaErrori.Count > 0)
                    {
                        if (bApriLogAlTermine)
                        {
                            frm_VisualizzaFile formFile = new frm_VisualizzaFile(strPathLog);
                            formFile.ShowDialog();
                            formFile.Dispose();
                        }
                    }
                }
                return bContinuaOperazioni;
            }
            catch (Exception ex)
            {
                GestoreFiles.ClsGestoreFiles.LogFilePath = "";
                return false;
            }
        }

        /// <summary>
        /// Firma lotto
        /// </summary>
        /// <param name="bret"></param>
        /// <param name="idCertificatoFirma"></param>
        /// <param name="objDigitalSign"></param>
        /// <param name="_lotto"></param>
        /// <param name="clsLottoCorrente"></param>
        private static void Chiudi_E_Firma_Lotto(ref bool bret, int idCertificatoFirma, ClsDigitalSign objDigitalSign, structListaLottiGestore _lotto, ref bool bretLotto, ref string sErroreLotto, ClsASLottiTestata clsLottoCorrente)
        {
            List<Utility.Documento> lstDocumenti = null;
            ClsASLottiCorpo_Collection corpoLotto = ClsASLottiCorpo.GetByLotto(_lotto.codLotto);
            lstDocumenti = new List<Utility.Documento>();
            foreach (ClsASLottiCorpo rigaLotto in corpoLotto)
            {
                ClsDocumento doc = ClsDocumento.GetDocumentoById(rigaLotto.CodCategoria.Value, rigaLotto.CodCampo.Value, false);
                Utility.Documento itemDocumento = new Utility.Documento();
                itemDocumento.idCategoria = doc.IdCategoria.Value;
                itemDocumento.idDocumento = doc.IdDocumento.Value;
                if (!doc.IsFirmato)//Non preleva file già firmati
                {
                    lstDocumenti.Add(itemDocumento);
                }
            }

            if (lstDocumenti.Count > 0)
            {
                if (!(clsLottoCorrente.ApriLotto(out sErroreLotto)))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Non è stato possibile aprire il lotto. Err: " + sErroreLotto + Environment.NewLine, enumTipoErrore.ERROR);
                    bret = false;
                    bretLotto = false;
                }

                if (bretLotto)
                {
                    sErroreLotto = "";
                    if (!ClsASLottiTestata.FirmaFileLotto(lstDocumenti, idCertificatoFirma, objDigitalSign, ref sErroreLotto))
                    {//erroe
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Non è stato possibile firmare i documenti nel lotto. Err: " + sErroreLotto + Environment.NewLine, enumTipoErrore.ERROR);
                        bret = false;
                        bretLotto = false;
                    }
                }
            }

            if (clsLottoCorrente.Stato != "C")
            {
                string sParam = "";
                if (!clsLottoCorrente.ChiudiLotto(out lstDocumenti, ref sParam, out sErroreLotto))
                {//errore
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Non è stato possibile chiudere il lotto. Err:  " + sErroreLotto + Environment.NewLine, enumTipoErrore.ERROR);
                    bret = false;
                    bretLotto = false;
                }
            }
        }


        /// <summary>
        /// Integrazione SDK - Ottiene la chiave di categoria dal modulo di amministrazione trammite la descrizione, chiave da mettere poi nell xml "CategoriaPrincipale"
        /// </summary>
        /// <param name="nomeCategoria"> è la descrizione che nel database si chiama NOME</param>
        /// <param name="codCategoria"> è la chiave della categoria CODICE che si trova nella tabella TD_CATEGORIE di BDSicurezza</param>
        public static bool SDKXML_GetCodiceCategoria_ByNome(string nomeCategoria, ref bool bEsistente, ref int codCategoria)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                TestaCategoria categoria = null;
                bEsistente = false;
                bool bret = TestaCategoria.GetByDescrizione(nomeCategoria, ref categoria);
                if (categoria != null)
                {
                    bEsistente = true;
                    codCategoria = categoria.Codice.Value;
                }
                return bret;
            }
            catch (Exception ex)
            {
                GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Si è verificata la seguente eccezione nella routine di ottenimento lista lotti chiusi (lato integrazione estesa):" + Environment.NewLine + ex.Message, enumTipoErrore.ERROR);
                return false;
            }
        }


        /// <summary>
        /// Integrazione SDK - Ricerca tramite xml
        /// </summary>
        /// <param name="pathXml">Path del file XML come eserminato in "C:\BFCustom\PL\EsempiBus\Output.xml"</param>
        public static bool SDKXML_RicercaTramiteXml(string pathXml)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                Utility.ClsBusSalvataggio busSalvataggio = new ClsBusSalvataggio();
                string path = "";
                if (PelvoVia.ClsXml.RicercaTramiteXml(pathXml, ref busSalvataggio, ref path))
                {
                    ClsInfoBus busSalvataggioInfoBus = ClsIntegrazioneSdk.SetBusSalvataggio(busSalvataggio);
                    ClsDocumento temp = new ClsDocumento(null);
                    temp.BusSalvataggio = busSalvataggioInfoBus;
                    string err = "";
                    if (temp.ControllaMappatura(temp.BusSalvataggio, false, out err))
                    {
                        temp.BusSalvataggio = busSalvataggioInfoBus;
                        Dictionary<int, List<int>> documentiTrovati = temp.BusSalvataggio.GetRicercaDocumenti(false);
                        Dictionary<int, List<int>> documentiTrovatiFiltri = new Dictionary<int, List<int>>();

                        foreach (KeyValuePair<int, List<int>> chercateg in documentiTrovati)
                        {
                            List<int> lstDocumAutorizzati = new List<int>();
                            foreach (int chiaveDocum in chercateg.Value)
                            {
                                if (ClsDocumento.GetPermessoDocumento(chercateg.Key, chiaveDocum) != Utility.ClsStrutture.enumPermessi.NESSUN_PERMESSO)
                                {
                                    lstDocumAutorizzati.Add(chiaveDocum);
                                }
                            }
                            if (lstDocumAutorizzati.Count > 0)
                            {
                                documentiTrovatiFiltri.Add(chercateg.Key, lstDocumAutorizzati);
                            }
                        }
                        documentiTrovati = documentiTrovatiFiltri;
                        //ricerco filtrati i documenti autorizzati
                        if (documentiTrovati.Count > 0)
                        {
                            frm_Visualizzatore v = new frm_Visualizzatore(documentiTrovati, true);
                            v.WindowState = FormWindowState.Normal;
                            v.Show();
                            v.Focus();
                            return true;
                        }
                        err = clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ESSUNDOCUMENTOTROVATO);
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", err, enumTipoErrore.ERROR);
                    }
                    else
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", err, enumTipoErrore.ERROR);
                    }
                }
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Archiviazione Automatica Massiva
        /// Per produrre il documenti propedeutici per l'archiviazione massiva bisogna utilizzare il
        /// gestore file presente nel prodotto BFWin e configurarlo opportunamente
        /// oppure si puà utilizzare la finestra della prima maschera di archiviazione di BFWin
        /// che produce direttamente uina cartella pronta per l'archiviazione
        /// la cartella può essere successivamente raffinata inserendo opportunamente oltre ai 
        /// documenti un file "Output.xml" descritto nel manuale di Indicizzazione
        /// (l'estensione ".xml" viene ignorata) è opportuno indicare il nome completo del file di output
        /// in modo da gestire l'apertura automatica;
        /// </summary>
        /// <param name="pathCartella">Path della cartella dove sono presenti tutti i file</param>
        /// <param name="bCancellaFileDaArchiviare">true: I file archiviati vengono cancellati dal path - false: rimangono in loco</param>
        /// <param name="bFirmaFile">true: i file vengono firmati mentre false: non vengono firmati</param>
        /// <param name="bRichiediConfermaApplicazioneMarcheTemporali">true: obbliga l'utente a confermare la il riferimento temporale durante la firma dei file - false: non chiede l'applicazione nè firma le le marche temporali sui file</param>
        /// <param name="bApriAutomaticamenteFileDiLog">true: apre automaticamente gli eventuali errori - false: non visulizza gli eventuali errori</param>
        /// <param name="bVisMsgArchTerminata">true: Visualizza un messaggio dei elaborazione terminata</param>
        /// <param name="nomeFileAssolutoLog">Path assoluto del filde di Log " C:\BFCustom\Input\log.dat"</param>
        public static bool SDKXML_ArchiviazioneAutomaticaMassiva(string pathCartella, bool bCancellaFileDaArchiviare, bool bFirmaFile, bool bRichiediConfermaApplicazioneMarcheTemporali, bool bApriAutomaticamenteFileDiLog, bool bVisMsgArchTerminata, string nomeFileAssolutoLog)
        {
            try
            {
                if (!ChekDittaLogin()) {  return false; }
                string strMessaggiErr = "";
                bool bElaborazioneConclusa = false;
                List<object> lstInfoFileArchiviati = new List<object>();
                if (!PelvoVia.ClsXml.ArchiviazioneAutomaticaMassiva(pathCartella, bCancellaFileDaArchiviare,nomeFileAssolutoLog, out strMessaggiErr, ref lstInfoFileArchiviati))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", strMessaggiErr, enumTipoErrore.ERROR);
                    bElaborazioneConclusa = false;
                }
                else
                {
                    if (bFirmaFile)
                    {
                        List<Utility.Documento> listaDocu = new List<Utility.Documento>();
                        foreach (PelvoVia.infoFile itemInfoFileArchiviato in lstInfoFileArchiviati)
                        {
                            Utility.Documento NewDocu = new Utility.Documento();
                            NewDocu.idCategoria = itemInfoFileArchiviato.codCategoria;
                            NewDocu.idDocumento = itemInfoFileArchiviato.chiaveRecord;
                            listaDocu.Add(NewDocu);
                        }

                        frm_DigitaSignLogin formSign = new frm_DigitaSignLogin(listaDocu, bRichiediConfermaApplicazioneMarcheTemporali);
                        formSign.ShowDialog();
                        formSign.Dispose();
                    }

                    if (bVisMsgArchTerminata)
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Operazione terminata", enumTipoErrore.CINFO);
                    bElaborazioneConclusa = true;
                }
                if (!bElaborazioneConclusa)
                {
                    if (bApriAutomaticamenteFileDiLog)
                    {
                        frm_VisualizzaFile formLog = new frm_VisualizzaFile(nomeFileAssolutoLog);
                        formLog.ShowDialog();
                        formLog.Dispose();
                    }
                }
                return bElaborazioneConclusa;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Archiviazione singola da file xml
        /// </summary>
        /// <param name="pathXml">Path del file contenente tutti i file e l'indice</param>
        /// <param name="bCancellaFileDaArchiviare">true: cancella i file da archiviare</param>
        /// <param name="bVisMsgFileArchiviato">true: visualizza il messaggio di avvenuta archiviazione</param>
        /// <param name="bVisMsgFileNonArchiviato">true: visualizza il messaggio di avvenuta non archiviazione</param>
        /// <param name="strMsgErrore">messaggio di errore</param>
        public static bool SDKXML_ArchiviazioneAutomaticaTramiteXml(string pathXml, bool bCancellaFileDaArchiviare, bool bVisMsgFileArchiviato, bool bVisMsgFileNonArchiviato,
            ref List<object> listaInfoFileArchiviati, ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                Utility.ClsBusSalvataggio busSalvataggio = new ClsBusSalvataggio();
                return PelvoVia.ClsXml.ArchiviazioneAutomaticaTramiteXml(pathXml, bCancellaFileDaArchiviare, bVisMsgFileArchiviato, bVisMsgFileNonArchiviato,
                    ref listaInfoFileArchiviati, ref strMsgErrore);
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Archiviazione singola da file xml
        /// </summary>
        /// <param name="pathXml">Path del file contenente tutti i file e l'indice</param>
        /// <param name="bCancellaFileDaArchiviare">Cancella i file originali da arciviare</param>
        /// <returns></returns>
        public static bool SDKXML_ArchiviazioneAutomaticaTramiteXml(string pathXml, bool bCancellaFileDaArchiviare,
            ref List<object> listaInfoFileArchiviati, ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                Utility.ClsBusSalvataggio busSalvataggio = new ClsBusSalvataggio();
                return PelvoVia.ClsXml.ArchiviazioneAutomaticaTramiteXml(pathXml, bCancellaFileDaArchiviare,
                    ref listaInfoFileArchiviati, ref strMsgErrore);
            }
            catch
            {
                return false;
            }
        }


        /// <summary>
        /// Integrazione SDK - Archiviazione Manuale Tramite Xml
        /// </summary>
        /// <param name="pathXml">Path del file contenente tutti i file e l'indice</param>
        /// <returns></returns>
        public static bool SDKXML_ArchiviazioneManualeTramiteXml(string pathXml)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                Utility.ClsBusSalvataggio busSalvataggio = new ClsBusSalvataggio();
                string path = "";
                if (PelvoVia.ClsXml.RicercaTramiteXml(pathXml, ref busSalvataggio, ref path))
                {
                    ClsInfoBus busSalvataggioInfoBus = ClsIntegrazioneSdk.SetBusSalvataggio(busSalvataggio);
                    ClsDocumento temp = new ClsDocumento(null);
                    temp.BusSalvataggio = busSalvataggioInfoBus;
                    string err = "";
                    if (!temp.ControllaMappatura(temp.BusSalvataggio, false, out err))
                    {
                        GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", err, enumTipoErrore.ERROR);
                        return true;
                    }
                    else
                    {
                        //prendere le categorie valide per l archiviazione
                        Dictionary<int, string> dictRetCategorie = ClsXMLGestLinkOggettiCategorieTesta.GetCategorieArchiviazione(busSalvataggio.CodiceOggetto, busSalvataggio.TipoOggetto);
                        if (dictRetCategorie == null)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Categorie non trovate", enumTipoErrore.ERROR);
                            return true;
                        }
                        if (dictRetCategorie.Count == 0)
                        {
                            GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", "Categorie non trovate", enumTipoErrore.ERROR);
                            return true;
                        }
                        temp.BusSalvataggio = busSalvataggioInfoBus;
                        ((ClsBusSalvataggio)temp.BusSalvataggio).FromXml = true;
                        temp.LoadStreamFromfile(path, false);
                        temp.PathCompletoFile = path;
                        string nomeFile = GestoreFiles.ClsGestoreFiles.GetNomeFilesFromPath(path);
                        temp.SetNomeFile(nomeFile);


                        frm_Visualizzatore v = new frm_Visualizzatore(temp, true);
                        v.WindowState = FormWindowState.Normal;
                        v.Show();
                        v.Focus();
                        return true;
                    }
                }
                return true;
            }
            catch
            {
                return false;
            }
        }


        /// <summary>
        /// Integrazione SDK - Archiviazione Automatica Massiva Pdf Spezzato Tramite Xml Pdf tramite parametri
        /// N.B. il Download dei file deve essere preventivamente configurato affinche il Path di file "File Physical"
        /// sia univoco e non EVENTUALEMENTE Vuoto quindi va configurato il "Path Download File Indici"
        ///  Nel path di dowload ci deve essere presente il data reference 
        /// </summary>
        /// <param name="pathXml">Path Assoluto del file di XML "C:\BfCustom\Input\Output.xml"</param>
        /// <param name="pathPdf">Path Assoluto del file PDF "C:\BfCustom\Input\Output.pdf"</param>
        /// <param name="pathCartellaDiLavoro">Path di Lavoro deve essere vuoto "C:\BfCustom\Input"</param>
        /// <param name="bCancellaFileDaArchiviare">true: I file archiviati vengono cancellati dal path - false: rimangono in loco</param>
        /// <param name="bFirmaFile">true: i file vengono firmati mentre false: non vengono firmati</param>
        /// <param name="bRichiediConfermaApplicazioneMarcheTemporali">true: obbliga l'utente a confermare la il riferimento temporale durante la firma dei file - false: non chiede l'applicazione nè firma le le marche temporali sui file</param>
        /// <param name="bApriAutomaticamenteFileDiLog">true: apre automaticamente gli eventuali errori - false: non visulizza gli eventuali errori</param>
        /// <param name="bVisMsgArchTerminata">true: Visualizza un messaggio dei elaborazione terminata</param>
        /// <param name="nomeFileAssolutoLog">Path assoluto del filde di Log " C:\BFCustom\Input\log.dat" </param>
        public static bool SDKXML_ArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf(string pathXml, string pathPdf, string pathCartellaDiLavoro, bool bCancellaFileDaArchiviare, bool bFirmaFile, bool bRichiediConfermaApplicazioneMarcheTemporali, bool bApriAutomaticamenteFileDiLog, bool bVisMsgArchTerminata, ref string nomeFileAssolutoLog)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                string strMessaggiErr = "";
                bool bElaborazioneConclusa = false;
                //elaborazione della parola chiave ".DATAREFERENCE"
                if (!PelvoVia.ClsXml.PreparaziooneArchiviazioneAutomaticaMassivaTramiteSpezzamentoPdf(pathXml, pathPdf, pathCartellaDiLavoro, out strMessaggiErr))
                {
                    GestoreMessaggi.ClsGestioneMessaggi.GeneraErrore(null, "", strMessaggiErr, enumTipoErrore.ERROR);
                    bElaborazioneConclusa = false;
                }
                else
                {
                    //invoca la procedura di archiviazione automatica sulla cartella di lavoro designata
                    return SDKXML_ArchiviazioneAutomaticaMassiva(pathCartellaDiLavoro, bCancellaFileDaArchiviare, bFirmaFile, bRichiediConfermaApplicazioneMarcheTemporali, bApriAutomaticamenteFileDiLog, bVisMsgArchTerminata, nomeFileAssolutoLog);
                }
                return bElaborazioneConclusa;
            }
            catch
            {
                return false;
            }

        }

        /// <summary>
        /// Integrazione SDK - cancellazione tramite xml
        /// </summary>
        /// <param name="pathXml">Path del file XML come eserminato in "C:\BFCustom\PL\EsempiBus\Output.xml"</param>
        public static bool SDKXML_CancellazioneTramiteXml(string pathXml)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                Utility.ClsBusSalvataggio busSalvataggio = new ClsBusSalvataggio();
                string path = "";
                if (PelvoVia.ClsXml.RicercaTramiteXml(pathXml, ref busSalvataggio, ref path))
                {
                    string MessaggioDiErrore = "";
                    bool bOperazioniValida = true;
                    return ClsIntegrazioneSdk.Cancellazione(busSalvataggio, ref MessaggioDiErrore, ref bOperazioniValida, true);
                }
                return true;
            }
            catch
            {
                return false;
            }
        }

        /// <summary>
        /// Integrazione SDK - Aggiunta file a progetti tramite uso di pathXml
        /// </summary>
        /// <param name="pathXml">Path Assoluto del file XML "C:\BfCustom\Input\Output.xml"</param>
        /// <param name="bApriAutomaticamenteFileDiLog">true: apre automaticamente gli eventuali errori - false: non visulizza gli eventuali errori</param>
        /// <param name="nomeFileAssolutoLog">Path assoluto del filde di Log " C:\BFCustom\Input\log.dat"</param>
        /// <param name="strMsgErrore"></param>
        public static bool SDKXML_AggiungiFileALottiTramiteXml(string pathXml, bool bApriAutomaticamenteFileDiLog, string nomeFileAssolutoLog, ref string strMsgErrore)
        {
            try
            {
                if (!ChekDittaLogin()) { return false; }
                bool bElaborazioneConclusa = false;

                if (PelvoVia.ClsXml.AggiungiFileALottiTramiteXml(pathXml, nomeFileAssolutoLog, out strMsgErrore))
                {
                    bElaborazioneConclusa = true;
                }

                if (!bElaborazioneConclusa)
                {
                    if (bApriAutomaticamenteFileDiLog)
                    {
                        frm_VisualizzaFile formLog = new frm_VisualizzaFile(nomeFileAssolutoLog);
                        formLog.ShowDialog();
                        formLog.Dispose();
                    }
                }
                return bElaborazioneConclusa;
            }
            catch
            {
                return false;
            }
        }
    }
}
