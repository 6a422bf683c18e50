using System.Collections.Generic;
using GestoreFramework;
using GestoreMessaggi;
using Utility;

namespace TelerikWinFormGriglie
{
    /// <summary>
    /// Controlli sulle fatture selezionate nella consolle prima dell'invio (al provider o a DocEasy)
    /// </summary>
    public static class FE_Utility
    {
        /// <summary>
        /// Prepara la lista delle fatture selezionate da inviare: tutte della stessa ditta impronta informatica, con permesso di amministrazione
        /// e, se bControllaStato, firmate o archiviate
        /// </summary>
        public static bool ChekPreInvioFE(ClsFE_Consolle_Collection listaCons, bool bVisualizzaMessaggi, bool bControllaStato, ref string codiceDitta, ref List<DocumentoFE> docList, ref string errori)
        {
            docList = new List<DocumentoFE>();
            codiceDitta = "";
            foreach (ClsFE_Consolle item in listaCons)
            {
                if (!item.Selezionato || item.CodiceCategoria == null || item.ChiaveRecordCategoria == null)
                    continue;
                string stato = item.StatoCodice == null ? "" : item.StatoCodice.Trim().ToUpper();
                if (bControllaStato && stato != "FIR" && stato != "ARC")
                    continue;
                if (ClsDocumento.GetPermessoDocumento(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value) != ClsStrutture.enumPermessi.p_ADMIN)
                    continue;

                if (codiceDitta == "")
                    codiceDitta = item.CodiceDittaImprontaInformatica;
                else if (codiceDitta != item.CodiceDittaImprontaInformatica)
                    return Errore(clsErrori.enumTipoErrore.e_144_FE_Consolle_DitteinfNonOmogeneeNelleFattureSelezionate, bVisualizzaMessaggi, ref errori);

                docList.Add(new DocumentoFE(item.CodiceCategoria.Value, item.ChiaveRecordCategoria.Value, item.CodiceDittaImprontaInformatica, item.NomeFileOriginale, item.ID_Record.Value));
            }

            if (docList.Count == 0)
                return Errore(clsErrori.enumTipoErrore.e_142_FE_Consolle_ControlloDocSelezionati, bVisualizzaMessaggi, ref errori);
            return true;
        }

        /// <summary>
        /// Come ChekPreInvioFE, per DocEasy: bInvio prende le fatture non ancora inviate a DocEasy, altrimenti quelle già inviate (controllo dello stato)
        /// </summary>
        public static bool ChekPreInvioDocEasy(ClsFE_Consolle_Collection listaCons, bool bVisualizzaMessaggi, bool bControllaStato, ref string codiceDitta, ref List<DocumentoFE> docList, ref string errori, bool bInvio)
        {
            ClsFE_Consolle_Collection listaDocEasy = new ClsFE_Consolle_Collection();
            foreach (ClsFE_Consolle item in listaCons)
            {
                if (string.IsNullOrWhiteSpace(item.StatoDocEasy) == bInvio)
                    listaDocEasy.Add(item);
            }
            return ChekPreInvioFE(listaDocEasy, bVisualizzaMessaggi, bControllaStato, ref codiceDitta, ref docList, ref errori);
        }

        private static bool Errore(clsErrori.enumTipoErrore codice, bool bVisualizzaMessaggi, ref string errori)
        {
            string msgErr = clsErrori.GetErrorDescription(codice);
            errori += msgErr;
            if (bVisualizzaMessaggi)
                ClsGestioneMessaggi.GeneraErrore(null, "", msgErr, ClsStrutture.enumTipoErrore.avvertimento);
            return false;
        }
    }
}
