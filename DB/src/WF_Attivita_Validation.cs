/*
 * Declares WF_Attivita_Validation, an empty class with only a parameterless constructor.
 */
namespace DB
{
	public class WF_Attivita_Validation
	{
		public WF_Attivita_Validation()
		{
		}
	}
}
