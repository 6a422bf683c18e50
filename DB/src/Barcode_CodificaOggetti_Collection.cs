/*
 * A serializable list of Barcode_CodificaOggetti whose TotaleRighePerPaginazione GetByDataReader
 * fills from the first row's totaleRigheQuery when present.
 */
using System;
using System.Collections.Generic;

namespace DB
{
    [Serializable]
    public class Barcode_CodificaOggetti_Collection : List<Barcode_CodificaOggetti>
    {
        private int _totaleRighePerPaginazione;

        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
    }
}
