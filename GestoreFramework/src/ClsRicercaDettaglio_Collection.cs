/*
 * A serializable list of ClsRicercaDettaglio that adds a settable total row count for paging.
 */
using System;
using System.Collections.Generic;
using Utility;

namespace GestoreFramework
{
    [Serializable()]
    public class ClsRicercaDettaglio_Collection : List<ClsRicercaDettaglio>
    {
        /// <summary>
        /// Starts at 0 and holds only what a caller assigns; adding or removing items does not
        /// change it.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsRicercaDettaglio_Collection()
        {
        }

        #region PROPERTY

        public int TotaleRighePerPaginazione
        {
            get
            {
                return this._totaleRighePerPaginazione;
            }
            set
            {
                this._totaleRighePerPaginazione = value;
            }
        }
        #endregion PROPERTY
    }
}
