/*
 * Asks the user a Yes/No question for a message code and turns the dialog result into a
 * confirmation value. The int code is cast to the error-type enumeration and shown with args. Only
 * a Yes result gives RISPOSTA_SI; any other result gives RISPOSTA_NO.
 */
using GestoreMessaggi;
using Utility;
using UtilityInterfaccia;

namespace GestoreFramework
{
    public static class ClsUtility
    {
        /// <summary>
        /// Chiede conferma all'utente (messaggio codMessaggio, domanda Si/No) e restituisce la risposta data
        /// </summary>
        public static ClsStrutture.enumListConferma ConfermaDaUtente(object senderPerGestore, string chiamante, int codMessaggio, ClsStrutture.Stile_interfaccia stile, string[] args,
            ClsStrutture.Colonna colonnaSi, ClsStrutture.Colonna colonnaNo, ClsStrutture.Rigore rigore, ClsStrutture.Default_yesno rispostaDefault)
        {
            if (clsMessaggioCustom.showOptionSiNo((clsErrori.enumTipoErrore)codMessaggio, args) == ClsGestioneMessaggi.DialogResultBF.Yes)
                return ClsStrutture.enumListConferma.RISPOSTA_SI;
            return ClsStrutture.enumListConferma.RISPOSTA_NO;
        }
    }
}
