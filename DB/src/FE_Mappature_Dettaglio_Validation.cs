/*
 * Declares FE_Mappature_Dettaglio_Validation with only an empty constructor and no other members.
 */
using System.Data.SqlClient;
namespace DB
{
	public class FE_Mappature_Dettaglio_Validation
	{
		public FE_Mappature_Dettaglio_Validation()
		{
		}
	}
}
