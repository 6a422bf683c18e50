/*
 * List of table headers that also carries TotaleRighePerPaginazione, a total row count for paging
 * kept separate from Count.
 */
using System;
using System.Collections.Generic;
namespace GestoreFramework
{
    [Serializable]
    public class TestaTabellaBase_Collection : List<TestaTabellaBase>
    {
        public TestaTabellaBase_Collection() : base() { }
        private int _totaleRighePerPaginazione;
        public int TotaleRighePerPaginazione { get =>_totaleRighePerPaginazione; set => this._totaleRighePerPaginazione = value; }
    }
}
