/*
 * Declares an internal contract of SDK operations for implementers to provide; most report success
 * as a bool and return error text through an out string. The using static import lets
 * EnumTipoDriverFornitore be named without qualification.
 */
using static VELTADEX.Dll.FEGateway;
using System;

namespace VELTADEX.Dll
{
    interface IFE_Gateway
    {
        bool SDK_Handshake(out string err);

        bool SDK_Login(string username, string password, string ditta, out string message);

        String SDK_GetSetting(string key);

        void SDK_SetSetting(string key, string value);

        bool SDK_CreaRootCartelle(out string err);

        bool SDK_ScriviLog(string testo, out string err);

        /// <summary>
        /// This overload has no out parameter, so callers that ignore the error text still get the
        /// bool result.
        /// </summary>
        bool SDK_ScriviLog(string testo);

        bool SDK_ElaboraFattureEmesse(out string err);

        bool SDK_ElaboraNotificheFattureEmesse(out string err);

        bool SDK_ElaboraFattureRicevute(out string err);

        bool SDK_ElaboraFattureRicevuteScartate(out string err);        

        bool SDK_ScriviFepaLog(String nomeFattura, String nomeFileLog, bool elimina);

        bool SDK_ScriviFepaLog(String nomeFattura, int posFattinLotto, String piva, DateTime dataRicezioneFatt, String statoElaborazione, String descrStatoElaborazione, int annoProtocollo, int progProtocollo, String nomeLogElaborazione);

        /// <summary>
        /// providerArchiviazione and dataControlloArchiviazione are nullable, so callers may pass
        /// null when those values are absent.
        /// </summary>
        bool SDK_ScriviFeemLog(String nomeFattura, String piva, String statoElaborazione, String descrStatoElaborazione, EnumTipoDriverFornitore? providerArchiviazione, String statoArchiviazione, DateTime? dataControlloArchiviazione, String nomeFileLog);

        bool SDK_ScriviUltimoAggLog(String key, String errore);
    }
}
