/*
 * A serializable List of ClsUtenteVisibilita with one extra property for the total row count used
 * in paging. Callers set and read that total; nothing here computes it from the list.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    [Serializable]
    public class ClsUtenteVisibilita_Collection : System.Collections.Generic.List<ClsUtenteVisibilita>
    {
        #region ..:: Variabili ::..

        private int _totaleRighePerPaginazione;

        #endregion

        #region ..:: Costruttori ::..

        public ClsUtenteVisibilita_Collection()
        {
        }

        #endregion

        #region ..:: Proprietà ::..

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

        #endregion
    }
}
