/*
 * A serializable list of Ditte records that also carries a total row count for paging, kept
 * separate from Count, which counts only the items held.
 */
using System;
using System.Collections.Generic;


namespace DB
{
	/// <summary>
	///	Collezione di Ditte.
	/// </summary>
	[Serializable()] 
	public class Ditte_Collection : List<Ditte>
	{
        private int _totaleRighePerPaginazione;                
        public Ditte_Collection()
        {
        }
       public int TotaleRighePerPaginazione
        {
            get
            {
                return _totaleRighePerPaginazione;
            }
            set
            {
                _totaleRighePerPaginazione = value;
            }
        }
    }
}
