/*
 * List of FE_ProviderParametriValori. GetByDataReader copies TotaleRighePerPaginazione from the
 * first row's totaleRigheQuery column, and it stays 0 when that column is absent or no row comes
 * back.
 */
using System;

namespace DB
{
	/// <summary>
	/// Summary description for FE_ProviderParametriValori_Collection.
	/// </summary>
	[Serializable()]
	public class FE_ProviderParametriValori_Collection : System.Collections.Generic.List<FE_ProviderParametriValori>
	{
		private	int			_totaleRighePerPaginazione;
		
		public FE_ProviderParametriValori_Collection()
		{
		}

		public	int		TotaleRighePerPaginazione { get {return _totaleRighePerPaginazione; } set {_totaleRighePerPaginazione=value; } }
	}
}
