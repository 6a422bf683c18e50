/*
 * Holds tabcauc items as a serializable list plus a stored row count that callers fill in; nothing
 * here ties that count to the list contents.
 */
using System;
using System.Collections.Generic;

namespace DB
{
    [Serializable()]  
    public class tabcauc_Collection : List<tabcauc>
    {
        #region Variabili

        /// <summary>
        /// Zero until assigned.
        /// </summary>
        private int _totaleRighePerPaginazione = 0;

        #endregion

        #region Costruttori

        public tabcauc_Collection()
        {
        }

        #endregion

        #region Proprietà

        /// <summary> totale righe senza paginazione </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            // Accepts any integer, with no check against Count.
            set { _totaleRighePerPaginazione = value; }
        }

        #endregion
    }
}
