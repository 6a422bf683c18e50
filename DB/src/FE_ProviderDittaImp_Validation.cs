/*
 * Declares an empty validation type with only a default constructor.
 */
using System.Data.SqlClient;

namespace DB
{
	public class FE_ProviderDittaImp_Validation
	{
		public FE_ProviderDittaImp_Validation() {}
	}
}
