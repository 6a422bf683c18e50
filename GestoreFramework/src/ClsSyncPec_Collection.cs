/*
 * A serializable list of ClsSyncPec items that also stores TotaleRighePerPaginazione, a plain
 * integer the list itself never sets or reads.
 */
using System.Collections.Generic;

namespace GestoreFramework
{
    [System.Serializable]
    public class ClsSyncPec_Collection : List<ClsSyncPec>
    {
        private int _totaleRighePerPaginazione;
        public ClsSyncPec_Collection() : base() { }

        public int TotaleRighePerPaginazione
        {
            get
            {
                return this._totaleRighePerPaginazione;
            }

            set
            {
                this._totaleRighePerPaginazione = value;
            }
        }
    }
}
