/*
 * List of ClsFE_TipoDocumento items plus a TotaleRighePerPaginazione integer that starts at 0 and
 * is kept apart from Count.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    [Serializable]
    public class ClsFE_TipoDocumento_Collection : List<ClsFE_TipoDocumento>
    {
        private int _totaleRighePerPaginazione;

        public ClsFE_TipoDocumento_Collection() : base() { }

        public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }
    }
}
