using System.Data.SqlClient;

namespace DB
{
	#region "BUS_Connessioni_Validation"
	///<summary>
	///Classe per la validazione dei dati di BUS_Connessioni
	///</summary>
	public class BUS_Connessioni_Validation
	{
	}
	#endregion

}
