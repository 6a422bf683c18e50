using System;
using System.Collections.Generic;

namespace DB
{
	/// <summary>
	/// Represents a collection of WF_Mod_Testa objects.
	/// </summary>
	[Serializable]
    public class WF_Mod_Testa_Collection : List<WF_Mod_Testa>
	{
		private int _totaleRighePerPaginazione;	// il totale delle righe prima della paginazione della query che ha generato questa collection

        /// <summary>
        /// Initializes a new instance of the <see cref="WF_Mod_Testa_Collection"/> class.
        /// </summary>
        public WF_Mod_Testa_Collection()
		{
		}
		
		/// <summary>
		/// Per determinare il numero delle pagine (se presenti) che ha la griglia utilizzata per il paging.
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
	} // End of Collection class
}
