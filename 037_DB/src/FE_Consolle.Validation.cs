#region Using

using System.Xml.Serialization;

using DataBase;




#endregion

namespace DB
{
	public class FE_Consolle_Notifiche_Validation
	{
	}
}
