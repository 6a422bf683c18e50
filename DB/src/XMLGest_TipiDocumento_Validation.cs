using System.Data.SqlClient;

namespace DB
{
	public class XMLGest_TipiDocumento_Validation
	{
		public XMLGest_TipiDocumento_Validation()
		{
		}	
	} // END class XMLGest_TipiDocumento_Validation
} //END namespace DB
