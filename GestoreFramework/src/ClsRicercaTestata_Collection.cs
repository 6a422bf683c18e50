/*
 * Holds ClsRicercaTestata items as a serializable list, plus one integer total that callers set
 * and read separately.
 */
using System;
using System.Collections.Generic;
using Utility;

namespace GestoreFramework
{
    [Serializable()]
    public class ClsRicercaTestata_Collection : List<ClsRicercaTestata>
    {
        /// <summary>
        /// Starts at zero; nothing here ties it to Count, so callers must set it themselves.
        /// </summary>
        private int _totaleRighePerPaginazione;

        public ClsRicercaTestata_Collection()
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
