using System;
using System.Collections.Generic;
 
 

namespace DB
{
	/// <summary>
	/// Collection di Metadato
	/// </summary>
	[Serializable()]
	public class Metadato_Collection : List<Metadato>
	{
		int _totaleRighePerPaginazione;
	  #region Costruttori

		/// <summary>
		/// Inizializza una nuova istanza della classe Metadato_Collection
		/// </summary>
        public Metadato_Collection()
		{
		}
		#endregion
		#region Proprietà

		/// <summary>
		/// Quando si ottiene una collection con i risultati paginati, in questo campo abbiamo il totale delle righe che avrebbe tornato la query se non fosse stata paginata
		/// </summary>
		public int TotaleRighePerPaginazione
		{
			get { return _totaleRighePerPaginazione; }
			set { _totaleRighePerPaginazione = value; }
		}
		#endregion
	}
}
