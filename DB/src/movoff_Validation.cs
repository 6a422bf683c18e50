/*
 * Declares an empty validation class that has only a parameterless constructor.
 */
namespace DB
{
	public class movoff_Validation
	{
		public movoff_Validation()
		{
		}

	}
}
