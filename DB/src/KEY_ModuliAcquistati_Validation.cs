using System.Data.SqlClient;
using System.Data.Common;

namespace DB
{
	/// <summary>Implementa i validatori per la tabella KEY_ModuliAcquistati.</summary>
	public class KEY_ModuliAcquistati_Validation
	{
	}
}
