using System;
using System.Data.SqlClient;
using System.Collections.Generic;

namespace DB
{
	/// <summary>
	/// Classe utilizzata per definire una collection di elementi della classe AS_ImprontaInf_AnagrafiDitte
	/// </summary>
	[System.SerializableAttribute()]
	public class AS_ImprontaInf_AnagrafiDitte_Collection : List<AS_ImprontaInf_AnagrafiDitte>
	{
		private int _totaleRighePerPaginazione;
		/// <summary>
        /// Costruttore
        /// </summary>		
		public AS_ImprontaInf_AnagrafiDitte_Collection() { }
		/// <summary>
        /// restituisce il valore corrente del campo TotaleRighePerPaginazione
        /// </summary>
		public int TotaleRighePerPaginazione
		{			
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }		
		}
	}
}
