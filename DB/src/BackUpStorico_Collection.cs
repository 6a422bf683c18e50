/*
 * A serializable list of BackUpStorico items that also carries a settable integer,
 * TotaleRighePerPaginazione, alongside the items.
 */
using System;
using System.Collections.Generic;

namespace DB
{
    [Serializable]
    public class BackUpStorico_Collection : List<BackUpStorico>
    {
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
