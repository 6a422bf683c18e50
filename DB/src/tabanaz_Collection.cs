/*
 * Holds tabanaz rows in a serializable list, with a row total kept apart from Count and set only
 * from outside the class.
 */
using System;
using System.Collections.Generic;

namespace DB
{
    #region tabanaz_Collection

	[Serializable]
	public class tabanaz_Collection : System.Collections.Generic.List<tabanaz>
	{
        private int _totaleRighePerPaginazione;
		public tabanaz_Collection() : base()
		{
		}
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }

	}
    #endregion
}
