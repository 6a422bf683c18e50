/*
 * A List of GDPR_Log rows that also carries the total row count read from a paged query's
 * totaleRigheQuery column.
 */
using System;
using System.Collections.Generic;

namespace DB
{
    [Serializable]
    public class GDPR_Log_Collection : List<GDPR_Log>
    {
        private int _totaleRighePerPaginazione;

        public GDPR_Log_Collection()
        {

        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
