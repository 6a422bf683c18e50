/*
 * List of FE_ProviderLogAccessi rows that also carries a separate paging total, so a page of
 * results can report a row count of its own beside Count.
 */
using System;

namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderLogAccessi_Collection.
	/// </summary>
	[Serializable()]
	public class FE_ProviderLogAccessi_Collection : System.Collections.Generic.List<FE_ProviderLogAccessi>
	{
		private	int			_totaleRighePerPaginazione;
		
		public FE_ProviderLogAccessi_Collection()
		{
		}

		public	int		TotaleRighePerPaginazione { get {return _totaleRighePerPaginazione; } set {_totaleRighePerPaginazione=value; } }
	}
}
