/*
 * Declares a class with no members beyond an empty constructor.
 */
using System.Data.SqlClient;


namespace DB
{
	public class BUS_LinkTabBaseTabGestionale_Validation
	{
		public BUS_LinkTabBaseTabGestionale_Validation()
		{
		}
	}
}
