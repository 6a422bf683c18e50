/*
 * List of column definitions that also carries TotaleRighePerPaginazione, a total row count for
 * paging kept separate from Count.
 */
using System;
using System.Collections.Generic;
namespace GestoreFramework
{
    [Serializable]
    public class CorpoTabellaBase_Collection : List<CorpoTabellaBase>
    {
        public CorpoTabellaBase_Collection() : base() { }
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione { get => _totaleRighePerPaginazione; set => this._totaleRighePerPaginazione = value; }
    }

}
