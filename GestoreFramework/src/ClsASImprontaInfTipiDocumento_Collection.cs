using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    [Serializable]
    public class ClsASImprontaInfTipiDocumento_Collection : List<ClsASImprontaInfTipiDocumento>
    {
        private Int32 _totaleRighePerPaginazione;

        public ClsASImprontaInfTipiDocumento_Collection() : base()
        {
        }

        /// <summary>
        /// Il valore non è mai valorizzato in base alla pagina ma è il numero totale di righe del risultato della query
        /// </summary>
        public Int32 TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
