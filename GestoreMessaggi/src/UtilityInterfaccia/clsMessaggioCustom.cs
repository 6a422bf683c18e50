/*
 * Shows modal custom message dialogs with a chosen button set and returns the user's choice. Each
 * method builds a frm_Messaggio_Custom, blocks on ShowDialog, then reads its ret field. Most take
 * a message code resolved through clsErrori.GetErrorDescription; showOptionCorrenteTutteAnnulla
 * takes ready text.
 */
using static GestoreMessaggi.ClsGestioneMessaggi;
using Utility;

namespace UtilityInterfaccia
{
    public static class clsMessaggioCustom
    {
        /// <summary>
        /// Uses the OptionCancelVersion button set and passes no arguments to the description
        /// lookup.
        /// </summary>
        public static DialogResultBF showOptionCancel(clsErrori.enumTipoErrore codMessaggio)
        {
            string strMessaggio = clsErrori.GetErrorDescription(codMessaggio);

            frm_Messaggio_Custom oFrm_Mess = new frm_Messaggio_Custom(strMessaggio, MessageBoxButtonsBF.OptionCancelVersion);
            oFrm_Mess.ShowDialog();

            return oFrm_Mess.ret;
        }


        /// <summary>
        /// Takes literal text rather than a code, so no lookup or argument substitution happens.
        /// </summary>
        public static DialogResultBF showOptionCorrenteTutteAnnulla(string Messaggio)
        {
            frm_Messaggio_Custom oFrm_Mess = new frm_Messaggio_Custom(Messaggio, MessageBoxButtonsBF.OptionCorrenteTutteAnnulla);
            oFrm_Mess.ShowDialog();

            return oFrm_Mess.ret;
        }

        public static DialogResultBF showOptionOKCancel(clsErrori.enumTipoErrore codMessaggio, params string[] args)
        {
            string strMessaggio = clsErrori.GetErrorDescription(codMessaggio, args);

            frm_Messaggio_Custom oFrm_Mess = new frm_Messaggio_Custom(strMessaggio, MessageBoxButtonsBF.OKCancel);
            oFrm_Mess.ShowDialog();

            return oFrm_Mess.ret;
        }

        public static DialogResultBF showOptionSiNo(clsErrori.enumTipoErrore codMessaggio, params string[] args)
        {
            string strMessaggio = clsErrori.GetErrorDescription(codMessaggio, args);

            frm_Messaggio_Custom oFrm_Mess = new frm_Messaggio_Custom(strMessaggio, MessageBoxButtonsBF.YesNo);
            oFrm_Mess.ShowDialog();

            return oFrm_Mess.ret;
        }

        /// <summary>
        /// General form: any button set, OK by default, but no format arguments reach the lookup.
        /// </summary>
        public static DialogResultBF show(clsErrori.enumTipoErrore codMessaggio, MessageBoxButtonsBF tipo = MessageBoxButtonsBF.OK)
        {
            string strMessaggio = clsErrori.GetErrorDescription(codMessaggio);

            frm_Messaggio_Custom oFrm_Mess = new frm_Messaggio_Custom(strMessaggio, tipo);
            oFrm_Mess.ShowDialog();

            return oFrm_Mess.ret;
        }
    }
}
