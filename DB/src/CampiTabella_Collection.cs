/*
 * Holds a list of CampiTabella entities plus a total row count. CampiTabella.GetByDataReader fills
 * that count from a totaleRigheQuery column when the rows carry one.
 */
using System;
using System.Collections.Generic;
using System.Xml.Serialization;

namespace DB {
	[Serializable()]
	public class CampiTabella_Collection : System.Collections.Generic.List<DB.CampiTabella> {
		#region Dati

        /// <summary>
        /// totale delle righe
        /// </summary>
        private int _totaleRighePerPaginazione;

		#endregion
		public CampiTabella_Collection () : base() {
		}

		#region Proprietà

        /// <summary>
        /// totale delle righe
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            // Stays 0 when the result has no rows or no usable totaleRigheQuery column.
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
		#endregion
}
}
