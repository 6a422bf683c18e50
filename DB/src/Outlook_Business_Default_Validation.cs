/*
 * Declares Outlook_Business_Default_Validation, whose only member is an empty parameterless
 * constructor.
 */
using System.Data.SqlClient;

namespace DB
{
	#region Validazione

	public class Outlook_Business_Default_Validation
	{
		public Outlook_Business_Default_Validation()
		{
		}
	}

	#endregion
}
