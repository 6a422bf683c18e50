/*
 * Serializable list of ClsASImprontaInfAnagrafiDitte items with one extra integer,
 * TotaleRighePerPaginazione, which starts at 0 and is stored and returned unchanged.
 */
using System;
using System.Collections.Generic;

namespace GestoreFramework
{
    [Serializable()]
    public class ClsASImprontaInfAnagrafiDitte_Collection : List<ClsASImprontaInfAnagrafiDitte>
    {
        private int _totaleRighePerPaginazione;

        public ClsASImprontaInfAnagrafiDitte_Collection()
        {
        }

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }   
    } 
}
