/*
 * Exposes electronic-invoice gateway calls and session setup to SDK callers, each returning a bool
 * with the error text in an out string. The four gateway methods share one pattern. They save the
 * static ClsGestioneMessaggi.TipoMessaggio, switch it to SDK and clear the shared error list. Then
 * they open a session with InitFunzioniGestione, do their work, and in finally clear the list
 * again and restore the saved type. Three of them load one console record by primary key and pass
 * it as a DocumentoFE list to a sender or status check. The fourth reads issued invoices back as
 * console records.
 */
using GestoreFramework;
using GestoreMessaggi;
using SelmeNix;
using WelreNia;
using System;
using System.Collections.Generic;
using System.Data;
using System.Linq;
using System.Windows.Forms;
using TelerikWinFormGriglie;
using Utility;
using static Utility.ClsStrutture;

namespace IntegrazioneSdk
{
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region Delegates
        delegate void MyTaskWorkerDelegate();
        #endregion
        /// <summary>
        /// Values are set explicitly to 0, 1 and 2, so an integer stored or cast from this enum
        /// keeps mapping to the same member even if members are reordered.
        /// </summary>
        private enum enumTipoXml
        {
            INGRESSO = 0,
            USCITA = 1,
            FINALE = 2
        }
        #region "Caricamento fatture nel sistema di conservazione"
        /// <summary>
        /// Funzione per inviare su SDi la fattura del record di consolle indicato.
        /// </summary>
        /// <param name="numFattInviate">Numero di fatture inviate</param>
        /// <param name="err">Parametro di ritorno con il messaggio di errore</param>
        /// <returns>Ritorna true se l'operazione è andata a buon fine, false in caso di errore.</returns>
        public bool SDK_FEGateway_InviaFattElettSdi(string dittaBf, string utenteBf, int idConsolle, out int numFattInviate, out string err)
        {
            // Both outs are assigned first so every exit path, the catch included, hands back
            // defined values.
            err = null;
            numFattInviate = 0;
            // The message type is process-wide static state. It is saved here and restored in
            // finally so later callers do not stay in SDK mode after this call.
            var tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.SDK;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            try
            {
                // The password is passed as null, so this only sets up the session for the given
                // user and company. On failure err already holds the reason, and the finally block
                // still runs before the false is returned.
                if (InitFunzioniGestione(utenteBf, password: null, dittaBf, false, out err))
                {
                    #region "Filtri documenti"
                    List< DocumentoFE> listDoc = new List<DocumentoFE>();

                    ClsFE_Consolle consolle= new ClsFE_Consolle();
                    // GetByPk returns the loaded record, or null, and replaces the empty instance
                    // that was only needed to make the call.
                    consolle=consolle.GetByPk(idConsolle);
                    // When no record matches, listDoc stays empty and is still handed to InvioSdi,
                    // whose result then decides the return value.
                    if (consolle != null)
                    {
                        // Calling .Value on a null category or key throws. The catch turns that
                        // exception's message into err and the method returns false.
                        int idCategoria = consolle.CodiceCategoria.Value;
                        int chiave = consolle.ChiaveRecordCategoria.Value;
                        string ditta = consolle.CodiceDittaImprontaInformatica;
                        string nomeFileOriginale = consolle.NomeFileOriginale;
                        listDoc.Add(new DocumentoFE(idCategoria, chiave, ditta, nomeFileOriginale, consolle.ID_Record.Value));
                    }
                    #endregion

                    // InvioSdi fills numFattInviate and err by ref, and its bool is returned as is
                    // once finally has restored the message state.
                    return Cls_FE_GestioneNotifiche.InvioSdi(listDoc, ref numFattInviate, ref err);
                }
                else
                {
                    return false;
                }

            }
            catch (Exception ex)
            {
                err = ex.Message;
            }
            finally
            {
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
            }
            // Reached only after an exception, because every path through the try block returns on
            // its own.
            return false;
        }
        public bool SDK_FEGateway_InviaFattElettDocEasy(string dittaBf, string utenteBf, int idConsolle, out int numFattInviate, out string err)
        {
            err = null;
            numFattInviate = 0;
            var tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.SDK;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            try
            {
                if (InitFunzioniGestione(utenteBf, password: null, dittaBf, false, out err))
                {
                    #region "Filtri documenti"
                    List<DocumentoFE> listDoc = new List<DocumentoFE>();
                    ClsFE_Consolle_Collection lista = new ClsFE_Consolle_Collection();            
                    ClsFE_Consolle consolle= new ClsFE_Consolle();
                    consolle = consolle.GetByPk(idConsolle);
                    // ChekPreInvioDocEasy works on a console collection, so the single record is
                    // marked selected and wrapped in a one-item collection.
                    consolle.Selezionato = true;
                    lista.Add(consolle);
                    
                    // The pre-check may rewrite dittaBf and fills listDoc by ref. A false result
                    // returns with err as the check left it. The final true argument is the only
                    // difference from the call in SDK_FEGateway_ControllaStatoDocEasy.
                    if (!FE_Utility.ChekPreInvioDocEasy(listaCons: lista, false, true, ref dittaBf, ref listDoc, ref err, true))
                        return false;
                    #endregion

                    // DocEasy_InvioFatture reports failure only through err, so success is judged
                    // by err staying empty rather than by a return value.
                    new doceasy().DocEasy_InvioFatture(listDoc, dittaBf, ref numFattInviate, ref err);
                    if (!string.IsNullOrEmpty(err))
                    {
                        // The SDK method name is prefixed so the caller can tell which entry point
                        // produced the error.
                        err = "SDK_FEGateway_InviaFattElettDocEasy(). Invio fattura a DocEasy non effettuato " + err;  
                        return false;
                    }
                    return true;
                }
                else
                {
                    return false;
                }

            }
            catch (Exception ex)
            {
                err = ex.Message;
            }
            finally
            {
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
            }
            return false;
        }

