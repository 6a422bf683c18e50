/*
 * Lists the kinds of operation a run can name and declares a disposable provider contract whose
 * two methods each return a bool and take an error string by reference.
 */
using RestSharp;
using System;
using System.Collections.Generic;
using Utility;
using System.ServiceModel;
using System.ServiceModel.Channels;
using WelreNia.DoceasyWS;

namespace WelreNia
{
    public enum TipoOperazioni { INVIO_FATTURE, RICHIESTA_FE_PASSIVE, IMPORT_FE_PASSIVE, SCARICO_SFTP, ELABORAZIONE_ZIP }

    internal interface I_ProviderFe : IDisposable
    {
        /// <summary>
        /// The sent-invoice count is passed by reference, so an implementation can change the
        /// caller's variable.
        /// </summary>
        bool Provider_InvioFatture(List<DocumentoFE> ltRet, string codiceDittaImprInf, ref int numeroFattureInviate, ref string err);

        bool Provider_ScaricoFatturePassive(string codiceDittaImprInf, string PathFEScaricate, string folderBackUp, string sDateRaggruppamentoLog, ref List<string> ElencoPathCreate, ref string err);
    }
}
