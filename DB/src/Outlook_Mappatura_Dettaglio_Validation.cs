/*
 * Declares an empty validation class with only a parameterless constructor.
 */
using System.Data.SqlClient;

namespace DB
{
	public class Outlook_Mappatura_Dettaglio_Validation
	{
		public Outlook_Mappatura_Dettaglio_Validation()
		{

		}
	}
}
