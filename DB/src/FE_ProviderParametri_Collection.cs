/*
 * List of FE_ProviderParametri. GetByDataReader sets TotaleRighePerPaginazione from the first
 * row's totaleRigheQuery column, leaving it 0 if that column is missing or no row comes back.
 */
using System;

namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderParametri_Collection.
	/// </summary>
	[Serializable()]
	public class FE_ProviderParametri_Collection : System.Collections.Generic.List<FE_ProviderParametri>
	{
		private	int			_totaleRighePerPaginazione;
		
		public FE_ProviderParametri_Collection()
		{
		}

		public	int		TotaleRighePerPaginazione { get {return _totaleRighePerPaginazione; } set {_totaleRighePerPaginazione=value; } }
	}
}
