/*
 * A list of FE_Consolle_Notifiche records that also carries its own row total for paging, kept
 * apart from the list's Count.
 */
using System;
using Utility;

namespace DB
{
	/// <summary>
	/// Strongly-typed collection for the FE_Consolle_Notifiche class.
	/// </summary>
	[Serializable]
	public class FE_Consolle_Notifiche_Collection : System.Collections.Generic.List<FE_Consolle_Notifiche>
	{
        private int _totaleRighePerPaginazione;
        public FE_Consolle_Notifiche_Collection() { }

        /// <summary>
        /// Stays zero unless assigned; nothing here ties it to the list's contents.
        /// </summary>
        public int TotaleRighePerPaginazione
        {
            get { return _totaleRighePerPaginazione; }
            set { _totaleRighePerPaginazione = value; }
        }
	}
}
