/*
 * Declares an empty BUS_Oggetti_Validation class with only a parameterless constructor.
 */
namespace DB
{
	public class BUS_Oggetti_Validation
	{
		public BUS_Oggetti_Validation()
		{
		}
	}
}
