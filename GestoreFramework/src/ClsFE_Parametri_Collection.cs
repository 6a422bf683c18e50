/*
 * List of ClsFE_Parametri items carrying an extra integer, TotaleRighePerPaginazione, which starts
 * at 0 and is not tied to the list's Count.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework 
{
    [Serializable]
    public class ClsFE_Parametri_Collection : List<ClsFE_Parametri>
    {
        private int _totaleRighePerPaginazione;

        public ClsFE_Parametri_Collection() : base() { }

        public int TotaleRighePerPaginazione { get { return _totaleRighePerPaginazione; } set { _totaleRighePerPaginazione = value; } }

    }
}