        public bool SDK_FEGateway_ControllaStatoDocEasy(string dittaBf, string utenteBf, int idConsolle,  out string err)
        {
            err = null;
            var tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.SDK;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            try
            {
                if (InitFunzioniGestione(utenteBf, password: null, dittaBf, false, out err))
                {
                    #region "Filtri documenti"
                    List<DocumentoFE> listDoc = new List<DocumentoFE>();
                    ClsFE_Consolle_Collection lista = new ClsFE_Consolle_Collection();
                    ClsFE_Consolle consolle = new ClsFE_Consolle();
                    consolle = consolle.GetByPk(idConsolle);
                    consolle.Selezionato = true;
                    lista.Add(consolle);

                    // Same pre-check as the send path, with false as the last argument. listDoc
                    // and dittaBf come back filled the same way.
                    if (!FE_Utility.ChekPreInvioDocEasy(listaCons: lista, false, true, ref dittaBf, ref listDoc, ref err, false))
                        return false;
                    #endregion

                    // Like the send call, the status check signals failure only by leaving text in
                    // err.
                    new doceasy().DocEasy_CheckStatoFattureDocEasy(listDoc, dittaBf, ref err);
                    if (!string.IsNullOrEmpty(err))
                    {
                        err = "SDK_FEGateway_ControllaStatoDocEasy(). Controllo stato fattura DocEasy non effettuato " + err;
                        return false;
                    }
                    return true;
                }
                else
                {
                    return false;
                }

            }
            catch (Exception ex)
            {
                err = ex.Message;
            }
            finally
            {
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
            }
            return false;
        }

        public bool SDK_FEGateway_LeggiFattElettEmesseAggiornareConsolle(string dittaBf, string utenteBf, bool isPubbAmm, bool elaboraTuttiStati, out List<ClsFE_Consolle> fE_Consolle, out string err)
        {
            err = null;
            // fE_Consolle starts as an empty list, so callers get a non-null list when the session
            // cannot be opened or an exception occurs before the read.
            fE_Consolle = new List<ClsFE_Consolle>();
            var tipoMessaggio = ClsGestioneMessaggi.TipoMessaggio;
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.SDK;
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            try
            {
                if (InitFunzioniGestione(utenteBf, password: null, dittaBf, false, out err))
                {
                    // isPubbAmm and elaboraTuttiStati are passed through unchanged. On failure the
                    // gateway's message is kept and prefixed with this method's name.
                    if (!ClsFEGateway.LeggiFattElettEmesseAggiornareConsolle(dittaBf, isPubbAmm, elaboraTuttiStati, out fE_Consolle, out err))
                    {
                        err = "SDK_FEGateway_LeggiFattElettEmesseAggiornareConsolle(). Errore lettura fatture elettroniche emesse consolle: " + err;
                        return false;
                    }
                    return true;
                }
                else
                {
                    return false;
                }

            }
            catch (Exception ex)
            {
                err = ex.Message;
            }
            finally
            {
                ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
                ClsGestioneMessaggi.TipoMessaggio = tipoMessaggio;
            }
            return false;
        }
        #endregion
        public bool SDK_BFLive_Initialize(string username, string password, string ditta, out string errore)
        {
            // Unlike the gateway methods, this one switches the message type to SDK and leaves it
            // set, with no restore afterwards.
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.SDK;
            errore = string.Empty;
            // The credentials are checked with ValidaLoginBySHA2 first. Only a valid login reaches
            // InitFunzioniGestione, which here receives the real password.
            if (!new ClsSecurity(this).ValidaLoginBySHA2(username, password, out errore))
                return false;
            return InitFunzioniGestione(username, password, ditta, false, out errore);
        }
        public bool SDK_BFLive_GetElencoDitte(out ClsDitte.Ditte_Collection elencoDitte, out string errore)
        {
            ClsGestioneMessaggi.AzzeraListaMessaggiErrore();
            ClsGestioneMessaggi.TipoMessaggio = ClsStrutture.enumMessaggeType.SDK;
            errore = "";
            ClsDitte d = new ClsDitte();
            elencoDitte = new ClsDitte.Ditte_Collection();
            try
            {
                // No session is opened first; the company list comes straight from ClsDitte.
                elencoDitte = d.GetAllCollection();
                // Messages logged while reading are joined one per line into errore, yet the
                // method still returns true, so callers must inspect errore even on success.
                List<ClsErrore> listaMsg = ClsGestioneMessaggi.GetListaMessaggiErrore();
                if (listaMsg != null && listaMsg.Count > 0)
                    errore = String.Join(Environment.NewLine, listaMsg.Select(x => x.Descrizione.ToString()).ToArray());
                return true;
            }
            catch (Exception ex)
            {
                // On an exception the method returns false with the prefixed message, and
                // elencoDitte keeps the empty collection created above.
                errore = "Errore SDK_BFile_GetDitte(): " + ex.Message;
            }
            finally { d = null; }
            return false;
        }
    }
}
