using System.Data.SqlClient;

using Utility;

namespace DB
{
	public class RALVENIA_Parametri_Validation
	{
		//**** Inizio Codice inseribile dalla variabile
		public RALVENIA_Parametri_Validation()
		{

		}
		//**** Fine Codice inseribile dalla variabile
	}
}
