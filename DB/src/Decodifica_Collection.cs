/*
 * Holds Decodifica rows in a serializable list, with a row total kept apart from Count and set
 * only from outside the class.
 */
using System;
using System.Collections.Generic;

namespace DB
{
    #region Decodifica_Collection

	[Serializable]
	public class Decodifica_Collection : System.Collections.Generic.List<Decodifica>
	{
        private int _totaleRighePerPaginazione;
		public Decodifica_Collection() : base()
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
