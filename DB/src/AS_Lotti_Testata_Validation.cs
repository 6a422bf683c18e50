using System.Data.SqlClient;
using System.Data.SqlTypes;


namespace DB
{
	/// <summary>
	/// Summary description for AS_Lotti_Testata
	/// </summary>

	public class AS_Lotti_Testata_Validation
	{
		public AS_Lotti_Testata_Validation()
		{}
	}
}
