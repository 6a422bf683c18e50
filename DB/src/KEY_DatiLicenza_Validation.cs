using System.Data.SqlClient;
using System.Data.Common;

namespace DB
{
	/// <summary>Implementa i validatori per la tabella KEY_DatiLicenza.</summary>
	public class KEY_DatiLicenza_Validation
	{
	}
}
