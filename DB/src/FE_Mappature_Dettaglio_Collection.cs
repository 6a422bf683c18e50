/*
 * Holds detail entities as a list plus TotaleRighePerPaginazione. The reader methods fill that
 * value from a totaleRigheQuery column on the first row and otherwise leave it at 0.
 */
using System;
using System.Collections.Generic;

namespace DB
{
    [Serializable]
    public class FE_Mappature_Dettaglio_Collection : System.Collections.Generic.List<DB.FE_Mappature_Dettaglio>
    {
        #region Proprietà

        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
        #endregion

        #region Costruttori

        /// <summary>
        /// Restituisce un oggetto di tipo BaseCollection
        /// </summary>
        public FE_Mappature_Dettaglio_Collection()
        {

        }
        #endregion
    }
}
