/*
 * Declares an empty class whose only member is a parameterless constructor.
 */
using System.Data.SqlClient;


namespace DB
{
	public class Gruppi_AssociazioneUtenti_Validation
	{
		public Gruppi_AssociazioneUtenti_Validation()
		{
		}
	}
}
