/*
 * Declares a public class in the DB namespace that has no members.
 */
using System.Data.SqlClient;

namespace DB
{
	#region DecodificaMagicNumber_Validation Class

	public class DecodificaMagicNumber_Validation
	{

	}
	#endregion
}
