/*
 * A serializable list of Barcode_MappaturaCorpo whose TotaleRighePerPaginazione GetByDataReader
 * fills from the first row's totaleRigheQuery when present.
 */
using System;
using System.Collections.Generic;

namespace DB
{
    [Serializable]
    public class Barcode_MappaturaCorpo_Collection : List<Barcode_MappaturaCorpo>
    {
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
