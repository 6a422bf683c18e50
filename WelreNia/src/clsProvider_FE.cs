using GestoreFramework;
using System;
using System.Collections.Generic;
using Utility;

namespace WelreNia
{
    /// <summary>
    /// Invio delle fatture del ciclo attivo con il provider di invio associato alla ditta Impronta Informatica
    /// </summary>
    public class clsProvider_FE_Attive
    {
        public bool Provider_InvioFatture(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref int numeroFattureInviate, ref string err)
        {
            ClsFE_ProviderDittaImp providerDitta = ClsFE_ProviderDittaImp.GetProviderInvioByDitta(codiceDittaImprInf);
            using (I_ProviderFe provider = clsProvider_FE_Passive.CreaProvider(providerDitta, ref err))
            {
                return provider != null && provider.Provider_InvioFatture(ltRet, codiceDittaImprInf, ref numeroFattureInviate, ref err);
            }
        }
    }

    /// <summary>
    /// Ricezione delle fatture del ciclo passivo con il provider di ricezione associato alla ditta Impronta Informatica
    /// </summary>
    public class clsProvider_FE_Passive
    {
        public bool Provider_RicezioneFatture(string codiceDittaImprInf, string PathFEScaricate, string folderBackUp, string sDateRaggruppamentoLog, ref List<string> ElencoPathCreate, ref string err)
        {
            ClsFE_ProviderDittaImp providerDitta = ClsFE_ProviderDittaImp.GetProviderRicezioneByDitta(codiceDittaImprInf, ref err);
            using (I_ProviderFe provider = CreaProvider(providerDitta, ref err))
            {
                return provider != null && provider.Provider_ScaricoFatturePassive(codiceDittaImprInf, PathFEScaricate, folderBackUp, sDateRaggruppamentoLog, ref ElencoPathCreate, ref err);
            }
        }

        /// <summary>
        /// Istanzia la classe del provider indicata nella tabella FE_Provider (colonna classe)
        /// </summary>
        internal static I_ProviderFe CreaProvider(ClsFE_ProviderDittaImp providerDitta, ref string err)
        {
            ClsFE_Provider provider = providerDitta == null ? null : ClsFE_Provider.GetByPk(providerDitta.CodiceProvider);
            Type tipo = provider == null ? null : typeof(I_ProviderFe).Assembly.GetType(typeof(I_ProviderFe).Namespace + "." + provider.classe.Trim(), false, true);
            if (tipo == null || !typeof(I_ProviderFe).IsAssignableFrom(tipo))
            {
                err += clsErrori.GetErrorDescription(clsErrori.enumTipoErrore.ERRORE_CODICE, provider == null ? "" : provider.classe);
                return null;
            }
            return (I_ProviderFe)Activator.CreateInstance(tipo);
        }
    }
}
