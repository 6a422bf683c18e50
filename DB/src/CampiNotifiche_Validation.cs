using System;
using System.Data.SqlClient;

namespace DB
{
	/// <summary>
	/// Business Object della tabella CampiNotifiche
	/// </summary>
	public class CampiNotifiche_Validation 
	{
	}
}
