using System;
using System.Collections.Generic;

namespace GestoreFramework {

    [Serializable]
    public class ClsASLottiCorpo_Collection : List<ClsASLottiCorpo> {

        private Int32 _totaleRighePerPaginazione;

        public ClsASLottiCorpo_Collection()
            : base() {
        }

        /// <summary>
        /// Il valore non è mai valorizzato in base alla pagina ma è il numero totale di righe del risultato della query
        /// </summary>
        public Int32 TotaleRighePerPaginazione {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

    }
}
