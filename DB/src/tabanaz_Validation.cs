/*
 * Declares a public class in the DB namespace that has no members.
 */
using System.Data.SqlClient;

namespace DB
{
	#region tabanaz_Validation Class

	public class tabanaz_Validation
	{

	}
	#endregion
}
