/*
 * Declares FE_Parametri_Validation with only an empty constructor and no other members.
 */
using System.Data.SqlClient;
namespace DB
{
	public class FE_Parametri_Validation
	{
		public FE_Parametri_Validation()
		{
		}
	}
}
