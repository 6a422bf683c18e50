using System.Data.SqlClient;

namespace DB
{
	public class BUS_CollegamentiPredefinitiTabBase_Corpo_Validation
	{
		// Costruttore vuoto e' di default
		public BUS_CollegamentiPredefinitiTabBase_Corpo_Validation()
		{
		}
	}
}
