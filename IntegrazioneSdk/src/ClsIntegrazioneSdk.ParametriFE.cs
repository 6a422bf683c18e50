using System;

namespace IntegrazioneSdk
{
    /// <summary>
    /// Classe per chiamate dirette da SDK
    /// </summary>
    public partial class ClsIntegrazioneSdk : IDisposable
    {
        #region Parametri

        /// <summary>
        /// Importa i parametri specifici per la fatturazione elettronica
        /// della ditta di business
        /// </summary>
        /// <param name="aziendaBus">codice azienda di Business</param>
        /// <param name="dittaBus">ditta di Business</param>
        /// <param name="operatoreBus">operatore di Business</param>
        /// <param name="par">parametri di fatturazione elettronica</param>
        /// <param name="strErrori">eventuali errori</param>
        /// <returns>true/false</returns>
        public bool SDK_FE_GetParametri(string aziendaBus, string dittaBus, string operatoreBus, ref GestoreFramework.ClsFE_Parametri par, ref string strErrori)
        {
            string aziendaImprontaInf = null;
            string loginBus = null;
            string b64Key = null;

            if (!GetDatiBF(dittaBus, aziendaBus, operatoreBus, false, out loginBus, out aziendaImprontaInf, out b64Key, ref strErrori)) return false;
            if (!ChekLoginAndB06(ref strErrori, loginBus, b64Key)) return false;

            if (!this.GetParametri(aziendaImprontaInf, ref par, ref strErrori))
                return false;

            return true;
        }

        private bool GetParametri(string dittaImprontaInf, ref GestoreFramework.ClsFE_Parametri par, ref string strErrori)
        {
            par = GestoreFramework.ClsFE_Parametri.GetByPk(dittaImprontaInf);
            if (par == null)
            {
                strErrori = Utility.clsErrori.GetErrorDescription(Utility.clsErrori.enumTipoErrore.errDatiTrasmissioneNonTrovati, new string[] { dittaImprontaInf });
                return false;
            }

            return true;
        }

        #endregion
    }
}
