/*
 * Declares an empty tabcena_Validation class that has no members.
 */
using System.Data.SqlClient;
using System.Data.SqlTypes;
using Utility;

namespace DB
{
	public class tabcena_Validation
	{

	}
}
