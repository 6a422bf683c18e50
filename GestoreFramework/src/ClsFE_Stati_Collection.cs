/*
 * List of ClsFE_Stati items with a separate TotaleRighePerPaginazione integer that starts at 0 and
 * is not tied to Count.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    [Serializable]
    public class ClsFE_Stati_Collection : List<ClsFE_Stati>
    {
        private int _totaleRighePerPaginazione;

        public ClsFE_Stati_Collection() : base() { }

        public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }
    }
}
